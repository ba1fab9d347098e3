Imports System.IO.Compression
Imports Xunit
Imports PerpetualNote

''' <summary>
''' Mono's RichTextBox keeps no tables, pictures, objects or back colours: those jobs are checked
''' on what reaches the note's text, and on running without an error.
''' </summary>
Public Class NotesToolsTests
    <Fact>
    Public Sub BoldOnMixedFontsKeepsEachFont()
        Dim f = StartNotes(NotesFolder())
        f.mnuNewRTF.PerformClick()
        f.rtb.Text = "abc def"
        f.rtb.Select(0, 3)
        f.rtb.SelectionFont = New Font("DejaVu Serif", 14)
        ' After the serif font goes on "abc", the whole range spans two fonts, so SelectionFont is
        ' Nothing, the case Bold has to handle part by part.
        f.rtb.Select(0, 7)
        Assert.Null(f.rtb.SelectionFont)
        ' Bold on the mixed range makes both parts bold while each keeps its font: serif at 1
        ' ("b"), DejaVu Sans at 5 ("e").
        f.mnuFormatBold.PerformClick()
        f.rtb.Select(1, 1)
        Assert.True(f.rtb.SelectionFont.Bold)
        Assert.Equal("DejaVu Serif", f.rtb.SelectionFont.Name)
        f.rtb.Select(5, 1)
        Assert.True(f.rtb.SelectionFont.Bold)
        Assert.Equal("DejaVu Sans", f.rtb.SelectionFont.Name)
        f.rtb.Select(0, 7)
        ' Bold again on a range that is bold throughout turns bold off, checked on "e".
        f.mnuFormatBold.PerformClick()
        f.rtb.Select(5, 1)
        Assert.False(f.rtb.SelectionFont.Bold)
        ' Regular on mixed fonts: every style goes, each font stays.
        f.rtb.Select(0, 3)
        f.rtb.SelectionFont = New Font("DejaVu Serif", 14, FontStyle.Italic)
        f.rtb.Select(0, 7)
        ' Regular takes off the italic that the serif part carries.
        f.mnuFormatRegular.PerformClick()
        f.rtb.Select(1, 1)
        Assert.Equal(FontStyle.Regular, f.rtb.SelectionFont.Style)
        Assert.Equal("DejaVu Serif", f.rtb.SelectionFont.Name)
        f.rtb.Clear()
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub DelimitedTextGoesInAsATable()
        Dim f = StartNotes(NotesFolder())
        f.mnuNewRTF.PerformClick()
        ' The clipboard holds two comma-separated rows with LF ends, and the table item reads its
        ' cells from there.
        Clipboard.SetText("x,y" & vbLf & "z,w")
        f.mnuDelimTextTable.PerformClick()
        ' Mono keeps the cells' text but not the table around it.
        Assert.Equal("xy" & vbLf & "zw", f.rtb.Text.Trim())
        f.rtb.Clear()
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub SpellingSuggestionMenuOffersOneCandidateOrNone()
        Dim f = StartNotes(NotesFolder())
        f.mnuNewRTF.PerformClick()
        f.rtb.Text = "houze"
        f.rtb.Select(1, 0)
        ' The form's word dictionary and suggestion menu are taken by reflection, and the
        ' dictionary is cut to one word so the candidates are fixed.
        Dim dict = DirectCast(GetField(f, "dict"), Dictionary(Of String, String))
        Dim menu = DirectCast(GetField(f, "DictContextMenu"), ContextMenuStrip)
        dict.Clear()
        dict("house") = "house"
        ' Shift+F7 with the caret inside "houze" fills the menu without a dialog, and "house" is
        ' the single candidate.
        Assert.Empty(AnswerDialogs(Sub() Invoke(f, "rtb_KeyDown", f.rtb, New KeyEventArgs(Keys.F7 Or Keys.Shift))))
        Assert.Equal({"house"}, menu.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text))
        menu.Close()
        ' The caret after the last character reads the word before it.
        f.rtb.Select(5, 0)
        Assert.Empty(AnswerDialogs(Sub() Invoke(f, "rtb_KeyDown", f.rtb, New KeyEventArgs(Keys.F7 Or Keys.Shift))))
        Assert.Equal({"house"}, menu.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text))
        menu.Close()
        ' Clicking the candidate with the word selected puts "house" in its place.
        f.rtb.Select(0, 5)
        menu.Items(0).PerformClick()
        Assert.Equal("house", f.rtb.Text.Trim())
        dict.Clear()
        ' The text now reads "house", but only "apple" is known. The menu then holds just "No
        ' spelling suggestion", and clicking that entry changes nothing.
        dict("apple") = "apple"
        f.rtb.Select(1, 0)
        Assert.Empty(AnswerDialogs(Sub() Invoke(f, "rtb_KeyDown", f.rtb, New KeyEventArgs(Keys.F7 Or Keys.Shift))))
        Assert.Equal({"No spelling suggestion"}, menu.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text))
        menu.Close()
        menu.Items(0).PerformClick()
        Assert.Equal("house", f.rtb.Text.Trim())
        f.rtb.Clear()
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub IndexRowsFollowDeleteAndStayOutsideTheNotesFolder()
        Dim folder = NotesFolder("a.txt", "alpha", "b.txt", "beta", "d.txt", "delta")
        Dim f = StartNotes(folder)
        ' "Yes" answers the build-index prompt, so all three notes are indexed before the deletes.
        AnswerDialogs(Sub() f.mnuBuildIndex.PerformClick(), "Yes")
        OpenNote(f, "a.txt")
        ' The open note's list item is focused before Delete.
        f.lvFiles.SelectedItems(0).Focused = True
        AnswerDialogs(Sub() f.mnuDeleteNote.PerformClick(), "Yes")
        Assert.False(IO.File.Exists(IO.Path.Combine(folder, "a.txt")))
        ' FindNotesIndexDb gets the always-true condition "1=1", so it returns every indexed
        ' title.
        Assert.DoesNotContain("a.txt", DirectCast(Invoke(f, "FindNotesIndexDb", "1=1"), List(Of String)))
        ' With no note open, the note the prompt names is the one deleted.
        f.lvFiles.Items.Cast(Of ListViewItem).First(Function(i) i.Text = "d.txt").Focused = True
        ' The single prompt has to name d.txt, the focused item.
        Assert.Contains("d.txt", AnswerDialogs(Sub() f.mnuDeleteNote.PerformClick(), "Yes").Single())
        Assert.False(IO.File.Exists(IO.Path.Combine(folder, "d.txt")))
        ' A note of another folder leaves the index as it is.
        Dim other = TempFolder()
        IO.File.WriteAllText(IO.Path.Combine(other, "c.txt"), "gamma")
        Invoke(f, "ChangeNotesFolder", other)
        OpenNote(f, "c.txt")
        f.box.AppendText("x")
        f.mnuFileSave.PerformClick()
        ' After the folder change, saving c.txt leaves only b.txt in the index: a.txt and d.txt
        ' were removed, and c.txt is not added.
        Assert.Equal({"b.txt"}, DirectCast(Invoke(f, "FindNotesIndexDb", "1=1"), List(Of String)))
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub TagListShowsTagsFromTheIndexAndFromTheWorkerThread()
        Dim f = StartNotes(NotesFolder("a.txt", "A" & vbCrLf & "[work]" & vbCrLf & "[[b.txt]]", "b.txt", "B" & vbCrLf & "[work]"))
        AnswerDialogs(Sub() f.mnuBuildIndex.PerformClick(), "Yes")
        ' The tag list runs once reading the index and once with fast search off, the
        ' worker-thread path.
        For Each fast In {1, 0}
            f.gFastSearchEnabled = fast
            ' The message pump runs for about 1.5 s (30 × 50 ms), so a result dialog raised from
            ' the worker can appear. "Yes" answers the dialogs, and one of them must begin with
            ' "Tags & Backlinks".
            Dim seen = AnswerDialogs(Sub()
                                         f.TagListToolStripMenuItem.PerformClick()
                                         For i = 1 To 30
                                             Application.DoEvents()
                                             Threading.Thread.Sleep(50)
                                         Next
                                     End Sub, "Yes")
            Assert.Contains(seen, Function(s) s.StartsWith("Tags & Backlinks"))
        Next
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub LinksOpenNotesAndGoBack()
        Dim folder = NotesFolder("a.rtf", RtfNote("A"), "b.rtf", RtfNote("Bee note"))
        Dim f = StartNotes(folder)
        OpenNote(f, "a.rtf")
        ' The link is b.rtf's file URI. The handler opens that note and shows the button that goes
        ' back to the referring note.
        Invoke(f, "rtb_LinkClicked", f.rtb, New LinkClickedEventArgs(New Uri(IO.Path.Combine(folder, "b.rtf")).AbsoluteUri))
        Assert.StartsWith("Bee note", f.rtb.Text)
        Assert.True(f.tlbRefererNote.Available)
        ' The mouse's back button does what the go-back button does.
        Invoke(f, "rtb_MouseUp", f.rtb, New MouseEventArgs(MouseButtons.XButton1, 1, 0, 0, 0))
        Assert.StartsWith("A", f.rtb.Text)
        ' Going back hides that button again.
        Assert.False(f.tlbRefererNote.Available)
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub OpenNotesFolderHandsTheFileManagerTheFolder()
        Dim folder = NotesFolder()
        Dim f = StartNotes(folder)
        ' A file manager that records the folder it gets comes first on PATH.
        Dim explorer = IO.Path.Combine(TempFolder(), "explorer.exe")
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "RecordArgument.exe"), explorer)
        Dim path = Environment.GetEnvironmentVariable("PATH")
        ' That folder goes first on PATH, joined with ":" as on Unix, so the copy is found before
        ' any other explorer; Finally puts PATH back.
        Environment.SetEnvironmentVariable("PATH", IO.Path.GetDirectoryName(explorer) & ":" & path)
        Try
            Assert.Empty(AnswerDialogs(Sub() f.mnuExplorer.PerformClick()))
            ' The argument the copy recorded must be the notes folder itself.
            Assert.Equal(folder, RecordedArgument(explorer))
        Finally
            Environment.SetEnvironmentVariable("PATH", path)
        End Try
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub OpenInExternalAppHandsItAnExistingFile()
        Dim folder = NotesFolder("a.txt", "a")
        Dim f = StartNotes(folder)
        OpenNote(f, "a.txt")
        Dim app = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "RecordArgument.exe")
        IO.File.Delete(app & ".txt")
        ' The app's path answers the program prompt, and the argument it records must be the open
        ' note's full path in the notes folder.
        AnswerDialogs(Sub() f.UsingOtherApplicationToolStripMenuItem.PerformClick(), app)
        Assert.Equal(IO.Path.Combine(folder, "a.txt"), RecordedArgument(app))
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub ImportDocxWithoutWordAndExportHtml()
        Dim docx = IO.Path.Combine(TempFolder(), "letter.docx")
        ' A minimal .docx is a zip holding only word/document.xml. One paragraph has a backslash,
        ' braces and an accented letter, all of which RTF has to escape, and another sits inside a
        ' hyperlink.
        Using z = ZipFile.Open(docx, ZipArchiveMode.Create)
            Using w As New IO.StreamWriter(z.CreateEntry("word/document.xml").Open())
                w.Write("<w:document xmlns:w=""http://schemas.openxmlformats.org/wordprocessingml/2006/main""><w:body><w:p><w:r><w:t>Dear reader C:\temp {x} Café</w:t></w:r></w:p><w:p><w:hyperlink><w:r><w:t>linked words</w:t></w:r></w:hyperlink></w:p></w:body></w:document>")
            End Using
        End Using
        Dim folder = NotesFolder("page.rtf", RtfNote("Page title", "body text"))
        Dim f = StartNotes(folder)
        ' "Yes" answers the first prompt, and the .docx path answers the file chooser.
        AnswerDialogs(Sub() f.mnuImportDocx.PerformClick(), "Yes", docx)
        Assert.Contains("Dear reader C:\temp {x} Café", f.rtb.Text)
        Assert.Contains("linked words", f.rtb.Text)
        ' The import lands in a new, unsaved note, so no file is selected.
        Assert.Null(f.CurrentlySelectedFile)
        f.rtb.Clear()
        OpenNote(f, "page.rtf")
        Dim html = IO.Path.Combine(TempFolder(), "page.html")
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        ' The export runs with the current directory set to the program folder. The HTML path
        ' answers the save prompt, and "{Cancel}" answers the dialog that follows.
        AnswerDialogs(Sub() f.mnuExportHtml.PerformClick(), html, "{Cancel}")
        Assert.Contains("body text", IO.File.ReadAllText(html))
        CloseNotes(f)
    End Sub
End Class
