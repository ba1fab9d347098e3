' Names the drawing modes as integer values, numbered from FreehandOpen as zero.
Option Explicit On
Option Strict On

Public Enum ShapeMode
    FreehandOpen
    FreehandClosed
    Polygon
    Line
    Rectangle
    Ellipse
    Text
    Fill
End Enum
