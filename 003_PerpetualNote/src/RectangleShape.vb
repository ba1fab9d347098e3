''' <summary>
''' Axis-aligned rectangle in an integer Rect, filled first when FillBrush is set so the outline is
''' drawn on top. Hit testing and Bounds both use Rect, and MoveBy rebuilds it at the shifted
''' position with the same size.
''' </summary>
Public Class RectangleShape
    Inherits DoodleShape
    Public Property Rect As Rectangle

    Public Overrides Sub Draw(ByVal g As Graphics)
        If Not FillBrush Is Nothing Then
            g.FillRectangle(FillBrush, Rect)
        End If
        g.DrawRectangle(Pen, Rect)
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
