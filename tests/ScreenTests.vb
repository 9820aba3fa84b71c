''' <summary>The main window's wiring: node panels, the installer panel, the home page, the menus.</summary>
Public Class ScreenTests

    <Test>
    Public Sub CheckNodePlacesAPanelForANewNodeOnly()
        Main.clear_nodes()
        ' check_node's second argument comes back through the args array, as MethodInfo.Invoke
        ' writes ByRef values back: the asserts expect 0 for a SID already shown and 1 for a new
        ' one.
        Dim args() As Object = {12, 0}
        CallPrivate(Main, "check_node", args)
        ' Starting the second value at 5 shows that check_node overwrites it rather than leaving
        ' it as passed.
        args = {12, 5}
        CallPrivate(Main, "check_node", args)
        Assert.That(args(1), Iz.EqualTo(0))
        ' Two calls for SID 12 still count one node, so a repeat places no second panel.
        Assert.That(Number_Of_Nodes, Iz.EqualTo(1))
        Assert.That(Panel(12).Visible And Panel(12).Parent Is Main.NodeDisplayBox, Iz.True)
        Assert.That(Panel(12).Controls(2).Text, Iz.EqualTo("SID12"))
        ' Every part of the panel has TabIndex 0.
        Assert.That(Panel(12).Controls.Cast(Of Control).All(Function(part) part.TabIndex = 0), Iz.True)
        args = {30, 0}
        CallPrivate(Main, "check_node", args)
        Assert.That(args(1), Iz.EqualTo(1))
        ' The second node's panel sits one step on from the first: x 14 + 110 = 124, y 16 + 50 =
        ' 66.
        Assert.That(Panel(30).Location, Iz.EqualTo(New Point(14 + 110, 16 + 50)))
        Assert.That(Main.HealthButton.Enabled, Iz.True)
    End Sub

    <Test>
    Public Sub TheInstallerPanelKeepsEditsOnOkAndDropsThemOnCancel()
        ' The name is set before the panel opens, so the panel must fill SiteNameText from
        ' NetSite.
        Main.NetSite.Name = "Mill House"
        CallPrivate(Main, "InstallerButton_Click", Nothing, EventArgs.Empty)
        Assert.That(Main.InstallerDisplayBox.Visible, Iz.True)
        Assert.That(Main.SiteNameText.Text, Iz.EqualTo("Mill House"))
        Main.SiteOwnerText.Text = "J. Smith"
        ' Cancel must leave NetSite as it was, so the owner typed here must not reach
        ' NetSite.Owner.
        Main.InstallerCancelButton.PerformClick()
        Assert.That(Main.InstallerDisplayBox.Visible, Iz.False)
        Assert.That(Main.NetSite.Owner, Iz.Not.EqualTo("J. Smith"))
        ' Reopening fills the fields from NetSite again, which drops the cancelled text.
        CallPrivate(Main, "InstallerButton_Click", Nothing, EventArgs.Empty)
        Assert.That(Main.SiteOwnerText.Text, Iz.Not.EqualTo("J. Smith"))
        Main.SiteOwnerText.Text = "A. Jones"
        Main.InstallerOkButton.PerformClick()
        Assert.That(Main.NetSite.Owner, Iz.EqualTo("A. Jones"))
        Assert.That(Main.NetSite.Name, Iz.EqualTo("Mill House"))
    End Sub

    <Test>
    Public Sub AnInvalidSiteNameIsRefused()
        ' Clearing Messages first makes Messages.Last() the box shown by this test.
        CloseMessageBoxes()
        Main.NetSite.Name = ""
        Main.SiteNameText.Enabled = True
        Main.SiteNameText.Text = ""
        CallPrivate(Main, "InstallerButton_Click", Nothing, EventArgs.Empty)
        Assert.That(Messages.Last(), Does.Contain("Please enter a valid name."))
        Assert.That(Main.SiteNameText.Enabled, Iz.True)
        ' Cancel closes the panel so the following tests start with it hidden.
        Main.InstallerCancelButton.PerformClick()
    End Sub

    <Test>
    Public Sub TheHomePageAreasAndMenusOpenTheirScreens()
        Main.HomeToolStripMenuItem.PerformClick()
        Assert.That(Main.HomePageDisplayBox.Visible, Iz.True)
        Dim areas = Main.HomePageDisplayBox.Controls.OfType(Of PictureBox)().ToList()
        ' The home page has four clickable PictureBox areas, and the fourth is used below.
        Assert.That(areas.Count, Iz.EqualTo(4))
        CloseMessageBoxes()
        ' OnClick is protected, so reflection raises the fourth area's click; that hides the home
        ' page and shows a "Learn In Process." box.
        CallPrivate(areas(3), "OnClick", EventArgs.Empty)
        Assert.That(Main.HomePageDisplayBox.Visible, Iz.False)
        Assert.That(Messages.Last(), Does.StartWith("Learn In Process."))
        Main.MessagesToolStripMenuItem.PerformClick()
        Assert.That(MyProject.Forms.Form5.Visible, Iz.True)
        ' In the shown window, one more line in front of a long text takes under a tenth of the
        ' time that setting that text whole takes; the box shows the whole text and reads it back.
        Dim box As TextBox = MyProject.Forms.Form5.TextBox1
        ' Each repeat is 26 characters (5 for "RX>" and its line end, 21 for the frame line), so
        ' the text is 26,000 characters long.
        Dim frames As String = String.Concat(Enumerable.Repeat("RX>" & vbCrLf & "0xD0 0x05 0x32 0x81" & vbCrLf, 1000))
        box.Text = ""
        Dim whole = Diagnostics.Stopwatch.StartNew()
        box.Text = frames
        whole.Stop()
        Dim head = Diagnostics.Stopwatch.StartNew()
        box.Text = "TX>" & vbCrLf & ">M" & vbCrLf & box.Text
        head.Stop()
        Assert.That(box.Text, Iz.EqualTo("TX>" & vbCrLf & ">M" & vbCrLf & frames))
        ' Joining Lines with vbCrLf must give back Text, so no line is lost or split.
        Assert.That(String.Join(vbCrLf, box.Lines), Iz.EqualTo(box.Text))
        Assert.That(head.Elapsed.TotalMilliseconds, Iz.LessThan(whole.Elapsed.TotalMilliseconds / 10))
        MyProject.Forms.Form5.Close()
        ' Close must leave Form5 undisposed, as Sent and later tests read TextBox1 through the
        ' same default instance.
        Assert.That(MyProject.Forms.Form5.IsDisposed, Iz.False)
    End Sub
End Class
