' Turns a SQLite notes database (table NoteText) into linked Markdown files and JSON graph
' exports, driven from this form's buttons. Button1_Click runs ProcessTags and then
' ProcessBacklinks. ProcessTags writes one "title|tag line" row per note into PN_Graph.txt, reads
' that file back, and appends a [[title]] link to one Markdown file per tag. ProcessBacklinks
' writes one Markdown file per note listing its [[...]] links. PN_Graph.txt then doubles as the
' run log that AddToFile appends to. ExportNotesToFloThot and the GraphML call work straight from
' the database.
Option Strict On
Imports System.Data.SQLite
Imports System.IO
Imports System.Text.RegularExpressions
Imports Newtonsoft.Json

Public Class Form1
    Private dbPath As String
    Private ReadOnly baseDir As String = AppDomain.CurrentDomain.BaseDirectory
    ''' <summary>
    ''' Field initializers run in declaration order, so baseDir is set before this path is built and
    ''' before inputFilePath copies it.
    ''' </summary>
    Private ReadOnly outputFilePath As String = Path.Combine(baseDir, "PN_Graph.txt")
    Private outputFolder As String
    ''' <summary>
    ''' This is the same file ProcessTags first fills with query rows, so the read-back loop sees
    ''' those rows plus any log lines already appended.
    ''' </summary>
    Private ReadOnly inputFilePath As String = outputFilePath

    ''' <summary>
    ''' Only the ends are checked, so "[]" passes and later yields an empty file name, giving ".md".
    ''' </summary>
    Public Function IsValidTag(tag As String) As Boolean
        ' A valid tag starts with '[' and ends with ']'
        Return tag.StartsWith("[") AndAlso tag.EndsWith("]")
    End Function

    Public Sub AddToFile(textToAppend As String)
        Using writer As StreamWriter = File.AppendText(outputFilePath)
            writer.WriteLine(textToAppend)
        End Using
    End Sub


    ''' <summary>
    ''' The lazy group stops at the first "]]", so "[[a]] and [[b]]" yields "a" and "b" rather than
    ''' "a]] and [[b". Duplicates are kept, and "." does not cross line breaks, so a link split over
    ''' two lines is missed.
    ''' </summary>
    Public Function FindDoubleBracketedWords(text As String) As List(Of String)
        Dim matches As MatchCollection = Regex.Matches(text, "\[\[(.*?)\]\]")
        Return matches.Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToList()
    End Function

    Public Sub ProcessTags()
        ' Connect to the SQLite database
        Try
            ' The connection, reader and writer are all disposed before AddToFile reopens the same
            ' file for appending.
            Using connection As New SQLiteConnection($"Data Source={dbPath};Version=3;")
                connection.Open()

                ' Extract the tag line from NoteText
                Dim query1 As String = "
                    SELECT TITLE || '|' ||
                    CASE
                        WHEN (LENGTH(REPLACE(TAG, CHAR(10), '')) > 1) THEN REPLACE(TAG, CHAR(10), '')
                        ELSE '[no_tag]'
                    END AS RESULT
                    FROM (
                        SELECT TITLE, 
                               SUBSTR(QQQ, 1, INSTR(QQQ, CHAR(10))) AS TAG
                        FROM (
                            SELECT TITLE,
                                   SUBSTR(NOTE, INSTR(NOTE, CHAR(10)) + 1, INSTR(NOTE, CHAR(10)) + 100) AS QQQ
                            FROM NoteText
                            WHERE (TITLE LIKE '%.RTF' OR TITLE LIKE '%.TXT' OR TITLE LIKE '%.MD' OR TITLE LIKE '%.ORG')
                        )
                    )
                "
                ' The query keeps only titles ending in .RTF, .TXT, .MD or .ORG and takes each
                ' note's second line. QQQ starts after the first LF, and TAG runs up to and
                ' including the next LF. If QQQ holds no LF, INSTR gives 0, TAG is empty and the
                ' row gets "[no_tag]". Only LF is stripped, so a second line that is just "\r" has
                ' length 1 and also becomes "[no_tag]".
                Using command As New SQLiteCommand(query1, connection)
                    Using reader As SQLiteDataReader = command.ExecuteReader()
                        ' Append is False here, so each run replaces the previous rows and log in
                        ' PN_Graph.txt.
                        Using writer As New StreamWriter(outputFilePath, False, System.Text.Encoding.UTF8)
                            While reader.Read()
                                writer.WriteLine(reader.GetString(0))
                            End While
                        End Using
                    End Using
                End Using
            End Using

            AddToFile($"Results have been written to {outputFilePath}")

        Catch ex As Exception
            AddToFile($"An error occurred: {ex.Message}")
        End Try

        ' Button1_Click has asked before a folder holding anything is emptied here.
        If Directory.Exists(outputFolder) Then Directory.Delete(outputFolder, True)
        ' Emptying the folder first matters because the tag files below are opened for appending;
        ' without it, links from earlier runs would pile up.
        Directory.CreateDirectory(outputFolder)

        ' The file is read whole first, so the error lines below can be appended to it.
        For Each line As String In File.ReadAllLines(inputFilePath)
            ' DoEvents lets the form repaint and respond between lines of a long file.
            Application.DoEvents()
            Try
                ' Process each line
                If line.Contains("|") Then
                    Dim parts As String() = line.Split("|"c)

                    ' A title that contains "|" splits into more than two parts, so that row is
                    ' skipped.
                    If parts.Length = 2 Then
                        Dim filename As String = parts(0).Trim()
                        Dim tagsLine As String = parts(1).Trim()
                        ' Tags must be space-separated tokens, each bracketed as a whole: "[a] [b]
                        ' c" yields "[a]" and "[b]"; "[a b]" yields neither.
                        Dim tags As List(Of String) = tagsLine.Split(" "c).Where(Function(t) IsValidTag(t)).ToList()

                        For Each tag As String In tags
                            Dim outputFileName As String = tag.Substring(1, tag.Length - 2) ' Remove brackets for filename
                            ' This local shadows the outputFilePath field only inside the loop;
                            ' AddToFile still writes to the log file.
                            Dim outputFilePath As String = Path.Combine(outputFolder, $"{outputFileName}.md")
                            ' Append mode lets every note carrying the same tag add its own
                            ' [[title]] line to that tag's file.
                            Using writer As New StreamWriter(outputFilePath, True, System.Text.Encoding.UTF8)
                                writer.WriteLine($"[[{filename}]]")
                            End Using
                        Next
                    End If
                End If
            Catch ex As Exception
                AddToFile($"Error processing line: {line.Trim()} - {ex.Message}")
            End Try
        Next
    End Sub
    Public Sub ProcessBacklinks()
        ' Create the output directory if it doesn't exist
        Directory.CreateDirectory(outputFolder)

        ' Connect to the SQLite database
        Using connection As New SQLiteConnection($"Data Source={dbPath};Version=3;")
            connection.Open()

            ' Get all NOTE column data from NoteText
            Dim query As String = "SELECT TITLE, NOTE FROM NoteText"
            Using command As New SQLiteCommand(query, connection)
                Using reader As SQLiteDataReader = command.ExecuteReader()
                    While reader.Read()
                        Application.DoEvents()
                        Dim title As String = reader.GetString(0)
                        Dim noteContent As String = reader.GetString(1)

                        ' Find words enclosed in double brackets
                        Dim doubleBracketedWords As List(Of String) = FindDoubleBracketedWords(noteContent)

                        ' If there are any double bracketed words, save them into the <TITLE>.md file
                        If doubleBracketedWords.Count > 0 Then
                            ' The file is named after the note title. Because these writes run
                            ' after ProcessTags and do not append, a title equal to a tag name
                            ' replaces that tag file's contents.
                            Dim outputFileName As String = $"{title}.md"
                            Dim outputFilePath As String = Path.Combine(outputFolder, outputFileName)

                            Using writer As New StreamWriter(outputFilePath, False, System.Text.Encoding.UTF8)
                                For Each word In doubleBracketedWords
                                    writer.WriteLine($"[[{word}]]")
                                Next
                            End Using

                            AddToFile($"Created {outputFileName} with {doubleBracketedWords.Count} entries.")
                        Else
                            AddToFile($"No double bracketed words found in {title}.")
                        End If
                    End While
                End Using
            End Using
        End Using
    End Sub

    Public Sub ExportNotesToFloThot(dbPath As String, outputFile As String)
        Dim boxes As New List(Of Box)
        Dim connections As New List(Of Connection)

        Using dbConnection As New SQLiteConnection($"Data Source={dbPath};Version=3;")
            dbConnection.Open()
            Dim query As String = "SELECT TITLE, NOTE FROM NoteText"
            ' Keyed by title, so a repeated title keeps only the last note read.
            Dim noteMap As New Dictionary(Of String, String)

            Using command As New SQLiteCommand(query, dbConnection)
                Using reader As SQLiteDataReader = command.ExecuteReader()
                    While reader.Read()
                        noteMap(reader.GetString(0)) = reader.GetString(1)
                    End While
                End Using
            End Using

            ' Create Boxes even if no connections exist
            Dim boxDictionary As New Dictionary(Of String, Box)
            ' Note boxes fill rows left to right from x=50 in steps of 180. After the box at 1130,
            ' x becomes 1310, which exceeds 1200, so each row holds seven boxes before x returns
            ' to 50 and y moves down 180.
            Dim xPos As Integer = 50, yPos As Integer = 50
            Dim spacing As Integer = 180
            For Each kvp In noteMap
                Dim box As New Box(New Point(xPos, yPos), kvp.Key, Nothing) With {
                    .Size = New Size(140, 80),
                    .Color = Color.LightBlue,
                    .Shape = ShapeType.Rectangle
                }
                boxes.Add(box)
                boxDictionary(kvp.Key) = box
                xPos += spacing
                If xPos > 1200 Then
                    xPos = 50
                    yPos += spacing
                End If
            Next

            ' Dictionary to store tag boxes
            Dim tagBoxDictionary As New Dictionary(Of String, Box)
            ' Tag circles get random positions from 200 to 799 on each axis, since Random.Next
            ' excludes its upper bound. The layout therefore differs on every export.
            Dim rand As New Random()

            ' Create connections if they exist
            For Each kvp In noteMap
                Dim noteTitle As String = kvp.Key
                Dim noteContent As String = kvp.Value
                Dim sourceBox As Box = boxDictionary(noteTitle)

                ' vbCrLf is listed before vbLf, so "a\r\nb" splits into "a" and "b" with no stray
                ' "\r".
                Dim lines As String() = noteContent.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.None)

                ' Check for tag connections (second line)
                If lines.Length > 1 Then
                    Dim tagMatches As MatchCollection = Regex.Matches(lines(1), "\[([^\]]+)\]")
                    For Each match As Match In tagMatches
                        Dim tagName As String = match.Groups(1).Value.Trim()

                        ' One circle is shared by all notes carrying the same tag. A connection is
                        ' still added for every match, including repeats.
                        If Not tagBoxDictionary.ContainsKey(tagName) Then
                            Dim tagBox As New Box(New Point(rand.Next(200, 800), rand.Next(200, 800)), tagName, Nothing)
                            tagBox.Size = New Size(80, 80)
                            tagBox.Shape = ShapeType.Circle
                            tagBox.Color = Color.LightGreen ' Different color for tags
                            boxes.Add(tagBox)
                            tagBoxDictionary(tagName) = tagBox
                        End If

                        connections.Add(New Connection(sourceBox, tagBoxDictionary(tagName), boxes))
                    Next
                End If

                ' Check for backlinks ([[note]] format)
                Dim backlinkMatches As MatchCollection = Regex.Matches(noteContent, "\[\[([^\]]+)\]\]")
                For Each match As Match In backlinkMatches
                    Dim targetTitle As String = match.Groups(1).Value.Trim()
                    ' Links to titles that are not in the database are dropped, so only existing
                    ' note boxes get connected.
                    If boxDictionary.ContainsKey(targetTitle) Then
                        connections.Add(New Connection(sourceBox, boxDictionary(targetTitle), boxes))
                    End If
                Next
            Next
        End Using

        Dim metadata As New Metadata With {
            .Comment = "FloThot export from notes DB " & DateTime.Now.ToString("yyyyMMddHHmmss"),
            .Version = "1.0"
        }

        Dim flowchartData As New FlowchartData With {
            .Meta = metadata,
            .Boxes = boxes,
            .Connections = connections,
            .Labels = New List(Of LabelItem)()
        }

        Dim json As String = JsonConvert.SerializeObject(flowchartData, Formatting.Indented)
        ' WriteAllText overwrites any earlier export at the same path.
        File.WriteAllText(outputFile, json)
    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim helpText As String = "This application must be kept in same folder as of Perpetual Notes.exe file." & vbCrLf
        helpText &= "Run this application to generate a GraphML file, to use with GraphML visualzation tools like Gephi" & vbCrLf
        helpText &= "Output log is written in PN_Graph.txt file." & vbCrLf
        txtHelp.Text = helpText
        ' These controls start hidden when the form loads.
        Button1.Visible = False
        Button2.Visible = False
        Label3.Visible = False
        txtTagFolder.Visible = False
        Button4.Visible = False
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        dbPath = txtDB.Text
        outputFolder = txtTagFolder.Text

        If Not File.Exists(dbPath) Then
            MessageBox.Show("Index file not found.", dbPath)
            Exit Sub
        End If

        ' The prompt appears only when the folder already holds entries; on Cancel, nothing is
        ' deleted or run.
        If Directory.Exists(outputFolder) AndAlso Directory.EnumerateFileSystemEntries(outputFolder).Any() AndAlso
            MessageBox.Show($"Everything in {outputFolder} will be deleted.", "Tag folder", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) <> DialogResult.OK Then
            Exit Sub
        End If

        ' Create the output file here
        If Not File.Exists(outputFilePath) Then
            ' Close releases the handle that File.Create returns, so the StreamWriter in
            ' ProcessTags can open the file.
            File.Create(outputFilePath).Close()
        End If
        Button1.Text = "Running..."
        ProcessTags()
        AddToFile($"Tag files have been created in the '{outputFolder}' folder.")
        ProcessBacklinks()

        ' Notepad opens the log only after both passes have finished, so it shows the full run.
        Process.Start("notepad.exe", outputFilePath)
        Button1.Text = "Run"
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Using folderDialog As New FolderBrowserDialog()
            ' Set dialog properties
            folderDialog.Description = "Select folder"
            folderDialog.ShowNewFolderButton = True ' Allow the user to create a new folder

            ' Show dialog and get result
            If folderDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' User selected a folder
                txtTagFolder.Text = folderDialog.SelectedPath
            End If
        End Using
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Using openFileDialog As New OpenFileDialog()
            openFileDialog.Title = "Select database File"
            openFileDialog.Filter = "DB Files (*.db)|*.db"
            openFileDialog.Multiselect = False
            ' Show dialog and check user action
            If openFileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                ' User selected a file
                txtDB.Text = openFileDialog.FileName
            End If
        End Using
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' The relative name resolves against the process's current directory, not baseDir.
        ExportNotesToFloThot(txtDB.Text, "PN.fjson")
        MessageBox.Show("Exported tags & backlink to PN.fjson. Open using FloThot", "Export", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' Both paths come straight from the text boxes; no existence check is made here, unlike in
        ' Button1_Click.
        GraphML.ExportGraphML(txtDB.Text, txtGraphML.Text)
        MessageBox.Show("Exported tags & backlink as GraphML", "GraphML", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
End Class
