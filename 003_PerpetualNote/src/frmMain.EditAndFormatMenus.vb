' Event handlers of the main note window for Save As, clipboard editing, character formatting,
' find and replace, auto-save, spelling suggestions, Tab indentation, following links, word wrap,
' read-only mode and list sorting. The window has two editors: rtb for rich-text notes and box for
' plain-text notes. Most handlers call DetectFileType and act on rtb when it returns 1 and on box
' when it returns 2. The handlers share form state: CurrentlySelectedFile is the open note's path,
' gContentChanged is the dirty flag that gates auto-save, and LinkedNoteClick lets a link-driven
' load skip being marked dirty once.
Imports System.ComponentModel
Imports System.Data.SQLite
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Text.RegularExpressions

Partial Public Class frmMain
    Inherits Form

    ''' <summary>
    ''' Save As. Both timers are stopped first so the auto-save tick cannot call SaveCurrentFile
    ''' while the dialog is open. Every exit path turns them back on. If DetectFileType returns
    ''' neither 1 nor 2, no dialog is shown and control goes straight to the list reload below.
    ''' </summary>
    Private Sub mnuSaveTarget_Click(sender As Object, e As EventArgs) Handles mnuSaveTarget.Click
        timSave.Enabled = False
        timClock.Enabled = False
        WriteInLog("File Save As")

        If DetectFileType() = 1 Then
            SaveFileDialog1.Filter = "Rich Text files (*.rtf)|*.rtf"
            SaveFileDialog1.InitialDirectory = FolderPathForNotes
            SaveFileDialog1.FileName = GetNoteTitle()

            Dim savePath As String = ""

            If (SaveFileDialog1.ShowDialog() = DialogResult.OK) Then
                savePath = SaveFileDialog1.FileName
                ' `And` does not short-circuit, so Path.GetExtension also runs when
                ' CurrentlySelectedFile is Nothing; it returns Nothing there, and the Not
                ' IsNothing test keeps the copy from happening. The copy runs only when the open
                ' note is not .rtf, moving box's plain text into rtb so the rich-text save below
                ' writes the visible content.
                If Not IsNothing(CurrentlySelectedFile) And Path.GetExtension(CurrentlySelectedFile) <> ".rtf" Then
                    rtb.Text = box.Text
                End If
                rtb.SaveFile(savePath, RichTextBoxStreamType.RichText)
                CurrentlySelectedFile = savePath
                ' Only the rich-text branch clears the dirty flag here; the plain-text branch
                ' further down leaves gContentChanged as it was.
                gContentChanged = False
                ToolStripStatusLabel1.Text = "Saved [" + TimeNow() + "]: " & CurrentlySelectedFile
            Else
                MessageBox.Show("You must specify a filename to save.", "Save Error RTF", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                timSave.Enabled = True
                timClock.Enabled = True
                Exit Sub
            End If
        ElseIf DetectFileType() = 2 Then
            SaveFileDialog1.Filter = "Plain Text files (*.txt)|*.txt"
            SaveFileDialog1.InitialDirectory = FolderPathForNotes
            SaveFileDialog1.FileName = GetNoteTitle()

            Dim savePath As String = ""

            If (SaveFileDialog1.ShowDialog() = DialogResult.OK) Then
                savePath = SaveFileDialog1.FileName
                ' Same guard and copy into rtb as the rich-text branch; the file itself is then
                ' written by SavePlainTextFile from the chosen path.
                If Not IsNothing(CurrentlySelectedFile) And Path.GetExtension(CurrentlySelectedFile) <> ".rtf" Then
                    rtb.Text = box.Text
                End If
                SavePlainTextFile(savePath)
                CurrentlySelectedFile = savePath
                ToolStripStatusLabel1.Text = "Saved [" + TimeNow() + "]: " & CurrentlySelectedFile
            Else
                MessageBox.Show("You must specify a filename to save.", "Save Error PTF", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                timSave.Enabled = True
                timClock.Enabled = True
                Exit Sub
            End If
        End If

        ' Reloads the note list with argument 0, the same value the last-write-time sort handler
        ' passes. It then clears the list selection and records the saved note's bare file name,
        ' without its folder, in the index database.
        LoadFilesInList(0)

        timSave.Enabled = True
        timClock.Enabled = True
        lvFiles.SelectedIndices.Clear()
        UpdateIndexDB(DBfilepath, Path.GetFileName(CurrentlySelectedFile), 0)
    End Sub

    ''' <summary>
    ''' The context-menu Cut, Copy and Paste act on rtb whatever the note type, unlike the Edit menu
    ''' handlers further down, which dispatch on DetectFileType.
    ''' </summary>
    Private Sub kmCut_Click(sender As Object, e As EventArgs) Handles kmCut.Click
        rtb.Cut()
    End Sub

    Private Sub kmCopy_Click(sender As Object, e As EventArgs) Handles kmCopy.Click
        rtb.Copy()
    End Sub

    Private Sub kmPaste_Click(sender As Object, e As EventArgs) Handles kmPaste.Click
        rtb.Paste()
    End Sub

    ''' <summary>
    ''' Toggles bold on the selection. Xor clears the bit because the branch already knows it is
    ''' set, and Or sets it; the other style bits are kept, e.g. Bold|Italic Xor Bold leaves Italic.
    ''' </summary>
    Private Sub mnuFormatBold_Click(sender As Object, e As EventArgs) Handles mnuFormatBold.Click
        Try
            If Not IsNothing(rtb.SelectionFont) Then
                With rtb
                    If .SelectionFont.Bold Then
                        .SelectionFont = New Font(.SelectionFont, .SelectionFont.Style Xor FontStyle.Bold)
                    Else
                        .SelectionFont = New Font(.SelectionFont, .SelectionFont.Style Or FontStyle.Bold)
                    End If
                End With
            Else
                ' A mixed-font selection goes to SetSelectionFontStyles, which receives only the
                ' style here, not the turnOff:=True that the Regular handler passes.
                SetSelectionFontStyles(rtb, FontStyle.Bold)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Bold error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Any result other than Cancel applies the font. In rich text it changes only the selection,
    ''' while in plain text it replaces the whole control's font, since a TextBox holds one font. If
    ''' the type is neither 1 nor 2, no font is applied.
    ''' </summary>
    Private Sub mnuFormatFont_Click(sender As Object, e As EventArgs) Handles mnuFormatFont.Click
        If FontDialog1.ShowDialog() <> DialogResult.Cancel Then
            If DetectFileType() = 1 Then
                rtb.SelectionFont = FontDialog1.Font
            ElseIf DetectFileType() = 2 Then
                box.Font = FontDialog1.Font
            Else
                DetectFileType()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same toggle pattern as bold, for the Italic bit.
    ''' </summary>
    Private Sub mnuFormatItalic_Click(sender As Object, e As EventArgs) Handles mnuFormatItalic.Click
        Try
            If Not IsNothing(rtb.SelectionFont) Then
                With rtb
                    If .SelectionFont.Italic Then
                        .SelectionFont = New Font(.SelectionFont, .SelectionFont.Style Xor FontStyle.Italic)
                    Else
                        .SelectionFont = New Font(.SelectionFont, .SelectionFont.Style Or FontStyle.Italic)
                    End If
                End With
            Else
                SetSelectionFontStyles(rtb, FontStyle.Italic)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Italic error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Same toggle pattern as bold, for the Underline bit.
    ''' </summary>
    Private Sub mnuFormatUnderline_Click(sender As Object, e As EventArgs) Handles mnuFormatUnderline.Click
        Try
            If Not IsNothing(rtb.SelectionFont) Then
                With rtb
                    If .SelectionFont.Underline Then
                        .SelectionFont = New Font(.SelectionFont, .SelectionFont.Style Xor FontStyle.Underline)
                    Else
                        .SelectionFont = New Font(.SelectionFont, .SelectionFont.Style Or FontStyle.Underline)
                    End If
                End With
            Else
                SetSelectionFontStyles(rtb, FontStyle.Underline)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Underline error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' A new ColorDialog is built on each click, so it opens at its default colour rather than the
    ''' last one chosen. The colour goes to rtb's selection whatever the note type, and Cancel
    ''' leaves it unchanged.
    ''' </summary>
    Private Sub mnuFontColor_Click(sender As Object, e As EventArgs) Handles mnuFontColor.Click
        Dim colorDialog1 As New ColorDialog()
        If colorDialog1.ShowDialog() = DialogResult.Cancel Then
            Return
        End If
        rtb.SelectionColor = colorDialog1.Color
    End Sub

    ''' <summary>
    ''' Replaces the selected text with the string returned by the toggle function for the current
    ''' editor. With an empty selection, the result is inserted at the caret.
    ''' </summary>
    Private Sub mnuFormatBullet_Click(sender As Object, e As EventArgs) Handles mnuFormatBullet.Click
        Try
            If DetectFileType() = 1 Then
                rtb.SelectedText = ToggleBulletRichText(rtb.SelectedText)
            ElseIf DetectFileType() = 2 Then
                box.SelectedText = ToggleBulletText(box.SelectedText)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Bullet error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnuEditFind_Click(sender As Object, e As EventArgs) Handles mnuEditFind.Click
        ' InputBox returns an empty string both on Cancel and on an empty entry, so both skip the
        ' search. Highlighting runs only in rtb, in the colour held in gHighlightTempColor.
        Dim findText As String = InputBox("What text to search for?" & vbCrLf & vbCrLf & "You can enter multiple words separated by semicolon.", "Find All", "")
        If findText <> "" Then
            FindAndHighlight(rtb, findText, gHighlightTempColor)
        End If
    End Sub

    ''' <summary>
    ''' After searching the files, gWordToFind is reset from GetDefaultFindText. The search is
    ''' logged only when gFastSearchEnabled is 0.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        SearchInFiles(txtSearch.Text)
        gWordToFind = GetDefaultFindText()
        If gFastSearchEnabled = 0 Then
            SaveSearchLog()
        End If
    End Sub

    Private Sub btnShowAll_Click(sender As Object, e As EventArgs) Handles btnShowAll.Click
        ShowAllFiles()
        ' The match-mode combo is reset to "Any" alongside showing every file.
        cboAllAny.Text = "Any"
    End Sub

    ''' <summary>
    ''' Auto-save tick. Because the first test already exits on Nothing, the chain reduces to: save
    ''' only when a note path is set, auto-save is enabled and the content has changed. Save As
    ''' disables this timer while its dialog is open.
    ''' </summary>
    Private Sub timSave_Tick(sender As Object, e As EventArgs) Handles timSave.Tick
        If IsNothing(CurrentlySelectedFile) Then
            Exit Sub
        ElseIf Not IsNothing(CurrentlySelectedFile) And Not gAutoSaveEnabled Then
            Exit Sub
        ElseIf Not IsNothing(CurrentlySelectedFile) And gAutoSaveEnabled And Not gContentChanged Then
            Exit Sub
        End If

        Dim currentFile As String = CurrentlySelectedFile
        SaveCurrentFile(currentFile)
        ' Saving changes the file's last-write time, so under the most-recent sort the list is
        ' rebuilt to move this note to its new place; the name sort is unaffected and is left
        ' alone.
        If gSortMostRecent Then
            LoadFilesInList(0)
        End If
    End Sub

    ''' <summary>
    ''' Same toggle pattern as bold, for the Strikeout bit.
    ''' </summary>
    Private Sub mnuFormatStrikethru_Click(sender As Object, e As EventArgs) Handles mnuFormatStrikethru.Click
        Try
            If Not IsNothing(rtb.SelectionFont) Then
                With rtb
                    If .SelectionFont.Strikeout Then
                        .SelectionFont = New Font(.SelectionFont, .SelectionFont.Style Xor FontStyle.Strikeout)
                    Else
                        .SelectionFont = New Font(.SelectionFont, .SelectionFont.Style Or FontStyle.Strikeout)
                    End If
                End With
            Else
                SetSelectionFontStyles(rtb, FontStyle.Strikeout)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Strikethru error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnuFormatRegular_Click(sender As Object, e As EventArgs) Handles mnuFormatRegular.Click
        With rtb
            If .SelectionFont Is Nothing Then
                ' SelectionFont is Nothing when the selection mixes fonts: each character keeps
                ' its own family and size and loses every style bit.
                SetSelectionFontStyles(rtb, FontStyle.Bold Or FontStyle.Italic Or FontStyle.Underline Or FontStyle.Strikeout, turnOff:=True)
            Else
                ' A single-font selection keeps its family and size and loses all styles.
                .SelectionFont = New Font(.SelectionFont, FontStyle.Regular)
            End If
            ' The colour is reset to black in both branches, so Regular clears colour as well as
            ' styles.
            .SelectionColor = Color.Black
        End With
    End Sub

    ''' <summary>
    ''' Save needs an existing path; a note without one must go through Save As, which sets
    ''' CurrentlySelectedFile.
    ''' </summary>
    Private Sub mnuFileSave_Click(sender As Object, e As EventArgs) Handles mnuFileSave.Click
        If IsNothing(CurrentlySelectedFile) Then
            MessageBox.Show("New file must be Saved As first", "Save As first", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        Dim currentFile As String = CurrentlySelectedFile
        SaveCurrentFile(currentFile)
    End Sub

    ''' <summary>
    ''' Cut, Copy, Paste and Undo from the Edit menu go to whichever editor DetectFileType selects;
    ''' any other value does nothing.
    ''' </summary>
    Private Sub mnuEditCut_Click(sender As Object, e As EventArgs) Handles mnuEditCut.Click
        If DetectFileType() = 1 Then
            rtb.Cut()
        ElseIf DetectFileType() = 2 Then
            box.Cut()
        End If
    End Sub

    Private Sub mnuEditCopy_Click(sender As Object, e As EventArgs) Handles mnuEditCopy.Click
        If DetectFileType() = 1 Then
            rtb.Copy()
        ElseIf DetectFileType() = 2 Then
            box.Copy()
        End If
    End Sub

    Private Sub mnuEditPaste_Click(sender As Object, e As EventArgs) Handles mnuEditPaste.Click
        If DetectFileType() = 1 Then
            rtb.Paste()
        ElseIf DetectFileType() = 2 Then
            box.Paste()
        End If
    End Sub

    ''' <summary>
    ''' Note statistics, always taken from rtb. Words are split on CR, LF, space and . , : ; ? !,
    ''' and RemoveEmptyEntries drops the empty pieces that runs of separators leave, so "Hi, there."
    ''' gives 2 words. The counts are computed before the saved-file check, which exits without
    ''' showing them.
    ''' </summary>
    Private Sub kmNoteStats_Click(sender As Object, e As EventArgs) Handles kmNoteStats.Click
        Dim separators As Char() = (vbCr & vbLf & " .,:;?! ").ToArray()
        Dim wordCount As Integer = rtb.Text.Split(separators, StringSplitOptions.RemoveEmptyEntries).Length
        Dim charCount As Integer = rtb.Text.Length

        If IsNothing(CurrentlySelectedFile) Then
            MessageBox.Show("File must be saved first.", "Note stat error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        Dim noteFile As New FileInfo(CurrentlySelectedFile)
        ' `/` is floating division and CInt rounds half to even, so 1536 bytes (1.5) gives 2 KB
        ' and 2560 bytes (2.5) also gives 2. The "###,###,###" format has no zero placeholder, so
        ' a value of 0 prints as an empty string.
        Dim fileSizeKB As Integer = CInt(noteFile.Length / 1024)
        ' Splitting on "{\pict" yields one more piece than there are occurrences, hence the -1.
        Dim pictCount As Integer = rtb.Rtf.Split(New String() {"{\pict"}, StringSplitOptions.None).Length - 1
        ' In the pattern, "\\" matches one literal backslash, so this counts "{\object" groups.
        ' Each such group is assumed to also hold one \pict, which is why objects are subtracted
        ' from pictures to give the image count.
        Dim objectCount As Integer = Regex.Matches(rtb.Rtf, "{\\object").Count

        MessageBox.Show("Word count: " + wordCount.ToString("###,###,###") &
                        vbCrLf & "Character count: " & charCount.ToString("###,###,###") &
                        vbCrLf & "File size (KB): " & fileSizeKB.ToString("###,###,###") &
                        vbCrLf & "Image count: " & (pictCount - objectCount) &
                        vbCrLf & "Attachment count: " & objectCount &
                        vbCrLf & "First created on: " & noteFile.CreationTime &
                        vbCrLf & "Last updated on: " & noteFile.LastWriteTime,
                        "Note stats", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub kmSelectAll_Click(sender As Object, e As EventArgs) Handles kmSelectAll.Click
        rtb.SelectAll()
    End Sub

    Private Sub mnuHelpDisplay_Click(sender As Object, e As EventArgs) Handles mnuHelpDisplay.Click
        Try
            ' The form is looked up by its Name. Any open help window is closed first, so this
            ' handler never leaves two open.
            Dim openHelpForm As Form = My.Application.OpenForms("HelpForm")
            If Not IsNothing(openHelpForm) Then
                openHelpForm.Close()
            End If

            Dim helpText As New RichTextBox With {
                .Dock = DockStyle.Fill,
                .BackColor = Color.FloralWhite,
                .ReadOnly = True
            }
            Dim helpForm As New Form()
            helpForm.Name = "HelpForm"
            helpForm.MaximizeBox = False
            helpForm.Width = 600
            helpForm.Height = 480
            helpForm.Text = "Perpetual Notes Help"
            helpForm.Icon = ConvertBitmapToIcon(My.Resources.book)
            helpForm.Controls.Add(helpText)
            helpForm.Show()
            ' The text goes in after Show: Mono's RichTextBox fails when it is shown already holding text.
            ' The relative file name resolves against the process's current directory.
            helpText.LoadFile("Perpetual Notes help.rtf")
        Catch ex As Exception
            ' Every failure, including a missing help file, shows the same fixed message rather
            ' than ex.Message.
            MessageBox.Show("Error displaying help file", "Help error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnuEditUndo_Click(sender As Object, e As EventArgs) Handles mnuEditUndo.Click
        If DetectFileType() = 1 Then
            rtb.Undo()
        ElseIf DetectFileType() = 2 Then
            box.Undo()
        End If
    End Sub

    ''' <summary>
    ''' Read-only mode blocks Replace. If neither read-only nor read-write is checked, the handler
    ''' does nothing.
    ''' </summary>
    Private Sub mnuEditReplace_Click(sender As Object, e As EventArgs) Handles mnuEditReplace.Click
        If mnuReadOnly.Checked Then
            MessageBox.Show("Replace not possible in read only mode.", "Read only", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        If mnuReadWrite.Checked Then
            If DetectFileType() = 1 Then
                ' Rich-text notes use the modal frmReplace form; plain-text notes use the two
                ' prompts below.
                frmReplace.ShowDialog()
            ElseIf DetectFileType() = 2 Then
                Try
                    Dim findWhat As String = InputBox("Enter what to find (case sensitive)", "Find what?", "")
                    Dim replaceWith As String = InputBox("Enter what to replace with", "Replace with?", "")
                    ' Both prompts are shown before this check, so cancelling the first still
                    ' shows the second. An empty find string exits before String.Replace, which
                    ' would throw on it.
                    If findWhat.Length < 1 Then
                        Exit Sub
                    End If
                    ' String.Replace is ordinal and case-sensitive and replaces every occurrence
                    ' at once; the whole box content is reassigned.
                    box.Text = box.Text.Replace(findWhat, replaceWith)
                    ToolStripStatusLabel1.Text = "Text replaced where matched"
                Catch ex As Exception
                    MessageBox.Show(ex.Message, "Replace text error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Any edit marks the note dirty for auto-save. LinkedNoteClick, which the link handler sets
    ''' before loading a note, cancels that once and is then cleared, so the load's own text change
    ''' does not count as an edit.
    ''' </summary>
    Private Sub rtb_TextChanged(sender As Object, e As EventArgs) Handles rtb.TextChanged
        gContentChanged = True
        If LinkedNoteClick Then
            gContentChanged = False
            LinkedNoteClick = False
        End If
    End Sub

    Private Sub rtb_KeyDown(sender As Object, e As KeyEventArgs) Handles rtb.KeyDown
        Try
            ' Shift+F7 builds spelling suggestions. e.Modifiers must be exactly Shift, so
            ' Ctrl+Shift+F7 does not match.
            If e.Modifiers = Keys.Shift And e.KeyCode = Keys.F7 Then
                DictContextMenu.Items.Clear()
                Dim errWord As String = GetWord(rtb)

                ' The word under the caret is selected before the menu opens, so the selection
                ' covers the misspelt word while a suggestion is chosen.
                SelectWord(rtb)

                errWord = errWord.ToLower()
                ' An empty word makes Substring throw. The catch below then shows the error, and
                ' this happens before the empty-dictionary check is reached.
                Dim initialLetter As String = errWord.Substring(0, 1)
                ' Create a list to store the key-value pairs
                Dim lstKeyValue As New List(Of KeyValuePair(Of String, Integer))
                ' Extract all keys from the dictionary
                Dim allKeys As String() = dict.Keys.ToArray()

                ' Check if the dictionary is empty
                If allKeys.Count = 0 Then
                    ' An empty dictionary means no suggestions can be computed, so the user is
                    ' asked to load it through a spell check.
                    MessageBox.Show("Please run spell check first.", "Dictionary not loaded", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                ' Compute the distance of every key sharing the initial letter
                Dim i As Integer = 0
                For i = 0 To allKeys.Count - 1
                    ' Only keys with the same first character are scored. The word is lower-cased
                    ' but the keys are compared as stored, so a key with a capital first letter is
                    ' never a candidate.
                    If allKeys(i).Substring(0, 1) = initialLetter Then
                        Dim levDistance As Integer = LevenshteinDistance(allKeys(i), errWord)
                        lstKeyValue.Add(New KeyValuePair(Of String, Integer)(allKeys(i), levDistance))
                        ' DoEvents keeps the window responsive during a long scan of the
                        ' dictionary, but it also lets other queued events run inside this
                        ' handler.
                        Application.DoEvents()
                    End If
                Next

                ' Sorted by ascending distance. For a standard Levenshtein distance, "teh" scores
                ' 1 against "ten" (one substitution) and 2 against "the" (two substitutions), so
                ' "ten" comes first. List.Sort is unstable, so ties have no fixed order.
                lstKeyValue.Sort(Function(kv1, kv2) kv1.Value.CompareTo(kv2.Value))
                Dim suggestionCount As Integer = lstKeyValue.Count
                If suggestionCount = 0 Then
                    ' With no candidates, a single placeholder item is shown; it is wired to the
                    ' same click handler as the real suggestions.
                    Dim cmiDictX As New ToolStripMenuItem With {
                    .Name = "DynamicContextMenuItemX",
                    .Text = "No spelling suggestion"
                }
                    AddHandler cmiDictX.Click, AddressOf DynamicSpellingMenuItem_Click
                    DictContextMenu.Items.Add(cmiDictX)
                End If

                If suggestionCount > 0 Then
                    ' At most the five closest keys become menu items, named
                    ' DynamicContextMenuItem0 to 4 in rank order.
                    Dim cmiDict0 As New ToolStripMenuItem With {
                    .Name = "DynamicContextMenuItem0",
                    .Text = lstKeyValue(0).Key
                }
                    AddHandler cmiDict0.Click, AddressOf DynamicSpellingMenuItem_Click
                    DictContextMenu.Items.Add(cmiDict0)

                End If

                If suggestionCount > 1 Then
                    Dim cmiDict1 As New ToolStripMenuItem With {
                    .Name = "DynamicContextMenuItem1",
                    .Text = lstKeyValue(1).Key
                }
                    AddHandler cmiDict1.Click, AddressOf DynamicSpellingMenuItem_Click
                    DictContextMenu.Items.Add(cmiDict1)

                End If

                If suggestionCount > 2 Then
                    Dim cmiDict2 As New ToolStripMenuItem With {
                    .Name = "DynamicContextMenuItem2",
                    .Text = lstKeyValue(2).Key
                }
                    AddHandler cmiDict2.Click, AddressOf DynamicSpellingMenuItem_Click
                    DictContextMenu.Items.Add(cmiDict2)

                End If

                If suggestionCount > 3 Then
                    Dim cmiDict3 As New ToolStripMenuItem With {
                    .Name = "DynamicContextMenuItem3",
                    .Text = lstKeyValue(3).Key
                }
                    AddHandler cmiDict3.Click, AddressOf DynamicSpellingMenuItem_Click
                    DictContextMenu.Items.Add(cmiDict3)
                End If

                If suggestionCount > 4 Then
                    Dim cmiDict4 As New ToolStripMenuItem With {
                    .Name = "DynamicContextMenuItem4",
                    .Text = lstKeyValue(4).Key
                }
                    AddHandler cmiDict4.Click, AddressOf DynamicSpellingMenuItem_Click
                    DictContextMenu.Items.Add(cmiDict4)

                End If

                ' The menu opens at the mouse pointer, not at the caret.
                DictContextMenu.Show(Cursor.Position)

            ElseIf e.KeyCode = Keys.Tab Then
                ' Tab without a selection is left to the control's normal handling.
                If rtb.SelectionLength = 0 Then Exit Sub ' only work with SELECTED text

                ' Suppressing the key press stops the Tab character from replacing the selected
                ' text.
                e.SuppressKeyPress = True

                Dim sstart As Integer = rtb.SelectionStart
                Dim slen As Integer = rtb.SelectionLength
                Dim multiselect As Boolean = (slen > 0)
                Dim linestart As Integer = rtb.GetLineFromCharIndex(sstart)
                ' The last selected character is at sstart+slen-1, so a selection that ends just
                ' after a newline does not drag the following line into the indent.
                Dim lineend As Integer = rtb.GetLineFromCharIndex(sstart + Math.Max(slen - 1, 0))

                ' Lines are walked bottom-up, and each line's start index is read fresh on each
                ' pass, after the inserts or removals made on the lines below.
                For l = lineend To linestart Step -1
                    Dim ls As Integer = rtb.GetFirstCharIndexFromLine(l)
                    ' Shift+Tab removes one leading tab per line when present; Tab inserts one at
                    ' every line start. slen tracks the net change, e.g. three full lines indented
                    ' gives slen + 3.
                    If e.Shift Then
                        If ls < rtb.TextLength Then
                            rtb.SelectionStart = ls
                            rtb.SelectionLength = 1
                            If rtb.SelectedText = vbTab Then
                                rtb.SelectedText = ""
                                slen -= 1
                            End If
                        End If
                    Else
                        rtb.SelectionStart = ls
                        rtb.SelectionLength = 0
                        rtb.SelectedText = vbTab
                        slen += 1
                    End If
                Next
                Dim lc As Integer = lineend - linestart + 1
                If multiselect Then
                    ' The selection is put back from the original start with the adjusted length,
                    ' so repeated Tab presses keep acting on the same block of lines.
                    rtb.SelectionStart = sstart
                    rtb.SelectionLength = Math.Max(0, slen)
                Else
                    rtb.SelectionStart = sstart + lc
                    rtb.SelectionLength = 0
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Spell suggestion error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub rtb_LinkClicked(sender As Object, e As LinkClickedEventArgs) Handles rtb.LinkClicked
        Try
            ' Normalize the link text and handle file:/// URIs and relative paths
            Dim rawText As String = e.LinkText.Trim()
            Dim linkPath As String

            ' URL handling
            ' Simple URL handling: open http(s) or www links externally
            If rawText.StartsWith("http://", StringComparison.OrdinalIgnoreCase) OrElse
           rawText.StartsWith("https://", StringComparison.OrdinalIgnoreCase) OrElse
           rawText.StartsWith("www.", StringComparison.OrdinalIgnoreCase) Then

                Dim targetUrl As String = rawText
                If rawText.StartsWith("www.", StringComparison.OrdinalIgnoreCase) Then
                    targetUrl = "https://" & rawText
                End If

                Process.Start(New ProcessStartInfo(targetUrl) With {.UseShellExecute = True})
                Exit Sub
            End If

            If rawText.StartsWith("file://", StringComparison.OrdinalIgnoreCase) Then
                ' Prefer using Uri to convert "file:///C:/..." to a local path
                If rawText.StartsWith("file:///", StringComparison.OrdinalIgnoreCase) Then
                    linkPath = New Uri(rawText).LocalPath
                Else
                    ' Fallback: strip the scheme
                    linkPath = rawText.Substring(7) ' remove "file://"
                End If
            Else
                linkPath = rawText
            End If

            ' Resolve relative paths against the directory of the currently selected note
            If Not Path.IsPathRooted(linkPath) Then
                If String.IsNullOrEmpty(CurrentlySelectedFile) Then
                    MessageBox.Show("Cannot resolve relative link without a current note.",
                                "Open file", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                ' A relative link resolves against the folder of the note holding it. Without a
                ' current note there is no such folder, hence the warning above.
                linkPath = Path.Combine(Path.GetDirectoryName(CurrentlySelectedFile), linkPath)
            End If

            ' GetFullPath collapses "." and ".." segments, so the existence check and the file
            ' that is opened use one normalized path.
            linkPath = Path.GetFullPath(linkPath)
            If Not IO.File.Exists(linkPath) Then
                MessageBox.Show("File not found:" & vbCrLf & linkPath,
                            "Open file", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            ' Auto-save current note before opening the referenced one
            If Not IsNothing(CurrentlySelectedFile) And gContentChanged = True Then
                SaveCurrentFile(CurrentlySelectedFile)
            End If

            ' Set before loading so rtb_TextChanged does not flag the newly loaded note as edited.
            LinkedNoteClick = True

            ' Open based on extension: RTF -> in-app; plain text-like -> in-app; others -> default app
            Dim ext As String = Path.GetExtension(linkPath).ToLower()
            If ext = ".rtf" Then
                ' The note being left is recorded as RefererNote and the link target as
                ' ReferredNote, and tlbRefererNote is made visible.
                RefererNote = CurrentlySelectedFile
                CurrentlySelectedFile = linkPath
                LoadRichTextFile(linkPath)
                ReferredNote = linkPath
                Me.tlbRefererNote.Available = True
            ElseIf ext = ".txt" OrElse ext = ".md" OrElse ext = ".org" Then
                RefererNote = CurrentlySelectedFile
                CurrentlySelectedFile = linkPath
                LoadPlainTextFile(linkPath)
                ReferredNote = linkPath
                Me.tlbRefererNote.Available = True
            Else
                Process.Start(linkPath)
            End If

            ' Clears the file list selection after following a link.
            lvFiles.SelectedItems.Clear()

            ' The note just loaded starts clean, whatever the load's text changes set.
            gContentChanged = False

        Catch ex As Exception
            MessageBox.Show(ex.Message, "URL open error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub rtb_MouseUp(sender As Object, e As MouseEventArgs) Handles rtb.MouseUp
        Try
            UseMouseSideButtons(e)
            ' The Hand cursor marks the format painter as armed. On mouse-up the stored font and
            ' colour go onto the selection just made, and the cursor returns to IBeam, so each
            ' arming applies once.
            If rtb.Cursor = Cursors.Hand Then
                rtb.SelectionFont = SelectedFont
                rtb.SelectionColor = SelectedColor
                rtb.Cursor = Cursors.IBeam
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Format painter application error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnuWordWrap_Click(sender As Object, e As EventArgs) Handles mnuWordWrap.Click
        ' The handler flips the check mark itself, and only the editor visible on its own is
        ' changed; if both or neither are visible, only the mark flips. In rtb, turning wrap off
        ' forces both scroll bars, and turning it on forces only the vertical one.
        If mnuWordWrap.Checked = True Then
            If rtb.Visible And Not box.Visible Then
                rtb.WordWrap = False
                rtb.ScrollBars = RichTextBoxScrollBars.ForcedBoth
            ElseIf Not rtb.Visible And box.Visible Then
                box.WordWrap = False
                box.ScrollBars = ScrollBars.Both
            End If
            mnuWordWrap.Checked = False
        ElseIf mnuWordWrap.Checked = False Then
            If rtb.Visible And Not box.Visible Then
                rtb.WordWrap = True
                rtb.ScrollBars = RichTextBoxScrollBars.ForcedVertical
            ElseIf Not rtb.Visible And box.Visible Then
                box.WordWrap = True
            End If
            mnuWordWrap.Checked = True
        End If
    End Sub

    Private Sub kmPastePlainText_Click(sender As Object, e As EventArgs) Handles kmPastePlainText.Click
        Try
            ' The clipboard's Unicode text is written back as Unicode text alone, which drops any
            ' rich or HTML formats, so rtb.Paste inserts unformatted text. The clipboard stays in
            ' this plain form afterwards.
            Clipboard.SetText(CStr(Clipboard.GetData("UnicodeText")), TextDataFormat.UnicodeText)
            rtb.Paste()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Paste plain text error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Read-only and read-write are both set through MakeReadOnly. The Replace handler then reads
    ''' the two menu check marks.
    ''' </summary>
    Private Sub mnuReadOnly_Click(sender As Object, e As EventArgs) Handles mnuReadOnly.Click
        MakeReadOnly(True)
    End Sub

    Private Sub mnuReadWrite_Click(sender As Object, e As EventArgs) Handles mnuReadWrite.Click
        MakeReadOnly(False)
    End Sub

    Private Sub mnuSortLastWriteTime_Click(sender As Object, e As EventArgs) Handles mnuSortLastWriteTime.Click
        ' gSortMostRecent also tells the auto-save tick to rebuild the list after each save. This
        ' sort passes 0 to LoadFilesInList, while the name sort passes 1.
        gSortMostRecent = True
        LoadFilesInList(0)
    End Sub

    Private Sub mnuSortName_Click(sender As Object, e As EventArgs) Handles mnuSortName.Click
        gSortMostRecent = False
        LoadFilesInList(1)
    End Sub
End Class
