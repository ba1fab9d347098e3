Option Strict On
Imports Newtonsoft.Json

' The flowchart that ExportNotesToFloThot writes to a .fjson file: what these types hold is the file.

''' <summary>
''' A box of the flowchart: a note (rectangle) or a tag (circle).
''' </summary>
Public Class Box
    Public Property Location As Point
    Public Property Text As String
    Public Property Size As Size
    Public Property Color As Color
    Public Property Shape As ShapeType
    ''' <summary>
    ''' The font of the text; Nothing draws it in the reader's default font.
    ''' </summary>
    <JsonIgnore>
    Public ReadOnly Property Font As Font

    Public Sub New(location As Point, text As String, font As Font)
        Me.Location = location
        Me.Text = text
        Me.Font = font
    End Sub
End Class

''' <summary>
''' A line between two boxes, each end written as its position in the flowchart's Boxes.
''' </summary>
Public Class Connection
    Public Property FromIndex As Integer
    Public Property ToIndex As Integer

    Public Sub New(fromBox As Box, toBox As Box, boxes As List(Of Box))
        FromIndex = boxes.IndexOf(fromBox)
        ToIndex = boxes.IndexOf(toBox)
    End Sub
End Class

Public Class Metadata
    Public Property Comment As String
    Public Property Version As String
End Class

''' <summary>
''' A free text label of the flowchart; the export writes none.
''' </summary>
Public Class LabelItem
End Class

Public Class FlowchartData
    Public Property Meta As Metadata
    Public Property Boxes As List(Of Box)
    Public Property Connections As List(Of Connection)
    Public Property Labels As List(Of LabelItem)
End Class
