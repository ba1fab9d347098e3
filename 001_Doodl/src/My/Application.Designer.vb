Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.Doodl.frmDoodl
        End Sub
    End Class
End Namespace
