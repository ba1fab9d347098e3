''' <summary>
''' A Windows Forms board on which the user places read-only note panels that show RTF or text
''' files, moves and resizes them with the mouse, and saves or reloads their arrangement as a layout
''' file. Notes come from the right-click menu, from drag and drop, or from a loaded layout, and all
''' three paths go through CreateRtfPanelAt. That method builds a Panel whose first child is a
''' RichTextBox and wires the mouse handlers. Moving and resizing share form-level fields that are
''' set on mouse down, read on mouse move and cleared on mouse up, so only one panel is moved or
''' sized at a time. Saving writes one pipe-separated line per note panel (path, x, y, width,
''' height), and loading parses those lines back into panels.
''' </summary>
Public Class frmBoard
    ''' <summary>
    ''' The panel being moved, or Nothing when no move is in progress.
    ''' </summary>
    Private draggingControl As Control = Nothing
    ''' <summary>
    ''' Where the mouse grabbed the panel, in panel coordinates. It is subtracted from the mouse
    ''' position so the panel keeps the same grab point while it moves.
    ''' </summary>
    Private dragOffset As Point
    Private resizingControl As Control = Nothing
    Private isResizing As Boolean = False
    ''' <summary>
    ''' The panel's size and the screen mouse position at the start of a resize. The new size is
    ''' this start size plus how far the mouse has moved since then.
    ''' </summary>
    Private resizeStartSize As Size
    Private resizeStartMouse As Point
    ''' <summary>
    ''' The size in pixels of the square bottom-right zone where a press starts a resize instead of
    ''' a move.
    ''' </summary>
    Private Const RESIZE_MARGIN As Integer = 10
    Private layoutFilePath As String

    ''' <summary>
    ''' Form client coordinates of the last right-click on the board, used as the position for notes
    ''' inserted from the context menu.
    ''' </summary>
    Private lastRightClickPoint As Point
    Private Sub frmBoard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Notes Board - Right click to insert note and then drag note to move/resize. Notes are read only."
        Me.DoubleBuffered = True
        Me.BackColor = Color.WhiteSmoke
        Me.KeyPreview = True
        Me.Size = New Size(1200, 800)

        ' Setup context menu
        Dim contextMenu As New ContextMenuStrip()
        contextMenu.Items.Add("Insert Note", Nothing, AddressOf InsertRtf_Click)
        Me.ContextMenuStrip = contextMenu

        ' Remember right-click location
        AddHandler Me.MouseDown, AddressOf frmBoard_MouseDown
    End Sub
    Private Sub frmBoard_MouseDown(sender As Object, e As MouseEventArgs)
        If e.Button = MouseButtons.Right Then
            ' Only right presses are recorded, because the context menu opens on a right click and
            ' the inserted note should appear where that click happened.
            lastRightClickPoint = e.Location
        End If
    End Sub
    Private Sub InsertRtf_Click(sender As Object, e As EventArgs)
        Using ofd As New OpenFileDialog()
            ofd.Filter = "Rich Text Files (*.rtf)|*.rtf|Text Files (*.txt;*.md)|*.txt;*.md"
            ofd.Title = "Select a file to insert"
            If ofd.ShowDialog() = DialogResult.OK Then
                Dim location = lastRightClickPoint
                CreateRtfPanelAt(location, ofd.FileName)
            End If
        End Using
    End Sub
    Private Sub NewRtf_Click(sender As Object, e As EventArgs)
        ' Create a new empty note
        CreateRtfPanelAt(lastRightClickPoint, "")
    End Sub
    ''' <summary>
    ''' A panelSize of Nothing gives the default 300 by 180. Because Size is a structure, Nothing
    ''' compares equal to a zero size, so a layout line with a width and height of 0 also gets the
    ''' default.
    ''' </summary>
    Private Sub CreateRtfPanelAt(location As Point, rtfPath As String, Optional panelSize As Size = Nothing)
        ' Create a panel to hold the RichTextBox and drag handle
        Dim panel As New Panel()
        If panelSize = Nothing Then
            panel.Size = New Size(300, 180)
        Else
            panel.Size = panelSize
        End If
        panel.Location = location
        panel.BorderStyle = BorderStyle.FixedSingle
        panel.BackColor = Color.White
        ' Pulls the panel back inside the client area. For example, with a client width of 1184
        ' and x = 1000, Right is 1300, so Left becomes 884. A panel wider than the client area is
        ' placed at 0.
        If panel.Right > Me.ClientSize.Width Then
            panel.Left = Math.Max(0, Me.ClientSize.Width - panel.Width)
        End If
        If panel.Bottom > Me.ClientSize.Height Then
            panel.Top = Math.Max(0, Me.ClientSize.Height - panel.Height)
        End If

        ' Create the RichTextBox
        Dim rtb As New RichTextBox()
        rtb.Dock = DockStyle.None
        ' The box sits at the panel's origin, so its mouse coordinates equal the panel's and the
        ' shared handlers can use e.Location directly.
        rtb.Location = New Point(0, 0)
        ' The box is 5 pixels smaller than the panel, which leaves a strip of the panel itself
        ' exposed at the right and bottom edges.
        rtb.Size = New Size(panel.Width - 5, panel.Height - 5)
        AddHandler panel.Resize, Sub()
                                     rtb.Size = New Size(panel.Width - 5, panel.Height - 5)
                                 End Sub


        rtb.Multiline = True
        rtb.ScrollBars = RichTextBoxScrollBars.Both
        rtb.WordWrap = False
        ' SaveLayoutToFile reads this path back from Tag.
        rtb.Tag = rtfPath ' Store path for saving later
        rtb.Font = New Font("Arial", 12)

        Try
            panel.Controls.Add(rtb)
            ' A blank path or a file that does not exist gives an empty note, not an error.
            If Not String.IsNullOrWhiteSpace(rtfPath) AndAlso IO.File.Exists(rtfPath) Then
                Dim ext = IO.Path.GetExtension(rtfPath).ToLower()

                If ext = ".rtf" Then
                    Dim rtfContent = IO.File.ReadAllText(rtfPath)
                    ' Replaces the RTF control word for centred table rows with the one for
                    ' left-aligned rows before the text is loaded.
                    rtfContent = rtfContent.Replace("\trqc", "\trql")
                    rtb.Rtf = rtfContent
                ElseIf ext = ".txt" OrElse ext = ".md" Then
                    rtb.Text = IO.File.ReadAllText(rtfPath, System.Text.Encoding.UTF8)
                Else
                    rtb.Text = "Unsupported file type: " & ext
                End If
            Else
                rtb.Clear() ' No file = empty note
            End If
        Catch ex As Exception
            ' The panel was already given the box inside the Try, so a file that fails to load
            ' still becomes a note, showing the file name and the error message.
            rtb.Text = IO.Path.GetFileName(rtfPath) & Environment.NewLine & ex.Message


        End Try

        ' Handle drag and resize
        AddHandler panel.MouseDown, Sub(s, e) Panel_MouseDown(panel, e)
        AddHandler panel.MouseMove, Sub(s, e) Panel_MouseMove(panel, e)
        AddHandler panel.MouseUp, Sub(s, e) Panel_MouseUp(panel, e)
        ' The box covers almost the whole panel, so it forwards its mouse events to the same
        ' handlers, always passing the panel rather than the sender.
        AddHandler rtb.MouseDown, Sub(s, e) Panel_MouseDown(panel, e)
        AddHandler rtb.MouseMove, Sub(s, e) Panel_MouseMove(panel, e)
        AddHandler rtb.MouseUp, Sub(s, e) Panel_MouseUp(panel, e)

        ' Add context menu for removing the panel
        Dim panelMenu As New ContextMenuStrip()
        ' The menu is attached to the box, which is what the user right-clicks. Remove takes the
        ' whole panel off the form.
        panelMenu.Items.Add("Remove", Nothing, Sub(s, ev) Me.Controls.Remove(panel))
        rtb.ContextMenuStrip = panelMenu
        ' Add to form
        Me.Controls.Add(panel)
        ' New notes go on top. Layout loading relies on this to rebuild the stacking order.
        panel.BringToFront()

    End Sub

    Private Sub Panel_MouseDown(p As Panel, e As MouseEventArgs)
        If e.Button = MouseButtons.Left Then
            p.BringToFront()
            Dim clickPoint As Point = e.Location
            If IsInResizeZone(p, clickPoint) Then
                isResizing = True
                resizingControl = p
                resizeStartSize = p.Size
                ' Stored in screen coordinates because Panel_MouseMove reads
                ' Control.MousePosition, which is also in screen coordinates.
                resizeStartMouse = p.PointToScreen(e.Location)
            Else
                draggingControl = p
                dragOffset = clickPoint
            End If
        End If
    End Sub

    Private Sub Panel_MouseMove(p As Panel, e As MouseEventArgs)
        Dim pt = e.Location
        p.Cursor = If(IsInResizeZone(p, pt), Cursors.SizeNWSE, Cursors.SizeAll)

        If draggingControl Is p AndAlso Not isResizing Then
            ' The form-relative mouse position is used instead of e.Location, which is relative to
            ' a panel that is itself moving. For example, with a grab at (20,15) and the mouse at
            ' (500,300), the panel moves to (480,285).
            Dim newPos = Me.PointToClient(Control.MousePosition)
            newPos = New Point(newPos.X - dragOffset.X, newPos.Y - dragOffset.Y)
            ' Math.Max is applied last, so a panel larger than the client area is pinned at 0.
            newPos.X = Math.Max(0, Math.Min(ClientSize.Width - p.Width, newPos.X))
            newPos.Y = Math.Max(0, Math.Min(ClientSize.Height - p.Height, newPos.Y))
            p.Location = newPos

        ElseIf isResizing AndAlso resizingControl Is p Then
            Dim currentScreenPos = Control.MousePosition
            Dim deltaX = currentScreenPos.X - resizeStartMouse.X
            Dim deltaY = currentScreenPos.Y - resizeStartMouse.Y

            ' The panel never shrinks below 80 by 50. For example, a 300 by 180 panel dragged by
            ' (-250,-40) becomes 80 by 140.
            Dim newWidth = Math.Max(80, resizeStartSize.Width + deltaX)
            Dim newHeight = Math.Max(50, resizeStartSize.Height + deltaY)
            p.Size = New Size(newWidth, newHeight)
            p.PerformLayout()
        End If
    End Sub

    Private Sub Panel_MouseUp(p As Panel, e As MouseEventArgs)
        ' Any button release ends both moving and resizing.
        draggingControl = Nothing
        resizingControl = Nothing
        isResizing = False
    End Sub

    Private Function IsInResizeZone(p As Panel, pt As Point) As Boolean
        ' For a client area of 298 by 178, the zone is x ≥ 288 and y ≥ 168.
        Return pt.X >= p.ClientSize.Width - RESIZE_MARGIN AndAlso
           pt.Y >= p.ClientSize.Height - RESIZE_MARGIN
    End Function
    Private Sub SaveLayoutToFile(path As String)
        ' Ask all panels to bring their contents to current layout
        Me.PerformLayout()

        Using writer As New IO.StreamWriter(path, False)
            ' Bottom note first: loading brings each note to the front, so the stacking comes back.
            For Each ctrl As Control In Me.Controls.Cast(Of Control).Reverse()
                ' Skips controls that are not panels, such as the menu strip.
                If TypeOf ctrl Is Panel Then
                    Dim panel = DirectCast(ctrl, Panel)
                    ' Only panels whose first child is a RichTextBox count as notes.
                    If panel.Controls.Count > 0 AndAlso TypeOf panel.Controls(0) Is RichTextBox Then
                        Dim rtb = DirectCast(panel.Controls(0), RichTextBox)
                        Dim x = panel.Left
                        Dim y = panel.Top
                        Dim w = panel.Width
                        Dim h = panel.Height
                        Dim notePath = If(TryCast(rtb.Tag, String), "")
                        ' A line looks like "a.rtf|40|60|300|180". An empty note writes an empty
                        ' first field.
                        writer.WriteLine(String.Join("|", notePath, x, y, w, h))
                    End If
                End If

            Next

        End Using
        layoutFilePath = path
        MessageBox.Show("Layout saved to " & path, "Saved", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
    Private Sub LoadLayoutFromFile(path As String)
        If Not IO.File.Exists(path) Then
            MessageBox.Show("File not found: " & path, "Load", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        ' Clear existing panels
        Me.Controls.Clear()
        ' Controls.Clear also removed the main menu, so it is added back before the notes are
        ' rebuilt.
        Me.Controls.Add(MainMenuStrip)
        For Each line In IO.File.ReadAllLines(path)
            Dim parts = line.Split("|"c)
            ' Lines with fewer than five fields are skipped, and extra fields are ignored.
            ' Integer.Parse throws if a number field is not numeric.
            If parts.Length >= 5 Then
                Dim rtfPath = parts(0)
                Dim x = Integer.Parse(parts(1))
                Dim y = Integer.Parse(parts(2))
                Dim w = Integer.Parse(parts(3))
                Dim h = Integer.Parse(parts(4))
                ' Each created panel is brought to the front, so the notes on later lines end up
                ' on top.
                CreateRtfPanelAt(New Point(x, y), rtfPath, New Size(w, h))
            End If
        Next

        layoutFilePath = path
    End Sub

    Private Sub ClearAllToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClearAllToolStripMenuItem.Click
        ' Remove only note panels
        For i = Me.Controls.Count - 1 To 0 Step -1
            If TypeOf Me.Controls(i) Is Panel Then
                Me.Controls.RemoveAt(i)
            End If
        Next
    End Sub

    Private Sub OpenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenToolStripMenuItem.Click
        Using ofd As New OpenFileDialog()
            ofd.Filter = "Layout Files (*.board)|*.board|All Files (*.*)|*.*"
            ofd.Title = "Open Layout File"
            If ofd.ShowDialog() = DialogResult.OK Then
                LoadLayoutFromFile(ofd.FileName)
            End If
        End Using
    End Sub

    Private Sub SaveAsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveAsToolStripMenuItem.Click
        Using sfd As New SaveFileDialog()
            sfd.Filter = "Layout Files (*.board)|*.board|All Files (*.*)|*.*"
            sfd.Title = "Save Layout As"
            If sfd.ShowDialog() = DialogResult.OK Then
                SaveLayoutToFile(sfd.FileName)
            End If
        End Using
    End Sub

    Private Sub CloseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CloseToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub frmBoard_DragDrop(sender As Object, e As DragEventArgs) Handles MyBase.DragDrop
        Dim file As String = Nothing
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            ' When several files are dropped, only the first becomes a note.
            Dim files() As String = DirectCast(e.Data.GetData(DataFormats.FileDrop), String())
            If files Is Nothing OrElse files.Length = 0 Then Exit Sub
            ' Text data is used as a file path as it stands. If no such file exists,
            ' CreateRtfPanelAt makes an empty note that still keeps that text as its path.
            file = files(0) ' Use the first dropped file
        ElseIf e.Data.GetDataPresent(DataFormats.Text) Then
            ' Text might be a file path (e.g. from Notepad or Explorer navigation box)
            file = e.Data.GetData(DataFormats.Text).ToString()
        Else
            Exit Sub
        End If

        ' Convert screen point to client-relative point
        Dim pos As Point = Me.PointToClient(New Point(e.X, e.Y))

        ' Create note at this location
        CreateRtfPanelAt(pos, file)
    End Sub

    Private Sub frmBoard_DragEnter(sender As Object, e As DragEventArgs) Handles MyBase.DragEnter
        ' Only file lists and text are accepted as copies. Any other data gets no effect, so it
        ' cannot be dropped.
        If e.Data.GetDataPresent(DataFormats.FileDrop) OrElse e.Data.GetDataPresent(DataFormats.Text) Then
            e.Effect = DragDropEffects.Copy
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

End Class
