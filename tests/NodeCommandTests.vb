''' <summary>The node dialog's commands against the monitor stand-in.</summary>
Public Class NodeCommandTests
    ''' <summary>
    ''' Holds the dialog opened last, so the teardown can close it with its OK button.
    ''' </summary>
    Private Dialog As Node_Commands

    <OneTimeSetUp>
    Public Sub Network()
        CloseMessageBoxes()
        LearnInNetwork()
    End Sub

    ' A click on the node's panel opens its dialog, as the user opens it.
    Private Sub Open(ByVal sid As Integer)
        CloseMessageBoxes()
        ' The node's panel is passed as the sender, and the dialog's index then matches the SID,
        ' as the first test checks; WaitFor lets the dialog become visible before it is used.
        Main.ClickHandler(Panel(sid), EventArgs.Empty)
        Dialog = MyProject.Forms.Node_Commands
        WaitFor(Function() Dialog.Visible, 5)
    End Sub

    <TearDown>
    Public Sub CloseDialogs()
        ' Any open message dialog is ended first, then the node dialog if it is still shown.
        EndDialog()
        If Dialog IsNot Nothing AndAlso Dialog.Visible Then
            Dialog.NodeCommandsOkButton.PerformClick()
        End If
    End Sub

    <Test>
    Public Sub ANodeClickOpensItsDialogThatKeepsLocationAndShowsTheNode()
        Open(9)
        Assert.That(Dialog.index, Iz.EqualTo(9))
        Assert.That(Dialog.SIDTextBox.Text.Trim(), Iz.EqualTo("9"))
        Dialog.LocationTextBox.Text = "Landing"
        Dialog.CommentsTextBox.Text = "ceiling"
        ' Edits in the two text boxes reach NodeLocation and NodeComments at once, without the
        ' dialog being closed.
        Assert.That(Main.NodeLocation(9) & "/" & Main.NodeComments(9), Iz.EqualTo("Landing/ceiling"))
        Dialog.IDButton.PerformClick()
        ' SID 9 appears as 0x09 in the ID request, and the reply's device ID 3351057 and model
        ' WST-630 then show in the ID box.
        Assert.That(Sent("0xD3 0x06 0x09 0x01"), Iz.True)
        Assert.That(DialogEnds(), Iz.True)
        Assert.That(WaitFor(Function() Dialog.IDTextBox.Text.Contains("3351057"), 3), Iz.True)
        Assert.That(Dialog.IDTextBox.Text, Does.Contain("WST-630"))
    End Sub

    <Test>
    Public Sub StatusAndInfoUpdateFillTheStatusBox()
        Open(17)
        Dialog.StatusButton.PerformClick()
        Assert.That(Sent(">S 11"), Iz.True)
        Assert.That(DialogEnds(), Iz.True)
        Assert.That(DialogText(), Does.EndWith("Alarm status report received."))
        Assert.That(Main.FW_REV(17), Iz.EqualTo(&HCF))
        EndDialog()
        ' FS is set to -1 so the wait below proves that a fresh reply to ">D 11" (SID 17 in hex)
        ' has rewritten it.
        Main.FS(17) = -1
        Dialog.Button2.PerformClick()
        Assert.That(Sent(">D 11"), Iz.True)
        Assert.That(WaitFor(Function() Main.FS(17) <> -1 And Main.Device_ID(17, 0) = &H4E, 5), Iz.True)
        Assert.That(WaitFor(Function() Dialog.StatusTextBox.Text.Contains("0xCF"), 3), Iz.True)
    End Sub

    <Test>
    Public Sub FaultEventsAndBatteryComeBackForASmokeAlarm()
        Open(9)
        ' The ID is fetched first because the fault, events and buzzer commands are refused
        ' without a device ID, as the refusal test shows.
        Dialog.IDButton.PerformClick()
        DialogEnds()
        EndDialog()
        Dialog.FaultButton.PerformClick()
        ' The matched text is the log entry of the fault request, not raw bytes; the reply leaves
        ' fault status 8 for SID 9.
        Assert.That(Sent("0x72, Target Device ID, Target Model, 0x00"), Iz.True)
        Assert.That(DialogEnds(), Iz.True)
        Assert.That(Main.FS(9), Iz.EqualTo(8))
        EndDialog()
        Dialog.EventsButton.PerformClick()
        Assert.That(DialogEnds(), Iz.True)
        Assert.That(DialogText(), Does.EndWith("Fault events record found."))
        Assert.That(WaitFor(Function() Dialog.EventsTextBox.Text.Contains("Fault events records exist."), 3), Iz.True)
        EndDialog()
        Dialog.BatteryButton.PerformClick()
        Assert.That(DialogEnds(), Iz.True)
        ' The battery reply for SID 9 gives 2870, which the box shows in millivolts.
        Assert.That(Main.BV(9), Iz.EqualTo(2870))
        Assert.That(WaitFor(Function() Dialog.BatteryTextBox.Text.Contains("2870mv"), 3), Iz.True)
    End Sub

    <Test>
    Public Sub TheBuzzerCheckAsksAWst632AndRequestMapShowsItsSidMap()
        Open(5)
        Dialog.IDButton.PerformClick()
        DialogEnds()
        EndDialog()
        ' The buzzer check goes ahead only once the ID reply has set the model to WST-632; the
        ' refusal test shows that other models are turned away.
        Assert.That(Main.Model(5), Iz.EqualTo("WST-632"))
        Dialog.BuzzerCheckButton.PerformClick()
        Assert.That(DialogEnds(), Iz.True)
        Assert.That(DialogText(), Does.EndWith("Buzzer fault found."))
        EndDialog()
        Dialog.RequestMapButton.PerformClick()
        Assert.That(DialogEnds(), Iz.True)
        ' The map kept for SID 5 counts all eight nodes of the learned network.
        Assert.That(Main.NodeMap(5), Does.Contain("Total Of 8 nodes"))
    End Sub

    <Test>
    Public Sub CommandsAreRefusedWithoutADeviceIdOrForAModelWithoutTheFeature()
        ' Zeroing all three bytes of SID 26's device ID leaves the dialog with no ID, so both
        ' commands below are refused.
        Main.Device_ID(26, 0) = 0
        Main.Device_ID(26, 1) = 0
        Main.Device_ID(26, 2) = 0
        Open(26)
        Dialog.FaultButton.PerformClick()
        Assert.That(Messages.Last(), Does.Contain("No device ID is available"))
        Dialog.BuzzerCheckButton.PerformClick()
        Assert.That(Messages.Last(), Does.Contain("No device ID is available"))
        ' After the ID request the model is known as W2-CO-10X, so the refusals now name the
        ' missing feature instead of the missing ID.
        Dialog.IDButton.PerformClick()
        DialogEnds()
        EndDialog()
        Dialog.EventsButton.PerformClick()
        Assert.That(Messages.Last(), Does.Contain("not available for W2-CO-10X"))
        Dialog.BuzzerCheckButton.PerformClick()
        Assert.That(Messages.Last(), Does.Contain("not available for this model"))
    End Sub

    <Test>
    Public Sub TestMarksThePanelAndSimulatedEventsComeBackFromTheNode()
        Open(38)
        Dialog.IDButton.PerformClick()
        DialogEnds()
        EndDialog()
        Dialog.TestButton.PerformClick()
        ' SID 38 is 0x26 in hex; the check also accepts the log's "Testing node38" text.
        Assert.That(Sent(">T 26") Or MyProject.Forms.Form5.TextBox1.Text.Contains("Testing node38"), Iz.True)
        Assert.That(WaitFor(Function() Panel(38).Controls(9).Text = "Test", 5), Iz.True)
        EndDialog()
        Dialog.Button10.PerformClick()
        Assert.That(Sent("0x50, originator SID38"), Iz.True)
        Assert.That(WaitFor(Function() Panel(38).Controls(9).Text = "Alarm", 5), Iz.True)
        Dialog.Button11.PerformClick()
        Assert.That(WaitFor(Function() Panel(38).Controls(9).Text = "Alarm Stop", 5), Iz.True)
        Dialog.Button12.PerformClick()
        Dim faults As Form6 = MyProject.Forms.Form6
        ' Flag boxes 2 and 6 give 0x04 plus 0x40, the 0x44 stored for SID 38, and the panel then
        ' reads Fault.
        faults.FlagBoxes(2).Checked = True
        faults.FlagBoxes(6).Checked = True
        faults.SendButton.PerformClick()
        Assert.That(WaitFor(Function() Main.FAULTS_0x71(38) = &H44, 5), Iz.True)
        Assert.That(WaitFor(Function() Panel(38).Controls(9).Text = "Fault", 5), Iz.True)
        faults.Close()
    End Sub
End Class
