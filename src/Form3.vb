''' <summary>
''' Small form that expands the main view when clicked and otherwise returns focus to Form2's
''' picture box when the mouse leaves it. ToFora records that a click started the expansion, and it
''' is cleared on load and on each activation.
''' </summary>
Public Class Form3
    Dim ToFora As Boolean
    Private Sub Form3_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ToFora = False
    End Sub

    Private Sub Form3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Click
        ToFora = True
        Form2.Button4_Click(Form2.Button4, New System.EventArgs())
    End Sub

    Private Sub Form3_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ToolTip1.SetToolTip(Me, "Click here to expand")
        ToFora = False
    End Sub

    Private Sub Form3_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseEnter
        Me.Focus()
    End Sub

    Private Sub Form3_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.MouseLeave
        ' After a click, Form2's tooltip and focus are left unchanged.
        If ToFora = True Then Exit Sub
        Form2.ToolTip1.SetToolTip(Form2.PictureBox1, "Click right mouse button here to cancel selection!")
        Form2.PictureBox1.Focus()
    End Sub
End Class
