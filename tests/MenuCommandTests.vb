''' <summary>The Command and Network Organise menus against the monitor stand-in.</summary>
Public Class MenuCommandTests

    ''' <summary>
    ''' LearnInNetwork runs once for the whole fixture, so the tests share one learned network;
    ''' tests that clear or change the node view call it again themselves.
    ''' </summary>
    <OneTimeSetUp>
    Public Sub Network()
        CloseMessageBoxes()
        LearnInNetwork()
        ' The waiting time is cut to 1 for this fixture and set back to 20 in the one-time
        ' teardown, so other fixtures see 20 again.
        SetPrivate(Main, "MessageResponseWaitingTime", 1)
    End Sub

    <OneTimeTearDown>
    Public Sub WaitAsLong()
        SetPrivate(Main, "MessageResponseWaitingTime", 20)
    End Sub

    <SetUp>
    Public Sub Answers()
        CloseMessageBoxes()
        ' Message boxes are answered No unless a test sets Answer itself, as the firmware and
        ' reorganise tests do to confirm their prompts.
        Answer = DialogResult.No
    End Sub

    <TearDown>
    Public Sub CloseDialog()
        EndDialog()
    End Sub

    ''' <summary>
    ''' True once the Form5 log shows an "RX&gt;" line directly followed by the given frame, within
    ''' WaitFor's limit of 5.
    ''' </summary>
    Private Function Received(ByVal frame As String) As Boolean
        Return WaitFor(Function() MyProject.Forms.Form5.TextBox1.Text.Contains("RX>" & vbCrLf & frame), 5)
    End Function

    <Test>
    Public Sub ReportMeshDetailsFillsTheNodeViewAgain()
        LearnInNetwork()
        ' clear_nodes empties the view first, so the eight nodes counted below can only come from
        ' the reply to ">M".
        Main.clear_nodes()
        Main.DDoDiagnosticsToolStripMenuItem.PerformClick()
        Assert.That(Sent(">M"), Iz.True)
        Assert.That(WaitFor(Function() Number_Of_Nodes = 8, 5), Iz.True)
        Assert.That(Main.Node.Take(8), Iz.EquivalentTo({2, 5, 9, 17, 26, 38, 44, 51}))
        Assert.That(Panel(2).Controls(1).Text, Iz.EqualTo("Monitor"))
    End Sub

    <Test>
    Public Sub TheSimpleCommandsSendTheirFramesAndTheStatisticsComeBack()
        Main.DDoDiagnosticsToolStripMenuItem1.PerformClick()
        Assert.That(Sent(">L"), Iz.True)
        Assert.That(DialogText(), Does.Contain("Faulty alarms are being located."))
        EndDialog()
        Main.DDoDiagnosticsToolStripMenuItem6.PerformClick()
        Main.ToolStripMenuItem1.PerformClick()
        ' The two items send ">R" and ">v", and both frames are checked in one assertion.
        Assert.That(Sent(">R") And Sent(">v"), Iz.True)
        ' The 3 typed here comes back as the second byte of the monitor's answer 0xE9 0x03.
        Main.ToolStripComboBox1.Text = "3"
        Main.E8ToolStripMenuItem.PerformClick()
        Assert.That(Received("0xE9 0x03"), Iz.True)
        Main.E2ToolStripMenuItem.PerformClick()
        Assert.That(Received("0xE3"), Iz.True)
        ' Each click swaps the item's caption between Enable and Disable, and the four leading
        ' spaces are kept.
        Main.DisableDataSaveToolStripMenuItem.PerformClick()
        Assert.That(Main.DisableDataSaveToolStripMenuItem.Text, Iz.EqualTo("    Enable Data Save"))
        Main.DisableDataSaveToolStripMenuItem.PerformClick()
        Assert.That(Main.DisableDataSaveToolStripMenuItem.Text, Iz.EqualTo("    Disable Data Save"))
    End Sub

    <Test>
    Public Sub RemoteAndLocalSidMapsAreRequested()
        Main.CommandToolStripMenuItem.PerformClick()
        Assert.That(Main.ToolStripComboBox2.Items, Has.Member(26))
        Main.ToolStripComboBox2.Text = "26"
        Main.DDoDiagnosticsToolStripMenuItem4.PerformClick()
        ' SID 26 goes out in hex as 1A.
        Assert.That(Sent(">N 1A"), Iz.True)
        Assert.That(DialogEnds(), Iz.True)
        Assert.That(message_success, Iz.True)
        EndDialog()
        ' Remote_Map is zeroed so the wait below can only pass once the local map reply has filled
        ' it to equal Mesh_Map.
        Main.Remote_Map = 0
        Main.RequestLocalSIDMapToolStripMenuItem.PerformClick()
        Assert.That(Sent("0xD3 0x03"), Iz.True)
        Assert.That(WaitFor(Function() Main.Remote_Map = Main.Mesh_Map, 5), Iz.True)
    End Sub

    <Test>
    Public Sub TheRemoteStatusItemAndTheChirpMonitor()
        Main.ToolStripComboBox4.Text = "26"
        Main.DDoDiagnosticsToolStripMenuItem8.PerformClick()
        Assert.That(Sent(">S 1A"), Iz.True)
        Assert.That(DialogEnds(), Iz.True)
        ' The status reply for SID 26 reports two critical faults, and the health check shows this
        ' same node with a red critical LED.
        Assert.That(Main.CRITICAL_FAULTS(26), Iz.EqualTo(2))
        EndDialog()
        Main.ChirpMonitorToolStripMenuItem.PerformClick()
        Assert.That(WaitFor(Function() Main.Label1.Text.EndsWith(" chirps interference"), 5), Iz.True)
        ' A second click turns the chirp monitor off and hides its label.
        Main.ChirpMonitorToolStripMenuItem.PerformClick()
        Assert.That(Main.Label1.Visible, Iz.False)
    End Sub

    <Test>
    Public Sub TheFirmwareCheckPassesUpTo0xEFButNot0xCF()
        LearnInNetwork()
        ' Yes confirms the firmware check's prompts, which lead to the replacement message checked
        ' below.
        Answer = DialogResult.Yes
        Main.DDoDiagnosticsToolStripMenuItem7.PerformClick()
        Dim grid As DataGridView = MyProject.Forms.NetworkRMStatus.DataGridRMFirmware
        Dim results As New Dictionary(Of Integer, String)
        ' Rows without a SID in column 0 are skipped, and column 3 holds each SID's verdict; SID
        ' 17, with firmware 0xCF, must be replaced, while SID 44 is absent and gets no verdict.
        For row As Integer = 0 To Number_Of_Nodes - 1
            If grid.Item(0, row).Value IsNot Nothing Then
                results(CInt(grid.Item(0, row).Value)) = CStr(grid.Item(3, row).Value)
            End If
        Next
        Assert.That(results(17), Iz.EqualTo("Replace unit"))
        Assert.That(results(5), Iz.EqualTo("OK"))
        Assert.That(results(44), Iz.Null)
        Assert.That(Messages.Last(), Does.StartWith("Replacing Unit Process"))
        MyProject.Forms.NetworkRMStatus.Close()
    End Sub

    <Test>
    Public Sub ZWaveItemsReachTheNodeWithTheZWaveAddress()
        Main.TestNodeZWaveToolStripMenuItem.PerformClick()
        ' SID 9 is the node these Z-Wave items reach, and control 9 of its panel carries the event
        ' text.
        Assert.That(WaitFor(Function() Panel(9).Controls(9).Text = "Test", 5), Iz.True)
        Main.AlarmZWaveToolStripMenuItem.PerformClick()
        Assert.That(WaitFor(Function() Panel(9).Controls(9).Text = "Alarm", 5), Iz.True)
        Main.AlarmStopZWaveToolStripMenuItem.PerformClick()
        Assert.That(WaitFor(Function() Panel(9).Controls(9).Text = "Alarm Stop", 5), Iz.True)
        Main.FaultZWaveToolStripMenuItem.PerformClick()
        Dim zwave As Form8 = MyProject.Forms.Form8
        ' Flag box 6 gives bit 6, so the fault byte stored for SID 9 is 0x40.
        zwave.FlagBoxes(6).Checked = True
        zwave.SendButton.PerformClick()
        Assert.That(WaitFor(Function() Main.FAULTS_0x71(9) = &H40, 5), Iz.True)
        zwave.Close()
    End Sub

    <Test>
    Public Sub ResetMonitorAsksForTheMeshDetailsAfterIt()
        Main.ResetMonitorToolStripMenuItem.PerformClick()
        Assert.That(Sent("0xD3 0x12 0x65") And Sent(">M"), Iz.True)
    End Sub

    <Test>
    Public Sub MissingNodesAreFoundThenRemovedByReorganising()
        ' The item is enabled by hand so that its click handler runs; with Missing_Map at 0 it
        ' reports that no nodes are missing.
        Main.ReorganiseNetworkToolStripMenuItem.Enabled = True
        Main.Missing_Map = 0
        Main.ReorganiseNetworkToolStripMenuItem.PerformClick()
        Assert.That(Messages.Last(), Does.Contain("There are no missing nodes"))

        ' The request's map bytes hold SIDs 5, 9, 17, 26, 38, 44 and 51: 0x20 is bit 5 of byte 0,
        ' 0x10 in byte 5 is SID 44, and 0x08 in byte 6 is SID 51.
        Main.CheckMissingNodesToolStripMenuItem.PerformClick()
        ' The map goes out without the monitor's own SID 2.
        Assert.That(Sent("0xD3 0x04 0x20 0x02 0x02 0x04 0x40 0x10 0x08 0x00"), Iz.True)
        Assert.That(DialogEnds(), Iz.True)
        ' Only SID 44 is reported missing, and its panel is marked as such.
        Assert.That(DialogText(), Does.EndWith("(44)"))
        Assert.That(Panel(44).Controls(9).Text, Iz.EqualTo("Missing"))
        EndDialog()

        Answer = DialogResult.Yes
        Main.ReorganiseNetworkToolStripMenuItem.PerformClick()
        Assert.That(Messages.Last(), Does.Contain("(44)"))
        ' After confirming, the same map goes out with byte 5 at 0x00, which drops SID 44, and its
        ' bit is then cleared from Mesh_Map.
        Assert.That(Sent("0xD3 0x04 0x20 0x02 0x02 0x04 0x40 0x00 0x08 0x00"), Iz.True)
        Assert.That(DialogEnds(), Iz.True)
        Assert.That(DialogText(), Does.EndWith("Confirmation: no missing nodes."))
        Assert.That((Main.Mesh_Map >> 44) And 1UL, Iz.EqualTo(0UL))
    End Sub
End Class
