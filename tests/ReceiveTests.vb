Imports System.IO

''' <summary>What the monitor sends back, through the program's own reader (serial_receive).</summary>
Public Class ReceiveTests

    <SetUp>
    Public Sub EmptyNodeView()
        ' Each test starts with an empty node view and no known monitor, so its frames build the
        ' view from nothing.
        Main.clear_nodes()
        Main.monitor_id = -1
        CloseMessageBoxes()
    End Sub

    <TearDown>
    Public Sub EndDialogs()
        EndDialog()
    End Sub

    ''' <summary>
    ''' Opens the Form4 message dialog as if the given request had just gone to the given SID, so
    ''' the reply fed next can finish it.
    ''' </summary>
    Private Sub Ask(ByVal message As Byte, ByVal sid As Byte)
        Current_Message = message
        Current_SID = sid
        display_message_box()
    End Sub

    <Test>
    Public Sub MeshDetailsAndStatusFillTheNodeView()
        ' Monitor SID 1, magic 7 8 9, map SIDs 1, 3 and 9.
        Receive(&HD5, 1, 7, 8, 9, &HA, 2, 0, 0, 0, 0, 0, 0)
        ' The map bytes 0x0A and 0x02, read low byte first, make 0x020A, which is bits 1, 3 and 9;
        ' SID 1 is both the monitor and the first node.
        Assert.That(Main.monitor_id, Iz.EqualTo(1))
        Assert.That(Main.ThisNetwork.MeshMagic2, Iz.EqualTo(9))
        Assert.That(Main.Mesh_Map, Iz.EqualTo(&H20AUL))
        Assert.That(Main.Label2.Text, Iz.EqualTo("Mesh ID: 7"))
        Assert.That(Main.Node.Take(3), Iz.EqualTo({1, 3, 9}))
        Assert.That(Panel(1).Controls(1).Text, Iz.EqualTo("Monitor"))
        ' Node 3 speaks with RSSI 95 (three bars of 30) as priority 130, a WHT-630 on its panel;
        ' its model waits for its ID.
        Receive(&HD0, 3, 95, 130)
        Assert.That(Main.Model(3), Iz.Empty)
        Assert.That(Panel(3).Controls(1).Text, Iz.EqualTo("WHT-630"))
        Assert.That(Panel(3).BackgroundImage, Iz.SameAs(Main.WHT630_bmp))
        ' Of the six controls 3 to 8 on the panel, exactly three turn green.
        Assert.That(Enumerable.Range(3, 6).Count(Function(j) Panel(3).Controls(j).BackColor = Color.Green), Iz.EqualTo(3))
        Assert.That(Panel(3).Controls(9).Text, Iz.EqualTo(""))
        ' SID 9 is in the map but has not been heard, so it reads Awaiting Contact, while SID 3
        ' was just heard and has no text.
        Assert.That(Panel(9).Controls(9).Text, Iz.EqualTo("Awaiting Contact"))
    End Sub

    <Test>
    Public Sub TheToolTipShowsRssiDeviceIdAndLastContact()
        Receive(&HD0, 4, 204, 129)
        ' The device ID bytes 0x40, 0xE2 and 0x01, read low byte first, make 0x01E240, which is
        ' 123456, shown padded to seven digits.
        Receive(&HDA, 4, &H40, &HE2, &H1, 129, &H11, &H3)
        Main.NodeLocation(4) = "Hall"
        ' The tooltip index is a panel slot, not a SID, hence SlotOf.
        current_tooltipbox_index = SlotOf(4)
        Main.update_tooltipbox()
        Dim tip As Control = DirectCast(GetPrivate(Main, "ToolTipBox"), Control)
        Assert.That(tip.Controls(1).Text, Does.EndWith("Node: 4. Hall"))
        Assert.That(tip.Controls(2).Text.Trim(), Iz.EqualTo("RSSI: 80 dBm"))
        Assert.That(tip.Controls(3).Text.Trim(), Iz.EqualTo("Device ID: 0123456"))
        ' Both frames have only just arrived, so the last contact reads zero minutes and zero
        ' seconds.
        Assert.That(tip.Controls(4).Text.Trim(), Iz.EqualTo("Last contact: 0min 0sec"))
        Assert.That(tip.Controls(0).Text.Trim(), Iz.EqualTo("Active"))
    End Sub

    <Test>
    Public Sub RepliesFillTheNodeArraysAndFinishTheirDialogs()
        Ask(&HDA, 6)
        ' The 0xA0 report with 1 adds "Message delivered." to the dialog; it is the ID reply below
        ' that sets message_end.
        Receive(&HA0, 6, 1)
        Assert.That(MyProject.Forms.Form4.TextBox2.Text, Does.EndWith("Message delivered."))
        Receive(&HDA, 6, 1, 2, 3, 129, &HED, &H8)
        Assert.That(Main.Model(6), Iz.EqualTo("WST-632"))
        Assert.That(Main.Device_Priority(6), Iz.EqualTo(129))
        Assert.That(message_end, Iz.True)
        Assert.That(MyProject.Forms.Form4.TextBox2.Text, Does.EndWith("Alarm ID information received."))
        EndDialog()

        Ask(&HD9, 6)
        ' The four bytes land in order in FW_REV, CRITICAL_FAULTS, RADIO_FAULT_COUNT and BVNL for
        ' SID 6.
        Receive(&HD9, 6, &HCF, 2, 255, 100)
        Assert.That({Main.FW_REV(6), Main.CRITICAL_FAULTS(6), Main.RADIO_FAULT_COUNT(6), Main.BVNL(6)}, Iz.EqualTo({&HCF, 2, 255, 100}))
        Assert.That(MyProject.Forms.Form4.TextBox2.Text, Does.EndWith("Alarm status report received."))
        EndDialog()

        Ask(&H72, 6)
        Receive(&H72, 6, &H4, &H1)
        ' Two bytes are read low byte first, so 0x04 and 0x01 give 0x0104.
        Assert.That(Main.FS(6), Iz.EqualTo(&H104))
        EndDialog()

        Ask(&HC7, 6)
        Receive(&HC7, 6, &HB8, &HB, &H98, &HB)
        ' The battery bytes follow the same order: 0xB8 and 0x0B give 0x0BB8, which is 3000, and
        ' 0x98 and 0x0B give 0x0B98, which is 2968.
        Assert.That({Main.BV(6), Main.BVWL(6)}, Iz.EqualTo({3000, 2968}))
        EndDialog()

        Ask(&HC5, 6)
        Receive(&HC5, 6, 1)
        Assert.That(Main.Fault_Events_log(6), Iz.EqualTo(1))
        Assert.That(MyProject.Forms.Form4.TextBox2.Text, Does.EndWith("Fault events record found."))
    End Sub

    <Test>
    Public Sub TheBuzzerCheckTellsOffBaseFromABuzzerFault()
        Ask(&HC1, 5)
        ' A zero fault byte is reported as off its base, while 0x44 is kept in FAULTS_0x71 and
        ' reported as a buzzer fault.
        Receive(&HC1, 5, &H0)
        Assert.That(MyProject.Forms.Form4.TextBox2.Text, Does.EndWith("The alarm is off its base."))
        EndDialog()
        Ask(&HC1, 5)
        Receive(&HC1, 5, &H44)
        Assert.That(Main.FAULTS_0x71(5), Iz.EqualTo(&H44))
        Assert.That(MyProject.Forms.Form4.TextBox2.Text, Does.EndWith("Buzzer fault found."))
    End Sub

    <Test>
    Public Sub AFailedDeliveryEndsTheDialogAndAStrayReplyLeavesItAlone()
        Ask(&HD9, 8)
        ' A 0xC7 reply to a dialog waiting for 0xD9 leaves it unfinished, whereas a 0xA0 report
        ' with 0 ends it as failed.
        Receive(&HC7, 8, 1, 2, 3, 4)
        Assert.That(message_end, Iz.False)
        Receive(&HA0, 8, 0)
        Assert.That(message_end, Iz.True)
        Assert.That(MyProject.Forms.Form4.TextBox2.Text, Does.EndWith("Message delivery failed."))
    End Sub

    <Test>
    Public Sub TheMapConfirmationListsAndMarksTheMissingNodes()
        Receive(&HD5, 1, 7, 8, 9, &H32, 0, 0, 0, 0, 0, 0, 0)
        Ask(&HD7, &H99)
        ' The mesh map 0x32 holds SIDs 1, 4 and 5, and the confirmation's 0x20 marks only bit 5,
        ' so SID 5 is missing and SID 4 is not.
        Receive(&HD7, 1, &H20, 0, 0, 0, 0, 0, 0, 0)
        Assert.That(Main.Missing_Map, Iz.EqualTo(&H20UL))
        Assert.That(MyProject.Forms.Form4.TextBox2.Text, Does.EndWith("missing nodes reported:" & vbCrLf & "(5)"))
        Assert.That(Panel(5).Controls(9).Text, Iz.EqualTo("Missing"))
        Assert.That(Panel(4).Controls(9).Text, Iz.Not.EqualTo("Missing"))
    End Sub

    <Test>
    Public Sub ARemoteSidMapIsShownAndKeptForTheNode()
        MyProject.Forms.Node_Commands.index = 3
        Ask(&HE4, 3)
        ' 0x1A in byte 0 gives SIDs 1, 3 and 4, and 0x80 in byte 7 gives SID 63, four nodes in
        ' all; the map is kept in NodeMap for SID 3 because the dialog's index was set to 3.
        Receive(&HE4, 3, &H1A, 0, 0, 0, 0, 0, 0, &H80)
        Assert.That(Main.Remote_Map, Iz.EqualTo(&H800000000000001AUL))
        Assert.That(message_success, Iz.True)
        Assert.That(Main.NodeMap(3), Does.EndWith("Total Of 4 nodes" & vbCrLf & vbCrLf & "(1,3,4,63)"))
    End Sub

    <Test>
    Public Sub NodeEventsShowOnThePanelGoIntoTheHistoryAndAnAlarmKeepsItsText()
        ' Module1's private static eventhistoryfile is pointed at a temporary file by reflection,
        ' and it is reset once all the events have been received.
        Dim history As String = Path.GetTempFileName()
        Dim historyField = GetType(Form1).Assembly.GetType("Mesh_Monitor_Utility.Module1").GetField("eventhistoryfile", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        historyField.SetValue(Nothing, history)
        Main.Model(2) = "WST-630"
        Main.NodeLocation(2) = "Kitchen"
        Receive(&H50, 2)
        Receive(&H70, 2)
        ' The Test frame that follows the alarm leaves the panel on Alarm, while the history still
        ' records the Test.
        Assert.That(Panel(2).Controls(9).Text, Iz.EqualTo("Alarm"))
        Receive(&H51, 2)
        Assert.That(Panel(2).Controls(9).Text, Iz.EqualTo("Alarm Stop"))
        Receive(&H71, 2, &H0)
        Receive(&H71, 2, &H44)
        Assert.That(Panel(2).Controls(9).Text, Iz.EqualTo("Fault"))
        historyField.SetValue(Nothing, "")
        ' The text up to the first ", " on each line is cut off, so only SID, model, location and
        ' event are compared; the five frames give six lines.
        Dim events = File.ReadAllLines(history).Select(Function(line) line.Substring(line.IndexOf(", ") + 2)).ToArray()
        Assert.That(events, Iz.EqualTo({"2, WST-630, Kitchen, Alarm", "2, WST-630, Kitchen, Test", "2, WST-630, Kitchen, Alarm Stop", "2, WST-630, Kitchen, OffBase", "2, WST-630, Kitchen, OnBase", "2, WST-630, Kitchen, Fault"}))
    End Sub

    <Test>
    Public Sub FramesCanArriveSplitAndAStrayByteIsDropped()
        ' 0x33 is logged as an unknown byte and dropped, and the 0xD0 frame is still incomplete,
        ' so SID 7 has no slot yet; 50 and 1 then complete it with RSSI 50, logged as 0x32.
        Receive(&H33, &HD0, 7)
        Assert.That(SlotOf(7), Iz.EqualTo(-1))
        Receive(50, 1)
        Assert.That(Main.R_S_S_I(SlotOf(7)), Iz.EqualTo(50))
        Assert.That(MyProject.Forms.Form5.TextBox1.Text, Does.StartWith("RX>" & vbCrLf & "0xD0 0x07 0x32 0x01" & vbCrLf & "Unknown byte" & vbCrLf & "0x33"))
    End Sub

    <Test>
    Public Sub ASilentNodeTurnsMissingAndAnEventTextRunsOut()
        ' Map 0x06 holds SIDs 1 and 2, with SID 1 as the monitor.
        Receive(&HD5, 1, 7, 8, 9, &H6, 0, 0, 0, 0, 0, 0, 0)
        Receive(&HD0, 2, 60, 129)
        Receive(&H70, 2)
        ' Both timers are set to node_timeout, yet only SID 2 turns Missing on the tick, while the
        ' monitor's panel is left alone.
        DirectCast(GetPrivate(Main, "Node_Timer"), Integer())(SlotOf(2)) = node_timeout
        DirectCast(GetPrivate(Main, "Node_Timer"), Integer())(SlotOf(1)) = node_timeout
        ' A test countdown of 1 runs out on the same tick.
        DirectCast(GetPrivate(Main, "Test_Timeout_Counter"), Integer())(SlotOf(2)) = 1
        CallPrivate(Main, "Timer2_Tick", Nothing, EventArgs.Empty)
        Assert.That(Panel(2).Controls(9).Text, Iz.EqualTo("Missing"))
        Assert.That(Panel(1).Controls(9).Text, Iz.Not.EqualTo("Missing"))
        ' Fresh contact from SID 2 clears its Missing text.
        Receive(&HD0, 2, 60, 129)
        Assert.That(Panel(2).Controls(9).Text, Iz.EqualTo(""))
        Receive(&H51, 2)
        ' The Alarm Stop text likewise runs out when its countdown of 1 meets the tick.
        DirectCast(GetPrivate(Main, "AlarmStop_Timeout_Counter"), Integer())(SlotOf(2)) = 1
        CallPrivate(Main, "Timer2_Tick", Nothing, EventArgs.Empty)
        Assert.That(Panel(2).Controls(9).Text, Iz.EqualTo(""))
    End Sub

    <Test>
    Public Sub NetworksHeardInASearchAreCountedAndTheCountdownEndsIt()
        MyProject.Forms.NetworkSearchForm.Show()
        ' The flag is raised by hand here, and the countdown below must lower it again.
        External_Hacking = True
        Main.NetworkCounts = 0
        ' The first two frames share the magic 1, 2, 3 and count as one network heard twice, whose
        ' map is 0x06 or 0x08, giving 0x0E; the third frame adds a second, unregistered network.
        Receive(&H7A, 1, 2, 3, &H6, 0, 0, 0, 0, 0, 0, 0)
        Receive(&H7A, 1, 2, 3, &H8, 0, 0, 0, 0, 0, 0, 0)
        Receive(&H7A, 4, 5, 6, &H1, 0, 0, 0, 0, 0, 0, 0)
        Assert.That(Main.NetworkCounts, Iz.EqualTo(2))
        Assert.That(Main.Network(1).Counter, Iz.EqualTo(2))
        Assert.That(Main.Network(1).SIDMap, Iz.EqualTo(&HEUL))
        Assert.That(Main.Network(2).reg, Iz.EqualTo("Not Registered"))
        ' With the detect time at 2, one tick ends the search: the flag and Timer3 both go off,
        ' and the first network box is tagged "1".
        Network_Detect_Time = 2
        Main.Timer3.Enabled = True
        CallPrivate(Main, "Timer3_Tick", Nothing, EventArgs.Empty)
        Assert.That(External_Hacking, Iz.False)
        Assert.That(Main.Timer3.Enabled, Iz.False)
        Assert.That(Main.NetworkBox(1).Tag, Iz.EqualTo("1"))
        MyProject.Forms.NetworkSearchForm.Close()
    End Sub
End Class
