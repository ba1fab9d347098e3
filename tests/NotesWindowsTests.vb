Imports System.Configuration
Imports System.Drawing.Drawing2D
Imports Xunit
Imports PerpetualNote

Public Class NotesWindowsTests
    <Fact>
    Public Sub DrawingEditorSavesAndReopensShapes()
        Dim d = PerpetualNote.My.MyProject.Forms.frmDoodl
        d.Show()
        Application.DoEvents()
        ' Each tool draws one shape with a press, two moves and a release ending 60 right and 40
        ' down, with the start points 90 to 100 apart.
        For Each c In {New With {.Tool = d.DrawLine, .X = 10}, New With {.Tool = d.DrawRectangle, .X = 100}, New With {.Tool = d.DrawEllipse, .X = 200}, New With {.Tool = d.DrawDoodle, .X = 300}}
            c.Tool.PerformClick()
            Invoke(d, "pix_MouseDown", d.pix, Mouse(c.X, 20))
            Invoke(d, "pix_MouseMove", d.pix, Mouse(c.X + 30, 40))
            Invoke(d, "pix_MouseMove", d.pix, Mouse(c.X + 60, 60))
            Invoke(d, "pix_MouseUp", d.pix, Mouse(c.X + 60, 60))
        Next
        ' Add Text asks for the text first, and the next mouse-down places it at (50, 200).
        AnswerDialogs(Sub() d.ToolStripAddText.PerformClick(), "Hello")
        Invoke(d, "pix_MouseDown", d.pix, Mouse(50, 200))
        ' Shapes holds one entry per item in drawing order, and the doodle tool makes a
        ' FreehandOpenShape.
        Dim shapes = DirectCast(GetField(d, "Shapes"), IList)
        Assert.Equal({"LineShape", "RectangleShape", "EllipseShape", "FreehandOpenShape", "TextShape"}, shapes.Cast(Of Object).Select(Function(s) s.GetType().Name))
        Dim file = IO.Path.Combine(TempFolder(), "drawing.doodl")
        ' FileSave writes to the path held in currentFilePath, which is set here by reflection.
        SetField(d, "currentFilePath", file)
        Invoke(d, "FileSave")
        ' New/Clear empties the same list object that was read above, rather than swapping in
        ' another.
        d.ToolStripNewClear.PerformClick()
        Assert.Empty(shapes)
        ' FileOpen loads the five shapes, and the list is read again after it.
        Invoke(d, "FileOpen", file)
        shapes = DirectCast(GetField(d, "Shapes"), IList)
        Assert.Equal(5, shapes.Count)
        Dim again = IO.Path.Combine(TempFolder(), "again.doodl")
        SetField(d, "currentFilePath", again)
        Invoke(d, "FileSave")
        ' Saving the reopened drawing to a second file must give the same text, so the file format
        ' reads and writes without change.
        Assert.Equal(IO.File.ReadAllText(file), IO.File.ReadAllText(again))
        ' SVG numbers take a dot whatever the locale.
        shapes.Add(New FreehandOpenShape With {.Points = New List(Of PointF) From {New PointF(1.5, 2.5), New PointF(3.5, 4.5)}, .Pen = Pens.Black})
        Dim svg = IO.Path.Combine(TempFolder(), "drawing.svg")
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        ' de-DE writes decimals with a comma, and the old culture is put back right after the
        ' export.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        AnswerDialogs(Sub() d.ToolStripExportSVG.PerformClick(), svg)
        Threading.Thread.CurrentThread.CurrentCulture = culture
        Assert.Contains("M 1.5 2.5 L 3.5 4.5", IO.File.ReadAllText(svg))
        ' An image opened after a drawing leaves Save no drawing path to write over.
        Dim png = IO.Path.Combine(TempFolder(), "back.png")
        Using b As New Bitmap(4, 4)
            b.Save(png)
        End Using
        Invoke(d, "FileOpen", again)
        Invoke(d, "FileOpen", png)
        Assert.Null(GetField(d, "currentFilePath"))
        ' Undo and About run on the drawing state left by the image open.
        d.ToolStripUndo.PerformClick()
        d.ToolStripAbout.PerformClick()
        Application.DoEvents()
        ' After a message pump, the help window is found among the open forms by the name
        ' DoodlHelp.
        Assert.Contains("press & drag", Application.OpenForms("DoodlHelp").Controls.OfType(Of RichTextBox).Single().Text)
        d.Close()
    End Sub

    <Fact>
    Public Sub TextShapeLeavesPanAndZoomInPlace()
        ' Pans by (10, 20) and doubles the scale before drawing text rotated by 30.
        Using bmp As New Bitmap(100, 100), g = Graphics.FromImage(bmp)
            g.TranslateTransform(10, 20)
            g.ScaleTransform(2, 2)
            Dim before = g.Transform.Elements
            Dim text As New TextShape With {.Text = "A", .Location = New PointF(5, 5), .Color = Color.Black, .Pen = Pens.Black, .Angle = 30}
            text.Draw(g)
            Dim after = g.Transform.Elements
            For i = 0 To 5
                ' All six matrix elements must match to 3 decimals, so Draw has to leave the
                ' transform as it found it.
                Assert.Equal(before(i), after(i), 3)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub HeadingTreeShowsTheNotesHeadings()
        Dim f = StartNotes(NotesFolder("plan.md", "# Top" & vbCrLf & "text" & vbCrLf & "## Sub one" & vbCrLf & "## Sub" & vbCrLf & "# Second" & vbCrLf & "### Deep"))
        OpenNote(f, "plan.md")
        Dim tree = PerpetualNote.My.MyProject.Forms.frmHeadingTree
        tree.Show()
        ' Plain lines are skipped. The "##" headings nest under Top, and "### Deep" has no "##"
        ' above it, so it becomes Second's first child.
        tree.PopulateHeadingTree()
        Assert.Equal({"Top", "Second"}, tree.mvw.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
        Assert.Equal({"Sub one", "Sub"}, tree.mvw.Nodes(0).Nodes.Cast(Of TreeNode).Select(Function(n) n.Text))
        ' Right-click jumps to the heading's own line: "## Sub" is not "## Sub one", and "### Deep" keeps its markers under "# Second".
        For Each n In {tree.mvw.Nodes(0).Nodes(1), tree.mvw.Nodes(1).Nodes(0)}
            ' A right-click 2 pixels inside the node's bounds moves the editor caret to that
            ' heading. The regex requires the text from the caret on to be "#" markers, a space,
            ' the node text, and then a line end.
            Assert.Empty(AnswerDialogs(Sub() Invoke(tree, "mvw_MouseDown", tree.mvw, New MouseEventArgs(MouseButtons.Right, 1, n.Bounds.X + 2, n.Bounds.Y + 2, 0))))
            Assert.Matches("^#+ " & n.Text & "([\r\n]|$)", f.box.Text.Substring(f.box.SelectionStart))
        Next
        ' Copy tree reports with one dialog and writes the child headings indented by a tab.
        Assert.Contains("copied", AnswerDialogs(Sub() tree.mnuCopyTree.PerformClick()).Single())
        Assert.Contains(vbTab & "Sub one", Clipboard.GetText())
        tree.Close()
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub NoteBoardSavesAndOpensALayout()
        Dim folder = NotesFolder("a.rtf", RtfNote("board note"))
        Dim board = PerpetualNote.My.MyProject.Forms.frmBoard
        board.Show()
        ' Creates a 200×120 panel at (30, 40) showing a.rtf.
        Invoke(board, "CreateRtfPanelAt", New Point(30, 40), IO.Path.Combine(folder, "a.rtf"), New Size(200, 120))
        Dim layout = IO.Path.Combine(TempFolder(), "my.board")
        AnswerDialogs(Sub() Invoke(board, "SaveLayoutToFile", layout))
        ' Clear all leaves no panel on the board.
        board.ClearAllToolStripMenuItem.PerformClick()
        Assert.Empty(board.Controls.OfType(Of Panel))
        Invoke(board, "LoadLayoutFromFile", layout)
        Dim panel = board.Controls.OfType(Of Panel).Single()
        ' Loading the layout must restore the panel's bounds and show the note's text in its first
        ' control.
        Assert.Equal(New Rectangle(30, 40, 200, 120), panel.Bounds)
        Assert.Contains("board note", DirectCast(panel.Controls(0), RichTextBox).Text)
        board.Close()
    End Sub

    <Fact>
    Public Sub SettingsShowAndUpdateTheConfigFile()
        Dim f = StartNotes(NotesFolder())
        Dim config = PerpetualNote.My.MyProject.Forms.frmConfig
        config.Show()
        ' The settings form shows the folder that the main form uses.
        Assert.Equal(f.FolderPathForNotes, config.txtFolderPath.Text)
        Dim symbol = config.txtFavSym.Text
        config.txtFavSym.Text = "✓"
        config.btnUpdate.PerformClick()
        ' The saved exe configuration is read back from disk to confirm that Update wrote
        ' FavSymbol there.
        Dim saved = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)
        Assert.Equal("✓", saved.AppSettings.Settings("FavSymbol").Value)
        ' The old symbol is written back, so other tests read the original setting.
        saved.AppSettings.Settings("FavSymbol").Value = symbol
        saved.Save(ConfigurationSaveMode.Modified)
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub SettingsWithANewFolderRebuildTheIndexAndEndTheProgram()
        Dim folder = NotesFolder("a.txt", "alpha")
        Dim f = StartNotes(folder)
        OpenNote(f, "a.txt")
        f.box.AppendText(" edited")
        Dim config = PerpetualNote.My.MyProject.Forms.frmConfig
        config.Show()
        ' With NewFolderPathChosen set, Update takes the new-folder route, and its last dialog
        ' asks for a restart.
        f.NewFolderPathChosen = True
        Assert.Contains("Please restart application.", AnswerDialogs(Sub() config.btnUpdate.PerformClick()).Last())
        ' The main form closes on its own.
        WaitUntilClosed(f)
        Assert.True(f.IsDisposed)
        ' The unsaved " edited" reaches a.txt, so the open note is saved before the close.
        Assert.EndsWith(" edited", IO.File.ReadAllText(IO.Path.Combine(folder, "a.txt")))
    End Sub

    <Fact>
    Public Sub ReplaceChangesTheNote()
        Dim folder = NotesFolder("fox.rtf", RtfNote("red fox, red hen"), "b.txt", "b")
        Dim f = StartNotes(folder)
        OpenNote(f, "fox.rtf")
        Dim r = PerpetualNote.My.MyProject.Forms.frmReplace
        r.Show()
        r.txtFind.Text = "red"
        r.txtReplace.Text = "blue"
        ' Replace changes both "red"s.
        r.btnReplace.PerformClick()
        Assert.Equal("blue fox, blue hen", f.rtb.Text.TrimEnd())
        ' Only the text is matched, never the RTF markup ("\f0", "\fonttbl").
        r = PerpetualNote.My.MyProject.Forms.frmReplace
        r.Show()
        r.txtFind.Text = "f"
        r.txtReplace.Text = "ph"
        r.btnReplace.PerformClick()
        ' Only the one "f" in the visible text changes.
        Assert.Equal("blue phox, blue hen", f.rtb.Text.TrimEnd())
        ' Opening another note writes the replaced text to fox.rtf on disk.
        OpenNote(f, "b.txt")
        Assert.Contains("blue phox, blue hen", IO.File.ReadAllText(IO.Path.Combine(folder, "fox.rtf")))
        CloseNotes(f)
    End Sub

    <Fact>
    Public Sub TimerCountsAndItsAlarmFires()
        Dim t = PerpetualNote.My.MyProject.Forms.frmTimer
        t.Show()
        ' The test drives the ticks itself.
        t.Timer1.Enabled = False
        ' The alarm is set one second past midnight of the picker's date, which is 00:00:01 on the
        ' count.
        t.dtp.Value = t.dtp.Value.Date.AddSeconds(1)
        t.txtReminder.Text = "tea is ready"
        ' After 1.1 s a single tick shows 00:00:01 and raises exactly one reminder dialog.
        t.btnStart.PerformClick()
        Threading.Thread.Sleep(1100)
        Dim seen = AnswerDialogs(Sub() Invoke(t, "Timer1_Tick", t.Timer1, EventArgs.Empty))
        Assert.Equal("00:00:01", t.lblTime.Text)
        Assert.Contains("tea is ready", seen.Single())
        t.btnStop.PerformClick()
        ' Stop and then Reset bring the count back, and the next tick shows zero.
        t.btnReset.PerformClick()
        Invoke(t, "Timer1_Tick", t.Timer1, EventArgs.Empty)
        Assert.Equal("00:00:00", t.lblTime.Text)
        ' A late tick that passes the alarm second still fires it, once.
        t.btnStart.PerformClick()
        ' After 2.1 s the first tick is already past the alarm second and still fires it.
        Threading.Thread.Sleep(2100)
        Assert.Contains("tea is ready", AnswerDialogs(Sub() Invoke(t, "Timer1_Tick", t.Timer1, EventArgs.Empty)).Single())
        ' The following tick raises no dialog, so the alarm fires once.
        Assert.Empty(AnswerDialogs(Sub() Invoke(t, "Timer1_Tick", t.Timer1, EventArgs.Empty)))
        t.btnReset.PerformClick()
        t.Close()
    End Sub
End Class
