''' <summary>
''' The progress dialog of display_message_box and update_display_message_box: a title, a body,
''' a bar that runs towards the time-out and the OK button that ends the dialog. The callers
''' disable Form1, Node_Commands and NetworkSearchForm while it is open; OK enables them again.
''' </summary>
Public Class Form4
    Inherits Form

    Friend WithEvents TextBox1 As New TextBox
    Friend WithEvents TextBox2 As New TextBox
    Friend WithEvents Button1 As New Button
    Friend WithEvents Button2 As New Button
    Friend WithEvents ProgressBar1 As New ProgressBar
    Friend WithEvents Label1 As New Label
    Friend WithEvents countdown_timer As New Timer

    Public Sub New()
        Text = "W2MM"
        ClientSize = New Size(420, 300)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        ControlBox = False
        TextBox1.SetBounds(10, 10, 400, 24)
        TextBox1.ReadOnly = True
        TextBox1.Font = New Font("Arial", 11, FontStyle.Bold)
        TextBox2.SetBounds(10, 40, 400, 160)
        TextBox2.Multiline = True
        TextBox2.ReadOnly = True
        ProgressBar1.SetBounds(10, 212, 320, 20)
        Label1.SetBounds(340, 214, 70, 20)
        Button1.SetBounds(172, 255, 75, 28)
        Button1.Text = "OK"
        Button2.SetBounds(300, 255, 75, 28)
        Button2.Text = "Cancel"
        countdown_timer.Interval = 100
        Controls.AddRange(New Control() {TextBox1, TextBox2, ProgressBar1, Label1, Button1, Button2})
    End Sub

    ' One tick a tenth of a second: 300 ticks are 30 seconds. The dialog ends when the answer
    ' has come (message_end) or the bar is full.
    Private Sub countdown_timer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles countdown_timer.Tick
        If message_end Or ProgressBar1.Value >= ProgressBar1.Maximum Then
            countdown_timer.Stop()
            Button1.Enabled = True
        Else
            ProgressBar1.Value += 1
            Label1.Text = CStr((ProgressBar1.Maximum - ProgressBar1.Value) * countdown_timer.Interval \ 1000) & " sec"
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        countdown_timer.Stop()
        Form1.Enabled = True
        Node_Commands.Enabled = True
        NetworkSearchForm.Enabled = True
        Close()
    End Sub
End Class
