''' <summary>
''' Serial Port > Setup: the user picks the monitor's port by hand, and Form1.set_port opens it.
''' </summary>
Public Class Form2
    Inherits Form

    Friend WithEvents ComboBox1 As New ComboBox
    Friend WithEvents Button1 As New Button
    Friend WithEvents Label1 As New Label

    Public Sub New()
        Text = "Serial Port Setup"
        ClientSize = New Size(300, 110)
        FormBorderStyle = FormBorderStyle.FixedDialog
        ComboBox1.SetBounds(10, 14, 180, 24)
        Button1.SetBounds(200, 12, 90, 28)
        Button1.Text = "Connect"
        Label1.SetBounds(10, 50, 280, 50)
        Controls.AddRange(New Control() {ComboBox1, Button1, Label1})
    End Sub

    Private Sub Form2_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ComboBox1.Items.Clear()
        ' The list is rebuilt from the ports present when the form loads. It is cleared first so
        ' the names are not added twice.
        ComboBox1.Items.AddRange(IO.Ports.SerialPort.GetPortNames())
        ' With no ports nothing is selected, so ComboBox1.Text holds whatever was typed, or is
        ' empty, and that goes to set_port unchanged.
        If ComboBox1.Items.Count > 0 Then
            ComboBox1.SelectedIndex = 0
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Form1.set_port(ComboBox1.Text)
        ' The label reports Comms_Flag as it stands once set_port has returned.
        If Comms_Flag Then
            Label1.Text = "Mesh Monitor connected on " & ComboBox1.Text
        Else
            Label1.Text = "No Mesh Monitor answers on " & ComboBox1.Text
        End If
    End Sub
End Class
