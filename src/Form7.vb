''' <summary>
''' Simulate fault details (Node_Commands Button13): one check box for each fault of the node's
''' device type (status table); Send hands the 16 flags to Node_Commands.SendFaultDetailsCommand,
''' which counts down in Label1.
''' </summary>
Public Class Form7
    Inherits Form6

    Protected Overrides Function FlagNames() As String()
        Form1.GetDeviceType(Form1.Model(Node_Commands.index))
        Text = "Simulate Fault Details"
        Return status(DT).Name
    End Function

    Protected Overrides Sub Send(ByVal flags As Integer)
        Node_Commands.SendFaultDetailsCommand(CUShort(flags))
    End Sub
End Class
