''' <summary>
''' A borderless note that shows Label1 on colorselection, then fades out and closes itself,
''' one step every TimeInterval milliseconds.
''' </summary>
Public Class FormDisappearing
    Inherits System.Windows.Forms.Form

    Friend WithEvents Label1 As New Label
    Private WithEvents Timer1 As New Windows.Forms.Timer
    Public TimeInterval As Integer = 50
    Public colorselection As Color = Color.LightYellow
    Private steps As Integer = 0

    Public Sub New()
        Label1.Dock = DockStyle.Fill
        Label1.TextAlign = ContentAlignment.MiddleCenter
        Me.Controls.Add(Label1)
        Me.FormBorderStyle = FormBorderStyle.None
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.Manual
        Me.TopMost = True
        Me.Size = New Size(300, 60)
    End Sub

    Private Sub FormDisappearing_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.BackColor = colorselection
        Timer1.Interval = TimeInterval
        Timer1.Start()
    End Sub

    ' The note stays fully visible for the first 40 steps, then fades over the next 20.
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        steps += 1
        If steps > 40 Then Me.Opacity = Math.Max(0, 1 - (steps - 40) / 20)
        If steps >= 60 Then
            Timer1.Stop()
            Me.Close()
        End If
    End Sub

End Class
