Public Class RefDialog

    Private Sub RefDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Names() As String = {"TMS", "CDCl3", "C6D6", "DMSO-d6", "CD3OD", "D2O", "Acetone-d6", "CD3CN", "CD2Cl2", "Toluene-d8"}
        Dim Values() As Single = {0.0!, 7.26!, 7.16!, 2.5!, 3.31!, 4.79!, 2.05!, 1.94!, 5.32!, 2.08!}

        ' Slot 0 is TMS, which FindAdjReference finds by itself; the others are the residual 1H
        ' peaks of deuterated solvents.
        ListBox1.Items.Clear()
        For i As Integer = 0 To Names.Length - 1
            RefList(i) = Names(i)
            RefValList(i) = Values(i)
            RefValListStr(i) = Format(Values(i), "0.00")
            ListBox1.Items.Add(RefList(i) & " (" & RefValListStr(i) & " ppm)")
        Next
        NRefs = Names.Length
        ListBox1.SelectedIndex = 0
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim i As Integer = ListBox1.SelectedIndex
        If i < 0 Then Exit Sub
        Reference = RefList(i)
        RefValue = RefValList(i)
        AutoAdjust = (i = 0)
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub RefDialog_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancel, Escape or the close box leave the axis as it is.
        NoAdjust = Me.DialogResult <> System.Windows.Forms.DialogResult.OK
    End Sub

End Class
