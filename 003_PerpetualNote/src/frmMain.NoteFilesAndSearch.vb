' Loads, saves and searches notes kept as rich text or plain text files, and switches the form
' between its rich text control and its textbox. Loading fills one control, hides the other,
' clears gContentChanged and calls ShowMenu, which sets menus and toolbar from DetectFileType (1
' for rich text, 2 for the textbox); most methods here branch on the same value. GetNoteTitle
' turns the first line into a file-name-safe title, which SaveUntitled uses to name a new note.
' SearchInFiles fills lvFiles from the notes index through FindNotesIndexDb, or from the search
' history log in the format SaveSearchLog writes plus a scan of the folder. FindWord searches
' inside the open rich text note and keeps its place in gLastFindPos between calls.
Imports System.IO
Imports System.Text
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports System.Configuration
Imports System.Media
Imports System.Data.SQLite
Imports System.Text.RegularExpressions

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the menu and toolbars etc of the RTB or the textbox
    ''' </summary>
    Private Sub ShowMenu()
        ' DetectFileType picks the layout: 1 enables every rich text menu and shows every toolbar
        ' button, while 2 keeps list, find, insert and secure options but disables or hides
        ' formatting, drawing, image, table and spelling items. Each branch ends in Exit Sub, so
        ' only one layout applies, and any other value falls through both blocks to the error
        ' message.
        If (DetectFileType() = 1) Then ' RTB
            mnuFormat.Enabled = True
            tlb.Visible = True
            mnuFilePrint.Enabled = True
            mnuInsertImage.Enabled = True

            mnuDraw.Enabled = True
            mnuFormatPainter.Enabled = True
            mnuEditFind.Enabled = True
            mnuFindNext.Enabled = True
            mnuExportHtml.Enabled = True
            mnuReadOnly.Enabled = True
            mnuReadWrite.Enabled = True
            mnuSpellCheck.Enabled = True
            mnuUserDictionary.Enabled = True
            mnuClearBackColor.Enabled = True
            mnuViewShowSelectedFontName.Enabled = True
            mnuFormatBold.Enabled = True
            mnuFormatItalic.Enabled = True
            mnuFormatUnderline.Enabled = True
            mnuFormatStrikethru.Enabled = True
            mnuFormatRegular.Enabled = True
            mnuFormatFont.Enabled = True
            mnuFontColor.Enabled = True
            mnuAlign.Enabled = True
            mnuFormatPreset.Enabled = True
            mnuFormatBullet.Enabled = True
            mnuFormatNumList.Enabled = True
            mnuInsert.Enabled = True
            mnuFormatTable.Enabled = True
            mnuEquation.Enabled = True
            mnuSecure.Enabled = True
            mnuAdvanced.Enabled = True
            mnuEditReplace.Enabled = True
            mnuCopyPasteRtfCode.Enabled = True
            mnuDelimTextTable.Enabled = True

            tlbNewRTF.Visible = True
            tlbUndo.Visible = True
            tlbSortModified.Visible = True
            tlbSortName.Visible = True
            tlbBold.Visible = True
            tlbItalic.Visible = True
            tlbUnderline.Visible = True
            tlbStrikethru.Visible = True
            tlbHeading1.Visible = True
            tlbHeading2.Visible = True
            tlbParagraph.Visible = True
            tlbMonospace.Visible = True
            tlbFontPreset.Visible = True
            tlbFont.Visible = True
            tlbFontColor.Visible = True
            tlbFormatPainter.Visible = True
            tlbList.Visible = True
            tlbNumList.Visible = True
            tlbDraw.Visible = True
            tlbImage.Visible = True
            tlbAlign.Visible = True
            tlbHighlight.Visible = True
            tlbFind.Visible = True
            tlbSpelling.Visible = True
            tlbClearBackColor.Visible = True
            tlbTable.Visible = True
            tlbCalculator.Visible = True
            tlbExplorer.Visible = True
            ' The button leading back to the referring note is offered only while RefererNote is
            ' set; both branches apply the same rule.
            If (RefererNote Is Nothing) Then
                tlbRefererNote.Available = False
            Else
                tlbRefererNote.Available = True
            End If
            Exit Sub
        End If
        '------------------------------
        If (DetectFileType() = 2) Then ' TEXTBOX
            ' The textbox branch sets most of the items the rich text branch sets, but leaves
            ' mnuAdvanced and mnuEditReplace untouched, so they keep whatever state they had
            ' before.
            mnuFormat.Enabled = True
            tlb.Visible = True
            mnuFilePrint.Enabled = False
            mnuInsertImage.Enabled = False

            mnuDraw.Enabled = False
            mnuFormatPainter.Enabled = False
            mnuEditFind.Enabled = False
            mnuFindNext.Enabled = True
            mnuExportHtml.Enabled = False
            mnuViewShowSelectedFontName.Enabled = False
            mnuReadOnly.Enabled = True
            mnuReadWrite.Enabled = True
            mnuSpellCheck.Enabled = False
            mnuUserDictionary.Enabled = False
            mnuClearBackColor.Enabled = False
            mnuFormatBold.Enabled = False
            mnuFormatItalic.Enabled = False
            mnuFormatUnderline.Enabled = False
            mnuFormatStrikethru.Enabled = False
            mnuFormatRegular.Enabled = False
            mnuFormatFont.Enabled = False
            mnuFontColor.Enabled = False
            mnuAlign.Enabled = False
            mnuFormatPreset.Enabled = False
            mnuFormatBullet.Enabled = True
            mnuFormatNumList.Enabled = True
            mnuInsert.Enabled = True
            mnuFormatTable.Enabled = False
            mnuEquation.Enabled = False
            mnuSecure.Enabled = True
            mnuDelimTextTable.Enabled = False

            tlbNewRTF.Visible = True
            tlbUndo.Visible = True
            tlbSortModified.Visible = True
            tlbSortName.Visible = True
            tlbBold.Visible = False
            tlbItalic.Visible = False
            tlbUnderline.Visible = False
            tlbStrikethru.Visible = False
            tlbHeading1.Visible = False
            tlbHeading2.Visible = False
            tlbParagraph.Visible = False
            tlbMonospace.Visible = False
            tlbFontPreset.Visible = False
            tlbFont.Visible = False
            tlbFontColor.Visible = False
            tlbFormatPainter.Visible = False
            tlbList.Visible = True
            tlbNumList.Visible = True
            tlbDraw.Visible = False
            tlbImage.Visible = False
            tlbAlign.Visible = False
            tlbHighlight.Visible = False
            tlbFind.Visible = True
            tlbSpelling.Visible = False
            tlbClearBackColor.Visible = False
            tlbTable.Visible = False
            tlbCalculator.Visible = True
            tlbExplorer.Visible = True

            If (RefererNote Is Nothing) Then
                tlbRefererNote.Available = False
            Else
                tlbRefererNote.Available = True
            End If

            ' The rich text branch turns this item back on, so switching between note types
            ' toggles it each time.
            mnuCopyPasteRtfCode.Enabled = False

            Exit Sub
        End If
        '------------------------------
        MessageBox.Show("ShowMenu error" & vbNewLine & "File type = " & CStr(DetectFileType()), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' Loads rich text file into the RTB control
    ''' </summary>
    Private Sub LoadRichTextFile(RichtextFileName As String)

        rtb.ReadOnly = False ' in order to avoid settext problem after LoadFile (which otherwise shows up as changed)
        MakeReadOnly(False)

        ' LoadFile replaces the whole content and has no Try here, so a missing or unreadable file
        ' raises to the caller before any of the state below changes.
        rtb.LoadFile(RichtextFileName, RichTextBoxStreamType.RichText)
        ' Only one editor is visible at a time; LoadPlainTextFile does the reverse.
        rtb.Visible = True
        ZoomRTB()
        box.Visible = False

        ' Cleared after loading so the freshly loaded content is not counted as an edit; ShowMenu
        ' then applies the rich text layout.
        gContentChanged = False
        ShowMenu()
        rtb.Focus()
        mnuWordWrap.Checked = True
        rtb.WordWrap = True
        ' The heading tree is rebuilt only when its window is open.
        If frmHeadingTree.Visible Then frmHeadingTree.PopulateHeadingTree()
    End Sub

    ''' <summary>
    ''' Loads plain text file into textbox control
    ''' </summary>
    Private Sub LoadPlainTextFile(TextFileName As String)
        MakeReadOnly(False)
        Try
            ' A missing file only shows a message; the editors, menus and gContentChanged stay as
            ' they were.
            If (File.Exists(TextFileName)) Then
                ' The file is read as UTF-8 line by line and each line gets CRLF appended, so LF
                ' or CRLF endings both become CRLF and the text always ends with a line break,
                ' e.g. a LF b becomes a CRLF b CRLF.
                Using r As New StreamReader(TextFileName, System.Text.Encoding.UTF8)

                    Dim content As New StringBuilder
                    While (Not r.EndOfStream)
                        content.Append(r.ReadLine + vbCrLf)
                        ' DoEvents per line keeps the window responsive while a long file loads.
                        Application.DoEvents()
                    End While
                    box.Text = content.ToString
                End Using
                rtb.Visible = False
                box.Visible = True
                gContentChanged = False

                ShowMenu()
                box.Focus()
                box.SelectionLength = 0
                mnuWordWrap.Checked = True
                box.WordWrap = True
                If frmHeadingTree.Visible Then frmHeadingTree.PopulateHeadingTree()
            Else
                MessageBox.Show("File not found", "LoadText file missing", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            ' Any read error is shown and reported in the status bar; the editor content and
            ' layout from before remain.
            MessageBox.Show(ex.Message, "LoadText error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ToolStripStatusLabel1.Text = "Loading failed"
        End Try
    End Sub

    ''' <summary>
    ''' Writes the rich text control to SaveFileName as RTF. IO errors are only written to the log,
    ''' without a dialog; other errors are shown and logged. The status bar names
    ''' CurrentlySelectedFile rather than SaveFileName, and unlike the plain text save,
    ''' gContentChanged is not reset here.
    ''' </summary>
    Private Sub SaveRichTextFile(SaveFileName As String)
        Try
            WriteInLog("SaveRichTextFile with " & SaveFileName)
            rtb.SaveFile(SaveFileName, RichTextBoxStreamType.RichText)

            ToolStripStatusLabel1.Text = "Saved [" & TimeNow() & "]: " & CurrentlySelectedFile
        Catch ex As IOException
            WriteInLog(ex.ToString)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "SaveRichTextFile Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            WriteInLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites SaveFileName with the textbox text as UTF-8 (Encoding.UTF8 writes a byte order
    ''' mark). There is no Try, so a write failure raises to the caller with the status left at
    ''' Saving...; on success gContentChanged is cleared.
    ''' </summary>
    Private Sub SavePlainTextFile(SaveFileName As String)
        ToolStripStatusLabel1.Text = "Saving..."
        Using writer As New IO.StreamWriter(SaveFileName, False, System.Text.Encoding.UTF8)
            writer.Write(box.Text)
            writer.Close()
        End Using
        box.SelectionLength = 0
        mnuFileSave.Enabled = True
        ToolStripStatusLabel1.Text = "Saved [" & TimeNow() & "]: " & CurrentlySelectedFile
        gContentChanged = False
    End Sub

    ''' <summary>
    ''' Extracts the title of the note from the first line of the text
    ''' </summary>
    ''' <returns></returns>
    Private Function GetNoteTitle() As String
        ' Untitled is returned when the first line cannot be read: if DetectFileType gives neither
        ' 1 nor 2, aText stays Nothing, indexing it raises, and the Catch shows the message.
        Dim sReturn As String = "Untitled"
        Try
            ' A first line shorter than 61 characters is kept whole; a longer one is cut to 60,
            ' e.g. a 75-character line keeps characters 0 to 59.
            Dim MaxTitleLength As Integer = 61

            Dim aText() As String = Nothing
            If (DetectFileType() = 1) Then
                ' Rich text lines end in LF. The textbox uses CRLF (LF alone under Mono), so splitting
                ' on CR and LF keeps the first line free of line-break characters.
                aText = rtb.Text.Split(vbLf) ' RTB
            Else
                If (DetectFileType() = 2) Then ' TEXT box
                    aText = box.Text.Split(vbCrLf.ToCharArray())
                End If
            End If
            If (aText(0).Length < MaxTitleLength) Then
                sReturn = aText(0)
            Else
                sReturn = aText(0).Substring(0, MaxTitleLength - 1) ' automatic shorten to max title length
            End If

            ' Characters that cannot appear in a file name are removed because the title becomes
            ' part of a file name in SaveUntitled; on Windows a first line a/b: c loses the slash
            ' and the colon.
            Dim invalidchars() As Char = System.IO.Path.GetInvalidFileNameChars()
            'Find the invalid characters in it and remove them
            For Each c As Char In invalidchars
                sReturn = sReturn.Replace(c, "")
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error getting note title.", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Trim drops spaces left at either end after cutting or removing characters, so a first
        ' line of only spaces or invalid characters gives an empty title.
        Return Trim(sReturn)
    End Function

    ''' <summary>
    ''' Saves the current note with a "~ untitled" filename if it has text but no filename
    ''' </summary>
    Public Sub SaveUntitled()

        ' Only a note with no file yet (CurrentlySelectedFile is Nothing) and more than 3
        ' characters is saved. The name is "~ " plus the title with the editor's extension, e.g. a
        ' first line Shopping list becomes "~ Shopping list.rtf" in FolderPathForNotes.
        Try
            If (DetectFileType() = 1) Then ' RTB
                If IsNothing(CurrentlySelectedFile) And (rtb.TextLength > 3) Then
                    Dim currentFileName As String = "~ " & GetNoteTitle()
                    SaveCurrentFile(FolderPathForNotes & "\" & currentFileName & ".rtf")
                End If
            Else
                If DetectFileType() = 2 Then ' TEXTBOX
                    If IsNothing(CurrentlySelectedFile) And (box.TextLength > 3) Then
                        Dim currentFileName As String = "~ " & GetNoteTitle()
                        SaveCurrentFile(FolderPathForNotes & "\" & currentFileName & ".txt")
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error saving Untitled note.", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#Region "Functions: Search"

    ''' <summary>
    ''' Validation reads txtSearch.Text, while the words searched come from WordArray, lowercased
    ''' and split on semicolons. Results reach lvFiles in stages: the index, or else the history log
    ''' followed by a folder scan.
    ''' </summary>
    Public Sub SearchInFiles(WordArray As String)
        Try
            '----------------------------
            '---- check invalid characters ---
            gbSearchCancel = False

            ' gbSearchCancel was just cleared so an earlier cancel does not end this search at
            ' once. Any character of sProhibited in the search box stops the search before
            ' anything changes.
            Dim sProhibited As String = "<>""'""\""/""*"

            If (From c As Char In txtSearch.Text Where sProhibited.Contains(c)).Count > 0 Then
                MessageBox.Show("Please remove prohibited character(s) from search string.", "Prohibited character", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            '----------------------------------

            ' -------------- save current file if new file ----------------
            If (gContentChanged And CurrentlySelectedFile IsNot Nothing) Then
                ' Unsaved edits of a note that already has a file are written first, so the folder
                ' scan reads its current content.
                SaveCurrentFile(CurrentlySelectedFile)
            End If
            ' ------------- limit words --------------
            Dim aFind() As String = txtSearch.Text.Split(";")
            ' Four words give upper bound 3, so a fifth word is refused, e.g. aaa;bbb;ccc;ddd;eee
            ' has upper bound 4.
            If aFind.GetUpperBound(0) > 3 Then
                MessageBox.Show("Max 4 search words are allowed at once.", "Long search", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            For i As Integer = 0 To aFind.GetUpperBound(0)
                ' Every part must have at least 3 characters, which also rejects empty parts from
                ' a doubled or trailing semicolon, e.g. abc; splits into abc and an empty part.
                If Len(aFind(i)) < 3 Then
                    MessageBox.Show("At least 3 characters are necessary for searching.", "Search", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
            Next
            ' With a single word All and Any give the same result, so the box is switched to Any,
            ' which then decides the database condition and which loop runs.
            If (aFind.GetUpperBound(0) < 1 And cboAllAny.Text = "All") Then
                cboAllAny.Text = "Any"
            End If
            ' Autosave is paused during the search. Finally turns it back on for every exit,
            ' including the early Exit Subs above, unless the note is read-only.
            timSave.Enabled = False
            ToolStripStatusLabel1.Text = "Searching... please wait, press [Esc] to cancel"
            lvFiles.Enabled = False
            ' The note is read-only while DoEvents runs during the search. Finally gives it back
            ' its read-only state.
            rtb.ReadOnly = True
            ' The list is cleared before the index, history and folder stages add to it; later
            ' stages use it to skip files already listed.
            lvFiles.Items.Clear()
            Dim AllAny As String = ""
            ' If the box holds neither Any nor All, AllAny stays empty, no condition terms are
            ' built and neither scanning loop runs.
            If cboAllAny.Text = "Any" Then
                AllAny = "any"
            Else
                If (cboAllAny.Text = "All") Then AllAny = "all"
            End If
            Application.DoEvents()
            ' ---------- find allany, the search words, the note folder, if history log is valid for the condition  ---------
            Dim wordsToFind() As String = WordArray.ToLower.Split(";")
            ' ExtensionList from the app settings is passed to getFiles to pick the note files of
            ' the top folder only; subfolders are not searched.
            Dim extensions As String = ConfigurationManager.AppSettings("ExtensionList")
            Dim files() As String = getFiles(FolderPathForNotes, extensions, SearchOption.TopDirectoryOnly) ' get saved notes
            '---------
            Dim iStep As Integer = 0
            ' Progress counts one step per word and file, e.g. 2 words over 50 files make 100
            ' steps and each step moves the bar by 1 percent.
            Dim iAllSteps As Integer = wordsToFind.Length * files.Length

            ' -------------------- SEARCH IN DATABASE ------------------
            If FolderPathForNotes = ConfigurationManager.AppSettings("FolderPathForNotes") And gFastSearchEnabled = 1 Then
                ' The index is used only for the configured notes folder and when
                ' gFastSearchEnabled is 1; GoTo SearchDone then skips the history and folder
                ' stages.
                Dim Condition As String = ""
                If AllAny = "any" Then
                    Condition = "1!=1 " ' always false, the OR terms decide
                    For Each sFindword As String In wordsToFind
                        ' Single quotes are doubled so a word like o'clock stays inside its SQL
                        ' string literal. In Any mode a word may match NOTE or TITLE, e.g. abc and
                        ' def give 1!=1 OR NOTE LIKE '%abc%' OR TITLE LIKE '%abc%' OR NOTE LIKE
                        ' '%def%' OR TITLE LIKE '%def%'.
                        Condition &= " OR NOTE LIKE '%" & sFindword.Replace("'", "''") & "%' " & " OR TITLE LIKE '%" & sFindword.Replace("'", "''") & "%' "
                    Next
                ElseIf (AllAny = "all") Then
                    Condition = "1=1 " ' always true, the AND terms decide
                    For Each sFindword As String In wordsToFind
                        ' In All mode each word must appear in NOTE; TITLE is not checked.
                        Condition &= " AND NOTE LIKE '%" & sFindword.Replace("'", "''") & "%' "
                    Next
                End If
                ' Duplicates are removed, and names whose file no longer exists in the folder are
                ' left out.
                Dim dblist = FindNotesIndexDb(Condition).Distinct().ToList()
                For Each fl As String In dblist
                    If My.Computer.FileSystem.FileExists(FolderPathForNotes & "\" & fl) Then
                        ListviewAddItem(fl, 4)
                    End If
                Next
                GoTo SearchDone
            End If
            ' --------------------- SEARCH IN HISTORY -----------------
            Dim dSearchedDate As DateTime
            ' Each history line holds the lowercased search text, the mode, the matched names
            ' joined with ¦, and the time of that search. A line is reused only when its text
            ' equals the current search box text lowercased and its mode equals AllAny.
            If File.Exists(SearchHistoryLog) And FolderPathForNotes = ConfigurationManager.AppSettings("FolderPathForNotes") Then
                Using sr As StreamReader = New StreamReader(SearchHistoryLog)
                    While (sr.Peek <> -1) ' not last line
                        Dim LogEntries() As String = sr.ReadLine.Split("|")
                        If (LogEntries(0) = txtSearch.Text.ToLower) And LogEntries(1) = AllAny Then 'if an entry found
                            ' dSearchedDate keeps the time of the last matching line; with no
                            ' match it stays DateTime.MinValue, so the scan below reads every
                            ' file.
                            dSearchedDate = DateTime.ParseExact(LogEntries(3), "yyyy-MM-dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
                            Dim matches() As String = LogEntries(2).Split("¦")
                            For i As Integer = 0 To matches.Count - 1
                                ' SaveSearchLog starts the name list with ¦, so the first split
                                ' part is empty and skipped here.
                                If (Not matches(i) = "") Then 'Dont insert empty entries 
                                    ' A remembered match is reused only if its file was last
                                    ' written before that search; newer files are left to the
                                    ' scan, which reads files written at or after dSearchedDate.
                                    If (File.GetLastWriteTime(FolderPathForNotes & "\" & matches(i)) < dSearchedDate) Then ' check document date (MUST have been not written after the last search to present a valid history search
                                        ' dont check "extension" any more as it could be changed in the meantime
                                        If File.Exists(FolderPathForNotes & "\" & matches(i)) Then ' loaded from history and some file was deleted...
                                            ListviewAddItem(matches(i), 3)
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    End While
                End Using
            End If
            ' ------------------- DOCUMENT READING IN ... ALL OR BEST MATCHING DOCUMENTS -------  '
            Dim rtbAll As New RichTextBox
            If AllAny = "any" Then '""""""""""""""""""""""""""""""""""""""" BEST MATCHING LOOP """"""""""""""""""""""""""
                For Each sFindword In wordsToFind
                    ' Any mode first adds files whose name contains the word through the *word*
                    ' pattern, before reading contents; these can have any extension.
                    Dim aUnloadedMatches As String() = Directory.GetFiles(FolderPathForNotes, "*" & sFindword & "*", SearchOption.TopDirectoryOnly)
                    For Each sUnloadedMatch As String In aUnloadedMatches
                        If IsNothing(lvFiles.FindItemWithText(System.IO.Path.GetFileName(sUnloadedMatch))) Then
                            ListviewAddItem(System.IO.Path.GetFileName(sUnloadedMatch), 2)
                        End If
                    Next
                    For Each sFile As String In files
                        iStep += 1
                        ' iStep rises for every file under every word, listed or not, so the bar
                        ' reaches 100 after the last word unless the search is cancelled.
                        ToolStripProgressBar1.Value = CInt(iStep * 100 / iAllSteps)
                        ' Files already listed by the index, the history or an earlier word are
                        ' skipped, so each name is added once.
                        If IsNothing(lvFiles.FindItemWithText(System.IO.Path.GetFileName(sFile))) Then ' Start from the existing items and do not add twice
                            If (File.GetLastWriteTime(sFile) >= dSearchedDate) Then ' do not check files already checked before
                                ' Only names ending in lowercase .rtf load as rich text; other
                                ' files are read as text and lowercased before matching.
                                If sFile.EndsWith(".rtf") Then
                                    rtbAll.LoadFile(sFile)
                                    ' Find without MatchCase ignores case, so the lowercased words
                                    ' match the rich text as the plain text branch does through
                                    ' ToLower.
                                    If (rtbAll.Find(sFindword) >= 0) Then
                                        ' Rich text matches are added with 1 when RTFcontainsImage
                                        ' reports an image and with 5 otherwise; plain text
                                        ' matches go in with 5.
                                        If RTFcontainsImage(sFile) Then
                                            If IsNothing(lvFiles.FindItemWithText(System.IO.Path.GetFileName(sFile))) Then ' OK - Insert the text
                                                ListviewAddItem(System.IO.Path.GetFileName(sFile), 1)
                                            End If
                                        Else ' NO image...
                                            If IsNothing(lvFiles.FindItemWithText(System.IO.Path.GetFileName(sFile))) Then ' OK - Insert the text
                                                ListviewAddItem(System.IO.Path.GetFileName(sFile), 5)
                                            End If
                                        End If
                                    End If
                                Else
                                    Dim resultText As String = My.Computer.FileSystem.ReadAllText(sFile).ToLower
                                    If (resultText.Contains(sFindword)) Then
                                        If IsNothing(lvFiles.FindItemWithText(System.IO.Path.GetFileName(sFile))) Then ' OK - Insert the text
                                            ListviewAddItem(System.IO.Path.GetFileName(sFile), 5)
                                        End If
                                    End If
                                End If
                                Application.DoEvents()
                                ' Exit For leaves only the file loop; the word loop below then
                                ' leaves too.
                                If gbSearchCancel Then Exit For
                            End If
                        End If
                    Next
                    If gbSearchCancel Then Exit For
                Next
            ElseIf (AllAny = "all") Then '""""""""""""""""""""""""""""" ALL  LOOP """""""""""""""""""""""""""""""""""""
                ' All mode reads each file once and counts how many of the words it holds; a file
                ' is listed only when the count equals the number of words, e.g. with three words
                ' FoundCount must reach 3.
                For Each sFile As String In files
                    If IsNothing(lvFiles.FindItemWithText(System.IO.Path.GetFileName(sFile))) Then ' Start from the existing items and do not add twice
                        ' dSearchedDate filters as in Any mode: files written before the matched
                        ' history search are not read again.
                        If (File.GetLastWriteTime(sFile) >= dSearchedDate) Then ' Twice - the last saved match wasnt written after the previous search
                            Dim FoundCount As Integer = 0
                            If sFile.EndsWith(".rtf") Then
                                rtbAll.LoadFile(sFile)
                                For Each sFindword In wordsToFind
                                    iStep += 1
                                    ' Here iStep rises only for files actually read, so the bar
                                    ' can stay below 100 until SearchDone sets it.
                                    ToolStripProgressBar1.Value = CInt(iStep * 100 / iAllSteps)
                                    If rtbAll.Find(sFindword) >= 0 Then
                                        FoundCount += 1
                                    End If
                                Next
                            Else
                                Dim resultText As String = My.Computer.FileSystem.ReadAllText(sFile).ToLower
                                For Each sFindword In wordsToFind
                                    iStep += 1
                                    ToolStripProgressBar1.Value = CInt(iStep * 100 / iAllSteps)
                                    If (resultText.Contains(sFindword)) Then
                                        FoundCount += 1
                                    End If
                                Next
                            End If
                            If (FoundCount = wordsToFind.Length) Then ' everything found!
                                ' RTFcontainsImage is called for plain text files as well; full
                                ' matches go in with 1 or 4.
                                If RTFcontainsImage(sFile) Then
                                    ListviewAddItem(System.IO.Path.GetFileName(sFile), 1)
                                Else ' NO image...None-image normal matches within note
                                    ListviewAddItem(System.IO.Path.GetFileName(sFile), 4)
                                End If

                            End If
                            ' DoEvents lets pending input run, so a cancel that sets
                            ' gbSearchCancel ends the file loop after the current file.
                            Application.DoEvents()
                            If gbSearchCancel Then Exit For
                        End If
                    End If
                Next
                ' """""""""""""""" ALL  LOOP """""""""""""""""""""""

            End If
SearchDone:
            ' The index stage jumps here, so the full bar, the no-match message and name sorting
            ' apply to every stage.
            ToolStripProgressBar1.Value = 100
            If (lvFiles.Items.Count = 0) Then
                MessageBox.Show("No match found", "Condition " & AllAny, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            gSortMostRecent = False ' turn on name sorting after a file search
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Search error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            timSave.Enabled = Not mnuReadOnly.Checked ' turn on the autosave timer unless read-only...
            If gbSearchCancel Then
                ToolStripStatusLabel1.Text = "Searching cancelled."
            Else
                ToolStripStatusLabel1.Text = "Searching finished."
            End If
            lvFiles.Enabled = True
            rtb.ReadOnly = mnuReadOnly.Checked
        End Try
    End Sub

    ''' <summary>
    ''' Saves the current search into a history log (if there is such) and if it is for the standard notefolder 
    ''' </summary>
    Private Sub SaveSearchLog()
        Try
            ' Nothing is logged for an empty search box, an empty result list, a cancelled search
            ' or a folder other than the configured notes folder, so the history describes only
            ' that folder.
            If (txtSearch.Text = "") Or (lvFiles.Items.Count = 0) Then Exit Sub
            If (gbSearchCancel) Then Exit Sub ' Dont save cancelled searched word list into the search history log...
            If FolderPathForNotes <> ConfigurationManager.AppSettings("FolderPathForNotes") Then Exit Sub
            '---
            Dim allany As String = ""
            ' Anything other than Any is recorded as all.
            If cboAllAny.Text = "Any" Then allany = "any" Else allany = "all"
            ' ---
            If Not File.Exists(SearchHistoryLog) Then File.Create(SearchHistoryLog).Dispose()
            Dim LogEntries As New List(Of String)(File.ReadAllLines(SearchHistoryLog))

            Dim matchingRow As Integer = -1
            Dim Columns() As String
            ' ------ PREVIOUS HISTORY LOOP ------------------------------------------------------
            For i As Integer = 0 To LogEntries.Count - 1
                Columns = LogEntries(i).Split("|")
                ' Only the search text is compared, not the mode, and the last matching row wins,
                ' so saving removes just one earlier line for this text, whichever mode it had.
                If Columns(0) = txtSearch.Text.ToLower Then
                    matchingRow = i ' store the number of current search word row to eliminate duplicates in case...
                End If
            Next i
            ' ----- ELIMINATE PREVIOUS EQUAL SEARCH WORD ENTRIES -----------------------
            If matchingRow <> -1 Then
                LogEntries.RemoveAt(matchingRow)
            End If

            ' ------- rewrite with previous matches but not this time --------------------------------
            File.WriteAllLines(SearchHistoryLog, LogEntries)

            '---------------------------
            Dim sw As New StreamWriter(SearchHistoryLog, True)
            ' Each listed name is prefixed with ¦, e.g. a.rtf and b.txt give ¦a.rtf¦b.txt;
            ' SearchInFiles splits on ¦ and skips the empty first part.
            Dim sFiles As String = Nothing
            For i As Integer = 0 To lvFiles.Items.Count - 1
                sFiles &= "¦" & lvFiles.Items(i).Text
            Next
            ' The timestamp format must match the ParseExact pattern in SearchInFiles, which reads
            ' it from the fourth column.
            sw.WriteLine(txtSearch.Text.ToLower & "|" & allany & "|" & sFiles & "|" & Format(DateTime.Now, "yyyy-MM-dd HH:mm:ss"))
            sw.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "SaveSearchLog error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the first searchword from the searchbox filtered for semicolon.
    ''' </summary>
    ''' <returns></returns>
    Private Function GetDefaultFindText() As String
        ' Returns the text before the first semicolon, e.g. abc;def gives abc and ;abc gives an
        ' empty string; an empty box also gives an empty string.
        Dim sReturn As String = ""
        If (txtSearch.Text <> "") Then
            If (txtSearch.Text.Contains(";")) Then
                sReturn = txtSearch.Text.Split(";")(0)
            Else
                sReturn = txtSearch.Text
            End If
        End If
        Return sReturn
    End Function

    Private Sub FindWord(FindNext As Boolean)
        Try
            If FindNext = False Then
                rtb.Focus()
                ' A cancelled or empty input box leaves without searching, but gWordToFind is
                ' still overwritten with the empty value.
                gWordToFind = InputBox("What to search for?", "Find", GetDefaultFindText)
                If gWordToFind = "" Then Exit Sub
                ' Find returns the match's start, or -1 when there is none; the match is selected below.
                gLastFindPos = rtb.Find(gWordToFind, RichTextBoxFinds.None)
            ElseIf FindNext = True Then
                ' With no word from an earlier Find, Find Next takes the first search box word
                ' once the box holds 3 or more characters.
                If gWordToFind = "" And txtSearch.Text.Length >= 3 Then
                    gWordToFind = GetDefaultFindText()
                End If
                If (gWordToFind = "") Then Exit Sub
                ' Searching resumes after the previous match. After a miss gLastFindPos is -1, so
                ' the search starts again at the top.
                Dim iStartPos As Integer = If(gLastFindPos = -1, 0, gLastFindPos + Len(gWordToFind))
                ' A start past the end resets the position to -1 so the next Find Next starts at
                ' the top. A match ending exactly at the end, e.g. length 20 with a 3-letter match
                ' at 17, gives start 20, which is still searched and returns -1.
                If iStartPos < 0 Or iStartPos > rtb.TextLength Then
                    MessageBox.Show("Searched string not found.", "Find", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    gLastFindPos = -1
                    Exit Sub
                Else
                    ' The search runs from iStartPos to the end of the text and does not wrap; a
                    ' miss sets gLastFindPos to -1 for the next call.
                    gLastFindPos = rtb.Find(gWordToFind, iStartPos, rtb.TextLength, RichTextBoxFinds.None)
                End If
            Else
                MessageBox.Show("Wrong find path.")
            End If

            If gLastFindPos = -1 Then
                MessageBox.Show("Searched string not found.", "Find", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                ' .NET's Find selects the match itself; Mono's only returns its position.
                rtb.Select(gLastFindPos, gWordToFind.Length)
                rtb.ScrollToCaret()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Find error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

End Class
