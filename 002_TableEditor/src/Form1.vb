' Edits a table held as RTF in the rich text box rtb by turning it into a two-dimensional string
' array, reshaping the array and writing a fresh RTF table back. Each toolbar command types the
' InsertThis marker at the caret. RtfTableToArray then reads the cells, and GetCurRow or GetCurCol
' find the marker's row or column by searching rtb.Rtf for FindThis. An Add or Delete helper
' reshapes the array, and ArrayToRtfTable replaces the whole box content. Arrays carry one spare
' trailing row and column that is never rendered, and the shift loops in the helpers rely on it.
' The clipboard is read on load and written on close.
Imports System.Text.RegularExpressions

Public Class Form1
    ''' <summary>
    ''' Shown in the help box title.
    ''' </summary>
    Private gProgVer As String = "1.3"
    ''' <summary>
    ''' Typed at the caret by every table command so the current cell can be found later; it travels
    ''' inside the cell text through the array round trip.
    ''' </summary>
    Public InsertThis As String = "§"
    ''' <summary>
    ''' Text searched for in rtb.Rtf to locate the InsertThis marker; insert and duplicate commands
    ''' remove it from the rebuilt RTF afterwards.
    ''' </summary>
    Public FindThis As String = "\'a7"

    ''' <summary>
    ''' Returns the 1-based column of the first marker by cutting out the table paragraph around it
    ''' and counting \cell words before it. Example: a marker in the third cell has two \cell before
    ''' it, so the result is 3. On an exception the message is shown and the function returns its
    ''' default value 0, which callers treat as no position.
    ''' </summary>
    Private Function GetCurCol() As Integer
        Dim rowText As String

        Try
            Dim str As String
            Dim markerPos, CurCol As Integer

            str = rtb.Rtf
            Const TableParagraph As String = "\pard\intbl"
            Dim rowStart, rowEnd As Integer
            markerPos = InStr(str, FindThis)
            ' The slice starts at the table paragraph rather than at \trowd, so the \cellx
            ' boundary words, which also contain \cell, are not counted.
            rowStart = InStrRev(str, TableParagraph, markerPos)
            rowEnd = InStr(markerPos, str, "\row")
            rowText = str.Substring(rowStart, rowEnd - rowStart)

            markerPos = InStr(rowText, FindThis)
            Dim cellPos As Integer
            cellPos = 1
            CurCol = 0
            ' cellPos starts at 1 and each search begins one past the last hit; InStr returns 0
            ' when no further \cell follows, which ends the loop.
            Do While cellPos <> 0
                cellPos = InStr(cellPos + 1, rowText, "\cell")
                If cellPos < markerPos And cellPos <> 0 Then CurCol += 1
            Loop
            GetCurCol = CurCol + 1
        Catch ex As Exception
            MessageBox.Show(ex.Message, "GetCurCol error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Function GetCurRow() As Integer
        Try
            Dim str As String
            Dim markerPos As Integer

            str = rtb.Rtf
            GetCurRow = 0
            markerPos = 0
            Dim rowStart, rowEnd As Integer
            rowStart = 0
            ' The result counts \trowd row blocks up to and including the one containing the
            ' marker, so it is 1-based. On an exception the message is shown and 0 is returned.
            Do Until markerPos > 0
                ' Each pass moves to the next \trowd and tests only the text up to that row's \row
                ' for the marker.
                rowStart = InStr(rowStart + 1, str, "\trowd")
                rowEnd = InStr(rowStart, str, "\row")
                markerPos = InStr(str.Substring(rowStart, rowEnd - rowStart), FindThis)
                GetCurRow += 1
            Loop
        Catch ex As Exception
            MessageBox.Show(ex.Message, "GetCurRow error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            GetCurRow = 0
        End Try
    End Function

    ''' <summary>
    ''' Parses the table paragraphs of rtb.Rtf into a string array with one spare row and column
    ''' beyond the cells read, and returns Nothing after an error.
    ''' </summary>
    Private Function RtfTableToArray() As String(,)
        Dim TableArray(0, 0) As String
        Try
            ' Backslashes become ¬ so control words can be matched by the regex patterns below
            ' without escaping. The RTF is split into lines so that only table paragraph lines are
            ' kept.
            Dim paras As String() = rtb.Rtf.Replace("\", "¬").Split(vbCrLf)
            Dim RtfTableStr As String = ""
            For paraIndex = 0 To paras.Length - 1
                If InStr(Trim(paras(paraIndex)), "¬pard¬intbl") > 0 Then
                    RtfTableStr += paras(paraIndex)
                End If
            Next

            RtfTableStr = RtfTableStr.Replace("¬pard¬intbl", "")
            ' Stripping paragraph formatting, borders, padding and row definitions leaves cell
            ' text separated by \cell words.
            RtfTableStr = RtfTableStr.Replace("¬sl252¬slmult1", "").Replace("¬f0¬fs22¬lang3082", "")

            RtfTableStr = Regex.Replace(RtfTableStr, "¬brdr(\w+)¬brdr(\w+)¬brdrw(\w+)", "")
            RtfTableStr = Regex.Replace(RtfTableStr, "¬trbrdr(\w+)¬brdr(\w+)¬brdrw(\w+)", "")
            RtfTableStr = Regex.Replace(RtfTableStr, "¬trpaddl(\w+)¬trpaddr(\w+)¬trpaddfl3¬trpaddfr(\w+)", "")
            RtfTableStr = Regex.Replace(RtfTableStr, "¬row¬trowd¬trgaph(\w+)¬trleft(\w+)", "")
            ' Once \cell becomes | and \row is gone, the string can be split straight into cells.
            RtfTableStr = RtfTableStr.Replace("¬cell", "|")
            RtfTableStr = RtfTableStr.Replace("¬row", "")

            ' Rows are taken as the line feeds left in the joined lines, and columns as the pieces
            ' divided by rows. Example: 2 rows of 3 cells give 6 delimiters and 7 pieces, so (7 -
            ' 1) / 2 = 3 columns.
            Dim RowCount As Integer = RtfTableStr.Split(vbLf).Length - 1
            Dim RtfTableArray() As String = RtfTableStr.Split("|")
            Dim ColCount As Integer = (RtfTableArray.Length - 1) / RowCount
            ' Upper bounds RowCount and ColCount leave the last row and column unfilled; the
            ' helpers and ArrayToRtfTable treat them as the spare.
            ReDim TableArray(RowCount, ColCount)
            Dim CellPos As Integer = 0
            For row = 0 To RowCount - 1
                For col = 0 To ColCount - 1
                    ' Cells are filled row by row, restoring backslashes in any control words left
                    ' inside the cell text.
                    TableArray(row, col) = RtfTableArray(CellPos).Replace("¬", "\")
                    CellPos += 1
                Next
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "RtfTableToArray error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Nothing tells the callers that no table was read, so they leave the box as it is.
            TableArray = Nothing
        End Try
        Return TableArray
    End Function

    ''' <summary>
    ''' Writes TableData as a complete RTF document into TargetRTB, replacing everything in it. Only
    ''' GetLength - 1 rows and columns are rendered, so the spare row and column are dropped.
    ''' </summary>
    Private Sub ArrayToRtfTable(ByRef TableData As String(,), ByVal TargetRTB As RichTextBox)
        Try
            Dim Rows As Integer = TableData.GetLength(0) - 1
            Dim Cols As Integer = TableData.GetLength(1) - 1
            Dim RtfTableStr As New Text.StringBuilder
            ' Fixed header with font and colour tables; the table rows follow directly.
            RtfTableStr.Append("{\rtf1\ansi\ansicpg1252\deff0\nouicompat\deflang1033{\fonttbl{\f0\fnil\fcharset0 Calibri;}{\f1\fswiss\fprq2\fcharset0 Calibri;}} {\colortbl ;\red255\green255\blue255;\red0\green128\blue128;\red0\green0\blue255;\red255\green0\blue0;} {\*\generator Riched20 10.0.19041}{\*\mmathPr\mdispDef1\mwrapIndent1440 }\viewkind4\uc1")
            For rowNumber = 1 To Rows
                RtfTableStr.Append("\trowd\trgaph108\trleft-108\trbrdrl\brdrs\brdrw10 " &
                            "\trbrdrt\brdrs\brdrw10 \trbrdrr\brdrs\brdrw10 \trbrdrb\brdrs\brdrw10 " &
                            "\trpaddl108\trpaddr108\trpaddfl3\trpaddfr3")
                For colNumber = 1 To Cols
                    ' Right cell boundaries in twips spread half the form width evenly across the
                    ' columns. Example: a form width of 800 and 4 columns give 800 / 2 / 4 * 20 =
                    ' 2000, so the boundaries fall at 2000, 4000, 6000 and 8000.
                    RtfTableStr.Append("\clbrdrl\brdrw10\brdrs\clbrdrt\brdrw10\brdrs\clbrdrr\brdrw10\brdrs\clbrdrb\brdrw10\brdrs" &
                                "\cellx" & CInt(Me.Width / 2 / Cols * 20 * colNumber))
                Next
                ' RtfTableToArray keeps only paragraphs with \pard\intbl, so writing it here lets
                ' a rebuilt table be read again.
                RtfTableStr.Append("\pard\intbl\brdrl\brdrs\brdrw10 " &
                             "\brdrt\brdrs\brdrw10 \brdrr\brdrs\brdrw10 \brdrb\brdrs\brdrw10 " &
                             "\sl276\slmult1")
                For colNumber = 1 To Cols
                    ' Cells that hold Nothing, such as those of a new table, concatenate as empty
                    ' text.
                    RtfTableStr.Append(TableData(rowNumber - 1, colNumber - 1) & "\cell")
                Next
                RtfTableStr.Append("\row ")
            Next
            RtfTableStr.Append("\pard\f0\fs17}")
            ' The replace removes runs of four spaces anywhere in the output, cell text included.
            TargetRTB.Rtf = RtfTableStr.ToString.Replace("    ", "")
        Catch ex As Exception
            MessageBox.Show(ex.Message, "ArrayToRtfTable error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Returns a copy one column wider with a column at index NewColumnPos. Mode "i" makes it
    ''' empty, mode "d" copies the source column at that index, and later columns shift right,
    ''' pushing out the spare. Example: columns 0, 1, 2 plus spare with NewColumnPos 1 in mode d
    ''' become 0, 1, 1, 2 with a new unfilled spare.
    ''' </summary>
    Private Function AddColumnToArray(ByVal SourceArray As String(,), ByVal NewColumnPos As Integer, ByVal mode As String) As String(,)
        Dim SourceRows As Integer = SourceArray.GetLength(0) - 1
        Dim SourceCols As Integer = SourceArray.GetLength(1) - 1
        Dim NewArray(SourceRows, SourceCols + 1) As String
        Try
            For rowIndex = 0 To SourceRows
                For colIndex = 0 To SourceCols
                    If colIndex < NewColumnPos Then
                        NewArray(rowIndex, colIndex) = SourceArray(rowIndex, colIndex)
                    ElseIf colIndex = NewColumnPos Then
                        If mode = "i" Then NewArray(rowIndex, colIndex) = ""
                        If mode = "d" Then NewArray(rowIndex, colIndex) = SourceArray(rowIndex, colIndex)
                    ElseIf colIndex > NewColumnPos Then
                        NewArray(rowIndex, colIndex) = SourceArray(rowIndex, colIndex - 1)
                    End If
                Next
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "AddColumnToArray error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return NewArray
    End Function

    ''' <summary>
    ''' Returns a copy one column narrower, with ColumnPos 1-based. Indices below ColumnPos are
    ''' copied in place, then each later index is written one slot left, overwriting index ColumnPos
    ''' - 1. Example: ColumnPos 2 over 0, 1, 2 and spare yields 0, 2 and spare.
    ''' </summary>
    Private Function DeleteColumnFromArray(ByVal SourceArray As String(,), ByVal ColumnPos As Integer) As String(,)
        Dim SourceRows As Integer = SourceArray.GetLength(0) - 1
        Dim SourceCols As Integer = SourceArray.GetLength(1) - 1
        Dim NewArray(SourceRows, SourceCols - 1) As String
        Try
            For rowIndex = 0 To SourceRows
                For colIndex = 0 To SourceCols
                    If colIndex < ColumnPos Then
                        NewArray(rowIndex, colIndex) = SourceArray(rowIndex, colIndex)
                    ElseIf colIndex >= ColumnPos Then
                        NewArray(rowIndex, colIndex - 1) = SourceArray(rowIndex, colIndex)
                    End If
                Next
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "DeleteColumnFromArray error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return NewArray
    End Function

    ''' <summary>
    ''' Row counterpart of AddColumnToArray, except that mode d fills index NewRowPos from the row
    ''' above it. Example: NewRowPos 2 in mode d turns rows 0, 1, 2 plus spare into 0, 1, 1, 2; in
    ''' mode i they become 0, 1, empty, 2.
    ''' </summary>
    Private Function AddRowToArray(ByVal SourceArray As String(,), ByVal NewRowPos As Integer, ByVal mode As String) As String(,)
        Dim SourceRows As Integer = SourceArray.GetLength(0) - 1
        Dim SourceCols As Integer = SourceArray.GetLength(1) - 1
        Dim NewArray(SourceRows + 1, SourceCols) As String
        Try
            For colIndex = 0 To SourceCols
                For rowIndex = 0 To SourceRows
                    If rowIndex < NewRowPos Then
                        NewArray(rowIndex, colIndex) = SourceArray(rowIndex, colIndex)
                    ElseIf rowIndex = NewRowPos Then
                        If mode = "i" Then NewArray(rowIndex, colIndex) = ""
                        If mode = "d" Then NewArray(rowIndex, colIndex) = SourceArray(rowIndex - 1, colIndex)
                    ElseIf rowIndex > NewRowPos Then
                        NewArray(rowIndex, colIndex) = SourceArray(rowIndex - 1, colIndex)
                    End If
                Next
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "AddRowToArray error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return NewArray
    End Function

    ''' <summary>
    ''' Row counterpart of DeleteColumnFromArray: RowPos is 1-based, and row index RowPos - 1 is the
    ''' one overwritten.
    ''' </summary>
    Private Function DeleteRowFromArray(ByVal SourceArray As String(,), ByVal RowPos As Integer) As String(,)
        Dim SourceRows As Integer = SourceArray.GetLength(0) - 1
        Dim SourceCols As Integer = SourceArray.GetLength(1) - 1
        Dim NewArray(SourceRows - 1, SourceCols) As String
        Try
            For colIndex = 0 To SourceCols
                For rowIndex = 0 To SourceRows
                    If rowIndex < RowPos Then
                        NewArray(rowIndex, colIndex) = SourceArray(rowIndex, colIndex)
                    ElseIf rowIndex >= RowPos Then
                        NewArray(rowIndex - 1, colIndex) = SourceArray(rowIndex, colIndex)
                    End If
                Next
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "DeleteRowFromArray error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return NewArray
    End Function

    ''' <summary>
    ''' The command order is: type the marker, read the table, find its position, reshape, rebuild,
    ''' and only then remove FindThis. The position can only be found while the marker is still in
    ''' the RTF.
    ''' </summary>
    Public Sub InsertColumnRight()
        rtb.SelectedText = InsertThis
        Dim TableData(,) As String
        TableData = RtfTableToArray()
        If TableData Is Nothing OrElse GetCurCol() = 0 Then Return
        ' GetCurCol is 1-based, so used as an index it points just right of the current column.
        TableData = AddColumnToArray(TableData, GetCurCol(), "i")
        ArrayToRtfTable(TableData, rtb)
        rtb.Rtf = rtb.Rtf.Replace(FindThis, "")
    End Sub

    Public Sub InsertColumnLeft()
        rtb.SelectedText = InsertThis
        Dim TableData(,) As String
        TableData = RtfTableToArray()
        If TableData Is Nothing OrElse GetCurCol() = 0 Then Return
        ' Subtracting 1 gives the current column's index, so the new column goes before it.
        TableData = AddColumnToArray(TableData, GetCurCol() - 1, "i")
        ArrayToRtfTable(TableData, rtb)
        rtb.Rtf = rtb.Rtf.Replace(FindThis, "")
    End Sub

    Public Sub DeleteColumn()
        rtb.SelectedText = InsertThis
        Dim TableData(,) As String
        TableData = RtfTableToArray()
        If TableData Is Nothing OrElse GetCurCol() = 0 Then Return
        ' The 1-based position is passed as is; DeleteColumnFromArray drops index GetCurCol - 1.
        TableData = DeleteColumnFromArray(TableData, GetCurCol)
        ArrayToRtfTable(TableData, rtb)
    End Sub

    Public Sub InsertRowBelow()
        rtb.SelectedText = InsertThis
        Dim TableData(,) As String
        TableData = RtfTableToArray()
        If TableData Is Nothing OrElse GetCurRow() = 0 Then Return
        ' Used as an index, the 1-based row number places the empty row right after the current
        ' one.
        TableData = AddRowToArray(TableData, GetCurRow(), "i")
        ArrayToRtfTable(TableData, rtb)
        rtb.Rtf = rtb.Rtf.Replace(FindThis, "")
    End Sub

    Public Sub InsertRowAbove()
        rtb.SelectedText = InsertThis
        Dim TableData(,) As String
        TableData = RtfTableToArray()
        If TableData Is Nothing OrElse GetCurRow() = 0 Then Return
        ' Subtracting 1 gives the current row's index, so the empty row goes before it.
        TableData = AddRowToArray(TableData, GetCurRow() - 1, "i")
        ArrayToRtfTable(TableData, rtb)
        rtb.Rtf = rtb.Rtf.Replace(FindThis, "")
    End Sub

    Public Sub DeleteRow()
        rtb.SelectedText = InsertThis
        Dim TableData(,) As String
        TableData = RtfTableToArray()
        If TableData Is Nothing OrElse GetCurRow() = 0 Then Return
        TableData = DeleteRowFromArray(TableData, GetCurRow)
        ArrayToRtfTable(TableData, rtb)
    End Sub

    Public Sub DuplicateRow()
        rtb.SelectedText = InsertThis
        Dim TableData(,) As String
        TableData = RtfTableToArray()
        If TableData Is Nothing OrElse GetCurRow() = 0 Then Return
        ' Mode d copies the row above the given index, so passing the 1-based row number repeats
        ' the current row.
        TableData = AddRowToArray(TableData, GetCurRow(), "d")
        ArrayToRtfTable(TableData, rtb)
        rtb.Rtf = rtb.Rtf.Replace(FindThis, "")
    End Sub

    Public Sub DuplicateColumn()
        rtb.SelectedText = InsertThis
        Dim TableData(,) As String
        TableData = RtfTableToArray()
        If TableData Is Nothing OrElse GetCurCol() = 0 Then Return
        ' For columns, mode d copies the column at the given index, so the current column's
        ' 0-based index is passed.
        TableData = AddColumnToArray(TableData, GetCurCol() - 1, "d")
        ArrayToRtfTable(TableData, rtb)
        rtb.Rtf = rtb.Rtf.Replace(FindThis, "")
    End Sub

    Public Sub AddNewTable()
        Try
            ' Input is rows and columns separated by a comma; the column count is the text after
            ' the first comma, and counts over 10 are refused.
            Dim InputStr As String = InputBox("Enter number of rows and columns - separated by comma", "Row, col", "4,3")
            Dim RowNo As Integer = CInt(InputStr.Substring(0, InStr(InputStr, ",")))
            Dim ColNo As Integer = CInt(InputStr.Substring(InStr(InputStr, ","), InputStr.Length - InStr(InputStr, ",")))
            If RowNo > 10 Or ColNo > 10 Then
                MessageBox.Show("Too many rows/cols!", "Too many rows/cols", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            ' Upper bounds RowNo and ColNo supply the spare row and column, so RowNo by ColNo
            ' empty cells are rendered.
            Dim TableData(RowNo, ColNo) As String
            ArrayToRtfTable(TableData, rtb)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Add table error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Public Sub CopyContent()
        ' Puts the whole box content as RTF on the clipboard, not just the table or the selection.
        Clipboard.SetText(rtb.Rtf, TextDataFormat.Rtf)
    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ToolStripStatusLabel1.Text = "Copy table from Perpetual Notes, then paste here to modify. Then copy it back to Perpetual Notes."
            ' Clipboard text is loaded as RTF only when it contains a table paragraph; any
            ' exception here is ignored.
            Dim ClipContent As String = Clipboard.GetText()
            If ClipContent.Contains("\pard\intbl") Then rtb.Rtf = ClipContent
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Form1_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Closing always copies the box to the clipboard, which is how edits are handed back.
        CopyContent()
    End Sub

    ''' <summary>
    ''' Each toolbar handler only forwards to the matching public method.
    ''' </summary>
    Private Sub tlbAddNewTable_Click(sender As Object, e As EventArgs) Handles tlbAddNewTable.Click
        AddNewTable()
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
        Me.Close()
    End Sub

    Private Sub tlbPaste_Click(sender As Object, e As EventArgs) Handles tlbPaste.Click
        ' Pastes the clipboard at the caret; the row and column commands work on whatever table is
        ' then in the box.
        rtb.Paste()
    End Sub

    Private Sub tlbHelp_Click(sender As Object, e As EventArgs) Handles tlbHelp.Click
        ' Title shows gProgVer.
        MessageBox.Show("Use this utility to edit tables." & vbCrLf &
                        "If you select a table in Perpetual Notes before launching this utility, it will appear here automatically." & vbCrLf &
                        "Otherwise, copy a table in Perpetual Notes and paste here." & vbCrLf &
                        "You can use standard Ctrl+X/Ctrl+C/Ctrl+V or Ctrl+Ins/Shift+Ins commands for Cut/Copy/Paste." & vbCrLf &
                        "Though you can create new table here, formatting options are only available inside Perpetual Notes." & vbCrLf &
                        "When you close this editor, the content will be copied to clipboard so that you can paste in Pepetual Notes.",
                        "Table Editor v" & gProgVer,
                        MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
End Class
