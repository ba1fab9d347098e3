''' <summary>
''' Dialog that reads a column count and cell width from two up-down controls, passes them to
''' frmMain.RTBAddTable, then closes; Cancel closes without inserting anything.
''' </summary>
Public Class frmTable

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnInsertTable_Click(sender As Object, e As EventArgs) Handles btnInsertTable.Click
        ' Convert.ToInt32 rounds the Decimal to the nearest even integer, so 2.5 becomes 2.
        Dim col As Int32 = Convert.ToInt32(udNumCol.Value)
        Dim wid As Int32 = Convert.ToInt32(udWidth.Value)
        frmMain.RTBAddTable(col, wid)
        Me.Close()
    End Sub

    Private Sub frmTable_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Label3.Text = "Number of rows, columns and cell size can be changed later."
    End Sub
End Class
