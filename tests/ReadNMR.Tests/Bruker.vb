''' <summary>
''' Writes a small Bruker 1H data set in a temporary folder, as a spectrometer lays it out:
''' NAME/1/acqus and NAME/1/pdata/1/procs and 1r (32-bit points).
''' </summary>
Friend Module Bruker
    ''' <summary>
    ''' Builds a synthetic 1H spectrum of four Lorentzian peaks on a fixed frequency axis and writes
    ''' it as a Bruker processed data set for the open-file tests. Options set the byte order, the
    ''' nucleus, the point count, a shift of every peak, and whether acqus is written; Make returns
    ''' the path of 1r for the file dialog.
    ''' </summary>
    Public Const SFO1 As Double = 400.1324705
    Public Const O1 As Double = 2470.5
    Public Const SWh As Double = 8012.82051282051
    Public Const Points As Integer = 4096
    ' Peaks in ppm: TMS at 0, a methyl at 1.25, 3.70 and the CHCl3 residue at 7.26, all moved by shift.
    Public ReadOnly Heights() As Double = {300000, 400000, 200000, 500000}

    Function Make(ByVal name As String, Optional ByVal big As Boolean = False, Optional ByVal nucleus As String = "1H",
                  Optional ByVal acqus As Boolean = True, Optional ByVal shift As Double = 0,
                  Optional ByVal pointCount As Integer = Points) As String
        Dim expDir = Path.Combine(Path.GetTempPath(), "readnmr-" & Guid.NewGuid().ToString("N"), name, "1")
        Dim pdata = Path.Combine(expDir, "pdata", "1")
        Directory.CreateDirectory(pdata)
        Dim shifts() As Double = {shift, 1.25 + shift, 3.7 + shift, 7.26 + shift}
        Dim values(pointCount - 1) As Integer
        For i = 0 To pointCount - 1
            ' Point 0 sits at O1 + SWh/2 Hz, and the frequency falls with i; with 4096 points the
            ' step is 8012.82/4095, about 1.957 Hz, so the axis runs from about 16.19 ppm down to
            ' about -3.84 ppm.
            Dim hz = O1 + SWh / 2 - i * SWh / (pointCount - 1), y = 0.0
            For k = 0 To shifts.Length - 1
                ' Each peak is H/(1+d²) with d in units of 2 Hz, so a point 2 Hz from a centre
                ' gets half that peak's height.
                Dim d = (hz - shifts(k) * SFO1) / 2
                y += Heights(k) / (1 + d * d)
            Next
            values(i) = CInt(y)
        Next
        ' With acqus:=False only procs and 1r are written.
        If acqus Then
            File.WriteAllText(Path.Combine(expDir, "acqus"), "##TITLE= Parameter file" & vbLf & "##$NUC1= <" & nucleus & ">" & vbLf &
                              "##$O1= 2470.5" & vbLf & "##$SFO1= 400.1324705" & vbLf & "##$SOLVENT= <CDCl3>" & vbLf &
                              "##$SW= 20.0254279911522" & vbLf & "##$SW_h= 8012.82051282051" & vbLf & "##$TD= 65536" & vbLf & "##END=" & vbLf)
        End If
        ' BYTORDP is 1 for big-endian and 0 for little-endian, and YMAX_p and YMIN_p come from the
        ' written points themselves.
        File.WriteAllText(Path.Combine(pdata, "procs"), "##TITLE= Parameter file" & vbLf & "##$ABSF1= 10" & vbLf & "##$ABSF2= -0.5" & vbLf &
                          "##$BYTORDP= " & If(big, 1, 0) & vbLf & "##$SF= 400.13" & vbLf & "##$SI= " & pointCount & vbLf &
                          "##$YMAX_p= " & values.Max() & vbLf & "##$YMIN_p= " & values.Min() & vbLf & "##END=" & vbLf)
        Using w As New BinaryWriter(File.Create(Path.Combine(pdata, "1r")))
            For Each v In values
                Dim b = BitConverter.GetBytes(v)
                ' BitConverter uses the machine's byte order, so the bytes are reversed only when
                ' a big-endian file is asked for.
                If big Then Array.Reverse(b)
                w.Write(b)
            Next
        End Using
        Return Path.Combine(pdata, "1r")
    End Function
End Module
