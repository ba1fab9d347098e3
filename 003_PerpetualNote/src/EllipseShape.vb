''' <summary>
''' Ellipse inscribed in an integer Rect, drawn with an optional fill under the outline. Hit testing
''' and Bounds use the whole Rect, so clicks in the corners outside the curve still count.
''' </summary>
Public Class EllipseShape
    Inherits DoodleShape
    Public Property Rect As Rectangle

    Public Overrides Sub Draw(ByVal g As Graphics)
        If Not FillBrush Is Nothing Then
            g.FillEllipse(FillBrush, Rect)
        End If
        g.DrawEllipse(Pen, Rect)
    End Sub

    Public Overrides Function HitTest(ByVal pt As Point) As Boolean
        Return Rect.Contains(pt)
    End Function

    Public Overrides Sub MoveBy(ByVal dx As Integer, ByVal dy As Integer)
        Rect = New Rectangle(Rect.X + dx, Rect.Y + dy, Rect.Width, Rect.Height)
    End Sub

    Public Overrides Function Bounds() As RectangleF
        Return Rect
    End Function
End Class
