''' <summary>
''' Simulate a Z-Wave fault (Command > Fault Z-Wave): the SmokeFaults flags of Form6, sent with
''' Node_Commands.SendZWaveFaultCommand to the Z-Wave address.
''' </summary>
Public Class Form8
    Inherits Form6

    Protected Overrides Sub Send(ByVal flags As Integer)
        Node_Commands.SendZWaveFaultCommand(CByte(flags))
    End Sub
End Class
