Option Explicit On
Option Strict On

Imports System.Data.SQLite
Imports System.Text.RegularExpressions

''' <summary>
''' This class examines notes and extracts any tags and backlinks. 
''' It stores them and can also display.
''' </summary>

Module TagBacklink

    ''' <summary>
    ''' Maps each tag to the titles of notes carrying it. A title is added once per match, so a tag
    ''' repeated on one line counts twice.
    ''' </summary>
    Private tagMap As Dictionary(Of String, List(Of String)) = New Dictionary(Of String, List(Of String))
    ''' <summary>
    ''' Maps a note title to its named links and file names, in the order found. Notes without any
    ''' link get no entry.
    ''' </summary>
    Private backlinks As Dictionary(Of String, List(Of String)) = New Dictionary(Of String, List(Of String))

    ''' <summary>
    ''' Return all notes in the database.
    ''' </summary>
    Private Function ReadNotesFromDB() As Dictionary(Of String, String)
        Dim notes As Dictionary(Of String, String) = New Dictionary(Of String, String)

        Dim connectionString As String = $"Data Source={frmMain.DBfilepath};Version=3;"
        Using connection As SQLiteConnection = New SQLiteConnection(connectionString)
            connection.Open()

            ' Retrieve TITLE and NOTE fields from the NoteText table
            Dim query As String = "SELECT TITLE, NOTE FROM NoteText ORDER BY TITLE;"
            Using cmd As SQLiteCommand = New SQLiteCommand(query, connection)
                Using reader As SQLiteDataReader = cmd.ExecuteReader()
                    While reader.Read()
                        Dim noteTitle As String = reader("TITLE").ToString()
                        Dim noteText As String = reader("NOTE").ToString()
                        ' Indexer assignment means a repeated title keeps the last row instead of
                        ' throwing.
                        notes(noteTitle) = noteText
                    End While
                End Using
            End Using
            connection.Close()
        End Using

        Return notes
    End Function

    ''' <summary>
    ''' Display the results in a tree
    ''' </summary>
    ''' <param name="tvw">The TreeView to fill with tag and backlink information</param>
    Private Sub DisplayResults(tvw As TreeView)
        Dim tagNode As TreeNode = New TreeNode("Tags")
        Dim backlinkNode As TreeNode = New TreeNode("Backlinks")
        Dim tagNodes As List(Of TreeNode) = New List(Of TreeNode)

        For Each kvp As KeyValuePair(Of String, List(Of String)) In tagMap
            Dim tag As String = kvp.Key
            Dim noteTitles As List(Of String) = kvp.Value
            Dim tagCount As Integer = noteTitles.Count

            ' Create a node for the tag and set the node text to tag (count)
            Dim tagTreeNode As TreeNode = New TreeNode(tag)
            ' For example, a tag "work" on three notes shows as "work (3)".
            tagTreeNode.Text = $"{tag} ({tagCount})"

            For Each noteTitle As String In noteTitles
                Dim noteTreeNode As TreeNode = New TreeNode(noteTitle)
                tagTreeNode.Nodes.Add(noteTreeNode)
            Next

            ' Add the tag node to the list
            tagNodes.Add(tagTreeNode)
        Next

        ' Sort the tag nodes alphabetically
        tagNodes = tagNodes.OrderBy(Function(node) node.Text).ToList()

        ' Add sorted tag nodes to the main tag node
        For Each sortedNode As TreeNode In tagNodes
            tagNode.Nodes.Add(sortedNode)
        Next

        ' Only notes that had at least one link appear under Backlinks.
        For Each noteTitle As String In backlinks.Keys
            Dim noteBacklinks As List(Of String) = backlinks(noteTitle)
            Dim noteTreeNode As TreeNode = New TreeNode(noteTitle)

            For Each linkedNote As String In noteBacklinks
                Dim linkedNodeTreeNode As TreeNode = New TreeNode(linkedNote)
                noteTreeNode.Nodes.Add(linkedNodeTreeNode)
            Next

            backlinkNode.Nodes.Add(noteTreeNode)
        Next

        tvw.Nodes.Add(tagNode)
        tvw.Nodes.Add(backlinkNode)
    End Sub

    ''' <summary>
    ''' Extract just the filename from a file link.
    ''' </summary>
    Private Function ExtractFileNameFromFileLink(raw As String) As String
        Try
            raw = raw.Trim()
            If raw.StartsWith("file://", StringComparison.OrdinalIgnoreCase) Then
                raw = raw.Substring(7) ' Strip the scheme
            End If

            ' Keep only the file name
            Return IO.Path.GetFileName(raw)
        Catch
            ' Path.GetFileName throws on characters invalid in a path, so such links yield an
            ' empty name and the caller skips them.
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Process tags and backlinks, storing them and displaying the information in a form.
    ''' </summary>
    Public Sub ProcessTagsAndBacklink()
        Try
            ' LOAD notes
            Dim Notes As Dictionary(Of String, String) = ReadNotesFromDB()

            ' PROCESS all notes for tags and backlinks
            For Each title As String In Notes.Keys
                ' Extract the tags from the second line
                Dim noteLines As String() = Notes(title).Split(New String() {vbLf}, StringSplitOptions.None)
                ' Splitting only on LF leaves a trailing CR on each line. The Trim on the next
                ' line removes it before matching.
                If noteLines.Length > 1 Then ' Within note there is a second line.
                    ' Each single-bracketed span counts as one tag, so "[work] [home]" yields
                    ' "work" and "home".
                    Dim tagMatches As MatchCollection = Regex.Matches(noteLines(1).Trim(), "\[([^\]]+)\]")
                    For Each match As Match In tagMatches
                        Dim tag As String = match.Groups(1).Value.Trim()
                        ' Brackets holding only spaces trim to empty and are ignored.
                        If Not String.IsNullOrEmpty(tag) Then
                            If Not tagMap.ContainsKey(tag) Then
                                tagMap(tag) = New List(Of String)()
                            End If
                            tagMap(tag).Add(title)
                        End If
                    Next
                End If

                ' Extract the named links
                Dim linkMatches As MatchCollection = Regex.Matches(Notes(title), "\[\[([^\]]+)\]\]")
                For Each match As Match In linkMatches
                    Dim linkedNote As String = match.Groups(1).Value.Trim()
                    If Not String.IsNullOrEmpty(linkedNote) Then
                        If Not backlinks.ContainsKey(title) Then
                            backlinks(title) = New List(Of String)()
                        End If
                        backlinks(title).Add(linkedNote)
                    End If
                Next

                ' Extract file links
                Dim fileMatches As MatchCollection = Regex.Matches(Notes(title), "<file://([^>]+)>", RegexOptions.IgnoreCase)
                For Each match As Match In fileMatches
                    Dim linkedFile As String = ExtractFileNameFromFileLink(match.Groups(1).Value)
                    If Not String.IsNullOrEmpty(linkedFile) Then
                        If Not backlinks.ContainsKey(title) Then
                            backlinks(title) = New List(Of String)()
                        End If
                        backlinks(title).Add(linkedFile)
                    End If
                Next
            Next

            ' CREATE form to display the TreeView
            Dim tagAndBacklinkForm As Form = New Form With {
                .Text = "Tags & Backlinks",
                .MinimizeBox = False,
                .MaximizeBox = False,
                .Height = 700,
                .Width = 300,
                .Icon = frmMain.ConvertBitmapToIcon(My.Resources.tag)
            }

            ' CREATE TreeView
            Dim tvw As TreeView = New TreeView With {
                .Dock = DockStyle.Fill,
                .Font = New Font("Tahoma", 12),
                .Size = New Size(200, 400),
                .Location = New Point(20, 20)
            }
            tagAndBacklinkForm.Controls.Add(tvw)

            ' DISPLAY results in form
            DisplayResults(tvw)
            ' ShowDialog blocks until the form closes, so the maps are cleared only after the tree
            ' no longer needs them.
            tagAndBacklinkForm.ShowDialog()

            ' FORGET results in form
            tagMap.Clear()
            ' Both maps persist between calls, so without clearing them counts would add up on
            ' every run.
            backlinks.Clear()
        Catch ex As Exception
            ' Any failure, from opening the database onward, is reported here rather than passed
            ' to the caller.
            MessageBox.Show(ex.Message, "Tag error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Module
