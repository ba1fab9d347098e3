Public Class frmReplace

    Private Sub btnReplace_Click(sender As Object, e As EventArgs) Handles btnReplace.Click
        Try
            Dim strFind As String = txtFind.Text
            Dim strReplace As String = txtReplace.Text
            ' An empty find string is rejected here because String.Replace throws on an empty
            ' search value.
            If Len(strFind) < 1 Then MessageBox.Show("Find word must be 1 character or more.", "Too short", MessageBoxButtons.OK, MessageBoxIcon.Warning) : Exit Sub
            ' The replacement runs on the visible text, match by match, so the RTF markup and
            ' each match's formatting stay. Matching is case-sensitive.
            Dim rangeEnd As Integer = If(chkSelectionOnly.Checked, frmMain.rtb.SelectionStart + frmMain.rtb.SelectionLength, frmMain.rtb.TextLength)
            Dim pos As Integer = frmMain.rtb.Find(strFind, If(chkSelectionOnly.Checked, frmMain.rtb.SelectionStart, 0), rangeEnd, RichTextBoxFinds.MatchCase)
            While pos >= 0
                frmMain.rtb.Select(pos, strFind.Length)
                frmMain.rtb.SelectedText = strReplace
                rangeEnd += strReplace.Length - strFind.Length
                pos = If(pos + strReplace.Length < rangeEnd, frmMain.rtb.Find(strFind, pos + strReplace.Length, rangeEnd, RichTextBoxFinds.MatchCase), -1)
            End While
            ' Mono raises no TextChanged for a new Rtf, so the note is marked as changed here.
            frmMain.gContentChanged = True
            ' The dialog closes after a replace or an error, so each replace needs a fresh open.
            Me.Close()
        Catch exc As Exception
            MessageBox.Show(exc.Message, "Find & Replace error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Both boxes are cleared on every load, so earlier entries are not carried over.
    ''' </summary>
    Private Sub frmReplace_Load(sender As Object, e As EventArgs) Handles Me.Load
        txtFind.Text = ""
        txtReplace.Text = ""
        txtFind.Focus()
    End Sub
End Class
