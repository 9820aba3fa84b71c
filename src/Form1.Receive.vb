Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    '*************************************************************************************************************
    '   Receive: the frames the mesh monitor sends back. Mono never raises
    '   SerialPort.DataReceived, so Timer1 polls the port on the UI thread while Comms_Flag is set.
    '*************************************************************************************************************

    Private Receive_Buffer As New List(Of Byte)

    ' Each frame is its type byte and a fixed number of bytes after it; this is the whole length.
    Private Shared ReadOnly Frame_Length As New Dictionary(Of Byte, Integer) From {
        {&HE7, 7}, {&HE3, 7}, {&HE9, 7}, {&HD5, 13}, {&HD0, 4}, {&HA0, 3}, {&HDA, 8}, {&HD9, 6}, {&H72, 4},
        {&HC7, 6}, {&HC5, 3}, {&HC1, 3}, {&HD7, 10}, {&HE4, 10}, {&H70, 2}, {&H50, 2}, {&H51, 2}, {&H71, 3}, {&H7A, 12}}

    ' The panel texts of the node events, each with the counter that clears it (Timer2).
    Private Shared ReadOnly Event_Texts() As String = {"Alarm", "Alarm Stop", "Test", "OffBase", "OnBase", "Fault"}

    Private Function Event_Counters() As Integer()()
        Return {Alarm_Timeout_Counter, AlarmStop_Timeout_Counter, Test_Timeout_Counter, OffBase_Timeout_Counter, OnBase_Timeout_Counter, Fault_Timeout_Counter}
    End Function

    Public Sub read_serial()
        If Comms_Flag And SerialPort1.IsOpen Then
            Dim count As Integer = SerialPort1.BytesToRead
            If count > 0 Then
                Dim data(count - 1) As Byte
                count = SerialPort1.Read(data, 0, count)
                serial_receive(data.Take(count).ToArray())
            End If
        End If
    End Sub

    ' Takes every whole frame from the bytes received so far; a partial frame waits for the rest,
    ' and a byte that starts no frame is logged and dropped.
    Public Sub serial_receive(ByVal data() As Byte)
        Receive_Buffer.AddRange(data)
        Do While Receive_Buffer.Count > 0
            If Not Frame_Length.ContainsKey(Receive_Buffer(0)) Then
                log_received("Unknown byte", Receive_Buffer.GetRange(0, 1).ToArray())
                Receive_Buffer.RemoveAt(0)
            ElseIf Receive_Buffer.Count >= Frame_Length(Receive_Buffer(0)) Then
                Dim frame() As Byte = Receive_Buffer.GetRange(0, Frame_Length(Receive_Buffer(0))).ToArray()
                Receive_Buffer.RemoveRange(0, frame.Length)
                log_received("RX>", frame)
                process_frame(frame)
            Else
                Exit Do
            End If
        Loop
    End Sub

    Private Sub log_received(ByVal title As String, ByVal frame() As Byte)
        Dim MyString As String = String.Join(" ", frame.Select(Function(b) "0x" & Hex(b).PadLeft(2, "0"c)))
        If Enable_Data_Saving = True Then
            logger.Write(title & vbCrLf & MyString)
        End If
        Form5.TextBox1.Text = title & vbCrLf & MyString & vbCrLf & Form5.TextBox1.Text
    End Sub

    ' The 64-bit map in bytes first..first+7, low byte first.
    Private Function read_map(ByVal frame() As Byte, ByVal first As Integer) As ULong
        Dim value As ULong = 0
        For i As Integer = 7 To 0 Step -1
            value = (value << 8) Or frame(first + i)
        Next
        Return value
    End Function

    ' True while the progress dialog waits for this frame: a delivery report, or the answer of
    ' the type it asked for (Current_Message).
    Private Function dialog_waits(ByVal type As Byte) As Boolean
        Return Form4.Visible And Not message_end And (type = &HA0 Or type = Current_Message)
    End Function

    Private Sub process_frame(ByVal f() As Byte)
        Dim slot As Integer
        Dim sid As Integer = f(1)
        Dim resources As New ResourceHandler
        Select Case f(0)
            Case &HD5
                monitor_id = f(1)
                ThisNetwork.MeshMagic0 = f(2)
                ThisNetwork.MeshMagic1 = f(3)
                ThisNetwork.MeshMagic2 = f(4)
                Mesh_Map = read_map(f, 5)
                For i As Integer = 0 To 7
                    Map(i) = f(5 + i)
                Next
                mesh_id = ThisNetwork.MeshMagic0
                Label2.Text = resources.GetTranslatedString("MeshID") & mesh_id
                Label2.Visible = True
                For node_sid As Integer = 0 To 63
                    If ((Mesh_Map >> node_sid) And 1UL) = 1 Then
                        check_node(node_sid, slot)
                    End If
                Next
                ' The monitor has answered itself: its panel waits for no contact.
                check_node(monitor_id, slot)
                PctArray(slot).Controls(9).Visible = False
            Case &HD0
                check_node(sid, slot)
                Node_Timer(slot) = 0
                R_S_S_I(slot) = f(2)
                ' One bar for every RSSI_STEP of the signal.
                For j As Integer = 0 To 5
                    PctArray(slot).Controls(3 + j).BackColor = If(f(2) >= (j + 1) * RSSI_STEP, Color.Green, Color.Empty)
                Next
                If PctArray(slot).Controls(9).Text = "Missing" Or PctArray(slot).Controls(9).Text = "Awaiting Contact" Then
                    PctArray(slot).Controls(9).Text = ""
                    PctArray(slot).Controls(9).Visible = False
                End If
                ' A panel with no model yet shows Model(sid) where it is known (a saved site), else
                ' the priority model on the panel only: Model(sid) waits for the ID answer (0xDA),
                ' which the health check asks for while Model(sid) is empty.
                If PctArray(slot).Controls(1).Text = "" And sid <> monitor_id Then
                    Dim panel_model As String = Model(sid)
                    If panel_model = "" Then get_priority_model(f(3), panel_model)
                    PctArray(slot).Controls(1).Text = panel_model
                    get_node_logo(slot, panel_model)
                End If
                Chirp_Count += 1
            Case &HA0
                If dialog_waits(f(0)) Then
                    update_display_message_box(Message_Respone.CONFIRM, f(2) = 1)
                End If
            Case &HDA
                For i As Integer = 0 To 2
                    Device_ID(sid, i) = f(2 + i)
                Next
                Device_Priority(sid) = f(5)
                Mod_ID(sid, 0) = f(6)
                Mod_ID(sid, 1) = f(7)
                get_model(f(7) * 256 + f(6), Model(sid))
                check_node(sid, slot)
                get_node_logo(slot, Model(sid))
                PctArray(slot).Controls(1).Text = Model(sid)
                RequestIDResponse = -1
                If dialog_waits(f(0)) Then
                    update_display_message_box(Message_Respone.ID, True)
                End If
            Case &HD9
                FW_REV(sid) = f(2)
                CRITICAL_FAULTS(sid) = f(3)
                RADIO_FAULT_COUNT(sid) = f(4)
                BVNL(sid) = f(5)
                RequestRemoteStatusResponse = -1
                If dialog_waits(f(0)) Then
                    update_display_message_box(Message_Respone.STATUS, True)
                End If
            Case &H72
                FS(sid) = f(2) + f(3) * 256
                RequestFaultDetailsResponse = -1
                If dialog_waits(f(0)) Then
                    update_display_message_box(Message_Respone.FAULTS, True)
                End If
            Case &HC7
                BV(sid) = f(2) + f(3) * 256
                BVWL(sid) = f(4) + f(5) * 256
                If dialog_waits(f(0)) Then
                    update_display_message_box(Message_Respone.BATTERY, True)
                End If
            Case &HC5
                Fault_Events_log(sid) = f(2)
                RequestFaultEventsResponse = -1
                If dialog_waits(f(0)) Then
                    update_display_message_box(Message_Respone.EEPROM, f(2) = 1)
                End If
            Case &HC1
                FAULTS_0x71(sid) = f(2)
                RequestBuzzerDetailsResponse = -1
                If dialog_waits(f(0)) Then
                    If (f(2) And SmokeFaults.OnBase) = 0 Then
                        update_display_message_box(Message_Respone.DIAGNOSTIC, True)
                    Else
                        update_display_message_box(Message_Respone.BUZZERCHECK, (f(2) And SmokeFaults.BuzzerFailed) <> 0)
                    End If
                End If
            Case &HD7
                Confirmation_Map = read_map(f, 2)
                If dialog_waits(f(0)) Then
                    update_display_message_box(Message_Respone.CONFIRM, f(1) = 1)
                End If
            Case &HE4
                Remote_Map = read_map(f, 2)
                If dialog_waits(f(0)) Then
                    update_display_message_box(Message_Respone.SIDMAP, True)
                End If
            Case &H70
                node_event(sid, "Test")
                PctArray(slot_of(sid)).Tested_Status_Period = 0
            Case &H50
                node_event(sid, "Alarm")
            Case &H51
                Alarm_Timeout_Counter(slot_of(sid)) = -1
                node_event(sid, "Alarm Stop")
            Case &H71
                Dim was_off_base As Boolean = FAULTS_0x71(sid) <> -1 And (FAULTS_0x71(sid) And SmokeFaults.OnBase) = 0
                FAULTS_0x71(sid) = f(2)
                If (f(2) And SmokeFaults.OnBase) = 0 Then
                    node_event(sid, "OffBase")
                ElseIf was_off_base Then
                    node_event(sid, "OnBase")
                End If
                If (f(2) And SmokeFaults.BuzzerFailed) <> 0 Then
                    node_event(sid, "Fault")
                End If
            Case &H7A
                If External_Hacking Then
                    network_heard(f)
                End If
        End Select
    End Sub

    Private Function slot_of(ByVal sid As Integer) As Integer
        Dim slot As Integer
        check_node(sid, slot)
        Return slot
    End Function

    ' A node event goes into the site history and onto the node's panel, where its counter
    ' clears it again; a running alarm keeps its text against a lower event.
    Private Sub node_event(ByVal sid As Integer, ByVal text As String)
        Dim slot As Integer = slot_of(sid)
        logger.WriteHistory(sid & ", " & Model(sid) & ", " & NodeLocation(sid) & ", " & text)
        If Alarm_Timeout_Counter(slot) > 0 And text <> "Alarm" Then
            Exit Sub
        End If
        Event_Counters()(Array.IndexOf(Event_Texts, text))(slot) = status_timeout
        PctArray(slot).Controls(9).Text = text
        PctArray(slot).Controls(9).ForeColor = Color.Red
        PctArray(slot).Controls(9).Visible = True
    End Sub

    ' A network heard during a search: a new one is added, one already there counts again.
    Private Sub network_heard(ByVal f() As Byte)
        For i As Integer = 1 To NetworkCounts
            If Network(i).MeshMagic0 = f(1) And Network(i).MeshMagic1 = f(2) And Network(i).MeshMagic2 = f(3) Then
                Network(i).Counter += 1
                Network(i).SIDMap = Network(i).SIDMap Or read_map(f, 4)
                Exit Sub
            End If
        Next
        NetworkCounts += 1
        ReDim Preserve Network(Math.Max(NetworkCounts, 1))
        Network(NetworkCounts).MeshMagic0 = f(1)
        Network(NetworkCounts).MeshMagic1 = f(2)
        Network(NetworkCounts).MeshMagic2 = f(3)
        Network(NetworkCounts).Counter = 1
        Network(NetworkCounts).SIDMap = read_map(f, 4)
        Network(NetworkCounts).reg = check_registered_networks(Format(f(1), "000") + "*" + Format(f(2), "000") + "*" + Format(f(3), "000") + "*")
    End Sub

    ' Every second: heard nodes age, and one silent past node_timeout shows "Missing"; the event
    ' counters run down and clear their text.
    Private Sub Timer2_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer2.Tick
        Dim counters()() As Integer = Event_Counters()
        For i As Integer = 0 To Number_Of_Nodes - 1
            If Node_Timer(i) <> -1 Then
                Node_Timer(i) += 1
                If Node_Timer(i) > node_timeout And Node(i) <> monitor_id Then
                    PctArray(i).Controls(9).Text = "Missing"
                    PctArray(i).Controls(9).ForeColor = Color.Red
                    PctArray(i).Controls(9).Visible = True
                End If
            End If
            For k As Integer = 0 To Event_Texts.Length - 1
                If counters(k)(i) > 0 Then
                    counters(k)(i) -= 1
                    If counters(k)(i) = 0 Then
                        counters(k)(i) = -1
                        If PctArray(i).Controls(9).Text = Event_Texts(k) Then
                            PctArray(i).Controls(9).Text = ""
                            PctArray(i).Controls(9).Visible = False
                        End If
                    End If
                End If
            Next
        Next
    End Sub

    ' The network search's countdown; at zero the search ends as the Stop button ends it.
    Private Sub Timer3_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer3.Tick
        If Not External_Hacking Then
            Timer3.Enabled = False
            Exit Sub
        End If
        Dim rm As New ResourceHandler
        Network_Detect_Time = Math.Max(0, Network_Detect_Time - Timer3.Interval \ 1000)
        NetworkSearchForm.Label1.Text = rm.GetTranslatedString("RemainingSearchTime") & Network_Detect_Time & " sec"
        If Network_Detect_Time = 0 Then
            Timer3.Enabled = False
            NetworkSearchForm.NetworkDetectButton.PerformClick()
        End If
    End Sub

End Class
