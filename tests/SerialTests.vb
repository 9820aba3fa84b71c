''' <summary>Detect and Setup against the mesh monitor stand-in on the serial line.</summary>
Public Class SerialTests

    <Test>
    Public Sub DetectFindsTheMonitorAndTurnsTheCommandsOn()
        ' Connect repeats the detect once if the first attempt leaves Comms_Flag false.
        Connect(Sub() CallPrivate(Main, "serialport_detect"))
        Assert.That(Comms_Flag, Iz.True)
        Assert.That(SerialPort1.PortName, Iz.EqualTo("/dev/ttyUSB0"))
        Assert.That(Main.Timer1.Enabled And Main.CommandToolStripMenuItem.Enabled And Main.SearchButton.Enabled, Iz.True)
        Main.GetRMIDToolStripMenuItem.PerformClick()
        ' The GetRMID command counts as answered once a received frame starting 0xE7 appears in
        ' the messages window within 5 s.
        Assert.That(WaitFor(Function() MyProject.Forms.Form5.TextBox1.Text.Contains("RX>" & vbCrLf & "0xE7"), 5), Iz.True)
    End Sub

    <Test>
    Public Sub APortThatDoesNotAnswerIsRefused()
        ' A port with no monitor leaves Comms_Flag false and the poll timer off.
        Main.set_port("/dev/ttyS0")
        Assert.That(Comms_Flag, Iz.False)
        Assert.That(Main.Timer1.Enabled, Iz.False)
    End Sub

    <Test>
    Public Sub SetupConnectsToTheChosenPort()
        Main.SetupToolStripMenuItem.PerformClick()
        Dim setup As Form2 = MyProject.Forms.Form2
        Assert.That(setup.ComboBox1.Items, Has.Member("/dev/ttyUSB0"))
        setup.ComboBox1.SelectedItem = "/dev/ttyUSB0"
        ' The button's PerformClick is passed as the action, so Connect can press it a second
        ' time.
        Connect(AddressOf setup.Button1.PerformClick)
        Assert.That(setup.Label1.Text, Iz.EqualTo("Mesh Monitor connected on /dev/ttyUSB0"))
        Assert.That(Comms_Flag, Iz.True)
        setup.Close()
    End Sub
End Class
