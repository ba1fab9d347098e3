Imports System.Drawing.Printing
Imports Xunit
Imports PerpetualNote

''' <summary>
''' Exercises the notes app's main window end to end. Each test fills the configured notes folder
''' with NotesFolder and starts a fresh window with StartNotes. It then drives menus by PerformClick
''' and timers by invoking their Tick handlers, and checks the file list, the editors and the files
''' on disk. Listed reports each entry as name:imageIndex in sorted order, which lets a whole list
''' be compared in one assertion. Every test closes the window at the end, since the next StartNotes
''' reuses the same default instance and folder.
''' </summary>
Public Class NotesCoreTests
    <Fact>
    Public Sub ListsOpensEditsAndSavesNotes()
        Dim folder = NotesFolder("Alpha.rtf", RtfNote("Alpha", "[work]"), "Beta.txt", "Beta" & vbCrLf & "plain")
        Dim f = StartNotes(folder)
        ' Both notes are listed with image 0, the plain entry icon; 5 marks a search hit in a
        ' later test.
        Assert.Equal({"Alpha.rtf:0", "Beta.txt:0"}, Listed(f))
        ' Selecting a .txt note shows the plain text box, and selecting a .rtf note shows the rich
        ' text box.
        OpenNote(f, "Beta.txt")
        Assert.True(f.box.Visible)
        f.box.AppendText("more")
        f.mnuFileSave.PerformClick()
        ' Save writes the plain text box's contents back to the note's file.
        Assert.EndsWith("more", IO.File.ReadAllText(IO.Path.Combine(folder, "Beta.txt")))
        OpenNote(f, "Alpha.rtf")
        Assert.True(f.rtb.Visible)
        Assert.StartsWith("Alpha", f.rtb.Text)
        f.rtb.AppendText(" edited")
        ' Autosave writes a changed note on its tick.
        Invoke(f, "timSave_Tick", f.timSave, EventArgs.Empty)
        Assert.Contains("edited", IO.File.ReadAllText(IO.Path.Combine(folder, "Alpha.rtf")))
        ' A successful autosave reports on the status line, starting with "Saved [".
        Assert.StartsWith("Saved [", f.ToolStripStatusLabel1.Text)
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub QuitSavesTheEditedNoteAndNewNotesAsUntitled()
        Dim folder = NotesFolder("a.txt", "a")
        Dim f = StartNotes(folder)
        OpenNote(f, "a.txt")
        f.box.AppendText(" edited")
        ' Quitting through the menu saves the open note's edit without being asked.
        CloseNotes(f, viaMenu:=True)
        Assert.EndsWith(" edited", IO.File.ReadAllText(IO.Path.Combine(folder, "a.txt")))
        f = StartNotes(folder)
        f.mnuNewRTF.PerformClick()
        ' DetectFileType reports 1 for a new rich text note and 2 for a new plain note.
        Assert.Equal(1, f.DetectFileType())
        f.rtb.Text = "Rich idea" & vbLf & "body"
        CloseNotes(f, viaMenu:=True)
        ' An untitled note is saved on quit as "~ " followed by its first line and its type's
        ' extension: "Rich idea" + body gives "~ Rich idea.rtf".
        Assert.True(IO.File.Exists(IO.Path.Combine(folder, "~ Rich idea.rtf")))
        f = StartNotes(folder)
        f.mnuNewPTN.PerformClick()
        Assert.Equal(2, f.DetectFileType())
        ' Mono's text box ends a typed line with LF alone.
        f.box.Text = "Plain idea" & vbLf & "body"
        CloseNotes(f, viaMenu:=True)
        ' The plain note is written byte for byte, keeping the LF line end.
        Assert.Equal("Plain idea" & vbLf & "body", IO.File.ReadAllText(IO.Path.Combine(folder, "~ Plain idea.txt")))
    End Sub

    <Fact>
    Public Sub WordWrapTogglesInPlainNotes()
        Dim f = StartNotes(NotesFolder("p.txt", "x"))
        OpenNote(f, "p.txt")
        ' Word wrap starts on in a plain note; each click flips it.
        f.mnuWordWrap.PerformClick()
        Assert.False(f.box.WordWrap)
        f.mnuWordWrap.PerformClick()
        Assert.True(f.box.WordWrap)
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub ChangeNotesFolderKeepsThreeRecentFolders()
        Dim f = StartNotes(NotesFolder("a.txt", "a"))
        Dim others = Enumerable.Range(1, 4).Select(Function(i) TempFolder()).ToList()
        ' Four folder changes in turn, each folder holding one note n1..n4. Afterwards only the
        ' last folder's note is listed, and its path is shown on the second status label.
        For i = 0 To 3
            IO.File.WriteAllText(IO.Path.Combine(others(i), "n" & (i + 1) & ".txt"), "x")
            AnswerDialogs(Sub() f.mnuChangeNotesFolder.PerformClick(), others(i))
        Next
        Assert.Equal({"n4.txt:0"}, Listed(f))
        Assert.Equal(others(3), f.ToolStripStatusLabel2.Text)
        ' The recent-folder menu keeps three entries, newest first: after folders 0 to 3 it holds
        ' 3, 2, 1, and folder 0 has dropped out.
        Assert.Equal({others(3), others(2), others(1)}, {f.mnuRecentFolder0.Text, f.mnuRecentFolder1.Text, f.mnuRecentFolder2.Text})
        ' The third recent entry is others(1), so its note n2.txt is listed.
        f.mnuRecentFolder2.PerformClick()
        Assert.Equal({"n2.txt:0"}, Listed(f))
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub SaveAsCancelledKeepsTheClockRunning()
        Dim f = StartNotes(NotesFolder("a.txt", "a"))
        OpenNote(f, "a.txt")
        ' Cancelling the save-target dialog must leave both the clock and autosave timers enabled.
        Dim seen = AnswerDialogs(Sub() f.mnuSaveTarget.PerformClick(), "{Cancel}")
        Assert.True(f.timClock.Enabled)
        Assert.True(f.timSave.Enabled)
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub AboutHelpAndCalendarOpen()
        Dim f = StartNotes(NotesFolder())
        ' About shows exactly one message containing "Version".
        Dim seen = AnswerDialogs(Sub() f.mnuHelpAbout.PerformClick())
        Assert.Contains("Version", seen.Single())
        f.mnuHelpDisplay.PerformClick()
        Application.DoEvents()
        ' The help window is looked up by its form name HelpForm, and its rich text must begin
        ' with the help title.
        Dim help = Application.OpenForms("HelpForm")
        Assert.StartsWith("Perpetual Notes help", help.Controls.OfType(Of RichTextBox).Single().Text)
        help.Close()
        f.mnuCalendar.PerformClick()
        Assert.True(PerpetualNote.My.MyProject.Forms.frmCalendar.Visible)
        PerpetualNote.My.MyProject.Forms.frmCalendar.Close()
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub PrintPreviewOfALongNoteHasSeveralPages()
        Dim f = StartNotes(NotesFolder())
        f.mnuNewRTF.PerformClick()
        ' 200 short lines are more than one page of a 650x900 margin area can hold.
        f.rtb.Text = String.Join(vbLf, Enumerable.Range(1, 200).Select(Function(i) "Line " & i))
        ' No printer here: run the document's own page handlers on a page-sized bitmap.
        Invoke(f, "PrintDocument1_BeginPrint", f.PrintDocument1, New PrintEventArgs())
        Dim pages As Integer = 0
        Using page As New Bitmap(850, 1100), g = Graphics.FromImage(page)
            ' One PrintPageEventArgs is reused, so the HasMorePages value set by each call is read
            ' by the loop condition.
            Dim e As New PrintPageEventArgs(g, New Rectangle(100, 100, 650, 900), New Rectangle(0, 0, 850, 1100), Nothing)
            Do
                pages += 1
                Invoke(f, "PrintDocument1_PrintPage", f.PrintDocument1, e)
            Loop While e.HasMorePages AndAlso pages < 50
        End Using
        ' At least two pages are expected. The 50-page cap stops the loop, and a result of 50
        ' would mean the handler never reported the end.
        Assert.InRange(pages, 2, 49)
        f.rtb.Clear()
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub BackupZipsTheCurrentNote()
        Dim folder = NotesFolder("a.txt", "backup me")
        Dim f = StartNotes(folder)
        ' Backup with no note selected shows one message and writes nothing.
        Assert.Contains("No file selected for backup.", AnswerDialogs(Sub() f.mnuFileBackup.PerformClick()).Single())
        OpenNote(f, "a.txt")
        ' The backup is not awaited by the click, so messages are pumped for up to five seconds
        ' until the Backup folder holds a file.
        Dim seen = AnswerDialogs(Sub()
                                     f.mnuFileBackup.PerformClick()
                                     For i = 1 To 50
                                         Application.DoEvents()
                                         Threading.Thread.Sleep(100)
                                         If IO.Directory.Exists(IO.Path.Combine(folder, "Backup")) AndAlso IO.Directory.GetFiles(IO.Path.Combine(folder, "Backup")).Length > 0 Then Exit For
                                     Next
                                 End Sub)
        Dim zip = IO.Directory.GetFiles(IO.Path.Combine(folder, "Backup")).Single()
        ' The zip is named after the note, followed by 14 digits and .zip.
        Assert.Matches("a\.txt\.\d{14}\.zip$", zip)
        ' The pause gives the zip time to be completed before it is opened.
        Threading.Thread.Sleep(500)
        Using z = IO.Compression.ZipFile.OpenRead(zip)
            ' The archive holds the note under its own name, with its text unchanged.
            Using r As New IO.StreamReader(z.GetEntry("a.txt").Open())
                Assert.Equal("backup me", r.ReadToEnd())
            End Using
        End Using
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub ReminderLineShowsItsMessageInThatMinute()
        ' PNalarm.txt holds reminder lines of "@", a stamp in yyyyMMdd HH:mm form, and a message.
        ' The first line is stamped with the current minute and the second with one long past.
        Dim folder = NotesFolder("PNalarm.txt", "@" & DateTime.Now.ToString("yyyyMMdd HH:mm") & " call the dentist" & vbCrLf & "@19990101 10:00 old")
        Dim f = StartNotes(folder)
        Dim seen = AnswerDialogs(Sub() Invoke(f, "timAlarm_Tick", f.timAlarm, EventArgs.Empty))
        ' A single tick must show exactly one message, the one for the current minute.
        Assert.Contains("call the dentist", seen.Single())
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub ArchiveMovesTheNoteToTheArchiveFolder()
        Dim folder = NotesFolder("a.txt", "old", "b.txt", "b")
        Dim f = StartNotes(folder)
        OpenNote(f, "a.txt")
        ' Archive acts on the list's selected item, so a.txt is given focus as well as selection.
        f.lvFiles.SelectedItems(0).Focused = True
        AnswerDialogs(Sub() f.mnuArchiveNote.PerformClick(), "Yes")
        Assert.False(IO.File.Exists(IO.Path.Combine(folder, "a.txt")))
        ' The note is moved, not copied: it leaves the folder and appears unchanged in its Archive
        ' subfolder.
        Assert.Equal("old", IO.File.ReadAllText(IO.Path.Combine(folder, "Archive", "a.txt")))
        ' The list is refreshed and shows only the remaining note.
        Assert.Equal({"b.txt:0"}, Listed(f))
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub ReadOnlyNoteIsNotSavedUntilReadWrite()
        Dim folder = NotesFolder("a.txt", "a")
        Dim f = StartNotes(folder)
        OpenNote(f, "a.txt")
        f.mnuReadOnly.PerformClick()
        Assert.True(f.box.ReadOnly)
        f.box.AppendText(" more")
        ' An autosave tick while read-only leaves the file as it was.
        Invoke(f, "timSave_Tick", f.timSave, EventArgs.Empty)
        Assert.Equal("a", IO.File.ReadAllText(IO.Path.Combine(folder, "a.txt")))
        f.mnuReadWrite.PerformClick()
        Assert.False(f.box.ReadOnly)
        ' Once read-write, the next tick writes the pending edit.
        Invoke(f, "timSave_Tick", f.timSave, EventArgs.Empty)
        Assert.EndsWith(" more", IO.File.ReadAllText(IO.Path.Combine(folder, "a.txt")))
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub SortByTimeOrByName()
        Dim folder = NotesFolder("a.txt", "a", "b.md", "b", "c.rtf", RtfNote("c"))
        ' a.txt is made a day old and c.rtf two days old, while b.md keeps the current time.
        IO.File.SetLastWriteTime(IO.Path.Combine(folder, "a.txt"), Date.Now.AddDays(-1))
        IO.File.SetLastWriteTime(IO.Path.Combine(folder, "c.rtf"), Date.Now.AddDays(-2))
        Dim f = StartNotes(folder)
        Dim order = Function() f.lvFiles.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray()
        f.mnuSortName.PerformClick()
        Assert.Equal({"a.txt", "b.md", "c.rtf"}, order())
        f.mnuSortLastWriteTime.PerformClick()
        ' Sorting by write time lists newest first: b.md, then a.txt, then c.rtf.
        Assert.Equal({"b.md", "a.txt", "c.rtf"}, order())
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub ShowAllAfterASearchAndFileCount()
        ' fastSearch 0 is stored in gFastSearchEnabled before the search runs; any dialog the
        ' search opens is answered with OK.
        Dim f = StartNotes(NotesFolder("a.txt", "apple", "b.txt", "pear"), fastSearch:=0)
        f.txtSearch.Text = "apple"
        AnswerDialogs(Sub() f.btnSearch.PerformClick())
        ' Only the matching note stays listed, now with image 5.
        Assert.Equal({"a.txt:5"}, Listed(f))
        ' The file count message reports the current list, 1 after the search and 2 after Show
        ' All.
        Assert.Contains("Number of files in the list: 1", AnswerDialogs(Sub() f.mnuFileCount.PerformClick()).Single())
        f.btnShowAll.PerformClick()
        Assert.Equal({"a.txt:0", "b.txt:0"}, Listed(f))
        Assert.Contains("Number of files in the list: 2", AnswerDialogs(Sub() f.mnuFileCount.PerformClick()).Single())
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub OpenAnRtfFromOutsideTheNotesFolder()
        Dim outside = IO.Path.Combine(TempFolder(), "letter.rtf")
        IO.File.WriteAllText(outside, RtfNote("Letter text"))
        Dim f = StartNotes(NotesFolder("a.txt", "a"))
        ' The open dialog is given a full path outside the notes folder.
        AnswerDialogs(Sub() f.mnuFileOpen.PerformClick(), outside)
        Assert.True(f.rtb.Visible)
        Assert.StartsWith("Letter text", f.rtb.Text)
        ' The opened file becomes the current file under its full outside path, shown in the rich
        ' text box.
        Assert.Equal(outside, f.CurrentlySelectedFile)
        CloseNotes(f)
    End Sub
End Class
