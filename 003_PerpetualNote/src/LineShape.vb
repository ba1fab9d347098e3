''' <summary>
''' Straight segment between two float points. HitTest adds the line to a temporary GraphicsPath and
''' tests it with a pen 6 pixels wider than the shape's own, so thin lines are easier to click: a
''' 2-pixel pen gives an 8-pixel test band, about 4 pixels on each side. Rotate turns both ends
''' about their midpoint with RotatePoint, so the midpoint and length stay the same. Bounds is the
''' axis-aligned box spanned by the two ends, whatever their order.
''' </summary>
Public Class LineShape
    Inherits DoodleShape
    Public Property StartPoint As PointF
    Public Property EndPoint As PointF
    Public Property Angle As Single = 0

    Public Overrides Sub Draw(ByVal g As Graphics)
        g.DrawLine(Pen, StartPoint, EndPoint)
    End Sub

    Public Overrides Function HitTest(ByVal pt As Point) As Boolean
        Using path As New Drawing2D.GraphicsPath()
            path.AddLine(StartPoint, EndPoint)
            Using wideArea As New Pen(Pen.Color, Pen.Width + 6)
                Return path.IsOutlineVisible(pt, wideArea)
            End Using
        End Using
    End Function

    Public Overrides Sub MoveBy(ByVal dx As Integer, ByVal dy As Integer)
        StartPoint = New PointF(StartPoint.X + dx, StartPoint.Y + dy)
        EndPoint = New PointF(EndPoint.X + dx, EndPoint.Y + dy)
    End Sub

    Public Overrides Function Bounds() As RectangleF
        Return RectangleF.FromLTRB(Math.Min(StartPoint.X, EndPoint.X), Math.Min(StartPoint.Y, EndPoint.Y), Math.Max(StartPoint.X, EndPoint.X), Math.Max(StartPoint.Y, EndPoint.Y))
    End Function

    Public Overrides Sub Rotate(ByVal angleDegrees As Single)
        Dim center As New PointF((StartPoint.X + EndPoint.X) / 2, (StartPoint.Y + EndPoint.Y) / 2)
        StartPoint = RotatePoint(StartPoint, center, angleDegrees)
        EndPoint = RotatePoint(EndPoint, center, angleDegrees)
    End Sub

End Class
