''' <summary>
''' Flat, serializable record of one shape's data, with colours stored as ARGB integers and an empty
''' FillColor meaning no fill.
''' </summary>
<Serializable>
Public Class SerializableShape
    Public Property Type As String
    Public Property PenColor As Integer       ' ARGB vom Pen.Color
    Public Property PenWidth As Single
    Public Property Points As List(Of PointF)
    Public Property Rect As Rectangle
    Public Property Text As String
    Public Property Location As PointF
    Public Property ImageData As Byte()
    Public Property FillColor As Integer?     ' Nullable für "keine Füllung"
    Public Property Angle As Single = 0.0F
End Class
