''' <summary>
''' Names four shape kinds, whose values run from 0 for Rectangle to 3 for RoundedRectangle, in
''' declaration order.
''' </summary>
Public Enum ShapeType
    Rectangle
    Circle
    Diamond
    RoundedRectangle
End Enum
