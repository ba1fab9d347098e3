' Handles the main form's menu, toolbar and status-bar events: printing the rich-text editor page
' by page, creating, archiving, deleting and renaming notes, importing and exporting DOCX and
' HTML, and inserting symbols and lines. Most toolbar buttons do no work of their own and forward
' to a menu item with PerformClick, so the behavior lives in the menu handler. The handlers share
' form-wide state. CurrentlySelectedFile names the loaded note, and gContentChanged with
' gAutoSaveEnabled decides whether pending edits are saved before an editor is cleared. rtb (rich
' text) and box (plain text) are two editors, and only one is visible at a time. File operations
' change the notes folder, the list view lvFiles and, through UpdateIndexDB or a direct query, the
' search index database at DBfilepath.
Imports System.Configuration
Imports System.Drawing.Printing
Imports System.IO
Imports System.Threading

Partial Public Class frmMain
    Inherits Form
#Region "Events ------------------------------------------------------------------"
    ''' <summary>
    ''' Runs once per print job, before the first PrintPage. Resetting the position makes every job
    ''' start at the first character; without it a second print would resume where the previous job
    ''' stopped.
    ''' </summary>
    Private Sub PrintDocument1_BeginPrint(sender As Object, e As PrintEventArgs) Handles PrintDocument1.BeginPrint
        gLastCharPrinted = 0
    End Sub
    Private Sub PrintDocument1_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Try
            ' Analyze the parameter values carefully.
            gLastCharPrinted = RichTextBoxPrintCtrl.PrintRTB(rtb, gLastCharPrinted, rtb.TextLength, e)
            ' The job keeps asking for pages while the returned position is short of TextLength.
            ' Once it reaches the end, no further PrintPage events are raised.
            If gLastCharPrinted < rtb.TextLength Then
                e.HasMorePages = True
            Else
                e.HasMorePages = False
            End If
        Catch exc As Exception
            ' HasMorePages keeps its per-page default of False on this path, so the print job ends
            ' after the error is shown.
            MessageBox.Show(exc.Message, "PrintPage error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    Private Sub mnuCalendar_Click(sender As Object, e As EventArgs) Handles mnuCalendar.Click
        frmCalendar.Show()
    End Sub
    Private Sub mnuTimer_Click(sender As Object, e As EventArgs) Handles mnuTimer.Click
        frmTimer.Show()
    End Sub
    Private Sub mnuCalc_Click(sender As Object, e As EventArgs) Handles mnuCalc.Click
        EvaluateInlineExpression()
    End Sub
    Private Sub mnuExplorer_Click(sender As Object, e As EventArgs) Handles mnuExplorer.Click
        Try
            ' Use ProcessStartInfo class to set arguments
            Dim startInfo As New ProcessStartInfo()
            startInfo.FileName = "explorer.exe"
            ' Explorer opens at the notes folder, which is passed as its command-line argument.
            startInfo.Arguments = FolderPathForNotes
            Process.Start(startInfo)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Explorer error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub mnuTools_MouseEnter(sender As Object, e As EventArgs) Handles mnuTools.MouseEnter
        ' The caption is rebuilt each time the pointer enters the Tools menu, so the date never
        ' goes stale. The format gives the abbreviated month, the day without a leading zero and
        ' the abbreviated weekday.
        mnuCalendar.Text = "Calendar [" & Date.Now.ToString("MMM d ddd") & "]"
    End Sub
    Private Sub mnuNewRTF_Click(sender As Object, e As EventArgs) Handles mnuNewRTF.Click
        ' save any open file if autosave is enabled
        If Not IsNothing(CurrentlySelectedFile) And gAutoSaveEnabled And gContentChanged Then
            SaveCurrentFile(CurrentlySelectedFile)
        End If
        ' Both editors are cleared, not just the one being shown, so no text from the previous
        ' note lingers in the hidden one. This handler shows rtb and hides box.
        box.Clear()
        rtb.Visible = True
        box.Visible = False
        rtb.Clear()
        ' ZoomRTB is re-applied after the rich-text content is replaced, as after every Clear or
        ' Rtf assignment in this file.
        ZoomRTB()
        ' With no file selected, the new note is unnamed and unsaved. Backup, rename and HTML
        ' export check for Nothing and refuse to act.
        CurrentlySelectedFile = Nothing
        ToolStripStatusLabel1.Text = "File not saved"
        lvFiles.SelectedIndices.Clear()
        ' timSave is switched off while the note has no file behind it.
        timSave.Enabled = False
        ' The find position is reset so the next search in the new note starts from its beginning.
        gLastFindPos = 0
        ShowMenu()
        rtb.Select()
        ' The heading tree is rebuilt only if it is open, so it stops listing the previous note's
        ' headings.
        If frmHeadingTree.Visible Then
            frmHeadingTree.PopulateHeadingTree()
        End If
        'sets referer note availability apply to false
        tlbRefererNote.Available = False
    End Sub
    ''' <summary>
    ''' Mirrors mnuNewRTF step for step, except that box is shown and focused instead of rtb. A
    ''' change to either sequence should be made in both.
    ''' </summary>
    Private Sub mnuNewPTN_Click(sender As Object, e As EventArgs) Handles mnuNewPTN.Click
        ' save any open file if autosave is enabled
        If Not IsNothing(CurrentlySelectedFile) And gAutoSaveEnabled And gContentChanged Then
            SaveCurrentFile(CurrentlySelectedFile)
        End If
        box.Clear()
        rtb.Visible = False
        box.Visible = True
        rtb.Clear()
        ZoomRTB()
        CurrentlySelectedFile = Nothing
        ToolStripStatusLabel1.Text = "File not saved"
        lvFiles.SelectedIndices.Clear()
        timSave.Enabled = False
        gLastFindPos = 0
        ShowMenu()
        box.Select()
        If frmHeadingTree.Visible Then
            frmHeadingTree.PopulateHeadingTree()
        End If
        'sets referer note availability apply to false
        tlbRefererNote.Available = False
    End Sub
    Private Sub tlbNewRTF_Click(sender As Object, e As EventArgs) Handles tlbNewRTF.Click
        ' This and the following toolbar handlers raise the matching menu item's Click, so the
        ' button, the menu and its shortcut all share one code path.
        mnuNewRTF.PerformClick()
    End Sub
    Private Sub tlbUndo_Click(sender As Object, e As EventArgs) Handles tlbUndo.Click
        mnuEditUndo.PerformClick()
    End Sub
    Private Sub tlbSortModified_Click(sender As Object, e As EventArgs) Handles tlbSortModified.Click
        mnuSortLastWriteTime.PerformClick()
    End Sub
    Private Sub tlbSortName_Click(sender As Object, e As EventArgs) Handles tlbSortName.Click
        mnuSortName.PerformClick()
    End Sub
    Private Sub tlbBold_Click(sender As Object, e As EventArgs) Handles tlbBold.Click
        mnuFormatBold.PerformClick()
    End Sub
    Private Sub tlbItalic_Click(sender As Object, e As EventArgs) Handles tlbItalic.Click
        mnuFormatItalic.PerformClick()
    End Sub
    Private Sub tlbUnderline_Click(sender As Object, e As EventArgs) Handles tlbUnderline.Click
        mnuFormatUnderline.PerformClick()
    End Sub
    Private Sub tlbStrikethru_Click(sender As Object, e As EventArgs) Handles tlbStrikethru.Click
        mnuFormatStrikethru.PerformClick()
    End Sub
    Private Sub tlbHeading1_Click(sender As Object, e As EventArgs) Handles tlbHeading1.Click
        mnuFormatPresetTitle.PerformClick()
    End Sub
    Private Sub tlbHeading2_Click(sender As Object, e As EventArgs) Handles tlbHeading2.Click
        mnuFormatPresetHeading.PerformClick()
    End Sub
    Private Sub tlbParagraph_Click(sender As Object, e As EventArgs) Handles tlbParagraph.Click
        mnuFormatPresetPara.PerformClick()
    End Sub
    Private Sub tlbMonospace_Click(sender As Object, e As EventArgs) Handles tlbMonospace.Click
        mnuFormatPresetMonospaced.PerformClick()
    End Sub
    Private Sub tlbList_Click(sender As Object, e As EventArgs) Handles tlbList.Click
        mnuFormatBullet.PerformClick()
    End Sub
    Private Sub tlbDraw_Click(sender As Object, e As EventArgs) Handles tlbDraw.Click
        mnuDraw.PerformClick()
    End Sub
    Private Sub tlbImage_Click(sender As Object, e As EventArgs) Handles tlbImage.Click
        mnuInsertImage.PerformClick()
    End Sub
    Private Sub tlbAlignLeft_Click(sender As Object, e As EventArgs) Handles tlbAlignLeft.Click
        mnuAlignLeft.PerformClick()
    End Sub
    Private Sub tlbAlignCenter_Click(sender As Object, e As EventArgs) Handles tlbAlignCenter.Click
        mnuAlignCenter.PerformClick()
    End Sub
    Private Sub tlbAlignRight_Click(sender As Object, e As EventArgs) Handles tlbAlignRight.Click
        mnuAlignRight.PerformClick()
    End Sub
    Private Sub tlbHighlight_Click(sender As Object, e As EventArgs) Handles tlbHighlight.Click
        mnuFormatPresetHighlight.PerformClick()
    End Sub
    Private Sub tlbSpelling_Click(sender As Object, e As EventArgs) Handles tlbSpelling.Click
        mnuSpellCheck.PerformClick()
    End Sub
    Private Sub tlbClearBackColor_Click(sender As Object, e As EventArgs) Handles tlbClearBackColor.Click
        mnuClearBackColor.PerformClick()
    End Sub
    Private Sub tlbFind_Click(sender As Object, e As EventArgs) Handles tlbFind.Click
        mnuFind.PerformClick()
    End Sub
    Private Sub tlbFormatPainter_Click(sender As Object, e As EventArgs) Handles tlbFormatPainter.Click
        mnuFormatPainter.PerformClick()
    End Sub
    Private Sub tlbTable_Click(sender As Object, e As EventArgs) Handles tlbTable.Click
        ' Calls TableAddOrEdit directly, as mnuFormatTable does, instead of going through a menu
        ' click.
        TableAddOrEdit()
    End Sub
    Private Sub tlbCalculator_Click(sender As Object, e As EventArgs) Handles tlbCalculator.Click
        mnuCalc.PerformClick()
    End Sub
    Private Sub tlbExplorer_Click(sender As Object, e As EventArgs) Handles tlbExplorer.Click
        mnuExplorer.PerformClick()
    End Sub
    Private Sub mnuDonate_Click(sender As Object, e As EventArgs) Handles mnuDonate.Click
        Try
            ' The page opens in the default browser through the shell. On failure only a fixed
            ' message is shown, and the exception text is not displayed.
            Process.Start("https://www.donate.example/donate.html")
        Catch ex As Exception
            MessageBox.Show("Failed to open donation page", "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    Private Sub mnuRecentFolder0_Click(sender As Object, e As EventArgs) Handles mnuRecentFolder0.Click
        ' Unlike the new-note handlers, this saves whenever the content has changed, whatever
        ' gAutoSaveEnabled says, before the folder switches.
        If gContentChanged Then
            SaveCurrentFile(CurrentlySelectedFile)
        End If
        ' The menu item's caption holds the folder path. A recent folder that no longer exists is
        ' ignored without any message.
        If IO.Directory.Exists(mnuRecentFolder0.Text) Then
            ChangeNotesFolder(mnuRecentFolder0.Text)
        End If
    End Sub
    Private Sub mnuRecentFolder1_Click(sender As Object, e As EventArgs) Handles mnuRecentFolder1.Click
        ' Same save-then-switch sequence as mnuRecentFolder0, for the second recent-folder slot.
        If gContentChanged Then
            SaveCurrentFile(CurrentlySelectedFile)
        End If
        If IO.Directory.Exists(mnuRecentFolder1.Text) Then
            ChangeNotesFolder(mnuRecentFolder1.Text)
        End If
    End Sub
    Private Sub mnuRecentFolder2_Click(sender As Object, e As EventArgs) Handles mnuRecentFolder2.Click
        ' Same save-then-switch sequence as mnuRecentFolder0, for the third recent-folder slot.
        If gContentChanged Then
            SaveCurrentFile(CurrentlySelectedFile)
        End If
        If IO.Directory.Exists(mnuRecentFolder2.Text) Then
            ChangeNotesFolder(mnuRecentFolder2.Text)
        End If
    End Sub
    Private Sub tlbNumList_Click(sender As Object, e As EventArgs) Handles tlbNumList.Click
        mnuFormatNumList.PerformClick()
    End Sub
    Private Sub wb_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs)
    End Sub
    Private Sub wb_PreviewKeyDown(sender As Object, e As PreviewKeyDownEventArgs)
        ' to check if autosave should happen
        gContentChanged = True
    End Sub
    Private Sub frmMain_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' DoEvents lets the form finish painting before the modal prompt and the index build
        ' occupy the UI thread.
        Application.DoEvents()
        ' The index is built at startup only when a new notes folder was chosen and the
        ' fast-search flag equals the integer 1.
        If NewFolderPathChosen And gFastSearchEnabled = 1 Then
            MessageBox.Show("The search index will now be built." & vbCrLf & "This is required only when you change main notes folder.", "Build search index", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            BuildNotesIndex(DBfilepath)
        End If
        ' AdjustAllAny runs in every case, after any index build has completed.
        AdjustAllAny()
    End Sub
    Private Sub mnuClearBack_Click(sender As Object, e As EventArgs) Handles mnuClearBackColor.Click
        ' 1st color white 255,255,255; 2nd is pink-ish 255,153,255
        ' to reset highlight find pink and replace with white
        Dim rtbStr = rtb.Rtf
        ' This rewrites the colour-table entry instead of each highlighted run, so every run that
        ' uses that table slot turns white at once. Text deliberately coloured exactly 255,153,255
        ' changes too. Only this exact spelling of the entry is matched.
        rtbStr = rtbStr.Replace("\red255\green153\blue255;", "\red255\green255\blue255;")
        ' Assigning Rtf reloads the whole document, which is why ZoomRTB follows.
        rtb.Rtf = rtbStr
        ZoomRTB()
        ToolStripStatusLabel1.Text = "Backcolor highlights removed"
    End Sub
    Private Sub tlbFont_Click(sender As Object, e As EventArgs) Handles tlbFont.Click
        mnuFormatFont.PerformClick()
    End Sub
    Private Sub tlbFontColor_Click(sender As Object, e As EventArgs) Handles tlbFontColor.Click
        mnuFontColor.PerformClick()
    End Sub
    Private Sub CopyRTFCodeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyRTFCodeToolStripMenuItem.Click
        Dim selrtfcode = rtb.SelectedRtf
        ' The raw RTF markup goes to the clipboard as plain text, so it can be read or edited
        ' elsewhere. When the string is empty, the previous clipboard contents are left in place.
        If selrtfcode <> "" Then Clipboard.SetText(selrtfcode)
    End Sub
    Private Sub PasteRTFCodeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PasteRTFCodeToolStripMenuItem.Click
        Try
            ' The clipboard text is parsed as RTF markup and replaces the selection. Text that is
            ' not valid RTF makes the RichTextBox throw, and the catch reports it.
            rtb.SelectedRtf = Clipboard.GetText
            rtb.Focus()
            ' Collapses any selection so the next keystroke does not overwrite it.
            rtb.SelectionLength = 0
        Catch ex As Exception
            MessageBox.Show(ex.Message, "RTF code paste error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub mnuBuildIndex_Click(sender As Object, e As EventArgs) Handles mnuBuildIndex.Click
        ' build search index
        Try
            ' compulsory prompt
            Dim promptResult As DialogResult = MessageBox.Show("This will re-build search index database. Please make sure Fast Search is enabled in configuration. It may take couple of moments." & vbCrLf & "Do you want to continue?", "Build index", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            ' The default button is No, so pressing Enter cancels. Once confirmed, the rebuild
            ' runs whatever the value of gFastSearchEnabled.
            If promptResult = DialogResult.Yes Then
                BuildNotesIndex(DBfilepath)
            Else
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show("Error building search index", "Search index", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub box_MouseUp(sender As Object, e As MouseEventArgs) Handles box.MouseUp
        ' ApplyMouseUp to Textbox
        UseMouseSideButtons(e)
    End Sub
    Private Sub mnuViewShowSelectedFontName_Click(sender As Object, e As EventArgs) Handles mnuViewShowSelectedFontName.Click
        Try
            ' SelectionFont is Nothing when the selection spans more than one font. Reading .Name
            ' then throws, and the catch shows that error.
            MessageBox.Show(rtb.SelectionFont.Name & vbCrLf & "Size = " & rtb.SelectionFont.Size, "Current font name at cursor", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Font name show error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub mnuInsertImage_Click(sender As Object, e As EventArgs) Handles mnuInsertImage.Click
        ' Image insertion and mnuInsertObject both go through InsertFile on rtb.
        InsertFile(rtb)
    End Sub
    Private Sub mnuCheckedBox_Click(sender As Object, e As EventArgs) Handles mnuCheckedBox.Click
        InsertSymbol("☑ ")
    End Sub
    Private Sub mnuUncheckedBox_Click(sender As Object, e As EventArgs) Handles mnuUncheckedBox.Click
        InsertSymbol("☐ ")
    End Sub
    Private Sub mnuLine_Click(sender As Object, e As EventArgs) Handles mnuLine.Click
        '━
        If DetectFileType() = 1 Then
            ' DetectFileType 1 takes the rtb branch and 2 takes the box branch. The count of ━
            ' characters is the editor width in pixels divided by 10.5, rounded by CInt. For
            ' example, an 840-pixel-wide editor gets 80 characters.
            Dim linestr As String = StrDup(CInt(rtb.Width / 10.5), "━")
            ' Collapsing the selection makes the line insert at the caret instead of replacing
            ' selected text.
            rtb.SelectionLength = 0 ' in case text is slected
            rtb.SelectedText = linestr
        ElseIf DetectFileType() = 2 Then
            Dim boxwidth As Integer = box.Width
            Dim boxcaret As Integer = box.SelectionStart
            Dim linestr As String = StrDup(CInt(boxwidth / 10.5), "━")
            ' The plain editor has its whole Text rebuilt with the line spliced in at the caret.
            ' Selected text is kept, and the caret is then moved to just past the inserted line.
            box.Text = box.Text.Insert(boxcaret, linestr)
            box.SelectionStart = boxcaret + linestr.Length
        End If
    End Sub
    Private Sub mnuFormatTable_Click(sender As Object, e As EventArgs) Handles mnuFormatTable.Click
        TableAddOrEdit()
    End Sub
    Private Sub mnuFavSymbol_Click(sender As Object, e As EventArgs) Handles mnuFavSymbol.Click
        ' The symbol comes from the FavSymbol app setting and goes through the same InsertSymbol
        ' path as the check-box symbols.
        InsertSymbol(ConfigurationManager.AppSettings("FavSymbol"))
    End Sub
    Private Sub mnuFileBackup_Click(sender As Object, e As EventArgs) Handles mnuFileBackup.Click
        If IsNothing(CurrentlySelectedFile) Then
            MessageBox.Show("No file selected for backup.", "Backup", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' The backup runs on its own thread so the UI stays responsive. The only precondition
        ' checked here is that a file is selected.
        Dim t As Thread = New Thread(New ThreadStart(AddressOf ThreadMakeBackup))
        t.Start()
    End Sub
    Private Sub mnuArchiveNote_Click(sender As Object, e As EventArgs) Handles mnuArchiveNote.Click
        Dim currentfilename As String
        Try
            ' The name comes from the first column of the focused list item. With no focused item,
            ' FocusedItem is Nothing and the catch shows the generic message.
            currentfilename = lvFiles.Items(lvFiles.FocusedItem.Index).SubItems(0).Text
            Dim promptResult = MessageBox.Show("Move this note to Archive folder?" & vbCrLf & currentfilename, "Archive", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
            ' The default button is No, so pressing Enter leaves the note where it is.
            If promptResult = DialogResult.No Then Exit Sub
            Dim archiveFolder = FolderPathForNotes & "\Archive"
            ' The Archive subfolder under the notes folder is created on first use.
            If Not IO.Directory.Exists(archiveFolder) Then My.Computer.FileSystem.CreateDirectory(archiveFolder)
            ' remove from list
            Dim selitemIndex = lvFiles.FocusedItem.Index
            lvFiles.Items.RemoveAt(selitemIndex)
            ' The list item is removed before the move. MoveFile does not overwrite, so if Archive
            ' already holds a file of that name it throws into the catch.
            My.Computer.FileSystem.MoveFile(FolderPathForNotes & "\" & currentfilename, archiveFolder & "\" & currentfilename)
            ' removes from the search database, as delete does
            UpdateIndexDB(DBfilepath, currentfilename, 1)
            RefreshRTB()
        Catch ex As Exception
            MessageBox.Show("Cannot archive note.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub mnuDeleteNote_Click(sender As Object, e As EventArgs) Handles mnuDeleteNote.Click
        Dim currentfilename As String
        Try
            ' Uses the same focused-item lookup as archiving, with the same behavior when nothing
            ' is focused.
            currentfilename = lvFiles.Items(lvFiles.FocusedItem.Index).SubItems(0).Text
            Dim promptResult = MessageBox.Show("Are you sure to delete selected note? " & vbCrLf & currentfilename, "Confirm deletion", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
            If promptResult = DialogResult.No Then Exit Sub
            ' remove from list
            Dim selitemIndex = lvFiles.FocusedItem.Index
            lvFiles.Items.RemoveAt(selitemIndex)
            ' The note goes to the Recycle Bin and can be restored from there. Only error dialogs
            ' are shown during the delete.
            ' The file deleted is the one the prompt names, as archive moves it.
            FileIO.FileSystem.DeleteFile(FolderPathForNotes & "\" & currentfilename, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
            ' removes from the search database
            UpdateIndexDB(DBfilepath, currentfilename, 1)
            ' RefreshRTB runs after the list item, the file and the index entry are gone.
            RefreshRTB()
        Catch ex As Exception
            MessageBox.Show("Cannot delete note.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub mnuRenameNote_Click(sender As Object, e As EventArgs) Handles mnuRenameNote.Click
        Dim sourceFile As String
        Dim newFile As String
        Dim newFileNoExt As String
        Dim fullNewFileName As String
        Dim fileToBeRenamed As String
        Dim extension As String
        Dim sqlNonSel As String
        Try
            If IsNothing(CurrentlySelectedFile) Then
                MessageBox.Show("No note selected.", "Rename", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ' CurrentlySelectedFile holds the full path, from which the base name and extension
            ' are split.
            sourceFile = CurrentlySelectedFile ' with extension and path
            fileToBeRenamed = Path.GetFileNameWithoutExtension(sourceFile)
            extension = Path.GetExtension(sourceFile)
            newFileNoExt = InputBox("Enter new file name (without extension)", "Rename", fileToBeRenamed)
            ' An empty result, which is also what InputBox returns on Cancel, or an unchanged name
            ' ends the rename before anything is touched.
            If newFileNoExt = "" Or newFileNoExt = fileToBeRenamed Then
                Exit Sub  ' if ok clicked but new name was not changed or new name is nothing
            End If
            newFile = newFileNoExt & extension
            fullNewFileName = FolderPathForNotes & "\" & newFile
            ' Pending edits are saved first, as when switching notes. These resets come before
            ' Rename. If Rename throws, the editors stay empty and no note is selected.
            If gAutoSaveEnabled And gContentChanged Then SaveCurrentFile(CurrentlySelectedFile)
            CurrentlySelectedFile = Nothing 'Avoid delay since rename stuff shouldn't be available for a non-existent file
            rtb.Clear()
            ZoomRTB()
            box.Clear()
            ' The Rename statement throws if a file with the new name already exists, and the
            ' catch shows that message.
            Rename(sourceFile, fullNewFileName)
            If gFastSearchEnabled = 1 Then
                ' update the search index database
                sqlNonSel = "UPDATE NoteText SET TITLE = '" & Path.GetFileName(fullNewFileName).Replace("'", "''") & "' WHERE TITLE = '" & Path.GetFileName(sourceFile).Replace("'", "''") & "'"
                ExecuteNonSelectQuery(DBfilepath, sqlNonSel)
            End If
            MessageBox.Show("Note renamed", "Rename", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' The list is reloaded so the renamed file appears. No note is reselected, and the
            ' editors stay empty.
            LoadFilesInList(0)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Rename error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub ToolStripStatusLabel4_Click(sender As Object, e As EventArgs) Handles ToolStripStatusLabel4.Click
        ' show calendar
        frmCalendar.Show()
    End Sub
    Private Sub ToolStripStatusLabel2_Click(sender As Object, e As EventArgs) Handles ToolStripStatusLabel2.Click
        ' show file manager
        mnuExplorer.PerformClick()
    End Sub
    Private Sub kmWebSearch_Click(sender As Object, e As EventArgs) Handles kmWebSearch.Click
        Try
            Dim searchtext As String = rtb.SelectedText
            ' An empty selection does nothing.
            If searchtext.Length < 1 Then Exit Sub
            ' The URL is the configured WebSearchFormationText prefix followed by the escaped
            ' selection, so "a b" is appended as a%20b. The shell opens it in the default browser.
            Diagnostics.Process.Start(ConfigurationManager.AppSettings("WebSearchFormationText") & Uri.EscapeDataString(rtb.SelectedText))
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error web search", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub mnuImportDocx_Click(sender As Object, e As EventArgs) Handles mnuImportDocx.Click
        ' There are two import paths. Without the desktop word processor that WordAvailable
        ' detects, ReadDOCXasRTF parses the file itself and keeps less formatting, after asking
        ' first. Otherwise DocxToRtfUsingWord converts the file through interop without a prompt.
        If Docx.WordAvailable() = False Then
            Dim promptMsg As String = "You can import a DOCX file without Word installed in your local PC. This will import the text but not all formatting. " &
                                      "Your original DOCX file will remain unaffected. " &
                                      "Do you want to proceed? "
            Try
                Dim promptResult As DialogResult = MessageBox.Show(promptMsg, "Import DOCX", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If promptResult = DialogResult.Yes Then
                    ' A new RTF note is created before the file dialog. The import therefore lands
                    ' in an empty, unnamed editor, and cancelling the dialog still leaves that
                    ' empty note.
                    mnuNewRTF.PerformClick()
                    Dim dlgOpenDocx As New OpenFileDialog()
                    dlgOpenDocx.Filter = "Word Documents|*.docx"
                    dlgOpenDocx.FileName = ""
                    If dlgOpenDocx.ShowDialog() = DialogResult.OK Then
                        ToolStripStatusLabel1.Text = "Parsing DOCX content..."
                        rtb.Rtf = Docx.ReadDOCXasRTF(dlgOpenDocx.FileName)
                        ' The status says "File not saved" because imported content has no file
                        ' until the user saves it.
                        ToolStripStatusLabel1.Text = "File not saved"
                    End If
                Else
                    ' do nothing
                End If
            Catch ex As Exception
                MessageBox.Show("Error importing DOCX", "Error importing DOCX", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Else
            ' if word is available, use interOp
            Try
                ' Interop branch: the new note is created before the dialog, just as in the branch
                ' above.
                mnuNewRTF.PerformClick()
                Using dlg = New OpenFileDialog()
                    dlg.ValidateNames = True
                    dlg.Multiselect = False
                    dlg.Filter = "Word Doucment|*.docx"
                    If dlg.ShowDialog() = DialogResult.OK Then
                        ToolStripStatusLabel1.Text = "Importing using Word... please wait"
                        rtb.Rtf = Docx.DocxToRtfUsingWord(dlg.FileName)
                        ToolStripStatusLabel1.Text = "File not saved"
                    End If
                End Using
            Catch ex As Exception
                MessageBox.Show("Error importing DOCX", "Error InterOp DOCX", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub
    Private Sub mnuExportHtml_Click(sender As Object, e As EventArgs) Handles mnuExportHtml.Click
        Try
            ' Export reads the saved file from disk, not the editor, so unsaved edits are not
            ' included.
            If CurrentlySelectedFile Is Nothing Then
                MessageBox.Show("Please load a note to export!", "Export", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ' A relative name is checked against the current working directory, not against any
            ' path given in the note.
            If Not My.Computer.FileSystem.FileExists("RtfPipe.dll") Then
                MessageBox.Show("Cannot export to HTML." & vbCrLf & "RtfPipe.dll missing.", "DLL Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            Dim htmlText As String = ""
            Dim rtfDoc As String = My.Computer.FileSystem.ReadAllText(CurrentlySelectedFile) ' this is for file in listview
            ' The file is read before this check. A note that is not .rtf ends the export without
            ' any message.
            If Path.GetExtension(CurrentlySelectedFile) <> ".rtf" Then Exit Sub
            Dim saveHtmlDialog As New SaveFileDialog
            saveHtmlDialog.Filter = "HTML files (*.html)|*.html"
            saveHtmlDialog.FileName = Path.GetFileName(CurrentlySelectedFile).Replace(".rtf", ".html")
            If saveHtmlDialog.ShowDialog() = DialogResult.OK Then

                htmlText = "<html lang=""en"">" & vbCrLf &
                          "<head><meta charset=""utf-8""><title>" & Path.GetFileName(CurrentlySelectedFile) & "</title></head>" & vbCrLf &
                          "<body>"
                ' RtfPipe turns the note's RTF into an HTML fragment, which is wrapped in a
                ' minimal UTF-8 page titled with the note's file name.
                htmlText = htmlText & RtfPipe.Rtf.ToHtml(rtfDoc)
                htmlText = htmlText & vbCrLf & "</body></html>"
                ' ConvertMarkdownHeadings runs over the finished page, after the body has been
                ' closed.
                htmlText = Docx.ConvertMarkdownHeadings(htmlText)
                File.WriteAllText(saveHtmlDialog.FileName, htmlText)
                Dim promptResult = MessageBox.Show("HTML exported. Do you want to open it?", "HTML", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                If promptResult = DialogResult.Yes Then
                    ' The exported file opens with whatever program the shell associates with
                    ' .html.
                    Process.Start(saveHtmlDialog.FileName)
                Else
                    ' do nothing
                End If
            Else
                ' not choosing save file
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message & vbCrLf & "Only valid RTF file can be exported as HTML.", "Error exporting HTML", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub mnuImportHtml_Click(sender As Object, e As EventArgs) Handles mnuImportHtml.Click
        Try
            ' Starts a fresh RTF note before the dialog, as the DOCX import does. ReadHTMLasRTF
            ' then writes straight into rtb.
            mnuNewRTF.PerformClick()
            Dim dlgOpenHtml As New OpenFileDialog()
            dlgOpenHtml.Filter = "HTML Documents|*.html"
            dlgOpenHtml.FileName = ""
            If dlgOpenHtml.ShowDialog() = DialogResult.OK Then
                ToolStripStatusLabel1.Text = "Parsing HTML content..."
                Docx.ReadHTMLasRTF(dlgOpenHtml.FileName, rtb)
                ToolStripStatusLabel1.Text = "File not saved"
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error calling HTML to RTF import", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Sub mnuInsertObject_Click(sender As Object, e As EventArgs) Handles mnuInsertObject.Click
        InsertFile(rtb)
    End Sub
    Private Sub mnuFileCount_Click(sender As Object, e As EventArgs) Handles mnuFileCount.Click
        MessageBox.Show("Number of files in the list: " & lvFiles.Items.Count, "File count", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
    Private Sub mnuHeadingTree_Click(sender As Object, e As EventArgs) Handles mnuHeadingTree.Click
        ' With no file selected, GetExtension returns Nothing, which matches none of the three
        ' extensions, so the message is shown.
        If Path.GetExtension(CurrentlySelectedFile) <> ".md" AndAlso Path.GetExtension(CurrentlySelectedFile) <> ".rtf" AndAlso Path.GetExtension(CurrentlySelectedFile) <> ".org" Then
            ' if no file is selected, CurrentlySelectedfile variable will be null
            MessageBox.Show("Heading tree is only valid for .md, .rtf & .org files.", "Heading tree", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            Dim scr As Rectangle = System.Windows.Forms.Screen.FromControl(Me).WorkingArea
            Dim w As Integer = frmHeadingTree.Width
            Dim h As Integer = frmHeadingTree.Height
            Dim y As Integer = Me.Top
            ' The top is clamped into the working area first. If the tree is taller than the
            ' screen, the bottom clamp runs last and wins.
            If y < scr.Top Then y = scr.Top
            If y + h > scr.Bottom Then y = scr.Bottom - h
            Dim rightX As Integer = Me.Right
            ' The tree is placed beside the main form: to the right if it fits there, otherwise to
            ' the left, otherwise on the right pulled back inside the screen. For example, on a
            ' 0–1920 screen with the form spanning 200–1700 and a 400-wide tree, the right side
            ' fails (2100 > 1920) and the left side fails (-200 < 0), so x is 1700 clamped to
            ' 1520, overlapping the form.
            Dim rightFits As Boolean = (rightX >= scr.Left) AndAlso (rightX + w <= scr.Right)
            Dim leftX As Integer = Me.Left - w
            Dim leftFits As Boolean = (leftX >= scr.Left) AndAlso (leftX + w <= scr.Right)
            Dim x As Integer
            If rightFits Then
                x = rightX
            ElseIf leftFits Then
                x = leftX
            Else
                x = rightX
                If x + w > scr.Right Then x = scr.Right - w
            End If
            ' Manual start position makes the first Show honor Location instead of a default
            ' placement.
            frmHeadingTree.StartPosition = FormStartPosition.Manual
            frmHeadingTree.Location = New Point(x, y)

            If Not frmHeadingTree.Visible Then
                ' Show(Me) makes the main form the tree's owner. An already open tree is just
                ' moved and brought to the front.
                frmHeadingTree.Show(Me)
            Else
                frmHeadingTree.BringToFront()
            End If
        End If
    End Sub
    Private Sub tlbFavFont1_Click(sender As Object, e As EventArgs) Handles tlbFavFont1.Click
        ' Each favourite-font button passes its own caption as the font name, so the caption text
        ' must be an installed font name.
        ChangeRTBselectionFont(tlbFavFont1.Text)
    End Sub
    Private Sub tlbFavFont2_Click(sender As Object, e As EventArgs) Handles tlbFavFont2.Click
        ChangeRTBselectionFont(tlbFavFont2.Text)
    End Sub
    Private Sub tlbFavFont3_Click(sender As Object, e As EventArgs) Handles tlbFavFont3.Click
        ChangeRTBselectionFont(tlbFavFont3.Text)
    End Sub
#End Region
End Class
