Imports Read_NMR.My

''' <summary>
''' Starts the program through the application framework and opens the Help items. A timer fires
''' inside the message loop that Application.Run starts, records which form is the main form and
''' which controls are enabled, then closes that form so that Run returns.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub TheFrameworkOpensForm2WithTheSpectrumControlsDisabled()
        Dim isForm2 As Boolean
        Dim enabled As New List(Of Boolean)
        Ui.Run(Sub()
                   ' Clearing the default instance makes the framework create a fresh Form2.
                   MyProject.Forms.Form2 = Nothing
                   Using timer As New System.Windows.Forms.Timer With {.Interval = 100}
                       AddHandler timer.Tick, Sub()
                                                  Dim f = MyProject.Forms.Form2
                                                  ' The main form must be the same default instance
                                                  ' the tests drive elsewhere.
                                                  isForm2 = MyProject.Application.ApplicationContext.MainForm Is f
                                                  ' Only Open is expected to be enabled before a
                                                  ' spectrum is loaded; the order here matches the
                                                  ' expected list below.
                                                  enabled.AddRange({f.OpenToolStripMenuItem.Enabled, f.Button2.Enabled, f.Command12.Enabled, f.CopyToolStripMenuItem.Enabled, f.ReferenceToolStripMenuItem.Enabled, f.HScrollBar1.Enabled})
                                                  timer.Stop()
                                                  ' Closing the main form ends
                                                  ' MyProject.Application.Run, which would otherwise
                                                  ' block this thread.
                                                  f.Close()
                                              End Sub
                       timer.Start()
                       MyProject.Application.Run(New String() {})
                   End Using
               End Sub)
        Assert.True(isForm2)
        Assert.Equal({True, False, False, False, False, False}, enabled)
    End Sub

    <Fact>
    Public Sub HelpShowsTheAboutBoxAndHowToInstallTheExamples()
        Ui.Run(Sub()
                   Dim f = Ui.MainWindow()
                   f.AboutToolStripMenuItem.PerformClick()
                   Assert.True(MyProject.Forms.AboutBox1.Visible)
                   Assert.Equal("Read_NMR", MyProject.Forms.AboutBox1.LabelProductName.Text)
                   MyProject.Forms.AboutBox1.Close()

                   f.ToolStripMenuItem1.PerformClick()
                   Dim help = MyProject.Forms.Form4
                   Assert.Contains("Examples", help.Label1.Text)
                   ' Label2 is expected to show the folder the program runs from.
                   Assert.Equal(MyProject.Application.Info.DirectoryPath, help.Label2.Text)
                   ' The clipboard is emptied first, so the assertion sees only what Copy put
                   ' there.
                   Clipboard.Clear()
                   Ui.Click(help, "Copy")
                   Assert.Equal(help.Label2.Text, Clipboard.GetText())
                   Ui.Click(help, "Close")
                   Assert.False(help.Visible)
               End Sub)
    End Sub
End Class
