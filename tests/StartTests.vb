''' <summary>The start, the progress dialog (Form4), the texts (ResourceHandler) and Serial Port > Setup (Form2).</summary>
Public Class StartTests

    <Test>
    Public Sub TheStartOpensForm1AsTheMainForm()
        ' MyApplication is internal to the program, so reflection creates it from the program's
        ' assembly.
        Dim app As Object = Activator.CreateInstance(GetType(Form1).Assembly.GetType("Mesh_Monitor_Utility.My.MyApplication"))
        CallPrivate(app, "OnCreateMainForm")
        ' The start must use the same Form1 default instance the tests drive.
        Assert.That(GetPrivate(app, "MainForm"), Iz.SameAs(Main))
    End Sub

    <Test>
    Public Sub TextsComeByKeyAndAMissingKeyComesBackAsItself()
        Dim texts As New ResourceHandler
        Assert.That(texts.GetTranslatedString("MeshID"), Iz.EqualTo("Mesh ID: "))
        ' A key with no text comes back unchanged instead of throwing.
        Assert.That(texts.GetTranslatedString("NoSuchKey"), Iz.EqualTo("NoSuchKey"))
    End Sub

    <Test>
    Public Sub TheProgressDialogEndsOnMessageEndAndEnablesTheFormsAgain()
        Current_Message = &HD9
        Current_SID = 5
        ' While the dialog is open, the main window is disabled and OK stays disabled until the
        ' message ends.
        display_message_box()
        Assert.That(Main.Enabled, Iz.False)
        Assert.That(MyProject.Forms.Form4.Button1.Enabled, Iz.False)
        ' A STATUS answer with the flag True ends the message, which enables OK and shows the
        ' report text.
        update_display_message_box(Message_Respone.STATUS, True)
        Assert.That(WaitFor(Function() MyProject.Forms.Form4.Button1.Enabled, 5), Iz.True)
        Assert.That(MyProject.Forms.Form4.TextBox2.Text, Does.Contain("Alarm status report received."))
        MyProject.Forms.Form4.Button1.PerformClick()
        ' OK enables the main window and the node window again.
        Assert.That(Main.Enabled, Iz.True)
        Assert.That(MyProject.Forms.Node_Commands.Enabled, Iz.True)
    End Sub

    <Test>
    Public Sub TheProgressDialogTimesOutWhenNoAnswerComes()
        Current_Message = &HDA
        display_message_box()
        ' A maximum of 5 makes the progress run out within the 5 s wait, since no answer comes to
        ' &HDA.
        MyProject.Forms.Form4.ProgressBar1.Maximum = 5
        Assert.That(WaitFor(Function() MyProject.Forms.Form4.Button1.Enabled, 5), Iz.True)
        ' A timeout enables OK without setting message_end.
        Assert.That(message_end, Iz.False)
        MyProject.Forms.Form4.Button1.PerformClick()
    End Sub
End Class
