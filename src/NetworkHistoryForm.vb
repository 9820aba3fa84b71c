''' <summary>
''' On load, resets the history grid to a single row, then asks the logger for history.
''' </summary>
Public Class NetworkHistoryForm

    Private Sub NetworkHistoryForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        DataGridHistory.RowCount = 1

        logger.ReadHistoryLatestFirst()

    End Sub


End Class
