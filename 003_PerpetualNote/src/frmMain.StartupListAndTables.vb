' Handles the main form's startup and shutdown, the note list, saving, read-only mode, text
' search, highlighting, a minute-by-minute alarm check, and inserting tables into the rich text
' editor. frmMain_Load must run first: it reads every setting, resolves the notes folder and
' starts the timers that the other methods rely on. gContentChanged and gAutoSaveEnabled decide
' whether RefreshRTB and FormClosed save CurrentlySelectedFile before moving on. gWordToFind and
' gLastFindPos are shared by FindWordPTB and FindAndHighlight. Clipboard text becomes a table by
' passing through DetectClipboardDelimiter, ParseDelimitedText, padding, CreateRtfTable and
' EscapeTextForRtf before it reaches rtb.SelectedRtf.
Imports System.ComponentModel
Imports System.Configuration
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Searches the plain-text box. FindNext False asks for a new term; FindNext True reuses
    ''' gWordToFind and continues from the previous hit.
    ''' </summary>
    Private Sub FindWordPTB(FindNext As Boolean)
        Try
            Dim findLength As Integer = 0
            If FindNext = False Then
                gWordToFind = InputBox("What to search for?", "Find", GetDefaultFindText)
                ' InputBox returns an empty string on Cancel as well as on an empty entry, so both
                ' end the search here.
                If gWordToFind = "" Then Exit Sub
            End If
            gWordToFind = gWordToFind.ToLower()
            ' The text and the term are both lowered, so the match ignores case. The search starts
            ' one past gLastFindPos, so repeated calls step forward. A miss sets gLastFindPos to
            ' -1, which makes the next call start at index 0 (-1 + 1).
            gLastFindPos = box.Text.ToLower().IndexOf(gWordToFind, gLastFindPos + 1)
            findLength = gWordToFind.Length
            If gLastFindPos <> -1 Then
                box.Focus()
                ' Selecting the match and scrolling to the caret brings the hit into view in the
                ' box.
                box.SelectionStart = gLastFindPos
                box.SelectionLength = findLength
                box.ScrollToCaret()
            Else
                MessageBox.Show("Searched string not found.", "Find", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Find in text error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Clears the search filter, reloads every note in the default newest-first order, restarts the
    ''' autosave timer and resets the status bar.
    ''' </summary>
    Public Sub ShowAllFiles()
        txtSearch.Text = ""
        cboAllAny.Text = "Any"
        lvFiles.Items.Clear()
        LoadFilesInList()
        timSave.Enabled = True
        ToolStripProgressBar1.Value = 0
        ToolStripStatusLabel1.Text = "OK"
        gSortMostRecent = True
    End Sub

    ''' <summary>
    ''' Inserts one empty bordered table row with col cells, each width * 1000 twips wide. With col
    ''' = 3 and width = 2 the cells end at \cellx2000, \cellx4000 and \cellx6000.
    ''' </summary>
    Public Sub RTBAddTable(col As Integer, width As Integer)
        Try
            Dim TempRTB As New RichTextBox
            Dim sb As New StringBuilder()
            Dim i As Integer

            Dim cellWidth As Integer
            cellWidth = width * 1000

            sb.Append("{\rtf1\fbidis\ansi\ansicpg1252\deff0\deflang1033{\fonttbl{\f0\fswiss\fprq2\fcharset0 Calibri;}{\f1\fnil\fcharset0 Microsoft Sans Serif;}}")
            sb.Append("\viewkind4\uc1\trowd\trgaph108\trleft5\trbrdrt\brdrs\brdrw10 \trbrdrl\brdrs\brdrw10 \trbrdrb\brdrs\brdrw10 \trbrdrr\brdrs\brdrw10 ")

            Const CellBoundary As String = "\cellx"

            For i = 1 To col
                sb.Append("\clbrdrt\brdrw15\brdrs\clbrdrl\brdrw15\brdrs\clbrdrb\brdrw15\brdrs\clbrdrr\brdrw15\brdrs")
                sb.Append(CellBoundary & cellWidth * i)
            Next

            ' Writes one \cell per column, then \row, which closes the single row.
            sb.Append("\pard\intbl\ltrpar\sl252\slmult1\lang3082\f0\fs22" & String.Concat(Enumerable.Repeat("\cell", col)) & "\row")
            ' A plain paragraph after the row gives the caret somewhere to go below the table.
            sb.Append("\pard\ltrpar\lang1033\f1\fs17\par")
            sb.Append("}")

            ' The RTF is loaded into a temporary control first, and the RTF that this control
            ' produces is what gets inserted.
            TempRTB.Rtf = sb.ToString()

            ' Replaces the current selection in rtb, or inserts at the caret.
            rtb.SelectedRtf = TempRTB.Rtf
            TempRTB.Undo()
            TempRTB.Dispose()
            rtb.Focus()
            ' Moves the caret back one character from where the insertion left it, with nothing
            ' selected.
            rtb.SelectionStart -= 1
            rtb.SelectionLength = 0
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Table adding error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Applies one read-only flag to both editors. The menu checks are kept as opposites, and
    ''' autosave is switched off together with its timer while read-only is on.
    ''' </summary>
    Public Sub MakeReadOnly(b As Boolean)
        rtb.ReadOnly = b
        box.ReadOnly = b

        mnuReadOnly.Checked = b
        mnuReadWrite.Checked = Not b

        If b = False Then
            gAutoSaveEnabled = True
            timSave.Enabled = True
        ElseIf b = True Then
            gAutoSaveEnabled = False
            timSave.Enabled = False
        End If

        If b = True Then
            ToolStripStatusLabel1.Text = "Read only mode. Will reset upon loading another note."
            Exit Sub
        ElseIf b = False Then
            ToolStripStatusLabel1.Text = "Read Write mode"
            Exit Sub
        Else
            ToolStripStatusLabel1.Text = "error inside MakeReadOnly function"
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Fills lvFiles from the notes folder. ExtensionList is a pipe-separated list of search
    ''' patterns, and each pattern is passed to Directory.GetFiles on the top folder only. SortOrder
    ''' 0 lists the newest write time first; SortOrder 1 sorts by path alphabetically. A file
    ''' matched by two patterns is listed twice, because SelectMany concatenates the results.
    ''' </summary>
    Public Sub LoadFilesInList(Optional SortOrder As Integer = 0)
        Try
            lvFiles.Items.Clear()
            Dim extensions As String() = ConfigurationManager.AppSettings("ExtensionList").Split("|"c)

            Dim files() As String = Nothing

            If SortOrder = 0 Then
                files = extensions.SelectMany(Function(f) Directory.GetFiles(FolderPathForNotes, f, SearchOption.TopDirectoryOnly)).OrderByDescending(Function(f) File.GetLastWriteTime(f)).ToArray()
            ElseIf SortOrder = 1 Then
                files = extensions.SelectMany(Function(f) Directory.GetFiles(FolderPathForNotes, f, SearchOption.TopDirectoryOnly)).OrderBy(Function(f) f).ToArray()
            End If

            For Each f As String In files
                ' Only the file name, without its folder, goes into the list.
                ListviewAddItem(IO.Path.GetFileName(f), 0)
            Next
            Exit Sub
        Catch ex As Exception
            MessageBox.Show("Error loading files in list.", "Load to list error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the open note, choosing the writer by extension. A Nothing path returns without doing
    ''' anything, so callers may pass CurrentlySelectedFile unchecked.
    ''' </summary>
    Public Sub SaveCurrentFile(filePath As String)
        Try
            If IsNothing(filePath) Then Exit Sub
            WriteInLog("SaveCurrentFile with " & filePath)
            ' The comparison with ".rtf" is case-sensitive. Any other extension that is not in
            ' gNonTextExtn is saved as plain text.
            If Path.GetExtension(filePath) = ".rtf" Then
                SaveRichTextFile(filePath)
            ElseIf Not gNonTextExtn.Contains(Path.GetExtension(filePath)) Then
                SavePlainTextFile(filePath)
            Else
                MessageBox.Show("Error saving file.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            ' Runs after any branch that did not throw: it clears the dirty flag and updates the
            ' index entry under the bare file name.
            gContentChanged = False
            UpdateIndexDB(DBfilepath, IO.Path.GetFileName(filePath), 0)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "SaveCurrentFile error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            If gDbg = 1 Then WriteInLog(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the editor to an empty rich-text note. Pending edits are saved first, but only when
    ''' autosave is on, a file is selected and the content has changed. Afterwards
    ''' CurrentlySelectedFile is Nothing, so nothing is saved again until another note is loaded.
    ''' </summary>
    Public Sub RefreshRTB()
        If Not IsNothing(CurrentlySelectedFile) And gAutoSaveEnabled And gContentChanged = True Then SaveCurrentFile(CurrentlySelectedFile)
        rtb.Clear()
        ZoomRTB()
        box.Clear()
        rtb.Visible = True
        box.Visible = False
        CurrentlySelectedFile = Nothing
        ShowMenu()
    End Sub

    ''' <summary>
    ''' Highlights every whole-word match of each semicolon-separated term in ThisRTB, using color1
    ''' as the background.
    ''' </summary>
    Public Sub FindAndHighlight(ThisRTB As RichTextBox, WordsToSearch As String, color1 As Color)
        Try
            ' When the RTF contains table cell markers, appends to rtb one more space than the
            ' number of "cellx" occurrences.
            If ThisRTB.Rtf.Contains("\cellx") Then rtb.AppendText(StrDup(FindOccurrenceCount(ThisRTB.Rtf, "cellx") + 1, " "))
            Dim words() As String = WordsToSearch.Split(";")
            For Each word In words
                gWordToFind = word
                ' Starting at minus the term's length makes the first Find begin at index 0. Each
                ' later search begins right after the previous match: a term "ab" found at 5 makes
                ' the next search start at 7.
                gLastFindPos = -Len(gWordToFind)
                While gLastFindPos <> -1
                    gLastFindPos = ThisRTB.Find(gWordToFind, gLastFindPos + Len(gWordToFind), ThisRTB.TextLength, RichTextBoxFinds.WholeWord)
                    ' Find returns -1 once no further match exists, and that ends the loop for
                    ' this term.
                    If gLastFindPos < 0 Then Exit While
                    ThisRTB.SelectionStart = gLastFindPos
                    ThisRTB.SelectionLength = word.Length
                    ThisRTB.SelectionBackColor = color1
                End While
            Next
        Catch ex As Exception
            MessageBox.Show(ex.Message, "FindAndHighlight error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the named font to the current selection, always at the configured size gFontSize.
    ''' </summary>
    Private Sub ChangeRTBselectionFont(FontName As String)
        Dim NewFont As Font
        Try
            NewFont = New Font(FontName, gFontSize)
            rtb.SelectionFont = NewFont
        Catch ex As Exception
            MessageBox.Show("Error changing preset font.", FontName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on each alarm tick, once a minute as set in Load. It reads PNalarm.txt from the notes
    ''' folder; a missing file means no alarms.
    ''' </summary>
    Private Sub timAlarm_Tick(sender As Object, e As EventArgs) Handles timAlarm.Tick
        Try
            Dim AlarmFile As String = Path.Combine(FolderPathForNotes, "PNalarm.txt")

            If Not File.Exists(AlarmFile) Then Exit Sub

            ' Alarm lines use the form "@yyyyMMdd HH:mm message". They are compared as strings
            ' against the current minute, so an alarm fires only on a tick that falls inside its
            ' minute.
            Dim targetDateTime As String = DateTime.Now.ToString("yyyyMMdd HH:mm")

            For Each line As String In File.ReadAllLines(AlarmFile)
                line = line.Trim()
                If line.StartsWith("@") Then
                    ' Splitting into at most three parts keeps any spaces inside the message.
                    ' Lines without a date, a time and a message are ignored.
                    Dim parts = line.Substring(1).Trim().Split(New Char() {" "c}, 3)
                    If parts.Length = 3 Then
                        Dim dateTimeComponent As String = parts(0) & " " & parts(1)
                        Dim message As String = parts(2)

                        If dateTimeComponent = targetDateTime Then
                            MessageBox.Show(message, "Alarm", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            MessageBox.Show("Alarm error!", ex.Message, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Sizes the All/Any combo to the list width left after both buttons and a 10-pixel gap, capped
    ''' at 100. For example, a 300-wide list with 60- and 70-wide buttons gives 160, which is cut to
    ''' 100.
    ''' </summary>
    Private Sub AdjustAllAny()
        cboAllAny.Width = lvFiles.Width - btnShowAll.Width - btnSearch.Width - 10
        If cboAllAny.Width > 100 Then cboAllAny.Width = 100
    End Sub

    ''' <summary>
    ''' Reads clipboard text (tab/comma/pipe/semicolon delimited), converts it to RTF table, and inserts into rtb.
    ''' Explicitly handles quoted values and ensures all rows have equal columns.
    ''' </summary>
    ''' <returns>True if table was successfully inserted, False otherwise.</returns>
    Function InsertClipboardAsRtfTable() As Boolean
        ' Only Unicode text on the clipboard is considered. Returning False lets the caller fall
        ' back to an ordinary paste.
        If Not Clipboard.ContainsText(TextDataFormat.UnicodeText) Then Return False
        Dim clipText As String = Clipboard.GetText(TextDataFormat.UnicodeText)
        If String.IsNullOrWhiteSpace(clipText) Then Return False

        ' Trim trailing newlines
        clipText = clipText.TrimEnd(Chr(13), Chr(10))

        ' Detect delimiter
        Dim delimiter As Char = DetectClipboardDelimiter(clipText)
        ' NullChar means no candidate delimiter appeared in any line.
        If delimiter = ControlChars.NullChar Then Return False

        ' Parse clipboard text into a 2D list (handles quoted values)
        Dim rows As List(Of List(Of String)) = ParseDelimitedText(clipText, delimiter)
        If rows Is Nothing OrElse rows.Count = 0 Then Return False

        ' Only insert table if at least one row has more than 1 column
        Dim hasMultiColumnRow As Boolean = False
        For Each r In rows
            If r.Count > 1 Then hasMultiColumnRow = True : Exit For
        Next
        ' Data with a single column is not turned into a table.
        If Not hasMultiColumnRow Then Return False

        ' Find max columns
        Dim maxCols As Integer = 0
        For Each r In rows
            If r.Count > maxCols Then maxCols = r.Count
        Next

        ' Pad each row to have the same number of columns
        For Each r In rows
            ' Padding with empty strings lets CreateRtfTable index every column of every row. Rows
            ' of 3 and 2 fields become 3 and 3.
            Do While r.Count < maxCols
                r.Add("")
            Loop
        Next

        ' Create RTF table
        Dim tableRtf As String = CreateRtfTable(rows, maxCols)

        ' Insert at caret
        rtb.SelectedRtf = tableRtf
        Return True
    End Function

    ''' <summary>
    ''' Picks the delimiter whose per-line count is most consistent over the first 10 non-empty
    ''' lines. It returns NullChar when no candidate occurs outside quotes.
    ''' </summary>
    Private Function DetectClipboardDelimiter(text As String) As Char
        Dim delimiters = New Char() {"|"c, vbTab, ","c, ";"c}

        ' Get the lines to analyze consistency
        Dim lines = text.Split(New String() {Chr(13) & Chr(10), Chr(10), Chr(13)}, StringSplitOptions.RemoveEmptyEntries)
        If lines.Length = 0 Then Return ControlChars.NullChar

        ' Analyze up to 10 lines for consistency
        Dim linesToAnalyze = Math.Min(10, lines.Length)
        Dim bestDelimiter As Char = ControlChars.NullChar
        Dim bestScore As Integer = 0

        For Each delimiterChar In delimiters
            ' For each delimiter, count consistent column counts across lines
            Dim columnCounts As New List(Of Integer)

            For i = 0 To linesToAnalyze - 1
                ' This counts delimiters, not columns. Lines that contain none of this delimiter
                ' are left out, so they do not lower its frequency. For example, "a,b,c" and "x"
                ' give the counts [2], scoring 102 for the comma.
                Dim columnCount = CountDelimiterOutsideQuotes(lines(i), delimiterChar)
                If columnCount > 0 Then
                    columnCounts.Add(columnCount)
                End If
            Next

            If columnCounts.Count > 0 Then
                ' Find the most common column count (mode)
                Dim mostCommonCount As Integer = 0
                Dim mostCommonFrequency As Integer = 0

                ' Computes the mode. Because the comparison is strict, a tie in frequency keeps
                ' the count that was seen first.
                For Each count In columnCounts
                    Dim frequency = 0
                    For Each c In columnCounts
                        If c = count Then frequency += 1
                    Next
                    If frequency > mostCommonFrequency Then
                        mostCommonFrequency = frequency
                        mostCommonCount = count
                    End If
                Next

                ' Consistency score: frequency * 100 + most common column count
                ' Each line that agrees with the most common count adds 100, so agreement across
                ' lines outweighs the count itself. Five lines with two commas each score 5*100+2
                ' = 502, while one line with a single semicolon scores 101. The score must be
                ' strictly higher, so on a tie the earlier delimiter in the list wins.
                Dim score = mostCommonFrequency * 100 + mostCommonCount ' Prioritize consistency over raw count
                If score > bestScore Then
                    bestScore = score
                    bestDelimiter = delimiterChar
                End If
            End If
        Next

        Return bestDelimiter
    End Function

    ''' <summary>
    ''' Counts delimiter characters that stand outside double-quoted sections. Inside quotes, a
    ''' doubled quote is an escaped quote and does not end the quoted section. For example, "a,b",c
    ''' gives 1.
    ''' </summary>
    Private Function CountDelimiterOutsideQuotes(line As String, delimiter As Char) As Integer
        Dim cnt As Integer = 0
        Dim inQuotes As Boolean = False
        For i = 0 To line.Length - 1
            Dim ch = line(i)
            If ch = """"c Then
                If inQuotes AndAlso i + 1 < line.Length AndAlso line(i + 1) = """"c Then
                    i += 1
                Else
                    inQuotes = Not inQuotes
                End If
            ElseIf ch = delimiter AndAlso Not inQuotes Then
                cnt += 1
            End If
        Next
        Return cnt
    End Function

    ' Parses delimited text, respecting quotes, returns List(Of List(Of String))
    Private Function ParseDelimitedText(text As String, delimiter As Char) As List(Of List(Of String))
        Dim rows As New List(Of List(Of String))
        Dim currentRow As New List(Of String)
        Dim sb As New System.Text.StringBuilder()
        Dim inQuotes As Boolean = False
        Dim i As Integer = 0

        While i < text.Length
            Dim ch = text(i)
            If ch = """"c Then
                If inQuotes AndAlso i + 1 < text.Length AndAlso text(i + 1) = """"c Then
                    ' Escaped double-quote inside quoted value
                    sb.Append(""""c)
                    i += 1
                Else
                    inQuotes = Not inQuotes
                End If
            ElseIf ch = delimiter AndAlso Not inQuotes Then
                currentRow.Add(sb.ToString())
                sb.Clear()
            ElseIf (ch = vbCr OrElse ch = vbLf) AndAlso Not inQuotes Then
                currentRow.Add(sb.ToString())
                sb.Clear()
                rows.Add(currentRow)
                currentRow = New List(Of String)
                ' Handle CRLF
                If ch = vbCr AndAlso i + 1 < text.Length AndAlso text(i + 1) = vbLf Then
                    i += 1
                End If
            Else
                sb.Append(ch)
            End If
            i += 1
        End While
        currentRow.Add(sb.ToString())
        ' The last row is added unless it is a single empty field, so a trailing newline does not
        ' create an empty row. For example, "a,b" gives one row [a, b].
        If currentRow.Count > 1 OrElse currentRow(0).Length > 0 Then
            rows.Add(currentRow)
        End If
        Return rows
    End Function

    ''' <summary>
    ''' Builds a complete RTF document in which every row repeats its own row definition and cell
    ''' edges. columnCount must be at least 1; the caller only passes tables with two or more
    ''' columns.
    ''' </summary>
    Private Function CreateRtfTable(rows As List(Of List(Of String)), columnCount As Integer) As String
        Dim rtf As New System.Text.StringBuilder()

        ' RTF header and font table
        rtf.Append("{\rtf1\ansi\deff0")
        rtf.Append("{\fonttbl{\f0 Calibri;}}")
        rtf.Append("\viewkind4\uc1")
        rtf.Append("\pard\fs20 ")

        ' Calculate column widths (in twips)
        Dim totalWidth = 9000
        ' Integer division splits 9000 twips evenly. With 4 columns the edges fall at 2250, 4500,
        ' 6750 and 9000; with 7 columns each cell is 1285 wide and the last edge is 8995.
        Dim columnWidth = totalWidth \ columnCount ' TWIPS (1/1440 of an inch)

        ' Table rows and cells
        For rowIndex = 0 To rows.Count - 1
            rtf.Append("\trowd\trgaph90")
            ' Add borders for Word compatibility
            ' \brdrs = border style single, \brdrw10 = width 10 twips (0.5pt)
            rtf.Append("\trbrdrt\brdrs\brdrw10") ' Top border
            rtf.Append("\trbrdrl\brdrs\brdrw10") ' Left border  
            rtf.Append("\trbrdrb\brdrs\brdrw10") ' Bottom border
            rtf.Append("\trbrdrr\brdrs\brdrw10") ' Right border
            rtf.Append("\trbrdrh\brdrs\brdrw10") ' Inside horizontal border
            rtf.Append("\trbrdrv\brdrs\brdrw10") ' Inside vertical border

            ' Cell right boundaries
            For cellIndex = 1 To columnCount
                rtf.Append("\cellx")
                rtf.Append(columnWidth * cellIndex)
            Next

            ' Add cell data
            For colIndex = 0 To columnCount - 1
                Dim cellContent As String = rows(rowIndex)(colIndex)
                ' \pard\intbl starts a paragraph that belongs to the table cell, and \ql
                ' left-aligns it.
                rtf.Append("\pard\intbl\ql ")
                rtf.Append(EscapeTextForRtf(cellContent))
                rtf.Append("\cell")
            Next
            rtf.Append("\row")
        Next

        rtf.Append("}")
        Return rtf.ToString()
    End Function

    ''' <summary>
    ''' Escapes one cell value for RTF. Backslash and braces are RTF syntax characters, so they are
    ''' escaped. A tab becomes \tab. A CR becomes \line and an LF is dropped, so a CRLF inside a
    ''' quoted cell gives one line break.
    ''' </summary>
    Private Function EscapeTextForRtf(value As String) As String
        Dim sb As New System.Text.StringBuilder()
        For Each c In value
            Select Case c
                Case Chr(10) : Continue For
                Case "\"c : sb.Append("\\")
                Case "{"c : sb.Append("\{")
                Case "}"c : sb.Append("\}")
                Case vbTab : sb.Append("\tab ")
                Case vbCr : sb.Append("\line ")
                Case Else
                    Select Case AscW(c)
                        Case < 32, > 126
                            Dim code = AscW(c)
                            If code > 32767 Then code -= 65536 ' Convert to signed 16-bit for RTF compatibility
                            sb.Append("\u")
                            sb.Append(code.ToString())
                            sb.Append("?")
                        Case Else
                            sb.Append(c)
                    End Select
            End Select
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Handles keyboard shortcuts. Escape sets gbSearchCancel, Ctrl+F2 jumps to the search box, and
    ''' Ctrl+F1 focuses the editor that matches the current file type: 1 for rtb, 2 for box.
    ''' </summary>
    Private Sub frmMain_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then gbSearchCancel = True : Exit Sub
        If e.KeyCode = Keys.F2 AndAlso e.Modifiers = Keys.Control Then txtSearch.Focus() : Exit Sub
        If e.KeyCode = Keys.F1 AndAlso e.Modifiers = Keys.Control Then
            If DetectFileType() = 1 Then rtb.Focus() : Exit Sub
            If DetectFileType() = 2 Then box.Focus() : Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Sets up the form from App.config. The config file is checked first because every later step
    ''' reads AppSettings. End stops the program at once, without raising FormClosed.
    ''' </summary>
    Private Sub frmMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Not File.Exists(AppDomain.CurrentDomain.SetupInformation.ConfigurationFile) Then
            MessageBox.Show("Config file not found. Application will now quit.", "Config error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        End If
        MenuStrip1.Dock = DockStyle.None
        MenuStrip1.Location = New Point(0, 0)
        MenuStrip1.BringToFront()
        Dim CtrlExt As New ControlExtensions()
        CtrlExt.DoubleBuffering(lvFiles, True)
        rtb.Visible = True
        box.Visible = False
        tlbRefererNote.Available = False
        rtb.Select()
        box.Dock = DockStyle.Fill

        StatusStrip1.ShowItemToolTips = True
        ToolStripStatusLabel4.Alignment = ToolStripItemAlignment.Right
        PopulateMRUList(gIniFile)

        With lvFiles
            .MultiSelect = False
            .HeaderStyle = ColumnHeaderStyle.None
            .View = View.Details
            .FullRowSelect = True
            .GridLines = True
            .Columns.Add("Filename", 300, HorizontalAlignment.Left)
        End With

        ' Numeric settings are converted implicitly from the config strings, so a missing or
        ' non-numeric entry raises an exception out of Load. A zoom below 1 is raised to 1.
        gZoomFactor = ConfigurationManager.AppSettings("ZoomFactor")
        If gZoomFactor < 1 Then gZoomFactor = 1

        cboAllAny.Text = "Any"

        rtb.AcceptsTab = True

        timSave.Interval = ConfigurationManager.AppSettings("AutoSaveInterval")

        gDbg = ConfigurationManager.AppSettings("debug")

        gFont = ConfigurationManager.AppSettings("font")
        gFontSize = ConfigurationManager.AppSettings("fontsize")

        rtb.Font = New Font(gFont, gFontSize)
        ' Only the plain-text box has its font multiplied by the zoom factor; rtb gets the base
        ' size.
        box.Font = New Font(ConfigurationManager.AppSettings("textfont"), gFontSize * gZoomFactor)

        Me.Width = ConfigurationManager.AppSettings("width")
        Me.Height = ConfigurationManager.AppSettings("height")

        SplitContainer1.SplitterDistance = 240

        FolderPathForNotes = ConfigurationManager.AppSettings("FolderPathForNotes")
        lvFiles.Font = New Font(New FontFamily(ConfigurationManager.AppSettings("ListFont")), CInt(ConfigurationManager.AppSettings("ListFontSize")), FontStyle.Regular)

        SaveFileDialog1.InitialDirectory = FolderPathForNotes

        gFastSearchEnabled = ConfigurationManager.AppSettings("FastSearchEnabled")


        lvFiles.Width = SplitContainer1.Panel1.Width - SystemInformation.VerticalScrollBarWidth
        ' Shrinks the list height by half a percent. The result is converted back to an integer.
        lvFiles.Height *= 0.995
        txtSearch.Width = lvFiles.Width

        ' When the configured notes folder does not exist, the user must pick one. The choice is
        ' written back to the executable's config. RefreshSection makes later AppSettings reads
        ' return the new path. Cancelling ends the program.
        If Not System.IO.Directory.Exists(FolderPathForNotes) Then
            Dim mPathDialog As New FolderBrowserDialog()
            mPathDialog.Description = "Perpetual Notes needs to know notes folder location." & Chr(13) & Chr(10) & "Please select directory or folder location for notes." & Chr(13) & Chr(10) & "You can change this location again later."

            If mPathDialog.ShowDialog() = DialogResult.OK Then
                FolderPathForNotes = mPathDialog.SelectedPath

                ' Update appSetting in App.config
                Dim config As Configuration = ConfigurationManager.OpenExeConfiguration(ConfigurationUserLevel.None)
                config.AppSettings.Settings("FolderPathForNotes").Value = FolderPathForNotes
                config.Save(ConfigurationSaveMode.Modified)
                ConfigurationManager.RefreshSection("appSettings")
                NewFolderPathChosen = True
            Else
                MessageBox.Show("No folder path selected for notes. Application will now exit.", "Invalid notes folder", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End
            End If
        End If

        timSave.Enabled = True
        ToolStripStatusLabel1.Text = "OK"
        ToolStripStatusLabel2.Text = FolderPathForNotes
        ToolStripStatusLabel3.Text = "Line #"
        mnuReadWrite.Checked = True

        If gDbg = 1 Then
            ' Debug logging overwrites PN.log, which is opened relative to the current directory.
            ' FormClosed closes it under the same gDbg check.
            LogFile = My.Computer.FileSystem.OpenTextFileWriter("PN.log", False)
            WriteInLog("Opening")
        End If

        tlbFavFont1.Text = ConfigurationManager.AppSettings("FavFont1")
        tlbFavFont2.Text = ConfigurationManager.AppSettings("FavFont2")
        tlbFavFont3.Text = ConfigurationManager.AppSettings("FavFont3")

        ' Runs after the folder has been resolved, because the list reads FolderPathForNotes.
        LoadFilesInList()

        Me.Text = IIf(Not IsNothing(CurrentlySelectedFile), "Perpetual Notes  [ " & CurrentlySelectedFile & " ]", "Perpetual Notes  [ Untitled ]")

        ' A 60-second interval matches the minute resolution of the alarm entries.
        timAlarm.Interval = 60000
        timAlarm.Start()
    End Sub

    Private Sub mnuFileExit_Click(sender As Object, e As EventArgs) Handles mnuFileExit.Click
        ' Closing the main form ends the program through FormClosed, which saves the notes.
        Me.Close()
    End Sub

    Private Sub mnuHelpAbout_Click(sender As Object, e As EventArgs) Handles mnuHelpAbout.Click
        frmAbout.ShowDialog()
    End Sub

    ''' <summary>
    ''' Saves pending edits under the same three conditions as RefreshRTB, then calls SaveUntitled,
    ''' then closes the debug log that Load opened.
    ''' </summary>
    Private Sub frmMain_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        If gAutoSaveEnabled And Not IsNothing(CurrentlySelectedFile) And gContentChanged = True Then SaveCurrentFile(CurrentlySelectedFile)
        SaveUntitled()
        If gDbg = 1 Then
            WriteInLog("Closing")
            LogFile.Close()
        End If
    End Sub

    ''' <summary>
    ''' Saves the current note first; SaveCurrentFile returns at once when no file is selected. It
    ''' then opens an RTF file chosen from anywhere on disk.
    ''' </summary>
    Private Sub mnuFileOpen_Click(sender As Object, e As EventArgs) Handles mnuFileOpen.Click
        Try
            SaveCurrentFile(CurrentlySelectedFile)
            OpenFileDialog1.Filter = "Rich Text files (*.rtf)|*.rtf"
            OpenFileDialog1.FileName = ""
            Dim FileName As String = ""
            If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
                FileName = OpenFileDialog1.FileName
                ' Loading clears ReadOnly only on rtb, leaving box unchanged.
                rtb.ReadOnly = False
                rtb.LoadFile(FileName, RichTextBoxStreamType.RichText)
                rtb.Visible = True
                box.Visible = False
                ' Stores the full path, whereas the note list holds bare file names. The list
                ' selection is cleared so it no longer points at a different note.
                CurrentlySelectedFile = FileName
                gContentChanged = False
                lvFiles.SelectedItems.Clear()
                ToolStripStatusLabel1.Text = CurrentlySelectedFile
            Else
                MessageBox.Show("You must specify a filename to open.", "Open Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            ' Resets the search position so the next find starts near the top of the newly loaded
            ' text.
            gLastFindPos = 0
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error in opening file", MessageBoxButtons.OK, MessageBoxIcon.Error)
            If gDbg = 1 Then WriteInLog(ex.ToString)
        End Try
    End Sub
End Class
