' Manages the grid of node panels on the main form and the serial commands sent from the Command
' menu. check_node places a panel for each newly reported node id and stamps its slot index into
' the TabIndex of the panel and every child control. The click and hover handlers read that
' TabIndex back to find the slot. update_tooltipbox builds the hover box from per-node arrays that
' clear_nodes resets to -1 or 0 sentinels. The two model tables turn numeric ids into model names,
' and get_node_logo turns those names into panel images, while the menu handlers write commands to
' SerialPort1 and log them in Form5.
Imports System.Threading
Imports Mesh_Monitor_Utility.ResourceHandler
Imports iTextSharp.text.pdf
Imports System.DirectoryServices.ActiveDirectory

Imports System.DirectoryServices

Partial Public Class Form1
    Inherits Form


    ' Used to determine location of child nodes

    ' GUI onClick - Useful for pop-up information window when a device
    ' is clicked on the main screen.
    Sub ClickHandler(ByVal sender As Object, ByVal e As EventArgs)

        ' The sender may be the panel or any of its child controls, and check_node gives all of
        ' them the slot index as TabIndex, so ref is the panel slot and Node(ref) is the node id
        ' shown there.
        Dim ref As Integer
        ref = sender.TabIndex

        ' Node_Commands receives both the slot (reference) and the node id (index); the id is also
        ' stored in Tag as text and shown after a line break in the SID box.
        Node_Commands.reference = ref
        Node_Commands.index = Node(ref)
        Node_Commands.Tag = CStr(Node(ref)) ' make it a string
        Node_Commands.LocationPictureBox.BackgroundImage = PctArray(ref).BackgroundImage
        Node_Commands.LocationTextBox.Text = NodeLocation(Node(ref))
        Node_Commands.CommentsTextBox.Text = NodeComments(Node(ref))
        Node_Commands.SIDTextBox.Text = vbCrLf & CStr(Node_Commands.index)
        Node_Commands.Select()
        Node_Commands.Show()

    End Sub



    ''' <summary>
    ''' Returns the image get_node_logo set for slot ref, which is Nothing for an unrecognised model
    ''' name.
    ''' </summary>
    Public Function get_image(ByVal ref As Integer) As Bitmap

        Return PctArray(ref).BackgroundImage

    End Function

    ''' <summary>
    ''' Refreshes the five labels of ToolTipBox for the slot in current_tooltipbox_index and moves
    ''' the box near the mouse, so callers set that index first. An index outside PctArray leaves
    ''' the box unchanged.
    ''' </summary>
    Public Sub update_tooltipbox()

        If Not (current_tooltipbox_index < 0 Or
            current_tooltipbox_index >= PctArray.Length) Then
            Dim Str As String
            Dim Dbm As Integer
            Dim Res As New ResourceHandler
            ' First text line: the translated Node label, the node id, then its location from
            ' NodeLocation.
            Str = Space(2) + Res.GetTranslatedString("Node") + ":" + Space(1) + CStr(Node(current_tooltipbox_index)) + ". " + NodeLocation(Node(current_tooltipbox_index))


            ToolTipBox.Controls(1).Text = Str
            ' Signal, device id and last contact are filled only when the slot holds a node and
            ' R_S_S_I is non-zero. clear_nodes sets it to 0, so a node not yet heard from takes
            ' the Else branch.
            If Not (Node(current_tooltipbox_index) = -1) And R_S_S_I(current_tooltipbox_index) <> 0 Then
                ' Linear scaling of R_S_S_I: 35 gives -6 dBm, and 204 gives 169 * 86 / 169 - 6 =
                ' 80 dBm. CInt rounds the fractional result to the nearest integer, with halves
                ' going to even.
                Dbm = CInt((R_S_S_I(current_tooltipbox_index) - 35) * 86 / 169 - 106 + 100)
                Str = Space(2) + Res.GetTranslatedString("RSSI") + CStr(Dbm) + " dBm"
                ToolTipBox.Controls(2).Text = Str
                Str = Space(2) + Res.GetTranslatedString("DeviceID")
                ' Device_ID is indexed by node id here. An all-zero three-byte id is the cleared
                ' state, so the translated NA text is shown instead.
                If Device_ID(Node(current_tooltipbox_index), 0) = 0 And Device_ID(Node(current_tooltipbox_index), 1) = 0 And Device_ID(Node(current_tooltipbox_index), 2) = 0 Then
                    Str = Str + Res.GetTranslatedString("NA")
                Else
                    ' Byte 2 is most significant: bytes 2, 1, 0 of 1, 2, 3 give 1*65536 + 2*256 +
                    ' 3 = 66051, printed zero-padded to seven digits as 0066051.
                    Dim ID As Integer
                    ID = Device_ID(Node(current_tooltipbox_index), 2)
                    ID = ID << 8
                    ID = ID + Device_ID(Node(current_tooltipbox_index), 1)
                    ID = ID << 8
                    ID = ID + Device_ID(Node(current_tooltipbox_index), 0)
                    Str = Str + Format(ID, "0000000")
                End If

                ToolTipBox.Controls(3).Text = Str

                ' Node_Timer counts seconds, and Int floors the minutes, so 125 shows as 2min
                ' 5sec.
                Str = Space(2) + Res.GetTranslatedString("LastContact") + CStr(Int(Node_Timer(current_tooltipbox_index) / 60)) + "min" + " " + CStr((Node_Timer(current_tooltipbox_index)) Mod 60) + "sec"
                ToolTipBox.Controls(4).Text = Str
            Else
                ToolTipBox.Controls(2).Text = ""
                ToolTipBox.Controls(3).Text = ""

                ' The monitor's own slot gets the fixed Mesh Monitor caption instead of the
                ' no-contact text.
                If (Not Node(current_tooltipbox_index) = monitor_id) Then
                    ToolTipBox.Controls(4).Text = Space(2) + Res.GetTranslatedString("NoContactYet")
                Else
                    ToolTipBox.Controls(4).Text = "  Mesh Monitor"
                End If

            End If

            ' Status turns red Missing when the timer has passed node_timeout or is still -1 from
            ' clear_nodes. The monitor's slot always shows green Active.
            If (((Node_Timer(current_tooltipbox_index) > node_timeout) Or (Node_Timer(current_tooltipbox_index) = -1))) And (Not (Node(current_tooltipbox_index) = monitor_id)) Then
                ToolTipBox.Controls(0).ForeColor = Color.Red
                ToolTipBox.Controls(0).Text = Space(1) + Res.GetTranslatedString("Missing")

            Else
                ToolTipBox.Controls(0).ForeColor = Color.Green
                ToolTipBox.Controls(0).Text = Space(1) + Res.GetTranslatedString("Active")


            End If

            ' MousePosition is in screen coordinates, and subtracting the form's location gives an
            ' approximate form position. If the box would run past the right edge, it is pinned 50
            ' pixels inside that edge; otherwise it starts at the cursor. Either way it sits 10
            ' pixels below the cursor.
            If MousePosition.X - Me.Location.X > Me.Width - ToolTipBox.Width Then
                ToolTipBox.Location = New Point(Me.Width - ToolTipBox.Width - 50, MousePosition.Y - Me.Location.Y + 10)
            Else
                ToolTipBox.Location = New Point(MousePosition.X - Me.Location.X, MousePosition.Y - Me.Location.Y + 10)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Hover handler for the panels. It takes the slot from the sender's TabIndex set in
    ''' check_node, fills the box, then shows it, and MouseLeaveHandler hides it again.
    ''' </summary>
    Public Sub MouseHoverHandler(ByVal sender As Object, ByVal e As EventArgs)
        current_tooltipbox_index = sender.TabIndex
        update_tooltipbox()
        ToolTipBox.Visible = True
    End Sub

    Public Sub MouseLeaveHandler(ByVal sender As Object, ByVal e As EventArgs)
        ToolTipBox.Visible = False
    End Sub

    ''' <summary>
    ''' Button variant of the hover handler; the CType cast throws if the sender is not a Button.
    ''' </summary>
    Public Sub MouseOnButtonHoverHandler(ByVal sender As Object, ByVal e As EventArgs)
        current_tooltipbox_index = CType(sender, Button).TabIndex
        update_tooltipbox()
        ToolTipBox.Visible = True
    End Sub

    Public Sub MouseOnButtonLeaveHandler(ByVal sender As Object, ByVal e As EventArgs)
        ToolTipBox.Visible = False
    End Sub

    ''' <summary>
    ''' Finds the panel slot for node_id and returns it through index, or claims slot
    ''' Number_Of_Nodes for a new id and lays out its panel. The search covers all NRow * NCol
    ''' slots, so a later match overwrites an earlier one.
    ''' </summary>
    Private Sub check_node(ByVal node_id As Integer, ByRef index As Integer)
        Dim found As Boolean = False
        Dim row_parity As Integer
        Dim row_offset As Integer
        Dim col As Integer

        For i As Integer = 0 To NRow * NCol - 1
            If Node(i) = node_id Then
                found = True
                index = i
            End If
        Next

        If Not found Then
            index = Number_Of_Nodes
            Node(index) = node_id
            ' Layout: x steps by column, and the row count is index Mod 2 plus three times index \
            ' cols, so odd slots sit one row below even ones. For example, with cols = 4, slot 5
            ' gives col 1, row_offset 3 and parity 1, so y = loc_y_ref + 4 * loc_y_offset.
            row_parity = index Mod 2
            row_offset = (index \ cols) * 3
            col = index Mod cols

            ' The monitor gets a flat dark sea green panel and a Monitor caption. Other nodes get
            ' a raised grey panel with RGB_Light in all three colour channels.
            If node_id = monitor_id Then
                PctArray(index).BorderStyle = BorderStyle.FixedSingle
                PctArray(index).BackColor = Color.DarkSeaGreen
                PctArray(index).Controls(0).Text = "SID" & CStr(node_id)
                PctArray(index).Controls(1).Text = "Monitor"
                PctArray(index).Controls(2).Text = "SID" & CStr(node_id)
            Else
                PctArray(index).BorderStyle = BorderStyle.Fixed3D
                PctArray(index).BackColor = Color.FromArgb(RGB_Light, RGB_Light, RGB_Light)
                PctArray(index).Controls(0).Text = "SID" & CStr(node_id)
                PctArray(index).Controls(2).Text = "SID" & CStr(node_id)
            End If

            ' Every child control shares the slot's TabIndex, so clicks and hovers on its labels
            ' resolve to the same slot as the panel itself.
            PctArray(index).TabIndex = index
            For j As Integer = 0 To PctArray(index).Controls.Count - 1
                PctArray(index).Controls(j).TabIndex = index
            Next

            PctArray(index).Location = New Point(loc_x_ref + col * loc_x_offset, loc_y_ref + (row_parity + row_offset) * loc_y_offset)
            PctArray(index).Visible = True
            PctArray(index).Refresh()
            ' Each new node advances the slot counter and enables HealthButton, recording that in
            ' HealthButtonEnableFlag.
            Number_Of_Nodes = Number_Of_Nodes + 1
            HealthButtonEnableFlag = True
            HealthButton.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Resets every slot to its empty state: it hides the panel, blanks its captions and puts -1 or
    ''' 0 sentinels into the per-node arrays that update_tooltipbox tests. Number_Of_Nodes returns
    ''' to 0, so check_node refills slots from the start.
    ''' </summary>
    Public Sub clear_nodes()
        For i As Integer = 0 To PctArray.Length - 1
            PctArray(i).Visible = False
            PctArray(i).Controls(0).Text = ""
            PctArray(i).Controls(1).Text = ""
            PctArray(i).Controls(2).Text = ""
            Node(i) = -1
            Node_Timer(i) = -1
            R_S_S_I(i) = 0
            Alarm_Timeout_Counter(i) = -1
            AlarmStop_Timeout_Counter(i) = -1
            Test_Timeout_Counter(i) = -1
            OffBase_Timeout_Counter(i) = -1
            OnBase_Timeout_Counter(i) = -1
            Fault_Timeout_Counter(i) = -1
            Model(i) = ""
            ' The reset uses the loop counter i for every array, while other methods here index
            ' Device_ID, FW_REV and CRITICAL_FAULTS by node id, so the reset covers ids 0 to
            ' PctArray.Length - 1.
            Mod_ID(i, 0) = 0
            Mod_ID(i, 1) = 0
            Device_ID(i, 0) = 0
            Device_ID(i, 1) = 0
            Device_ID(i, 2) = 0
            Device_Priority(i) = 0
            BV(i) = -1
            BVNL(i) = -1
            BVWL(i) = -1
            FS(i) = -1
            FW_REV(i) = -1
            CRITICAL_FAULTS(i) = -1
            RADIO_FAULT_COUNT(i) = -1
            FAULTS_0x71(i) = -1
            Fault_Events_log(i) = -1
            ' Control 9 becomes the red Awaiting Contact label, and controls 3 to 8 lose any
            ' background colour.
            PctArray(i).Controls(9).Text = "Awaiting Contact"
            PctArray(i).Controls(9).ForeColor = Color.Red
            PctArray(i).Controls(9).Visible = True
            For j As Integer = 3 To 8
                PctArray(i).Controls(j).BackColor = Color.Empty
            Next
        Next
        Number_Of_Nodes = 0
    End Sub

    ''' <summary>
    ''' Maps a numeric model id to a model name through v, and any id not listed gives the
    ''' translated Unknown text. Ids 907 and 1219 both map to W2-SVP-630. The names must match
    ''' get_node_logo's cases for a panel to get an image.
    ''' </summary>
    Private Sub get_model(ByVal id As Integer, ByRef v As String)
        Select Case id
            Case 743
                v = "WSM-1"
            Case 785
                v = "WST-630"
            Case 888
                v = "W2-CO-10X"
            Case 907
                v = "W2-SVP-630"
            Case 930
                v = "W2-LFS-630"
            Case 1022
                v = "IFG-100"
            Case 1052
                v = "IFG-200"
            Case 1041
                v = "WHT-630"
            Case 1044
                v = "WHM-1"
            Case 1093
                v = "W2-TSL"
            Case 1148
                v = "ST-630-DE"
            Case 1157
                v = "WETA-10X"
            Case 1219
                v = "W2-SVP-630"
            Case 2285
                v = "WST-632"
            Case Else
                Dim ResHandler As New ResourceHandler
                v = ResHandler.GetTranslatedString("Unknown")
        End Select
    End Sub

    ''' <summary>
    ''' Second id-to-name table with its own numbering. Unlike get_model, it includes Gateway and
    ''' lacks ST-630-DE and WST-632; unlisted ids again give the translated Unknown text.
    ''' </summary>
    Private Sub get_priority_model(ByVal id As Integer, ByRef v As String)
        Select Case id
            Case 1
                v = "WETA-10X"
            Case 65
                v = "W2-CO-10X"
            Case 129
                v = "WST-630"
            Case 130
                v = "WHT-630"
            Case 134
                v = "WSM-1"
            Case 135
                v = "WHM-1"
            Case 196
                v = "W2-TSL"
            Case 199
                v = "IFG-100"
            Case 200
                v = "IFG-200"
            Case 201
                v = "Gateway"
            Case 250
                v = "W2-LFS-630"
            Case 255
                v = "W2-SVP-630"
            Case Else
                Dim ResHandler As New ResourceHandler
                v = ResHandler.GetTranslatedString("Unknown")
        End Select
    End Sub

    ''' <summary>
    ''' Sets the image of panel slot id from the model name. WST-630, WST-632 and ST-630-DE share
    ''' one image, as do IFG-100 and IFG-200. Any other name, including the translated Unknown,
    ''' clears the image.
    ''' </summary>
    Private Sub get_node_logo(ByVal id As Integer, ByVal model As String)
        Select Case model
            Case "WETA-10X"
                PctArray(id).BackgroundImage = WETA10X_bmp
            Case "W2-CO-10X"
                PctArray(id).BackgroundImage = W2CO10X_bmp
            Case "WST-630", "WST-632"
                PctArray(id).BackgroundImage = WST630_bmp
            Case "ST-630-DE"
                PctArray(id).BackgroundImage = WST630_bmp
            Case "WHT-630"
                PctArray(id).BackgroundImage = WHT630_bmp
            Case "WSM-1"
                PctArray(id).BackgroundImage = WSM1_bmp
            Case "WHM-1"
                PctArray(id).BackgroundImage = WHM1_bmp
            Case "W2-TSL"
                PctArray(id).BackgroundImage = WTSL_bmp
            Case "IFG-100"
                PctArray(id).BackgroundImage = IFG_bmp
            Case "IFG-200"
                PctArray(id).BackgroundImage = IFG_bmp
            Case "Gateway"
                PctArray(id).BackgroundImage = WG1_bmp
            Case "W2-LFS-630"
                PctArray(id).BackgroundImage = LFS_bmp
            Case "W2-SVP-630"
                PctArray(id).BackgroundImage = SVP_bmp
            Case Else
                PctArray(id).BackgroundImage = Nothing
        End Select
    End Sub

    Private Sub SerialPortToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SerialPortToolStripMenuItem.Click

    End Sub
    ''' <summary>
    ''' Each Command menu handler follows one pattern. It logs the menu caption from its fifth
    ''' character, dropping the first four, above NormalMessageBarrier at the top of the Form5 log,
    ''' so the log reads newest first. It then writes the command, logs it under TX&gt; and closes
    ''' the menu, and an exception such as a closed port is shown in full.
    ''' </summary>
    Public Sub DDoDiagnosticsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DDoDiagnosticsToolStripMenuItem.Click
        Try
            Dim tx_str As String
            Form5.TextBox1.Text = Mid(DDoDiagnosticsToolStripMenuItem.Text, 5) + vbCrLf + NormalMessageBarrier + vbCrLf + Form5.TextBox1.Text

            tx_str = ">M"
            SerialPort1.Write(tx_str)
            Form5.TextBox1.Text = "TX>" + vbCrLf + tx_str + vbCrLf + Form5.TextBox1.Text
            CommandToolStripMenuItem.HideDropDown()

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub DDoDiagnosticsToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DDoDiagnosticsToolStripMenuItem1.Click
        Try

            Dim tx_str As String
            Form5.TextBox1.Text = Mid(DDoDiagnosticsToolStripMenuItem1.Text, 5) + vbCrLf + NormalMessageBarrier + vbCrLf + Form5.TextBox1.Text


            tx_str = ">L"
            SerialPort1.Write(tx_str)
            Form5.TextBox1.Text = "TX>" + vbCrLf + tx_str + vbCrLf + Form5.TextBox1.Text
            CommandToolStripMenuItem.HideDropDown()
            ' After sending, message 97 is selected and display_message_box shows it.
            Current_Message = 97
            display_message_box()




        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Sub DDoDiagnosticsToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DDoDiagnosticsToolStripMenuItem4.Click
        Try
            Dim inst_id As Integer
            Dim tx_str As String
            Form5.TextBox1.Text = Mid(DDoDiagnosticsToolStripMenuItem4.Text, 5) + vbCrLf + NormalMessageBarrier + vbCrLf + Form5.TextBox1.Text

            ' Val reads the leading number from the combo text, so non-numeric text gives 0.
            inst_id = Val(ToolStripComboBox2.Text)

            ' Hex adds no padding, so ids below 16 get a leading 0 to stay two digits: 10 becomes
            ' >N 0A and 200 becomes >N C8.
            If (inst_id < 16) Then
                tx_str = ">N 0" + Hex(inst_id)
            Else
                tx_str = ">N " + Hex(inst_id)
            End If

            ' Ring the new node to indicate identification.
            For i = 1 To Number_Of_Nodes
                ' Only the first listed node whose id differs from inst_id is sent the four-byte
                ' command, and Exit For ends the loop after the one-second wait.
                If Not (Node(i - 1) = inst_id) Then
                    Dim byte_array(3) As Byte
                    byte_array(0) = &H3E ' >
                    byte_array(1) = &H79 ' y
                    ' CByte throws for a node id above 255, and the Catch reports that exception.
                    byte_array(2) = CByte(Node(i - 1))   ' Node
                    byte_array(3) = &H40   ' @
                    SerialPort1.Write(byte_array, 0, 4)
                    Dim T1 As DateTime = Now
                    Dim T2 As DateTime
                    Dim difference As TimeSpan
                    ' Busy-waits until about one second has passed, and the form processes no
                    ' events meanwhile.
                    Do
                        T2 = Now
                        difference = T2 - T1
                    Loop While difference.Seconds < 1
                    Exit For
                End If

            Next


            ' If a network join was in progress, the search form's picture is hidden and its join
            ' and detect buttons are re-enabled before the command is sent.
            If Network_Join_Flag Then
                NetworkSearchForm.PictureBox1.Visible = False
                NetworkSearchForm.NetworkJoinButton.Enabled = True
                NetworkSearchForm.NetworkDetectButton.Enabled = True
                Network_Join_Flag = False
            End If
            SerialPort1.Write(tx_str)
            Form5.TextBox1.Text = "TX>" + vbCrLf + tx_str + vbCrLf + Form5.TextBox1.Text
            CommandToolStripMenuItem.HideDropDown()
            ' Message 228 is shown, with Current_SID set to the id just sent.
            Current_Message = 228
            Current_SID = inst_id
            display_message_box()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub DDoDiagnosticsToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim byte_array() As Byte
        Dim tx_str As String

        byte_array = {&HD3, &H12, &H1}
        Form5.TextBox1.Text = Mid(DDoDiagnosticsToolStripMenuItem.Text, 5) + vbCrLf + NormalMessageBarrier + vbCrLf + Form5.TextBox1.Text
        SerialPort1.Write(byte_array, 0, 3)
        tx_str = "0xD3 0x12 0x01"
        Form5.TextBox1.Text = "TX>" + vbCrLf + tx_str + vbCrLf + Form5.TextBox1.Text
        CommandToolStripMenuItem.HideDropDown()


    End Sub
    ''' <summary>
    ''' Unlike the other handlers here, this one has no Try, so a write failure propagates out of
    ''' the handler.
    ''' </summary>
    Private Sub DDoDiagnosticsToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DDoDiagnosticsToolStripMenuItem6.Click
        Dim tx_str As String
        Form5.TextBox1.Text = Mid(DDoDiagnosticsToolStripMenuItem6.Text, 5) + vbCrLf + NormalMessageBarrier + vbCrLf + Form5.TextBox1.Text

        tx_str = ">R"
        SerialPort1.Write(tx_str)
        Form5.TextBox1.Text = "TX>" + vbCrLf + tx_str + vbCrLf + Form5.TextBox1.Text
        CommandToolStripMenuItem.HideDropDown()

    End Sub

    ''' <summary>
    ''' Firmware check across the known nodes, run only after the user answers Yes; a No ends it
    ''' with a message. For each non-monitor slot it adds a grid row, requests remote status and
    ''' grades FW_REV.
    ''' </summary>
    Private Sub DDoDiagnosticsToolStripMenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DDoDiagnosticsToolStripMenuItem7.Click
        Dim ResHandler As New ResourceHandler
        Dim fail_id As Integer = -1

        Try

            If (MsgBox("Do you have ST-630-DET PLINE installed in network?",
                       MsgBoxStyle.YesNo, ResHandler.GetTranslatedString("WiSafe2 Firmware Version")) = MsgBoxResult.No) Then
                MsgBox("Check is not applicable for this network", MsgBoxStyle.OkOnly, ResHandler.GetTranslatedString("WiSafe2 Firmware Version"))
                Exit Sub
            End If

            NetworkRMStatus.Show()
            NetworkRMStatus.ReplaceUnitNeeded = False
            NetworkRMStatus.DataGridRMFirmware.CurrentCell = Nothing

            ' Slots 0 to Number_Of_Nodes - 1 are scanned, and fail_id keeps the last node
            ' attempted so the Catch can name it.
            For i = 0 To Module1.Number_Of_Nodes - 1
                If (Not Node(i) = -1) And (Not Node(i) = monitor_id) Then
                    NetworkRMStatus.NetworkRMStatusLabel.Text = "Checking node " + Node(i).ToString + "....."
                    Dim row As Integer = NetworkRMStatus.DataGridRMFirmware.Rows.Add()
                    NetworkRMStatus.DataGridRMFirmware.Rows.Item(row).Selected = True
                    NetworkRMStatus.DataGridRMFirmware.Item(0, row).Value = Node(i)
                    fail_id = Node(i)

                    ' Fault values for this node id are reset to -1 before each request. A False
                    ' return from RequestRemoteStatus stops the whole scan, leaving the remaining
                    ' nodes unchecked.
                    CRITICAL_FAULTS(Node(i)) = -1
                    RADIO_FAULT_COUNT(Node(i)) = -1
                    If Not (RequestRemoteStatus(Node(i))) Then
                        Exit For
                    End If

                    ' The row gets location and firmware only when RequestRemoteStatusResponse is
                    ' -1; otherwise it keeps just the node id.
                    If (RequestRemoteStatusResponse = -1) Then
                        NetworkRMStatus.DataGridRMFirmware.Item(1, row).Value = NodeLocation(Node(i))
                        NetworkRMStatus.DataGridRMFirmware.Item(2, row).Value = "0x" + Hex(FW_REV(Node(i)))
                        ' Firmware up to 239 (0xEF) passes, except exactly 207 (0xCF). Values such
                        ' as 0xCF or 0xF0 show Replace unit in red and set ReplaceUnitNeeded,
                        ' which triggers the instructions after the loop.
                        If ((FW_REV(Node(i)) <= 239) And (Not FW_REV(Node(i)) = 207)) Then
                            NetworkRMStatus.DataGridRMFirmware.Item(3, row).Style.ForeColor = Color.Green
                            NetworkRMStatus.DataGridRMFirmware.Item(3, row).Value = "OK"
                        Else
                            NetworkRMStatus.DataGridRMFirmware.Item(3, row).Style.ForeColor = Color.Red
                            NetworkRMStatus.DataGridRMFirmware.Item(3, row).Value = "Replace unit"
                            NetworkRMStatus.ReplaceUnitNeeded = True
                        End If
                    End If
                    NetworkRMStatus.DataGridRMFirmware.ClearSelection()
                End If
            Next
            ' After the scan, the cancel button reads Finish and the spinner and progress label
            ' are hidden.
            NetworkRMStatus.NetworkRMStatusCancelButton.Text = "Finish"
            NetworkRMStatus.WaitingSpinner.Visible = False
            NetworkRMStatus.NetworkRMStatusLabel.Visible = False
            If NetworkRMStatus.ReplaceUnitNeeded Then
                MsgBox("To replace units, please do the following:" + vbCrLf +
                    "1. Remove and unlearn the units by pressing the RM button one short followed by one long press." + vbCrLf +
                    "2. Perform missing node check by clicking the main menu item Network Organise->Check missing nodes." + vbCrLf +
                    "3. Re-organise network by clicking the main menu item Network Organise->Re-organise network." + vbCrLf +
                    "4. When completed successfully, disconnect the mesh monitor and learn in new units.",
                      MsgBoxStyle.OkOnly, "Replacing Unit Process")
            End If

        Catch ex As Exception
            ' fail_id is still -1 only if the error came before any node was attempted.
            If fail_id = -1 Then
                MsgBox("Error in reading status report of remote Nodes")
            Else
                MsgBox("Error in reading status report of remote Node " + fail_id.ToString)
            End If
        End Try


    End Sub

End Class
