Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Public Class frmHeadingTree

    Private OriginalNoteName As String

    Public Sub PopulateHeadingTree()
        ' Get the current note's path
        If frmMain.CurrentlySelectedFile Is Nothing Then
            mvw.Nodes.Clear()
            ToolStripStatusLabel1.Text = "⚠ No active note or unsaved note"
            Exit Sub
        End If
        ' Records which note the tree was built from, for the check on right-click.
        OriginalNoteName = Path.GetFileName(frmMain.CurrentlySelectedFile)
        ToolStripStatusLabel1.Text = OriginalNoteName

        ' Prevent flickering during rebuild
        mvw.BeginUpdate()

        ' The extension is compared in lower case, as the right-click jump does.
        Select Case Path.GetExtension(frmMain.CurrentlySelectedFile).ToLowerInvariant()
            Case ".md"
                LoadHeadings(frmMain.CurrentlySelectedFile, "#"c)

            Case ".org"
                LoadHeadings(frmMain.CurrentlySelectedFile, "*"c)
            Case ".rtf"
                LoadRTFHeadings(frmMain.CurrentlySelectedFile)

            Case Else
                mvw.Nodes.Clear()
        End Select

        ' This must always pair with BeginUpdate above. Any exit between the two leaves the tree
        ' not repainting.
        mvw.EndUpdate()
    End Sub

    Private Sub LoadHeadings(filePath As String, headingChar As Char)
        ' Headings come from the editor's current text, not from the file at filePath, so unsaved
        ' edits show.
        Dim lines() As String = frmMain.box.Lines    'reads Lines values directly from editing notepad box
        mvw.Nodes.Clear()

        Dim parentStack As New Stack(Of TreeNode)
        ' \s* allows zero spaces, so "#tag" becomes a level-1 heading titled "tag". Ten markers
        ' give level 9 and leave the tenth in the title. The marker must be at column 0.
        Dim headingPattern As String = $"^(\{headingChar}{{1,9}})\s*(.*)$" ' Regular expression to match Markdown headings starting with one to nine "# " characters
        'The pattern performs the following regular expression behaviors:
        '^(\#{1,9}) — Matches between one and nine hashes / asterisks at the start of the line.
        '\s* — Matches zero or more whitespace characters following before the heading text, handling cases where multiple spaces might exist.
        '(.*) — Matches and captures the heading's text.
        Dim headingRegex As New Regex(headingPattern)

        For Each line In lines
            Dim match As Match = headingRegex.Match(line)
            If match.Success Then
                ' Determine the heading level by the number of hash symbols
                Dim level As Integer = match.Groups(1).Value.Length
                Dim title As String = match.Groups(2).Value.Trim()

                ' Create a new TreeNode for the heading; its Name keeps the markers, for the jump
                Dim node As New TreeNode(title) With {.Name = match.Groups(1).Value}

                ' Adjust the stack to the current level
                While parentStack.Count >= level
                    ' Nesting follows stack depth, not marker count. After "# A", a "### B"
                    ' becomes A's child, and a later "## C" pops B and also becomes A's child.
                    parentStack.Pop()
                End While

                ' Add the node to the appropriate parent
                If parentStack.Count > 0 Then
                    parentStack.Peek().Nodes.Add(node)
                Else
                    mvw.Nodes.Add(node)
                End If

                ' Push the current node onto the stack
                parentStack.Push(node)
            End If
        Next

        ' Expand all nodes initially
        mvw.ExpandAll()
    End Sub

    ''' <span class="GENERATED-ID-ANCHOR" id="GIA-MID-2">Handles loading headings and populates mvw TreeNode</span>
    Private Sub LoadRTFHeadings(rtfFilePath As String)
        mvw.Nodes.Clear()

        ' Every break becomes one split point: "a\r\nb" and "a\nb" both give {"a", "b"}.
        Dim lines As String() = frmMain.rtb.Text.Replace(vbCr, String.Empty).Replace(vbLf, Environment.NewLine).Split(
                New String() {Environment.NewLine}, StringSplitOptions.None)
        Dim parentStack As New Stack(Of TreeNode)()

        For Each line As String In lines
            Dim trimmedLine As String = line.Trim()

            If String.IsNullOrWhiteSpace(trimmedLine) Then
                Continue For
            End If

            Dim headingLevel As Integer = CountHeadingLevel(trimmedLine)

            If headingLevel > 0 Then
                Dim text As String = trimmedLine.Substring(headingLevel).Trim()
                Dim node As New TreeNode(text) With {.Name = trimmedLine.Substring(0, headingLevel)}
                ' Array.IndexOf returns the first line with identical text, so a repeated line
                ' gets the index of its first occurrence.
                node.Tag = Array.IndexOf(lines, line)    ' This stores the original line index

                ' Adjust stack depth
                While parentStack.Count > 0 AndAlso parentStack.Count >= headingLevel
                    parentStack.Pop()
                End While

                If parentStack.Count > 0 Then
                    parentStack.Peek().Nodes.Add(node)
                Else
                    mvw.Nodes.Add(node)
                End If

                parentStack.Push(node)
            End If
        Next

        ' Expand all nodes to show whole heading structure
        mvw.ExpandAll()
    End Sub

    Private Function CountHeadingLevel(line As String) As Integer
        Dim i As Integer = 0
        While i < line.Length AndAlso line.Chars(i) = "#"c
            i += 1
        End While

        ' Only a run of "#" followed by a space counts. "### Notes" gives 3; "#tag" or a bare "##"
        ' gives 0. There is no upper limit on the level.
        If i > 0 AndAlso
            i < line.Length AndAlso
            line.Chars(i) = " "c Then
            Return i
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Counts the node and its ancestors, so a root gives 1, the same as Level + 1.
    ''' </summary>
    Private Function FindHeadingLevel(node As TreeNode) As Integer
        Dim level As Integer = 0
        While node IsNot Nothing
            level += 1
            node = node.Parent
        End While
        Return level
    End Function

    ''' <span class="GENERATED-ID-ANCHOR" id="GIA-MID-3">Implements the Find in tree option (F3)</span>
    Public Sub HighlightMatchingWords(treeView As TreeView, searchString As String)
        If searchString.Length < 3 Then
            MessageBox.Show("Search string must be at least 3 characters long.", "Find in tree")
            Exit Sub
        End If

        For Each node As TreeNode In treeView.Nodes
            HighlightNodeAndChildren(node, searchString)
        Next
    End Sub

    Private Sub HighlightNodeAndChildren(node As TreeNode, searchString As String)
        ' Case-insensitive substring match. Highlights of an earlier search are cleared.
        If node.Text.IndexOf(searchString, StringComparison.OrdinalIgnoreCase) >= 0 Then
            node.BackColor = Color.Yellow
        Else
            node.BackColor = Color.Empty
        End If

        For Each childNode As TreeNode In node.Nodes
            HighlightNodeAndChildren(childNode, searchString)
        Next
    End Sub

    ''' <span class="GENERATED-ID-ANCHOR" id="GIA-MID-4">Implements the tree copy option</span>
    Public Sub CopyTreeToClipboard(tv As TreeView)
        Try
            Dim sb As StringBuilder = New StringBuilder()

            For Each node As TreeNode In tv.Nodes
                AppendNode(sb, node, 0)
            Next
            ' Clipboard.SetText throws on an empty string, so an empty tree shows the export
            ' error. So does a clipboard held by another process.
            Clipboard.SetText(sb.ToString)

            MessageBox.Show(
                "Tree content copied to clipboard",
                "Export Tree", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            MessageBox.Show(
                "Tree export error!",
                "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' One tab per depth: a root gets 0 tabs, its child 1, a grandchild 2.
    ''' </summary>
    Private Sub AppendNode(sb As StringBuilder, node As TreeNode, level As Integer)
        ' Add indentation based on level
        sb.Append(New String(ControlChars.Tab, level))
        ' Add node text with line break
        sb.AppendLine(node.Text)

        ' Recursively process child nodes
        For Each child As TreeNode In node.Nodes
            AppendNode(sb, child, level + 1)
        Next
    End Sub

    Private Sub frmHeadingTree_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        mvw.BackColor = Color.Lavender
        OriginalNoteName = Path.GetFileName(frmMain.CurrentlySelectedFile)
        ToolStripStatusLabel1.Text = OriginalNoteName
        Me.KeyPreview = True
        Me.PopulateHeadingTree()

        ' Matches the timer, which the designer starts enabled.
        mnuAutoRefresh.Checked = True
    End Sub

    Private Sub mvw_MouseDown(sender As Object, e As MouseEventArgs) Handles mvw.MouseDown
        If e.Button = MouseButtons.Right Then
            ' Get the node at the clicked location
            Dim clickedNode As TreeNode = mvw.GetNodeAt(e.X, e.Y)
            If clickedNode IsNot Nothing Then
                mvw.SelectedNode = clickedNode
                'Test current note is the original one, else give warning
                If OriginalNoteName <> Path.GetFileName(frmMain.CurrentlySelectedFile) Then
                    ' Only file names are compared, so a same-named note in another folder passes
                    ' as the original.
                    MessageBox.Show("Heading shown is different from current note!" & vbNewLine &
                        "Please refresh heading tree first.", "Wrong heading",
                        MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                Dim noteExtension As String = Path.GetExtension(frmMain.CurrentlySelectedFile).ToLowerInvariant()
                ' Determine markdown heading prefix from the markers the heading was read with
                Dim headingText As String = clickedNode.Text
                ' The prefix is rebuilt from the node's own marker count (its Name), not from
                ' tree depth: a heading that skips a level, such as "###" directly under "#",
                ' sits at depth 2 but keeps its "### ".
                Dim totalHeadingLevel As Integer = clickedNode.Name.Length
                Dim markdownHeadingPrefix As String
                Select Case noteExtension
                    Case ".md"
                        markdownHeadingPrefix = New String("#"c, totalHeadingLevel) & " "
                    Case ".org"
                        markdownHeadingPrefix = New String("*"c, totalHeadingLevel) & " "
                    Case ".rtf"
                        ' RTF notes mark headings with "#", as CountHeadingLevel expects.
                        markdownHeadingPrefix = New String("#"c, totalHeadingLevel) & " "
                    Case Else
                        MessageBox.Show("Unsupported file type.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Return

                End Select
                Dim completeMarkdownHeading As String = markdownHeadingPrefix & headingText

                ' Find the heading index amongst similar (same text and markers) headings here, since there may be multiple with same text
                Dim headingIndex As Integer = 1
                ' PrevVisibleNode skips the children of collapsed nodes, so this count is right
                ' only while every earlier node is expanded. The tree is always built fully
                ' expanded, and collapsing a branch can make the jump land on the wrong duplicate.
                Dim currnode As TreeNode = clickedNode.PrevVisibleNode
                While currnode IsNot Nothing
                    If currnode.Text = clickedNode.Text AndAlso
                        currnode.Name = clickedNode.Name Then
                        headingIndex += 1
                    End If
                    currnode = currnode.PrevVisibleNode
                End While

                If noteExtension = ".rtf" Then
                    ' A line must equal prefix plus text after trimming only its end. An indented
                    ' heading is accepted by the tree builder, which trims both ends, but is not
                    ' found here.
                    Dim lines As String() = frmMain.rtb.Lines
                    Dim count As Integer = 0
                    Dim currentIndex As Integer = 0
                    Dim targetIndex As Integer = -1

                    ' Find the heading in note, matching heading and index
                    For line As Integer = 0 To lines.Length - 1
                        ' This prevents matching "## abc" inside "### abc", or worse.
                        If lines(line).TrimEnd() = completeMarkdownHeading Then
                            count += 1
                            If count = headingIndex Then
                                targetIndex = currentIndex
                                Exit For
                            End If
                        End If
                        ' RichTextBox text uses single "\n" breaks, so line length plus one gives
                        ' each line's start offset. Lines "ab" and "# X" put the heading at 3.
                        currentIndex = currentIndex + lines(line).Length + 1 ' increment by line length (+line break)
                    Next
                    If targetIndex >= 0 Then
                        frmMain.rtb.SelectionStart = targetIndex
                        frmMain.rtb.SelectionLength = 0
                        frmMain.rtb.ScrollToCaret()
                    Else
                        MessageBox.Show("Heading not found in note." & vbNewLine &
                        "Possible nesting mismatch.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                Else
                    ' Main note is not rtf
                    Dim mainText As String = frmMain.box.Text
                    Dim matchIndex As Integer = -1
                    Dim startIndex As Integer = 0

                    ' Find the heading in note, matching heading and index
                    For i As Integer = 1 To headingIndex
                        ' A hit counts only at offset 0 or right after a line feed, and only when the
                        ' line ends there. For a "## A" line, "# A" is found at offset 1 and
                        ' rejected; so is "## A" in a "## AB" line.
                        matchIndex = mainText.IndexOf(completeMarkdownHeading, startIndex, StringComparison.Ordinal)
                        ' Only accept whole lines
                        Dim afterIndex As Integer = matchIndex + completeMarkdownHeading.Length
                        While matchIndex >= 0 AndAlso ((matchIndex > 0 AndAlso mainText.Chars(matchIndex - 1) <> ControlChars.Lf) OrElse
                            (afterIndex < mainText.Length AndAlso Not vbCrLf.Contains(mainText.Chars(afterIndex))))
                            matchIndex = mainText.IndexOf(completeMarkdownHeading, matchIndex + 1, StringComparison.Ordinal)
                            afterIndex = matchIndex + completeMarkdownHeading.Length
                        End While
                        If matchIndex = -1 Then Exit For
                        startIndex = matchIndex + completeMarkdownHeading.Length
                    Next

                    If matchIndex >= 0 Then
                        frmMain.box.SelectionStart = matchIndex
                        frmMain.box.SelectionLength = 0
                        frmMain.box.ScrollToCaret()
                    Else
                        MessageBox.Show("Heading not found in note.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If

                End If
            End If
        End If
    End Sub

    Private Sub mnuRefresh_Click(sender As Object, e As EventArgs) Handles mnuRefresh.Click
        PopulateHeadingTree()
    End Sub

    Private Sub mnuFindAll_Click(sender As Object, e As EventArgs) Handles mnuFindAll.Click
        Dim toFind = InputBox("Enter words to find", "Find in tree")
        ' InputBox returns "" on Cancel, so cancelling does nothing.
        If toFind = "" Then Exit Sub
        HighlightMatchingWords(mvw, toFind)
    End Sub

    Private Sub mnuHelpTree_Click(sender As Object, e As EventArgs) Handles mnuHelpTree.Click
        MessageBox.Show("Navigation or heading tree is shown in this window only " &
            "if selected .md or .rtf note has headings line starting with # characters." & vbCrLf &
            "Right click to jump to selected node's location in note.",
            "Heading Tree", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub timRefresh_Tick(sender As Object, e As EventArgs) Handles timRefresh.Tick
        ' This form never clears the flag, so the tree is rebuilt on every tick while it stays
        ' set, dropping collapse state and highlights.
        If frmMain.gContentChanged Then
            PopulateHeadingTree()
        End If
    End Sub

    Private Sub mnuManualRefresh_Click(sender As Object, e As EventArgs) Handles mnuManualRefresh.Click
        ' The two checks stay mutually exclusive. F4 still rebuilds while the timer is off.
        timRefresh.Enabled = False
        mnuAutoRefresh.Checked = False
        mnuManualRefresh.Checked = True
    End Sub

    Private Sub mnuAutoRefresh_Click(sender As Object, e As EventArgs) Handles mnuAutoRefresh.Click
        timRefresh.Enabled = True
        mnuAutoRefresh.Checked = True
        mnuManualRefresh.Checked = False
    End Sub

    Private Sub mnuCopyTree_Click(sender As Object, e As EventArgs) Handles mnuCopyTree.Click
        CopyTreeToClipboard(mvw)
    End Sub
End Class
