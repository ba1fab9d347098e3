' Runs a one-window drawing pad. A picture box holds the finished image, and Paint draws the
' stroke or shape in progress over it. On mouse release, that overlay is baked in by rendering the
' box into a new bitmap. The mouse handlers and Paint share the pen, the path, the press and
' release coordinates and a set of mode flags that the toolbar handlers switch, and Paint's
' If/ElseIf order decides which flag wins when several are set. Each bake pushes the previous
' image onto a stack that Undo pops, while the file, clipboard and command-line handlers load or
' export what the box shows.
Imports System
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Drawing2D

Public Class frmDoodl
    ''' <summary>
    ''' Shown only as the title of the About box.
    ''' </summary>
    Dim ProgramVersion As String = "1.4"

    ''' <summary>
    ''' Holds the freehand stroke in progress: MouseDown starts a figure, MouseMove extends it,
    ''' Paint draws it and MouseUp resets it once it is baked into the image.
    ''' </summary>
    Dim mousePath As New GraphicsPath()
    Dim myAlpha As Integer = 180
    ''' <summary>
    ''' New Color gives the empty color until Load sets black; whenever alpha, color or width
    ''' changes, the handlers rebuild CurrentPen from all three.
    ''' </summary>
    Dim myUserColor As New Color
    Dim myPenWidth As Single = 5
    ''' <summary>
    ''' Built here from the empty color, then rebuilt in Load and by each tool, color, alpha and
    ''' width handler; the eraser swaps in an opaque white pen of the same width.
    ''' </summary>
    Dim CurrentPen As Pen = New Pen(System.Drawing.Color.FromArgb(myAlpha, myUserColor), myPenWidth)

    ''' <summary>
    ''' Press and release points of the shape tools; Paint draws from the down point to the up
    ''' point, and text is drawn at the up point.
    ''' </summary>
    Dim xUp, yUp, xDown, yDown As Integer
    ''' <summary>
    ''' Mode flags; more than one may be True at once, and Paint tests them in the order doodle,
    ''' line, rectangle, ellipse, text, so the first True one is the tool that is drawn.
    ''' </summary>
    Dim bDrawDoodle As Boolean = True
    Dim bDrawLine As Boolean = False
    Dim bDrawRectangle As Boolean = False
    Dim bDrawEllipse As Boolean = False
    Dim bDrawText As Boolean = False

    Dim TextToAdd As String = "Sample Studio"

    Dim DoodleMessage As String = "Doodle - Press and hold primary mouse button to draw."

    ''' <summary>
    ''' Holds earlier images with the newest on top; each MouseUp pushes exactly one, and only Undo
    ''' removes entries.
    ''' </summary>
    Dim ReadOnly UndoStack As New Stack(Of Bitmap)()
    ''' <summary>
    ''' True only while MouseUp captures the click that places the text.
    ''' </summary>
    Dim bPlaceText As Boolean = False

    '****************************************************************************************************
    Private Sub FileOpen(Optional ByVal f As String = Nothing)

        Try
            ' And evaluates both sides, and File.Exists gives False for Nothing, so a missing
            ' argument falls through to the open dialog instead of throwing.
            If Not IsNothing(f) And File.Exists(f) Then
                ' Read through memory, so the file stays free to be saved over.
                pix.Image = Image.FromStream(New MemoryStream(File.ReadAllBytes(f)))
                Return
            End If

            ' Any result other than Cancel loads the chosen file, and only this path writes the
            ' file name to the status label.
            If OpenFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.Cancel Then
                pix.Image = Image.FromStream(New MemoryStream(File.ReadAllBytes(OpenFileDialog1.FileName)))
                ToolStripStatusLabel1.Text = OpenFileDialog1.FileName
            End If

        Catch ex As Exception
            ' Unreadable or non-image files end here with the exception message, and the current
            ' picture is left as it was.
            MessageBox.Show(ex.Message, "Open image error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    '****************************************************************************************************
    Private Sub FileSaveAs()

        Try

            ' Only PNG is offered, and the bitmap is saved as PNG whatever extension is typed.
            SaveFileDialog1.Filter = "PNG image|*.png"
            If SaveFileDialog1.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
                ' DrawToBitmap renders the box and raises Paint, so the saved file includes
                ' whatever the current tool overlays, not only pix.Image.
                Dim bmpImage As New Bitmap(pix.Width, pix.Height)
                pix.DrawToBitmap(bmpImage, New Rectangle(0, 0, Me.Width, Me.Height))
                bmpImage.Save(SaveFileDialog1.FileName, Imaging.ImageFormat.Png)
                ToolStripStatusLabel1.Text = SaveFileDialog1.FileName
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Save image error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    '****************************************************************************************************
    Private Sub CopyImage()

        Try

            ' Rendered the same way as for saving, sized to the box, then put on the clipboard as
            ' an image.
            Dim bmpImage As New Bitmap(pix.Width, pix.Height)
            pix.DrawToBitmap(bmpImage, New Rectangle(0, 0, pix.Width, pix.Height))
            Windows.Forms.Clipboard.SetImage(bmpImage)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "CopyImage error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    '****************************************************************************************************
    Private Sub PasteImage()

        Try

            ' Clipboard.GetImage gives Nothing when the clipboard holds no image, which empties
            ' the canvas; a paste pushes nothing onto UndoStack, so Undo replaces the pasted
            ' picture with the last snapshot taken before it.
            pix.Image = System.Windows.Forms.Clipboard.GetImage

        Catch ex As Exception
            MessageBox.Show(ex.Message, "PasteImage error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    '****************************************************************************************************
    Private Sub AlphaAdjust()

        Try

            ' 200 is only the prefilled text; Cancel returns an empty string, which fails
            ' IsNumeric and leaves the alpha unchanged.
            Dim userAlpha As String = InputBox("Please enter a value between 1 and 255", _
            "Alpha or Opacity", 200)

            If Not IsNumeric(userAlpha) Then
                MessageBox.Show("Must be a numeric value!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If
            ' Out-of-range numbers are not rejected but set full opacity, so 300 and 0 both give
            ' 255. CInt rounds fractions, so 7.5 becomes 8, and numbers too large for an Integer
            ' throw and reach the Catch.
            If CInt(userAlpha) < 1 Or CInt(userAlpha) > 255 Then
                myAlpha = 255
            Else
                myAlpha = CInt(userAlpha)
            End If
            ' Keeps the toolbar gauge in step with the value before the pen is rebuilt.
            ToolStripPgbAlpha.Value = myAlpha
            CurrentPen = New Pen(System.Drawing.Color.FromArgb(myAlpha, myUserColor), myPenWidth)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "AlphaAdjust error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    '****************************************************************************************************
    Private Sub PenWidthAdjust()

        Try

            ' As with alpha, Cancel yields an empty string and the width stays as it was.
            Dim userPenWidth As String = InputBox("Please enter a value between 1 and 20", "Pen width", 5)

            If Not IsNumeric(userPenWidth) Then
                MessageBox.Show("Must be a numeric value!", "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If
            ' Out-of-range widths fall back to 5: entering 25 or 0 gives a 5-pixel pen, while 12
            ' gives 12.
            If CInt(userPenWidth) < 1 Or CInt(userPenWidth) > 20 Then
                myPenWidth = 5
            Else
                myPenWidth = CInt(userPenWidth)
            End If
            ToolStripPgbWidth.Value = myPenWidth
            CurrentPen = New Pen(System.Drawing.Color.FromArgb(myAlpha, myUserColor), myPenWidth)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "PenWidthAdjust error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    '****************************************************************************************************
    Private Sub PenColorChoose()

        Try

            ' On Cancel the color stays as it was, yet the swatch and pen are still refreshed
            ' below; this also turns an eraser pen back into the user color at the current alpha.
            If ColorDialog1.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
                myUserColor = ColorDialog1.Color
            End If
            ToolStripPenColor.BackColor = myUserColor
            CurrentPen = New Pen(System.Drawing.Color.FromArgb(myAlpha, myUserColor), myPenWidth)

        Catch ex As Exception
            MessageBox.Show(ex.Message, "PenColorChoose error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    '****************************************************************************************************
    Private Sub frmDoodl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            ToolStripStatusLabel1.Text = DoodleMessage
            ' The PN button stays hidden unless the #PN# argument is passed.
            ToolStripPN.Visible = False

            ' Black is set before the gauges and swatch are synced, so the first pen is black at
            ' alpha 180 and width 5.
            myUserColor = Color.Black
            ToolStripPgbWidth.Value = myPenWidth
            ToolStripPgbAlpha.Value = myAlpha
            ToolStripPenColor.BackColor = myUserColor
            CurrentPen = New Pen(System.Drawing.Color.FromArgb(myAlpha, myUserColor), myPenWidth)

            'Command line arguments
            '(1) none
            '(2) filename or #PN#

            Dim myFileName As String = Nothing
            ' GetCommandLineArgs puts the executable path first, so a length of 1 means no
            ' arguments and 2 means one; any other count is ignored.
            Dim args As String() = System.Environment.GetCommandLineArgs()
            Select Case args.Length
                Case 1
                    'Do nothing
                Case 2
                    If args(1) = "#PN#" Then
                        ToolStripPN.Visible = True
                    Else
                        ' A path that does not exist leaves myFileName as Nothing, so FileOpen
                        ' shows the open dialog instead; an existing file is loaded without
                        ' touching the status label.
                        If File.Exists(args(1)) Then
                            myFileName = args(1)
                        End If
                        FileOpen(myFileName)
                    End If
            End Select


        Catch ex As Exception
            MessageBox.Show(ex.Message, "frmDoodl_Load error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    '****************************************************************************************************
    Private Sub pix_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pix.MouseDown

        Try

            ' Only the left button starts a stroke or records a press point.
            If e.Button = Windows.Forms.MouseButtons.Left Then
                If bDrawDoodle Then
                    ' Each press begins a new figure in the same path, so a new stroke is not
                    ' joined to the last point of the previous one.
                    mousePath.StartFigure()
                Else
                    ' Shapes and text record only the press point here; the release point comes
                    ' from MouseUp.
                    xDown = e.X
                    yDown = e.Y
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "MouseDown error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    '****************************************************************************************************
    Private Sub pix_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pix.MouseMove

        Try

            If e.Button = Windows.Forms.MouseButtons.Left Then
                If bDrawDoodle Then
                    ' Adds a zero-length line at the cursor; within an open figure each added line
                    ' is connected to the end of the previous one, so moves at (10,10) then
                    ' (14,12) become a joined segment.
                    mousePath.AddLine(e.X, e.Y, e.X, e.Y)
                End If
                ' Repaints on every drag move so Paint shows the stroke as it grows; for shapes,
                ' xUp and yUp still hold the previous release point until MouseUp sets them.
                pix.Invalidate()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "MouseMove error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    '****************************************************************************************************
    Private Sub pix_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pix.MouseUp

        Try

            ' No button is tested here, so releasing any button bakes the picture and pushes a
            ' snapshot.
            If bDrawDoodle Then
                Dim bmp As New Bitmap(pix.Width, pix.Height)
                ' DrawToBitmap raises Paint, so the capture includes the current stroke drawn over
                ' the image; this is how the stroke becomes part of the picture.
                pix.DrawToBitmap(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height))
                ' The stack gets the picture as it was before this stroke (Nothing for the blank
                ' canvas), which Undo brings back.
                UndoStack.Push(DirectCast(pix.Image, Bitmap))
                pix.Image = bmp
                ' Clearing the path after baking keeps Paint from redrawing old strokes with a
                ' later pen color or width.
                mousePath.Reset()
            Else
                ' Set before the capture so Paint draws to the release point: a press at (10,20)
                ' and a release at (110,70) give a 100 by 50 rectangle at (10,20).
                xUp = e.X
                yUp = e.Y
                ' Text is placed only when Paint's order reaches it, that is when no other tool is chosen.
                bPlaceText = bDrawText And Not (bDrawLine Or bDrawRectangle Or bDrawEllipse)

                Dim bmp As New Bitmap(pix.Width, pix.Height)
                ' Baked the same way as a stroke; the shape also stays as a Paint overlay on later
                ' repaints, matching the copy already in the image.
                pix.DrawToBitmap(bmp, New Rectangle(0, 0, bmp.Width, bmp.Height))
                UndoStack.Push(DirectCast(pix.Image, Bitmap))
                pix.Image = bmp

                If bPlaceText Then
                    ' Text mode is one-shot: once the text is placed it switches back to Doodle.
                    bPlaceText = False
                    bDrawText = False
                    bDrawDoodle = True
                    ToolStripStatusLabel1.Text = DoodleMessage
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "MouseUp error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    '****************************************************************************************************
    Private Sub pix_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pix.Paint

        Try

            If bDrawDoodle Then
                ' The path is drawn afresh on each repaint; after MouseUp resets it, it draws
                ' nothing.
                e.Graphics.DrawPath(CurrentPen, mousePath)
            ElseIf bDrawLine Then
                e.Graphics.DrawLine(CurrentPen, xDown, yDown, xUp, yUp)
            ElseIf bDrawRectangle Then
                ' Width and height are release minus press, so the figures expect a drag toward
                ' the bottom right, as the status text asks.
                e.Graphics.DrawRectangle(CurrentPen, xDown, yDown, xUp - xDown, yUp - yDown)
            ElseIf bDrawEllipse Then
                e.Graphics.DrawEllipse(CurrentPen, xDown, yDown, xUp - xDown, yUp - yDown)
            ElseIf bDrawText And bPlaceText Then
                ' Font and brush are created for each paint and disposed after it; the brush takes
                ' myUserColor without myAlpha, so text ignores the opacity setting.
                Dim drawFont As New Font("Courier New", 12)
                Dim drawBrush As New SolidBrush(myUserColor)
                ' Text is placed at the mouse-up point, in the capture MouseUp takes of the click.
                e.Graphics.DrawString(TextToAdd, drawFont, drawBrush, xUp, yUp)
                drawFont.Dispose()
                drawBrush.Dispose()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Paint error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    '****************************************************************************************************
    Private Sub ToolStripOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripOpen.Click

        FileOpen()

    End Sub
    '****************************************************************************************************
    Private Sub ToolStripSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripSaveAs.Click

        FileSaveAs()

    End Sub
    '****************************************************************************************************
    Private Sub ToolStripCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripCopy.Click

        CopyImage()

    End Sub
    '****************************************************************************************************
    Private Sub ToolStripPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripPaste.Click

        PasteImage()

    End Sub
    '****************************************************************************************************
    Private Sub ToolStripAlpha_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripAlpha.Click

        AlphaAdjust()

    End Sub
    '****************************************************************************************************
    Private Sub ToolStripButtonQuit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonQuit.Click

        Application.Exit()

    End Sub
    '****************************************************************************************************
    Private Sub ToolStripPenWidth_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripPenWidth.Click

        PenWidthAdjust()

    End Sub
    '****************************************************************************************************
    Private Sub ToolStripPenColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripPenColor.Click

        PenColorChoose()

    End Sub
    '****************************************************************************************************
    Private Sub ToolStripColorBlue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripColorBlue.Click

        ' Each preset color updates the color, the swatch and the pen together, keeping the
        ' current alpha and width.
        myUserColor = Color.Blue
        ToolStripPenColor.BackColor = Color.Blue
        CurrentPen = New Pen(System.Drawing.Color.FromArgb(myAlpha, myUserColor), myPenWidth)

    End Sub
    '****************************************************************************************************
    Private Sub ToolStripColorBlack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripColorBlack.Click

        myUserColor = Color.Black
        ToolStripPenColor.BackColor = Color.Black
        CurrentPen = New Pen(System.Drawing.Color.FromArgb(myAlpha, myUserColor), myPenWidth)

    End Sub
    '****************************************************************************************************
    Private Sub ToolStripColorGreen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripColorGreen.Click

        myUserColor = Color.Green
        ToolStripPenColor.BackColor = Color.Green
        CurrentPen = New Pen(System.Drawing.Color.FromArgb(myAlpha, myUserColor), myPenWidth)

    End Sub
    '****************************************************************************************************
    Private Sub ToolStripColorRed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripColorRed.Click

        myUserColor = Color.Red
        ToolStripPenColor.BackColor = Color.Red
        CurrentPen = New Pen(System.Drawing.Color.FromArgb(myAlpha, myUserColor), myPenWidth)

    End Sub
    '****************************************************************************************************
    Private Sub ToolStripColorOrange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripColorOrange.Click

        myUserColor = Color.DarkOrange
        ToolStripPenColor.BackColor = Color.DarkOrange
        CurrentPen = New Pen(System.Drawing.Color.FromArgb(myAlpha, myUserColor), myPenWidth)

    End Sub
    '****************************************************************************************************
    Private Sub ToolStripAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripAbout.Click

        Dim userAbout As String = "Doodling app - just draw" & vbNewLine & vbNewLine & _
        "This is companion app for Perpetual Notes" & vbNewLine & vbNewLine & _
        "www.sample-studio.example"

        MessageBox.Show(userAbout, "Version " & ProgramVersion, MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub
    '****************************************************************************************************
    Private Sub ToolStripEraser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripEraser.Click

        ' Erasing is doodling with a white pen; bDrawText is left as it was, which does not matter
        ' because Paint tests bDrawDoodle first.
        bDrawDoodle = True
        bDrawLine = False
        bDrawRectangle = False
        bDrawEllipse = False
        ' Alpha 255, whatever myAlpha is, so erased areas are fully covered; any later color,
        ' width or tool choice replaces this pen.
        CurrentPen = New Pen(System.Drawing.Color.FromArgb(255, Color.White), myPenWidth)
        ToolStripStatusLabel1.Text = "Eraser - Press and hold primary mouse button to erase."

    End Sub
    '****************************************************************************************************
    Private Sub DrawLine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DrawLine.Click

        ' bDrawEllipse and bDrawText are left as they were; Paint tests bDrawLine before them, so
        ' the line still wins, and MouseUp then keeps bPlaceText False.
        bDrawDoodle = False
        bDrawLine = True
        bDrawRectangle = False
        ToolStripStatusLabel1.Text = "Line - Press and hold primary mouse button to draw."
        CurrentPen = New Pen(System.Drawing.Color.FromArgb(myAlpha, myUserColor), myPenWidth)

    End Sub
    '****************************************************************************************************
    Private Sub pix_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pix.Click

    End Sub
    '****************************************************************************************************
    Private Sub ToolStripNewClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripNewClear.Click

        ' Nothing is pushed onto UndoStack, so Undo after a clear brings back the snapshot taken
        ' before the last stroke rather than the cleared picture.
        pix.Image = Nothing

    End Sub
    '****************************************************************************************************
    Private Sub ToolStripColorYellow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripColorYellow.Click

        myUserColor = Color.Yellow
        ToolStripPenColor.BackColor = Color.Yellow
        CurrentPen = New Pen(System.Drawing.Color.FromArgb(myAlpha, myUserColor), myPenWidth)

    End Sub
    '****************************************************************************************************
    Private Sub ToolStripUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripUndo.Click

        ' The guard keeps Pop from throwing on an empty stack. Each snapshot is the picture before
        ' a stroke or shape; it is shown once and is not pushed back.
        If UndoStack.Count > 0 Then
            pix.Image = UndoStack.Pop()
            ' Repaints so the restored image shows; Paint still overlays the current tool's shape
            ' from the stored coordinates.
            pix.Invalidate()
        End If

    End Sub
    '****************************************************************************************************
    Private Sub DrawDoodle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DrawDoodle.Click

        ' Returns to freehand with the user pen; bDrawText may stay set, but bDrawDoodle outranks
        ' it in Paint.
        bDrawDoodle = True
        bDrawLine = False
        bDrawRectangle = False
        bDrawEllipse = False
        ToolStripStatusLabel1.Text = DoodleMessage
        CurrentPen = New Pen(System.Drawing.Color.FromArgb(myAlpha, myUserColor), myPenWidth)

    End Sub
    '****************************************************************************************************
    Private Sub DrawRectangle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DrawRectangle.Click

        ' Same pattern as the other tool buttons; bDrawText is left as it was, which keeps
        ' bPlaceText False in MouseUp while a shape tool is active.
        bDrawDoodle = False
        bDrawLine = False
        bDrawRectangle = True
        bDrawEllipse = False
        ToolStripStatusLabel1.Text = "Rectangle - Press and hold primary mouse button and move from top left to bottom right."
        CurrentPen = New Pen(System.Drawing.Color.FromArgb(myAlpha, myUserColor), myPenWidth)

    End Sub
    '****************************************************************************************************
    Private Sub DrawEllipse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DrawEllipse.Click

        bDrawDoodle = False
        bDrawLine = False
        bDrawRectangle = False
        bDrawEllipse = True
        ToolStripStatusLabel1.Text = "Ellipse - Press and hold primary mouse button and move from top left to bottom right."
        CurrentPen = New Pen(System.Drawing.Color.FromArgb(myAlpha, myUserColor), myPenWidth)

    End Sub
    '******************************************************************************************************************************
    Private Sub ToolStripAddText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripAddText.Click

        ' Every other tool is cleared before the prompt, so these flags stay set even when the
        ' prompt is cancelled.
        bDrawDoodle = False
        bDrawLine = False
        bDrawRectangle = False
        bDrawEllipse = False
        bDrawText = True
        TextToAdd = InputBox("Enter text to add:", "Text", "Sample Studio Doodl")
        ' Cancel or an empty entry gives a zero-length string and skips only the status message;
        ' text mode is already on, so the next release draws nothing and still switches back to
        ' Doodle.
        If TextToAdd.Length < 1 Then
            Return
        End If
        ToolStripStatusLabel1.Text = "Add Text - click where you want to text to be placed at."

    End Sub
    '******************************************************************************************************************************
    Private Sub ToolStripPN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripPN.Click

        ' Leaves the drawing on the clipboard as the app exits.
        CopyImage()
        Application.Exit()

    End Sub
End Class
