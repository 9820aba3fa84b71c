''' <summary>
''' Help > About: the program's name, version and copyright. GetAssemblyVersion is the version
''' that the software update check compares with.
''' </summary>
Public Class AboutBox
    Inherits Form

    Friend WithEvents OKButton As New Button

    Public Sub New()
        Text = "About " & My.Application.Info.Title
        FormBorderStyle = FormBorderStyle.FixedDialog
        ClientSize = New Size(320, 150)
        Dim info As New Label
        info.SetBounds(10, 10, 300, 90)
        info.TextAlign = ContentAlignment.MiddleCenter
        info.Text = My.Application.Info.ProductName & vbCrLf & "Version " & GetAssemblyVersion().ToString() & vbCrLf & My.Application.Info.Copyright
        OKButton.SetBounds(122, 110, 75, 28)
        OKButton.Text = "OK"
        Controls.AddRange(New Control() {info, OKButton})
    End Sub

    Public Shared Function GetAssemblyVersion() As Version
        Return GetType(AboutBox).Assembly.GetName().Version
    End Function

    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OKButton.Click
        Close()
    End Sub
End Class
