''' <summary>
''' Simulate Notify_SID (Node_Commands Button16): the target SID and the flags byte, sent with
''' Node_Commands.SendNotifySIDCommand.
''' </summary>
Public Class Form9
    Inherits Form

    Friend TargetBox As New NumericUpDown
    Friend FlagsBox As New NumericUpDown
    Friend WithEvents SendButton As New Button

    Public Sub New()
        Text = "Simulate Notify SID"
        FormBorderStyle = FormBorderStyle.FixedDialog
        ClientSize = New Size(260, 120)
        Controls.Add(New Label With {.Text = "Target SID", .Location = New Point(10, 14), .Width = 100})
        Controls.Add(New Label With {.Text = "Flags (hex)", .Location = New Point(10, 46), .Width = 100})
        TargetBox.SetBounds(120, 10, 120, 24)
        ' Target SID runs from 0 (the default minimum) to 63, so CByte in the click handler cannot
        ' overflow.
        TargetBox.Maximum = 63
        FlagsBox.SetBounds(120, 42, 120, 24)
        ' Flags span 0 to 255 and show in hex. The whole byte range is allowed, and it still fits
        ' CByte.
        FlagsBox.Maximum = 255
        FlagsBox.Hexadecimal = True
        SendButton.SetBounds(10, 80, 90, 28)
        SendButton.Text = "Send"
        Controls.AddRange(New Control() {TargetBox, FlagsBox, SendButton})
    End Sub

    Private Sub SendButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SendButton.Click
        ' Both values are kept within byte range by their Maximum settings before they become the
        ' command's two byte arguments.
        Node_Commands.SendNotifySIDCommand(CByte(TargetBox.Value), CByte(FlagsBox.Value))
    End Sub
End Class
