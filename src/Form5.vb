''' <summary>
''' The messages window (View > Messages): every TX and RX line, newest first. Closing it only
''' hides it, so the lines are kept.
''' </summary>
Public Class Form5
    Inherits Form

    Friend WithEvents TextBox1 As New MessagesTextBox

    Public Sub New()
        Text = "Messages"
        ClientSize = New Size(520, 600)
        TextBox1.Multiline = True
        TextBox1.ReadOnly = True
        TextBox1.ScrollBars = ScrollBars.Both
        TextBox1.Dock = DockStyle.Fill
        TextBox1.Font = New Font("Courier New", 9)
        Controls.Add(TextBox1)
    End Sub

    Private Sub Form5_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Hide()
        End If
    End Sub

    ''' <summary>
    ''' The messages text box. The writers set its whole text, new lines in front of the old, and
    ''' Mono's text box measures every line again on each whole set once it has a handle: a new
    ''' text that ends with the one it holds has only its new part put in front. Mono repaints only
    ''' the inserted lines, so the box is repainted for the lines that moved down. The text is read
    ''' back as it was set: Mono builds it again from all its lines on each read.
    ''' </summary>
    Friend Class MessagesTextBox
        Inherits TextBox

        Private held As String = ""

        Public Overrides Property Text As String
            Get
                Return held
            End Get
            Set(ByVal value As String)
                If held.Length > 0 AndAlso value IsNot Nothing AndAlso value.EndsWith(held, StringComparison.Ordinal) Then
                    [Select](0, 0)
                    SelectedText = value.Substring(0, value.Length - held.Length)
                    Invalidate()
                Else
                    MyBase.Text = value
                End If
                held = If(value, "")
            End Set
        End Property
    End Class
End Class
