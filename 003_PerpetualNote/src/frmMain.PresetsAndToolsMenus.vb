' Event handlers of the main form that drive the note editor's menus, status bar, search box and
' file list. Most commands first call DetectFileType to choose the active editor. Type 1 works on
' the rich-text box rtb, type 2 on the plain-text box box, and a third type is passed over by most
' commands. Shared state links the handlers: CurrentlySelectedFile names the open note, and
' gContentChanged marks unsaved edits, which the clock tick shows as a colored save indicator.
' Selecting a note in lvFiles saves the previous note when auto-save applies, then loads the new
' one by extension and resets find and read-only state.
Imports System.Data.SQLite
Imports System.Configuration
Imports System.IO
Imports RtfPipe, Font = System.Drawing.Font

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every clock tick and refreshes the title, time, caret position and save indicator,
    ''' so the status bar lags edits by at most one tick interval.
    ''' </summary>
    Private Sub timClock_Tick(sender As Object, e As EventArgs) Handles timClock.Tick
        Dim windowTitles As String = "Perpetual Notes"
        Dim useFilename As String
        If IsNothing(CurrentlySelectedFile) Then
            useFilename = "Untitled"
        Else
            useFilename = CurrentlySelectedFile
        End If
        Text = windowTitles & "  [ " & useFilename & " ]"

        'display line number:
        Try
            ToolStripStatusLabel4.Text = TimeNow()
            ' GetLineFromCharIndex is zero-based, so one is added to give a 1-based line number.
            Dim lineNumber As Integer = rtb.GetLineFromCharIndex(rtb.SelectionStart) + 1
            Dim lineStart As Integer = rtb.GetFirstCharIndexOfCurrentLine()
            Dim caretPos As Integer = rtb.SelectionStart
            'Get difference between the above positions
            Dim columnNumber As Integer = Math.Abs(lineStart - caretPos)
            'Show output
            If DetectFileType() = 1 Then
                ToolStripStatusLabel3.Text = "Line # " & lineNumber & " Col # " & columnNumber
            ElseIf DetectFileType() = 2 Then
            ElseIf DetectFileType() = 3 Then
                ToolStripStatusLabel3.Text = ""
            End If

        Catch ex As Exception
            ToolStripStatusLabel3.Text = "Cannot show line #"
        End Try

        'save status indicator:
        Try
            ' Green means no unsaved edits and orange means pending edits. Red appears only if
            ' setting the color itself throws.
            If gContentChanged = False Then
                pixSave.BackColor = Color.LimeGreen
            Else
                pixSave.BackColor = Color.Orange
            End If
        Catch ex As Exception
            pixSave.BackColor = Color.Red
        End Try
    End Sub

    Private Sub mnuFormatPresetTitle_Click(sender As Object, e As EventArgs) Handles mnuFormatPresetTitle.Click
        Try
            ' The family name comes from the fontTitle app setting; a missing or unknown name
            ' makes the constructor throw, which ends in the error box.
            rtb.SelectionFont = New Font(New System.Drawing.FontFamily(ConfigurationManager.AppSettings("fontTitle")), 22, FontStyle.Bold)
        Catch ex As Exception
            MessageBox.Show("Error changing font.", "Title error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnuFormatPresetHeading_Click(sender As Object, e As EventArgs) Handles mnuFormatPresetHeading.Click
        Try
            ' Same as the title preset but with the fontHeading setting and 18 point bold, so
            ' headings sit one step below titles.
            rtb.SelectionFont = New Font(New System.Drawing.FontFamily(ConfigurationManager.AppSettings("fontHeading")), 18, FontStyle.Bold)
        Catch ex As Exception
            MessageBox.Show("Error changing font.", "Heading error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnuFormatPresetHighlight_Click(sender As Object, e As EventArgs) Handles mnuFormatPresetHighlight.Click
        Try
            With rtb
                ' Works as a toggle: an already yellow selection is reset to white, anything else
                ' turns yellow.
                If .SelectionBackColor = Color.Yellow Then
                    .SelectionBackColor = Color.White
                Else
                    .SelectionBackColor = Color.Yellow
                End If
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Highlight error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnuPresetGreen_Click(sender As Object, e As EventArgs) Handles mnuPresetGreen.Click
        Try
            rtb.SelectionColor = Color.Green
        Catch ex As Exception
            MessageBox.Show("Error changing color.", "Color error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnuPresetOrange_Click(sender As Object, e As EventArgs) Handles mnuPresetOrange.Click
        Try
            rtb.SelectionColor = Color.DarkOrange
        Catch ex As Exception
            MessageBox.Show("Error changing color.", "Color error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnuPresetRed_Click(sender As Object, e As EventArgs) Handles mnuPresetRed.Click
        Try
            rtb.SelectionColor = Color.Red
        Catch ex As Exception
            MessageBox.Show("Error changing color.", "Color error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnuPresetBlue_Click(sender As Object, e As EventArgs) Handles mnuPresetBlue.Click
        Try
            rtb.SelectionColor = Color.Blue
        Catch ex As Exception
            MessageBox.Show("Error changing color.", "Color error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnuFormatPresetMonospaced_Click(sender As Object, e As EventArgs) Handles mnuFormatPresetMonospaced.Click
        Try
            ' Two points below the global size, so 12 gives 10 point Courier New. A global size of
            ' 2 or less gives a non-positive size, which throws and shows the error box.
            rtb.SelectionFont = New Font("Courier New", gFontSize - 2)
        Catch ex As Exception
            MessageBox.Show("Error changing font.", "Monospace error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnuFilePrint_Click(sender As Object, e As EventArgs) Handles mnuFilePrint.Click
        Try
            ' The document name is shown in the print preview and print queue; unsaved notes use
            ' the bracketed placeholder.
            Dim filename As String = "[Untitled]"
            If Not IsNothing(CurrentlySelectedFile) Then
                filename = CurrentlySelectedFile
            End If
            ' The steps run in a fixed order: printer choice, then page setup on the same
            ' PrintDocument1, then preview. Cancelling the printer dialog skips all of them.
            If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                PrintPreviewDialog1.Document = PrintDocument1
                PrintDocument1.DocumentName = filename
                PageSetupDialog1.Document = PrintDocument1
                PageSetupDialog1.ShowDialog()
                PrintPreviewDialog1.ShowDialog()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Print error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub mnuFormatNumList_Click(sender As Object, e As EventArgs) Handles mnuFormatNumList.Click
        If DetectFileType() = 1 Then
            ' The selected text is replaced by the toggled result, so only the selection is
            ' affected and an empty selection passes an empty string.
            rtb.SelectedText = ToggleNumberedList(rtb.SelectedText)
        ElseIf DetectFileType() = 2 Then
            box.SelectedText = ToggleNumberedList(box.SelectedText)
        End If
    End Sub

    Private Sub mnuFormatPresetPara_Click(sender As Object, e As EventArgs) Handles mnuFormatPresetPara.Click
        Try
            ' Returns the selection to the global paragraph family and size with regular style,
            ' undoing title, heading or monospace presets.
            rtb.SelectionFont = New Font(gFont, gFontSize)
        Catch ex As Exception
            MessageBox.Show("Error changing font.", "Paragraph text error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnuSpellCheck_Click(sender As Object, e As EventArgs) Handles mnuSpellCheck.Click
        SpellCheckHighlight(rtb)
    End Sub

    Private Sub mnuUserDictionary_Click(sender As Object, e As EventArgs) Handles mnuUserDictionary.Click
        Try
            Dim answer As DialogResult = MessageBox.Show("This will open User Dictionary for adding your own words. Only one word should be added per line. Do you want to edit it now?", "Edit user dictionary?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If answer = DialogResult.Yes Then
                ' Starting a document path through Process.Start opens it with the program the
                ' shell associates with that file. The dialog defaults to No.
                Process.Start(ConfigurationManager.AppSettings("UserDictionary"))
            Else
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show("Error opening User Dictionary", "User Dictionary error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub SplitContainer1_SplitterMoved(sender As Object, e As SplitterEventArgs) Handles SplitContainer1.SplitterMoved
        Dim maxPercentageFileList As Single = 0.3
        ' Caps the file list at 30% of the form width. With a width of 1000, a splitter dragged to
        ' 350 snaps back to 300. AdjustAllAny then runs after every move, capped or not.
        If SplitContainer1.SplitterDistance > Width * maxPercentageFileList Then SplitContainer1.SplitterDistance = Width * maxPercentageFileList
        AdjustAllAny()
    End Sub

    Private Sub mnuResetSplitter_Click(sender As Object, e As EventArgs) Handles mnuResetSplitter.Click
        ' Resets the file list to 20% of the form width, for example 200 of 1000.
        SplitContainer1.SplitterDistance = Width * 0.2
    End Sub

    Private Sub mnuSearchInFiles_Click(sender As Object, e As EventArgs) Handles mnuSearchInFiles.Click
        SearchInFiles(txtSearch.Text)
    End Sub

    Private Sub mnuShowAllFiles_Click(sender As Object, e As EventArgs) Handles mnuShowAllFiles.Click
        ShowAllFiles()
    End Sub

    Private Sub frmMain_ResizeEnd(sender As Object, e As EventArgs) Handles MyBase.ResizeEnd
        ' Keeps the search box as wide as the file list above it after the user finishes resizing.
        txtSearch.Width = lvFiles.Width
    End Sub

    Private Sub mnuFind_Click(sender As Object, e As EventArgs) Handles mnuFind.Click
        If DetectFileType() = 1 Then
            ' Find passes False and Find Next passes True to the same routine, with FindWordPTB
            ' serving the plain-text box.
            FindWord(False)
        ElseIf DetectFileType() = 2 Then
            FindWordPTB(False)
        End If
    End Sub

    Private Sub mnuFindNext_Click(sender As Object, e As EventArgs) Handles mnuFindNext.Click
        If DetectFileType() = 1 Then
            FindWord(True)
        ElseIf DetectFileType() = 2 Then
            FindWordPTB(True)
        End If
    End Sub

    Private Sub mnuPresetBlack_Click(sender As Object, e As EventArgs) Handles mnuPresetBlack.Click
        Try
            rtb.SelectionColor = Color.Black
        Catch ex As Exception
            MessageBox.Show("Error changing color.", "Color error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnuEditRedo_Click(sender As Object, e As EventArgs) Handles mnuEditRedo.Click
        If DetectFileType() = 1 Then
            rtb.Redo()
        ElseIf DetectFileType() = 2 Then
            ' The plain-text editor has no redo here, so only a warning is shown.
            MessageBox.Show("Redo not available in text note.", "Redo", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub mnuEncrypt_Click(sender As Object, e As EventArgs) Handles mnuEncrypt.Click
        Try
            If DetectFileType() = 1 Then
                ' Nothing happens for an empty selection or for a phrase under three characters.
                ' Because InputBox returns an empty string on Cancel, cancelling also exits.
                If rtb.SelectedText.Length = 0 Then Exit Sub
                Dim myPassPhraseInput As String = InputBox("Enter crypt phrase." & vbCrLf & "If you forget this, you will not be able to decrypt selected text.", "Crypt key", "")
                If myPassPhraseInput.Length < 3 Then Exit Sub
                ' The phrase is stored in MyPassPhrase before EncryptString is called; the shown
                ' code passes it no other way.
                MyPassPhrase = myPassPhraseInput
                ' Encrypted rich text is colored chocolate so it can be told apart; plain notes
                ' have no color to set.
                rtb.SelectionColor = Color.Chocolate
                rtb.SelectedText = EncryptString(rtb.SelectedText)
            ElseIf DetectFileType() = 2 Then
                If box.SelectedText.Length = 0 Then Exit Sub
                Dim myPassPhraseInput As String = InputBox("Enter crypt phrase." & vbCrLf & "If you forget this, you will not be able to decrypt selected text.", "Crypt key", "")
                If myPassPhraseInput.Length < 3 Then Exit Sub
                MyPassPhrase = myPassPhraseInput
                box.SelectedText = EncryptString(box.SelectedText)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Encrypt error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnuDecrypt_Click(sender As Object, e As EventArgs) Handles mnuDecrypt.Click
        Try
            If DetectFileType() = 1 Then
                If rtb.SelectedText.Length = 0 Then Exit Sub
                ' Mirrors encryption: the same empty-selection and three-character checks apply,
                ' and the phrase is stored before DecryptString is called. Rich text is recolored
                ' indigo.
                Dim myPassPhraseInput As String = InputBox("Enter crypt phrase." & vbCrLf & "Must be same crypt phrase used to encrypt the text." & vbCrLf & "Any formatting will be lost for encrypted text", "Crypt key", "pwd123")
                If myPassPhraseInput.Length < 3 Then Exit Sub
                MyPassPhrase = myPassPhraseInput
                rtb.SelectionColor = Color.Indigo
                rtb.SelectedText = DecryptString(rtb.SelectedText)
                ' Decrypting clears the changed flag after the text is replaced, so the save
                ' indicator reads green afterward.
                gContentChanged = False
            ElseIf DetectFileType() = 2 Then
                If box.SelectedText.Length = 0 Then Exit Sub
                Dim myPassPhraseInput As String = InputBox("Enter crypt phrase." & vbCrLf & "Must be same crypt phrase used to encrypt the text." & vbCrLf & "Any formatting will be lost for encrypted text", "Crypt key", "pwd123")
                If myPassPhraseInput.Length < 3 Then Exit Sub
                MyPassPhrase = myPassPhraseInput
                box.SelectedText = DecryptString(box.SelectedText)
                gContentChanged = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Decrypt error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnuIncreaseFont_Click(sender As Object, e As EventArgs) Handles mnuIncreaseFont.Click
        Try
            Dim fontDelta As Integer = 2
            If DetectFileType() = 1 Then
                ' A rich-text selection that mixes fonts has a null SelectionFont, which surfaces
                ' as the NullReferenceException handled below. The new font uses regular style, so
                ' bold or italic is dropped.
                Dim selFont As Font = rtb.SelectionFont
                rtb.SelectionFont = New Font(selFont.Name, selFont.Size + fontDelta, FontStyle.Regular)
            ElseIf DetectFileType() = 2 Then
                Dim selFont As Font = box.Font
                ' In plain notes the whole box font grows. The check comes before the increase, so
                ' 32 can still step to 34, and only sizes above 32 are refused.
                If selFont.Size > 32 Then Exit Sub
                box.Font = New Font(selFont.Name, selFont.Size + fontDelta)
            End If
        Catch ex As NullReferenceException
            MessageBox.Show("It seems different fonts are selected. This command works only when selection contains single type of font.", "Increase font size error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Increase font size error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnuDecreaseFont_Click(sender As Object, e As EventArgs) Handles mnuDecreaseFont.Click
        Try
            Dim fontDelta As Integer = 2
            If DetectFileType() = 1 Then
                Dim selFont As Font = rtb.SelectionFont
                ' Rich text shrinks by two points with no lower limit here; a size that ends at
                ' zero or below throws and lands in the general error box.
                rtb.SelectionFont = New Font(selFont.Name, selFont.Size - fontDelta, FontStyle.Regular)
            ElseIf DetectFileType() = 2 Then
                Dim selFont As Font = box.Font
                ' Sizes below 6 are refused, so 6 can still step down to 4, which then stops
                ' further decreases.
                If selFont.Size < 6 Then Exit Sub
                box.Font = New Font(selFont.Name, selFont.Size - fontDelta)
            End If
        Catch ex As NullReferenceException
            MessageBox.Show("It seems different fonts are selected. This command works only when selection contains single type of font.", "Decrease font size error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Decrease font size error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnuChangeNotesFolder_Click(sender As Object, e As EventArgs) Handles mnuChangeNotesFolder.Click
        Dim dlg As New FolderBrowserDialog
        dlg.Description = "Please select folder location for notes"
        Dim result As DialogResult = dlg.ShowDialog
        If result = Windows.Forms.DialogResult.OK Then
            ' The chosen path is stored and shown in the status bar before ChangeNotesFolder is
            ' called. Cancelling keeps the old folder.
            FolderPathForNotes = dlg.SelectedPath
            ToolStripStatusLabel2.Text = FolderPathForNotes
            ChangeNotesFolder(FolderPathForNotes)
        Else
            MessageBox.Show("No folder path selected for notes. Notes from old folder will be shown.", "Invalid notes folder", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub box_TextChanged(sender As Object, e As EventArgs) Handles box.TextChanged
        ' Any edit in the plain box marks unsaved content. The counts are formatted with thousands
        ' separators, so 12345 characters show as 12,345.
        gContentChanged = True
        ToolStripStatusLabel3.Text = "Characters: " & Format(box.Text.Length, "###,###,###") & " Words: " & Format(CountWords(box.Text), "###,###,###")
    End Sub

    Private Sub mnuDarkMode_Click(sender As Object, e As EventArgs) Handles mnuDarkMode.Click
        ' Only plain-text notes can switch colors; the menu check mark holds the current mode and
        ' each click flips both the mark and the box colors.
        If DetectFileType() = 1 Or DetectFileType() = 3 Then
            MessageBox.Show("Dark/Light mode toggle is only applicable to plain text notes.", "Dark mode", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        ElseIf DetectFileType() = 2 Then
            If mnuDarkMode.Checked = False Then
                mnuDarkMode.Checked = True
                box.BackColor = Color.Black
                box.ForeColor = Color.White
            ElseIf mnuDarkMode.Checked = True Then
                mnuDarkMode.Checked = False
                box.BackColor = Color.White
                box.ForeColor = Color.Black
            Else
                MessageBox.Show("Uncoded dark mode.")
            End If
        End If
    End Sub

    Private Sub TagListToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TagListToolStripMenuItem.Click
        Dim answer As DialogResult = MessageBox.Show("This action will generate a tag list file in the background." & vbCrLf & "Tags are labels in notes in 2nd line below title like this:" & vbCrLf & "[computer] [job] [finance]" + vbCrLf + vbCrLf + "Do you want to continue?", "Generate tag list?", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If answer = DialogResult.Yes Then
            ' When gFastSearchEnabled is 0, the tag list is built on a new background thread so
            ' the form stays responsive. Otherwise ProcessTagsAndBacklink runs directly on the UI
            ' thread and blocks it until done.
            If gFastSearchEnabled = 0 Then
                Dim thd As Threading.Thread
                thd = New Threading.Thread(AddressOf ThreadRunTag)
                thd.Start()
            Else
                TagBacklink.ProcessTagsAndBacklink()
            End If
        End If
    End Sub

    Private Sub UsingOtherApplicationToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UsingOtherApplicationToolStripMenuItem.Click
        Try
            ' An external program can only be started with a selected note, since the note's path
            ' is its argument.
            If CurrentlySelectedFile = Nothing Then
                MessageBox.Show("No note selected for opening.", "No note", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            OpenFileDialog1.Filter = "Executable program (*.exe)|*.exe"
            OpenFileDialog1.FileName = ""
            Dim openWithApp As String = ""
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                openWithApp = OpenFileDialog1.FileName
                Dim startInfo As New ProcessStartInfo()
                startInfo.FileName = openWithApp
                ' The path is wrapped in quotes so a folder or file name with spaces arrives as
                ' one argument, with the platform's separator for the other program.
                startInfo.Arguments = """" & CurrentlySelectedFile.Replace("\", Path.DirectorySeparatorChar) & """"
                Process.Start(startInfo)
                ' After launch this window is made read-only, so the note is not written from here
                ' while the other program has it open.
                MakeReadOnly(True)
            Else
                MessageBox.Show("You must specify an application to open with.", "Open app error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error opening external application.", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnuEditConfig_Click(sender As Object, e As EventArgs) Handles mnuEditConfig.Click
        ' The configuration form is modal, so the main form waits until it closes.
        frmConfig.ShowDialog()
    End Sub

    Private Sub mnuAlignRight_Click(sender As Object, e As EventArgs) Handles mnuAlignRight.Click
        ' Alignment applies to the paragraphs under the rich-text selection and does not check the
        ' note type.
        rtb.SelectionAlignment = Windows.Forms.HorizontalAlignment.Right
    End Sub

    Private Sub mnuAlignCenter_Click(sender As Object, e As EventArgs) Handles mnuAlignCenter.Click
        rtb.SelectionAlignment = Windows.Forms.HorizontalAlignment.Center
    End Sub

    Private Sub mnuAlignLeft_Click(sender As Object, e As EventArgs) Handles mnuAlignLeft.Click
        rtb.SelectionAlignment = Windows.Forms.HorizontalAlignment.Left
    End Sub

    Private Sub lvFiles_MouseUp(sender As Object, e As MouseEventArgs) Handles lvFiles.MouseUp
        ' After a click in the file list, focus moves to the active editor so typing goes into the
        ' note. The plain box also drops any selection.
        If DetectFileType() = 2 Then
            box.Focus()
            box.SelectionLength = 0
        ElseIf DetectFileType() = 1 Then
            rtb.Focus()
        End If
    End Sub

    Private Sub lvFiles_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lvFiles.SelectedIndexChanged

        Try
            If lvFiles.SelectedItems.Count < 0 Then Exit Sub
            ' An empty selection hides the referrer-note button while the rest of the handler
            ' still runs.
            If lvFiles.SelectedItems.Count = 0 Then tlbRefererNote.Available = False
            ' The previous note is saved before CurrentlySelectedFile is reassigned. In the
            ' reverse order, pending edits would be written under the newly selected name. The
            ' save happens only when auto-save is on and content changed.
            If Not IsNothing(CurrentlySelectedFile) And gAutoSaveEnabled And gContentChanged Then SaveCurrentFile(CurrentlySelectedFile)
            SaveUntitled()

            If lvFiles.SelectedItems.Count > 0 Then
                ' Only the first selected item is used, and the path joins the notes folder and
                ' the item's first column with a backslash.
                CurrentlySelectedFile = FolderPathForNotes & "\" & lvFiles.SelectedItems(0).SubItems(0).Text
            End If

            ' Without a selection and without a previously open note there is nothing to load.
            If CurrentlySelectedFile = Nothing Then Exit Sub
            ToolStripStatusLabel1.Text = "Loading... please wait"
            ' rtb is locked during loading and unlocked below only when the read-write menu is
            ' checked.
            rtb.ReadOnly = True

            If Path.GetExtension(CurrentlySelectedFile) = ".rtf" Then
                LoadRichTextFile(CurrentlySelectedFile)
                ' Setting 1.0 first makes the next assignment a real change of value, so the
                ' stored zoom is applied to the freshly loaded content.
                rtb.ZoomFactor = 1.0
                rtb.ZoomFactor = gZoomFactor
            Else
                ' Extensions listed in gNonTextExtn are not loaded as text; the user gets an error
                ' box and the editors keep their current content.
                If Not gNonTextExtn.Contains(Path.GetExtension(CurrentlySelectedFile)) Then
                    LoadPlainTextFile(CurrentlySelectedFile)
                Else
                    MessageBox.Show("Error loading file.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If

            If mnuReadWrite.Checked = True Then rtb.ReadOnly = False
            ' A new note restarts find-next from the beginning.
            gLastFindPos = 0
            ' The referrer-note button stays visible only while the note it refers to is the one
            ' open.
            If CurrentlySelectedFile <> ReferredNote Then tlbRefererNote.Available = False
            ' timSave follows gAutoSaveEnabled. When auto-save is off, the status shows read-only
            ' mode.
            If gAutoSaveEnabled = True Then
                timSave.Enabled = True
                ToolStripStatusLabel1.Text = "OK"
            ElseIf gAutoSaveEnabled = False Then
                timSave.Enabled = False
                ToolStripStatusLabel1.Text = "Read only mode"
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in loading file", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' On any load failure the note is forgotten and its focused list entry is removed. The
            ' editor then shows guidance, and the full exception is logged only when gDbg is 1.
            CurrentlySelectedFile = Nothing
            lvFiles.Items.RemoveAt(lvFiles.FocusedItem.Index)
            rtb.Text = "The corrupt/invalid file has been removed from list. Please remove the file from disk using your File Explorer to prevent it from appearing again in list of notes."
            ToolStripStatusLabel1.Text = "Invalid file removed."
            If gDbg = 1 Then WriteInLog(ex.ToString)
        End Try
    End Sub

    Private Sub txtSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSearch.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter in the search box runs the same search as the search button.
            btnSearch_Click(sender, e)
        End If
    End Sub

    Private Sub txtSearch_Leave(sender As Object, e As EventArgs) Handles txtSearch.Leave
        ' Leaving the search box puts the notes folder path back where the search hint was shown.
        ToolStripStatusLabel2.Text = FolderPathForNotes
    End Sub

    Private Sub txtSearch_TextChanged(sender As Object, e As EventArgs) Handles txtSearch.TextChanged
        ' The hint appears once three or more characters are typed.
        If txtSearch.Text.Length > 2 Then ToolStripStatusLabel2.Text = "Enter search terms separated by semicolon"

        ' Scrolls the file list to the first item whose text starts with the typed text.
        Dim item As ListViewItem = lvFiles.FindItemWithText(txtSearch.Text)
        lvFiles.TopItem = item

        ' Typing a semicolon makes more than one term, for example "tax;2020" splits into two, so
        ' the match mode is switched to All.
        If txtSearch.Text.Split(";").Count > 1 Then cboAllAny.Text = "All"
    End Sub

    Private Sub mnuSuperscript_Click(sender As Object, e As EventArgs) Handles mnuSuperscript.Click
        Try
            With rtb
                Dim selFont As Font = .SelectionFont
                ' The selection is raised 5 pixels and shrunk by a quarter, so 12 point text
                ' becomes 9 point.
                .SelectionCharOffset = 5
                .SelectionFont = New Font(selFont.Name, selFont.Size - selFont.Size / 4, FontStyle.Regular)
                ' Writing the text back applies the new offset and font to it. The offset is then
                ' reset to 0 so text typed afterward returns to the baseline.
                .SelectedText = .SelectedText
                .SelectionCharOffset = 0
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Superscript error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub mnuSubscript_Click(sender As Object, e As EventArgs) Handles mnuSubscript.Click
        Try
            With rtb
                Dim selFont As Font = .SelectionFont
                ' Same as superscript but lowered 5 pixels, with the same quarter-size reduction
                ' and the offset reset to 0 afterward.
                .SelectionCharOffset = -5
                .SelectionFont = New Font(selFont.Name, selFont.Size - selFont.Size / 4, FontStyle.Regular)
                .SelectedText = .SelectedText
                .SelectionCharOffset = 0
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Subscript error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Private Sub mnuDraw_Click(sender As Object, e As EventArgs) Handles mnuDraw.Click
        ' The drawing form is shown once with this form as owner; later clicks only bring the open
        ' window forward instead of showing it again.
        If frmDoodl.Visible = False Then
            frmDoodl.Show(Me)
        Else
            frmDoodl.BringToFront()
        End If
    End Sub

    Private Sub mnuFormatPainter_Click(sender As Object, e As EventArgs) Handles mnuFormatPainter.Click
        Try
            ' The selection's font and color are captured and the hand cursor marks that a format
            ' is being carried. A mixed-font selection gives a null font here.
            SelectedFont = rtb.SelectionFont
            SelectedColor = rtb.SelectionColor
            rtb.Cursor = Cursors.Hand
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Format paint copy error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
