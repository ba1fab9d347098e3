' Lets the user draw shapes on a zoomable, pannable drawing surface and keeps them in one ordered
' list of shape objects, which painting, hit testing, saving, the clipboard and SVG export all
' walk in the same order. The mouse handlers build a shape in progress in form fields (a press
' point, the current sketch or polygon) and add it to the list on mouse up, or on Enter for
' polygons; Paint then draws the list followed by a preview of that unfinished shape. Adding,
' pasting, deleting and clearing first push a shallow copy of the list onto an undo stack, and
' undo swaps a popped copy back in. Files and the clipboard convert each shape to and from a
' serializable record through XML, matched by a type string, while PNG, bitmap copy and SVG render
' the list directly. Screen and world coordinates are related by screen = world × zoom + pan,
' which Paint applies and ScreenToWorld inverts.
Imports System.IO
Imports System.Xml.Serialization

Public Class frmDoodl
    ''' <summary>
    ''' Path of the drawing last opened or saved. Nothing makes FileSave ask for a path. A
    ''' successful save or .doodl load sets it. Opening an image or starting a new drawing clears
    ''' it.
    ''' </summary>
    Private currentFilePath As String = Nothing
    ''' <summary>
    ''' Custom clipboard format name. FileCopy stores the XML bytes under it, and FilePaste checks
    ''' for it before any bitmap, so a copied shape comes back as an editable shape rather than as
    ''' pixels.
    ''' </summary>
    Private Const ClipboardFormat As String = "DoodlShapeFormat"

    ' ----- Zoom / Pan fields -----
    Private zoomFactor As Single = 1.0F
    ''' <summary>
    ''' Added after scaling when drawing, in screen pixels. The mouse-wheel handler changes it, and
    ''' ScreenToWorld subtracts it before dividing by the zoom.
    ''' </summary>
    Private panOffset As New PointF(0, 0) ' Tracks translation (in device pixels)
    Private isPanning As Boolean = False
    Private panStart As Point

    ''' <summary>
    ''' The three pen settings. Every handler that changes one rebuilds CurrentPen from all three,
    ''' so the alpha, colour and width always travel together.
    ''' </summary>
    Dim myAlpha As Integer = 180
    Dim myUserColor As Color = Color.Black
    Dim myPenWidth As Single = 5.0F
    ''' <summary>
    ''' Template pen for new shapes. Finished shapes receive a Clone, so later changes to the
    ''' settings leave existing shapes as they are. Previews draw with this pen directly.
    ''' </summary>
    Dim CurrentPen As Pen = New Pen(Color.FromArgb(myAlpha, myUserColor), myPenWidth)

    ' List to hold shapes drawn on the screen.
    Private Shapes As New List(Of DoodleShape)
    ''' <summary>
    ''' Set by a right-click hit test. Moving, deleting, flipping, rotating and copying act on it,
    ''' and Paint outlines it. Each handler that replaces or empties the list resets it, so it never
    ''' refers to a shape that is gone.
    ''' </summary>
    Dim SelectedShape As DoodleShape = Nothing
    Private mousePath As New Drawing2D.GraphicsPath()
    ''' <summary>
    ''' World position at which the last drag step was applied. Moves are computed as the difference
    ''' from this point.
    ''' </summary>
    Private lastMousePos As PointF
    ''' <summary>
    ''' Press point and current drag point in world coordinates, used for the line, rectangle and
    ''' ellipse previews.
    ''' </summary>
    Private startPoint As PointF ' For shapes like lines, rectangles, ellipses.
    Private endPoint As PointF ' User-selected endpoint of the shape
    ''' <summary>
    ''' True while a shape is under construction. It gates point collection in MouseMove,
    ''' finalisation in MouseUp and the preview in Paint. In polygon mode it stays true across
    ''' clicks until Enter.
    ''' </summary>
    Private isDrawing As Boolean = False


    Private drawMode As ShapeMode = ShapeMode.FreehandOpen
    ''' <summary>
    ''' Text placed by each left click in Text mode. It is set from an input box, and an empty
    ''' string places nothing.
    ''' </summary>
    Private currentText As String = ""

    ''' <summary>
    ''' Each entry is a new list holding the same shape objects as the list before a change. Moves,
    ''' rotations, flips and fills change shapes in place without a push, so undo does not revert
    ''' them.
    ''' </summary>
    Private UndoStack As New Stack(Of List(Of DoodleShape))

    ''' <summary>
    ''' In a tool strip label, "&amp;&amp;" shows as a single "&amp;".
    ''' </summary>
    Dim DoodleMessage As String = "Press && hold LMB to draw. RMB to select object && drag to move. Del to delete, Ctrl+Z to undo"

    ' Helper: convert screen point to world point (account for pan & zoom)
    ' -------------------------------------------------------------------------
    Private Function ScreenToWorld(p As Point) As PointF
        ' Inverse of the Paint transform: subtract the pan, then divide by the zoom. For example,
        ' at zoom 2 with pan (100, 50), the screen point (300, 150) gives the world point (100,
        ' 50).
        Return New PointF((p.X - panOffset.X) / zoomFactor,
                          (p.Y - panOffset.Y) / zoomFactor)
    End Function
    ' -------------------------------------------------------------------------
    '  Use serialization to perform ShapeAsText-like functions
    ' -------------------------------------------------------------------------
    ' Reads clipboard data in XML format and adds the deserialized shapes to the drawing.
    Private Sub FilePaste()
        ' The custom format wins over a plain image, so a shape copied inside the form pastes as a
        ' shape. An image from another program is used only when that format is absent.
        If Clipboard.ContainsData(ClipboardFormat) Then
            ' Retrieve the XML data from the clipboard as a byte array.
            Dim xmlBytes As Byte() = DirectCast(Clipboard.GetData(ClipboardFormat), Byte())
            ' The bytes are the XML written by FileCopy: a list of SerializableShape records.
            Using ms As New MemoryStream(xmlBytes)
                Dim ser As New XmlSerializer(GetType(List(Of SerializableShape)))
                ' FileCopy writes a one-element list, but the loop accepts any count.
                Dim clipboardShapes As List(Of SerializableShape) = DirectCast(ser.Deserialize(ms), List(Of SerializableShape))
                ' Convert each SerializableShape back into a full DoodleShape.
                For Each s As SerializableShape In clipboardShapes
                    ' PenColor holds the full ARGB value from ToArgb, so the pen keeps its alpha.
                    Dim pen As New Pen(Color.FromArgb(s.PenColor), s.PenWidth)
                    Dim shape As DoodleShape = Nothing
                    ' These strings must match the ones FileCopy and FileSave write. An unknown
                    ' type leaves shape as Nothing, and that record is skipped.
                    Select Case s.Type
                        Case "ClosedSketch"
                            shape = New ClosedSketch With {
                                .Points = s.Points.ToList(),
                                .Pen = pen,
                                .Angle = s.Angle
                                }
                        Case "FreehandOpen"
                            shape = New FreehandOpenShape With {
                                .Points = s.Points.ToList(),
                                .Pen = pen,
                                .Angle = s.Angle
                                }
                        ' A line record needs at least two points: index 0 is the start and index
                        ' 1 is the end. Fractions are kept here, unlike in FileOpen.
                        Case "Line"
                            shape = New LineShape With {
                                .StartPoint = s.Points(0),
                                .EndPoint = s.Points(1),
                                .Pen = pen,
                                .Angle = s.Angle
                                }
                        ' Rectangle, ellipse and image records carry no angle, so only the
                        ' rectangle is restored.
                        Case "Rectangle"
                            shape = New RectangleShape With {
                                .Rect = s.Rect,
                                .Pen = pen
                                }
                        Case "Ellipse"
                            shape = New EllipseShape With {
                                .Rect = s.Rect,
                                .Pen = pen
                                }
                        ' The text colour is read from PenColor, because the writers store the
                        ' text colour there in place of the pen colour.
                        Case "Text"
                            shape = New TextShape With {
                                .Location = s.Location,
                                .Text = s.Text,
                                .Color = Color.FromArgb(s.PenColor),
                                .Pen = pen,
                                .Angle = s.Angle
                                }
                        Case "Image"
                            ' Image.FromStream needs its stream open for as long as the image is
                            ' used, which is why a separate Bitmap is built inside this block.
                            Using imgStream As New MemoryStream(s.ImageData)
                                Dim img = New Bitmap(Image.FromStream(imgStream)) ' a copy: the stream is closed below
                                shape = New ImageShape With {
                                    .Img = img,
                                    .Rect = s.Rect,
                                    .Pen = pen
                                    }
                            End Using
                    End Select
                    If shape IsNot Nothing Then
                        ' FillColor is nullable. It has a value only when the copied shape had a
                        ' solid fill.
                        If s.FillColor.HasValue Then
                            shape.FillBrush = New SolidBrush(Color.FromArgb(s.FillColor.Value))
                        End If
                    End If
                    If shape IsNot Nothing Then
                        ' Push the current state to the undo stack before pasting.
                        UndoStack.Push(New List(Of DoodleShape)(Shapes))
                        Shapes.Add(shape)
                    End If
                Next
            End Using
            ' Repaints once, after the whole list has been pasted.
            pix.Invalidate()
        ElseIf Clipboard.ContainsImage() Then
            'image
            Dim clipboardImage As Image = Clipboard.GetImage()
            If clipboardImage IsNot Nothing Then
                ' Default position & size for pasted image
                Dim rect As New Rectangle(10, 10, clipboardImage.Width, clipboardImage.Height)
                Dim imgShape As New ImageShape With {
                    .Img = clipboardImage,
                    .Rect = rect,
                    .Pen = DirectCast(CurrentPen.Clone(), Pen) ' optional outline
                }
                ' Push to undo stack to support Undo
                UndoStack.Push(New List(Of DoodleShape)(Shapes))
                Shapes.Add(imgShape)
                pix.Invalidate()
            End If
        End If
    End Sub


    ' Serializes a shape into XML and copies it to the clipboard under a custom format.
    Private Sub FileCopy()
        Try
            ' With a selection, only that shape is copied, as XML under the custom format. Without
            ' one, the whole drawing is flattened into a bitmap.
            If SelectedShape IsNot Nothing Then
            ' Serialize the single selected shape.
            Dim s As New SerializableShape()
            ' Full ARGB value, so alpha survives a paste. Text shapes overwrite it below.
            s.PenColor = SelectedShape.Pen.Color.ToArgb()
            s.PenWidth = SelectedShape.Pen.Width
            ' Select Case compares exact Type objects, so only these seven classes are mapped. Any
            ' other class leaves Type empty, and FilePaste skips that record.
            Select Case SelectedShape.GetType()
                Case GetType(ClosedSketch)
                    s.Type = "ClosedSketch"
                    ' ToList gives the record its own point list, separate from the shape's.
                    s.Points = DirectCast(SelectedShape, ClosedSketch).Points.ToList()
                    s.Angle = DirectCast(SelectedShape, ClosedSketch).Angle
                Case GetType(FreehandOpenShape)
                    s.Type = "FreehandOpen"
                    s.Points = DirectCast(SelectedShape, FreehandOpenShape).Points.ToList()
                    s.Angle = DirectCast(SelectedShape, FreehandOpenShape).Angle
                Case GetType(LineShape)
                    Dim l = DirectCast(SelectedShape, LineShape)
                    s.Type = "Line"
                    ' Stored as a two-point list, because FilePaste and FileOpen read the ends
                    ' from Points(0) and Points(1).
                    s.Points = New List(Of PointF) From {l.StartPoint, l.EndPoint}
                    s.Angle = l.Angle
                Case GetType(RectangleShape)
                    s.Type = "Rectangle"
                    s.Rect = DirectCast(SelectedShape, RectangleShape).Rect
                Case GetType(EllipseShape)
                    s.Type = "Ellipse"
                    s.Rect = DirectCast(SelectedShape, EllipseShape).Rect
                Case GetType(TextShape)
                    Dim text = DirectCast(SelectedShape, TextShape)
                    s.Type = "Text"
                    s.Text = text.Text
                    s.Location = text.Location
                    s.Angle = text.Angle
                    ' The text colour replaces the pen colour in PenColor. The readers restore
                    ' both the text colour and the pen from it.
                    s.PenColor = text.Color.ToArgb()
                Case GetType(ImageShape)
                    Dim imgShape As ImageShape = DirectCast(SelectedShape, ImageShape)
                    s.Type = "Image"
                    Using ms = New MemoryStream()
                        ' The image is kept as PNG bytes. XmlSerializer writes a byte array as
                        ' base64 text.
                        imgShape.Img.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                        s.ImageData = ms.ToArray()
                    End Using
                    s.Rect = imgShape.Rect
            End Select
            If SelectedShape.FillBrush IsNot Nothing Then
                ' Only a SolidBrush colour can be recorded. A shape with any other brush loses its
                ' fill in the copy.
                Dim solidBrush As SolidBrush = TryCast(SelectedShape.FillBrush, SolidBrush)
                If solidBrush IsNot Nothing Then
                    s.FillColor = solidBrush.Color.ToArgb()
                End If
            End If
            ' Wrapped in a list so the same serializer type serves files, copy and paste.
            Dim serList As New List(Of SerializableShape) From {s}
            ' Serialize the list of shapes to XML in memory.
            Using ms As New MemoryStream()
                Dim ser As New XmlSerializer(GetType(List(Of SerializableShape)))
                ser.Serialize(ms, serList)
                Dim dataObj As New DataObject()
                dataObj.SetData(ClipboardFormat, ms.ToArray())
                ' Passing True keeps the data on the clipboard after the application exits. The
                ' Quit buttons rely on this, since they copy and then close.
                Clipboard.SetDataObject(dataObj, True)
            End Using
            Else
                ' (A) Create a temporary bitmap same size as the PictureBox
                Dim bmp As New Bitmap(pix.Width, pix.Height)

                ' (B) Create a Graphics object from that bitmap
                Using g As Graphics = Graphics.FromImage(bmp)
                    ' (C) Draw a white background
                    g.Clear(Color.White)

                    ' (D) Set smoothing so everything looks like the screen
                    g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

                    ' (E) If you have a background image in pix.BackgroundImage, draw it:
                    If pix.BackgroundImage IsNot Nothing Then
                        ' The background is drawn at (0, 0) at its own size.
                        g.DrawImage(pix.BackgroundImage, 0, 0)
                    End If

                    ' (F) Draw all shapes, but EXCLUDE any selection highlight
                    For Each shp As DoodleShape In Shapes
                        ' Shapes are drawn without the pan and zoom transform, so the bitmap shows
                        ' the drawing at zoom 1 whatever the current view. The selection outline
                        ' is drawn only in Paint, so it is left out.
                        shp.Draw(g)
                    Next
                End Using

                ' (G) Place the bitmap on the clipboard
                Clipboard.SetImage(bmp)
            End If

        Catch ex As Exception
            ' Clipboard and encoding errors are reported in a message box and not rethrown.
            MessageBox.Show(ex.Message, "Copy error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Gives the topmost closed shape under the point a new solid fill. Only rectangles, ellipses
    ''' and closed sketches (which include finished polygons) qualify. Lines, open sketches, text
    ''' and images are passed over.
    ''' </summary>
    Private Sub FillShapeAtPoint(worldPosF As PointF, fillColor As Color)
        ' HitTest takes an integer point, so the world position is rounded first.
        Dim worldPos As Point = Point.Round(worldPosF)
        ' Walks from the end of the list, because Paint draws in list order and the last shape
        ' appears on top.
        For i As Integer = Shapes.Count - 1 To 0 Step -1
            Dim shape As DoodleShape = Shapes(i)
            ' Only fill shapes that are closed (or can be closed)
            If (TypeOf shape Is RectangleShape OrElse TypeOf shape Is EllipseShape OrElse TypeOf shape Is ClosedSketch) Then
                ' Check if the hit test succeeds (point is inside the shape)
                If shape.HitTest(worldPos) Then
                    ' Dispose any existing fill brush
                    If shape.FillBrush IsNot Nothing Then
                        ' The old brush is disposed before it is replaced. This form assigns only
                        ' SolidBrush fills.
                        DirectCast(shape.FillBrush, SolidBrush).Dispose()
                    End If
                    ' Assign a new fill brush with the current user color
                    shape.FillBrush = New SolidBrush(fillColor)
                    ' The fill is not pushed onto the undo stack.
                    pix.Invalidate()
                    ' Only one shape is filled per click, even when several overlap.
                    Exit For ' Stop after filling one shape
                End If
            End If
        Next
    End Sub

    ' -------------------------------------------------------------------------
    '  Use serialization to load shapes from XML
    ' -------------------------------------------------------------------------
    Private Sub FileOpen(Optional f As String = Nothing)
        ' f is a path passed in by the caller. When it is Nothing or empty, a file dialog picks
        ' the path instead.
        Try
            ' Determine the file to open:
            Dim filePath As String = f
            If String.IsNullOrEmpty(filePath) Then
                ' No file name provided; use the OpenFileDialog.
                OpenFileDialog1.Filter = "Doodl|*.doodl|Image Files|*.png;*.jpg;*.jpeg;*.bmp"
                ' If the user cancels, exit silently.
                If OpenFileDialog1.ShowDialog() = DialogResult.Cancel Then Return
                ' A cancelled dialog has already returned, so filePath is set from here on.
                filePath = OpenFileDialog1.FileName
            End If
        
            ' Determine file type based on extension
            Dim fileExtension As String = Path.GetExtension(filePath).ToLower()
        
            ' The extension is compared in lower case. Any extension other than .doodl is loaded
            ' as a background image.
            If fileExtension = ".doodl" Then
                ' Deserialize shapes from XML
                Dim ser As New XmlSerializer(GetType(List(Of SerializableShape)))
                Dim loadedShapes As List(Of SerializableShape)
                ' If reading or deserializing throws, the catch below reports it and the current
                ' drawing is left untouched, because the list is cleared only afterwards.
                Using sr As New StreamReader(filePath)
                    loadedShapes = DirectCast(ser.Deserialize(sr), List(Of SerializableShape))
                End Using
                ' Clear existing shapes and add loaded ones.
                Shapes.Clear()
                ' The old shapes are gone, so the selection must not point at one of them.
                SelectedShape = Nothing

            ' Rebuilds each record with the same type-string mapping as FilePaste.
            For Each s As SerializableShape In loadedShapes
                ' A new pen is made per shape from the ARGB colour and the width.
                Dim pen As New Pen(Color.FromArgb(s.PenColor), s.PenWidth)
                Dim shape As DoodleShape = Nothing
                Select Case s.Type
                    Case "FreehandOpen"
                        shape = New FreehandOpenShape With {.Points = s.Points.ToList(), .Pen = pen, .Angle = s.Angle}
                    Case "ClosedSketch"
                        shape = New ClosedSketch With {.Points = s.Points.ToList(), .Pen = pen, .Angle = s.Angle}
                    Case "Line"
                        ' Line ends are rounded to whole units on load, while paste keeps their
                        ' fractions.
                        shape = New LineShape With {
                            .StartPoint = Point.Round(s.Points(0)),
                            .EndPoint = Point.Round(s.Points(1)),
                            .Pen = pen,
                            .Angle = s.Angle
                        }
                    Case "Rectangle"
                        shape = New RectangleShape With {
                            .Rect = s.Rect,
                            .Pen = pen
                            }
                    Case "Ellipse"
                        shape = New EllipseShape With {
                            .Rect = s.Rect,
                            .Pen = pen
                            }
                    Case "Text"
                        ' The text colour and the pen both come from PenColor, where the writers
                        ' store the text colour.
                        shape = New TextShape With {.Location = s.Location, .Text = s.Text, .Color = Color.FromArgb(s.PenColor), .Pen = pen, .Angle = s.Angle}
                    Case "Image"
                        Using imgStream As New MemoryStream(s.ImageData)
                            Dim img = New Bitmap(Image.FromStream(imgStream)) ' a copy: the stream is closed below
                            shape = New ImageShape With {
                                .Img = img,
                                .Rect = s.Rect,
                                .Pen = pen
                                }
                        End Using
                End Select

                ' Only solid fills were recorded, so only a SolidBrush is recreated.
                If shape IsNot Nothing Then
                    If s.FillColor.HasValue Then
                        shape.FillBrush = New SolidBrush(Color.FromArgb(s.FillColor.Value))
                    End If
                End If
                If shape IsNot Nothing Then
                    Shapes.Add(shape)
                End If
            Next
            ' A loaded drawing replaces any background image, so only its shapes show.
            pix.BackgroundImage = Nothing
            pix.Invalidate()
                ' Remembers the path, so a later Save writes back to it without asking.
                currentFilePath = filePath
                ToolStripStatusLabel1.Text = filePath
            Else
                ' Load image file into background
                pix.BackgroundImage = Image.FromFile(filePath)
                ' With no layout, the control draws the image top-left and unscaled.
                pix.BackgroundImageLayout = ImageLayout.None
                ' Clear any drawn shapes so only the image shows; the drawing's path is
                ' forgotten, so Save asks for a new one.
                Shapes.Clear()
                currentFilePath = Nothing
                pix.Invalidate()
            End If
        Catch ex As Exception
            ' Read, parse and image errors end up here and are shown to the user.
            MessageBox.Show(ex.Message, "Open error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ' -------------------------------------------------------------------------
    '  Use serialization to save shapes as XML
    ' -------------------------------------------------------------------------
    Private Sub FileSave()
        Try
            ' With a remembered path, Save writes straight to it. Otherwise the user is asked
            ' once, and the chosen path is remembered afterwards.
            Dim filePath As String = currentFilePath
            If String.IsNullOrEmpty(filePath) Then
                ' The filter offers .doodl and .png, the two formats handled below.
                SaveFileDialog1.Filter = "Doodl|*.doodl|PNG Image|*.png"
                If SaveFileDialog1.ShowDialog() = DialogResult.Cancel Then Return
                filePath = SaveFileDialog1.FileName
            End If

            ' Determine file type based on extension.
            Dim fileExtension As String = Path.GetExtension(filePath).ToLower()
            ' The extension picks the format. Any other extension matches no Case and writes
            ' nothing, yet the path is still remembered and shown below.
            Select Case fileExtension
                Case ".doodl"
                    ' Convert each DoodleShape into a serializable version.
                    Dim serList As New List(Of SerializableShape)()
                    For Each shape As DoodleShape In Shapes
                        ' The pen colour is stored as ARGB, so alpha is kept.
                        Dim s As New SerializableShape() With {
                            .PenColor = shape.Pen.Color.ToArgb(),
                            .PenWidth = shape.Pen.Width
                        }
                        ' Mirrors the mapping in FileCopy. The Type strings must stay identical to
                        ' the Cases in FileOpen and FilePaste, or the shapes are dropped on load.
                        Select Case shape.GetType()
                            Case GetType(FreehandOpenShape)
                                Dim fo As FreehandOpenShape = DirectCast(shape, FreehandOpenShape)
                                s.Type = "FreehandOpen"
                                s.Points = fo.Points.ToList()
                                s.Angle = fo.Angle
                            Case GetType(ClosedSketch)
                                Dim fo As ClosedSketch = DirectCast(shape, ClosedSketch)
                                s.Type = "ClosedSketch"
                                s.Points = fo.Points.ToList()
                                s.Angle = fo.Angle
                            Case GetType(LineShape)
                                Dim l As LineShape = DirectCast(shape, LineShape)
                                s.Type = "Line"
                                ' Two-point list: the start at index 0 and the end at index 1.
                                s.Points = New List(Of PointF)(New PointF() {l.StartPoint, l.EndPoint})
                                s.Angle = l.Angle
                            Case GetType(RectangleShape)
                                s.Type = "Rectangle"
                                s.Rect = DirectCast(shape, RectangleShape).Rect
                            Case GetType(EllipseShape)
                                s.Type = "Ellipse"
                                s.Rect = DirectCast(shape, EllipseShape).Rect
                            Case GetType(TextShape)
                                Dim t As TextShape = DirectCast(shape, TextShape)
                                s.Type = "Text"
                                s.Text = t.Text
                                s.Location = t.Location
                                ' PenColor carries the text colour for text shapes.
                                s.PenColor = t.Color.ToArgb()
                                s.Angle = t.Angle
                            Case GetType(ImageShape)
                                Dim imgShape As ImageShape = DirectCast(shape, ImageShape)
                                s.Type = "Image"
                                Using ms = New MemoryStream()
                                    ' Image bytes are kept as PNG inside the XML.
                                    imgShape.Img.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                                    s.ImageData = ms.ToArray()
                                End Using
                                s.Rect = imgShape.Rect
                        End Select
                        ' Only solid fills are recorded. Other brushes save as unfilled.
                        If shape.FillBrush IsNot Nothing Then
                            Dim solid As SolidBrush = TryCast(shape.FillBrush, SolidBrush)
                            If solid IsNot Nothing Then
                                s.FillColor = solid.Color.ToArgb()
                            End If
                        End If

                        serList.Add(s)
                    Next

                    ' Serialize the list of shapes to XML.
                    Dim ser As New XmlSerializer(GetType(List(Of SerializableShape)))
                    ' StreamWriter overwrites any existing file at this path.
                    Using sw As New StreamWriter(filePath)
                        ser.Serialize(sw, serList)
                    End Using

                ' Same rendering as the bitmap copy: the size of pix, a white background, and
                ' world coordinates at zoom 1.
                Case ".png"
                    ' ---------- Save as PNG  ----------
                    ' Create a bitmap sized to the PictureBox
                    Dim pngBitmap As New Bitmap(pix.Width, pix.Height)

                    ' Draw everything (background + shapes) into the bitmap
                    Using g As Graphics = Graphics.FromImage(pngBitmap)
                        ' Same background fill as the clipboard code
                        g.Clear(Color.White)
                        g.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

                        ' Draw background image (if any)
                        If pix.BackgroundImage IsNot Nothing Then
                            g.DrawImage(pix.BackgroundImage, 0, 0)
                        End If

                        ' Draw all shapes
                        For Each shp As DoodleShape In Shapes
                            shp.Draw(g)
                        Next
                    End Using

                    ' Write the PNG out
                    pngBitmap.Save(filePath, System.Drawing.Imaging.ImageFormat.Png)

            End Select
            ' After a PNG save the remembered path is the PNG, so the next Save writes a PNG again
            ' without asking.
            currentFilePath = filePath
            ToolStripStatusLabel1.Text = filePath
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Save error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ' -------------------------------------------------------------------------
    ' Export shapes as SVG
    ' -------------------------------------------------------------------------
    Private Sub ExportToSVG(filePath As String)
        ' The SVG canvas takes the current size of pix. Shapes are written in world coordinates,
        ' so the current pan and zoom are not applied.
        Dim width As Integer = pix.Width
        Dim height As Integer = pix.Height

        Dim svgBuilder As New Text.StringBuilder()
        ' SVG numbers take a dot, whatever the user's locale: the culture is switched while building.
        Dim userCulture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture

        ' SVG Header
        svgBuilder.AppendLine($"<svg xmlns='http://www.w3.org/2000/svg' width='{width}' height='{height}'>")

        ' Cases match exact types. Angles are not exported, so rotated shapes appear unrotated.
        For Each shape As DoodleShape In Shapes
            Select Case shape.GetType()

                Case GetType(LineShape)
                    Dim l = DirectCast(shape, LineShape)
                    ' Colours are written as #RRGGBB from two-digit hex components, and alpha is
                    ' dropped. For example, R=255, G=0, B=0 gives #FF0000.
                    svgBuilder.AppendLine($"<line x1='{l.StartPoint.X}' y1='{l.StartPoint.Y}' x2='{l.EndPoint.X}' y2='{l.EndPoint.Y}' " &
                                      $"stroke='#{l.Pen.Color.R:X2}{l.Pen.Color.G:X2}{l.Pen.Color.B:X2}' stroke-width='{l.Pen.Width}' />")

                Case GetType(RectangleShape)
                    Dim r = DirectCast(shape, RectangleShape)
                    ' Only a solid fill is exported. Without one the rectangle is left unfilled.
                    Dim fillAttr = If(r.FillBrush IsNot Nothing,
                                  $"fill='#{DirectCast(r.FillBrush, SolidBrush).Color.R:X2}{DirectCast(r.FillBrush, SolidBrush).Color.G:X2}{DirectCast(r.FillBrush, SolidBrush).Color.B:X2}'",
                                  "fill='none'")
                    svgBuilder.AppendLine($"<rect x='{r.Rect.X}' y='{r.Rect.Y}' width='{r.Rect.Width}' height='{r.Rect.Height}' " &
                                      $"stroke='#{r.Pen.Color.R:X2}{r.Pen.Color.G:X2}{r.Pen.Color.B:X2}' stroke-width='{r.Pen.Width}' {fillAttr} />")

                Case GetType(EllipseShape)
                    Dim e = DirectCast(shape, EllipseShape)
                    ' SVG ellipse uses center & radii
                    Dim cx = e.Rect.X + e.Rect.Width / 2.0
                    Dim cy = e.Rect.Y + e.Rect.Height / 2.0
                    Dim rx = e.Rect.Width / 2.0
                    Dim ry = e.Rect.Height / 2.0
                    Dim fillAttr = If(e.FillBrush IsNot Nothing,
                                  $"fill='#{DirectCast(e.FillBrush, SolidBrush).Color.R:X2}{DirectCast(e.FillBrush, SolidBrush).Color.G:X2}{DirectCast(e.FillBrush, SolidBrush).Color.B:X2}'",
                                  "fill='none'")
                    svgBuilder.AppendLine($"<ellipse cx='{cx}' cy='{cy}' rx='{rx}' ry='{ry}' " &
                                      $"stroke='#{e.Pen.Color.R:X2}{e.Pen.Color.G:X2}{e.Pen.Color.B:X2}' stroke-width='{e.Pen.Width}' {fillAttr} />")

                Case GetType(FreehandOpenShape)
                    Dim f = DirectCast(shape, FreehandOpenShape)
                    ' A path needs at least two points, so a sketch with a single point is not
                    ' exported. For example, the points (1,2) and (3,4) give "M 1 2 L 3 4".
                    If f.Points.Count > 1 Then
                        ' Use <path> with straight segments; if you want smooth curves, use Q/C/etc.
                        Dim pathData = "M " & String.Join(" L ", f.Points.Select(Function(p) $"{p.X} {p.Y}"))
                        svgBuilder.AppendLine($"<path d='{pathData}' fill='none' stroke='#{f.Pen.Color.R:X2}{f.Pen.Color.G:X2}{f.Pen.Color.B:X2}' stroke-width='{f.Pen.Width}' />")
                    End If

                Case GetType(ClosedSketch)
                    Dim f = DirectCast(shape, ClosedSketch)
                    ' Three or more points are needed for an area. The trailing Z closes the path
                    ' back to its first point.
                    If f.Points.Count > 2 Then
                        Dim pathData = "M " & String.Join(" L ", f.Points.Select(Function(p) $"{p.X} {p.Y}")) & " Z"
                        Dim fillAttr = If(f.FillBrush IsNot Nothing,
                                  $"fill='#{DirectCast(f.FillBrush, SolidBrush).Color.R:X2}{DirectCast(f.FillBrush, SolidBrush).Color.G:X2}{DirectCast(f.FillBrush, SolidBrush).Color.B:X2}'",
                                  "fill='none'")
                        svgBuilder.AppendLine($"<path d='{pathData}' stroke='#{f.Pen.Color.R:X2}{f.Pen.Color.G:X2}{f.Pen.Color.B:X2}' stroke-width='{f.Pen.Width}' {fillAttr} />")
                    End If

                Case GetType(TextShape)
                    Dim t = DirectCast(shape, TextShape)
                    ' Escape XML special chars
                    Dim escapedText = System.Security.SecurityElement.Escape(t.Text)
                    ' The font size is derived from the pen width: a width of 5 gives 20.
                    svgBuilder.AppendLine($"<text x='{t.Location.X}' y='{t.Location.Y}' fill='#{t.Color.R:X2}{t.Color.G:X2}{t.Color.B:X2}' " &
                                      $"font-size='{t.Pen.Width * 4}'>{escapedText}</text>")

                Case GetType(ImageShape)
                    Dim i = DirectCast(shape, ImageShape)
                    Using ms As New MemoryStream()
                        ' The image is embedded as a base64 PNG data URI, so the SVG does not
                        ' depend on any other file.
                        i.Img.Save(ms, Drawing.Imaging.ImageFormat.Png)
                        Dim base64 = Convert.ToBase64String(ms.ToArray())
                        svgBuilder.AppendLine($"<image x='{i.Rect.X}' y='{i.Rect.Y}' width='{i.Rect.Width}' height='{i.Rect.Height}' " &
                                          $"href='data:image/png;base64,{base64}' />")
                    End Using

            End Select
        Next

        ' Close SVG tag
        svgBuilder.AppendLine("</svg>")
        ' Restored before the file is written, once all the numbers have been formatted.
        Threading.Thread.CurrentThread.CurrentCulture = userCulture

        ' Save to file
        File.WriteAllText(filePath, svgBuilder.ToString())
    End Sub

    ''' <summary>
    ''' Shows the pen defaults in the toolbar indicators and builds the pen from them.
    ''' </summary>
    Private Sub frmDoodl_Load(sender As Object, e As EventArgs) Handles Me.Load
        ToolStripStatusLabel1.Text = DoodleMessage
        ' The button that copies and then exits the whole application starts hidden.
        ToolStripPN.Visible = False
        ' KeyPreview lets the form's KeyDown see keys before the focused control does, so Delete,
        ' Ctrl+Z, Enter and the arrow keys work anywhere on the form.
        Me.KeyPreview = True
        Me.Width = 700
        Me.Height = 600
        ToolStripPgbWidth.Value = myPenWidth
        ToolStripPgbAlpha.Value = myAlpha
        ToolStripPenColor.BackColor = myUserColor

        ' Rebuilt from the three settings, matching the rule every setting handler follows.
        CurrentPen = New Pen(Color.FromArgb(myAlpha, myUserColor), myPenWidth)
    End Sub
    'MouseDown
    Private Sub pix_MouseDown(sender As Object, e As MouseEventArgs) Handles pix.MouseDown
        ' Convert the screen point to world coordinates (accounting for pan & zoom)
        Dim worldPos As PointF = ScreenToWorld(e.Location)

        ' The left button starts or extends a shape according to drawMode. The right button
        ' selects.
        If e.Button = MouseButtons.Left Then
            If drawMode = ShapeMode.FreehandClosed Then
                ' Each sketch gets its own pen clone, so later pen changes do not restyle it.
                currentSketch = New ClosedSketch With {.Pen = DirectCast(CurrentPen.Clone(), Pen)}
                currentSketch.Points.Add(worldPos)
                isDrawing = True

            ElseIf drawMode = ShapeMode.FreehandOpen Then
                currentOpenSketch = New FreehandOpenShape With {.Pen = DirectCast(CurrentPen.Clone(), Pen)}
                currentOpenSketch.Points.Add(worldPos)
                isDrawing = True

            ElseIf drawMode = ShapeMode.Line OrElse drawMode = ShapeMode.Rectangle OrElse drawMode = ShapeMode.Ellipse Then
                ' Start and end begin equal, so the preview has zero size until the mouse moves.
                startPoint = worldPos
                endPoint = worldPos
                isDrawing = True

            ElseIf drawMode = ShapeMode.Text Then
                ' Text mode stays on after placing, so each further click places another copy of
                ' the same text.
                If currentText.Length > 0 Then
                    Dim textShape As New TextShape With {
                        .Location = worldPos,
                        .Text = currentText,
                        .Color = myUserColor,
                        .Pen = DirectCast(CurrentPen.Clone(), Pen)
                    }
                    UndoStack.Push(New List(Of DoodleShape)(Shapes))
                    Shapes.Add(textShape)
                    pix.Invalidate()
                End If

            ElseIf drawMode = ShapeMode.Fill Then
                ' Fill mode applies the current colour without alpha and does not push an undo
                ' entry.
                FillShapeAtPoint(Point.Round(worldPos), myUserColor)
                pix.Invalidate()
            ElseIf drawMode = ShapeMode.Polygon Then
                ' The first click creates the polygon and sets isDrawing. Every click, the first
                ' included, adds a vertex. Enter in KeyDown finishes it.
                If currentPolygon Is Nothing Then
                    currentPolygon = New ClosedSketch With {.Pen = DirectCast(CurrentPen.Clone(), Pen)}
                    isDrawing = True
                End If
                currentPolygon.Points.Add(worldPos)
                ' The rubber-band preview starts at the new vertex.
                lastMousePosForPreview = worldPos
                pix.Invalidate()
            End If

        ElseIf e.Button = MouseButtons.Right Then
            ' Select a shape by testing in reverse order (top-most shape first)
            For i As Integer = Shapes.Count - 1 To 0 Step -1
                ' Tested from the end of the list, so the shape drawn on top is selected when
                ' several overlap.
                Dim shape As DoodleShape = Shapes(i)
                If shape.HitTest(Point.Round(worldPos)) Then
                    SelectedShape = shape
                    ' Records the grab point, so the first drag step moves by the distance from
                    ' here.
                    lastMousePos = worldPos
                    pix.Invalidate()
                    Return
                End If
            Next
            ' If no shape is hit, clear the selection.
            SelectedShape = Nothing
            ' A right click on empty space clears the selection.
            pix.Invalidate()
        End If

    End Sub

    ''' <summary>
    ''' Freehand closed sketch in progress. It is added to the list on mouse up only if it has
    ''' enough points.
    ''' </summary>
    Private currentSketch As ClosedSketch = Nothing

    ''' <summary>
    ''' Freehand open sketch in progress.
    ''' </summary>
    Private currentOpenSketch As FreehandOpenShape = Nothing

    ''' <summary>
    ''' Polygon in progress. It stays alive across clicks and mouse ups until Enter adds it.
    ''' </summary>
    Private currentPolygon As ClosedSketch = Nothing

    ''' <summary>
    ''' Free end of the polygon's rubber-band line, updated as the mouse moves.
    ''' </summary>
    Private lastMousePosForPreview As PointF

    'MouseMove
    Private Sub pix_MouseMove(sender As Object, e As MouseEventArgs) Handles pix.MouseMove
        ' Convert the current mouse location to world coordinates.
        Dim worldPos As PointF = ScreenToWorld(e.Location)
        ' The polygon preview follows the mouse even with no button held, because its vertices are
        ' placed by clicks.
        If drawMode = ShapeMode.Polygon AndAlso isDrawing Then
            lastMousePosForPreview = worldPos
            pix.Invalidate()
        End If

        ' Drawing mode: Left button pressed and in drawing state.
        If e.Button = MouseButtons.Left AndAlso isDrawing Then
            ' A point is appended on every move event, so the spacing of points follows mouse
            ' speed.
            If drawMode = ShapeMode.FreehandClosed Then
                currentSketch.Points.Add(worldPos)
            ElseIf drawMode = ShapeMode.FreehandOpen Then
                currentOpenSketch.Points.Add(worldPos)
            ElseIf drawMode = ShapeMode.Line OrElse drawMode = ShapeMode.Rectangle OrElse drawMode = ShapeMode.Ellipse Then
                ' Update the end point; actual shape finalization occurs in MouseUp.
                endPoint = worldPos
            ElseIf drawMode = ShapeMode.Polygon Then
                lastMousePosForPreview = worldPos
            End If
            pix.Invalidate()

            ' Selection/moving mode: Right button pressed with a shape selected.
        ElseIf e.Button = MouseButtons.Right AndAlso SelectedShape IsNot Nothing Then
            Dim dx As Single = worldPos.X - lastMousePos.X
            Dim dy As Single = worldPos.Y - lastMousePos.Y
            ' MoveBy takes whole units, and CInt rounds to the nearest one. A step of 0.4 moves
            ' nothing and leaves lastMousePos unchanged, so the distance keeps growing. A step of
            ' 1.6 moves 2, and the next step is measured from the point actually reached.
            SelectedShape.MoveBy(CInt(dx), CInt(dy))

            ' Only the whole units moved are taken off, so slow drags add up.
            lastMousePos = New PointF(lastMousePos.X + CInt(dx), lastMousePos.Y + CInt(dy))
            pix.Invalidate()
        End If

    End Sub


    Private Sub pix_MouseUp(sender As Object, e As MouseEventArgs) Handles pix.MouseUp
        Dim worldPos As PointF = ScreenToWorld(e.Location)

        ' Polygon mode has no Case here, so releasing the button leaves the polygon open.
        If e.Button = MouseButtons.Left AndAlso isDrawing Then
            Select Case drawMode
                ' A closed sketch needs more than two points. Its first point is appended to close
                ' it, and shorter sketches are discarded.
                Case ShapeMode.FreehandClosed
                    ' Finalize the freehand sketch.
                    If currentSketch IsNot Nothing AndAlso currentSketch.Points.Count > 2 Then
                        ' Close the path by adding the start point:
                        currentSketch.Points.Add(currentSketch.Points(0))
                        ' The undo entry is pushed before the add, so undo removes exactly this
                        ' shape.
                        UndoStack.Push(New List(Of DoodleShape)(Shapes))
                        Shapes.Add(currentSketch)
                    End If
                    currentSketch = Nothing

                    isDrawing = False
                Case ShapeMode.FreehandOpen
                    ' A click without movement yields one point and is discarded.
                    If currentOpenSketch IsNot Nothing AndAlso currentOpenSketch.Points.Count > 1 Then
                        UndoStack.Push(New List(Of DoodleShape)(Shapes))
                        Shapes.Add(currentOpenSketch)
                    End If
                    currentOpenSketch = Nothing
                    isDrawing = False
                ' The end comes from the release position, not from endPoint.
                Case ShapeMode.Line
                    ' Create a line from the start point to the current mouse position.
                    Dim lineShape As New LineShape With {
                        .StartPoint = startPoint,
                        .EndPoint = worldPos,
                        .Pen = DirectCast(CurrentPen.Clone(), Pen)
                    }
                    UndoStack.Push(New List(Of DoodleShape)(Shapes))
                    Shapes.Add(lineShape)
                    isDrawing = False
                ' Min and Abs normalise the rectangle, so dragging up and to the left gives a
                ' positive size. For example, a press at (50, 40) and a release at (20, 10) give
                ' (20, 10, 30, 30). A zero-size rectangle is still added.
                Case ShapeMode.Rectangle
                    ' Create a rectangle from the start point to the current mouse position.
                    Dim rect As New Rectangle(
                        CInt(Math.Min(startPoint.X, worldPos.X)),
                        CInt(Math.Min(startPoint.Y, worldPos.Y)),
                        CInt(Math.Abs(worldPos.X - startPoint.X)),
                        CInt(Math.Abs(worldPos.Y - startPoint.Y))
                    )
                    Dim rectShape As New RectangleShape With {
                        .Rect = rect,
                        .Pen = DirectCast(CurrentPen.Clone(), Pen)
                    }
                    UndoStack.Push(New List(Of DoodleShape)(Shapes))
                    Shapes.Add(rectShape)
                    isDrawing = False
                ' Built the same way as the rectangle, and stored as the ellipse's bounding box.
                Case ShapeMode.Ellipse
                    ' Create an ellipse as the bounding rectangle.
                    Dim rect As New Rectangle(
                        CInt(Math.Min(startPoint.X, worldPos.X)),
                        CInt(Math.Min(startPoint.Y, worldPos.Y)),
                        CInt(Math.Abs(worldPos.X - startPoint.X)),
                        CInt(Math.Abs(worldPos.Y - startPoint.Y))
                    )
                    Dim ellipseShape As New EllipseShape With {
                        .Rect = rect,
                        .Pen = DirectCast(CurrentPen.Clone(), Pen)
                    }
                    UndoStack.Push(New List(Of DoodleShape)(Shapes))
                    Shapes.Add(ellipseShape)
                    isDrawing = False
            End Select
            ' Repaints so the preview disappears and the finished shape shows.
            pix.Invalidate()
        End If

    End Sub

    Private Sub pix_Paint(sender As Object, e As PaintEventArgs) Handles pix.Paint
        ' Enable smoothing and apply pan+zoom
        e.Graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
        ' Translate, then scale: points are scaled first and then shifted, which gives screen =
        ' world × zoom + pan, the relation ScreenToWorld inverts. Swapping the two calls would
        ' scale the pan as well.
        e.Graphics.TranslateTransform(panOffset.X, panOffset.Y)
        e.Graphics.ScaleTransform(zoomFactor, zoomFactor)

        ' Draw background image first so it lives in world space
        If pix.BackgroundImage IsNot Nothing Then
            e.Graphics.DrawImage(pix.BackgroundImage, 0, 0)
        End If

        ' Draw all shapes
        For Each shp As DoodleShape In Shapes
            ' List order is drawing order, so later shapes cover earlier ones.
            shp.Draw(e.Graphics)
        Next

        ' Draw preview of the shape being created (world coords)
        If isDrawing Then
            ' Previews use world coordinates under the same transform as the finished shapes.
            Select Case drawMode
                Case ShapeMode.FreehandClosed
                    If currentSketch IsNot Nothing Then
                        currentSketch.Draw(e.Graphics)
                    End If
                Case ShapeMode.FreehandOpen
                    If currentOpenSketch IsNot Nothing Then
                        currentOpenSketch.Draw(e.Graphics)
                    End If
                Case ShapeMode.Line
                    ' Line, rectangle and ellipse previews use CurrentPen directly, because no
                    ' shape object exists until mouse up.
                    e.Graphics.DrawLine(CurrentPen, startPoint, endPoint)
                Case ShapeMode.Rectangle
                    Dim r As New Rectangle(
                        CInt(Math.Min(startPoint.X, endPoint.X)),
                        CInt(Math.Min(startPoint.Y, endPoint.Y)),
                        CInt(Math.Abs(endPoint.X - startPoint.X)),
                        CInt(Math.Abs(endPoint.Y - startPoint.Y))
                    )
                    e.Graphics.DrawRectangle(CurrentPen, r)
                Case ShapeMode.Ellipse
                    Dim r As New Rectangle(
                        CInt(Math.Min(startPoint.X, endPoint.X)),
                        CInt(Math.Min(startPoint.Y, endPoint.Y)),
                        CInt(Math.Abs(endPoint.X - startPoint.X)),
                        CInt(Math.Abs(endPoint.Y - startPoint.Y))
                    )
                    e.Graphics.DrawEllipse(CurrentPen, r)
                Case ShapeMode.Polygon
                    If currentPolygon IsNot Nothing AndAlso currentPolygon.Points.Count > 0 Then
                        ' A temporary pen in the same colour and width, disposed after use.
                        Using pen As New Pen(CurrentPen.Color, CurrentPen.Width)
                            ' Draw all polygon edges
                            If currentPolygon.Points.Count > 1 Then
                                ' DrawLines needs at least two points, hence the check.
                                e.Graphics.DrawLines(pen, currentPolygon.Points.ToArray())
                            End If
                            ' Draw preview line from last vertex to current mouse position
                            If currentPolygon.Points.Count >= 1 Then
                                Dim lastPt As PointF = currentPolygon.Points(currentPolygon.Points.Count - 1)
                                e.Graphics.DrawLine(pen, lastPt, lastMousePosForPreview)
                            End If
                        End Using

                        ' Draw small circles at each vertex for easier selection
                        For Each pt As PointF In currentPolygon.Points
                            ' The vertex markers have a radius of 4 world units, so they grow and
                            ' shrink with the zoom.
                            Dim r As Integer = 4
                            e.Graphics.FillEllipse(Brushes.White, pt.X - r, pt.Y - r, r * 2, r * 2)
                            e.Graphics.DrawEllipse(Pens.Black, pt.X - r, pt.Y - r, r * 2, r * 2)
                        Next
                    End If

            End Select
        End If

        ' Draw selection highlight if a shape is selected
        If SelectedShape IsNot Nothing Then
            ' The outline is the shape's bounds, rounded and drawn in world coordinates. It is
            ' never part of the PNG, bitmap copy or SVG output.
            Using sp As New Pen(Color.Magenta, 2) With {.DashStyle = Drawing2D.DashStyle.Dash}
                e.Graphics.DrawRectangle(sp, Rectangle.Round(SelectedShape.Bounds()))
            End Using
        End If

    End Sub
    '----------------------------------------------------
    ' Open File
    '----------------------------------------------------
    Private Sub ToolStripOpen_Click(sender As Object, e As EventArgs) Handles ToolStripOpen.Click
        ' Passing Nothing makes FileOpen show the file dialog.
        FileOpen(Nothing)
    End Sub
    '----------------------------------------------------
    ' Save as (or Save) file
    '----------------------------------------------------
    Private Sub ToolStripSaveAs_Click(sender As Object, e As EventArgs) Handles ToolStripSaveAs.Click
        ' If a path is already remembered, this saves there without a dialog.
        FileSave()
    End Sub
    '----------------------------------------------------
    ' UNDO
    '----------------------------------------------------
    Private Sub ToolStripUndo_Click(sender As Object, e As EventArgs) Handles ToolStripUndo.Click
        ' Undo is ignored when the stack is empty.
        If UndoStack.Count > 0 Then
            ' A new list is built from the popped snapshot and becomes the live list. The
            ' selection is cleared because the selected shape may not be in it.
            Shapes = New List(Of DoodleShape)(UndoStack.Pop())
            SelectedShape = Nothing
            pix.Invalidate()
        End If
    End Sub
    '----------------------------------------------------
    ' Copy to clipboard and close
    '----------------------------------------------------
    Private Sub ToolStripButtonQuit_Click(sender As Object, e As EventArgs) Handles ToolStripButtonQuit.Click
        ' Copies the selection, or the whole drawing as a bitmap, and then closes the form. The
        ' clipboard keeps the data after closing.
        FileCopy()
        Me.Close()
    End Sub

    '----------------------------------------------------
    ' Erases object by right-click select and press erase button
    '----------------------------------------------------
    Private Sub ToolStripEraser_Click(sender As Object, e As EventArgs) Handles ToolStripEraser.Click
        ' Does the same as the Delete key: push an undo entry, remove the shape, clear the
        ' selection.
        If SelectedShape IsNot Nothing Then
            UndoStack.Push(New List(Of DoodleShape)(Shapes))
            Shapes.Remove(SelectedShape)
            SelectedShape = Nothing
            pix.Invalidate()
        End If
    End Sub
    '----------------------------------------------------
    ' New drawing / clear all
    '----------------------------------------------------
    Private Sub ToolStripNewClear_Click(sender As Object, e As EventArgs) Handles ToolStripNewClear.Click
        ' The clear is pushed first, so undo brings the shapes back. The background image and the
        ' path are not part of the undo entries.
        UndoStack.Push(New List(Of DoodleShape)(Shapes))
        Shapes.Clear()
        SelectedShape = Nothing        ' never leave the old selection
        pix.BackgroundImage = Nothing
        pix.Invalidate()
        currentFilePath = Nothing
        ToolStripStatusLabel1.Text = DoodleMessage
    End Sub
    '----------------------------------------------------
    ' Back to default Freehand sketch
    '----------------------------------------------------
    Private Sub DrawDoodle_Click(sender As Object, e As EventArgs) Handles DrawDoodle.Click
        drawMode = ShapeMode.FreehandOpen
        ' Status text for the default mode, followed by the usage hint.
        ToolStripStatusLabel1.Text = "Freehand open mode, " + DoodleMessage
    End Sub
    '----------------------------------------------------
    ' Set Draw Mode To Line
    '----------------------------------------------------
    Private Sub DrawLine_Click(sender As Object, e As EventArgs) Handles DrawLine.Click
        drawMode = ShapeMode.Line
        ToolStripStatusLabel1.Text = "Line mode"
    End Sub
    '----------------------------------------------------
    ' Set Draw Mode To Rectangle
    '----------------------------------------------------
    Private Sub DrawRectangle_Click(sender As Object, e As EventArgs) Handles DrawRectangle.Click
        drawMode = ShapeMode.Rectangle
        ToolStripStatusLabel1.Text = "Rectangle mode"
    End Sub
    '----------------------------------------------------
    ' Set Draw Mode To Ellipse
    '----------------------------------------------------
    Private Sub DrawEllipse_Click(sender As Object, e As EventArgs) Handles DrawEllipse.Click
        drawMode = ShapeMode.Ellipse
        ToolStripStatusLabel1.Text = "Ellipse mode"
    End Sub
    '----------------------------------------------------
    ' Add text string to be placed
    '----------------------------------------------------
    Private Sub ToolStripAddText_Click(sender As Object, e As EventArgs) Handles ToolStripAddText.Click
        ' InputBox returns an empty string on Cancel, so cancelling leaves the mode unchanged.
        currentText = InputBox("Enter text:", "Add Text", "Hello World")
        If currentText.Length > 0 Then
            drawMode = ShapeMode.Text
            ToolStripStatusLabel1.Text = "Text mode - click to place"
        End If
    End Sub
    '----------------------------------------------------
    ' Change the pen width
    '----------------------------------------------------
    Private Sub ToolStripPenWidth_Click(sender As Object, e As EventArgs) Handles ToolStripPenWidth.Click
        ' CInt rounds the text to a whole number, and the result is clamped to 1–20. For example,
        ' "35" gives 20 and "7.6" gives 8. Non-numeric input changes nothing.
        Dim userInputString As String = InputBox("Please enter a value between 1 and 20", "Pen width", 5)
        If IsNumeric(userInputString) Then
            myPenWidth = Math.Max(1, Math.Min(20, CInt(userInputString)))
            ToolStripPgbWidth.Value = myPenWidth
            ' Only new shapes get the new width. Existing shapes keep their own pen clones.
            CurrentPen = New Pen(Color.FromArgb(myAlpha, myUserColor), myPenWidth)
        End If
    End Sub
    '----------------------------------------------------
    ' Change alpha channel/opacity
    '----------------------------------------------------
    Private Sub ToolStripAlpha_Click(sender As Object, e As EventArgs) Handles ToolStripAlpha.Click
        ' Clamped to 1–255. For example, "0" gives 1, so the pen is never fully transparent.
        Dim userInputString As String = InputBox("Please enter a value between 1 and 255", "Alpha or Opacity", 200)
        If IsNumeric(userInputString) Then
            myAlpha = Math.Max(1, Math.Min(255, CInt(userInputString)))
            ToolStripPgbAlpha.Value = myAlpha
            CurrentPen = New Pen(Color.FromArgb(myAlpha, myUserColor), myPenWidth)
        End If
    End Sub
    '----------------------------------------------------
    ' Set DrawColor to Black
    '----------------------------------------------------
    Private Sub ToolStripColorBlack_Click(sender As Object, e As EventArgs) Handles ToolStripColorBlack.Click
        ' Each colour button sets the colour, updates the swatch and rebuilds the pen with the
        ' current alpha and width.
        myUserColor = Color.Black
        ToolStripPenColor.BackColor = myUserColor
        CurrentPen = New Pen(Color.FromArgb(myAlpha, myUserColor), myPenWidth)
    End Sub
    '----------------------------------------------------
    ' Set DrawColor to Red
    '----------------------------------------------------
    Private Sub ToolStripColorRed_Click(sender As Object, e As EventArgs) Handles ToolStripColorRed.Click
        myUserColor = Color.Red
        ToolStripPenColor.BackColor = myUserColor
        CurrentPen = New Pen(Color.FromArgb(myAlpha, myUserColor), myPenWidth)
    End Sub
    '----------------------------------------------------
    ' Set DrawColor to Green
    '----------------------------------------------------
    Private Sub ToolStripColorGreen_Click(sender As Object, e As EventArgs) Handles ToolStripColorGreen.Click
        myUserColor = Color.Green
        ToolStripPenColor.BackColor = myUserColor
        CurrentPen = New Pen(Color.FromArgb(myAlpha, myUserColor), myPenWidth)
    End Sub
    ' Set DrawColor to Blue
    '----------------------------------------------------
    Private Sub ToolStripColorBlue_Click(sender As Object, e As EventArgs) Handles ToolStripColorBlue.Click
        myUserColor = Color.Blue
        ToolStripPenColor.BackColor = myUserColor
        CurrentPen = New Pen(Color.FromArgb(myAlpha, myUserColor), myPenWidth)
    End Sub
    ' Set DrawColor to Yellow
    '----------------------------------------------------
    Private Sub ToolStripColorYellow_Click(sender As Object, e As EventArgs) Handles ToolStripColorYellow.Click
        myUserColor = Color.Yellow
        ToolStripPenColor.BackColor = myUserColor
        CurrentPen = New Pen(Color.FromArgb(myAlpha, myUserColor), myPenWidth)
    End Sub
    ' Set DrawColor to Orange
    '----------------------------------------------------
    Private Sub ToolStripColorOrange_Click(sender As Object, e As EventArgs) Handles ToolStripColorOrange.Click
        myUserColor = Color.DarkOrange
        ToolStripPenColor.BackColor = myUserColor
        CurrentPen = New Pen(Color.FromArgb(myAlpha, myUserColor), myPenWidth)
    End Sub
    ' Help function
    '----------------------------------------------------
    Private Sub ToolStripAbout_Click(sender As Object, e As EventArgs) Handles ToolStripAbout.Click
        ' Passes the form as the owner for the help display.
        GeometryHelper.ShowHelp(Me)
    End Sub

    Private Sub ToolStripCopy_Click(sender As Object, e As EventArgs) Handles ToolStripCopy.Click
        ' Copies the selected shape, or the whole drawing when nothing is selected.
        FileCopy()
    End Sub

    Private Sub ToolStripPaste_Click(sender As Object, e As EventArgs) Handles ToolStripPaste.Click
        ' Pastes shapes from the custom format, or else a clipboard image.
        FilePaste()
    End Sub

    Private Sub ToolStripPN_Click(sender As Object, e As EventArgs) Handles ToolStripPN.Click
        ' Unlike Quit, this ends the whole application after copying, not just this form.
        FileCopy()
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Runs for keys pressed anywhere on the form because KeyPreview is set in Load.
    ''' </summary>
    Private Sub frmDoodl_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        '-------------------------------------------------------------------
        ' Delete selected shape
        '-------------------------------------------------------------------
        If e.KeyCode = Keys.Delete AndAlso SelectedShape IsNot Nothing Then
            ' Pushed before the removal, so Ctrl+Z restores the deleted shape.
            UndoStack.Push(New List(Of DoodleShape)(Shapes))
            Shapes.Remove(SelectedShape)
            SelectedShape = Nothing
            pix.Invalidate()
            e.Handled = True
        End If
        '-------------------------------------------------------------------
        ' Ctrl+Z  Undo
        '-------------------------------------------------------------------
        If e.Control AndAlso e.KeyCode = Keys.Z AndAlso UndoStack.Count > 0 Then
            ' Same restore as the Undo button.
            Shapes = New List(Of DoodleShape)(UndoStack.Pop())
            SelectedShape = Nothing
            pix.Invalidate()
            e.Handled = True
        End If
        ' Enter finishes a polygon only while one is being built in polygon mode.
        If e.KeyCode = Keys.Enter AndAlso drawMode = ShapeMode.Polygon AndAlso isDrawing Then
            If currentPolygon IsNot Nothing Then
                ' Three vertices are required. The first vertex is appended to close the outline,
                ' and the mode returns to freehand open.
                If currentPolygon.Points.Count > 2 Then
                    ' Close the polygon by adding the first point at the end.
                    currentPolygon.Points.Add(currentPolygon.Points(0))
                    UndoStack.Push(New List(Of DoodleShape)(Shapes))
                    Shapes.Add(currentPolygon)
                    currentPolygon = Nothing
                    isDrawing = False
                    drawMode = ShapeMode.FreehandOpen
                    pix.Invalidate()
                    ToolStripStatusLabel1.Text = "Polygon created. Switched to Freehand Open mode."
                Else
                    MessageBox.Show("Polygon needs at least 3 vertices.", "Cannot close polygon", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                ' Enter is consumed even when there are too few vertices, and the polygon stays
                ' open for more clicks.
                e.Handled = True
            End If
        End If

        '-------------------------------------------------------------------
        ' Flip or rotate shape (if one is selected)
        '-------------------------------------------------------------------
        If SelectedShape IsNot Nothing Then
            ' Ctrl with an arrow key flips the shape, and a plain Left or Right arrow rotates it.
            ' Up and Down without Ctrl do nothing. After a Delete the selection is Nothing, so
            ' this block is skipped.
            If e.Control Then        ' Flip?
                Select Case e.KeyCode
                    Case Keys.Left, Keys.Right
                        SelectedShape.FlipHorizontal()
                        pix.Invalidate() : e.Handled = True
                    Case Keys.Up, Keys.Down
                        SelectedShape.FlipVertical()
                        pix.Invalidate() : e.Handled = True
                End Select
            Else                     ' Rotate?
                Select Case e.KeyCode
                    Case Keys.Left
                        ' Rotates by -5 or +5 on each key press.
                        SelectedShape.Rotate(-5) : pix.Invalidate() : e.Handled = True
                    Case Keys.Right
                        SelectedShape.Rotate(5) : pix.Invalidate() : e.Handled = True
                End Select
            End If
        End If
    End Sub


    '----------------------------------------------------
    ' Set DrawColor to Custom Color
    '----------------------------------------------------
    Private Sub ToolStripColorCustom_Click(sender As Object, e As EventArgs) Handles ToolStripColorCustom.Click
        ' The dialog's colour is combined with the current alpha and width.
        If ColorDialog1.ShowDialog() = DialogResult.OK Then
            myUserColor = ColorDialog1.Color
            ToolStripPenColor.BackColor = myUserColor
            CurrentPen = New Pen(Color.FromArgb(myAlpha, myUserColor), myPenWidth)
        End If
    End Sub
    ' ----- Zoom / Pan MouseWheel ------------------------------------------
    Private Sub pix_MouseWheel(sender As Object, e As MouseEventArgs) Handles pix.MouseWheel
        ' Pan horizontally with Ctrl+Shift+wheel, vertically with Ctrl+wheel, zoom with wheel
        If My.Computer.Keyboard.CtrlKeyDown AndAlso My.Computer.Keyboard.ShiftKeyDown Then
            ' Each notch pans by 20 screen pixels. Wheel up (positive Delta) lowers the offset,
            ' which moves the drawing left or up.
            panOffset.X += If(e.Delta > 0, -20, 20)
        ElseIf My.Computer.Keyboard.CtrlKeyDown Then
            panOffset.Y += If(e.Delta > 0, -20, 20)
        Else
            ' Zoom factor 10% each notch
            Dim prev = zoomFactor
            ' Each notch zooms in or out by a factor of 1.1, clamped to 0.1–10. At a limit the
            ' ratio becomes 1, so the pan below stays put.
            zoomFactor *= If(e.Delta > 0, 1.1F, 1 / 1.1F)
            zoomFactor = Math.Max(0.1F, Math.Min(zoomFactor, 10))

            ' Keep the point under the cursor stationary (basic formula)
            Dim p = e.Location
            ' The world point under the cursor is (p − pan) / prev. Setting pan = p − world × zoom
            ' keeps it under the cursor. For example, with p.X = 100, pan 0 and zoom going from 1
            ' to 1.1, pan.X becomes −10, and world 100 still maps to 100.
            panOffset.X = p.X - (p.X - panOffset.X) * (zoomFactor / prev)
            panOffset.Y = p.Y - (p.Y - panOffset.Y) * (zoomFactor / prev)
        End If
        pix.Invalidate()
    End Sub

    ' ----- Mouse enters -> grab keyboard focus (so KeyDown keeps firing) ----
    Private Sub pix_MouseEnter(sender As Object, e As EventArgs) Handles pix.MouseEnter
        ' Wheel and key events go to the focused control, so focusing pix on entry keeps zoom, pan
        ' and the shortcuts working.
        pix.Focus()
    End Sub

    Private Sub ToolStripPaintBucket_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripPaintBucket.Click
        ' Fill mode. Left clicks now fill with the current colour.
        drawMode = ShapeMode.Fill
    End Sub

    Private Sub DrawClosedSketch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DrawClosedSketch.Click
        ' Freehand closed sketches are one of the shape kinds that FillShapeAtPoint will fill.
        drawMode = ShapeMode.FreehandClosed
        ToolStripStatusLabel1.Text = "Freehand closed mode, can be filled with color."
    End Sub

    Private Sub DrawPolygon_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DrawPolygon.Click
        ' Vertices are added by clicks in MouseDown and finished by Enter in KeyDown.
        drawMode = ShapeMode.Polygon
        ToolStripStatusLabel1.Text = "Polygon mode - click vertices, press Enter to finish, Esc to cancel"
    End Sub

    Private Sub ToolStripExportSVG_Click(sender As Object, e As EventArgs) Handles ToolStripExportSVG.Click
        Dim sfd As New SaveFileDialog With {.Filter = "SVG Files|*.svg"}

        ' Exports only when the user confirms a file name.
        If sfd.ShowDialog() = DialogResult.OK Then
            ExportToSVG(sfd.FileName)
            MessageBox.Show("Exported as SVG!", "Done", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
End Class
