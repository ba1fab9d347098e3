Imports Xunit
Imports Table_Editor

''' <summary>
''' Mono's RichTextBox keeps no tables, so the row and column jobs are checked on the array
''' functions that Form1's Subs hand the table to, with the positions those Subs pass.
''' </summary>
Public Class TableEditorTests
    Private Const TableRtf As String = "{\rtf1\ansi\deff0{\fonttbl{\f0 Calibri;}}\trowd\cellx2000\cellx4000\pard\intbl A1\cell A2\cell\row\trowd\cellx2000\cellx4000\pard\intbl B1\cell B2\cell\row\pard\par}"

    Private Shared Function Grid(rows As Integer, cols As Integer) As String(,)
        ' Sized one larger each way, as RtfTableToArray returns it.
        Dim a(rows, cols) As String
        For r = 0 To rows - 1
            For c = 0 To cols - 1
                a(r, c) = Chr(65 + r) & (c + 1)
            Next
        Next
        Return a
    End Function

    Private Shared Function Cells(a As String(,)) As String
        Dim rows As New List(Of String)
        For r = 0 To a.GetLength(0) - 2
            Dim row As New List(Of String)
            For c = 0 To a.GetLength(1) - 2
                row.Add(a(r, c))
            Next
            rows.Add(String.Join(",", row))
        Next
        Return String.Join(";", rows)
    End Function

    Private Function Editor() As Form1
        Dim f = Table_Editor.My.MyProject.Forms.Form1
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    <Fact>
    Public Sub StartLoadsTableCodeFromClipboardAndExitCopiesItBack()
        Clipboard.SetText(TableRtf)
        Dim f = Editor()
        Assert.Contains("A1", f.rtb.Text)
        f.tlbExit.PerformClick()
        Assert.True(Clipboard.ContainsText(TextDataFormat.Rtf))
        Assert.Contains("A1", Clipboard.GetText(TextDataFormat.Rtf))
    End Sub

    <Fact>
    Public Sub AddNewTableFromRowsAndColumns()
        Clipboard.SetText("plain")
        Dim f = Editor()
        Assert.Equal("", f.rtb.Text)
        Assert.Empty(AnswerDialogs(Sub() f.tlbAddNewTable.PerformClick(), "3,2").Skip(1))
        ' Mono's RichTextBox keeps no table, but each of its rows still ends a line.
        Assert.Equal(4, f.rtb.Lines.Length)
        Dim seen = AnswerDialogs(Sub() f.tlbAddNewTable.PerformClick(), "11,2")
        Assert.Contains("Too many rows/cols!", seen(1))
        seen = AnswerDialogs(Sub() f.tlbAddNewTable.PerformClick(), "three")
        Assert.Contains("Add table error", seen(1))
        Assert.StartsWith("Table Editor v1.3", AnswerDialogs(Sub() f.tlbHelp.PerformClick()).Single())
        f.Close()
    End Sub

    <Fact>
    Public Sub RowJobs()
        Dim f = Editor()
        ' Marker in row 2 of 3: GetCurRow answers 2.
        Assert.Equal("A1,A2;B1,B2;,;C1,C2", Cells(Invoke(f, "AddRowToArray", Grid(3, 2), 2, "i")))
        Assert.Equal("A1,A2;,;B1,B2;C1,C2", Cells(Invoke(f, "AddRowToArray", Grid(3, 2), 2 - 1, "i")))
        Assert.Equal("A1,A2;B1,B2;B1,B2;C1,C2", Cells(Invoke(f, "AddRowToArray", Grid(3, 2), 2, "d")))
        Assert.Equal("A1,A2;C1,C2", Cells(Invoke(f, "DeleteRowFromArray", Grid(3, 2), 2)))
        ' With no table in the box, a row job shows its error and leaves the text there.
        For Each target In {New With {.Box = f.rtb, .Delete = f.tlbDeleteRow}, New With {.Box = PerpetualNote.My.MyProject.Forms.frmTableEdit.rtb, .Delete = PerpetualNote.My.MyProject.Forms.frmTableEdit.tlbDeleteRow}}
            target.Box.FindForm().Show()
            target.Box.Text = "keep me"
            Assert.Contains("RtfTableToArray error", AnswerDialogs(Sub() target.Delete.PerformClick()).Single())
            Assert.Contains("keep me", target.Box.Text)
            target.Box.FindForm().Close()
        Next
    End Sub

    <Fact>
    Public Sub ColumnJobs()
        Dim f = Editor()
        ' Marker in column 2 of 3: GetCurCol answers 2.
        Assert.Equal("A1,A2,,A3;B1,B2,,B3", Cells(Invoke(f, "AddColumnToArray", Grid(2, 3), 2, "i")))
        Assert.Equal("A1,,A2,A3;B1,,B2,B3", Cells(Invoke(f, "AddColumnToArray", Grid(2, 3), 2 - 1, "i")))
        Assert.Equal("A1,A2,A2,A3;B1,B2,B2,B3", Cells(Invoke(f, "AddColumnToArray", Grid(2, 3), 2 - 1, "d")))
        Assert.Equal("A1,A3;B1,B3", Cells(Invoke(f, "DeleteColumnFromArray", Grid(2, 3), 2)))
        f.Close()
    End Sub
End Class
