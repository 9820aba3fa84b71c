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
    ''' Reads the download listing and writes each file name found in it. Returns True once the
    ''' listing is read; any exception is shown in a message box and gives False.
    ''' </summary>
    Public Function Main() As Boolean
        Dim url As String = "http://ralviren.eu/Programmierer/downloads/"
        Dim req As HttpWebRequest = WebRequest.Create(url)
        Try
            Dim matches As MatchCollection
            Dim regex As New Regex(GetDirectoryListingRegexForUrl(url))
            Using reader As New StreamReader(req.GetResponse().GetResponseStream())
                matches = regex.Matches(reader.ReadToEnd())
            End Using
            If matches.Count > 0 Then
                For Each _match As Match In matches
                    If _match.Success Then
                        Console.WriteLine(_match.Groups("name"))
                    End If
                Next
            End If
            
        Catch ex As Exception
            MsgBox(ex)
            Return (False)
        End Try
        Return (True)
    End Function

End Class
