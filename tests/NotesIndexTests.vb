Imports System.Data.SQLite
Imports Xunit
Imports PerpetualNote

Public Class NotesIndexTests
    ''' <summary>
    ''' Reads every row of the NoteText table in the SQLite index at DBfilepath into a title-to-text
    ''' map; when a title is repeated, the last row read wins.
    ''' </summary>
    Private Shared Function Rows(f As frmMain) As Dictionary(Of String, String)
        Dim result As New Dictionary(Of String, String)
        Using c As New SQLiteConnection($"Data Source={f.DBfilepath};Version=3;")
            c.Open()
            Using cmd As New SQLiteCommand("SELECT TITLE, NOTE FROM NoteText", c), r = cmd.ExecuteReader()
                While r.Read()
                    result(r.GetString(0)) = r.GetString(1)
                End While
            End Using
        End Using
        Return result
    End Function

    ''' <summary>
    ''' Fills in the search words and the All/Any choice and clicks Search. It returns a one-item
    ''' "No match found" list when any dialog says so, and otherwise what Listed gives for the form.
    ''' </summary>
    Private Shared Function Search(f As frmMain, words As String, allAny As String) As List(Of String)
        f.txtSearch.Text = words
        f.cboAllAny.Text = allAny
        Dim seen = AnswerDialogs(Sub() f.btnSearch.PerformClick())
        Return If(seen.Any(Function(s) s.Contains("No match found")), New List(Of String) From {"No match found"}, Listed(f))
    End Function

    ''' <summary>
    ''' Writes an RTF, a text and a Markdown note and returns the folder. Alpha links to Beta and is
    ''' tagged work and home, Beta is tagged work, and Gamma has no tag. "apple" is in Alpha and
    ''' Beta, and "pear" is in Beta and Gamma.
    ''' </summary>
    Private Shared Function Sample() As String
        Return NotesFolder("Alpha.rtf", RtfNote("Alpha", "[work] [home]", "see [[Beta.txt]] apple"),
                           "Beta.txt", "Beta" & vbCrLf & "[work]" & vbCrLf & "apple pear",
                           "Gamma.md", "Gamma" & vbCrLf & vbCrLf & "it's pear")
    End Function

    <Fact>
    Public Sub BuildIndexThenSearchAnyAndAllFromIt()
        Dim f = StartNotes(Sample())
        ' "Yes" answers the build-index prompt.
        Dim seen = AnswerDialogs(Sub() f.mnuBuildIndex.PerformClick(), "Yes")
        Dim index = Rows(f)
        Assert.Equal({"Alpha.rtf", "Beta.txt", "Gamma.md"}, index.Keys.OrderBy(Function(k) k))
        ' The stored text uses LF line ends, so Beta's CRLFs come back as vbLf.
        Assert.Equal("Beta" & vbLf & "[work]" & vbLf & "apple pear", index("Beta.txt"))
        ' An RTF note is stored as its plain text; only the start is compared.
        Assert.StartsWith("Alpha" & vbLf & "[work] [home]" & vbLf, index("Alpha.rtf"))
        ' Words are separated by ';'. Any lists notes with either word, and each hit is shown as
        ' name:number.
        Assert.Equal({"Alpha.rtf:4", "Beta.txt:4"}, Search(f, "apple", "Any"))
        Assert.Equal({"Alpha.rtf:4", "Beta.txt:4", "Gamma.md:4"}, Search(f, "apple;pear", "Any"))
        ' All keeps only notes holding both words, and Beta alone has apple and pear.
        Assert.Equal({"Beta.txt:4"}, Search(f, "apple;pear", "All"))
        ' An apostrophe is refused with exactly one dialog, before any search runs.
        f.txtSearch.Text = "it's"
        Assert.Contains("Please remove prohibited character(s) from search string.", AnswerDialogs(Sub() f.btnSearch.PerformClick()).Single())
        Assert.Equal({"No match found"}, Search(f, "zebra", "Any"))
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub SearchWithoutTheIndexReadsTheFiles()
        IO.File.WriteAllText(IO.Path.Combine(Sample(), "pearls.txt"), "x")
        ' pearls.txt is written into the sample folder before the start, and the app then runs on
        ' that folder with fast search off.
        Dim f = StartNotes(NotesFolderPath, fastSearch:=0)
        Assert.Equal({"Alpha.rtf:5", "Beta.txt:5"}, Search(f, "apple", "Any"))
        ' A file name match is listed without reading the file.
        Assert.Equal({"Beta.txt:5", "Gamma.md:5", "pearls.txt:2"}, Search(f, "pear", "Any"))
        ' All still needs every word in one note.
        Assert.Equal({"Beta.txt:4"}, Search(f, "apple;pear", "All"))
        Assert.Equal({"No match found"}, Search(f, "zebra", "All"))
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub SaveRenameAndDeleteKeepTheIndexRight()
        Dim folder = Sample()
        Dim f = StartNotes(folder)
        AnswerDialogs(Sub() f.mnuBuildIndex.PerformClick(), "Yes")
        OpenNote(f, "Beta.txt")
        f.box.AppendText("kiwi")
        ' Saving the open note updates its indexed text.
        f.mnuFileSave.PerformClick()
        Assert.EndsWith("kiwi", Rows(f)("Beta.txt"))
        ' Unsaved edits are saved before the rename.
        f.box.AppendText(" fig")
        ' The rename prompt takes the name without an extension, then "OK"; the note's .txt
        ' extension is kept, and its index row moves to the new title.
        AnswerDialogs(Sub() f.mnuRenameNote.PerformClick(), "Delta", "OK")
        Assert.EndsWith("kiwi fig", IO.File.ReadAllText(IO.Path.Combine(folder, "Delta.txt")))
        Assert.True(Rows(f).ContainsKey("Delta.txt"))
        Assert.False(Rows(f).ContainsKey("Beta.txt"))
        OpenNote(f, "Delta.txt")
        ' Saving to a target path writes Epsilon.txt into the notes folder and adds an index row
        ' under that title.
        AnswerDialogs(Sub() f.mnuSaveTarget.PerformClick(), IO.Path.Combine(NotesFolderPath, "Epsilon.txt"))
        Assert.Contains("kiwi", Rows(f)("Epsilon.txt"))
        ' With fast search off the index is left alone.
        OpenNote(f, "Gamma.md")
        f.gFastSearchEnabled = 0
        f.box.AppendText("plum")
        f.mnuFileSave.PerformClick()
        ' The saved file gets "plum", but Gamma's row keeps its old text.
        Assert.DoesNotContain("plum", Rows(f)("Gamma.md"))
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub ExportersReadTheIndexTheNotesAppBuilds()
        Dim f = StartNotes(Sample())
        AnswerDialogs(Sub() f.mnuBuildIndex.PerformClick(), "Yes")
        CloseNotes(f)
        Dim o = PNtoObsidianGraph.My.MyProject.Forms.Form1
        o.Show()
        o.txtDB.Text = f.DBfilepath
        Dim outDir = IO.Path.Combine(TempFolder(), "obsidian")
        o.txtTagFolder.Text = outDir
        Assert.Empty(AnswerDialogs(Sub() o.Button1.PerformClick()))
        Assert.Equal({"[[Alpha.rtf]]", "[[Beta.txt]]"}, IO.File.ReadAllLines(IO.Path.Combine(outDir, "work.md")).OrderBy(Function(l) l))
        Assert.Equal({"[[Alpha.rtf]]"}, IO.File.ReadAllLines(IO.Path.Combine(outDir, "home.md")))
        Assert.Equal({"[[Gamma.md]]"}, IO.File.ReadAllLines(IO.Path.Combine(outDir, "no_tag.md")))
        Assert.Equal({"[[Beta.txt]]"}, IO.File.ReadAllLines(IO.Path.Combine(outDir, "Alpha.rtf.md")))
        Assert.False(IO.File.Exists(IO.Path.Combine(outDir, "Beta.txt.md")))
        Assert.Contains("Created Alpha.rtf.md with 1 entries.", IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PN_Obsidian.txt")))
        o.Close()
    End Sub
End Class
