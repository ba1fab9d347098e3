Imports System.Threading
Imports System.Threading.Thread

Public Class frmTimer
    Dim watch As New Stopwatch
    ''' <summary>
    ''' The count seen by the previous tick, so an alarm second that no tick sampled still fires.
    ''' </summary>
    Dim lastElapsed As Integer

    Private Sub btnQuit_Click(sender As Object, e As EventArgs) Handles btnQuit.Click
        Me.Close()
    End Sub

    Private Sub frmTimer_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dtp.Text = "00:00:00"
    End Sub

    Private Sub btnStart_Click(sender As Object, e As EventArgs) Handles btnStart.Click
        watch.Start()
    End Sub

    Private Sub btnStop_Click(sender As Object, e As EventArgs) Handles btnStop.Click
        watch.Stop()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        lblTime.Text = watch.Elapsed.ToString("hh\:mm\:ss")
        ' Both sides are seconds into a day; 00:05:30 gives 330. An alarm of 0 never fires, so the
        ' 00:00:00 set on load leaves it off.
        Dim alarm = (dtp.Value.Hour * 3600) + (dtp.Value.Minute * 60) + dtp.Value.Second
        ' Hours excludes whole days, so beyond 24 hours this count starts again from 0.
        Dim elapsed = (watch.Elapsed.Hours * 3600) + (watch.Elapsed.Minutes * 60) + watch.Elapsed.Seconds

        ' The alarm fires on the tick that reaches or passes it, once.
        Dim previous = lastElapsed
        lastElapsed = elapsed
        If alarm > 0 And previous < alarm And elapsed >= alarm Then
            My.Computer.Audio.Play(AppDomain.CurrentDomain.BaseDirectory & "\PNbell.wav")
            MessageBox.Show(txtReminder.Text, "PN Reminder", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    Private Sub btnReset_Click(sender As Object, e As EventArgs) Handles btnReset.Click
        ' Reset also stops the watch; Start must be pressed again.
        watch.Reset()
    End Sub
End Class
