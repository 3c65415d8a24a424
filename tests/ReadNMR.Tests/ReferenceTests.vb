Imports Read_NMR.Module1

''' <summary>
''' Tests chemical-shift referencing through RefDialog. Choosing TMS places the peak at 0, choosing
''' a solvent waits for a click on its peak, and cancelling either dialog leaves the Hz axis
''' unchanged. Every spectrum is shifted by 0.05 ppm so that a reference visibly moves the axis.
''' PeakNear finds peaks on the axis as the file gives it, and PpmReadAt reads the label that a
''' mouse move over the plot fills.
''' </summary>
Public Class ReferenceTests
    ''' <summary>Reference, then the given line of RefDialog and OK; more answers what follows.</summary>
    Private Shared Function PickReference(ByVal f As Read_NMR.Form2, ByVal line As Integer, ByVal ParamArray more() As Action(Of Form)) As List(Of String)
        ' The first step picks the dialog line and presses OK; the more steps answer any windows
        ' that open after it.
        Dim steps As New List(Of Action(Of Form)) From {Sub(w)
                                                            CType(w, Read_NMR.RefDialog).ListBox1.SelectedIndex = line
                                                            Ui.Click(w, "OK")
                                                        End Sub}
        steps.AddRange(more)
        ' The returned captions let a test assert which dialogs appeared, and in what order.
        Return Ui.Answering(Sub() f.ReferenceToolStripMenuItem.PerformClick(), steps.ToArray())
    End Function

    ''' <summary>The tallest point within 0.1 ppm of ppm, on the axis as the file gives it.</summary>
    Private Shared Function PeakNear(ByVal ppm As Double) As Integer
        ' The range covers indices 2 through NPont-1; Hz divided by SFO1 gives ppm, and First
        ' throws if no point lies within 0.1 ppm.
        Return Enumerable.Range(2, NPont - 2).Where(Function(i) Math.Abs(XnmrHz(i) / Bruker.SFO1 - ppm) < 0.1).OrderByDescending(Function(i) Ygraf(i)).First()
    End Function

    Private Shared Function PpmReadAt(ByVal f As Read_NMR.Form2, ByVal point As Integer) As String
        Ui.Mouse(f.PictureBox1, "Move", MouseButtons.None, Ui.Column(f, point))
        Return f.Label6.Text
    End Function

    <Fact>
    Public Sub TmsIsFoundAndReadsZero()
        Ui.Run(Sub()
                   Dim f = Ui.MainWindow()
                   Ui.Open(f, Bruker.Make("offset", shift:=0.05))
                   Dim tms = PeakNear(0.05)
                   Assert.Equal({"Reference"}, PickReference(f, 0))
                   Assert.Equal("Reference: TMS (0.00 ppm)", f.Label5.Text)
                   ' The view is zoomed so that the peak is on screen before reading mode is
                   ' turned on.
                   Ui.ZoomTo(f, tms - 100)
                   f.Button2.PerformClick()
                   Assert.Equal("0 ppm", PpmReadAt(f, tms))
               End Sub)
    End Sub

    <Fact>
    Public Sub ClicksOnThePlotReachTheControlUnderThePointer()
        Ui.Run(Sub()
                   Dim f = Ui.MainWindow()
                   Ui.Open(f, Bruker.Make("solvent", shift:=0.05))
                   Dim axis = XnmrHz.ToArray()
                   Dim solvent = PeakNear(7.31)
                   ' A solvent line brings up a second window, Find Reference, which must also be
                   ' answered with OK.
                   Assert.Equal({"Reference", "Find Reference"}, PickReference(f, 1, Sub(w) Ui.Click(w, "OK")))
                   ' A right click 10 points away from the peak must set no reference.
                   Ui.ClickOnPlot(f, MouseButtons.Right, Ui.Column(f, solvent - 10))
                   Assert.Equal(axis, XnmrHz)
                   Assert.Equal("Reference: None", f.Label5.Text)

                   PickReference(f, 1, Sub(w) Ui.Click(w, "OK"))
                   Dim range = Ui.Shown(f)
                   Assert.InRange(solvent, range(0), range(1))
                   Ui.Mouse(f.PictureBox1, "Move", MouseButtons.None, Ui.Column(f, solvent))
                   ' The hand cursor and the red Label11 show that the pointer is over the awaited
                   ' peak.
                   Assert.Same(Cursors.Hand, f.PictureBox1.Cursor)
                   Assert.Equal(Color.Red, f.Label11.BackColor)
                   Ui.ClickOnPlot(f, MouseButtons.Left, Ui.Column(f, solvent))
                   Assert.Equal("Reference: CDCl3 (7.26 ppm)", f.Label5.Text)
                   Assert.Equal("Don't Read Data From Graph", f.Button2.Text)
                   Assert.Equal("7.26 ppm", PpmReadAt(f, solvent))

                   ' Reading: a right click on a peak centres the view on it, a left click off it starts a selection.
                   f.Command3.PerformClick()
                   Ui.ZoomTo(f, solvent - 100)
                   Ui.ClickOnPlot(f, MouseButtons.Right, Ui.Column(f, solvent))
                   range = Ui.Shown(f)
                   ' Integer division of the sum of first and last gives the centre point of the
                   ' view.
                   Assert.Equal(solvent, (range(0) + range(1)) \ 2)
                   Ui.ClickOnPlot(f, MouseButtons.Left, Ui.Column(f, solvent - 10))
                   ' A left click off a peak opens Form3, the selection overlay.
                   Assert.True(Read_NMR.My.MyProject.Forms.Form3.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub CancelInTheDialogsLeavesTheAxis()
        Ui.Run(Sub()
                   Dim f = Ui.MainWindow()
                   Ui.Open(f, Bruker.Make("cancelled", shift:=0.05))
                   Dim axis = XnmrHz.ToArray()
                   ' Cancel in RefDialog itself, then Cancel in the Find Reference window that
                   ' follows a solvent pick.
                   Ui.Answering(Sub() f.ReferenceToolStripMenuItem.PerformClick(), Sub(w) Ui.Click(w, "Cancel"))
                   PickReference(f, 1, Sub(w) Ui.Click(w, "Cancel"))
                   ' After both cancels, a left click on the solvent peak must not set a
                   ' reference.
                   Ui.ClickOnPlot(f, MouseButtons.Left, Ui.Column(f, PeakNear(7.31)))
                   Assert.Equal(axis, XnmrHz)
                   Assert.Equal("Reference: None", f.Label5.Text)
               End Sub)
    End Sub
End Class
