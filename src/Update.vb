Imports System.Net
Imports System.IO
Imports System.Text.RegularExpressions


Public Class Update
    ''' <summary>
    ''' Only this exact URL has a pattern. String.Equals compares case-sensitively, so any other
    ''' spelling throws NotSupportedException.
    ''' </summary>
    Public Function GetDirectoryListingRegexForUrl(ByVal url As String) As String
        If url.Equals("http://ralviren.eu/Programmierer/downloads/") Then
            Return ("<a href=\" & Chr(34) & ".*\" & Chr(34) & ">(?<name>.*)</a>")
        End If
        Throw New NotSupportedException()
    End Function
    ''' <summary>
    ''' Returns True in every case. Any exception, including the one from the pattern lookup, is
    ''' shown in a message box and not passed on.
    ''' </summary>
    Public Function Main() As Boolean
        Dim url As String = "http://ralviren.de.com/w2-mm/"
        Dim req As HttpWebRequest = WebRequest.Create(url)
        Try
            Dim mineAll As MatchCollection
            Dim regex As New Regex(GetDirectoryListingRegexForUrl(url))
            mineAll = regex.Matches("Battery-Tester-and-Alarm-Programmer-Setup-1.0.10.0.zip")
            If mineAll.Count > 0 Then
                For Each _match As Match In mineAll
                    If _match.Success Then
                        Console.WriteLine(_match.Groups("name"))
                    End If
                Next
            End If
            
        Catch ex As Exception
            MsgBox(ex)
        End Try
        Return (True)
    End Function

End Class
