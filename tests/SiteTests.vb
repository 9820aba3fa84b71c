Imports System.IO

''' <summary>The site's files: Save and Open, the registry, the history window.</summary>
Public Class SiteTests
    ' The program's own Windows paths: under Mono each is one file in the working directory.
    <SetUp>
    Public Sub EmptySite()
        ' Each test starts from the program's own paths, whatever earlier tests set.
        network_directory = "c:\WiSfe2 Networks"
        network_registry_file = network_directory & "\\Network_Registry.lst"
        networkhistory_directory = "c:\WiSfe2 Networks\History"
        networkbackup_directory = "c:\WiSfe2 Networks\Backups"
        lastnetworkhistoryfile = "c:\WiSfe2 Networks\History\lastnetworkhistory.pdf"
        ' Under Mono every such path is a single file named "c:…" in the working directory, so
        ' this deletes every file an earlier test wrote.
        For Each name As String In Directory.GetFiles(".", "c:*")
            File.Delete(name)
        Next
        CloseMessageBoxes()
    End Sub

    <Test>
    Public Sub SaveWritesTheSiteAndOpenBringsItBack()
        If Not Comms_Flag Then
            Connect(Sub() CallPrivate(Main, "serialport_detect"))
        End If
        Main.clear_nodes()
        ' SID 62 sets a map bit above 2^53, kept beside the low bits only as a whole 64-bit number.
        Receive(&HD5, 2, 42, 23, 195, &H24, 0, 0, 0, 0, 0, 0, &H40)
        Receive(&HDA, 5, &H2C, &H1B, &HA, 129, &HED, &H8)
        Main.NodeLocation(5) = "Hall"
        Main.NodeComments(5) = "by the door"
        CallPrivate(Main, "InstallerButton_Click", Nothing, EventArgs.Empty)
        Main.SiteNameText.Text = "Mill House"
        Main.InstallerNameText.Text = "Ann Fitter"
        Main.InstallerOkButton.PerformClick()

        ' Save is expected to write the registry line, two backup XML files and the history .txt
        ' and .hst files, and to show both print buttons.
        CallPrivate(Main, "SaveToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        Assert.That(File.ReadAllLines(network_registry_file).Any(Function(line) line.StartsWith("042*023*195*Mill House@@")), Iz.True)
        Assert.That(check_registered_networks("042*023*195*"), Iz.EqualTo("Mill House"))
        ' A prefix with no registry line comes back as "Not Registered".
        Assert.That(check_registered_networks("042*023*196*"), Iz.EqualTo("Not Registered"))
        ' The pattern holds the whole path as a file name, as the paths are stored under Mono.
        Assert.That(Directory.GetFiles(".", "c:\WiSfe2 Networks\Backups\\Mill House*.xml").Length, Iz.EqualTo(2))
        Assert.That(File.ReadAllText(networkhistory_directory & "\\Mill House.txt"), Does.StartWith("Ralviren"))
        Assert.That(File.Exists(networkhistory_directory & "\\Mill House.hst"), Iz.True)
        Assert.That(Main.PrintHistoryButton.Visible And Main.PrintEventsButton.Visible, Iz.True)

        ' Everything the file holds is cleared first, so each assert after the open shows a value
        ' read back from the file.
        Main.clear_nodes()
        Main.NetSite.Name = ""
        Main.Installer.Name = ""
        Main.NodeLocation(5) = ""
        ' The full path, as File > Open's dialog hands it back.
        Main.OpenNetworkFile(Path.GetFullPath(network_directory & "\\Mill House.spr"))
        Assert.That(Main.NetSite.Name, Iz.EqualTo("Mill House"))
        Assert.That(Main.Installer.Name, Iz.EqualTo("Ann Fitter"))
        Assert.That(Main.Mesh_Map, Iz.EqualTo(&H4000000000000024UL))
        Assert.That({Main.Device_ID(5, 0), Main.Device_ID(5, 2), Main.Mod_ID(5, 0)}, Iz.EqualTo({&H2C, &HA, &HED}))
        Assert.That(Main.Model(5) & "/" & Main.NodeLocation(5) & "/" & Main.NodeComments(5), Iz.EqualTo("WST-632/Hall/by the door"))
        Assert.That(Panel(5).Visible, Iz.True)
        ' A chirp puts the saved model on the panel, not the priority model (129, WST-630).
        Receive(&HD0, 5, 40, 129)
        Assert.That(Panel(5).Controls(1).Text, Iz.EqualTo("WST-632"))
        Assert.That(Panel(5).BackgroundImage, Iz.Not.Null)
        ' After an open, the node window's Remove button stays disabled.
        Assert.That(MyProject.Forms.Node_Commands.RemoveButton.Enabled, Iz.False)
        ' The same file object saves again after it has loaded.
        Dim site As New W2MM.DeviceStatusXML(Path.GetFullPath(network_directory & "\\Mill House.spr"))
        site.Deserialise()
        Assert.DoesNotThrow(AddressOf site.Serialise)
    End Sub

    <Test>
    Public Sub AMergeWhoseCopyFileIsLockedGivesUpAndEnablesPrintHistory()
        ' Disabled first, so the assert shows that pdfmerge enables it even when it gives up.
        Main.PrintHistoryButton.Enabled = False
        ' FileShare.None keeps the copy file locked for the whole pdfmerge call.
        Using locked As New FileStream(networkhistory_directory & "\\networkhistorycopy.pdf", FileMode.Create, FileAccess.ReadWrite, FileShare.None)
            Call New W2MM.PrintHandler().pdfmerge()
        End Using
        Assert.That(Main.PrintHistoryButton.Enabled, Iz.True)
    End Sub

    <Test>
    Public Sub AnInvalidSiteNameSavesNothing()
        Main.SiteNameText.Text = ""
        CallPrivate(Main, "SaveToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        Assert.That(Messages.Last(), Does.Contain("Please enter a valid name."))
        ' SetUp deleted the registry, so its absence means Save wrote nothing.
        Assert.That(File.Exists(network_registry_file), Iz.False)
    End Sub

    <Test>
    Public Sub TheHistoryWindowListsTheEventsNewestFirstInTheirColours()
        Dim history As String = networkhistory_directory & "\\Site.hst"
        ' A header line, a blank line and three events, oldest first; fields are separated by ",
        ' ".
        File.WriteAllLines(history, {"Start Log at-- 01/12/2026", "", "01/12/2026 10:00:00, 5, WST-630, Hall, Alarm", "01/12/2026 10:01:00, 5, WST-630, Hall, Test", "01/12/2026 10:02:00, 9, WHT-630, Loft, OffBase"})
        ' eventhistoryfile is a private static field of Module1, so reflection points it at this
        ' file.
        GetType(Form1).Assembly.GetType("Mesh_Monitor_Utility.Module1").GetField("eventhistoryfile", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, history)
        Main.PrintEventsButton.Visible = True
        CallPrivate(Main, "PrintEventsButton_Click", Nothing, EventArgs.Empty)
        Dim grid As DataGridView = MyProject.Forms.NetworkHistoryForm.DataGridHistory
        Assert.That(Enumerable.Range(0, 3).Select(Function(row) grid.Item(4, row).Value), Iz.EqualTo({"OffBase", "Test", "Alarm"}))
        Assert.That(Enumerable.Range(0, 3).Select(Function(row) grid.Item(4, row).Style.ForeColor), Iz.EqualTo({Color.Orange, Color.Green, Color.Red}))
        ' Trim drops the space that follows each comma in the file.
        Assert.That(grid.Item(3, 0).Value.ToString().Trim(), Iz.EqualTo("Loft"))
        MyProject.Forms.NetworkHistoryForm.Close()
    End Sub
End Class
