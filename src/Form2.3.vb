' Plots the Ygraf values for the index window NInic..NFin and handles the zoom, scroll and
' vertical-scale controls that change that window. There are two renderers. GrafMesmoWnd draws
' with GDI calls on a device context. GrafMesmoVB draws into the Pic1 bitmap with System.Drawing
' and then shows it in PictureBox1. Both map index i to x = (i - NInic) * NMultexp and value to y
' = HeightAd + BaseLine - Ygraf(i) * Ymultexp, and add a tick axis when ReadWithAcqus is set. The
' handlers change the shared NInic, NFin, NMultexp and Ymultexp, resync HScrollBar1 and the
' buttons, and then redraw with whichever renderer ModeAPI or ModeVB selects.
Imports System.Math
Partial Public Class Form2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' GDI renderer. It draws the spectrum in the style chosen by the Gr* flags, then draws the
    ''' axis if ReadWithAcqus is set. Every pen and font it creates is selected into HpDC and later
    ''' swapped back out before it is deleted. A GDI object should not be deleted while it is still
    ''' selected into a device context.
    ''' </summary>
    Sub GrafMesmoWnd(ByRef HpDC As IntPtr, ByRef HeightAd As Integer, ByRef PicOb As Object)

        'using WINDOWS API COMMMANDS
        Dim NulPoint As POINTAPI
        Dim hPen As Integer
        Dim hPenOld As Integer

        hPen = CreatePen(PS_SOLID, 0, ColorTranslator.ToOle(Color.Black))

        ' hPenOld keeps the pen that HpDC had on entry, so it can be put back before hPen is
        ' deleted.
        hPenOld = SelectObject(HpDC, hPen)
        SetBkMode(HpDC, TRANSPARENT)

        Dim i As Integer, YPic As Integer, XPic As Integer, NInt As Short

        Dim dvar As Double, resto As Double
        Dim resto2 As Single
        Dim vNintVar As String
        Dim NumStr As String
        Dim NumLen As Short
        Dim Y1 As Integer, X2 As Integer, Y2 As Integer

        '-----------------------------------desenhar o espectro
        'moveto inicial

        YPic = HeightAd + BaseLine - Ygraf(NInic) * Ymultexp
        MoveToEx(HpDC, 0, YPic, NulPoint)

        If GrLine Or GrBigPointsLine Then
            ' LineTo draws from the current position and then moves it, so each segment joins the
            ' previous point. Example: with a picture 400 wide, NInic 101 and NFin 301, NMultexp
            ' is 2, so i = 201 lands at x = 200 and NFin lands at x = 400.
            For i = NInic + 1 To NFin
                YPic = HeightAd + BaseLine - Ygraf(i) * Ymultexp
                XPic = (i - NInic) * NMultexp
                LineTo(HpDC, XPic, YPic)

            Next i
        ElseIf GrPoints Then
            For i = NInic + 1 To NFin
                YPic = HeightAd + BaseLine - Ygraf(i) * Ymultexp
                XPic = (i - NInic) * NMultexp
                SetPixel(HpDC, XPic, YPic, ColorTranslator.ToOle(Color.Black))

            Next i
        ElseIf GrMediumPoints Then
            'primeiro ponto
            resto2 = 2
            XPic = 0


            YPic = HeightAd + BaseLine - Ygraf(NInic) * Ymultexp


            ' Ellipse takes a bounding box, so a half-size of 2 gives a circle 4 units across
            ' centred on the point.
            Ellipse(HpDC, XPic - resto2, YPic - resto2, XPic + resto2, YPic + resto2)

            For i = NInic + 1 To NFin
                XPic = (i - NInic) * NMultexp

                YPic = HeightAd + BaseLine - Ygraf(i) * Ymultexp

                Ellipse(HpDC, XPic - resto2, YPic - resto2, XPic + resto2, YPic + resto2)

            Next i
        End If

        ' This test is separate from the chain above, so GrBigPointsLine gets both the connecting
        ' line and radius-3 circles.
        If GrBigPoints Or GrBigPointsLine Then
            'primeiro ponto'
            resto2 = 3
            XPic = 0


            YPic = HeightAd + BaseLine - Ygraf(NInic) * Ymultexp


            Ellipse(HpDC, XPic - resto2, YPic - resto2, XPic + resto2, YPic + resto2)

            For i = NInic + 1 To NFin
                XPic = (i - NInic) * NMultexp

                YPic = HeightAd + BaseLine - Ygraf(i) * Ymultexp

                Ellipse(HpDC, XPic - resto2, YPic - resto2, XPic + resto2, YPic + resto2)

            Next i
        End If

        'restaurar cor original
        SelectObject(HpDC, hPenOld)
        DeleteObject(hPen)

        ' Without ReadWithAcqus only the trace is drawn and there is no axis.
        If Not ReadWithAcqus Then Exit Sub

        'criar pincel azul
        hPen = CreatePen(PS_SOLID, 0, ColorTranslator.ToOle(Color.Blue))

        hPenOld = SelectObject(HpDC, hPen)

        'criar FONTE
        Dim hFont1 As Integer, hFontOld As Integer
        ' A negative height asks GDI for that character height in logical units rather than a cell
        ' height.
        Dim heigth As Integer = -12
        Dim width As Integer = 0
        Dim Escapement As Integer = 0
        Dim Orientation As Integer = 0
        Dim weight As Integer = 400
        Dim Italic As Integer = 0
        Dim Underline As Integer = 0
        Dim StrikeOut As Integer = 0
        Dim CharSet As Integer = 0
        Dim OutputPrecision As Integer = OUT_DEFAULT_PRECIS
        Dim ClipPrecision As Integer = CLIP_DEFAULT_PRECIS
        Dim quality As Integer = DEFAULT_QUALITY
        Dim PitchAndFamily As Integer = DEFAULT_PITCH Or FF_DONTCARE
        Dim FacNam As String = "Times New Roman"
        hFont1 = CreateFont(heigth, width, Escapement, Orientation, weight, Italic, Underline, StrikeOut, CharSet, OutputPrecision, ClipPrecision, quality, PitchAndFamily, FacNam)

        hFontOld = SelectObject(HpDC, hFont1)
        '---------------------------------------------

        'eixo x
        MoveToEx(HpDC, 0, HeightAd + BaseLine + 8, NulPoint)
        LineTo(HpDC, PicOb.ClientRectangle.Width, HeightAd + BaseLine + 8)

        ' These four values are the left-edge scale value XnmrHz(NInic) / SFMeu truncated to steps
        ' of 1, 0.1, 0.01 and 0.001. Each tick series starts from its own value.
        FdeltaST = Int(XnmrHz(NInic) / SFMeu)
        Fdelta01ST = Int(XnmrHz(NInic) / SFMeu * 10) / 10
        Fdelta001ST = Int(XnmrHz(NInic) / SFMeu * 100) / 100
        Fdelta0001ST = Int(XnmrHz(NInic) / SFMeu * 1000) / 1000
        ' These entries are appended on every redraw, so List4 grows each time the graph is drawn.
        List4.Items.Add("FdeltaST=" & CStr(FdeltaST))
        List4.Items.Add("Fdelta01ST=" & CStr(Fdelta01ST))
        ' XMult is pixels per scale unit across the visible span. The x position of any scale
        ' value v is (leftValue - v) * XMult, so values fall from left to right.
        XMult = PicOb.ClientRectangle.Width / ((XnmrHz(NInic) - XnmrHz(NFin)) / SFMeu)

        'tracinho de referencia e deltas tracinho de referencia e deltas
        '-------------------------------------------------------------

        SelectObject(HpDC, hPenOld)
        DeleteObject(hPen)
        hPen = CreatePen(PS_SOLID, 0, ColorTranslator.ToOle(Color.Black))
        SelectObject(HpDC, hPen)

        'colocação dos deltas de 1 ppm
        XPic = Round((XnmrHz(NInic) / SFMeu - FdeltaST) * XMult)

        Y1 = HeightAd + BaseLine + 8

        X2 = XPic
        Y2 = HeightAd + BaseLine + 17

        MoveToEx(HpDC, XPic, Y1, NulPoint)
        LineTo(HpDC, X2, Y2)

        NumStr = CStr(FdeltaST)
        NumLen = Len(NumStr)
        ' Shifting left by 2.5 units per character roughly centres the label under the tick.
        TextOut(HpDC, X2 - NumLen * 2.5, Y2, NumStr, Len(NumStr))

        For i = 1 To Int((XnmrHz(NInic) - XnmrHz(NFin)) / SFMeu)
            XPic = Round((XnmrHz(NInic) / SFMeu - FdeltaST + i) * XMult)

            X2 = XPic

            MoveToEx(HpDC, XPic, Y1, NulPoint)
            LineTo(HpDC, X2, Y2)

            NumStr = CStr(FdeltaST - i)
            NumLen = Len(NumStr)

            TextOut(HpDC, X2 - NumLen * 2.5, Y2, NumStr, Len(NumStr))
        Next i

        'colocação dos deltas de 0.1 ppm
        NInt = i
        If NInt <= 14 Then
            SelectObject(HpDC, hFontOld)
            DeleteObject(hFont1)


            heigth = -11
            width = 0
            Escapement = 0
            Orientation = 0
            weight = 400
            Italic = 0
            Underline = 0
            StrikeOut = 0
            CharSet = 0
            OutputPrecision = OUT_DEFAULT_PRECIS
            ClipPrecision = CLIP_DEFAULT_PRECIS
            quality = DEFAULT_QUALITY
            PitchAndFamily = DEFAULT_PITCH Or FF_DONTCARE
            FacNam = "Times New Roman"
            hFont1 = CreateFont(heigth, width, Escapement, Orientation, weight, Italic, Underline, StrikeOut, CharSet, OutputPrecision, ClipPrecision, quality, PitchAndFamily, FacNam)

            SelectObject(HpDC, hFont1)
            For i = 0 To Int((XnmrHz(NInic) - XnmrHz(NFin)) / SFMeu * 10)
                XPic = Round((XnmrHz(NInic) / SFMeu - Fdelta01ST + i / 10) * XMult)

                Y2 = HeightAd + BaseLine + 14

                X2 = XPic

                MoveToEx(HpDC, XPic, Y1, NulPoint)
                LineTo(HpDC, X2, Y2)

                If NInt < 4 Then
                    ' Adding 0.0001 before truncating stops a value such as 6.99999 from dropping
                    ' to 6.9. Only values with a nonzero tenth are labelled, because whole values
                    ' already have labels. Example: 7.0 gives resto 0 and is skipped, while 7.3
                    ' gives 0.3 and is labelled.
                    dvar = Int((Fdelta01ST - (i / 10) + 0.0001) * 10) / 10
                    resto = dvar - Int(dvar)
                    If resto >= 0.05 Then
                        vNintVar = CStr(dvar)
                        TextOut(HpDC, X2 - 6, Y2, vNintVar, Len(vNintVar))
                    End If
                End If

            Next i
        End If
        'colocação dos deltas de 0.01 ppm
        NInt = i
        If NInt <= 14 Then
            SelectObject(HpDC, hFontOld)
            DeleteObject(hFont1)
            heigth = -9
            width = 0
            Escapement = 0
            Orientation = 0
            weight = 400
            Italic = 0
            Underline = 0
            StrikeOut = 0
            CharSet = 0
            OutputPrecision = OUT_DEFAULT_PRECIS
            ClipPrecision = CLIP_DEFAULT_PRECIS
            quality = DEFAULT_QUALITY
            PitchAndFamily = DEFAULT_PITCH Or FF_DONTCARE
            FacNam = "Times New Roman"
            hFont1 = CreateFont(heigth, width, Escapement, Orientation, weight, Italic, Underline, StrikeOut, CharSet, OutputPrecision, ClipPrecision, quality, PitchAndFamily, FacNam)

            SelectObject(HpDC, hFont1)
            For i = 0 To Int((XnmrHz(NInic) - XnmrHz(NFin)) / SFMeu * 100)
                XPic = Round((XnmrHz(NInic) / SFMeu - Fdelta001ST + i / 100) * XMult)

                X2 = XPic

                Y2 = HeightAd + BaseLine + 11

                MoveToEx(HpDC, XPic, Y1, NulPoint)
                LineTo(HpDC, X2, Y2)

                If NInt < 4 Then
                    dvar = Int((Fdelta001ST - (i / 100) + 0.00001) * 100) / 100
                    ' This is the part beyond the tenths digit, so hundredth ticks that coincide
                    ' with a tenth are not labelled. Example: 7.35 gives 73.5 - 73 = 0.5 and is
                    ' labelled, while 7.30 gives 0 and is skipped.
                    resto = dvar * 10 - Int(dvar * 10 + 0.00001)
                    If resto >= 0.05 Then
                        vNintVar = CStr(dvar)
                        TextOut(HpDC, X2 - 6, Y2, vNintVar, Len(vNintVar))
                    End If

                End If

            Next i
        End If
        'colocação dos deltas de 0.001 ppm
        NInt = i
        If NInt <= 14 Then
            SelectObject(HpDC, hFontOld)
            DeleteObject(hFont1)
            heigth = -8
            width = 0
            Escapement = 0
            Orientation = 0
            weight = 400
            Italic = 0
            Underline = 0
            StrikeOut = 0
            CharSet = 0
            OutputPrecision = OUT_DEFAULT_PRECIS
            ClipPrecision = CLIP_DEFAULT_PRECIS
            quality = DEFAULT_QUALITY
            PitchAndFamily = DEFAULT_PITCH Or FF_DONTCARE
            FacNam = "Times New Roman"
            hFont1 = CreateFont(heigth, width, Escapement, Orientation, weight, Italic, Underline, StrikeOut, CharSet, OutputPrecision, ClipPrecision, quality, PitchAndFamily, FacNam)

            SelectObject(HpDC, hFont1)
            For i = 0 To Int((XnmrHz(NInic) - XnmrHz(NFin)) / SFMeu * 1000)
                XPic = Round((XnmrHz(NInic) / SFMeu - Fdelta0001ST + i / 1000) * XMult)

                X2 = XPic

                Y2 = HeightAd + BaseLine + 10

                MoveToEx(HpDC, XPic, Y1, NulPoint)
                LineTo(HpDC, X2, Y2)

                If NInt < 4 Then
                    dvar = Int((Fdelta0001ST - (i / 1000) + 0.00001) * 1000) / 1000
                    ' Same test one digit further: values that are whole hundredths are not
                    ' labelled again at the thousandth level.
                    resto = dvar * 100 - Int(dvar * 100 + 0.00001)
                    If resto >= 0.05 Then
                        vNintVar = CStr(dvar)
                        TextOut(HpDC, X2 - 6, Y2, vNintVar, Len(vNintVar))
                    End If
                End If

            Next i
        End If

        'restaurar variáveis originais
        SelectObject(HpDC, hPenOld)
        DeleteObject(hPen)

        SelectObject(HpDC, hFontOld)
        DeleteObject(hFont1)

    End Sub

    ''' <summary>
    ''' System.Drawing renderer. It follows the same geometry and tick rules as GrafMesmoWnd, but it
    ''' draws into the shared Pic1 bitmap and then shows that bitmap in PictureBox1. Callers pass 0
    ''' for both arguments, so the plot starts at BaseLine with no extra vertical offset.
    ''' </summary>
    Sub GrafMesmoVB(ByRef HpDC As IntPtr, ByRef HeightAd As Integer)
        Dim drawFont As Drawing.Font

        'definir o novo Pic1
        Dim newPic1 As Graphics
        newPic1 = Graphics.FromImage(Pic1)
        ' Clearing first removes the previous frame, because Pic1 is reused across redraws.
        newPic1.Clear(PictureBox1.BackColor)

        'using VB COMMMANDS
        Dim i As Integer, YPic As Single, XPic As Single, NInt As Short

        Dim dvar As Double, resto As Double
        Dim resto2 As Single
        Dim vNintVar As String
        Dim NumStr As String
        Dim NumLen As Short

        '-----------------------------------desenhar o espectro
        'moveto inicial
        Dim X1 As Single, Y1 As Single, X2 As Single, Y2 As Single
        Y1 = HeightAd + BaseLine - Ygraf(NInic) * Ymultexp
        X1 = 0


        ' From here to the end, any runtime error skips the failing statement and execution
        ' continues. A point outside the bitmap therefore does not stop the redraw.
        On Error Resume Next
        Pic1.SetPixel(X1, Y1, Color.Black)

        ' DrawLine needs both end points, so X1 and Y1 carry the previous point instead of a
        ' device current position.
        If GrLine Or GrBigPointsLine Then
            For i = NInic + 1 To NFin
                YPic = HeightAd + BaseLine - Ygraf(i) * Ymultexp
                XPic = (i - NInic) * NMultexp
                newPic1.DrawLine(Pens.Black, X1, Y1, XPic, YPic)
                X1 = XPic
                Y1 = YPic
            Next i
        ElseIf GrPoints Then
            For i = NInic + 1 To NFin
                YPic = HeightAd + BaseLine - Ygraf(i) * Ymultexp
                XPic = (i - NInic) * NMultexp
                ' Bitmap.SetPixel rejects coordinates outside the image, so point drawing stops
                ' before the right edge.
                If XPic >= Pic1.Width - 2 Then
                    Exit For
                End If
                Pic1.SetPixel(XPic, YPic, Color.Black)

            Next i
        ElseIf GrMediumPoints Then
            'primeiro ponto
            resto2 = 2
            XPic = 0 : YPic = HeightAd + BaseLine - Ygraf(NInic) * Ymultexp
            ' DrawEllipse takes the top-left corner and the width and height, so the width and
            ' height are 2 * resto2 to give the same circle that GDI's bounding box gives.
            newPic1.DrawEllipse(Pens.Black, XPic - resto2, YPic - resto2, 2 * resto2, 2 * resto2)
            For i = NInic + 1 To NFin
                XPic = (i - NInic) * NMultexp : YPic = HeightAd + BaseLine - Ygraf(i) * Ymultexp
                newPic1.DrawEllipse(Pens.Black, XPic - resto2, YPic - resto2, 2 * resto2, 2 * resto2)
            Next i
        End If

        If GrBigPoints Or GrBigPointsLine Then
            'primeiro ponto'
            resto2 = 3
            XPic = 0 : YPic = HeightAd + BaseLine - Ygraf(NInic) * Ymultexp
            newPic1.DrawEllipse(Pens.Black, XPic - resto2, YPic - resto2, 2 * resto2, 2 * resto2)
            For i = NInic + 1 To NFin
                XPic = (i - NInic) * NMultexp : YPic = HeightAd + BaseLine - Ygraf(i) * Ymultexp
                newPic1.DrawEllipse(Pens.Black, XPic - resto2, YPic - resto2, 2 * resto2, 2 * resto2)
            Next i
        End If

        '-------------------escalas
        If ReadWithAcqus Then
            '-------------------------
            'criar FONTE
            drawFont = New Drawing.Font("Times New Roman", 9, FontStyle.Regular, GraphicsUnit.Point)
            '---------------------------------------------

            'eixo x
            newPic1.DrawLine(Pens.Blue, 0, HeightAd + BaseLine + 8, PictureBox1.ClientRectangle.Width, HeightAd + BaseLine + 8)

            FdeltaST = Int(XnmrHz(NInic) / SFMeu)
            Fdelta01ST = Int(XnmrHz(NInic) / SFMeu * 10) / 10
            Fdelta001ST = Int(XnmrHz(NInic) / SFMeu * 100) / 100
            Fdelta0001ST = Int(XnmrHz(NInic) / SFMeu * 1000) / 1000
            List4.Items.Add("FdeltaST=" & CStr(FdeltaST))
            List4.Items.Add("Fdelta01ST=" & CStr(Fdelta01ST))
            XMult = PictureBox1.ClientRectangle.Width / ((XnmrHz(NInic) - XnmrHz(NFin)) / SFMeu)

            'num ponto genérico
            'POSICAO X EM FUNCAO DA MULTIPLICACAO e de FdeltaST
            XPic = Round((XnmrHz(NInic) / SFMeu - FdeltaST) * XMult)

            'tracinho de referencia e deltas tracinho de referencia e deltas
            '-------------------------------------------------------------
            Y1 = HeightAd + BaseLine + 8

            X2 = XPic
            Y2 = HeightAd + BaseLine + 17

            newPic1.DrawLine(Pens.Black, XPic, Y1, X2, Y2)

            NumStr = CStr(FdeltaST)
            NumLen = Len(NumStr)
            ' The label starts 2 + 3 * NumLen left of the tick so it sits roughly centred.
            newPic1.DrawString(NumStr, drawFont, Brushes.Black, X2 - 2 - 3 * NumLen, Y2)

            For i = 1 To Int((XnmrHz(NInic) - XnmrHz(NFin)) / SFMeu)
                XPic = Round((XnmrHz(NInic) / SFMeu - FdeltaST + i) * XMult)

                X2 = XPic

                newPic1.DrawLine(Pens.Black, XPic, Y1, X2, Y2)

                NumStr = CStr(FdeltaST - i)
                NumLen = Len(NumStr)

                newPic1.DrawString(NumStr, drawFont, Brushes.Black, X2 - 2 - 3 * NumLen, Y2)
            Next i

            'colocação dos deltas de 0.1 ppm
            NInt = i
            If NInt <= 14 Then
                drawFont.Dispose()
                ' The old font is disposed before it is replaced, because each tier makes a new
                ' Font object.
                drawFont = New Drawing.Font("Times New Roman", 8)
                For i = 0 To Int((XnmrHz(NInic) - XnmrHz(NFin)) / SFMeu * 10)
                    XPic = Round((XnmrHz(NInic) / SFMeu - Fdelta01ST + i / 10) * XMult)

                    Y2 = HeightAd + BaseLine + 14

                    X2 = XPic

                    newPic1.DrawLine(Pens.Black, XPic, Y1, X2, Y2)

                    If NInt < 4 Then
                        dvar = Int((Fdelta01ST - (i / 10) + 0.0001) * 10) / 10
                        resto = dvar - Int(dvar)
                        If resto >= 0.05 Then
                            vNintVar = CStr(dvar)
                            newPic1.DrawString(vNintVar, drawFont, Brushes.Black, X2 - 9, Y2)
                        End If
                    End If

                Next i
            End If
            'colocação dos deltas de 0.01 ppm
            NInt = i
            If NInt <= 14 Then
                drawFont.Dispose()
                drawFont = New Drawing.Font("Times New Roman", 7)
                For i = 0 To Int((XnmrHz(NInic) - XnmrHz(NFin)) / SFMeu * 100)
                    XPic = Round((XnmrHz(NInic) / SFMeu - Fdelta001ST + i / 100) * XMult)

                    X2 = XPic

                    Y2 = HeightAd + BaseLine + 11

                    newPic1.DrawLine(Pens.Black, XPic, Y1, X2, Y2)

                    If NInt < 4 Then
                        dvar = Int((Fdelta001ST - (i / 100) + 0.00001) * 100) / 100
                        resto = dvar * 10 - Int(dvar * 10 + 0.00001)
                        If resto >= 0.05 Then
                            vNintVar = CStr(dvar)
                            newPic1.DrawString(vNintVar, drawFont, Brushes.Black, X2 - 9, Y2)
                        End If

                    End If

                Next i
            End If
            'colocação dos deltas de 0.001 ppm
            NInt = i
            If NInt <= 14 Then
                drawFont.Dispose()
                drawFont = New Drawing.Font("Times New Roman", 6)
                For i = 0 To Int((XnmrHz(NInic) - XnmrHz(NFin)) / SFMeu * 1000)
                    XPic = Round((XnmrHz(NInic) / SFMeu - Fdelta0001ST + i / 1000) * XMult)

                    X2 = XPic

                    Y2 = HeightAd + BaseLine + 10

                    newPic1.DrawLine(Pens.Black, XPic, Y1, X2, Y2)

                    If NInt < 4 Then
                        dvar = Int((Fdelta0001ST - (i / 1000) + 0.00001) * 1000) / 1000
                        resto = dvar * 100 - Int(dvar * 100 + 0.00001)
                        If resto >= 0.05 Then
                            vNintVar = CStr(dvar)
                            newPic1.DrawString(vNintVar, drawFont, Brushes.Black, X2 - 10, Y2)
                        End If
                    End If

                Next i

            End If
            drawFont.Dispose()
        End If

        'show the picture in the picture box
        PictureBox1.Image = Pic1
        PictureBox1.Refresh()
        newPic1.Dispose()

    End Sub

    Private Sub Form2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The Label16–Label17 pair spans from Label16.Left to the right edge of Label17. Label16
        ' is moved so that this span is centred under PictureBox2.
        Label16.Left = CInt(PictureBox2.Width / 2 + PictureBox2.Left - (Label17.Left + Label17.Width - Label16.Left) / 2)
        Label17.Left = Label16.Left + 13

        GrLine = True
        'definir o novo Pic1
        Pic1 = New System.Drawing.Bitmap(PictureBox1.Width, PictureBox1.Height)
        PictureBox1.Image = Pic1
        RefWidth = 240
        ModeAPI = False
        ModeVB = True
        Button4.Enabled = False
        ToolStripButton13.Enabled = False
        Label6.Visible = False
        Label8.Visible = False
        Label4.Visible = False
        Label9.Visible = False
        Label14.Visible = False
        Label15.Visible = False
        FirstSpectrumOpen = False

    End Sub

    ''' <summary>
    ''' Zooms in by trimming Diffnum / 10 from each end. Example: NInic 1 and NFin 101 become 11 and
    ''' 91. VB's / gives a Double that is rounded when stored in an Integer.
    ''' </summary>
    Private Sub Command12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command12.Click
        Dim LastNInic As Integer
        Dim Diffnum As Integer, LastNFin As Integer
        LastNInic = NInic : LastNFin = NFin

        'função escalamento
        Diffnum = NFin - NInic
        NInic = NInic + Diffnum / 10
        NFin = NFin - Diffnum / 10

        ' If fewer than 7 points would remain, the window is restored and the zoom-in controls are
        ' disabled. This keeps NFin - NInic from reaching zero in the NMultexp division.
        If NFin - NInic < 7 Then
            NInic = LastNInic : NFin = LastNFin
            Command12.Enabled = False
            ToolStripButton9.Enabled = False
        End If

        ' NMultexp is recomputed so that NFin lands on the right edge of the picture.
        NMultexp = PictureBox1.ClientRectangle.Width / (NFin - NInic)

        ScrollActive = False
        HScrollBar1.Minimum = 0
        ' HScrollBar1.Value is NInic - 1, and the scroll handler adds the 1 back.
        HScrollBar1.Maximum = NPont - 1 - (NFin - NInic + 1)
        HScrollBar1.Value = NInic - 1

        If ModeAPI Then
            GrafMesmo(PictureBox1)
        ElseIf ModeVB Then
            Call GrafMesmoVB(0, 0)
        End If

        PictureBox1.Focus()
        ScrollActive = True
        HScrollBar1.Enabled = True
        Command13.Enabled = True
        Command3.Enabled = True
        ToolStripButton2.Enabled = True
        ToolStripButton10.Enabled = True
    End Sub

    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        ' ScrollActive is False while the zoom handlers reconfigure the bar, and this handler
        ' ignores scroll events during that time.
        If ScrollActive = False Then Exit Sub

        Dim intervalo As Integer
        intervalo = NFin - NInic

        ' Scrolling keeps the window width and moves only its start.
        NInic = HScrollBar1.Value + 1

        NFin = NInic + intervalo

        If ModeAPI Then
            GrafMesmo(PictureBox1)
        ElseIf ModeVB Then
            Call GrafMesmoVB(0, 0)
        End If

    End Sub

    ''' <summary>
    ''' Zooms out by Diffnum / 10 on each side, clamped to the range 1..NPont. Example: NInic 3 and
    ''' NFin 99 with NPont 100 give Diffnum 96 and a step of 10 after rounding, so the window
    ''' becomes 1..100.
    ''' </summary>
    Private Sub Command13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command13.Click
        Dim Diffnum As Integer

        Command12.Enabled = True
        ToolStripButton9.Enabled = True

        'função escalamento
        Diffnum = NFin - NInic
        NInic = NInic - Diffnum / 10
        If NInic < 1 Then
            NInic = 1
        End If

        NFin = NFin + Diffnum / 10
        If NFin > NPont Then
            NFin = NPont
        End If
        ' Once the window reaches the last point, it is widened to the full range.
        If NFin = NPont Then
            NInic = 1
        End If
        NMultexp = PictureBox1.ClientRectangle.Width / (NFin - NInic)

        ScrollActive = False
        ' At full range there is nothing to scroll or zoom out to, so those controls are disabled.
        ' Otherwise the bar is resynchronised to the new window.
        If NFin = NPont And NInic = 1 Then
            HScrollBar1.Enabled = False
            Command13.Enabled = False
            ToolStripButton10.Enabled = False
            Command3.Enabled = False
            ToolStripButton2.Enabled = False
        Else
            HScrollBar1.Minimum = 0
            HScrollBar1.Maximum = NPont - 1 - (NFin - NInic + 1)
            HScrollBar1.Value = NInic - 1
            ScrollActive = True
        End If

        If ModeAPI Then
            GrafMesmo(PictureBox1)
        ElseIf ModeVB Then
            Call GrafMesmoVB(0, 0)
        End If
        PictureBox1.Focus()
    End Sub

    Private Sub Command10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command10.Click
        'função Yexpand
        Ymultexp = Ymultexp * 1.5

        If ModeAPI Then
            GrafMesmo(PictureBox1)
        ElseIf ModeVB Then
            Call GrafMesmoVB(0, 0)
        End If
        PictureBox1.Focus()
    End Sub

    Private Sub Command11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command11.Click
        'função Yreduce
        Ymultexp = Ymultexp / 1.5

        If ModeAPI Then
            GrafMesmo(PictureBox1)
        ElseIf ModeVB Then
            Call GrafMesmoVB(0, 0)
        End If
        PictureBox1.Focus()
    End Sub

    ''' <summary>
    ''' Resets to the full range with the base scales Nmult and Ymult. It leaves only zoom-in
    ''' enabled, matching the state Command13 sets at full range.
    ''' </summary>
    Private Sub Command3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command3.Click
        NMultexp = Nmult
        NInic = 1 : NFin = NPont
        HScrollBar1.Enabled = False
        Command13.Enabled = False
        ToolStripButton10.Enabled = False
        Command3.Enabled = False
        ToolStripButton2.Enabled = False

        YmultVar = Ymult
        Ymultexp = Ymult
        If ModeAPI Then
            GrafMesmo(PictureBox1)
        ElseIf ModeVB Then
            Call GrafMesmoVB(0, 0)
        End If
        PictureBox1.Focus()
        Command12.Enabled = True
    End Sub

End Class
