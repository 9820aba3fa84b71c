' Closes the main form from a button handler, which lets the form's closed event reach its handler
' below.
Option Explicit On
Option Compare Binary
Imports System
Imports System.DirectoryServices


Partial Public Class Form1
    Inherits System.Windows.Forms.Form



    Private Property e As System.EventArgs


    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Close raises FormClosing and then FormClosed, so Form1_FormClosed runs after this call.
        Me.Close()
    End Sub


    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next

    End Sub

End Class
