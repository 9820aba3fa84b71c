' Pairs a translated label with a value and draws each one at a given point on a single Graphics,
' with the label in regular and the value in bold 10-point Arial.
Namespace W2MM
Public Class PrintedText
    Dim RH As New ResourceHandler
    Sub New(ByVal t As String, ByVal v As String, ByVal graphics As Graphics)
        text = RH.GetTranslatedString(t)
        value = v
        g = graphics
        ' Field initializers run before this body, so text_font already exists here; TextSize
        ' measures only the label, in the regular font.
        TextSize = g.MeasureString(text, text_font)
    End Sub

    Public text, value As String
    Dim text_font As New Font("Arial", 10, FontStyle.Regular)

    Dim value_font As New Font("Arial", 10, FontStyle.Bold)
    Public TextSize As SizeF

    Dim g As Graphics

    Sub DrawText(ByVal x As Single, ByVal y As Single)
        g.DrawString(text, text_font, Brushes.Black, New PointF(x, y))
    End Sub

    Sub DrawValue(ByVal x As Single, ByVal y As Single)

        g.DrawString(value, value_font, Brushes.Black, New PointF(x, y))
    End Sub

    Sub Dispose()
        text_font.Dispose()
        value_font.Dispose()
    End Sub
End Class
End Namespace
