Imports System.Globalization
Imports System.Resources

''' <summary>
''' Gives the program's texts by key from the Strings resources, in the language chosen from the
''' Language menu. A key with no text comes back as the key itself.
''' </summary>
Public Class ResourceHandler
    Private Shared ReadOnly Texts As New ResourceManager("Mesh_Monitor_Utility.Strings", GetType(ResourceHandler).Assembly)
    Public Shared Language As CultureInfo = CultureInfo.InvariantCulture

    Public Function GetTranslatedString(ByVal key As String) As String
        Dim text As String = Texts.GetString(key, Language)
        If text Is Nothing Then
            Return key
        End If
        Return text
    End Function
End Class
