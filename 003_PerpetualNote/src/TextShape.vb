''' <summary>
''' Text label drawn in bold 16-point Arial; the font is created and the text measured with
''' TextRenderer on each Draw, HitTest and Bounds call. Draw moves the origin to the center of the
''' measured box, rotates by Angle, draws the text centered on that point, then reverses the
''' rotation and translation in the opposite order. Rotate only adds to Angle, so turns accumulate:
''' 30 and then 60 give 90. HitTest and Bounds use the unrotated box at Location, so a rotated label
''' is still selected by that box.
''' </summary>
Public Class TextShape
    Inherits DoodleShape
    Public Property Location As PointF
    Public Property Text As String
    Public Property Color As Color
    Public Property Angle As Single = 0

    Public Overrides Sub Draw(ByVal g As Graphics)
        Using brush As New SolidBrush(Color)
            Using f As New Font("Arial", 16, FontStyle.Bold)
                Dim size As Size = TextRenderer.MeasureText(Text, f)

                ' Move origin to center of text
                Dim center As New PointF(Location.X + size.Width / 2, Location.Y + size.Height / 2)
                g.TranslateTransform(center.X, center.Y)
                g.RotateTransform(Angle)

                ' Draw text centered
                g.DrawString(Text, f, brush, -size.Width / 2, -size.Height / 2)

                ' Undo only this shape's translate and rotate, keeping the caller's pan and zoom.
                g.RotateTransform(-Angle)
                g.TranslateTransform(-center.X, -center.Y)
            End Using
        End Using

    End Sub

    Public Overrides Function HitTest(ByVal pt As Point) As Boolean
        Using f As New Font("Arial", 16, FontStyle.Bold)
            Dim size As Size = TextRenderer.MeasureText(Text, f)
            Dim rect As New Rectangle(Point.Round(Location), size)   ' simple hit region
            Return rect.Contains(pt)
        End Using
    End Function

    Public Overrides Sub MoveBy(ByVal dx As Integer, ByVal dy As Integer)
        Location = New PointF(Location.X + dx, Location.Y + dy)
    End Sub

    Public Overrides Function Bounds() As RectangleF
        Using f As New Font("Arial", 16, FontStyle.Bold)
            Dim size As Size = TextRenderer.MeasureText(Text, f)
            Return New RectangleF(Location, size)
        End Using
    End Function

    Public Overrides Sub Rotate(ByVal angleDegrees As Single)
        Me.Angle += angleDegrees
    End Sub
End Class
