Public Class NetworkRMStatus
    Public ReplaceUnitNeeded As Boolean = False

    Private Sub NetworkRMStatus_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        DataGridRMFirmware.RowCount = 1
        ReplaceUnitNeeded = False

    End Sub
    'the actions to take if the RM's are done
    Private Sub NetworkRMStatusCancelButton_Click(sender As Object, e As EventArgs) Handles NetworkRMStatusCancelButton.Click

        ' Set on every click, so even Finish asks running work to stop.
        RequestAbort = True

        ' The button text holds the state: the first click turns Cancel into Finish, and the next
        ' click closes the form.
        If NetworkRMStatusCancelButton.Text = "Cancel" Then
            NetworkRMStatusCancelButton.Text = "Finish"
            WaitingSpinner.Visible = False
            NetworkRMStatusLabel.Visible = False
        Else
            Me.Close()
        End If

    End Sub
    'the actions to take if the window is closed with the X
    Private Sub NetworkRMStatus_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Closing with the X also asks work to stop, even without a Cancel click.
        RequestAbort = True
        Me.Dispose()
    End Sub


End Class
