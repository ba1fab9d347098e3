' Reads notes from a SQLite database chosen by the user and writes Markdown files into a chosen
' folder so Obsidian can graph links between notes. Button1_Click checks both paths and then calls
' ProcessTags before ProcessBacklinks. ProcessTags dumps each qualifying note's title and tag line
' into PN_Obsidian.txt beside the executable. It then wipes the output folder and turns those
' lines into one file per tag. ProcessBacklinks scans every note body for [[...]] links and writes
' one file per linking note. dbPath and outputFolder are set only in Button1_Click, so both
' processing methods depend on it running first.
Imports System.Data.SQLite
Imports System.IO
Imports System.Text.RegularExpressions

Public Class Form1
    Dim dbPath As String
    ReadOnly baseDir As String = AppDomain.CurrentDomain.BaseDirectory
    ReadOnly outputFilePath As String = System.IO.Path.Combine(baseDir, "PN_Obsidian.txt")
    Dim outputFolder As String
    ''' <summary>
    ''' The same file is both the run log and the input that ProcessTags parses for tags.
    ''' </summary>
    ReadOnly inputFilePath As String = outputFilePath

    Public Sub AddToFile(ByVal textToAppend As String)
        ' AppendText creates the file if it is missing, and each call opens and closes it.
        Using writer As StreamWriter = File.AppendText(outputFilePath)
            writer.WriteLine(textToAppend)
        End Using
    End Sub

    Public Function IsValidTag(ByVal tag As String) As Boolean
        ' "[work]" passes, while "work" and "[work" fail. "[]" also passes and yields an empty tag
        ' title.
        Return tag.StartsWith("[") AndAlso tag.EndsWith("]")
    End Function

    Public Function FindDoubleBracketedWords(ByVal text As String) As List(Of String)
        ' The lazy group stops at the first "]]", so "[[a]] and [[b]]" gives "a" and "b". "." does
        ' not match a newline, so a link split across lines is not found.
        Dim matches As MatchCollection = Regex.Matches(text, "\[\[(.*?)\]\]")
        Return matches.Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToList()
    End Function

    Public Sub ProcessTags()

        Try
            Using connection As New SQLiteConnection($"Data Source={dbPath};Version=3;")
                connection.Open()

                ' The query skips the note's first line, then keeps the next line as the tag line.
                ' For NOTE "T\n[a] [b]\nbody", INSTR gives 2 and QQQ starts at "[a] [b]". TAG is
                ' "[a] [b]\n", and the row becomes "title|[a] [b]". If QQQ holds no newline, TAG
                ' is empty. If the stripped tag line has one character or less, the row gets
                ' "[no_tag]", which later passes IsValidTag and produces no_tag.md.
                Dim query As String = "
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
                ' edit above for removing extensions not present in your PN database
                ' to include other extensions supported by your version of PN or updated version of this program

                Using command As New SQLiteCommand(query, connection)
                    Using reader As SQLiteDataReader = command.ExecuteReader()

                        ' Append is False, so this overwrites whatever the log held from the
                        ' previous run; every later message is appended after these rows.
                        Using writer As New StreamWriter(outputFilePath, False, System.Text.Encoding.UTF8)
                            While reader.Read()
                                writer.WriteLine(reader.GetString(0))
                            End While
                        End Using
                    End Using
                End Using
            End Using

            ' This status line has no "|", so the parsing loop below ignores it.
            AddToFile($"Results have been written to {outputFilePath}")

        Catch ex As Exception
            ' A failed query does not stop the method: the folder is still recreated and whatever
            ' lines the log holds are parsed.
            AddToFile($"An error occurred: {ex.Message}")
        End Try

        ' Delete the folder and its contents if it exists
        If Directory.Exists(outputFolder) Then
            ' Removes everything in the folder, not only files from earlier runs; Button1_Click
            ' asks first when it holds anything. This must run before ProcessBacklinks, which
            ' writes into the same folder.
            Directory.Delete(outputFolder, recursive:=True)
        End If

        ' Recreate the folder for tags
        Directory.CreateDirectory(outputFolder)

        ' Log lines without exactly one "|" are skipped. That includes titles that themselves
        ' contain "|". The file is read whole first, so the error lines below can be appended to it.
        For Each line As String In File.ReadAllLines(inputFilePath)
            ' The loop runs on the UI thread, so DoEvents lets the form repaint during long runs.
            Application.DoEvents()
            Try
                If line.Contains("|") Then
                    Dim part() As String = line.Split("|"c)
                    If part.Length = 2 Then
                        Dim noteTitle As String = part(0).Trim
                        Dim tagString As String = part(1).Trim
                        ' Tags are split on single spaces only, so "[my tag]" becomes "[my" and
                        ' "tag]", and neither is kept.
                        Dim tags As List(Of String) = tagString.Split(" "c).Where(Function(t) IsValidTag(t)).ToList()
                        For Each tag As String In tags
                            ' The brackets are stripped, so "[work]" is written to work.md. A tag
                            ' with characters not allowed in file names throws and is logged
                            ' below.
                            Dim tagTitle As String = tag.Substring(1, tag.Length - 2)
                            Dim tagFilepath As String = Path.Combine(outputFolder, $"{tagTitle}.md")

                            ' The file opens in append mode, so each note carrying the tag adds
                            ' one line. The folder was emptied above, so tag files start fresh
                            ' each run.
                            Using writer As New StreamWriter(tagFilepath, True, System.Text.Encoding.UTF8)
                                writer.WriteLine($"[[{noteTitle}]]")
                            End Using
                        Next

                    End If
                End If
            Catch ex As Exception
                ' The lines were read into memory before the loop, so this appended error line is
                ' not parsed again.
                AddToFile($"Error processing line: {line.Trim()} - {ex.Message}")
            End Try
        Next line
    End Sub

    ''' <summary>
    ''' Every row of NoteText is scanned here, with no extension filter. The method has no Try, so
    ''' any failure propagates to Button1_Click.
    ''' </summary>
    Public Sub ProcessBacklinks()
        Dim query As String

        ' CreateDirectory does nothing if the folder already exists, as it does after ProcessTags.
        Directory.CreateDirectory(outputFolder)

        Using connection As New SQLiteConnection($"Data Source={dbPath};Version=3;")
            connection.Open()

            ' Query to select the note text
            query = "SELECT TITLE, NOTE FROM NoteText"

            Using command As New SQLiteCommand(query, connection)
                Using reader As SQLiteDataReader = command.ExecuteReader()
                    While reader.Read()
                        Application.DoEvents()
                        Dim noteTitle As String = reader.GetString(0)
                        Dim noteText As String = reader.GetString(1)

                        ' Find all double bracketed words
                        Dim doubleBracketedWords As List(Of String) = FindDoubleBracketedWords(noteText)

                        ' Create a new text file with the title and double bracketed words
                        If doubleBracketedWords.Count > 0 Then
                            ' The title is used as is, so "Plan.TXT" becomes "Plan.TXT.md". If a
                            ' tag shares the note's title, its tag file is replaced here.
                            Dim backlinkFilename As String = $"{noteTitle}.md"
                            Dim backlinkFilepath As String = Path.Combine(outputFolder, backlinkFilename)

                            ' The file is overwritten, and each match is written, including
                            ' repeated links.
                            Using writer As New StreamWriter(backlinkFilepath, False, System.Text.Encoding.UTF8)
                                For Each word As String In doubleBracketedWords
                                    writer.WriteLine($"[[{word}]]")
                                Next
                            End Using
                            AddToFile($"Created {backlinkFilename} with {doubleBracketedWords.Count} entries.")
                        Else
                            AddToFile($"No double bracketed words found in {noteTitle}.")
                        End If
                    End While
                End Using
            End Using
        End Using
    End Sub


    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim helpText As String = "This application must be kept in same folder as of Perpetual Notes.exe file." & vbCrLf
        helpText &= "Run this application to generate files which can be used in Obsidian to show graph view," & vbCrLf
        helpText &= "to show relationship amongst Perpetual Notes documents." & vbCrLf
        helpText &= "Output log is written in PN_Obsidian.txt file."
        txtHelp.Text = helpText
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        dbPath = txtDB.Text
        outputFolder = txtTagFolder.Text

        If Not File.Exists(dbPath) Then
            ' The second argument is the caption, so the missing path appears in the title bar.
            MessageBox.Show("Index file not found.", dbPath)
            Return
        End If

        ' AndAlso short-circuits, so the warning appears only for an existing, non-empty folder.
        ' Cancel returns before anything is written or deleted.
        If Directory.Exists(outputFolder) AndAlso Directory.EnumerateFileSystemEntries(outputFolder).Any() AndAlso
            MessageBox.Show($"Everything in {outputFolder} will be deleted.", "Tag folder", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning) <> DialogResult.OK Then
            Return
        End If

        If Not File.Exists(outputFilePath) Then
            ' Closing the returned stream releases the handle so later writers can open the file.
            File.Create(outputFilePath).Close()
        End If

        Button1.Text = "Running..."
        ProcessTags()
        ' This is appended after ProcessTags finishes, so it follows that method's messages in the
        ' log.
        AddToFile($"Tag files have been created in the '{outputFolder}' folder.")

        ProcessBacklinks()

        ' Notepad opens the finished log.
        System.Diagnostics.Process.Start("notepad.exe", outputFilePath)

        Button1.Text = "Run"
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Using folderDialog As New FolderBrowserDialog()
            folderDialog.Description = "Select folder"
            folderDialog.ShowNewFolderButton = True
            If folderDialog.ShowDialog() = DialogResult.OK Then
                ' Only the text box changes; Button1_Click reads the folder from it when run.
                txtTagFolder.Text = folderDialog.SelectedPath
            End If
        End Using
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Using fileDialog As New OpenFileDialog()
            fileDialog.Title = "Select database File"
            ' Only .db files are listed; Button1_Click checks that the chosen file exists.
            fileDialog.Filter = "DB Files (*.db)|*.db"
            fileDialog.Multiselect = False
            If fileDialog.ShowDialog() = DialogResult.OK Then
                txtDB.Text = fileDialog.FileName
            End If
        End Using
    End Sub
End Class
