Imports System.ComponentModel
Imports System.Text.RegularExpressions
''' <summary>
''' Edits one RTF table by round-tripping it. rtb.Rtf is parsed into a string array, a row or column
''' is added or removed there, and the whole RTF is rebuilt. The cursor is found by first typing a
''' marker into the text.
''' </summary>
Public Class frmTableEdit
    ''' <summary>
    ''' InsertThis is what gets typed at the cursor. FindThis is how § appears in RTF under code
    ''' page 1252. The two must stay a matching pair. If the table already contains §, the first
    ''' one found counts as the cursor.
    ''' </summary>
    Public InsertThis As String = "§"
    Public FindThis As String = "\'a7"


    ''' <summary>
    ''' Returns the 1-based column holding the marker by counting \cell words between the start of
    ''' its row and the marker. Example: marker in the third cell, two \cell before it, result 3.
    ''' Starting at \pard\intbl rather than \trowd keeps the \cellx boundary words out of the count,
    ''' since "\cell" would match them too. Returns 0 after the error message.
    ''' </summary>
    Private Function GetCurCol() As Integer
        ' Get current column position by groing backwrds from current (selected) position
        ' Return 0 in case of error
        Try
            Dim sel_start As Integer
            Dim start_pos As Integer
            Dim end_pos As Integer
            Dim rtf_now As String
            Dim this_row As String
            Dim cur_col_pos As Integer
            Dim col_pos As Integer

            rtf_now = rtb.Rtf

            ' get string from selection until first cell after
            sel_start = InStr(rtf_now, FindThis)

            start_pos = InStrRev(rtf_now, "\pard\intbl", sel_start)
            end_pos = InStr(sel_start, rtf_now, "\row")
            this_row = rtf_now.Substring(start_pos, end_pos - start_pos)

            sel_start = InStr(this_row, FindThis)
            cur_col_pos = 1
            col_pos = 0

            Do While cur_col_pos <> 0
                cur_col_pos = InStr(cur_col_pos + 1, this_row, "\cell")
                If cur_col_pos < sel_start And cur_col_pos <> 0 Then
                    col_pos += 1
                End If
            Loop
            GetCurCol = col_pos + 1
        Catch ex As Exception
            MessageBox.Show(ex.Message, "GetCurCol error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Returns the 1-based row holding the marker by walking \trowd blocks from the top until one
    ''' contains it. After an error, 0 is returned.
    ''' </summary>
    Private Function GetCurRow() As Integer
        ' Get current row by searching from start
        Dim marker_pos As Integer
        Dim cur_row As Integer
        Try
            Dim start_pos As Integer
            Dim end_pos As Integer
            Dim rtf_now As String
            Dim this_row As String

            rtf_now = rtb.Rtf

            cur_row = 0
            marker_pos = 0
            start_pos = 0
            Do While marker_pos <= 0

                'get string for row
                start_pos = InStr(start_pos + 1, rtf_now, "\trowd")
                end_pos = InStr(start_pos, rtf_now, "\row")
                this_row = rtf_now.Substring(start_pos, end_pos - start_pos)

                ' check whether this text is the current row
                marker_pos = InStr(this_row, FindThis)

                cur_row += 1
            Loop
        Catch ex As Exception
            MessageBox.Show(ex.Message, "GetCurRow error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            cur_row = 0
        End Try
        Return cur_row
    End Function

    ''' <summary>
    ''' The result is one larger than the table in each dimension, and its last row and column stay
    ''' Nothing. ArrayToRtfTable and the Add/Delete helpers all take GetLength - 1 as the real
    ''' count, so every array passed between them must keep this spare row and column.
    ''' </summary>
    Private Function RtfTableToArray() As String(,)
        ' Return rows and cols as determined by RTF string
        Dim target_array(0, 0) As String
        Try
            Dim rtf_now() As String
            Dim rtf_row As String
            Dim rows As Integer
            Dim cols As Integer
            Dim array_content() As String
            Dim array_pos As Integer

            ' Backslashes become ¬ so the patterns below need no regex escaping; each cell gets
            ' them back at the end. CrLf passed where a Char separator is expected splits at the
            ' CR only, so every kept line keeps a leading LF, and the row count relies on that.
            rtf_now = rtb.Rtf.Replace("\", "¬").Split(ControlChars.CrLf)
            rtf_row = ""
            For i = 0 To rtf_now.Length - 1
                ' Only lines holding cell text are kept, which relies on each table row's text
                ' sitting on a line of its own.
                If InStr(Trim(rtf_now(i)), "¬pard¬intbl") > 0 Then
                    rtf_row += rtf_now(i)
                End If
            Next i

            'Get cell contens
            rtf_row = rtf_row.Replace("¬pard¬intbl", "")
            rtf_row = rtf_row.Replace("¬sl252¬slmult1", "").Replace("¬f0¬fs22¬lang3082", "")

            ' Optionals for borders etc before \cell
            ' '¬trbrdrb¬brdrs¬brdrw10¬trbrdrh¬brdrs¬brdrw10¬trbrdrt¬brdrs¬brdrw10¬trbrdrr¬brdrs¬brdrw10'
            rtf_row = Regex.Replace(rtf_row, "¬brdr(\w+)¬brdr(\w+)¬brdrw(\w+)", "")
            rtf_row = Regex.Replace(rtf_row, "¬trbrdr(\w+)¬brdr(\w+)¬brdrw(\w+)", "")

            'Strip out printer commands
            rtf_row = Regex.Replace(rtf_row, "¬trpaddl(\w+)¬trpaddr(\w+)¬trpaddfl3¬trpaddfr(\w+)", "")
            rtf_row = Regex.Replace(rtf_row, "¬row¬trowd¬trgaph(\w+)¬trleft(\w+)", "")

            ' Replace \cell with something clear enough and can be used for split
            rtf_row = rtf_row.Replace("¬cell", "|")

            rtf_row = rtf_row.Replace("¬row", "")

            ' count rows
            ' each table row is on its own line, so simply count newlines
            rows = rtf_row.Split(ControlChars.Lf).Length - 1

            ' Splitting leaves one piece after the last |, hence the -1 below. Example: 3 rows of
            ' 4 cells give 12 bars, 13 pieces, cols = 12 / 3 = 4. With no table lines rows is 0,
            ' the conversion fails and Nothing is returned.
            array_content = rtf_row.Split("|")
            ' count cols
            cols = (array_content.Length - 1) / rows

            ReDim target_array(rows, cols)
            array_pos = 0
            For i = 0 To rows - 1
                For i2 = 0 To cols - 1
                    target_array(i, i2) = array_content(array_pos).Replace("¬", "\")
                    array_pos += 1
                Next i2
            Next i
        Catch ex As Exception
            MessageBox.Show(ex.Message, "RtfTableToArray error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Nothing tells the callers that no table was read, so they leave the box as it is.
            target_array = Nothing
        End Try
        Return target_array
    End Function

    ''' <summary>
    ''' Writes a fresh RTF document with one table row per array row, skipping the spare row and
    ''' column. Cell strings are appended unescaped, so they must already be RTF text as
    ''' RtfTableToArray returns it.
    ''' </summary>
    Private Sub ArrayToRtfTable(ByRef TableData(,) As String, ByVal TargetRTB As RichTextBox)
        ' NB Needs to be called ByRef so that the (unmodified) array can be
        ' added to well in tables - when doing undo using standard approach
        Try
            Dim rows As Integer
            Dim cols As Integer

            rows = TableData.GetLength(0) - 1
            cols = TableData.GetLength(1) - 1

            Dim sb As Text.StringBuilder = New Text.StringBuilder
            sb.Append("{\rtf1\ansi\ansicpg1252\deff0\nouicompat\deflang1033{\fonttbl{\f0\fnil\fcharset0 Calibri;}{\f1\fswiss\fprq2\fcharset0 Calibri;}}" &
            " {\colortbl ;\red255\green255\blue255;\red0\green128\blue128;\red0\green0\blue255;\red255\green0\blue0;}" &
            " {\*\generator Riched20 10.0.19041}{\*\mmathPr\mdispDef1\mwrapIndent1440 }\viewkind4\uc1")
            For i = 1 To rows
                sb.Append("\trowd\trgaph108\trleft-108" &
                    "\trbrdrl\brdrs\brdrw10 " &
                    "\trbrdrt\brdrs\brdrw10 " &
                    "\trbrdrr\brdrs\brdrw10 " &
                    "\trbrdrb\brdrs\brdrw10 " &
                    "\trpaddl108\trpaddr108\trpaddfl3\trpaddfr3")
                For i2 = 1 To cols
                    sb.Append("\clbrdrl\brdrw10\brdrs" &
                    "\clbrdrt\brdrw10\brdrs" &
                    "\clbrdrr\brdrw10\brdrs" &
                    "\clbrdrb\brdrw10\brdrs" &
                    "\cellx" & CInt(Me.Width / 2 / cols * 20 * i2))
                Next
                sb.Append("\pard\intbl\brdrl\brdrs\brdrw10 " &
                    "" &
                        "\brdrt\brdrs\brdrw10 " &
                        "\brdrr\brdrs\brdrw10 " &
                        "\brdrb\brdrs\brdrw10 " &
                        "\sl276\slmult1")
                For i2 = 1 To cols
                    sb.Append(TableData(i - 1, i2 - 1) & "\cell")
                Next
                sb.Append("\row ")
            Next i
            sb.Append("\pard\f0\fs17}")
            ' Every run of four spaces is removed, inside cell text as well.
            TargetRTB.Rtf = sb.ToString.Replace("    ", "")
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ArrayToRtfTable error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' NewColumnPos is the 0-based index the new column takes; later columns shift right by one.
    ''' Mode "i" leaves it empty and "d" copies the column at that index, so the copy sits right of
    ''' the original; any other mode leaves it Nothing. The target's last column is never written
    ''' and becomes the new spare.
    ''' </summary>
    Private Function AddColumnToArray(ByVal SourceArray(,) As String, ByVal NewColumnPos As Integer, ByVal mode As String) As String(,)
        ' +1 to cater for no 1 index
        Dim rows As Integer = SourceArray.GetLength(0) - 1
        Dim cols As Integer = SourceArray.GetLength(1) - 1
        Dim target_array(rows, cols + 1) As String
        Try
            For i = 0 To rows
                For i2 = 0 To cols
                    ' copy original column/s to before new column
                    If i2 < NewColumnPos Then
                        target_array(i, i2) = SourceArray(i, i2)
                    ElseIf i2 = NewColumnPos Then
                        ' i1 equals column no to be added i
                        If mode = "i" Then
                            ' Blank column when in ert
                            target_array(i, i2) = ""
                            ' Duplicate column on duplicate
                        End If
                        If mode = "d" Then
                            target_array(i, i2) = SourceArray(i, i2)
                        End If
                    ElseIf i2 > NewColumnPos Then
                        ' Use i2 -1 to recreate
                        target_array(i, i2) = SourceArray(i, i2 - 1)
                    End If
                Next
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "AddColumnToArray error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return target_array
    End Function

    ''' <summary>
    ''' ColumnPos is 1-based: the column at index ColumnPos - 1 is overwritten and dropped. Example:
    ''' ColumnPos 2 removes the second column. ColumnPos 0 writes to index -1 and ends in the error
    ''' message.
    ''' </summary>
    Private Function DeleteColumnFromArray(ByVal SourceArray(,) As String, ByVal ColumnPos As Integer) As String(,)
        ' +1 to cater for no 1 index
        Dim rows As Integer = SourceArray.GetLength(0) - 1
        Dim cols As Integer = SourceArray.GetLength(1) - 1
        Dim target_array(rows, cols - 1) As String
        Try
            For i = 0 To rows
                For i2 = 0 To cols
                    ' copy original column/s to before column to delete
                    If i2 < ColumnPos Then
                        target_array(i, i2) = SourceArray(i, i2)
                    ElseIf i2 >= ColumnPos Then
                        ' Use i2 -1 to recreate without extra column
                        target_array(i, i2 - 1) = SourceArray(i, i2)
                    End If
                Next
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "DeleteColumnFromArray error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return target_array
    End Function

    ''' <summary>
    ''' Same scheme as AddColumnToArray, but here i walks columns and i2 rows. Mode "d" copies the
    ''' row above NewRowPos, so the copy sits below the original and NewRowPos must be at least 1.
    ''' </summary>
    Private Function AddRowToArray(ByVal SourceArray(,) As String, ByVal NewRowPos As Integer, ByVal mode As String) As String(,)
        ' +1 to cater for no 1 index
        Dim rows As Integer = SourceArray.GetLength(0) - 1
        Dim cols As Integer = SourceArray.GetLength(1) - 1
        Dim target_array(rows + 1, cols) As String
        Try
            For i = 0 To cols
                For i2 = 0 To rows
                    ' copy original row/s to before new row
                    If i2 < NewRowPos Then
                        target_array(i2, i) = SourceArray(i2, i)
                    ElseIf i2 = NewRowPos Then
                        ' i1 equals column no to be added i2
                        If mode = "i" Then
                            ' Blank row when insert
                            target_array(i2, i) = ""
                        End If
                        ' Duplicate row above on duplicate
                        If mode = "d" Then
                            target_array(i2, i) = SourceArray(i2 - 1, i)
                        End If
                    ElseIf i2 > NewRowPos Then
                        ' Use i2 -1 to recreate
                        target_array(i2, i) = SourceArray(i2 - 1, i)
                    End If
                Next
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "AddRowToArray error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return target_array
    End Function

    ''' <summary>
    ''' Same scheme as DeleteColumnFromArray: RowPos is 1-based and the row at index RowPos - 1 is
    ''' dropped.
    ''' </summary>
    Private Function DeleteRowFromArray(ByVal SourceArray(,) As String, ByVal RowPos As Integer) As String(,)
        ' +1 to cater for no 1 index
        Dim rows As Integer = SourceArray.GetLength(0) - 1
        Dim cols As Integer = SourceArray.GetLength(1) - 1
        Dim target_array(rows - 1, cols) As String
        Try
            For i = 0 To cols
                For i2 = 0 To rows
                    ' copy original column/s to before column to delete
                    If i2 < RowPos Then
                        target_array(i2, i) = SourceArray(i2, i)
                    ElseIf i2 >= RowPos Then
                        ' Use i2 -1 to recreate without extra column
                        target_array(i2 - 1, i) = SourceArray(i2, i)
                    End If
                Next
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "DeleteRowFromArray error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return target_array
    End Function

    Public Sub InsertColumnRight()
        Dim rtb_array(,) As String
        ' set the find thing to avoid error
        rtb.SelectedText = InsertThis
        rtb_array = RtfTableToArray()
        If rtb_array Is Nothing OrElse GetCurCol() = 0 Then Exit Sub
        rtb_array = AddColumnToArray(rtb_array, GetCurCol, "i")
        ArrayToRtfTable(rtb_array, rtb)
        ' The cell text carried into the rebuilt RTF still holds the marker; this removes it.
        rtb.Rtf = rtb.Rtf.Replace(FindThis, "")
    End Sub

    Public Sub InsertColumnLeft()
        Dim rtb_array(,) As String
        ' set the find thing to avoid error
        rtb.SelectedText = InsertThis
        rtb_array = RtfTableToArray()
        If rtb_array Is Nothing OrElse GetCurCol() = 0 Then Exit Sub
        ' GetCurCol - 1 is the current column's 0-based index, so the new column takes its place
        ' and the current one moves right.
        rtb_array = AddColumnToArray(rtb_array, GetCurCol - 1, "i")
        ArrayToRtfTable(rtb_array, rtb)
        rtb.Rtf = rtb.Rtf.Replace(FindThis, "")
    End Sub

    Public Sub DeleteColumn()
        Dim rtb_array(,) As String
        ' set the find thing to get on with it
        rtb.SelectedText = InsertThis
        rtb_array = RtfTableToArray()
        If rtb_array Is Nothing OrElse GetCurCol() = 0 Then Exit Sub
        rtb_array = DeleteColumnFromArray(rtb_array, GetCurCol)
        ArrayToRtfTable(rtb_array, rtb)
        ' Do not strip out find thing as we are deleting (breaks things)
    End Sub

    Public Sub InsertRowBelow()
        Dim rtb_array(,) As String
        ' set the find thing to avoid error
        rtb.SelectedText = InsertThis
        rtb_array = RtfTableToArray()
        If rtb_array Is Nothing OrElse GetCurRow() = 0 Then Exit Sub
        ' GetCurRow is 1-based, so used as a 0-based index it puts the new row directly under the
        ' current one.
        rtb_array = AddRowToArray(rtb_array, GetCurRow, "i")
        ArrayToRtfTable(rtb_array, rtb)
        rtb.Rtf = rtb.Rtf.Replace(FindThis, "")
    End Sub

    Public Sub InsertRowAbove()
        Dim rtb_array(,) As String
        ' set the find thing to avoid error
        rtb.SelectedText = InsertThis
        rtb_array = RtfTableToArray()
        If rtb_array Is Nothing OrElse GetCurRow() = 0 Then Exit Sub
        rtb_array = AddRowToArray(rtb_array, GetCurRow - 1, "i")
        ArrayToRtfTable(rtb_array, rtb)
        rtb.Rtf = rtb.Rtf.Replace(FindThis, "")
    End Sub

    Public Sub DeleteRow()
        Dim rtb_array(,) As String
        ' set the find thing to get on with it
        rtb.SelectedText = InsertThis
        rtb_array = RtfTableToArray()
        If rtb_array Is Nothing OrElse GetCurRow() = 0 Then Exit Sub
        rtb_array = DeleteRowFromArray(rtb_array, GetCurRow())
        ArrayToRtfTable(rtb_array, rtb)
        ' Do not strip out find thing - causes problems because it matches earlier Replace string
    End Sub

    Public Sub DuplicateRow()
        Dim rtb_array(,) As String
        ' set the find thing to avoid error
        rtb.SelectedText = InsertThis
        rtb_array = RtfTableToArray()
        If rtb_array Is Nothing OrElse GetCurRow() = 0 Then Exit Sub
        rtb_array = AddRowToArray(rtb_array, GetCurRow, "d")
        ArrayToRtfTable(rtb_array, rtb)
        rtb.Rtf = rtb.Rtf.Replace(FindThis, "")
    End Sub

    Public Sub DuplicateColumn()
        Dim rtb_array(,) As String
        ' set the find thing to avoid error
        rtb.SelectedText = InsertThis
        rtb_array = RtfTableToArray()
        If rtb_array Is Nothing OrElse GetCurCol() = 0 Then Exit Sub
        rtb_array = AddColumnToArray(rtb_array, GetCurCol - 1, "d")
        ArrayToRtfTable(rtb_array, rtb)
        rtb.Rtf = rtb.Rtf.Replace(FindThis, "")
    End Sub

    Public Sub AddNewTable()
        ' ADd new table
        Dim rows_cols As String
        Dim rows As Integer
        Dim cols As Integer
        Try
            rows_cols = InputBox("Enter number of rows and columns - separated by comma", "Row, col", "4,3")
            rows = rows_cols.Substring(0, InStr(rows_cols, ","))
            cols = rows_cols.Substring(InStr(rows_cols, ","), rows_cols.Length - InStr(rows_cols, ","))
            If rows > 10 Or cols > 10 Then
                MessageBox.Show("Too many rows/cols!", "Too many rows/cols", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ' One larger each way matches the spare row and column ArrayToRtfTable expects, so
            ' "4,3" yields 4 rows of 3 empty cells.
            Dim new_array(rows, cols) As String
            ArrayToRtfTable(new_array, rtb)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Add table error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub CopyContent()
        Clipboard.SetText(rtb.Rtf, TextDataFormat.Rtf)
    End Sub

    Private Sub frmTableEdit_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            Me.ToolStripStatusLabel1.Text = "Copy table from Perpetual Notes, then paste here to modify. Then copy it back to Perpetual Notes."
            Dim TableContent As String
            TableContent = Clipboard.GetText()
            ' Only clipboard text containing a table paragraph word is loaded as RTF. Errors while
            ' loading are ignored and the box stays empty.
            If TableContent.Contains("\pard\intbl") Then
                rtb.Rtf = TableContent
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Runs on every close, including the window's close box, so the clipboard is overwritten even
    ''' when nothing was edited.
    ''' </summary>
    Private Sub frmTableEdit_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
        CopyContent()
    End Sub

    Private Sub tlbInsertRowAbove_Click(sender As Object, e As EventArgs) Handles tlbInsertRowAbove.Click
        InsertRowAbove()
    End Sub

    Private Sub tlbInsertRowBelow_Click(sender As Object, e As EventArgs) Handles tlbInsertRowBelow.Click
        InsertRowBelow()
    End Sub

    Private Sub tlbDuplicateRow_Click(sender As Object, e As EventArgs) Handles tlbDuplicateRow.Click
        DuplicateRow()
    End Sub

    Private Sub tlbDeleteRow_Click(sender As Object, e As EventArgs) Handles tlbDeleteRow.Click
        DeleteRow()
    End Sub

    Private Sub tlbInsertColumnLeft_Click(sender As Object, e As EventArgs) Handles tlbInsertColumnLeft.Click
        InsertColumnLeft()
    End Sub

    Private Sub tlbInsertColumnRight_Click(sender As Object, e As EventArgs) Handles tlbInsertColumnRight.Click
        InsertColumnRight()
    End Sub

    Private Sub tlbDuplicateColumn_Click(sender As Object, e As EventArgs) Handles tlbDuplicateColumn.Click
        DuplicateColumn()
    End Sub

    Private Sub tlbDeleteColumn_Click(sender As Object, e As EventArgs) Handles tlbDeleteColumn.Click
        DeleteColumn()
    End Sub

    Private Sub tlbExit_Click(sender As Object, e As EventArgs) Handles tlbExit.Click
        ' The copy to the clipboard happens in frmTableEdit_Closing, not here.
        Close()
    End Sub

    Private Sub tlbHelp_Click(sender As Object, e As EventArgs) Handles tlbHelp.Click
        MessageBox.Show("Use this utility to edit tables." &
            ControlChars.CrLf & "If you select a table in Perpetual Notes before launching this utility, it will appear here automatically." &
            ControlChars.CrLf & "You can use standard Ctrl+X/Ctrl+C/Ctrl+V or Ctrl+Ins/Shift+Ins commands for Cut/Copy/Paste." &
            ControlChars.CrLf & "Formatting options are only available inside Perpetual Notes main editor." &
            ControlChars.CrLf & "When you close this editor, the content will be copied to clipboard so that you can paste in Pepetual Notes.", "Table Editor", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
End Class
