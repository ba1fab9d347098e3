Imports Xunit
Imports Doodl

''' <summary>
''' Drives the doodle form in-process: its private mouse handlers are called by reflection, toolbar
''' buttons are clicked, and the picture box's bitmap is read back. For the start-argument theory,
''' it instead launches Doodl.exe under mono and inspects the window with xdotool. NewDoodl hands
''' each test the My.Forms default instance, which is rebuilt after a previous test has closed and
''' disposed it. Drag and Inked are the shared draw-and-sample steps, and AnswerDialogs answers any
''' modal dialog a button opens. Every in-process test ends with Close so the next NewDoodl starts
''' from a blank form.
''' </summary>
Public Class DoodlTests
    ''' <summary>
    ''' The built program sits next to the test assembly; only the process-level theory uses this
    ''' path.
    ''' </summary>
    Private Shared ReadOnly Exe As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Doodl.exe")

    ''' <summary>
    ''' DoEvents lets the newly shown form handle its load and first paint before any handler is
    ''' invoked on it.
    ''' </summary>
    Private Function NewDoodl() As frmDoodl
        Dim f = Doodl.My.MyProject.Forms.frmDoodl
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' Replays a stroke through the form's own handlers: press, a move to the midpoint, a move to
    ''' the end, then release. For example, (20,20)-(120,20) passes through (70,20), the point the
    ''' tests sample. It returns whatever image the picture box holds afterwards.
    ''' </summary>
    Private Function Drag(f As frmDoodl, x1 As Integer, y1 As Integer, x2 As Integer, y2 As Integer) As Bitmap
        Invoke(f, "pix_MouseDown", f.pix, Mouse(x1, y1))
        Invoke(f, "pix_MouseMove", f.pix, Mouse((x1 + x2) \ 2, (y1 + y2) \ 2))
        Invoke(f, "pix_MouseMove", f.pix, Mouse(x2, y2))
        Invoke(f, "pix_MouseUp", f.pix, Mouse(x2, y2))
        Return DirectCast(f.pix.Image, Bitmap)
    End Function

    ''' <summary>
    ''' Any channel below 200 counts as ink, so white and near-white read as blank. Pure red
    ''' (255,0,0) counts because its G is 0, and so do the blue strokes.
    ''' </summary>
    Private Shared Function Inked(bmp As Bitmap, x As Integer, y As Integer) As Boolean
        Dim c = bmp.GetPixel(x, y)
        Return c.R < 200 OrElse c.G < 200 OrElse c.B < 200
    End Function

    <Fact>
    Public Sub DoodleThenUndoBackToBlank()
        ' Two separate strokes at y=20 and y=60. One Undo must remove only the latest stroke, and
        ' a second Undo must leave the picture box with no image at all rather than a blank
        ' bitmap.
        Dim f = NewDoodl()
        Assert.True(Inked(Drag(f, 20, 20, 120, 20), 70, 20))
        Drag(f, 20, 60, 120, 60)
        f.ToolStripUndo.PerformClick()
        Dim bmp = DirectCast(f.pix.Image, Bitmap)
        Assert.True(Inked(bmp, 70, 20))
        Assert.False(Inked(bmp, 70, 60))
        f.ToolStripUndo.PerformClick()
        Assert.Null(f.pix.Image)
        f.Close()
    End Sub

    <Fact>
    Public Sub ShapesAreDrawnWhereDragged()
        Dim f = NewDoodl()
        ' Each shape is sampled on its outline and inside it. The line is checked at its midpoint
        ' (60,100). For the rectangle, the top edge (250,50) and right edge (300,100) must be
        ' inked while the centre (250,100) stays blank, showing outlines are unfilled.
        f.DrawLine.PerformClick()
        Dim bmp = Drag(f, 10, 100, 110, 100)
        Assert.True(Inked(bmp, 60, 100))
        f.DrawRectangle.PerformClick()
        bmp = Drag(f, 200, 50, 300, 150)
        Assert.True(Inked(bmp, 250, 50) AndAlso Inked(bmp, 300, 100))
        Assert.False(Inked(bmp, 250, 100))
        f.DrawEllipse.PerformClick()
        ' (400,50) and (350,100) lie on the ellipse inscribed in 350..450 x 50..150. (352,52) is
        ' inside that bounding box but outside the curve, so it must stay blank.
        bmp = Drag(f, 350, 50, 450, 150)
        Assert.True(Inked(bmp, 400, 50) AndAlso Inked(bmp, 350, 100))
        Assert.False(Inked(bmp, 352, 52))
        f.Close()
    End Sub

    <Fact>
    Public Sub TextIsPlacedWhereClickedAndKept()
        Dim f = NewDoodl()
        ' The text dialog is answered with "WWWW". Refresh and DoEvents let the form repaint after
        ' the dialog closes, before the click is sent.
        AnswerDialogs(Sub() f.ToolStripAddText.PerformClick(), "WWWW")
        f.pix.Refresh()
        Application.DoEvents()
        ' A zero-length drag acts as a click at (200,200). Some pixel in x 200..239 on row 208
        ' must be inked, so the text is drawn to the right of and just below the click point.
        Dim bmp = Drag(f, 200, 200, 200, 200)
        Assert.True(Enumerable.Range(200, 40).Any(Function(x) Inked(bmp, x, 208)))
        ' After placing the text, the status line is back to the freehand prompt. The later stroke
        ' at y=300 must leave the text where it was.
        Assert.Equal("Doodle - Press and hold primary mouse button to draw.", f.ToolStripStatusLabel1.Text)
        bmp = Drag(f, 10, 300, 60, 300)
        Assert.True(Enumerable.Range(200, 40).Any(Function(x) Inked(bmp, x, 208)))
        f.Close()
    End Sub

    <Fact>
    Public Sub EmptyTextEntryKeepsTheNextToolChosen()
        Dim f = NewDoodl()
        ' An empty answer at the text prompt must not cancel the next choice. Both rectangle drags
        ' must draw, and the status line must still name the rectangle tool.
        AnswerDialogs(Sub() f.ToolStripAddText.PerformClick(), "")
        f.DrawRectangle.PerformClick()
        Drag(f, 20, 20, 120, 120)
        Dim bmp = Drag(f, 200, 20, 300, 120)
        Assert.True(Inked(bmp, 70, 20) AndAlso Inked(bmp, 250, 20))
        Assert.StartsWith("Rectangle", f.ToolStripStatusLabel1.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub EraserAndQuickColours()
        Dim f = NewDoodl()
        f.ToolStripColorRed.PerformClick()
        ' Colours are checked by channel margins rather than exact values: red needs R more than
        ' 50 above both G and B, and blue needs B more than 50 above R. The blue stroke uses its
        ' own row (y=40) so the red one stays untouched.
        Dim c = Drag(f, 20, 20, 120, 20).GetPixel(70, 20)
        Assert.True(c.R > c.G + 50 AndAlso c.R > c.B + 50)
        f.ToolStripColorBlue.PerformClick()
        c = Drag(f, 20, 40, 120, 40).GetPixel(70, 40)
        Assert.True(c.B > c.R + 50)
        f.ToolStripEraser.PerformClick()
        ' Erasing along the red stroke at y=20 must leave its sampled pixel blank again.
        Assert.False(Inked(Drag(f, 20, 20, 120, 20), 70, 20))
        ' The colour dialog's OK applies its colour (black by default).
        AnswerDialogs(Sub() f.ToolStripPenColor.PerformClick())
        Assert.Equal(Color.Black.ToArgb(), f.ToolStripPenColor.BackColor.ToArgb())
        f.Close()
    End Sub

    <Fact>
    Public Sub AlphaAndWidthEntries()
        Dim f = NewDoodl()
        ' The alpha prompt rejects "abc" with a message. Its entry of 300 is expected to leave the
        ' bar at 255, and 100 is taken as given.
        Dim seen = AnswerDialogs(Sub() f.ToolStripAlpha.PerformClick(), "abc")
        Assert.Contains(seen, Function(s) s.Contains("Must be a numeric value!"))
        AnswerDialogs(Sub() f.ToolStripAlpha.PerformClick(), "300")
        Assert.Equal(255, f.ToolStripPgbAlpha.Value)
        AnswerDialogs(Sub() f.ToolStripAlpha.PerformClick(), "100")
        Assert.Equal(100, f.ToolStripPgbAlpha.Value)
        ' For the width prompt, an entry of 25 is expected to leave the bar at 5, while 12 is
        ' taken as given.
        AnswerDialogs(Sub() f.ToolStripPenWidth.PerformClick(), "25")
        Assert.Equal(5, f.ToolStripPgbWidth.Value)
        AnswerDialogs(Sub() f.ToolStripPenWidth.PerformClick(), "12")
        Assert.Equal(12, f.ToolStripPgbWidth.Value)
        Dim bmp = Drag(f, 20, 100, 120, 100)
        ' With width 12, a pixel 5 below the stroke's centre line is still inked. The centre pixel
        ' must read fully opaque even though alpha was set to 100.
        Assert.True(Inked(bmp, 70, 105) AndAlso bmp.GetPixel(70, 100).A = 255)
        f.Close()
    End Sub

    <Fact>
    Public Sub SaveOpenAndClear()
        Dim f = NewDoodl()
        Drag(f, 20, 20, 120, 20)
        Dim png = IO.Path.Combine(TempFolder(), "saved.png")
        ' The file dialog's name box is given the full target path. Reading that file back proves
        ' the stroke was saved, and New/Clear must leave no image before Open restores it.
        AnswerDialogs(Sub() f.ToolStripSaveAs.PerformClick(), png)
        Assert.True(Inked(New Bitmap(png), 70, 20))
        f.ToolStripNewClear.PerformClick()
        Assert.Null(f.pix.Image)
        AnswerDialogs(Sub() f.ToolStripOpen.PerformClick(), png)
        Assert.True(Inked(DirectCast(f.pix.Image, Bitmap), 70, 20))
        Dim about = AnswerDialogs(Sub() f.ToolStripAbout.PerformClick())
        Assert.StartsWith("Version 1.4", about.Single())
        f.Close()
    End Sub

    <Fact>
    Public Sub CopyPutsThePictureOnTheClipboard()
        Dim f = NewDoodl()
        Drag(f, 20, 20, 120, 20)
        ' Only the presence of an image on the clipboard is checked.
        f.ToolStripCopy.PerformClick()
        ' Mono reports the image but hands none back, so Paste cannot be checked here.
        Assert.True(Clipboard.ContainsImage())
        f.Close()
    End Sub

    <Theory>
    <InlineData("image")>
    <InlineData("missing")>
    <InlineData("#PN#")>
    <InlineData("")>
    Public Sub EachStartArgumentShowsItsResult(arg As String)
        Application.DoEvents()
        Dim png = IO.Path.Combine(TempFolder(), "start.png")
        ' Only the "image" case writes a red 100x100 picture. The "missing" case passes the same
        ' path in a fresh temp folder, so that file does not exist there.
        If arg = "image" Then
            Using b As New Bitmap(100, 100)
                Graphics.FromImage(b).Clear(Color.Red)
                b.Save(png)
            End Using
        End If
        ' The image path is quoted as part of the command, while "#PN#" or an empty argument is
        ' passed as it stands.
        Dim args = If(arg = "#PN#" OrElse arg = "", arg, png)
        Using p = Process.Start(New ProcessStartInfo("mono", """" & Exe & """ " & args) With {.UseShellExecute = False})
            Try
                If arg = "missing" Then
                    ' A missing file is expected to bring up a window titled Open; --sync waits
                    ' for it, bounded by XSearch's timeout.
                    Assert.NotEmpty(XSearch("--sync --name ^Open$"))
                    Return
                End If
                ' With --shell, getwindowgeometry prints lines such as X=.. and Y=.. after the
                ' window line. Substring(2) strips the "X=" and "Y=" prefixes to leave the
                ' window's screen position.
                Dim shell = XSearch("--sync --onlyvisible --name ^Doodl$ getwindowgeometry --shell").Split(ChrW(10))
                Dim x = CInt(shell(1).Substring(2)), y = CInt(shell(2).Substring(2))
                ' The pause gives the started program time to paint before the screen is sampled.
                Threading.Thread.Sleep(1500)
                If arg = "image" Then
                    Using screen As New Bitmap(1, 1)
                        ' One screen pixel at offset (50,60) inside the window must be red,
                        ' meaning the started program shows the given image.
                        Graphics.FromImage(screen).CopyFromScreen(x + 50, y + 60, 0, 0, New Size(1, 1))
                        Assert.Equal(Color.Red.ToArgb(), screen.GetPixel(0, 0).ToArgb())
                    End Using
                Else
                    ' The first toolbar button: with #PN# it copies the picture and exits, else it is New/Clear.
                    XSearch("--name ^Doodl$ mousemove --window %1 12 12 click 1")
                    ' WaitForExit returns True only if the process ended within 4 seconds, so this
                    ' asserts that exactly the "#PN#" run exits after the click.
                    Assert.Equal(arg = "#PN#", p.WaitForExit(4000))
                End If
            Finally
                ' Kills a program still running, so no window is left behind for the next case's
                ' xdotool search.
                If Not p.HasExited Then p.Kill()
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Runs xdotool's search (and what follows it) on the tests' display; gives what it prints.
    ''' </summary>
    Private Shared Function XSearch(args As String) As String
        ' timeout 15 ends xdotool if --sync never finds a matching window, so a test fails instead
        ' of hanging. ReadToEnd returns only once xdotool closes its output.
        Using p = Process.Start(New ProcessStartInfo("timeout", "15 xdotool search " & args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Return p.StandardOutput.ReadToEnd()
        End Using
    End Function
End Class
