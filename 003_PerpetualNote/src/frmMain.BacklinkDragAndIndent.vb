Imports System.Data.SQLite
Imports System.IO.Compression
Imports RtfPipe
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

#Region "Toolbar stuff"

    Private Sub tlbRefererNote_Click(sender As Object, e As EventArgs) Handles tlbRefererNote.Click
        'jump back to the note that referred to the current one.  Unsaved changes are saved first.
        Try
            If RefererNote Is Nothing Then
                Exit Sub
            End If

            ' Save before loading the referer, because loading replaces the editor content.
            If Not IsNothing(CurrentlySelectedFile) And gContentChanged Then
                SaveCurrentFile(CurrentlySelectedFile)
            End If


            Dim strExtension As String = System.IO.Path.GetExtension(RefererNote)
            strExtension = strExtension.ToLower

            ' Only .rtf backlinks are followed. Any other extension leaves the backlink and button
            ' as they were.
            If strExtension = ".rtf" Then
                CurrentlySelectedFile = RefererNote
                LoadRichTextFile(RefererNote)
                RefererNote = Nothing
                ReferredNote = Nothing  'this is intended to block another jump before it is needed
                tlbRefererNote.Available = False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Backlink jump error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' After a failed jump, the backlink is dropped and the button is hidden.
            RefererNote = Nothing
            tlbRefererNote.Available = False
            Exit Sub
        End Try
    End Sub
#End Region

#Region "Menus"
    Private Sub NoteBoardToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NoteBoardToolStripMenuItem.Click
        frmBoard.Show()
    End Sub
#End Region

#Region "Adjust to resizing"

#End Region

#Region "Drag & drop"
    Private Sub lvFiles_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles lvFiles.ItemDrag

        ' Set the drag data and effects.
        Dim item As ListViewItem = e.Item
        ' The full path is offered as plain text. Copy means the list item itself is not removed.
        Dim strFilePath As String = FolderPathForNotes + "\" + item.Text



        Dim data As New DataObject(DataFormats.Text, strFilePath)
        Me.DoDragDrop(data, DragDropEffects.Copy)


    End Sub
#End Region


    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        AdjustAllAny()
    End Sub

    Private Sub box_KeyDown(sender As Object, e As KeyEventArgs) Handles box.KeyDown
        If e.KeyCode = Keys.Tab Then
            ' SuppressKeyPress keeps the Tab from also being typed or handled by the control.
            e.SuppressKeyPress = True

            Dim selectionStart As Integer = box.SelectionStart
            ' The selected text's length: Mono's SelectionLength overcounts a selection that holds line breaks.
            Dim selectionLength As Integer = box.SelectedText.Length

            ' With no selection, indent inserts a tab at the caret, while outdent always works on
            ' the start of the caret's line.
            If selectionLength = 0 Then
                ' Single line handling (no textbox selection)
                Dim lineStart As Integer = selectionStart
                ' Walk back to the first character of the caret's line. Lines end in CRLF, so the
                ' character after an LF starts a line.
                While lineStart > 0 AndAlso box.Text(lineStart - 1) <> vbLf
                    lineStart -= 1
                End While

                If e.Shift Then
                    ' Outdent: remove one tab or up to 4 spaces at the beginning of the line
                    If lineStart < box.TextLength AndAlso box.Text(lineStart) = vbTab Then
                        box.Text = box.Text.Remove(lineStart, 1)
                        ' The caret moves back with the removed tab, and never before the line start.
                        box.SelectionStart = Math.Max(lineStart, selectionStart - 1)
                    Else
                        Dim spacesToRemove As Integer = 0
                        ' Outdent removes either one leading tab or up to 4 leading spaces, never
                        ' both.
                        While spacesToRemove < 4 AndAlso lineStart + spacesToRemove < box.TextLength AndAlso box.Text(lineStart + spacesToRemove) = " "c
                            spacesToRemove += 1
                        End While

                        If spacesToRemove > 0 Then
                            box.Text = box.Text.Remove(lineStart, spacesToRemove)
                            ' Assigning Text resets the caret, so it is put back and clamped to
                            ' the line start. For example, with the caret at lineStart+2 and 4
                            ' spaces removed, it lands on lineStart.
                            box.SelectionStart = Math.Max(lineStart, selectionStart - spacesToRemove)
                        End If
                    End If
                Else
                    ' Indent: insert a tab at the cursor position
                    box.Text = box.Text.Insert(selectionStart, vbTab)
                    box.SelectionStart = selectionStart + 1
                End If
            Else
                ' Multiline handling (textbox selection)
                Dim selectionEnd As Integer = selectionStart + selectionLength
                ' A selection of whole lines ends after a line feed; the next line is not part of it.
                If box.Text(selectionEnd - 1) = vbLf Then selectionEnd -= 1

                Dim lineStart As Integer = selectionStart
                While lineStart > 0 AndAlso box.Text(lineStart - 1) <> vbLf
                    lineStart -= 1
                End While

                Dim lineEnd As Integer = selectionEnd
                While lineEnd < box.TextLength AndAlso box.Text(lineEnd) <> vbLf
                    lineEnd += 1
                End While

                If lineEnd < box.TextLength AndAlso selectionEnd > lineEnd Then
                    lineEnd += 1
                End If

                Dim blockLength As Integer = lineEnd - lineStart

                ' Save the content of the selected lines
                Dim selectedLines() As String = box.Text.Substring(lineStart, blockLength).Split(New String() {vbLf}, StringSplitOptions.None)

                ' Modify each line as needed (indent or outdent)
                For i As Integer = 0 To selectedLines.Length - 1
                    If e.Shift Then
                        ' Outdent: remove one tab or up to 4 spaces at the beginning of the line
                        If selectedLines(i).StartsWith(vbTab) Then
                            selectedLines(i) = selectedLines(i).Substring(1)
                        Else
                            Dim spacesToRemove As Integer = 0
                            ' Each piece still ends with its CR, so a line of only spaces and CR
                            ' stops the scan at the CR.
                            While spacesToRemove < 4 AndAlso spacesToRemove < selectedLines(i).Length AndAlso selectedLines(i)(spacesToRemove) = " "c
                                spacesToRemove += 1
                            End While

                            If spacesToRemove > 0 Then
                                selectedLines(i) = selectedLines(i).Substring(spacesToRemove)
                            End If
                        End If
                    Else
                        ' Indent: add a tab at the beginning of the line
                        selectedLines(i) = vbTab & selectedLines(i)
                    End If
                Next

                ' Reconstruct the text with modified lines
                Dim modifiedText As String = String.Join(vbLf, selectedLines)

                ' Correctly select the indented/outdented block before replacing it
                box.Select(lineStart, blockLength)
                ' Only the selected block is replaced, so the text outside it is untouched.
                box.SelectedText = modifiedText

                ' Keep the selection visible after the operation
                box.Select(lineStart, modifiedText.Length)
            End If
        End If
    End Sub

    Private Sub rtb_SelectionChanged(sender As Object, e As EventArgs) Handles rtb.SelectionChanged
        ' The same button inserts a table or modifies it, depending on whether a whole table is
        ' selected.
        If IsWholeTableSelected(rtb) = True Then
            tlbTable.ToolTipText = "Modify table"
        Else
            tlbTable.ToolTipText = "Insert table"
        End If
    End Sub
    Private Sub mnuDelimTextTable_Click(sender As Object, e As EventArgs) Handles mnuDelimTextTable.Click
        InsertClipboardAsRtfTable()
    End Sub

    Private Sub rtb_MouseDown(sender As Object, e As MouseEventArgs) Handles rtb.MouseDown
        ' A nonzero SelectionLength counts as True. Only a selection that is exactly one box
        ' symbol is toggled.
        If rtb.SelectionLength Then
            Dim s = rtb.SelectedText
            Select Case s
                Case "☐"
                    rtb.SelectedText = "☑"
                Case "☑"
                    rtb.SelectedText = "☐"
            End Select
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
