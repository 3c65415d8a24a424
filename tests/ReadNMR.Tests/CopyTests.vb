''' <summary>
''' Drives copy and drawing mode through the main window. The copy test deletes the metafile named
''' by FilNam2, presses copy, and reads the file back as text records: TextOut lines for the
''' captions, a LineTo for the frame corner, and one MoveToEx followed by the spectrum's LineTo run.
''' </summary>
Public Class CopyTests
    <Fact>
    Public Sub CopyDrawsTheFrameCaptionsSpectrumAndScaleIntoCurPic2()
        Ui.Run(Sub()
                   Dim f = Ui.MainWindow()
                   Ui.Open(f, Bruker.Make("ethanol"))
                   Dim metafile = Read_NMR.Module1.FilNam2.Replace("\", "/")
                   File.Delete(metafile)
                   f.ToolStripButton5.PerformClick()
                   Dim lines = File.ReadAllLines(metafile).ToList()
                   ' A split limit of 4 keeps the fourth field whole, so captions with spaces,
                   ' such as "Reference: None", stay intact.
                   Dim texts = lines.Where(Function(l) l.StartsWith("TextOut ")).Select(Function(l) l.Split({" "c}, 4)(3)).ToList()
                   For Each caption In {"ethanol", "Reference: None", "d", "(ppm)", "Read_NMR", "Example Institute - Chemistry Lab", "7", "0", "-1"}
                       Assert.Contains(caption, texts)
                   Next
                   Dim width = f.PictureBox1.ClientRectangle.Width
                   ' The frame's lower-right corner spans the plot, the scale box and Panel3
                   ' stacked.
                   Dim height = f.PictureBox1.ClientRectangle.Height + f.PictureBox2.ClientRectangle.Height + f.Panel3.ClientRectangle.Height
                   Assert.Contains("LineTo " & width & " " & height, lines)
                   Dim spectrum = lines.Skip(lines.FindIndex(Function(l) l.StartsWith("MoveToEx ")) + 1).TakeWhile(Function(l) l.StartsWith("LineTo "))
                   ' A spectrum of 4096 points is one MoveToEx plus 4095 LineTo segments.
                   Assert.Equal(4095, spectrum.Count())
               End Sub)
    End Sub

    <Fact>
    Public Sub ModeApiRedrawsThroughWindowsGdiAndModeVbBringsThePictureBack()
        Ui.Run(Sub()
                   Dim f = Ui.MainWindow()
                   Ui.Open(f, Bruker.Make("ethanol"))
                   f.ModeAPIToolStripMenuItem.PerformClick()
                   Assert.True(f.ModeAPIToolStripMenuItem.Checked And Not f.ModeVBToolStripMenuItem.Checked)
                   f.Command12.PerformClick()
                   f.ToolStripButton7.PerformClick()
                   ' The test expects API mode to leave PictureBox1 without an Image.
                   Assert.Null(f.PictureBox1.Image)
                   f.ModeVBToolStripMenuItem.PerformClick()
                   Assert.NotNull(f.PictureBox1.Image)
               End Sub)
    End Sub
End Class
