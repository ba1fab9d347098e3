Imports System.Configuration
Imports PerpetualNote

''' <summary>
''' Starts the notes app's main window as the program does (My.Forms' default instance) on the
''' configured notes folder, which each test fills with its own notes.
''' </summary>
Public Module NotesApp
    ''' <summary>
    ''' The configured notes folder (the build sets it), emptied and filled with the given notes.
    ''' </summary>
    Public ReadOnly NotesFolderPath As String = ConfigurationManager.AppSettings("FolderPathForNotes")

    Public Function NotesFolder(ParamArray notes() As String) As String
        Dim folder = NotesFolderPath
        If IO.Directory.Exists(folder) Then IO.Directory.Delete(folder, True)
        IO.Directory.CreateDirectory(folder)
        For i = 0 To notes.Length - 1 Step 2
            IO.File.WriteAllText(IO.Path.Combine(folder, notes(i)), notes(i + 1))
        Next
        Return folder
    End Function

    Public Function RtfNote(ParamArray lines() As String) As String
        Return "{\rtf1\ansi{\fonttbl{\f0 DejaVu Sans;}}\f0 " & String.Join("\par ", lines) & "\par}"
    End Function

    ''' <param name="folder">The configured notes folder, as NotesFolder returns it.</param>
    Public Function StartNotes(folder As String, Optional fastSearch As Integer = 1) As frmMain
        For Each open In Application.OpenForms.OfType(Of frmMain).ToList()
            CloseNotes(open)
        Next
        Environment.CurrentDirectory = AppDomain.CurrentDomain.BaseDirectory
        Dim f = PerpetualNote.My.MyProject.Forms.frmMain
        f.Show()
        Application.DoEvents()
        f.gFastSearchEnabled = fastSearch
        Return f
    End Function

    ''' <summary>
    ''' Quits the window as the user does; Mono closes it from the message queue.
    ''' </summary>
    Public Sub CloseNotes(f As frmMain, Optional viaMenu As Boolean = False)
        If viaMenu Then f.mnuFileExit.PerformClick() Else f.Close()
        WaitUntilClosed(f)
    End Sub

    ''' <summary>
    ''' Runs the message queue until the window is gone, as Mono closes it from there.
    ''' </summary>
    Public Sub WaitUntilClosed(f As frmMain)
        For i = 1 To 100
            If f.IsDisposed Then Exit For
            Application.DoEvents()
        Next
    End Sub

    Public Sub OpenNote(f As frmMain, name As String)
        f.lvFiles.Items.Cast(Of ListViewItem).First(Function(i) i.Text = name).Selected = True
        Application.DoEvents()
    End Sub

    Public Function Listed(f As frmMain) As List(Of String)
        Return f.lvFiles.Items.Cast(Of ListViewItem).Select(Function(i) i.Text & ":" & i.ImageIndex).OrderBy(Function(s) s).ToList()
    End Function
End Module
