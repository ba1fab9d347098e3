Imports System.Xml.Linq
Imports Newtonsoft.Json.Linq
Imports Xunit

''' <summary>
''' 004_PNtoObsidianGraph and 006_PNtoGraph read the notes app's index (table NoteText).
''' </summary>
Public Class ExporterTests
    Private Shared Function SampleIndex() As String
        Return MakeIndex(
            "Alpha.rtf", "Alpha" & vbLf & "[work] [home]" & vbLf & "see [[Beta.txt]] and <file:///tmp/pic.png>",
            "Beta.txt", "Beta" & vbLf & "[work]" & vbLf & "plain",
            "Gamma.md", "Gamma" & vbLf & vbLf & "no tags here")
    End Function

    <Fact>
    Public Sub ObsidianRunErrorPaths()
        ' The Obsidian exporter's form is driven through its default instance.
        Dim f = PNtoObsidianGraph.My.MyProject.Forms.Form1
        f.Show()
        f.txtDB.Text = IO.Path.Combine(TempFolder(), "missing.db")
        Assert.Contains("Index file not found.", AnswerDialogs(Sub() f.Button1.PerformClick()).Single())
        ' A database without the NoteText table: the error is logged and the run goes on.
        f.txtDB.Text = IO.Path.Combine(TempFolder(), "empty.db")
        IO.File.WriteAllBytes(f.txtDB.Text, {})
        f.txtTagFolder.Text = IO.Path.Combine(TempFolder(), "out")
        ' Calling the handler by reflection lets the exception reach the test instead of being
        ' swallowed by the button click. The run must still log "An error occurred" to
        ' PN_Obsidian.txt in the program's folder.
        Assert.ThrowsAny(Of Exception)(Sub() Invoke(f, "Button1_Click", f.Button1, EventArgs.Empty))
        Assert.Contains("An error occurred", IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PN_Obsidian.txt")))
        ' A tag folder holding anything is emptied only when the user agrees; a tag that cannot be a file name is logged and the run goes on.
        f.txtDB.Text = MakeIndex("Alpha.rtf", "Alpha" & vbLf & "[work] [a/b]" & vbLf & "x")
        ' Writing mine.txt directly relies on the failed run having already created the out
        ' folder.
        Dim mine = IO.Path.Combine(f.txtTagFolder.Text, "mine.txt")
        IO.File.WriteAllText(mine, "keep")
        Assert.Contains("will be deleted", AnswerDialogs(Sub() f.Button1.PerformClick(), "{Cancel}").Single())
        Assert.True(IO.File.Exists(mine))
        AnswerDialogs(Sub() f.Button1.PerformClick())
        Assert.False(IO.File.Exists(mine))
        ' The agreed run empties the folder and writes work.md as one wiki link line per note. The
        ' log line shows how a note is reported: its title and tag line joined by "|".
        Assert.Equal({"[[Alpha.rtf]]"}, IO.File.ReadAllLines(IO.Path.Combine(f.txtTagFolder.Text, "work.md")))
        Assert.Contains("Error processing line: Alpha.rtf|[work] [a/b]", IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PN_Obsidian.txt")))
        f.Close()
    End Sub

    <Fact>
    Public Sub GraphMLHasNotesTagsAndLinksInItsNamespace()
        Dim f = PNtoGraph.My.MyProject.Forms.Form1
        f.Show()
        f.txtDB.Text = SampleIndex()
        f.txtGraphML.Text = IO.Path.Combine(TempFolder(), "pn.graphml")
        AnswerDialogs(Sub() f.Button5.PerformClick())
        ' Every element, not just the root, must be in the GraphML namespace, so lookups below use
        ' qualified names.
        Dim ns As XNamespace = "http://graphml.graphdrawing.org/xmlns"
        Dim doc = XDocument.Load(f.txtGraphML.Text)
        Assert.True(doc.Descendants().All(Function(x) x.Name.Namespace = ns))
        ' Node ids are note titles and tag names, and each node's first data element marks it as
        ' "note" or "tag".
        Dim nodes = doc.Descendants(ns + "node").ToDictionary(Function(n) n.Attribute("id").Value, Function(n) n.Element(ns + "data").Value)
        Assert.Equal("note", nodes("Alpha.rtf"))
        Assert.Equal("tag", nodes("work"))
        Assert.Equal("tag", nodes("home"))
        Dim edges = doc.Descendants(ns + "edge").Select(Function(e) e.Attribute("source").Value & ">" & e.Attribute("target").Value).ToList()
        Assert.Contains("Alpha.rtf>work", edges)
        Assert.Contains("Beta.txt>work", edges)
        Assert.Contains("Alpha.rtf>Beta.txt", edges)
        Assert.Contains("Alpha.rtf>pic.png", edges)
        f.Close()
    End Sub

    <Fact>
    Public Sub FloThotExportHasBoxesAndConnections()
        Dim f = PNtoGraph.My.MyProject.Forms.Form1
        Dim file = IO.Path.Combine(TempFolder(), "PN.fjson")
        ' The export is called directly with the index path and output file, so no dialog is
        ' involved.
        f.ExportNotesToFloThot(SampleIndex(), file)
        Dim json = JObject.Parse(IO.File.ReadAllText(file))
        Dim boxes = json("Boxes").Select(Function(b) b("Text").ToString()).ToList()
        ' Boxes come in table order for the notes, then tags in the order they are first met.
        ' Gamma gets a box even though it has no edges.
        Assert.Equal({"Alpha.rtf", "Beta.txt", "Gamma.md", "work", "home"}, boxes)
        Dim links = json("Connections").Select(Function(c) boxes(CInt(c("FromIndex"))) & ">" & boxes(CInt(c("ToIndex")))).ToList()
        ' Connections are stored as indexes into Boxes and mapped back to texts here. Alpha's tags
        ' come before its note link. The pic.png file link gets neither a box nor a connection in
        ' this format.
        Assert.Equal({"Alpha.rtf>work", "Alpha.rtf>home", "Alpha.rtf>Beta.txt", "Beta.txt>work"}, links)
        ' Box 3 is the tag "work". The JSON holds the shape as its enum number, so both sides are
        ' compared as integers.
        Assert.Equal(CInt(PNtoGraph.ShapeType.Circle), CInt(json("Boxes")(3)("Shape")))
    End Sub

    <Fact>
    Public Sub SharedObsidianExportRunsThroughNotepad()
        Dim f = PNtoGraph.My.MyProject.Forms.Form1
        f.Show()
        f.txtDB.Text = SampleIndex()
        Dim outDir = IO.Path.Combine(TempFolder(), "obsidian")
        f.txtTagFolder.Text = outDir
        ' The button is hidden on load: run its handler.
        Assert.Empty(AnswerDialogs(Sub() Invoke(f, "Button1_Click", f.Button1, EventArgs.Empty)))
        Assert.Equal({"[[Alpha.rtf]]", "[[Beta.txt]]"}, IO.File.ReadAllLines(IO.Path.Combine(outDir, "work.md")))
        Assert.Equal("Run", f.Button1.Text)
        ' The folder of that run is emptied again only when the user agrees; a tag that cannot be a file name is logged.
        f.txtDB.Text = MakeIndex("Alpha.rtf", "Alpha" & vbLf & "[home] [a/b]" & vbLf & "x")
        Assert.Contains("will be deleted", AnswerDialogs(Sub() Invoke(f, "Button1_Click", f.Button1, EventArgs.Empty), "{Cancel}").Single())
        Assert.True(IO.File.Exists(IO.Path.Combine(outDir, "work.md")))
        AnswerDialogs(Sub() Invoke(f, "Button1_Click", f.Button1, EventArgs.Empty))
        ' Once the user agrees, the old folder is emptied before writing, so only the new run's
        ' home.md remains. This run logs to PN_Graph.txt rather than PN_Obsidian.txt.
        Assert.Equal({"home.md"}, IO.Directory.GetFiles(outDir).Select(Function(p) IO.Path.GetFileName(p)))
        Assert.Contains("Error processing line: Alpha.rtf|[home] [a/b]", IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PN_Graph.txt")))
        f.Close()
    End Sub
End Class
