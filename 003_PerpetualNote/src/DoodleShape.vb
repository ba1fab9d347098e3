' Abstract base for drawable shapes: each subclass supplies drawing, point hit testing, moving and
' bounds, and shares a Pen and an optional FillBrush. Rotation and flips do nothing unless
' overridden.
Imports System.Drawing

Public MustInherit Class DoodleShape
    Public MustOverride Sub Draw(ByVal g As Graphics)
    Public MustOverride Function HitTest(ByVal pt As Point) As Boolean
    Public MustOverride Sub MoveBy(ByVal dx As Integer, ByVal dy As Integer)
    Public MustOverride Function Bounds() As RectangleF
    Public Property Pen As Pen
    Public Property FillBrush As Brush = Nothing
    Public Overridable Sub Rotate(ByVal angleDegrees As Single)
        ' Default no-op; override per shape
    End Sub
    Public Overridable Sub FlipHorizontal()
        ' override per shape
    End Sub

    Public Overridable Sub FlipVertical()
        ' override per shape
    End Sub

End Class
