Imports System.Data
Imports System.Reflection
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Reaches the Private members of the forms and answers the modal dialogs they open.
''' </summary>
Public Module Helpers
    Private Const Flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic

    Public Function Invoke(target As Object, name As String, ParamArray args() As Object) As Object
        Dim t As Type = If(TypeOf target Is Type, DirectCast(target, Type), target.GetType())
        Dim m = t.GetMethods(Flags).First(Function(x) x.Name = name AndAlso x.GetParameters().Length = args.Length)
        Try
            Return m.Invoke(If(TypeOf target Is Type, Nothing, target), args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    Public Function GetField(target As Object, name As String) As Object
        Return target.GetType().GetField(name, Flags).GetValue(target)
    End Function

    Public Sub SetField(target As Object, name As String, value As Object)
        target.GetType().GetField(name, Flags).SetValue(target, value)
    End Sub

    Public Function Mouse(x As Integer, y As Integer) As MouseEventArgs
        Return New MouseEventArgs(MouseButtons.Left, 1, x, y, 0)
    End Function

    ''' <summary>
    ''' Runs action while a timer answers each modal dialog it opens, in turn: the answer is typed
    ''' into the dialog's text box (if any) and the dialog is closed with OK or Yes ("{Cancel}": with Cancel). Returns the text of
    ''' every dialog seen (title and labels).
    ''' </summary>
    Public Function AnswerDialogs(action As Action, ParamArray answers() As String) As List(Of String)
        Dim seen As New List(Of String)
        Dim nextAnswer As Integer = 0
        Dim timer As New Timer With {.Interval = 150}
        AddHandler timer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                    If Not f.Modal OrElse f.Tag Is "answered" Then Continue For
                    f.Tag = "answered"
                    seen.Add(f.Text & "|" & DialogText(f))
                    Dim box As Control = AllControls(f).OfType(Of TextBox).FirstOrDefault()
                    If box Is Nothing Then box = AllControls(f).OfType(Of ComboBox).FirstOrDefault(Function(c) c.DropDownStyle <> ComboBoxStyle.DropDownList)
                    Dim answer As String = If(nextAnswer < answers.Length, answers(nextAnswer), Nothing)
                    nextAnswer += 1
                    Dim wanted = If(answer = "{Cancel}", {"Cancel"}, {"OK", "Open", "Save", "Yes"})
                    Dim typed = answer IsNot Nothing AndAlso answer <> "{Cancel}"
                    If box IsNot Nothing AndAlso typed Then box.Text = answer
                    ' Mono's folder dialog: the answer is the folder chosen in its tree.
                    Dim tree = AllControls(f).OfType(Of TreeView).FirstOrDefault()
                    If tree IsNot Nothing AndAlso typed Then DirectCast(GetField(tree, "parentDialog"), FolderBrowserDialog).SelectedPath = answer
                    Dim ok = AllControls(f).OfType(Of Button).FirstOrDefault(Function(b) wanted.Contains(b.Text.Replace("&", "")))
                    ' The dialog may belong to another thread (a worker's message box): answer it on its own.
                    Dim dialog = f
                    f.BeginInvoke(Sub()
                                      If ok IsNot Nothing Then ok.PerformClick() Else dialog.DialogResult = DialogResult.OK
                                  End Sub)
                Next
            End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Stop()
        End Try
        Return seen
    End Function

    Private Function DialogText(f As Form) As String
        Dim parts = AllControls(f).OfType(Of Label).Select(Function(l) l.Text).ToList()
        For Each fi In f.GetType().GetFields(Flags).Where(Function(x) x.FieldType Is GetType(String))
            parts.Add(CStr(fi.GetValue(f)))
        Next
        Return String.Join("|", parts)
    End Function

    Private Function AllControls(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    ''' <summary>
    ''' Writes an index database as the notes app keeps it: table NoteText(TITLE, NOTE).
    ''' </summary>
    Public Function MakeIndex(ParamArray notes() As String) As String
        Dim db = IO.Path.Combine(TempFolder(), "pidx.db")
        Using c As New SQLite.SQLiteConnection($"Data Source={db};Version=3;")
            c.Open()
            Using cmd As New SQLite.SQLiteCommand("CREATE TABLE NoteText(TITLE TEXT, NOTE TEXT)", c)
                cmd.ExecuteNonQuery()
            End Using
            For i = 0 To notes.Length - 1 Step 2
                Using cmd As New SQLite.SQLiteCommand("INSERT INTO NoteText VALUES(@t, @n)", c)
                    cmd.Parameters.AddWithValue("@t", notes(i))
                    cmd.Parameters.AddWithValue("@n", notes(i + 1))
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
        Return db
    End Function

    ''' <summary>
    ''' Waits for what RecordArgument.exe (or a copy of it at app) recorded of its argument.
    ''' </summary>
    Public Function RecordedArgument(app As String) As String
        For i = 1 To 50
            If IO.File.Exists(app & ".txt") Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Threading.Thread.Sleep(200)
        Return IO.File.ReadAllText(app & ".txt")
    End Function

    Public Function TempFolder() As String
        Dim path = IO.Path.Combine(IO.Path.GetTempPath(), "pntest_" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(path)
        Return path
    End Function
End Module
