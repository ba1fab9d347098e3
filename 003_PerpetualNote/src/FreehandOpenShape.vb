''' <summary>
''' Keeps an open freehand stroke as a list of points, drawn as connected line segments with no
''' closing edge and no fill. Hit testing, bounds, moves, rotation and flips all work on that one
''' Points list, with rotation and flips pivoting on the centre of the current bounding box.
''' </summary>
Public Class FreehandOpenShape
    Inherits DoodleShape

    Public Property Points As New List(Of PointF)
    Public Property Angle As Single = 0.0F

    Public Overrides Sub Draw(g As Graphics)
        ' DrawLines needs at least two points, so a stroke with only one point is not drawn.
        If Points.Count > 1 Then
            Using p As New Pen(Me.Pen.Color, Me.Pen.Width)
                g.DrawLines(p, Points.ToArray())
            End Using
        End If
    End Sub

    Public Overrides Function HitTest(pt As Point) As Boolean
        ' The test pen is 6 wider than the stroke, so with a width of 2 a click up to 4 units from
        ' the line still hits.
        Using p As New Pen(Me.Pen.Color, Me.Pen.Width + 6)
            Using gp As New System.Drawing.Drawing2D.GraphicsPath()
                gp.AddLines(Points.ToArray())
                Return gp.IsOutlineVisible(pt, p)
            End Using
        End Using
    End Function

    Public Overrides Sub MoveBy(dx As Integer, dy As Integer)
        For i = 0 To Points.Count - 1
            Points(i) = New PointF(Points(i).X + dx, Points(i).Y + dy)
        Next
    End Sub

    Public Overrides Function Bounds() As RectangleF
        ' An empty stroke returns an empty rectangle, since Min and Max would throw on a sequence
        ' with no points.
        If Points.Count = 0 Then Return RectangleF.Empty
        Dim xs = Points.Select(Function(p) p.X)
        Dim ys = Points.Select(Function(p) p.Y)
        Return RectangleF.FromLTRB(xs.Min(), ys.Min(), xs.Max(), ys.Max())
    End Function

    Public Overrides Sub Rotate(angleDegrees As Single)

        Dim center As PointF = Me.Bounds.Location + New SizeF(Me.Bounds.Width / 2, Me.Bounds.Height / 2)
        For i As Integer = 0 To Me.Points.Count - 1
            Me.Points(i) = GeometryHelper.RotatePoint(Me.Points(i), center, angleDegrees)
        Next
    End Sub

    Public Overrides Sub FlipHorizontal()
        Dim xs = Points.Select(Function(p) p.X)
        Dim centerX = (xs.Min() + xs.Max()) / 2
        For i As Integer = 0 To Points.Count - 1
            Points(i) = New PointF(2 * centerX - Points(i).X, Points(i).Y)
        Next
    End Sub

    Public Overrides Sub FlipVertical()
        Dim ys = Points.Select(Function(p) p.Y)
        Dim centerY = (ys.Min() + ys.Max()) / 2
        For i As Integer = 0 To Points.Count - 1
            Points(i) = New PointF(Points(i).X, 2 * centerY - Points(i).Y)
        Next
    End Sub

End Class
