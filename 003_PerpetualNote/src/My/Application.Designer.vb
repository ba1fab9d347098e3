Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.PerpetualNote.frmMain
        End Sub
    End Class
End Namespace
