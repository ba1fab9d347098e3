Imports System.Runtime.InteropServices

''' <summary>
''' Word selection through EM_FINDWORDBREAK and paragraph line spacing through EM_SETPARAFORMAT,
''' both sent straight to the RichTextBox handle.
''' </summary>
Public Module SpellCheckModule

    ''' <summary>
    ''' Values follow declaration order from 0 and are sent as wParam, so reordering changes the
    ''' request sent to the control.
    ''' </summary>
    Public Enum WordBreakOptions
        WB_LEFT         '0
        WB_RIGHT        '1
        WB_ISDELIMITER  '2
        WB_CLASSIFY     '3
        WB_MOVEWORDLEFT     '4
        WB_MOVEWORDRIGHT    '5
        WB_LEFTBREAK        '6
        WB_RIGHTBREAK       '7
    End Enum

    <Flags()>
    Public Enum ClassificationFlags
        WBF_CLASS = 15   'Specifies a character set value in the low 4 bits (0000000000001111) of the function result.
        WBF_ISWHITE = 16    'Specifies that a character is a whitespace character. This character is a member of the Unicode white-space character set as determined by calling GetStringTypeEx.
        WBF_BREAKLINE = 32  'Specifies that a line can be broken after the character.
        WBF_BREAKAFTER = 64
    End Enum

    Private Const WM_User As Integer = 1024
    Private Const EM_FINDWORDBREAK As Integer = WM_User + 76 ' 0x04CC  =76+1024=1100
    ''' EM_FINDWORDBREAK message is used to locate the extent of words
    ''' within a rich text box control. The message takes in input string index,
    ''' delimiter characters for which search must be performed and returns
    ''' character codes of the start and end of the word located.
    <DllImport("user32.dll", CharSet:=CharSet.Auto, SetLastError:=True)>
    Private Function SendMessage(ByVal hWnd As System.IntPtr, ByVal Msg As Integer, ByVal wParam As System.IntPtr, ByVal lParam As System.IntPtr) As System.IntPtr
    End Function

    ''' <summary>
    ''' Gets the word at the current SelectionStart.
    ''' </summary>
    ''' <param name="rtb"></param>
    ''' <returns></returns>
    Public Function GetWord(rtb As System.Windows.Forms.RichTextBox) As String
        Return GetWord(rtb, rtb.SelectionStart)
    End Function

    ''' <summary>
    ''' Gets the word as defined by RichTextBox at given position. It restores selection to original state before returning.
    ''' </summary>
    ''' <param name="rtb"></param>
    ''' <param name="position"></param>
    ''' <returns></returns>
    Public Function GetWord(rtb As System.Windows.Forms.RichTextBox, position As Integer) As String
        ' SelectWord moves the selection, so it is saved first and restored after the word is
        ' read.
        Dim selStart As Integer = rtb.SelectionStart
        Dim selLength As Integer = rtb.SelectionLength

        SelectWord(rtb, position)
        Dim result As String = rtb.SelectedText

        rtb.SelectionStart = selStart
        rtb.SelectionLength = selLength
        Return result
    End Function

    ''' <summary>
    ''' Selects the current selection word as defined by RichTextBox.
    ''' </summary>
    ''' <param name="rtb"></param>
    Public Sub SelectWord(rtb As System.Windows.Forms.RichTextBox)
        SelectWord(rtb, rtb.SelectionStart)
    End Sub

    ''' <summary>
    ''' Selects the word at given position as defined by RichTextBox.
    ''' </summary>
    ''' <param name="rtb"></param>
    ''' <param name="Position"></param>
    Public Sub SelectWord(rtb As System.Windows.Forms.RichTextBox, Position As Integer)
        ' This code will select a word based on the delimiters defined by RichTextBox
        Dim start As Integer

        'Check if the position is on delimiter or punctuation
        If IsDelimiter(rtb, Position) OrElse (Position < rtb.TextLength AndAlso Char.IsPunctuation(rtb.Text(Position))) Then
            ' If the user click on the delimiter or punctuation, and the previous character is a delimiter, we do not select the previous word
            ' However, if the user clicked on the punctuation and the previous character is not a delimiter, we selected the previous word
            If Position < rtb.TextLength AndAlso Char.IsPunctuation(rtb.Text(Position)) Then
                start = Position
            Else
                'This function will move to the left until it hits the rtb delimiter
                start = FindWordBreak(rtb, WordBreakOptions.WB_MOVEWORDLEFT, Position)
            End If
        Else
            'Position is not on a delimiter and is not on punctuation; we can safely move to the left until we hit the delimiter
            If Position > 0 Then
                'We cannot do this for position 0
                If IsDelimiter(rtb, Position - 1) Then
                    'If the delimiter is on the left of cursor, we select the word
                    start = Position
                Else
                    'We find the next delimiter to the left and we position ourselves on the insert point
                    start = FindWordBreak(rtb, WordBreakOptions.WB_MOVEWORDLEFT, Position)
                End If
            Else
                ' At position 0 nothing lies to the left, so the word starts at the first
                ' character.
                start = 0
            End If
        End If

        'We now have the start. Let us find the end of the selection from the next word break to the right
        Dim [end] As Integer = FindWordBreak(rtb, WordBreakOptions.WB_MOVEWORDRIGHT, start) - 1

        'We step back from the end towards the start, skipping delimiters
        Dim wordEnd As Integer
        ' If every character from end down to start+1 is a delimiter, wordEnd keeps its default of
        ' 0 and the check below lifts it to start.
        For i As Integer = [end] To start + 1 Step -1
            If Not IsDelimiter(rtb, i) Then
                wordEnd = i
                Exit For
            End If
        Next

        ' This keeps the selection at least one character long.
        If wordEnd < start Then
            wordEnd = start
        End If

        rtb.SelectionStart = start
        ' The length is inclusive of both ends, e.g. start 4 and wordEnd 7 give length 4.
        rtb.SelectionLength = wordEnd - start + 1
    End Sub

    ''' <summary>
    ''' Finds the first word break of the requested type starting form the given start position.
    ''' </summary>
    ''' <param name="rtb"></param>
    ''' <param name="option"></param>
    ''' <param name="position"></param>
    ''' <returns></returns>
    Private Function FindWordBreak(rtb As System.Windows.Forms.RichTextBox, [option] As SpellCheckModule.WordBreakOptions, position As Integer) As Integer
        Return SendMessage(rtb.Handle, EM_FINDWORDBREAK, New IntPtr(CInt([option])), New IntPtr(position)).ToInt32()
    End Function

    ''' <summary>
    ''' Returns true if the character on the given position is a delimiter
    ''' </summary>
    ''' <param name="rtb"></param>
    ''' <param name="position"></param>
    ''' <returns></returns>
    Private Function IsDelimiter(rtb As System.Windows.Forms.RichTextBox, position As Integer) As Boolean
        ' For WB_ISDELIMITER the control returns nonzero when the character at position is a
        ' delimiter.
        Return SendMessage(rtb.Handle, EM_FINDWORDBREAK, New IntPtr(CInt(SpellCheckModule.WordBreakOptions.WB_ISDELIMITER)), New IntPtr(position)).ToInt32() <> 0
    End Function

    ''' <summary>
    ''' Sequential layout mirrors the native PARAFORMAT2. Field order and sizes must match, because
    ''' cbSize is taken from this layout.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)>
    Private Structure Paraformat2
        Public cbSize As UInteger ' must be the size of the structure
        Public dwMask As UInteger
        Public wNumbering As UShort
        Public wEffects As UShort
        Public dxStartIndent As Integer
        Public dxRightIndent As Integer
        Public dxOffset As Integer
        Public wAlignment As UShort
        Public cTabCount As Short
        ''' <summary>
        ''' Marshaled inline as exactly MAX_TAB_STOPS integers, so the array must be allocated at
        ''' that length before the struct is passed.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=MAX_TAB_STOPS)> Public rgxTabs() As Integer
        Public dySpaceBefore As Integer
        Public dySpaceAfter As Integer
        Public dyLineSpacing As Integer
        Public sStyle As Short
        Public bLineSpacingRule As Byte
        Public bOutlineLevel As Byte
        Public wShadingWeight As UShort
        Public wShadingStyle As UShort
        Public wNumberingStart As UShort
        Public wNumberingStyle As UShort
        Public wNumberingTab As UShort
        Public wBorderSpace As UShort
        Public wBorderWidth As UShort
        Public wBorders As UShort

    End Structure
    ''' <summary>
    ''' Must stay 32 to match the native tab-stop array size.
    ''' </summary>
    Const MAX_TAB_STOPS As Integer = 32
    Const EM_SETPARAFORMAT As Integer = WM_User + 71 ' 1095
    Const EM_LINEFROMCHAR As Integer = &HC9
    Const PFM_LINESPACING As Integer = &H100
    Const EM_LINEINDEX As Integer = &HBB


    ''' <summary>
    ''' The struct goes ByRef, so the control receives a pointer to the marshaled copy.
    ''' </summary>
    <DllImport("user32", CharSet:=CharSet.Auto)>
    Private Function SendMessage(ByVal hWnd As HandleRef, ByVal msg As Integer, ByVal wParam As Integer, ByRef lParam As Paraformat2) As Integer
    End Function

    ''' <summary>
    ''' EM_SETPARAFORMAT applies to the paragraphs touched by the current selection.
    ''' </summary>
    Public Sub SelLineSpacing(rtbTarget As RichTextBox, SpacingRule As Byte, Optional LineSpacing As Integer = 20)

        'Spacing rule: 0=single, 1=1.5 lines, 2=2lines, higher rules use LineSpacing

        Dim t As New Paraformat2
        With t
            ReDim .rgxTabs(0 To (MAX_TAB_STOPS - 1))
            ' The control uses cbSize to tell PARAFORMAT from PARAFORMAT2, so it must be the
            ' marshaled size.
            .cbSize = CUInt(Marshal.SizeOf(t)) '<< don't change!
            ' Only the line-spacing members are read; the other members stay zero and are ignored.
            .dwMask = PFM_LINESPACING
            .bLineSpacingRule = SpacingRule
            .dyLineSpacing = LineSpacing
            ' HandleRef keeps rtbTarget alive for the call, and a zero result means the format was
            ' not applied.
            Dim i As Integer = SendMessage(New HandleRef(rtbTarget, rtbTarget.Handle), EM_SETPARAFORMAT, 1, t)
            If i = 0 Then MessageBox.Show("Line spacing Failed",
                                          "Line spacing",
                                          MessageBoxButtons.OK,
                                          MessageBoxIcon.Error)
        End With
    End Sub

End Module
