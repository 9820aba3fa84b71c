''' <summary>The health check against the monitor stand-in.</summary>
Public Class HealthTests

    Private Function Led(ByVal sid As Integer, ByVal j As Integer) As Image
        Return DirectCast(GetPrivate(Main, "StatusLED"), PictureBox(,))(SlotOf(sid), j).BackgroundImage
    End Function

    <Test>
    Public Sub EachNodeGetsItsFiveLedsAndFaultyUnitsCanBeSounded()
        CloseMessageBoxes()
        LearnInNetwork()
        SetPrivate(Main, "MessageResponseWaitingTime", 1)
        Try
            SetPrivate(Main, "NetworkHealthCheckBusy", False)
            Main.HealthButton.PerformClick()
        Finally
            SetPrivate(Main, "MessageResponseWaitingTime", 20)
        End Try
        Assert.That(Main.HealthDisplayBox.Visible, Iz.True)
        Assert.That(Main.HealthCancelButton.Text, Iz.EqualTo("Finish"))
        ' SID 5, a WST-632 with a buzzer fault: orange; SID 9, fault status 8 and a fault events
        ' record: red unit, sensor and events; SID 26, critical faults: red radio and critical;
        ' SID 17 is sound; the absent SID 44 gets no answer and stays clear.
        Assert.That(Led(5, 0), Iz.SameAs(Main.OrangeLED_bmp))
        Assert.That({Led(9, 0), Led(9, 1), Led(9, 2), Led(9, 4)}, Iz.EqualTo({Main.RedLED_bmp, Main.RedLED_bmp, Main.GreenLED_bmp, Main.RedLED_bmp}))
        Assert.That({Led(26, 2), Led(26, 3)}, Iz.EqualTo({Main.RedLED_bmp, Main.RedLED_bmp}))
        Assert.That({Led(17, 0), Led(17, 1), Led(17, 2), Led(17, 3), Led(17, 4)}, Iz.EqualTo({Main.GreenLED_bmp, Main.GreenLED_bmp, Main.GreenLED_bmp, Main.GreenLED_bmp, Main.ClearLED_bmp}))
        Assert.That(Led(44, 2), Iz.SameAs(Main.ClearLED_bmp))
        Assert.That(Messages.Any(Function(text) text.StartsWith("WST-632 Fault")), Iz.True)
        Assert.That(Messages.Last(), Does.StartWith("Replacing Unit Process"))
        Assert.That(Main.HealthLocateButton.Visible, Iz.True)
        Main.HealthLocateButton.PerformClick()
        Assert.That(Sent(">L"), Iz.True)
        EndDialog()
        Main.HealthCancelButton.PerformClick()
        Assert.That(Main.HealthDisplayBox.Visible, Iz.False)
    End Sub
End Class
