' Loads a processed 1H NMR spectrum (a file named "1r") into memory and turns on the controls that
' work on it. Opening is a chain: the menu handler shows a confirmation dialog, then OpenFull asks
' for the file, then OpenNMRFile reads it. OpenNMRFile first reads the sibling "procs" parameters
' through ReadParameters and the acquisition parameters, and only then reads the binary
' intensities. ReadParameters must run first because the BigEnd flag it sets decides how the bytes
' are decoded. Each intensity is stored in one of two arrays while the minimum and maximum are
' tracked, after which the spectrum is drawn and the buttons are enabled.
Partial Public Class Form2
    Inherits System.Windows.Forms.Form

    Friend WithEvents BigPointsLineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents MeasureToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChemicalShiftppmAndToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FrequencyHzToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents ModeAPIToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ModeVBToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents ToolStripButton13 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents ReferenceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ToolStripButton14 As System.Windows.Forms.ToolStripButton
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label11 As System.Windows.Forms.Label

    Dim GrLine, GrPoints, GrMediumPoints, GrBigPoints, GrBigPointsLine As Boolean
    Dim Pic1 As System.Drawing.Bitmap
    Dim FdeltaST, Fdelta01ST, Fdelta001ST, Fdelta0001ST, XMult As Double
    Dim Xexp1, Yexp1, Xexp2, Yexp2, DHalf As Single
    Dim FirstSpectrumOpen As Boolean
    Dim CurFileOp As String
    ''' <summary>
    ''' Filled from the "procs" file by ReadParameters, and shown in List3 as each one is parsed.
    ''' </summary>
    Dim ABSF1, ABSF2, YMAX_p, YMIN_p, SF As Double
    ''' <summary>
    ''' Byte-order code from "procs"; a value of 1 selects the big-endian decoding path in
    ''' OpenNMRFile.
    ''' </summary>
    Dim BYTORDP As Integer

    Private Sub OpenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click

        ' Cancelling this dialog stops the open before any file dialog appears.
        Dialog3.ShowDialog()
        If Dialog3.DialogResult = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        OpenFull()

    End Sub

    Sub OpenFull()

        Dim lReply As Integer

        'First let's enable opening with acquisition parameters
        ReadWithAcqus = True

        'Forces Open File Dialog to Show Examples directory
        OpenFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath & "\Examples"

        'Forces Open File Dialog to Show files called 1r
        Do
            ' The dialog's return value is not checked; only the chosen file name decides whether
            ' the loop ends.
            OpenFileDialog1.ShowDialog()
            Label3.Text = OpenFileDialog1.SafeFileName

            ' The name must be exactly "1r"; any other name, or an empty one, gives the retry
            ' prompt.
            If OpenFileDialog1.SafeFileName <> "1r" Then
                lReply = MsgBox("This program can only open files named '1r' (the already processed" & vbCrLf & _
                                "spectra by Bruker spectrometers). To perform the opening operation it will also" & vbCrLf & _
                                "need to read parameters in the files 'procs' and 'acqus', that should" & vbCrLf & _
                                "be in the same general directory, as in the 'examples' found in this" & vbCrLf & _
                                "program directory." & vbCrLf & _
                                "Would you like to try again?", MsgBoxStyle.YesNo, _
                                "File type unsupported")

                If lReply <> vbYes Then
                    ' Declining the retry marks the open as failed through NotOpen and skips all
                    ' file reading.
                    GoTo NotSelected
                End If


            Else
                Exit Do
            End If

        Loop

WasSelected:

        Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' OpenNMRFile reads from this path; ReadParameters separately takes its directory from
        ' OpenFileDialog1.FileName.
        CurFileOp = OpenFileDialog1.FileName

        OpenNMRFile()

        Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        Exit Sub

NotSelected:
        Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        NotOpen = True

    End Sub

    Sub OpenNMRFile()

        Dim K As Short
        Dim MenssagemRN As String
        Dim i As Integer
        Dim TempBE(4) As Byte
        Dim TempSe8 As Integer

        ' The handler covers the parameter reads as well as the binary read below.
        On Error GoTo TrataErro

        ' ReadWithAcqus is set True by OpenFull, so the procs parameters, and with them BigEnd,
        ' are known before the binary loop chooses its branch.
        If ReadWithAcqus Then
            ReadParameters()
            ReadAcqusFile()

            ' When the acquisition read reports a missing file, the open stops before file number
            ' 1 is opened for the spectrum.
            If FileNotFound Then
                Exit Sub
            End If

            FindTitle()

            ' The comparison is exact, so the nucleus string must include the angle brackets.
            If Nucleus <> "<1H>" Then
                MenssagemRN = "This program can only open 1H NMR" & vbCrLf & _
                              "spectra; the selected file cannot be" & vbCrLf & _
                              "opened. Sorry."
                MsgBox(MenssagemRN, MsgBoxStyle.Critical, "Only 1H NMR files!")
                NotOpen = True
                Exit Sub
            End If

        End If

TryOpen:

        ' File number 1 is reused here, which works because ReadParameters closes it before
        ' returning.
        FileOpen(1, CurFileOp, OpenMode.Binary, OpenAccess.Read)
        Label3.Text = "File Size: " & LOF(1) & " Bytes"

        ' Each intensity takes 4 bytes, so a 131072-byte file gives 32768 points.
        NPont = (LOF(1) / 4)

        NFin = NPont

        'Disable horizontal scrollbar
        HScrollBar1.Enabled = False

        'Disable some buttons
        Command13.Enabled = False
        Command3.Enabled = False
        ToolStripButton2.Enabled = False
        ToolStripButton10.Enabled = False

NoAdj:
        NPontExp = NPont

        ' The arrays cover indices 0 to NPont, but the loops fill only 1 to NPont, so index 0
        ' stays unused.
        ReDim Ynmr(NPont)
        ReDim YnmrBE(NPont)
        ReDim Ygraf(NPont)

        If Not BigEnd Then
            Ynmrmax = 0
            Ynmrmin = 10000
            For i = 1 To NPont
                ' FileGet reads in the platform's little-endian order, which is why the BYTORDP =
                ' 1 case below builds each value by hand.
                FileGet(1, Ynmr(i))
                If Ynmrmax < Ynmr(i) Then
                    Ynmrmax = Ynmr(i)
                End If
                If Ynmr(i) < Ynmrmin Then
                    Ynmrmin = Ynmr(i)
                End If
            Next i
            FileClose(1)
        Else
            YnmrBEmax = 0
            YnmrBEmin = 10000
            For i = 1 To NPont
                ' The four bytes are read most-significant first; index 0 of TempBE is not used.
                For K = 1 To 4
                    FileGet(1, TempBE(K))
                Next K
                ' Only the top byte carries the sign, so it alone is converted to a signed value
                ' before the bytes are combined.
                TempSe8 = TempBE(1)
                If TempBE(1) > 127 Then
                    TempSe8 = -(256 - TempBE(1))
                End If

                ' For example, the bytes FF FF FF FE give TempSe8 = -1 and 254 + 255·256 +
                ' 255·65536 − 16777216 = −2. The largest negative term is −128·16777216, which
                ' still fits in an Integer.
                YnmrBE(i) = TempBE(4) + TempBE(3) * 256 + TempBE(2) * 256 * 256 + TempSe8 * 256 * 256 * 256

                If YnmrBEmax < YnmrBE(i) Then
                    YnmrBEmax = YnmrBE(i)
                End If
                If YnmrBE(i) < YnmrBEmin Then
                    YnmrBEmin = YnmrBE(i)
                End If
            Next i
            FileClose(1)
        End If

        Label5.Text = "Reference: None"

        ' These calls run only after both arrays and their limits are filled; any error jumps to
        ' TrataErro, which skips drawing and button enabling.
        LittleBig()
        Grafico()
        EnableButtons()

        Exit Sub

TrataErro:

        ' The same handler also catches failures inside ReadParameters and the acquisition read,
        ' since it was installed before those calls.
        MsgBox("Error in OpenNMRFile", MsgBoxStyle.Critical)
        FileClose(1)
    End Sub


    Sub EnableButtons()
        ToolStripButton14.Enabled = True
        ToolStripButton5.Enabled = True
        ToolStripButton2.Enabled = True
        ToolStripButton3.Enabled = True
        ToolStripButton4.Enabled = True
        ToolStripButton6.Enabled = True
        ToolStripButton7.Enabled = True
        ToolStripButton8.Enabled = True
        ToolStripButton9.Enabled = True
        ToolStripButton11.Enabled = True
        ToolStripButton12.Enabled = True
        Button2.Enabled = True


        Command12.Enabled = True
        Command11.Enabled = True
        Command10.Enabled = True

        ToolStripMenuItem2.Enabled = True
        CopyToolStripMenuItem.Enabled = True
        LineToolStripMenuItem.Enabled = True
        PointsToolStripMenuItem.Enabled = True
        MediumPointsToolStripMenuItem.Enabled = True
        BigPointsToolStripMenuItem.Enabled = True
        BigPointsLineToolStripMenuItem.Enabled = True
        ChemicalShiftppmAndToolStripMenuItem.Enabled = True

        ReferenceToolStripMenuItem.Enabled = True


        ToolTip1.SetToolTip(PictureBox1, "Press left mouse button and drag" & vbCrLf & _
                                         "to select part of the spectrum for expansion.")

        ' Recorded once a spectrum has loaded and its controls are usable.
        FirstSpectrumOpen = True

    End Sub


    ''' <summary>
    ''' Parses the "procs" text file, one line at a time, from the same folder as the chosen file.
    ''' It stores the scaling, limits, frequency and byte-order values it finds, and echoes each raw
    ''' and parsed value into List3.
    ''' </summary>
    Sub ReadParameters()
        Dim i As Short
        Dim BySoma As Byte
        Dim ArqUsar As String
        Dim Temp As String

        List3.Items.Clear()

        ArqUsar = OpenFileDialog1.FileName

        ' Scans backward to the last directory separator and keeps what comes before it, so
        ' ArqUsar becomes the folder path. If no separator is found, the full name is left
        ' unchanged.
        For i = Len(ArqUsar) To 1 Step -1
            If (Mid(ArqUsar, i, 1) = IO.Path.DirectorySeparatorChar) Then
                ArqUsar = Mid(ArqUsar, 1, i - 1)
                Exit For
            End If
        Next i

        FileOpen(1, ArqUsar & "\" & "procs", OpenMode.Binary, OpenAccess.Read)

        Temp = ""
        ' Builds each line one byte at a time, and a line is handled only when its LF byte
        ' arrives. Text after the last LF is therefore never examined.
        While Not EOF(1)
            FileGet(1, BySoma)
            Temp = Temp & Chr(BySoma)

            If BySoma = 10 Then
                Temp = Mid(Temp, 1, Len(Temp) - 1)
                ' The Mid offset skips the key plus its "=" sign. For example, "##$ABSF1= 12.5"
                ' leaves " 12.5", and Val ignores the leading space and returns 12.5.
                If Mid(Temp, 1, 8) = "##$ABSF1" Then
                    List3.Items.Add(Temp)
                    Temp = Mid(Temp, 10, Len(Temp) - 9)
                    ABSF1 = Val(Temp)
                    List3.Items.Add("ABSF1=" & ABSF1)
                ElseIf Mid(Temp, 1, 8) = "##$ABSF2" Then
                    List3.Items.Add(Temp)
                    Temp = Mid(Temp, 10, Len(Temp) - 9)
                    ABSF2 = Val(Temp)
                    List3.Items.Add("ABSF2=" & ABSF2)
                    ' This ratio is only displayed and is not stored.
                    List3.Items.Add("(ABSF1-ABSF2)/32767=" & ((ABSF1 - ABSF2) / 32767))
                ElseIf Mid(Temp, 1, 9) = "##$YMAX_p" Then
                    List3.Items.Add(Temp)
                    Temp = Mid(Temp, 11, Len(Temp) - 10)
                    YMAX_p = Val(Temp)
                    List3.Items.Add("YMAX_p=" & YMAX_p)
                ElseIf Mid(Temp, 1, 9) = "##$YMIN_p" Then
                    List3.Items.Add(Temp)
                    Temp = Mid(Temp, 11, Len(Temp) - 10)
                    YMIN_p = Val(Temp)
                    List3.Items.Add("YMIN_p=" & YMIN_p)
                ElseIf Mid(Temp, 1, 5) = "##$SF" Then
                    List3.Items.Add(Temp)
                    Temp = Mid(Temp, 7, Len(Temp) - 6)
                    SF = Val(Temp)
                    List3.Items.Add("SF=" & SF)
                ElseIf Mid(Temp, 1, 10) = "##$BYTORDP" Then
                    List3.Items.Add(Temp)
                    Temp = Mid(Temp, 12, Len(Temp) - 11)
                    BYTORDP = Val(Temp)
                    List3.Items.Add("BYTORDP=" & BYTORDP)
                    ' BigEnd changes only when a BYTORDP line is present; otherwise it keeps its
                    ' value from the previous open.
                    If BYTORDP = 1 Then
                        BigEnd = True
                    Else
                        BigEnd = False
                    End If
                End If
                ' Clears the buffer so the next line starts empty, whether or not the current line
                ' matched a key.
                Temp = ""
            End If

        End While

        FileClose(1)

    End Sub

End Class
