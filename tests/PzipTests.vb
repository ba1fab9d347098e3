Imports System.IO.Compression
Imports Xunit

Public Class PzipTests
    ''' <summary>
    ''' pzip.exe is looked up beside the test assembly and is started through mono, not run
    ''' directly.
    ''' </summary>
    Private Shared ReadOnly Exe As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "pzip.exe")

    Private Shared Function Run(work As String, args As String) As Process
        ' Only the executable path is quoted here, so callers must quote their own path arguments;
        ' standard output is redirected so the usage test can read it.
        Return Process.Start(New ProcessStartInfo("mono", """" & Exe & """ " & args) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .WorkingDirectory = work})
    End Function

    <Fact>
    Public Sub ZipsTheFileIntoTheFolder()
        Dim work = TempFolder()
        Dim source = IO.Path.Combine(work, "note.txt")
        IO.File.WriteAllText(source, "zip me")
        Dim dest = IO.Directory.CreateDirectory(IO.Path.Combine(work, "out")).FullName
        Using p = Run(work, """" & source & """ """ & dest & """")
            Dim zips As String() = {}
            ' The folder is polled up to 100 times at 100 ms, about ten seconds; if no archive
            ' appears, zips stays empty and Single below throws.
            For i = 1 To 100
                zips = IO.Directory.GetFiles(dest, "note.txt.*.zip")
                If zips.Length > 0 Then Exit For
                Threading.Thread.Sleep(100)
            Next
            Threading.Thread.Sleep(500)
            ' The message box that reports the backup blocks: end the process here.
            p.Kill()
            ' The archive name must be the source name, then exactly 14 digits, then .zip.
            Assert.Matches("^note\.txt\.\d{14}\.zip$", IO.Path.GetFileName(zips.Single()))
            Using z = ZipFile.OpenRead(zips.Single())
                ' The archive must hold exactly one entry, stored under the bare file name.
                Dim entry = z.Entries.Single()
                Assert.Equal("note.txt", entry.FullName)
                Using r As New IO.StreamReader(entry.Open())
                    Assert.Equal("zip me", r.ReadToEnd())
                End Using
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub WrongArgumentCountPrintsUsage()
        Using p = Run(TempFolder(), "onlyone")
            ' Output is read to the end before waiting, so a full pipe cannot stall the process.
            Dim output = p.StandardOutput.ReadToEnd()
            Assert.True(p.WaitForExit(20000))
            Assert.Contains("Usage: pzip SourceFilePath DestinationFolder", output)
        End Using
    End Sub
End Class
