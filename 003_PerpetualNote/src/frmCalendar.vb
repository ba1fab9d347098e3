''' <summary>
''' A plain window with a month calendar.
''' </summary>
Public Class frmCalendar
    Inherits Form

    Public Sub New()
        Text = "Calendar"
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        Dim calendar As New MonthCalendar With {.Name = "calMonth", .Location = New Point(8, 8)}
        Controls.Add(calendar)
        ClientSize = New Size(calendar.Width + 16, calendar.Height + 16)
    End Sub
End Class
