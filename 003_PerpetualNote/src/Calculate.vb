' Evaluates typed arithmetic and sums numbers pulled out of free text. Evaluate passes the input
' through ToPostfix, which reorders infix tokens into space-separated postfix using the shared
' Operators table for precedence and associativity. CalculateRPN then computes that postfix with a
' value stack. Any exception from either step becomes Evaluate's error text. GetSumFromText works
' on its own and never touches the operator table.
Imports System.Text.RegularExpressions

Module Calculate
    ''' <summary>
    ''' Holds the ordering data that ToPostfix reads for each operator or function name.
    ''' </summary>
    Public Class SymbolType
        Private ReadOnly symbol As String
        Public ReadOnly precedence As Integer
        Public ReadOnly rightAssociative As Boolean

        Sub New(ByVal symbol As String, ByVal precedence As Integer, ByVal rightAssociative As Boolean)
            Me.symbol = symbol
            Me.precedence = precedence
            Me.rightAssociative = rightAssociative
        End Sub
    End Class

    ''' <summary>
    ''' Function names rank highest (5), and ^ (4) is the only right-associative entry; "(" and ")"
    ''' are left out, so the popping loop in ToPostfix stops at a parenthesis.
    ''' </summary>
    Private ReadOnly Operators As Dictionary(Of String, SymbolType) = New Dictionary(Of String, SymbolType) From {
        {"sin", New SymbolType("sin", 5, False)},
        {"cos", New SymbolType("cos", 5, False)},
        {"tan", New SymbolType("tan", 5, False)},
        {"ln", New SymbolType("ln", 5, False)},
        {"log", New SymbolType("log", 5, False)},
        {"^", New SymbolType("^", 4, True)},
        {"*", New SymbolType("*", 3, False)},
        {"/", New SymbolType("/", 3, False)},
        {"+", New SymbolType("+", 2, False)},
        {"-", New SymbolType("-", 2, False)}
    }

    Public Function Evaluate(ByVal expr As String) As String
        Dim result As String = Nothing
        Try
            ' Double division by zero gives an infinity rather than an exception, so "1/0" returns
            ' that value's text instead of the error message.
            result = CalculateRPN(ToPostfix(expr)).ToString()
        Catch ex As Exception
            result = "!! Error in evaluating"
        End Try

        Return result
    End Function

    Public Function GetSumFromText(ByVal text As String) As String
        Dim sum As String
        Try
            ' Everything except digits, dot, minus and space is stripped, so "a 3, b -2.5" becomes
            ' " 3  -2.5", whose numeric pieces sum to 0.5.
            text = Regex.Replace(text, "[^0-9.\- ]", "")
            Dim numbers As String()
            Dim values As New List(Of Double)
            numbers = text.Split(" "c)
            For i = 0 To numbers.Length - 1
                ' The empty pieces left by doubled spaces fail IsNumeric and are skipped; with no
                ' numbers at all, the sum is 0.
                If IsNumeric(numbers(i)) Then
                    values.Add(CDbl(numbers(i)))
                End If
            Next
            sum = CStr(values.Sum())
        Catch ex As Exception
            sum = "Sum Error " & ex.Message
        End Try

        Return sum
    End Function

    Public Function ToPostfix(ByVal infix As String) As String
        ' Spaces are removed first so that only the padding below separates tokens, and pi becomes
        ' a parenthesised fraction that parses like any subexpression.
        infix = infix.Replace(" ", "").Replace("pi", "(355/113)")

        ' Padding each symbol with spaces lets Split separate the tokens; doubled spaces give
        ' empty tokens, which are dropped. Any other unknown token is an error.
        infix = infix.Replace("+", " + ")
        infix = infix.Replace("-", " - ")
        infix = infix.Replace("*", " * ")
        infix = infix.Replace("/", " / ")
        infix = infix.Replace("^", " ^ ")
        infix = infix.Replace("(", " ( ")
        infix = infix.Replace(")", " ) ")

        Dim tokens As String() = infix.Split(" "c)
        Dim stack As Stack(Of String) = New Stack(Of String)
        Dim output As List(Of String) = New List(Of String)

        For Each token As String In tokens
            Dim value As Double
            Dim symbol As SymbolType = Nothing
            If Double.TryParse(token, value) Then
                output.Add(token)
            ElseIf Calculate.Operators.TryGetValue(token, symbol) Then
                Dim top As SymbolType = Nothing
                ' Operators already on the stack are popped while they rank higher, or rank equal
                ' and the new one is left-associative. "8-3-2" gives "8 3 - 2 -" (3), while
                ' "2^3^2" gives "2 3 2 ^ ^" (512).
                While stack.Count > 0 AndAlso Calculate.Operators.TryGetValue(stack.Peek, top)
                    Dim c As Integer = symbol.precedence.CompareTo(top.precedence)
                    If c >= 0 AndAlso (symbol.rightAssociative OrElse c > 0) Then Exit While
                    output.Add(stack.Pop())
                End While
                stack.Push(token)
            ElseIf token = "(" Then
                stack.Push(token)
            ElseIf token = ")" Then
                ' Pops down to the nearest "(" and discards it. If the stack empties first, left
                ' is never "(" and the input is rejected.
                Dim left As String = ""
                While stack.Count > 0
                    left = stack.Pop()
                    If left = "(" Then Exit While
                    output.Add(left)
                End While
                If left <> "(" Then Throw New ArgumentException("No matching left parenthesis.")
            ElseIf token <> "" Then
                Throw New ArgumentException("Unknown symbol: " & token)
            End If
        Next
        While stack.Count > 0
            Dim symbol As String = stack.Pop()
            ' Any "(" still on the stack at the end had no closing partner.
            If Not Calculate.Operators.ContainsKey(symbol) Then Throw New ArgumentException("No matching right parenthesis.")
            output.Add(symbol)
        End While

        ' Joined with single spaces because CalculateRPN splits on exactly one space.
        Return String.Join(" ", output)
    End Function

    Public Function CalculateRPN(ByVal rpn As String) As Double
        Dim tokens As String() = rpn.Split(" "c)
        Dim stack As Stack(Of Double) = New Stack(Of Double)
        Dim value As Double = 0.0
        For Each token As String In tokens
            If Double.TryParse(token, value) Then
                stack.Push(value)
            Else
                ' Binary cases pop the right operand first, so "8 3 -" computes 8 - 3. A token
                ' matching no case is skipped, and popping an empty stack throws, which Evaluate
                ' reports.
                Select Case token
                    Case "^", "pow"
                        value = stack.Pop()
                        stack.Push(stack.Pop() ^ value)
                    Case "*"
                        stack.Push(stack.Pop() * stack.Pop())
                    Case "/"
                        value = stack.Pop()
                        stack.Push(stack.Pop() / value)
                    Case "+"
                        stack.Push(stack.Pop() + stack.Pop())
                    Case "-"
                        value = stack.Pop()
                        stack.Push(stack.Pop() - value)
                    Case "sin"
                        stack.Push(Math.Sin(stack.Pop()))
                    Case "cos"
                        stack.Push(Math.Cos(stack.Pop()))
                    Case "tan"
                        stack.Push(Math.Tan(stack.Pop()))
                    Case "ln"
                        ' Natural log is Math.Log with base e, while "log" is base 10.
                        stack.Push(Math.Log(stack.Pop(), Math.E))
                    Case "log"
                        stack.Push(Math.Log10(stack.Pop()))
                End Select
            End If
        Next

        ' An empty stack throws here, and so do operands left over (as in "4(2)"); Evaluate
        ' turns that into its error text.
        If stack.Count > 1 Then Throw New ArgumentException("Missing operator.")
        Return stack.Pop()
    End Function
End Module
