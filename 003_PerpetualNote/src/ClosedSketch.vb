''' <summary>
''' Keeps a closed outline as a list of points, draws it as a polygon and fills it when a fill brush
''' is set. Moving, rotating and flipping all rewrite the Points list in place. Rotation and both
''' flips take their pivot from the current bounding box, so the shape turns or mirrors without
''' leaving its spot.
''' </summary>
Public Class ClosedSketch
    Inherits DoodleShape

    Public Property Points As New List(Of PointF)
    Public Property Angle As Single = 0.0F

    Public Overrides Sub Draw(g As Graphics)
        If Points.Count > 1 Then
            Using p As New Pen(Me.Pen.Color, Me.Pen.Width)
                g.DrawPolygon(p, Points.ToArray())
            End Using
            If Me.FillBrush IsNot Nothing Then
                ' FillBrush must be a SolidBrush or the DirectCast throws; only its colour is
                ' copied into a short-lived brush.
                Using b As New SolidBrush(DirectCast(Me.FillBrush, SolidBrush).Color)
                    g.FillPolygon(b, Points.ToArray())
                End Using
            End If
        End If
    End Sub

    Public Overrides Function HitTest(pt As Point) As Boolean
        Using gp As New System.Drawing.Drawing2D.GraphicsPath()
            gp.AddPolygon(Points.ToArray())
            ' Any point inside the polygon area counts as a hit, whether the shape is filled or
            ' not.
            Return gp.IsVisible(pt)
        End Using
    End Function

    Public Overrides Sub MoveBy(dx As Integer, dy As Integer)
        For i = 0 To Points.Count - 1
            ' PointF is a structure, so each element is replaced whole instead of edited through
            ' the indexer's copy.
            Points(i) = New PointF(Points(i).X + dx, Points(i).Y + dy)
        Next
    End Sub

    Public Overrides Function Bounds() As RectangleF
        If Points.Count = 0 Then Return RectangleF.Empty
        Dim xs = Points.Select(Function(p) p.X)
        Dim ys = Points.Select(Function(p) p.Y)
        Return RectangleF.FromLTRB(xs.Min(), ys.Min(), xs.Max(), ys.Max())
    End Function

    Public Overrides Sub Rotate(angleDegrees As Single)

        Dim center As PointF = Me.Bounds.Location + New SizeF(Me.Bounds.Width / 2, Me.Bounds.Height / 2)
        For i As Integer = 0 To Me.Points.Count - 1
            Me.Points(i) = GeometryHelper.RotatePoint(Me.Points(i), center, angleDegrees)
        Next
    End Sub

    Public Overrides Sub FlipHorizontal()
        Dim xs = Points.Select(Function(p) p.X)
        Dim centerX = (xs.Min() + xs.Max()) / 2
        For i As Integer = 0 To Points.Count - 1
            ' With x from 2 to 10, centerX is 6, so 2 maps to 10 and 10 to 2, which leaves the
            ' bounds unchanged.
            Points(i) = New PointF(2 * centerX - Points(i).X, Points(i).Y)
        Next
    End Sub

    Public Overrides Sub FlipVertical()
        Dim ys = Points.Select(Function(p) p.Y)
        Dim centerY = (ys.Min() + ys.Max()) / 2
        For i As Integer = 0 To Points.Count - 1
            Points(i) = New PointF(Points(i).X, 2 * centerY - Points(i).Y)
        Next
    End Sub

End Class
