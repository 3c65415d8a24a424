Imports Read_NMR.My

''' <summary>
''' Tests viewing an opened 4096-point spectrum. Opened loads the sample data set into a fresh
''' window. Ui.Shown reads the first and last points displayed, and Dark fingerprints the plot by
''' counting pixels with brightness below 0.5. The tests cover zoom buttons and scrolling, vertical
''' scale, dragged selections, draw styles, reading values off the graph, saving, and the zoom
''' limits.
''' </summary>
Public Class ViewTests
    Private Shared Function Opened() As Read_NMR.Form2
        Dim f = Ui.MainWindow()
        Ui.Open(f, Bruker.Make("ethanol"))
        Return f
    End Function

    ''' <summary>
    ''' The count builds up in the function's implicit return variable, which starts at 0.
    ''' </summary>
    Private Shared Function Dark(ByVal f As Read_NMR.Form2) As Integer
        Dim plot = CType(f.PictureBox1.Image, Bitmap)
        For x = 0 To plot.Width - 1
            For y = 0 To plot.Height - 1
                If plot.GetPixel(x, y).GetBrightness() < 0.5 Then Dark += 1
            Next
        Next
    End Function

    <Fact>
    Public Sub ZoomInScrollZoomOutAndFullView()
        Ui.Run(Sub()
                   Dim f = Opened()
                   f.Command12.PerformClick()
                   ' Zooming in keeps 0.8 of the points, rounded down: 3276 of 4096, centred, so
                   ' 409 points are trimmed at the left and 410 at the right.
                   Assert.Equal({410, 3686}, Ui.Shown(f))
                   Assert.True(f.Command13.Enabled AndAlso f.HScrollBar1.Enabled AndAlso f.ToolStripButton10.Enabled)
                   f.HScrollBar1.Value = 99
                   Ui.Raise(f.HScrollBar1, "OnScroll", New ScrollEventArgs(ScrollEventType.ThumbPosition, 99))
                   ' Scrollbar value 99 puts the first shown point at 100, and the width stays
                   ' 3276, so the last point is 3376.
                   Assert.Equal({100, 3376}, Ui.Shown(f))
                   f.ToolStripButton10.PerformClick()
                   ' Zooming out from 100–3376 is clamped at the first point.
                   Assert.Equal({1, 3704}, Ui.Shown(f))
                   f.Command3.PerformClick()
                   Assert.Equal({1, 4096}, Ui.Shown(f))
                   ' Full view disables zoom out, the scrollbar and the full-view button itself.
                   Assert.False(f.Command13.Enabled OrElse f.HScrollBar1.Enabled OrElse f.Command3.Enabled)

                   Ui.Open(f, Bruker.Make("long", pointCount:=65536))
                   f.Command12.PerformClick()
                   f.HScrollBar1.Value = 99
                   Ui.Raise(f.HScrollBar1, "OnScroll", New ScrollEventArgs(ScrollEventType.ThumbPosition, 99))
                   ' With 65536 points the view keeps 52428, which is 0.8 of 65536 rounded down,
                   ' so scrolling to 100 ends the view at 52528.
                   Assert.Equal({100, 52528}, Ui.Shown(f))
               End Sub)
    End Sub

    <Fact>
    Public Sub VerticalScaleButtonsAndTheYFactor()
        Ui.Run(Sub()
                   Dim f = Opened()
                   Dim start = Ui.Field(f, "Ymultexp")
                   f.Command10.PerformClick()
                   ' Command10 multiplies the scale by 1.5; the comparison uses 9 decimal places.
                   Assert.Equal(start * 1.5, Ui.Field(f, "Ymultexp"), 9)
                   f.ToolStripButton12.PerformClick()
                   f.ToolStripButton12.PerformClick()
                   ' Two divisions by 1.5 after one multiplication leave start/1.5.
                   Assert.Equal(start / 1.5, Ui.Field(f, "Ymultexp"), 9)
                   f.TextBox1.Text = "0.4"
                   Ui.Raise(f.TextBox1, "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
                   ' Entering 0.4 is expected to halve the starting scale, which is the ratio of
                   ' 0.4 to the 0.8 that the box is set back to afterwards.
                   Assert.Equal(start / 2, Ui.Field(f, "Ymultexp"), 9)
                   f.TextBox1.Text = "0.8"
               End Sub)
    End Sub

    <Fact>
    Public Sub DraggedSelectionZoomsAndRightClickOrAReversedDragDoNothing()
        Ui.Run(Sub()
                   Dim f = Opened()
                   Dim overlay = MyProject.Forms.Form3
                   ' 4096 points span 4095 intervals across the plot width.
                   Dim perPixel = 4095 / f.PictureBox1.ClientRectangle.Width
                   Ui.Mouse(f.PictureBox1, "Down", MouseButtons.Left, 100)
                   Assert.True(overlay.Visible)
                   Ui.Mouse(f.PictureBox1, "Move", MouseButtons.Left, 300)
                   ' The overlay grows to the dragged distance, 300 minus 100.
                   Assert.Equal(200, overlay.Width)
                   Ui.Mouse(f.PictureBox1, "Up", MouseButtons.Left, 300)
                   Assert.True(f.Button4.Enabled AndAlso f.ToolStripButton13.Enabled)
                   Ui.Raise(overlay, "OnClick", EventArgs.Empty)
                   ' Pixel x maps to point CInt(x*perPixel)+1; for an 800-pixel plot, perPixel is
                   ' 5.11875, so pixel 100 gives 513 and pixel 300 gives 1537.
                   Assert.Equal({CInt(100 * perPixel) + 1, CInt(300 * perPixel) + 1}, Ui.Shown(f))
                   Assert.False(overlay.Visible OrElse f.Button4.Enabled)

                   Dim before = Ui.Shown(f)
                   ' A drag from right to left followed by the zoom button must leave the view
                   ' unchanged.
                   Ui.Mouse(f.PictureBox1, "Down", MouseButtons.Left, 300)
                   Ui.Mouse(f.PictureBox1, "Up", MouseButtons.Left, 100)
                   f.ToolStripButton13.PerformClick()
                   Assert.Equal(before, Ui.Shown(f))
                   ' A right press starts no selection and disables both zoom-to-selection
                   ' controls.
                   Ui.Mouse(f.PictureBox1, "Down", MouseButtons.Right, 100)
                   Assert.False(overlay.Visible OrElse f.Button4.Enabled OrElse f.ToolStripButton13.Enabled)
                   Assert.Equal(before, Ui.Shown(f))
               End Sub)
    End Sub

    <Fact>
    Public Sub DrawStylesAreCheckedOneAtATimeAndRedraw()
        Ui.Run(Sub()
                   Dim f = Opened()
                   Dim items = {f.LineToolStripMenuItem, f.PointsToolStripMenuItem, f.MediumPointsToolStripMenuItem, f.BigPointsToolStripMenuItem, f.BigPointsLineToolStripMenuItem}
                   Dim buttons = {f.ToolStripButton3, f.ToolStripButton4, f.ToolStripButton6, f.ToolStripButton7, f.ToolStripButton8}
                   Dim pictures As New List(Of Integer)
                   For i = 0 To 4
                       ' Alternating between menu items and toolbar buttons checks that both
                       ' routes keep the pair in step.
                       If i Mod 2 = 0 Then items(i).PerformClick() Else buttons(i).PerformClick()
                       Assert.Equal(Enumerable.Range(0, 5).Select(Function(k) k = i), items.Select(Function(m) m.Checked))
                       Assert.Equal(Enumerable.Range(0, 5).Select(Function(k) k = i), buttons.Select(Function(b) b.Checked))
                       pictures.Add(Dark(f))
                   Next
                   ' Five distinct dark counts show that each style draws a different picture.
                   Assert.Equal(5, pictures.Distinct().Count())
                   f.ToolStripButton3.PerformClick()
                   ' Returning to the line style must reproduce the first picture exactly.
                   Assert.Equal(pictures(0), Dark(f))
               End Sub)
    End Sub

    <Fact>
    Public Sub ReadingDataOffTheGraph()
        Ui.Run(Sub()
                   Dim f = Opened()
                   ' The tallest point belongs to the highest peak, the 7.26 ppm one at 500000.
                   Dim peak = Array.IndexOf(Read_NMR.Module1.Ygraf, Read_NMR.Module1.Ygraf.Max())
                   Ui.ZoomTo(f, peak - 100)
                   f.Button2.PerformClick()
                   Assert.Equal("Don't Read Data From Graph", f.Button2.Text)
                   Assert.True(f.ChemicalShiftppmAndToolStripMenuItem.Checked)
                   Ui.Mouse(f.PictureBox1, "Move", MouseButtons.None, Ui.Column(f, peak))
                   Assert.Equal("Point # " & peak, f.Label8.Text)
                   ' The Hz label is expected to show XnmrHz rounded to 3 decimals.
                   Assert.Equal(Math.Round(Read_NMR.Module1.XnmrHz(peak), 3) & " Hz", f.Label9.Text)
                   Assert.StartsWith("7.26", f.Label6.Text)
                   Assert.Equal("100", f.Label15.Text)
                   Assert.Same(Cursors.Cross, f.PictureBox1.Cursor)
                   Assert.True(f.Label11.Visible)

                   ' Clicking the checked ppm item a second time turns reading off.
                   f.ChemicalShiftppmAndToolStripMenuItem.PerformClick()
                   Assert.Equal("Read Data From Graph", f.Button2.Text)
                   f.FrequencyHzToolStripMenuItem.PerformClick()
                   Ui.Mouse(f.PictureBox1, "Move", MouseButtons.None, Ui.Column(f, peak + 20))
                   Assert.Equal("Point # " & peak + 20, f.Label8.Text)
                   f.FrequencyHzToolStripMenuItem.PerformClick()
                   ' A second click on the Hz item turns reading off again and hides the labels.
                   Assert.False(f.Label8.Visible OrElse f.Label11.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub SavesTheDataPointsOnePerLine()
        Ui.Run(Sub()
                   Dim f = Opened()
                   Dim target = Path.Combine(Path.GetTempPath(), "readnmr-" & Guid.NewGuid().ToString("N") & ".txt")
                   ' The save dialog is answered by typing the target path and pressing Save.
                   Ui.Answering(Sub() f.ToolStripButton14.PerformClick(), Sub(w) Ui.TypeFileName(w, target, "Save"))
                   Dim lines = File.ReadAllLines(target)
                   Assert.Equal(4096, lines.Length)
                   ' Ygraf holds the points from index 1, so its element 0 is skipped; each line
                   ' is the CStr of one point.
                   Assert.Equal(Read_NMR.Module1.Ygraf.Skip(1).Select(Function(y) CStr(y)), lines)
               End Sub)
    End Sub

    <Fact>
    Public Sub ZoomInStopsAtSevenPointsAndZoomOutStopsAtTheWholeSpectrum()
        Ui.Run(Sub()
                   Dim f = Opened()
                   ' ToolStripButton9 also zooms in, and it is pressed until Command12 turns off.
                   Do While f.Command12.Enabled
                       f.ToolStripButton9.PerformClick()
                   Loop
                   Dim range = Ui.Shown(f)
                   ' Zooming in stops once about 7 to 9 points remain in view.
                   Assert.InRange(range(1) - range(0), 7, 9)
                   Assert.False(f.ToolStripButton9.Enabled)

                   f.Command3.PerformClick()
                   f.Command12.PerformClick()
                   f.HScrollBar1.Value = f.HScrollBar1.Maximum
                   ' Scrolling to the scrollbar's Maximum puts the view at the right end before
                   ' the zoom out.
                   Ui.Raise(f.HScrollBar1, "OnScroll", New ScrollEventArgs(ScrollEventType.ThumbPosition, f.HScrollBar1.Maximum))
                   f.Command13.PerformClick()
                   ' Zooming out from the right end is clamped back to the whole spectrum.
                   Assert.Equal({1, 4096}, Ui.Shown(f))
                   Assert.False(f.Command13.Enabled OrElse f.HScrollBar1.Enabled)
                   Assert.True(f.Command12.Enabled)
               End Sub)
    End Sub
End Class
