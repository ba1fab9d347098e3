''' <summary>
''' The about box: the program's name and version.
''' </summary>
Public Class frmAbout
    Inherits Form

    ''' <summary>
    ''' Builds the whole dialog in code, with no designer: a fixed-size, centred box that cannot be
    ''' minimised or maximised.
    ''' </summary>
    Public Sub New()
        Text = "About Perpetual Notes"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(320, 120)
        Dim btnOK As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Dock = DockStyle.Bottom}
        ' The Fill label is added before the Bottom-docked button because later-added controls
        ' dock first, so the button takes the bottom edge and the label fills the rest.
        Controls.Add(New Label With {.Name = "lblAbout", .Text = "Perpetual Notes" & vbCrLf & "Version " & frmMain.ProgVersion, .Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter})
        Controls.Add(btnOK)
        ' Enter presses OK, and the button's DialogResult closes the box when it is shown with
        ' ShowDialog.
        AcceptButton = btnOK
    End Sub
End Class
