' Handles the main form's menu and button events and a periodic timer for a serial-port device.
' The Learn In button writes a fixed three-byte command to SerialPort1, sets LearnIn_Flag and
' records the exchange in the logger and in Form5's text box. On each tick, Timer1 polls the port
' through read_serial and clears expired status text on each PctArray panel. When monitor_chirps
' is set, it also shows a chirp interference count taken from GetValue, less one per node. Menu
' items open Form2 and file dialogs, and refill two node combo boxes from Node.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Form1_InputLanguageChanged(sender As Object, e As InputLanguageChangedEventArgs) Handles Me.InputLanguageChanged
    End Sub

    Private Sub LearnInButton_Click(sender As Object, e As EventArgs) Handles LearnInButton.Click

        Try
            Dim MyOutputArray(2) As Byte
            MyOutputArray(0) = &HD3
            MyOutputArray(1) = &H12
            MyOutputArray(2) = &H1
            If Enable_Data_Saving = True Then
                logger.Write("Learn In")
            End If
            ' Messages are added at the front, so Form5's log shows the newest entry first.
            Form5.TextBox1.Text = "Learn In" & vbCrLf & NormalMessageBarrier & vbCrLf & Form5.TextBox1.Text
            SerialPort1.Write(MyOutputArray, 0, 3)
            Dim MyString As String
            MyString = "0xD3 0x12 0x01"
            ' The flag is set only after Write returns; if the port write throws, it keeps its old
            ' value and the catch shows the setup error instead.
            LearnIn_Flag = True
            If Enable_Data_Saving = True Then
                logger.Write("TX>" & vbCrLf & MyString)
            End If
            Form5.TextBox1.Text = "TX>" & vbCrLf & MyString & vbCrLf & Form5.TextBox1.Text

        Catch ex As Exception
            Dim ResourceHandler As New ResourceHandler
            MessageBox.Show(ResourceHandler.GetTranslatedString("SerialPortSetupError"), ResourceHandler.GetTranslatedString("Error_"), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Public Sub SetupToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetupToolStripMenuItem.Click
        Form2.Activate()
        Form2.Select()
        Form2.Show()
    End Sub

    Private Sub ApplicationToolStripMenuItem_Click(sender As Object, e As EventArgs)
        OpenFileDialog.InitialDirectory = IO.Path.GetFullPath(Application.StartupPath)
        OpenFileDialog.FileName = "*.bin"
        OpenFileDialog.ShowDialog()
    End Sub

    Private Sub ConfigurationToolStripMenuItem_Click(sender As Object, e As EventArgs)
        OpenFileDialog.InitialDirectory = IO.Path.GetFullPath(Application.StartupPath)
        OpenFileDialog.FileName = "*.bin"
        OpenFileDialog.ShowDialog()
    End Sub

    Private Sub CommandToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CommandToolStripMenuItem.Click
        ' Clearing first stops repeated menu openings from listing each node twice; entries
        ' Node(0) through Node(Number_Of_Nodes - 1) are added.
        ToolStripComboBox2.Items.Clear()
        ToolStripComboBox4.Items.Clear()
        For i = 1 To Number_Of_Nodes
            ToolStripComboBox2.Items.Add(Node(i - 1))
            ToolStripComboBox4.Items.Add(Node(i - 1))
        Next
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Static TickCount As Int32 = 0
        Dim ploss As Int32
        read_serial()
        For i = 0 To PctArray.Length - 1
            ' A period of -1 means no status text is pending; otherwise it counts ticks, so a
            ' panel set to 0 is cleared on the tenth tick, when it reaches 10.
            If PctArray(i).Tested_Status_Period <> -1 Then
                PctArray(i).Tested_Status_Period += 1
                If PctArray(i).Tested_Status_Period > 9 Then
                    PctArray(i).Tested_Status_Period = -1
                    PctArray(i).Controls.Item(9).Text = ""
                    PctArray(i).Controls.Item(9).Visible = False
                End If
            End If
        Next

        GetValue(ploss)
        If monitor_chirps = True Then
            If ploss >= 0 Then
                ' The node count is subtracted and the result clamped at zero, so a ploss of 7
                ' with 3 nodes shows "04"; a negative ploss leaves the label unchanged.
                ploss = ploss - Number_Of_Nodes
                If ploss < 0 Then
                    ploss = 0
                End If

                Dim ResourceHandler As New ResourceHandler

                Label1.Text = Format(ploss, "00") & ResourceHandler.GetTranslatedString("ChirpsInterference")
            End If
        End If

    End Sub

End Class
