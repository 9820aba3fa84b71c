''' <summary>
''' The messages window (View > Messages): every TX and RX line, newest first. Closing it only
''' hides it, so the lines are kept.
''' </summary>
Public Class Form5
    Inherits Form

    Friend WithEvents TextBox1 As New TextBox

    Public Sub New()
        Text = "Messages"
        ClientSize = New Size(520, 600)
        TextBox1.Multiline = True
        TextBox1.ReadOnly = True
        TextBox1.ScrollBars = ScrollBars.Both
        TextBox1.Dock = DockStyle.Fill
        TextBox1.Font = New Font("Courier New", 9)
        Controls.Add(TextBox1)
    End Sub

    Private Sub Form5_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Hide()
        End If
    End Sub
End Class
