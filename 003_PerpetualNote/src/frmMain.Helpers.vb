Imports System.Configuration
Imports System.Data.SQLite
Imports System.IO
Imports System.IO.Compression
Imports System.Security.Cryptography
Imports System.Text
Imports System.Text.RegularExpressions

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets up the file paths and shared lists that the other methods read later. DetectFileType
    ''' uses gNonTextExtn, FindNotesIndexDb uses DBfilepath, ChangeNotesFolder and PopulateMRUList
    ''' use gIniFile, and SpellCheckHighlight uses dict and gHighlightTempColor. InitializeComponent
    ''' runs first so that every control exists before anything refers to it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' Every data file lives next to the executable, whatever the current working directory is.
        Dim exeFolder As String = AppDomain.CurrentDomain.BaseDirectory
        ProgVersion = Application.ProductVersion
        DBfilepath = Path.Combine(exeFolder, "pidx.db")
        ' Entries are lower case with a leading dot and are matched exactly against
        ' Path.GetExtension, so "photo.PNG" is not found here and counts as text.
        gNonTextExtn = New List(Of String) From {".exe", ".dll", ".zip", ".7z", ".rar", ".gz", ".pdf", ".doc", ".docx", ".xls", ".xlsx", ".ppt", ".pptx",
            ".png", ".jpg", ".jpeg", ".gif", ".bmp", ".ico", ".tif", ".tiff", ".mp3", ".wav", ".mp4", ".avi", ".db", ".doodl", ".board"}
        dict = New Dictionary(Of String, String)
        DictContextMenu = New ContextMenuStrip
        SearchHistoryLog = Path.Combine(exeFolder, "PNsearchHistory.log")
        gIniFile = Path.Combine(exeFolder, "PNrecentFolders.ini")
        gHighlightTempColor = Color.FromArgb(255, 153, 255)
        timAlarm = New System.Windows.Forms.Timer
    End Sub

#Region "Core helpers"
    ''' <summary>
    ''' 1 = rich-text note (rtb), 2 = plain-text note (box), 3 = any other file. A note with no file
    ''' yet is told by the editor that is showing.
    ''' </summary>
    Public Function DetectFileType() As Integer
        ' No note is open yet, so the type comes from whichever editor is visible.
        If IsNothing(CurrentlySelectedFile) Then
            ' Only "box shown and rtb hidden" means plain text. Both editors visible, or neither,
            ' falls through to rich text.
            If box.Visible And Not rtb.Visible Then Return 2
            Return 1
        End If
        ' The extension includes the dot and is compared case-sensitively. "a.RTF" is not 1, and
        ' since it is not in the list it returns 2.
        Dim extension As String = Path.GetExtension(CurrentlySelectedFile)
        If extension = ".rtf" Then Return 1
        If Not gNonTextExtn.Contains(extension) Then Return 2
        Return 3
    End Function

    ''' <summary>
    ''' Full paths of the files in folder that match any pattern of the "|" separated list.
    ''' </summary>
    Public Function getFiles(folder As String, extensionList As String, searchOption As SearchOption) As String()
        ' Each pattern is searched separately and the results are joined in pattern order. With
        ' "*.txt|*.rtf", all .txt files come first, and a file matching two patterns appears
        ' twice.
        Return extensionList.Split("|"c).SelectMany(Function(f) Directory.GetFiles(folder, f, searchOption)).ToArray()
    End Function

    Private Sub ListviewAddItem(fileName As String, imageIndex As Integer)
        lvFiles.Items.Add(fileName, imageIndex)
    End Sub

    Private Function TimeNow() As String
        ' This gives the 24-hour clock time only, for example "14:05:09".
        Return DateTime.Now.ToString("HH:mm:ss")
    End Function

    Private Sub WriteInLog(message As String)
        ' Logging happens only in debug mode 1 and only while the log writer is open. Otherwise
        ' the message is dropped silently.
        If gDbg <> 1 OrElse LogFile Is Nothing Then Exit Sub
        LogFile.WriteLine(DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & message)
        ' Flushing after each line writes the entry straight away instead of leaving it in the
        ' writer's buffer.
        LogFile.Flush()
    End Sub

    ''' <summary>
    ''' RichTextBox ignores a zoom factor equal to the one it has, so it goes through 1.0 first.
    ''' </summary>
    Private Sub ZoomRTB()
        ' A zero or negative factor is never applied, so the editor keeps its current zoom.
        If gZoomFactor <= 0 Then Exit Sub
        rtb.ZoomFactor = 1.0
        rtb.ZoomFactor = gZoomFactor
    End Sub

    Private Function CountWords(text As String) As Integer
        ' Separators are CR, LF, space and . , : ; ? !, and empty entries are dropped. "Hi,
        ' there." counts 2. Tabs and hyphens are not separators, so "well-known" counts 1.
        Return text.Split((vbCr & vbLf & " .,:;?! ").ToArray(), StringSplitOptions.RemoveEmptyEntries).Length
    End Function

    Public Function ConvertBitmapToIcon(bmp As Bitmap) As Icon
        ' The icon is built from the handle that GetHicon makes from the bitmap.
        Return Icon.FromHandle(bmp.GetHicon())
    End Function

    ''' <summary>
    ''' Up to three recent folders, one a line, into the Recent folders menu.
    ''' </summary>
    Private Sub PopulateMRUList(iniFile As String)
        ' With no ini file the array is empty, so all three menu items end up hidden.
        Dim folders As String() = If(File.Exists(iniFile), File.ReadAllLines(iniFile), New String() {})
        Dim items As ToolStripMenuItem() = {mnuRecentFolder0, mnuRecentFolder1, mnuRecentFolder2}
        For i = 0 To items.Length - 1
            ' Lines beyond the third are ignored. An empty line gives an empty text, which hides
            ' that item.
            items(i).Text = If(i < folders.Length, folders(i), "")
            items(i).Visible = items(i).Text <> ""
        Next
    End Sub

    ''' <summary>
    ''' Switches to folder for this session only; the configured notes folder stays as it is.
    ''' </summary>
    Private Sub ChangeNotesFolder(folder As String)
        ' The editor is refreshed before the folder changes, and the file list is then reloaded
        ' from the new folder.
        RefreshRTB()
        FolderPathForNotes = folder
        ToolStripStatusLabel2.Text = folder
        SaveFileDialog1.InitialDirectory = folder
        LoadFilesInList()
        ' The recent list is read fresh from disk, so other instances' changes are kept.
        Dim recent As New List(Of String)(If(File.Exists(gIniFile), File.ReadAllLines(gIniFile), New String() {}))
        ' Remove drops the first exact match and Insert puts the folder at the front, so an entry
        ' is never duplicated. Starting from A,B,C, opening B gives B,A,C and opening D gives
        ' D,B,A. The match is exact text, so "C:\Notes" and "C:\Notes\" are two entries.
        recent.Remove(folder)
        recent.Insert(0, folder)
        File.WriteAllLines(gIniFile, recent.Take(3))
        PopulateMRUList(gIniFile)
    End Sub

    Private Sub UseMouseSideButtons(e As MouseEventArgs)
        ' The back side button (XButton1) acts like the referer toolbar button, but only while
        ' that button is available.
        If e.Button = MouseButtons.XButton1 AndAlso tlbRefererNote.Available Then tlbRefererNote.PerformClick()
    End Sub
#End Region

#Region "Search index"
    ''' <summary>
    ''' Opens a new connection on each call and makes sure the table exists, so callers never meet a
    ''' missing table. The caller owns the connection and disposes it.
    ''' </summary>
    Private Function IndexConnection(dbPath As String) As SQLiteConnection
        Dim conn As New SQLiteConnection($"Data Source={dbPath};Version=3;")
        conn.Open()
        ' TITLE is the note's file name and the primary key, so the index holds at most one row
        ' per file name.
        Using cmd As New SQLiteCommand("CREATE TABLE IF NOT EXISTS NoteText(TITLE TEXT PRIMARY KEY, NOTE TEXT NOT NULL)", conn)
            cmd.ExecuteNonQuery()
        End Using
        Return conn
    End Function

    ''' <summary>
    ''' The note's plain text with LF line ends, as the index keeps it.
    ''' </summary>
    Private Function NotePlainText(filePath As String) As String
        ' The extension test ignores case here, unlike DetectFileType.
        If Path.GetExtension(filePath).ToLower() = ".rtf" Then
            ' A hidden RichTextBox turns the RTF markup into plain text and is disposed
            ' afterwards.
            Using reader As New RichTextBox
                reader.LoadFile(filePath, RichTextBoxStreamType.RichText)
                Return reader.Text.Replace(vbCrLf, vbLf)
            End Using
        End If
        Return File.ReadAllText(filePath).Replace(vbCrLf, vbLf)
    End Function

    Private Sub IndexNote(conn As SQLiteConnection, filePath As String)
        ' INSERT OR REPLACE replaces an existing row with the same TITLE, so re-indexing a note
        ' never adds a second row.
        Using cmd As New SQLiteCommand("INSERT OR REPLACE INTO NoteText(TITLE, NOTE) VALUES(@title, @note)", conn)
            cmd.Parameters.AddWithValue("@title", Path.GetFileName(filePath))
            cmd.Parameters.AddWithValue("@note", NotePlainText(filePath))
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Rebuilds the whole index inside one transaction: every row is deleted, then each matching
    ''' file in the notes folder is re-inserted, without subfolders. If any file throws before
    ''' Commit, the transaction is disposed uncommitted and the old rows stay.
    ''' </summary>
    Public Sub BuildNotesIndex(dbPath As String)
        Try
            ToolStripStatusLabel1.Text = "Building search index... please wait"
            Using conn As SQLiteConnection = IndexConnection(dbPath)
                Using tr As SQLiteTransaction = conn.BeginTransaction()
                    Using cmd As New SQLiteCommand("DELETE FROM NoteText", conn)
                        cmd.ExecuteNonQuery()
                    End Using
                    ' ExtensionList in the app config is a "|" separated list of patterns for
                    ' getFiles.
                    For Each f As String In getFiles(FolderPathForNotes, ConfigurationManager.AppSettings("ExtensionList"), SearchOption.TopDirectoryOnly)
                        IndexNote(conn, f)
                    Next
                    tr.Commit()
                End Using
            End Using
            ToolStripStatusLabel1.Text = "Search index built"
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Build index error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Mode 0 writes the note's row from its file, mode 1 deletes the row. Only with fast search on
    ''' and for notes of the configured notes folder; a failure is logged and never stops a save.
    ''' </summary>
    Private Sub UpdateIndexDB(dbPath As String, fileName As String, mode As Integer)
        Try
            ' Both gates are checked first: fast search must be switched on, and the current
            ' folder must equal the configured one exactly. A folder opened with ChangeNotesFolder
            ' therefore never touches the index.
            If gFastSearchEnabled <> 1 Then Exit Sub
            If FolderPathForNotes <> ConfigurationManager.AppSettings("FolderPathForNotes") Then Exit Sub
            Using conn As SQLiteConnection = IndexConnection(dbPath)
                ' Mode 1 deletes the row. Any other value, not only 0, rewrites it from the file.
                If mode = 1 Then
                    Using cmd As New SQLiteCommand("DELETE FROM NoteText WHERE TITLE = @title", conn)
                        cmd.Parameters.AddWithValue("@title", fileName)
                        cmd.ExecuteNonQuery()
                    End Using
                ElseIf File.Exists(FolderPathForNotes & "\" & fileName) Then
                    IndexNote(conn, FolderPathForNotes & "\" & fileName)
                End If
            End Using
        Catch ex As Exception
            WriteInLog("UpdateIndexDB: " & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The condition text is placed after WHERE as it stands, and the caller supplies the whole
    ''' filter. The query always uses DBfilepath, and titles come back in the order SQLite returns
    ''' them.
    ''' </summary>
    Private Function FindNotesIndexDb(condition As String) As List(Of String)
        Dim titles As New List(Of String)
        Using conn As SQLiteConnection = IndexConnection(DBfilepath)
            Using cmd As New SQLiteCommand("SELECT TITLE FROM NoteText WHERE " & condition, conn)
                Using reader As SQLiteDataReader = cmd.ExecuteReader()
                    While reader.Read()
                        titles.Add(reader.GetString(0))
                    End While
                End Using
            End Using
        End Using
        Return titles
    End Function

    ''' <summary>
    ''' Runs any statement against the index database. The NoteText table is guaranteed to exist
    ''' before it runs.
    ''' </summary>
    Private Sub ExecuteNonSelectQuery(dbPath As String, sql As String)
        Using conn As SQLiteConnection = IndexConnection(dbPath)
            Using cmd As New SQLiteCommand(sql, conn)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    Private Function RTFcontainsImage(filePath As String) As Boolean
        ' Only an .rtf file, with its extension in any case, can count. The raw markup is searched
        ' for the picture group "{\pict".
        Return Path.GetExtension(filePath).ToLower() = ".rtf" AndAlso File.ReadAllText(filePath).Contains("{\pict")
    End Function

    ''' <summary>
    ''' Worker thread entry: the tags view shows a window, so it runs on this window's UI thread.
    ''' </summary>
    Private Sub ThreadRunTag()
        ' Invoke blocks the worker thread until ProcessTagsAndBacklink has finished on the UI
        ' thread.
        Me.Invoke(New MethodInvoker(AddressOf TagBacklink.ProcessTagsAndBacklink))
    End Sub
#End Region

#Region "Formatting and inserting"
    ''' <summary>
    ''' The selection mixes fonts: each character keeps its family and size and gets the style
    ''' toggled, on when the first character lacks it, off when it has it (always off with turnOff).
    ''' </summary>
    Private Sub SetSelectionFontStyles(target As RichTextBox, style As FontStyle, Optional turnOff As Boolean = False)
        ' The selection is saved here because the loop below moves it one character at a time.
        Dim selStart As Integer = target.SelectionStart
        Dim selLength As Integer = target.SelectionLength
        target.Select(selStart, 1)
        ' The first character alone decides the direction. If it is already bold, toggling bold
        ' removes bold from every character in the selection.
        Dim turnOn As Boolean = Not turnOff AndAlso (target.SelectionFont.Style And style) = 0
        For i = selStart To selStart + selLength - 1
            target.Select(i, 1)
            Dim f As Font = target.SelectionFont
            ' A new Font is made from each character's own font, so family and size are kept and
            ' only the style bit changes.
            If f IsNot Nothing Then target.SelectionFont = New Font(f, If(turnOn, f.Style Or style, f.Style And Not style))
        Next
        ' Puts the user's original selection back after the loop.
        target.Select(selStart, selLength)
    End Sub

    Private Const BulletPrefix As String = "• "

    ''' <summary>
    ''' Adds the bullet to each line that lacks it, or removes it when every line that has text has it.
    ''' </summary>
    Private Function ToggleBullet(text As String, lineBreak As String) As String
        ' StringSplitOptions.None keeps empty lines, so joining with the same break rebuilds the
        ' original layout.
        Dim lines As String() = text.Split({lineBreak}, StringSplitOptions.None)
        Dim filled = lines.Where(Function(l) l <> "").ToList()
        ' The bullets are removed only when there is at least one line with text and all such
        ' lines are bulleted. Otherwise they are added.
        Dim remove As Boolean = filled.Count > 0 AndAlso filled.All(Function(l) l.StartsWith(BulletPrefix))
        For i = 0 To lines.Length - 1
            If remove AndAlso lines(i).StartsWith(BulletPrefix) Then
                lines(i) = lines(i).Substring(BulletPrefix.Length)
            ElseIf Not remove AndAlso Not lines(i).StartsWith(BulletPrefix) AndAlso (lines(i) <> "" OrElse lines.Length = 1) Then
                lines(i) = BulletPrefix & lines(i)
            End If
        Next
        Return String.Join(lineBreak, lines)
    End Function

    Private Function ToggleBulletRichText(text As String) As String
        Return ToggleBullet(text, vbLf)
    End Function

    Private Function ToggleBulletText(text As String) As String
        ' The plain text box separates lines with CRLF.
        Return ToggleBullet(text, vbCrLf)
    End Function

    ''' <summary>
    ''' Numbers the lines that have text "1. ", "2. " ..., or removes the numbers when every such line
    ''' has one. The line breaks that came in are kept.
    ''' </summary>
    Private Function ToggleNumberedList(text As String) As String
        ' Because the pattern has a capture group, Regex.Split keeps the breaks. Lines sit at even
        ' indexes and breaks at odd ones, so "a\r\nb" becomes {"a", "\r\n", "b"}.
        Dim parts As String() = Regex.Split(text, "(\r\n|\n)")
        Dim numbered As New Regex("^\d+\. ")
        ' The index-aware Where looks only at even entries, so line breaks are never tested as
        ' lines.
        Dim filled = parts.Where(Function(p, i) i Mod 2 = 0 AndAlso p <> "").ToList()
        Dim remove As Boolean = filled.Count > 0 AndAlso filled.All(Function(l) numbered.IsMatch(l))
        Dim n As Integer = 0
        For i = 0 To parts.Length - 1 Step 2
            If remove Then
                ' Only a leading "digits, dot, space" is stripped. The rest of the line is left
                ' alone.
                parts(i) = numbered.Replace(parts(i), "")
            ElseIf parts(i) <> "" OrElse parts.Length = 1 Then
                n += 1
                parts(i) = n & ". " & parts(i)
            End If
        Next
        Return String.Concat(parts)
    End Function

    ''' <summary>
    ''' True when the selection holds whole table rows, as frmTableEdit reads them.
    ''' </summary>
    Private Function IsWholeTableSelected(target As RichTextBox) As Boolean
        Try
            If target.SelectionLength = 0 Then Return False
            Dim code As String = target.SelectedRtf
            ' A whole row needs a row header, then table-cell markers after it, and the last
            ' "\row" must come after the last "\cell". A selection that ends in the middle of a
            ' row fails that last test.
            Dim rowStart As Integer = code.IndexOf("\trowd")
            Return rowStart >= 0 AndAlso code.IndexOf("\intbl", rowStart) > 0 AndAlso code.IndexOf("\cell", rowStart) > 0 AndAlso code.LastIndexOf("\row") > code.LastIndexOf("\cell")
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub TableAddOrEdit()
        If IsWholeTableSelected(rtb) Then
            ' frmTableEdit reads the table code from the clipboard and puts the edited table back
            ' there as RTF when it closes.
            Clipboard.SetText(rtb.SelectedRtf)
            frmTableEdit.ShowDialog()
            ' If the dialog left no RTF on the clipboard, the selection stays unchanged.
            If Clipboard.ContainsText(TextDataFormat.Rtf) Then rtb.SelectedRtf = Clipboard.GetText(TextDataFormat.Rtf)
        Else
            frmTable.ShowDialog()
        End If
    End Sub

    Private Sub InsertSymbol(symbol As String)
        If String.IsNullOrEmpty(symbol) Then Exit Sub
        ' Rich text: the selection is collapsed first, so the symbol goes in at the selection's
        ' start and does not replace the selected text.
        If DetectFileType() = 1 Then
            rtb.SelectionLength = 0
            rtb.SelectedText = symbol
        ElseIf DetectFileType() = 2 Then
            Dim boxcaret As Integer = box.SelectionStart
            ' Plain text: the whole Text is rebuilt with the symbol inserted at the caret, and the
            ' caret is then placed just after the symbol. Other file types get nothing.
            box.Text = box.Text.Insert(boxcaret, symbol)
            box.SelectionStart = boxcaret + symbol.Length
        End If
    End Sub

    Private Shared Function HexOf(data As Byte()) As String
        ' Gives upper-case hex pairs with no separators, the form RTF expects for binary data. The
        ' bytes {10, 255} become "0AFF".
        Return BitConverter.ToString(data).Replace("-", "")
    End Function

    ''' <summary>
    ''' RTF for a picture: the image as PNG in a \pict group.
    ''' </summary>
    Private Shared Function PictureRtf(imageFile As String) As String
        Using img As Image = Image.FromFile(imageFile), ms As New MemoryStream()
            img.Save(ms, Imaging.ImageFormat.Png)
            ' picw and pich are in pixels. picwgoal and pichgoal are in twips, and multiplying by
            ' 15 converts pixels to twips at 96 pixels per inch, since an inch is 1440 twips.
            Return "{\rtf1{\pict\pngblip\picw" & img.Width & "\pich" & img.Height & "\picwgoal" & img.Width * 15 & "\pichgoal" & img.Height * 15 & " " & HexOf(ms.ToArray()) & "}}"
        End Using
    End Function

    ''' <summary>
    ''' RTF for an attachment: the file embedded as an OLE1 Package object.
    ''' </summary>
    Private Shared Function AttachmentRtf(attachFile As String) As String
        Dim name As String = Path.GetFileName(attachFile)
        ' Names and paths are written as single-byte code page 1252 text, each ending in a null.
        Dim ansi As Encoding = Encoding.GetEncoding(1252)
        ' The inner data is built first because the outer block below must state its length.
        Dim native As New MemoryStream()
        ' leaveOpen is True so that native can still be read with ToArray after this writer is
        ' disposed.
        Using w As New BinaryWriter(native, ansi, True)
            w.Write(CShort(2))
            w.Write(ansi.GetBytes(name & vbNullChar))
            w.Write(ansi.GetBytes(attachFile & vbNullChar))
            w.Write(&H30000)
            ' The length counts the terminating null, and it matches the byte count because each
            ' character takes one byte.
            w.Write(attachFile.Length + 1)
            w.Write(ansi.GetBytes(attachFile & vbNullChar))
            ' The whole attachment is read into memory and later doubled in size as hex text.
            Dim content As Byte() = File.ReadAllBytes(attachFile)
            w.Write(content.Length)
            w.Write(content)
        End Using
        Dim ole As New MemoryStream()
        Using w As New BinaryWriter(ole)
            w.Write(&H501) : w.Write(2)
            ' The object class name "Package" is written with its length, which includes the null.
            w.Write(8) : w.Write(ansi.GetBytes("Package" & vbNullChar))
            w.Write(0) : w.Write(0)
            w.Write(CInt(native.Length)) : w.Write(native.ToArray())
            w.Write(&H501) : w.Write(0)
        End Using
        ' The \result group shows the file name as text. Backslash and braces are escaped there
        ' because they are RTF control characters.
        Return "{\rtf1{\object\objemb{\*\objclass Package}\objw1200\objh400{\*\objdata " & HexOf(ole.ToArray()) & "}{\result " & name.Replace("\", "\\").Replace("{", "\{").Replace("}", "\}") & "}}}"
    End Function

    ''' <summary>
    ''' An image file goes in as a picture, any other file as an embedded object.
    ''' </summary>
    Private Sub InsertFile(target As RichTextBox)
        Try
            Using dlg As New OpenFileDialog()
                ' The first filter, All files, is the default.
                dlg.Filter = "All files (*.*)|*.*|Images|*.png;*.jpg;*.jpeg;*.gif;*.bmp"
                If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
                Dim extension As String = Path.GetExtension(dlg.FileName).ToLower()
                ' The extension is lower-cased, so ".PNG" is inserted as a picture. Any extension
                ' not in this list, .tif included, becomes an embedded object.
                If {".png", ".jpg", ".jpeg", ".gif", ".bmp"}.Contains(extension) Then
                    target.SelectedRtf = PictureRtf(dlg.FileName)
                Else
                    target.SelectedRtf = AttachmentRtf(dlg.FileName)
                End If
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Insert file error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Puts " = result" after the selection: a sum of the numbers when the selection has words in
    ''' it, else the value of the expression.
    ''' </summary>
    Private Sub EvaluateInlineExpression()
        ' Plain notes use box, and everything else, including type 3, uses rtb.
        Dim expression As String = If(DetectFileType() = 2, box.SelectedText, rtb.SelectedText)
        If expression.Trim() = "" Then Exit Sub
        Dim result As String
        ' Any letter in the selection switches to summing the numbers found in the text instead of
        ' evaluating it.
        If Regex.IsMatch(expression, "[A-Za-z]") Then
            result = Calculate.GetSumFromText(expression)
        Else
            result = Calculate.Evaluate(expression)
        End If
        If DetectFileType() = 2 Then
            ' The caret moves to the end of the selection, so the selected text stays and the
            ' result is appended: "2+3" becomes "2+3 = " followed by the result.
            box.SelectionStart += box.SelectionLength
            box.SelectionLength = 0
            box.SelectedText = " = " & result
        Else
            rtb.SelectionStart += rtb.SelectionLength
            rtb.SelectionLength = 0
            rtb.SelectedText = " = " & result
        End If
    End Sub

    Private Function FindOccurrenceCount(text As String, word As String) As Integer
        Dim count As Integer = 0
        ' Counts matches without overlap and with case-sensitive ordinal comparison. Searching
        ' "aaa" for "aa" counts 1.
        Dim pos As Integer = text.IndexOf(word, StringComparison.Ordinal)
        While pos >= 0
            count += 1
            pos = text.IndexOf(word, pos + word.Length, StringComparison.Ordinal)
        End While
        Return count
    End Function
#End Region

#Region "Spelling and encryption"
    Private Sub SpellCheckHighlight(target As RichTextBox)
        Try
            ' The dictionary is rebuilt on every run, so edits to the word lists take effect at
            ' once. A missing list is skipped.
            dict.Clear()
            For Each wordList As String In {ConfigurationManager.AppSettings("PrimaryDictionary"), ConfigurationManager.AppSettings("UserDictionary")}
                If Not File.Exists(wordList) Then Continue For
                For Each word As String In File.ReadLines(wordList)
                    ' Keys are lower case and hold the trimmed original word. A word in both lists
                    ' keeps the user list's form.
                    If word.Trim() <> "" Then dict(word.Trim().ToLower()) = word.Trim()
                Next
            Next
            ' A word is a run of letters with at most one apostrophe part, as in "don't". Lookup
            ' ignores case, but Distinct does not, so "Teh" and "teh" are both reported.
            Dim unknown = Regex.Matches(target.Text, "[A-Za-z]+('[A-Za-z]+)?").Cast(Of Match)().Select(Function(m) m.Value).
                Where(Function(w) Not dict.ContainsKey(w.ToLower())).Distinct().ToList()
            ' The unknown words are passed to FindAndHighlight as one ";" joined string.
            If unknown.Count > 0 Then FindAndHighlight(target, String.Join(";", unknown), gHighlightTempColor)
            ToolStripStatusLabel1.Text = "Spell check: " & unknown.Count & " unknown word(s)"
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Spell check error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Function LevenshteinDistance(s As String, t As String) As Integer
        ' VB array bounds are inclusive, so this is a (s.Length+1) by (t.Length+1) table. d(i, j)
        ' is the edit distance between the first i characters of s and the first j of t.
        Dim d(s.Length, t.Length) As Integer
        ' The first row and column are the cost of building a prefix from nothing, one step per
        ' character.
        For i = 0 To s.Length
            d(i, 0) = i
        Next
        For j = 0 To t.Length
            d(0, j) = j
        Next
        For i = 1 To s.Length
            For j = 1 To t.Length
                Dim cost As Integer = If(s(i - 1) = t(j - 1), 0, 1)
                ' Each cell takes the cheapest of a deletion, an insertion, or a match or
                ' substitution. "cat" against "cut" ends at 1.
                d(i, j) = Math.Min(Math.Min(d(i - 1, j) + 1, d(i, j - 1) + 1), d(i - 1, j - 1) + cost)
            Next
        Next
        Return d(s.Length, t.Length)
    End Function

    Private Sub DynamicSpellingMenuItem_Click(sender As Object, e As EventArgs)
        Dim item As ToolStripMenuItem = DirectCast(sender, ToolStripMenuItem)
        ' The item named DynamicContextMenuItemX does nothing. Every other suggestion replaces the
        ' selected word with its text.
        If item.Name = "DynamicContextMenuItemX" Then Exit Sub
        rtb.SelectedText = item.Text
    End Sub

    ''' <summary>
    ''' AES and an HMAC, both keyed from MyPassPhrase; Base64 of IV, cipher text and HMAC.
    ''' </summary>
    Private Function CryptKeys() As Byte()
        ' This is PBKDF2 with a fixed salt and 10000 iterations. The same pass phrase always gives
        ' the same 64 bytes, which is what lets DecryptString rebuild the keys. Bytes 0 to 31 are
        ' the AES-256 key and bytes 32 to 63 the HMAC key.
        Using derive As New Rfc2898DeriveBytes(MyPassPhrase, Encoding.UTF8.GetBytes("PerpetualNotes"), 10000)
            Return derive.GetBytes(64)
        End Using
    End Function

    Private Function EncryptString(plainText As String) As String
        Dim keys As Byte() = CryptKeys()
        Using aes As Aes = Aes.Create(), hmac As New HMACSHA256(keys.Skip(32).ToArray())
            aes.Key = keys.Take(32).ToArray()
            ' A new random IV on each call means the same text encrypts differently each time.
            aes.GenerateIV()
            Dim plain As Byte() = Encoding.UTF8.GetBytes(plainText)
            ' The 16-byte IV is put in front of the cipher text, so the layout is IV, cipher text,
            ' then the 32-byte HMAC added below.
            Dim cipher As Byte() = aes.IV.Concat(aes.CreateEncryptor().TransformFinalBlock(plain, 0, plain.Length)).ToArray()
            ' The HMAC covers the IV as well as the cipher text.
            Return Convert.ToBase64String(cipher.Concat(hmac.ComputeHash(cipher)).ToArray())
        End Using
    End Function

    Private Function DecryptString(cipherText As String) As String
        Dim keys As Byte() = CryptKeys()
        ' Trim allows surrounding whitespace or line breaks in the pasted text.
        Dim data As Byte() = Convert.FromBase64String(cipherText.Trim())
        Using aes As Aes = Aes.Create(), hmac As New HMACSHA256(keys.Skip(32).ToArray())
            Dim cipher As Byte() = data.Take(data.Length - 32).ToArray()
            ' The tag is checked before any decryption, so a wrong phrase or altered text throws
            ' instead of returning garbage.
            If Not hmac.ComputeHash(cipher).SequenceEqual(data.Skip(data.Length - 32)) Then
                Throw New CryptographicException("Wrong crypt phrase or damaged text.")
            End If
            aes.Key = keys.Take(32).ToArray()
            aes.IV = cipher.Take(16).ToArray()
            ' Decryption starts after the 16-byte IV.
            Return Encoding.UTF8.GetString(aes.CreateDecryptor().TransformFinalBlock(cipher, 16, cipher.Length - 16))
        End Using
    End Function
#End Region

#Region "Backup"
    ''' <summary>
    ''' Worker thread entry: zips the current note to Backup\&lt;name.ext&gt;.&lt;yyyyMMddHHmmss&gt;.zip in the
    ''' notes folder. It touches no control.
    ''' </summary>
    Private Sub ThreadMakeBackup()
        ' The shared field is read once at the start, so switching notes while the zip is written
        ' cannot mix two files.
        Dim noteFile As String = CurrentlySelectedFile
        Try
            Dim backupFolder As String = FolderPathForNotes & "\Backup"
            ' CreateDirectory does nothing when the Backup folder already exists.
            Directory.CreateDirectory(backupFolder)
            ' The timestamp has one-second resolution. A second backup of the same note within the
            ' same second targets an existing file, so Create mode fails and the error box is
            ' shown.
            Dim zipFile As String = backupFolder & "\" & Path.GetFileName(noteFile) & "." & DateTime.Now.ToString("yyyyMMddHHmmss") & ".zip"
            Using archive As ZipArchive = IO.Compression.ZipFile.Open(zipFile, ZipArchiveMode.Create)
                ' The entry is stored under the bare file name, with no folder path.
                archive.CreateEntryFromFile(noteFile, Path.GetFileName(noteFile))
            End Using
            MessageBox.Show(noteFile & vbCrLf & "Backed up to:" & vbCrLf & zipFile, "Backup", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Backup error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

End Class
