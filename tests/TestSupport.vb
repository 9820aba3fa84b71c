Imports System.Reflection
Imports System.Threading

<Assembly: Apartment(ApartmentState.STA)>

''' <summary>
''' What the tests share: the program's own forms (its default instances), a closer for the
''' message boxes the program shows, a wait that keeps the message loop running, and access to
''' the forms' private members.
''' </summary>
<SetUpFixture>
Public Class ProgramStart
    ' The program's main window is shown once, as the start shows it; its startup message box
    ' is answered by the closer.
    <OneTimeSetUp>
    Public Sub ShowMainWindow()
        CloseMessageBoxes()
        Main.Show()
        WaitFor(Function() Messages.Count > 0, 10)
    End Sub
End Class

Public Module TestSupport
    Public Messages As New List(Of String)
    Public Answer As DialogResult = DialogResult.No
    Private WithEvents Closer As New System.Windows.Forms.Timer With {.Interval = 50}

    Public ReadOnly Property Main As Form1
        Get
            Return MyProject.Forms.Form1
        End Get
    End Property

    ' Closes each message box as soon as it is open, answering it with Answer, and keeps its text.
    Private Sub Closer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Closer.Tick
        For Each box As Form In Application.OpenForms.Cast(Of Form).ToList()
            If box.GetType().Name = "MessageBoxForm" AndAlso box.Visible Then
                Messages.Add(box.Text & ": " & CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                box.DialogResult = Answer
            End If
        Next
    End Sub

    Public Sub CloseMessageBoxes()
        Messages.Clear()
        Closer.Start()
    End Sub

    ' Runs the message loop until the condition holds or the time is up.
    Public Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Double = 10) As Boolean
        Dim till As Date = Date.Now.AddSeconds(seconds)
        Do Until condition() OrElse Date.Now > till
            Application.DoEvents()
            Thread.Sleep(10)
        Loop
        Return condition()
    End Function

    Public Sub Pause(ByVal seconds As Double)
        WaitFor(Function() False, seconds)
    End Sub

    Public Function Member(ByVal target As Object, ByVal name As String) As MemberInfo
        Dim type As Type = If(TypeOf target Is Type, DirectCast(target, Type), target.GetType())
        Return type.GetMember(name, BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.FlattenHierarchy)(0)
    End Function

    ' Ends an open progress dialog with its OK button, as the user does.
    Public Sub EndDialog()
        If MyProject.Forms.Form4.Visible Then
            message_end = True
            WaitFor(Function() MyProject.Forms.Form4.Button1.Enabled, 5)
            MyProject.Forms.Form4.Button1.PerformClick()
        End If
    End Sub

    ' Connects as the user does, and once more if that fails: a chirp round already on its way when
    ' the program empties the line lengthens the monitor's 7-byte answer, and the program takes that
    ' for no monitor, as it would on a real line.
    Public Sub Connect(ByVal attempt As Action)
        attempt()
        If Not Comms_Flag Then attempt()
    End Sub

    ' The monitor stand-in on the line, detected, with its network learnt in and its nodes heard.
    Public Sub LearnInNetwork()
        If Not Comms_Flag Then
            Connect(Sub() CallPrivate(Main, "serialport_detect"))
        End If
        Main.clear_nodes()
        Main.LearnInButton.PerformClick()
        WaitFor(Function() Number_Of_Nodes >= 8 AndAlso Panel(5).Controls(1).Text <> "" AndAlso Panel(51).Controls(1).Text <> "", 15)
    End Sub

    ' True once the messages window shows this line as sent.
    Public Function Sent(ByVal text As String) As Boolean
        Return MyProject.Forms.Form5.TextBox1.Text.Contains("TX>" & vbCrLf & text & vbCrLf)
    End Function

    Public Function DialogText() As String
        Return MyProject.Forms.Form4.TextBox2.Text
    End Function

    ' Waits for the progress dialog to end (message_end), as the user waits for OK.
    Public Function DialogEnds() As Boolean
        Return WaitFor(Function() message_end, 10)
    End Function

    ' Hands the bytes to the program's own reader, as the serial poll does.
    Public Sub Receive(ParamArray bytes() As Integer)
        Main.serial_receive(bytes.Select(Function(b) CByte(b)).ToArray())
    End Sub

    Public Function SlotOf(ByVal sid As Integer) As Integer
        Return Array.IndexOf(Main.Node, sid)
    End Function

    Public Function Panel(ByVal sid As Integer) As Form1.MyPictureBox
        Return DirectCast(GetPrivate(Main, "PctArray"), Form1.MyPictureBox())(SlotOf(sid))
    End Function

    Public Function CallPrivate(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return DirectCast(Member(target, name), MethodInfo).Invoke(If(TypeOf target Is Type, Nothing, target), args)
    End Function

    Public Sub SetPrivate(ByVal target As Object, ByVal name As String, ByVal value As Object)
        DirectCast(Member(target, name), FieldInfo).SetValue(target, value)
    End Sub

    Public Function GetPrivate(ByVal target As Object, ByVal name As String) As Object
        Dim found As MemberInfo = Member(target, name)
        If TypeOf found Is PropertyInfo Then
            Return DirectCast(found, PropertyInfo).GetValue(target)
        End If
        Return DirectCast(found, FieldInfo).GetValue(target)
    End Function
End Module
