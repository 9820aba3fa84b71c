''' <summary>
''' Lets the user scan for networks over the serial port and then join one. The Detect button
''' toggles a search on and off through the shared External_Hacking flag; starting a search clears
''' Form1's network arrays and starts Form1.Timer3. The Join button first stops any running search,
''' then either opens a saved XML file or, for "Not Registered", sends Form1.NewNetworkData. It then
''' runs a timed diagnostics sequence by clicking controls on Form1 and Form4. Closing the form
''' clears the search flag.
''' </summary>
Public Class NetworkSearchForm

    ''' <summary>
    ''' A value of "Not Registered" selects the serial join path; any other value is used as a file
    ''' name in networkbackup_directory.
    ''' </summary>
    Public selected_network As String = ""

    Private Sub NetworkSearchForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        NetworkJoinButton.Enabled = False
        'Set network index to 1, otherwise search results are truncated
        RemoteNetworkIndex = 1
        ' The border painter is attached here in code, not through a Handles clause.
        AddHandler NetworkSearchGroupBox.Paint, AddressOf NetworkSearchGroupBox_Paint
    End Sub

    Private Sub JoinButton_Click(sender As Object, e As EventArgs) Handles NetworkJoinButton.Click
        Dim elapsed As Integer
        ' If a search is still running, clicking Detect takes its stop branch, which sorts the
        ' found networks before the join goes ahead.
        If External_Hacking Then
            NetworkDetectButton.PerformClick()
        End If
        If selected_network <> "Not Registered" Then
            Form1.OpenNetworkFile(networkbackup_directory & "\\" & selected_network & ".xml")
        Else

            Network_Join_Flag = True
            Form1.HealthButtonEnableFlag = True
            ' Sends the first 14 bytes of NewNetworkData; element 2 is the node number shown in
            ' the combo box and in the failure message.
            SerialPort1.Write(Form1.NewNetworkData, 0, 14)
            Form1.ToolStripComboBox2.Text = Form1.NewNetworkData(2)
            LearnIn_Flag = False
            Form1.ReorganiseNetworkToolStripMenuItem.Enabled = False
            Node_Commands.RemoveButton.Enabled = False
            Node_Commands.TestButton.Enabled = False

            PictureBox1.Visible = True
            NetworkJoinButton.Enabled = False
            NetworkDetectButton.Enabled = False

            Dim start_time As DateTime = Now

            ' Waits about 4 seconds while Application.DoEvents keeps the UI and serial events
            ' running.
            Do
                Dim stop_time As DateTime = Now
                Dim diff As TimeSpan = stop_time - start_time
                elapsed = diff.Seconds
                Application.DoEvents()
            Loop Until elapsed >= 4 'New waiting time for joining processes

            Form1.DDoDiagnosticsToolStripMenuItem4.PerformClick()

            ' Does not continue until Form4's button becomes enabled, so the topology request
            ' below is clicked only when Form4 accepts it.
            Do Until Form4.Button1.Enabled
                Application.DoEvents()
            Loop
            start_time = Now

            ' elapsed is an Integer, so this pause actually lasts 3 whole seconds, not 2.5.
            Do
                Dim stop_time As DateTime = Now
                Dim diff As TimeSpan = stop_time - start_time
                elapsed = diff.Seconds
                Application.DoEvents()
            Loop Until elapsed >= 2.5


            Form4.Button1.PerformClick()                        ' Call to display network topology


            ' Pumps messages until this form is enabled again; only then is message_success read.
            Do Until Me.Enabled
                Application.DoEvents()
            Loop


            ' message_success picks between an error dialog and a second diagnostics step.
            If message_success = False Then
                MessageBox.Show("Failed SID Map return from Node#" & Form1.NewNetworkData(2) & "." & vbCrLf & "Remote search detected SID MAP might be incomplete." & vbCrLf & "Please update SID MAP using Command->Request Remote SID Map, followed by Command->Report Mesh Details", "SID MAP Detection Error")
            Else
                Form1.DDoDiagnosticsToolStripMenuItem.PerformClick()
            End If
        End If
    End Sub

    Private Sub DomainUpDown1_SelectedItemChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub NumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown1.ValueChanged

    End Sub

    Private Sub NetworkSearchTextBox_TextChanged(sender As Object, e As EventArgs) Handles NetworkSearchTextBox.TextChanged

    End Sub

    Private Sub DetectButton_Click(sender As Object, e As EventArgs) Handles NetworkDetectButton.Click
        Dim search_request As Byte() = {&H3E, &H7A}
        Dim rm As New ResourceHandler


        ' The same button starts and stops a search, depending on External_Hacking.
        If External_Hacking = True Then
            External_Hacking = False
            NetworkDetectButton.Text = rm.GetTranslatedString("StartNetworkDetection")
            Form1.SortNetworks()               ' Sort found networks
            PictureBox1.Visible = False
            Label1.Visible = False
        Else
            SerialPort1.Write(search_request, 0, 2)
            Form1.Timer3.Enabled = True                     ' Timer to detect network timeout   

            External_Hacking = True
            NetworkDetectButton.Text = rm.GetTranslatedString("StopNetworkDetection")

            ' ReDim without Preserve throws away earlier results and leaves indexes 0 and 1. Index
            ' 1 is the first slot used, which matches RemoteNetworkIndex = 1.
            ReDim Form1.Network(1)
            ReDim Form1.NetworkBox(1)
            ReDim Form1.NetworkTextBox1(1)
            ReDim Form1.NetworkTextBox2(1)
            ReDim Form1.NetworkTextBox3(1)
            RemoteNetworkIndex = 1
            Form1.NetworkCounts = 0
            Form1.Network(1).MeshMagic0 = 0
            Form1.Network(1).MeshMagic1 = 0
            Form1.Network(1).MeshMagic2 = 0
            Form1.Network(1).Counter = 0
            Form1.Network(1).SIDMap = 0

            NetworkSearchTextBox.Controls.Clear()
            NetworkSearchTextBox.Text = ""
            NetworkJoinButton.Enabled = False
            PictureBox1.Visible = True

            ' The search window starts at 200, and Label1 shows it as seconds remaining.
            Network_Detect_Time = 200
            Label1.Text = rm.GetTranslatedString("RemainingSearchTime") & Network_Detect_Time & " sec"
            Label1.Visible = True

        End If
    End Sub
    ''' <summary>
    ''' Draws a 1-pixel orange frame. The far edges sit at Width-1 and Height-1 because those are
    ''' the last visible pixels; for a width of 200 the right line is at x=199.
    ''' </summary>
    Private Sub NetworkSearchGroupBox_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim g As Graphics = e.Graphics
        Dim myPen As New Pen(Color.Orange, 1)
        Dim box As Rectangle = CType(sender, Control).ClientRectangle
        g.DrawLine(myPen, 0, 0, 0, box.Height - 1)
        g.DrawLine(myPen, 0, 0, box.Width - 1, 0)
        g.DrawLine(myPen, box.Width - 1, 0, box.Width - 1, box.Height - 1)
        g.DrawLine(myPen, box.Width - 1, box.Height - 1, 0, box.Height - 1)
        myPen.Dispose()
    End Sub

    Private Sub NetworkSearchForm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The Health button is re-enabled only when the join path set HealthButtonEnableFlag.
        If Form1.HealthButtonEnableFlag Then
            Form1.HealthButton.Enabled = True
        End If

        ' Clearing the flag means the next time the form opens, Detect starts a new search instead
        ' of stopping one.
        External_Hacking = False
        MyBase.Dispose()
    End Sub


    Private Sub NetworkSearchForm_Move(sender As Object, e As EventArgs) Handles MyBase.Move
        ' Repaints the group box so its custom border is redrawn after the form moves.
        NetworkSearchGroupBox.Refresh()
    End Sub


End Class
