' Part of the main form that saves the Ygraf values to a text file and applies a reference to the
' frequency axis. While FindingReference is set, a mouse press on Label11 shifts every XnmrHz
' value by one common amount so the point at index Npos lands on RefValue * SFO1. It then clears
' the flag, redraws through whichever drawing mode is active and enables Command3 and
' ToolStripButton2, so Npos must already point at the chosen peak when the press arrives.
Partial Public Class Form2
    Inherits System.Windows.Forms.Form

    Dim Npos As Integer
    Dim FindingReference As Boolean

    Public WithEvents Command3 As System.Windows.Forms.Button
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton

    ''' <summary>
    ''' Writes Ygraf(1) through Ygraf(NPont), one value per line, and overwrites any existing file;
    ''' index 0 is never written, and an NPont of 0 leaves an empty file.
    ''' </summary>
    Private Sub SaveFileDialog1_FileOk(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles SaveFileDialog1.FileOk
        ' Write to file
        FileOpen(1, SaveFileDialog1.FileName, OpenMode.Output)
        For i As Integer = 1 To NPont
            Print(1, Ygraf(i) & vbCrLf)
        Next
        FileClose(1)
    End Sub

    Private Sub ToolStripButton14_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripButton14.Click
        ToolStripMenuItem2_Click(ToolStripMenuItem2, New System.EventArgs)
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        AboutBox1.Show()
    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        Form4.Show()
    End Sub

    Private Sub Label11_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label11.Click
    End Sub

    Private Sub Label11_MouseDown1(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label11.MouseDown
        If FindingReference = True Then
            Label11.Width = 1 'To show that mouse click was accepted
            Label11.BackColor = System.Drawing.ColorTranslator.FromOle(16711680) 'change color of the small vertical line for confirmation
            ' Offset between the chosen point and its target: with XnmrHz(Npos) = 1500, RefValue =
            ' 3 and SFO1 = 400, RefDif = 1500 - 1200 = 300, and subtracting it from every point
            ' puts Npos at 1200.
            Dim RefDif As Double = XnmrHz(Npos) - RefValue * SFO1

            For i As Integer = 1 To NPont
                XnmrHz(i) = XnmrHz(i) - RefDif
            Next
            FindingReference = False
            PictureBox1.Cursor = System.Windows.Forms.Cursors.Default 'change mouse cursor to default

            Label5.Text = "Reference: " & Reference & " (" & CStr(RefValue) & " ppm)"
            ' If neither mode flag is set, no redraw happens.
            If ModeAPI = True Then
                GrafMesmo(PictureBox1)
            ElseIf ModeVB = True Then
                GrafMesmoVB(0, 0)
            End If
            If Button2.Text = "Read Data From Graph" Then Button2_Click(Button2, New System.EventArgs())
            Command3.Enabled = True
            ToolStripButton2.Enabled = True
        End If
    End Sub

End Class
