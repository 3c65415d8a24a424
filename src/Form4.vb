' Shows the application's directory in Label2; Button1 replaces the clipboard contents with that
' text, and Button2 closes the form. Clear and SetText below are Clipboard methods brought in by
' this import.
Imports System.Windows.Forms.Clipboard

Public Class Form4
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Clear()
        SetText(Label2.Text)
    End Sub

    Private Sub Form4_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim F As String = My.Application.Info.DirectoryPath
        Label2.Text = F
    End Sub
End Class
