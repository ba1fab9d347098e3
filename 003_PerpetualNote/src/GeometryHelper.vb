''' <summary>
''' Two helpers. RotatePoint converts degrees to radians and applies the standard rotation formula
''' about the center, so (10,0) turned about (0,0) by 90 gives about (0,10), which is a clockwise
''' turn on a Y-down screen. ShowHelp builds a fixed RTF help page and opens it in a plain 800 by
''' 500 form named DoodlHelp, owned by the given form. It first scans Application.OpenForms for that
''' name, and if such a form is already open it does nothing, so repeated calls open no second
''' window. If setting the RTF throws, the raw markup is shown as plain text instead.
''' </summary>
Public Module GeometryHelper
    Public Function RotatePoint(p As PointF, center As PointF, angleDegrees As Single) As PointF
        Dim rad As Double = angleDegrees * Math.PI / 180.0
        Dim cosA As Double = Math.Cos(rad)
        Dim sinA As Double = Math.Sin(rad)

        Dim x As Single = p.X - center.X
        Dim y As Single = p.Y - center.Y

        Return New PointF(
            center.X + x * cosA - y * sinA,
            center.Y + x * sinA + y * cosA
        )
    End Function

    Public Sub ShowHelp(owner As Form)
        Dim rtf As String = "{\rtf1\fbidis\ansi\ansicpg1252\deff0\nouicompat\deflang2057{\fonttbl{\f0\fnil\fcharset0 Palatino Linotype;}{\f1\fnil\fcharset0 Segoe UI Symbol;}{\f2\fnil\fcharset1 Segoe UI Emoji;}{\f3\fnil Segoe UI Symbol;}{\f4\fnil\fcharset0 Calibri;}{\f5\fswiss\fprq2\fcharset0 Calibri;}}" & vbCrLf &
            "{\colortbl ;\red255\green255\blue255;\red0\green0\blue255;}" & vbCrLf &
            "{\*\generator Riched20 10.0.26100}{\*\mmathPr\msmallFrac1\mdispDef1\mwrapIndent1440 }\viewkind4\uc1 " & vbCrLf &
            "\pard\highlight1\b\f0\fs36 Doodl\highlight0\b0\f1\fs29  is a freehand sketch app. \par" & vbCrLf &
            "It is a companion of Perpetual Notes app.\par" & vbCrLf &
            "\par" & vbCrLf &
            "\highlight1 LMB\highlight0  = Left Mouse Button\par" & vbCrLf &
            "\highlight1 RMB\highlight0  = Right Mouse Button\par" & vbCrLf &
            "\highlight1 MMB\highlight0  = Middle Mouse Button or scroll wheel\par" & vbCrLf &
            "\par" & vbCrLf &
            "You can draw by \highlight1 LMB\highlight0  press & drag.\par" & vbCrLf &
            "You can select by clicking \highlight1 RMB\highlight0  on an object. Then you can drag.\par" & vbCrLf &
            "\par" & vbCrLf &
            "Selected color is shown in \f2\u9210?\u-497?\f3  \f1 in toolbar. You can select color from palette. \par" & vbCrLf &
            "\par" & vbCrLf &
            "Some objects can be filled with color using paint bucket tool.\par" & vbCrLf &
            "\par" & vbCrLf &
            "To draw polygon, drag a line and then click to create vertices. Press Enter to close the polygon.\par" & vbCrLf &
            "\par" & vbCrLf &
            "Arrow keys rotate selected objects.\par" & vbCrLf &
            "Ctrl + Arrow keys flips (horizontally & vertically) selected objects.\par" & vbCrLf &
            "MMB scrolls zoom in/out.\par" & vbCrLf &
            "Ctrl + MMB = pan vertically\par" & vbCrLf &
            "Ctrl + Shift + MMB = pan horizontally\par" & vbCrLf &
            "\par" & vbCrLf &
            "Following table shows which operations are possible on what shapes.\par" & vbCrLf &
            "\par" & vbCrLf &
            "\f4\fs24\lang1033   \par" & vbCrLf &
            "\trowd\trgaph108\trleft-108\trqc\trbrdrl\brdrs\brdrw10 \trbrdrt\brdrs\brdrw10 \trbrdrr\brdrs\brdrw10 \trbrdrb\brdrs\brdrw10 \trpaddl108\trpaddr108\trpaddfl3\trpaddfr3" & vbCrLf &
            "\clbrdrl\brdrw10\brdrs\clbrdrt\brdrw10\brdrs\clbrdrr\brdrw10\brdrs\clbrdrb\brdrw10\brdrs \cellx1750\clbrdrl\brdrw10\brdrs\clbrdrt\brdrw10\brdrs\clbrdrr\brdrw10\brdrs\clbrdrb\brdrw10\brdrs \cellx3500\clbrdrl\brdrw10\brdrs\clbrdrt\brdrw10\brdrs\clbrdrr\brdrw10\brdrs\clbrdrb\brdrw10\brdrs \cellx5250\clbrdrl\brdrw10\brdrs\clbrdrt\brdrw10\brdrs\clbrdrr\brdrw10\brdrs\clbrdrb\brdrw10\brdrs \cellx7000 " & vbCrLf &
            "\pard\intbl\brdrl\brdrs\brdrw10 \brdrt\brdrs\brdrw10 \brdrr\brdrs\brdrw10 \brdrb\brdrs\brdrw10 \sl276\slmult1\b\f5\fs26\lang3082 Shape type\cell Fill\cell Rotation\cell Flip\cell\row\trowd\trgaph108\trleft-108\trqc\trbrdrl\brdrs\brdrw10 \trbrdrt\brdrs\brdrw10 \trbrdrr\brdrs\brdrw10 \trbrdrb\brdrs\brdrw10 \trpaddl108\trpaddr108\trpaddfl3\trpaddfr3" & vbCrLf &
            "\clbrdrl\brdrw10\brdrs\clbrdrt\brdrw10\brdrs\clbrdrr\brdrw10\brdrs\clbrdrb\brdrw10\brdrs \cellx1750\clbrdrl\brdrw10\brdrs\clbrdrt\brdrw10\brdrs\clbrdrr\brdrw10\brdrs\clbrdrb\brdrw10\brdrs \cellx3500\clbrdrl\brdrw10\brdrs\clbrdrt\brdrw10\brdrs\clbrdrr\brdrw10\brdrs\clbrdrb\brdrw10\brdrs \cellx5250\clbrdrl\brdrw10\brdrs\clbrdrt\brdrw10\brdrs\clbrdrr\brdrw10\brdrs\clbrdrb\brdrw10\brdrs \cellx7000 " & vbCrLf &
            "\pard\intbl\brdrl\brdrs\brdrw10 \brdrt\brdrs\brdrw10 \brdrr\brdrs\brdrw10 \brdrb\brdrs\brdrw10 \sl276\slmult1\b0\f4\fs22 freehand open\cell no\cell yes\cell yes\cell\row\trowd\trgaph108\trleft-108\trqc\trbrdrl\brdrs\brdrw10 \trbrdrt\brdrs\brdrw10 \trbrdrr\brdrs\brdrw10 \trbrdrb\brdrs\brdrw10 \trpaddl108\trpaddr108\trpaddfl3\trpaddfr3" & vbCrLf &
            "\clbrdrl\brdrw10\brdrs\clbrdrt\brdrw10\brdrs\clbrdrr\brdrw10\brdrs\clbrdrb\brdrw10\brdrs \cellx1750\clbrdrl\brdrw10\brdrs\clbrdrt\brdrw10\brdrs\clbrdrr\brdrw10\brdrs\clbrdrb\brdrw10\brdrs \cellx3500\clbrdrl\brdrw10\brdrs\clbrdrt\brdrw10\brdrs\clbrdrr\brdrw10\brdrs\clbrdrb\brdrw10\brdrs \cellx5250\clbrdrl\brdrw10\brdrs\clbrdrt\brdrw10\brdrs\clbrdrr\brdrw10\brdrs\clbrdrb\brdrw10\brdrs \cellx7000 " & vbCrLf &
            "\pard\intbl\brdrl\brdrs\brdrw10 \brdrt\brdrs\brdrw10 \brdrr\brdrs\brdrw10 \brdrb\brdrs\brdrw10 \sl276\slmult1  freehand closed\cell yes\cell yes\cell yes\cell\row\trowd\trgaph108\trleft-108\trqc\trbrdrl\brdrs\brdrw10 \trbrdrt\brdrs\brdrw10 \trbrdrr\brdrs\brdrw10 \trbrdrb\brdrs\brdrw10 \trpaddl108\trpaddr108\trpaddfl3\trpaddfr3" & vbCrLf &
            "\clbrdrl\brdrw10\brdrs\clbrdrt\brdrw10\brdrs\clbrdrr\brdrw10\brdrs\clbrdrb\brdrw10\brdrs \cellx1750\clbrdrl\brdrw10\brdrs\clbrdrt\brdrw10\brdrs\clbrdrr\brdrw10\brdrs\clbrdrb\brdrw10\brdrs \cellx3500\clbrdrl\brdrw10\brdrs\clbrdrt\brdrw10\brdrs\clbrdrr\brdrw10\brdrs\clbrdrb\brdrw10\brdrs \cellx5250\clbrdrl\brdrw10\brdrs\clbrdrt\brdrw10\brdrs\clbrdrr\brdrw10\brdrs\clbrdrb\brdrw10\brdrs \cellx7000 " & vbCrLf &
            "\pard\intbl\brdrl\brdrs\brdrw10 \brdrt\brdrs\brdrw10 \brdrr\brdrs\brdrw10 \brdrb\brdrs\brdrw10 \sl276\slmult1  line\cell no\cell yes\cell no\cell\row\trowd\trgaph108\trleft-108\trqc\trbrdrl\brdrs\brdrw10 \trbrdrt\brdrs\brdrw10 \trbrdrr\brdrs\brdrw10 \trbrdrb\brdrs\brdrw10 \trpaddl108\trpaddr108\trpaddfl3\trpaddfr3" & vbCrLf &
            "\clbrdrl\brdrw10\brdrs\clbrdrt\brdrw10\brdrs\clbrdrr\brdrw10\brdrs\clbrdrb\brdrw10\brdrs \cellx1750\clbrdrl\brdrw10\brdrs\clbrdrt\brdrw10\brdrs\clbrdrr\brdrw10\brdrs\clbrdrb\brdrw10\brdrs \cellx3500\clbrdrl\brdrw10\brdrs\clbrdrt\brdrw10\brdrs\clbrdrr\brdrw10\brdrs\clbrdrb\brdrw10\brdrs \cellx5250\clbrdrl\brdrw10\brdrs\clbrdrt\brdrw10\brdrs\clbrdrr\brdrw10\brdrs\clbrdrb\brdrw10\brdrs \cellx7000 " & vbCrLf &
            "\pard\intbl\brdrl\brdrs\brdrw10 \brdrt\brdrs\brdrw10 \brdrr\brdrs\brdrw10 \brdrb\brdrs\brdrw10 \sl276\slmult1  rectangle\cell yes\cell no\cell no\cell\row\trowd\trgaph108\trleft-108\trqc\trbrdrl\brdrs\brdrw10 \trbrdrt\brdrs\brdrw10 \trbrdrr\brdrs\brdrw10 \trbrdrb\brdrs\brdrw10 \trpaddl108\trpaddr108\trpaddfl3\trpaddfr3" & vbCrLf &
            "\clbrdrl\brdrw10\brdrs\clbrdrt\brdrw10\brdrs\clbrdrr\brdrw10\brdrs\clbrdrb\brdrw10\brdrs \cellx1750\clbrdrl\brdrw10\brdrs\clbrdrt\brdrw10\brdrs\clbrdrr\brdrw10\brdrs\clbrdrb\brdrw10\brdrs \cellx3500\clbrdrl\brdrw10\brdrs\clbrdrt\brdrw10\brdrs\clbrdrr\brdrw10\brdrs\clbrdrb\brdrw10\brdrs \cellx5250\clbrdrl\brdrw10\brdrs\clbrdrt\brdrw10\brdrs\clbrdrr\brdrw10\brdrs\clbrdrb\brdrw10\brdrs \cellx7000 " & vbCrLf &
            "\pard\intbl\brdrl\brdrs\brdrw10 \brdrt\brdrs\brdrw10 \brdrr\brdrs\brdrw10 \brdrb\brdrs\brdrw10 \sl276\slmult1  ellipse\cell yes\cell no\cell no\cell\row\trowd\trgaph108\trleft-108\trqc\trbrdrl\brdrs\brdrw10 \trbrdrt\brdrs\brdrw10 \trbrdrr\brdrs\brdrw10 \trbrdrb\brdrs\brdrw10 \trpaddl108\trpaddr108\trpaddfl3\trpaddfr3" & vbCrLf &
            "\clbrdrl\brdrw10\brdrs\clbrdrt\brdrw10\brdrs\clbrdrr\brdrw10\brdrs\clbrdrb\brdrw10\brdrs \cellx1750\clbrdrl\brdrw10\brdrs\clbrdrt\brdrw10\brdrs\clbrdrr\brdrw10\brdrs\clbrdrb\brdrw10\brdrs \cellx3500\clbrdrl\brdrw10\brdrs\clbrdrt\brdrw10\brdrs\clbrdrr\brdrw10\brdrs\clbrdrb\brdrw10\brdrs \cellx5250\clbrdrl\brdrw10\brdrs\clbrdrt\brdrw10\brdrs\clbrdrr\brdrw10\brdrs\clbrdrb\brdrw10\brdrs \cellx7000 " & vbCrLf &
            "\pard\intbl\brdrl\brdrs\brdrw10 \brdrt\brdrs\brdrw10 \brdrr\brdrs\brdrw10 \brdrb\brdrs\brdrw10 \sl276\slmult1  polygon\cell yes\cell yes\cell yes\cell\row\trowd\trgaph108\trleft-108\trqc\trbrdrl\brdrs\brdrw10 \trbrdrt\brdrs\brdrw10 \trbrdrr\brdrs\brdrw10 \trbrdrb\brdrs\brdrw10 \trpaddl108\trpaddr108\trpaddfl3\trpaddfr3" & vbCrLf &
            "\clbrdrl\brdrw10\brdrs\clbrdrt\brdrw10\brdrs\clbrdrr\brdrw10\brdrs\clbrdrb\brdrw10\brdrs \cellx1750\clbrdrl\brdrw10\brdrs\clbrdrt\brdrw10\brdrs\clbrdrr\brdrw10\brdrs\clbrdrb\brdrw10\brdrs \cellx3500\clbrdrl\brdrw10\brdrs\clbrdrt\brdrw10\brdrs\clbrdrr\brdrw10\brdrs\clbrdrb\brdrw10\brdrs \cellx5250\clbrdrl\brdrw10\brdrs\clbrdrt\brdrw10\brdrs\clbrdrr\brdrw10\brdrs\clbrdrb\brdrw10\brdrs \cellx7000 " & vbCrLf &
            "\pard\intbl\brdrl\brdrs\brdrw10 \brdrt\brdrs\brdrw10 \brdrr\brdrs\brdrw10 \brdrb\brdrs\brdrw10 \sl276\slmult1  text\cell no\cell yes\cell no\cell\row " & vbCrLf &
            "\pard\qc\par" & vbCrLf &
            "" & vbCrLf &
            "\pard\f1\fs29\lang2057\par" & vbCrLf &
            "Files can be saved as PNG or editable .doodl format.\par" & vbCrLf &
            "You can embed a .doodl file within Perpetual Note and then double click to edit it in Doodl.\par" & vbCrLf &
            "\par" & vbCrLf &
            "Happy drawing.\par" & vbCrLf &
            "\par" & vbCrLf &
            "{{\field{\*\fldinst{HYPERLINK www.sketchapps.example }}{\fldrslt{www.sketchapps.example\ul0\cf0}}}}\f1\fs29  \par" & vbCrLf &
            "}" & vbCrLf
        Dim existing As Form = Nothing

        For Each f As Form In Application.OpenForms
            If f.Name = "DoodlHelp" Then
                existing = f
                Exit For
            End If
        Next

        If existing Is Nothing Then
            Dim NewForm As Form = New Form()
            NewForm.Name = "DoodlHelp"
            NewForm.Text = "Doodl Help"
            NewForm.StartPosition = FormStartPosition.CenterScreen
            NewForm.Owner = owner
            NewForm.Size = New Size(800, 500)
            NewForm.MaximizeBox = False


            Dim rtb As New RichTextBox()
            rtb.Dock = DockStyle.Fill
            rtb.BorderStyle = BorderStyle.None
            ' The text goes in after Show: Mono's RichTextBox fails when it is shown already holding text.
            NewForm.Controls.Add(rtb)
            NewForm.Show()
            Try
                rtb.Rtf = rtf
            Catch ex As Exception
                rtb.Text = rtf
            End Try
        End If
    End Sub
End Module
