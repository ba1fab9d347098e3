Imports System.Data.SQLite
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Xml.Linq

Module GraphML
    ' Every element of the file is in the GraphML namespace of its root.
    Private ReadOnly gml As XNamespace = "http://graphml.graphdrawing.org/xmlns"

    Public Sub ExportGraphML(dbPath As String, outputFile As String)
        ' Case-insensitive, so titles or tags differing only in case become one node and keep the
        ' spelling seen first.
        Dim allNodes As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Dim allEdges As New List(Of Tuple(Of String, String))()
        Dim nodeTypes As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        ' 1) Build node/edge data in memory
        Try
            Using conn As New SQLiteConnection($"Data Source={dbPath};Version=3;")
                conn.Open()

                ' (A) For note-tag edges
                Dim sqlNoteTags As String = "SELECT TITLE, NOTE FROM NoteText WHERE (TITLE LIKE '%.RTF' OR TITLE LIKE '%.TXT' OR TITLE LIKE '%.MD' OR TITLE LIKE '%.ORG')"
                Using cmd1 As New SQLiteCommand(sqlNoteTags, conn)
                    Using rdr1 As SQLiteDataReader = cmd1.ExecuteReader()
                        While rdr1.Read()
                            ' A NULL column makes GetString throw, which ends the whole export in
                            ' the catch below with no file saved.
                            Dim originalTitle As String = rdr1.GetString(0)
                            Dim noteBody As String = rdr1.GetString(1)

                            ' Add note as "note"
                            allNodes.Add(originalTitle)
                            nodeTypes(originalTitle) = "note"

                            ' Parse lines for second-line tags ([...])
                            Dim lines() As String = noteBody.Replace(vbCr, "").Split(New String() {vbLf}, StringSplitOptions.None)
                            ' A one-line note yields no tags.
                            If lines.Length >= 2 Then
                                Dim secondLine As String = lines(1).Trim()
                                Dim tags = ExtractBracketTags(secondLine)
                                For Each baseTag In tags
                                    allNodes.Add(baseTag)
                                    nodeTypes(baseTag) = "tag"
                                    allEdges.Add(Tuple.Create(originalTitle, baseTag))
                                Next
                            End If
                        End While
                    End Using
                End Using

                ' (B) For [[...]] edges
                Dim sqlAllNotes As String = "SELECT TITLE, NOTE FROM NoteText"
                Using cmd2 As New SQLiteCommand(sqlAllNotes, conn)
                    Using rdr2 As SQLiteDataReader = cmd2.ExecuteReader()
                        While rdr2.Read()
                            Dim title As String = rdr2.GetString(0)
                            Dim noteBody As String = rdr2.GetString(1)

                            ' Add the current note
                            allNodes.Add(title)
                            ' Unconditional, so a tag whose name equals a note title ends up typed
                            ' "note".
                            nodeTypes(title) = "note"  ' Ensure that note nodes are marked as notes

                            Dim bracketWords = FindDoubleBracketedWordsGml(noteBody)
                            For Each w In bracketWords
                                allNodes.Add(w)
                                ' Leaves an existing "tag" type in place for a referenced name.
                                If Not nodeTypes.ContainsKey(w) Then
                                    nodeTypes(w) = "note"  ' Mark as note if not already present
                                End If
                                ' Edges are never deduplicated across notes, so a reference made
                                ' by two notes gives two edges.
                                allEdges.Add(Tuple.Create(title, w))
                            Next

                            ' Now handle file links (markdown links)
                            Dim fileLinks As List(Of String) = ExtractFileLinks(noteBody)
                            For Each fileLink In fileLinks
                                allNodes.Add(fileLink)
                                If Not nodeTypes.ContainsKey(fileLink) Then
                                    nodeTypes(fileLink) = "note"
                                End If
                                ' The same file linked twice in one note gives two edges.
                                allEdges.Add(Tuple.Create(title, fileLink))
                            Next
                        End While
                    End Using
                End Using ' Close the second cmd2 usage

            End Using

            ' 2) GraphML structure
            Dim nodeElements As New List(Of XElement)
            For Each nd In allNodes
                Dim nType As String = If(nodeTypes.ContainsKey(nd), nodeTypes(nd), "note")
                ' Different names can sanitize to one id, for example "a/b" and "a_b" both give
                ' "a_b".
                Dim xNode = New XElement(gml + "node",
                New XAttribute("id", SanitizeId(nd)),
                New XElement(gml + "data", New XAttribute("key", "type"), nType)
            )
                nodeElements.Add(xNode)
            Next

            Dim edgeElements As New List(Of XElement)
            For Each e In allEdges
                Dim xEdge = New XElement(gml + "edge",
                New XAttribute("source", SanitizeId(e.Item1)),
                New XAttribute("target", SanitizeId(e.Item2))
            )
                edgeElements.Add(xEdge)
            Next

            ' Undirected, so the source-to-target order written below is not shown as a direction.
            Dim graphElement = New XElement(gml + "graph",
            New XAttribute("id", "G"),
            New XAttribute("edgedefault", "undirected")
        )
            graphElement.Add(nodeElements)
            graphElement.Add(edgeElements)

            ' GraphML root
            Dim doc = New XDocument(
            New XDeclaration("1.0", "UTF-8", "yes"),
            New XElement(
                gml + "graphml",
                New XElement(gml + "key",
                    New XAttribute("id", "type"),
                    New XAttribute("for", "node"),
                    New XAttribute("attr.name", "type"),
                    New XAttribute("attr.type", "string")
                ),
                graphElement
            )
        )

            ' Overwrites an existing file at outputFile.
            doc.Save(outputFile)
            Form1.AddToFile($"GraphML file saved to: {outputFile}")
        Catch ex As Exception
            ' Errors are only reported here and never rethrown to the caller.
            Form1.AddToFile($"Error exporting GraphML: {ex.Message}")
        End Try
    End Sub

    ''' <summary>
    ''' Extract the content of any [something] from a line as a tag.
    ''' </summary>
    Private Function ExtractBracketTags(line As String) As List(Of String)
        ' For "[a] [ b ] [ ]" this yields "a" and "b"; blank contents are dropped.
        Dim matches = Regex.Matches(line, "\[([^\]]+)\]")
        Dim baseTags As New List(Of String)()
        For Each m As Match In matches
            Dim baseTag = m.Groups(1).Value.Trim()
            If baseTag.Length > 0 Then
                baseTags.Add(baseTag)
            End If
        Next
        Return baseTags
    End Function

    ' Find [[words]] in the note body
    Private Function FindDoubleBracketedWordsGml(text As String) As List(Of String)
        ' Contents are not trimmed, and Distinct compares case-sensitively, so [[Foo]] and [[foo]]
        ' give two edges to one case-insensitive node.
        Dim matches = Regex.Matches(text, "\[\[([^\]]+)\]\]")
        Dim results As New List(Of String)()
        For Each m As Match In matches
            results.Add(m.Groups(1).Value)
        Next
        ' Unique them
        Return results.Distinct().ToList()
    End Function

    ' GraphML node ids can't contain spaces or certain symbols. Let's do a quick sanitization.
    Private Function SanitizeId(input As String) As String
        ' A naive approach: replace invalid filename chars with underscore
        Dim invalid As Char() = Path.GetInvalidFileNameChars()
        ' Spaces are not in this set and are kept; "a:b?c" becomes "a_b_c".
        For Each c As Char In invalid
            input = input.Replace(c, "_"c)
        Next
        Return input
    End Function

    ''' <summary>
    ''' Checks whether a tag should be processed in GraphML export:
    ''' it must be non-blank and start with "#".
    ''' </summary>
    Private Function IsValidTagGml(tag As String) As Boolean
        Return Not String.IsNullOrWhiteSpace(tag) AndAlso _
           tag.StartsWith("#")
    End Function

    Private Function ExtractFileLinks(noteText As String) As List(Of String)
        ' Matches lines like: [CrypticNotes](<file:///d:/.../BP_ProteinExpressionFlowChart.png>)
        ' We'll assume the filename should also be a valid node.
        Dim links As New List(Of String)
        Dim linkRegex As New Regex("<file://([^>]+)>", RegexOptions.IgnoreCase)
        For Each m As Match In linkRegex.Matches(noteText)
            Dim rawPath As String = m.Groups(1).Value.Trim()
            ' A bad URI or a path with invalid characters throws here and only that link is
            ' skipped.
            Try
                ' (If the path starts with "/", prepend the scheme so that Uri can parse it)
                If rawPath.StartsWith("/", StringComparison.Ordinal) Then
                    Dim uri As New Uri("file://" & rawPath)
                    rawPath = uri.LocalPath  ' normalizes separators and drops a leading slash if appropriate
                End If
                ' Extract only the filename portion (e.g. BP_ProteinExpressionFlowChart.png)
                Dim filename As String = IO.Path.GetFileName(rawPath)
                ' A path ending in a separator has an empty file name and is skipped.
                If Not String.IsNullOrWhiteSpace(filename) Then
                    ' Only the file name is kept, so same-named files in different folders share
                    ' one node.
                    links.Add(filename)
                End If
            Catch
                ' In case the URI cannot be parsed, skip this match
            End Try
        Next
        Return links
    End Function


End Module
