' Shape base that adds an overridable list of PointF points for subclasses.
Imports System.Drawing

Public MustInherit Class DoodleShapeWithPoints
    Inherits DoodleShape

    Public MustOverride Property Points As List(Of PointF)
End Class
