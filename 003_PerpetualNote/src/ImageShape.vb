''' <summary>
''' Image placed by an integer Rect. DrawImage stretches the image to fill the Rect, and hit
''' testing, moving and bounds all use that same Rect. Rotation and flips remain no-ops.
''' </summary>
Public Class ImageShape
    Inherits DoodleShape
    Public Property Img As Image
    Public Property Rect As Rectangle

    Public Overrides Sub Draw(ByVal g As Graphics)
        g.DrawImage(Img, Rect)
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
