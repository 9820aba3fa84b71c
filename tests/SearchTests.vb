''' <summary>The network search and its joins against the monitor stand-in.</summary>
Public Class SearchTests
    ''' <summary>
    ''' Set in SetUp and closed in TearDown, once for each test.
    ''' </summary>
    Private Search As NetworkSearchForm

    <SetUp>
    Public Sub SearchBothNetworks()
        CloseMessageBoxes()
        LearnInNetwork()
        network_directory = "c:\WiSfe2 Networks"
        network_registry_file = network_directory & "\\Network_Registry.lst"
        networkbackup_directory = "c:\WiSfe2 Networks\Backups"
        Main.NetSite.Name = "Mill House"
        ' Registers the prefix 042*023*195* under Mill House, with the registration time after
        ' "@@", so that network shows by name rather than "Not Registered".
        register_network("042*023*195*Mill House@@" & Date.Now)
        ' A saved backup file for Mill House, which ARegisteredNetworkOpensItsSavedFile joins and
        ' opens.
        Call New W2MM.DeviceStatusXML(networkbackup_directory & "\\Mill House.xml").Serialise()
        Main.SearchButton.PerformClick()
        Search = MyProject.Forms.NetworkSearchForm
        Search.NetworkDetectButton.PerformClick()
        ' Waits up to 10 s for both networks to be found and each to be heard more than once.
        WaitFor(Function() Main.NetworkCounts = 2 AndAlso Main.Network(1).Counter > 1 AndAlso Main.Network(2).Counter > 1, 10)
        Search.NetworkDetectButton.PerformClick()
    End Sub

    <TearDown>
    Public Sub CloseSearch()
        Search.Close()
        ' The monitor goes on reporting the networks it hears for some seconds.
        Pause(8)
    End Sub

    Private Function Row(ByVal name As String) As Integer
        ' Finds which of rows 1 and 2 shows the name; First throws if neither does.
        Return Enumerable.Range(1, 2).First(Function(k) Main.NetworkTextBox1(k).Text = name)
    End Function

    <Test>
    Public Sub AnUnregisteredNetworkIsJoinedOverTheLineAndItsSidMapRead()
        ' The registered prefix 042 shows as mesh ID 42.
        Assert.That(Main.NetworkTextBox2(Row("Mill House")).Text, Iz.EqualTo("42"))
        Dim foreign As Integer = Row("Not Registered")
        ' 107 is &H6B, the fourth byte of NewNetworkData below and the MeshMagic0 that joining
        ' must set.
        Assert.That(Main.NetworkTextBox2(foreign).Text, Iz.EqualTo("107"))
        Main.NetworkBox(foreign).PerformClick()
        Assert.That(Main.NewNetworkData.Take(14).Select(Function(b) CInt(b)), Iz.EqualTo({&H3E, &H78, 3, &H6B, &H91, &HE, &H8, &H10, &H10, 0, 0, 0, 0, 0}))
        Search.NetworkJoinButton.PerformClick()
        Assert.That(Sent(">N 03"), Iz.True)
        Assert.That(message_success, Iz.True)
        Assert.That(Sent(">M"), Iz.True)
        Assert.That(WaitFor(Function() Main.ThisNetwork.MeshMagic0 = &H6B, 5), Iz.True)
    End Sub

    <Test>
    Public Sub ARegisteredNetworkOpensItsSavedFile()
        Main.NetSite.Name = ""
        Main.NetworkBox(Row("Mill House")).PerformClick()
        Search.NetworkJoinButton.PerformClick()
        Assert.That(Main.NetSite.Name, Iz.EqualTo("Mill House"))
        Assert.That(LearnIn_Flag, Iz.False)
        Assert.That(Main.PrintEventsButton.Visible, Iz.True)
    End Sub
End Class
