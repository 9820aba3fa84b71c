''' <summary>
''' Simulate fault (Node_Commands Button12): one check box for each SmokeFaults flag; Send hands
''' the flags to Node_Commands.SendFaultCommand. Form7 and Form8 are built the same way.
''' </summary>
Public Class Form6
    Inherits Form

    Friend WithEvents SendButton As New Button
    Friend Label1 As New Label
    Friend FlagBoxes As New List(Of CheckBox)

    Public Sub New()
        Text = "Simulate Fault"
        FormBorderStyle = FormBorderStyle.FixedDialog
        Dim names() As String = FlagNames()
        For i As Integer = 0 To names.Length - 1
            Dim box As New CheckBox
            box.SetBounds(10 + (i \ 8) * 210, 10 + (i Mod 8) * 24, 200, 22)
            box.Text = names(i)
            FlagBoxes.Add(box)
            Controls.Add(box)
        Next
        SendButton.SetBounds(10, 210, 90, 28)
        SendButton.Text = "Send"
        Label1.SetBounds(120, 214, 60, 22)
        Label1.Visible = False
        Controls.Add(SendButton)
        Controls.Add(Label1)
        ClientSize = New Size(10 + ((names.Length + 7) \ 8) * 210, 250)
    End Sub

    Protected Overridable Function FlagNames() As String()
        Return [Enum].GetNames(GetType(SmokeFaults))
    End Function

    ' Box i stands for bit i of the flags.
    Protected Function GetFlags() As Integer
        Dim flags As Integer = 0
        For i As Integer = 0 To FlagBoxes.Count - 1
            If FlagBoxes(i).Checked Then
                flags = flags Or (1 << i)
            End If
        Next
        Return flags
    End Function

    Protected Overridable Sub Send(ByVal flags As Integer)
        Node_Commands.SendFaultCommand(CByte(flags))
    End Sub

    Private Sub SendButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SendButton.Click
        Send(GetFlags())
    End Sub
End Class
