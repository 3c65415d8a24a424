' Loads a spectrum's acquisition parameters, builds its frequency axis, locates a reference peak
' and sets the scale factors used to draw the spectrum in PictureBox1. ReadAcqusFile searches up
' from the chosen file for acqus and fills O1, SFO1, SWh and TD. LittleBig then picks the little-
' or big-endian copy of the data as Ygraf, fills XnmrHz from those parameters and calls
' FindAdjReference. FindAdjReference and FindAdjReferenceGeral act only when ReadWithAcqus is set.
' In these routines each redraw goes to GrafMesmo if ModeAPI is set, otherwise to GrafMesmoVB if
' ModeVB is set.
Option Strict Off
Option Explicit On
Partial Public Class Form2
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Intensities decoded as little-endian, used from index 1 to NPont; LittleBig copies them into
	''' Ygraf when BigEnd is False.
	''' </summary>
	Dim Ynmr() As Integer
	''' <summary>
	''' The same intensities decoded as big-endian, copied into Ygraf when BigEnd is True.
	''' </summary>
	Dim YnmrBE() As Integer
	Dim Ynmrmax As Integer
	Dim YnmrBEmax As Integer
	''' <summary>
	''' Range of whichever copy LittleBig chose; Grafico divides the plot height by Ymaxgraf minus
	''' Ymingraf.
	''' </summary>
	Dim Ymaxgraf As Integer
	Dim Ynmrmin As Integer
	Dim YnmrBEmin As Integer
	Dim Ymingraf As Integer
	''' <summary>
	''' Pixels per point for the whole spectrum, whereas NMultexp holds pixels per point for the
	''' current view NInic..NFin.
	''' </summary>
	Dim Nmult As Double
	Dim Ymult As Double
	Dim YmultVar As Double
	Dim BaseLine As Integer
	Dim BigEnd As Boolean
	''' <summary>
	''' First visible point index; Grafico resets NInic..NFin to 1..NPont and FindAdjReferenceGeral
	''' narrows them to a window.
	''' </summary>
	Dim NInic As Integer
	Dim NFin As Integer
	Dim NMultexp As Double
	Dim Ymultexp As Double
	Dim FileNotFound As Boolean
	''' <summary>
	''' When False, both reference routines return without doing anything.
	''' </summary>
	Dim ReadWithAcqus As Boolean
	Dim Nucleus As String
	Dim O1 As Double
	Dim SFO1 As Double
	Dim SFMeu As Double
	Dim Solvent As String
	Dim SW As Double
	Dim SWh As Double
	Dim TD As Integer
	Dim FirstPointHz As Double
	Dim LastPointHz As Double
	Dim FirstPointDelta As Double
	Dim LastPointDelta As Double
	Dim NTMS As Integer
	Dim TMSHz As Double
	''' <summary>
	''' Cleared while FindAdjReferenceGeral sets the scrollbar range and position, then set True
	''' again.
	''' </summary>
	Dim ScrollActive As Boolean
	Dim ModeVB As Boolean
	Dim ModeAPI As Boolean
	
	Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
	Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
	Friend WithEvents HScrollBar1 As System.Windows.Forms.HScrollBar
	Public WithEvents Command13 As System.Windows.Forms.Button
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents List4 As System.Windows.Forms.ListBox
	Friend WithEvents ListView1 As System.Windows.Forms.ListView
	
	Public Sub ReadAcqusFile()
		Dim FTitle As String
		Dim strSearch As System.IO.DirectoryInfo
		Dim file As System.IO.FileInfo
		Dim files() As System.IO.FileInfo
		Dim item As System.Windows.Forms.ListViewItem
		Dim Header As System.Windows.Forms.ColumnHeader
		Dim MaxFiles As Short
		Dim I As Integer
		Dim C1 As String
		Dim DByte As Byte
		
		List4.Items.Clear()
		
		MaxFiles = 0
		FileNotFound = True
		FTitle = OpenFileDialog1.FileName
		' The first pass looks in the folder holding the selected file and each later pass moves
		' one level up; four folders are tried before MaxFiles reaches 5 and the error is shown
		' with FileNotFound still True.
		Do 
			MaxFiles = MaxFiles + 1
			If MaxFiles = 5 Then
				FileNotFound = True
				MsgBox("Cannot open, unable to find file acqus!", MsgBoxStyle.Critical, "Error!")
				Exit Sub
			End If
			
			' If FTitle has no separator left, it stays unchanged and the same folder is listed
			' again.
			For I = Len(FTitle) To 1 Step - 1
				If Mid(FTitle, I, 1) = IO.Path.DirectorySeparatorChar Then
					FTitle = Mid(FTitle, 1, I - 1)
					Exit For
				End If
			Next 
			
			ListView1.Clear()
			Header = New System.Windows.Forms.ColumnHeader
			Header.Text = "File name"
			Header.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
			Header.Width = 200
			ListView1.Columns.Add(Header)
			strSearch = New System.IO.DirectoryInfo(FTitle)
			files = strSearch.GetFiles
			If Not files Is Nothing Then
				For Each file In files
					item = New System.Windows.Forms.ListViewItem(file.Name)
					item.SubItems.Add(file.FullName)
					ListView1.Items.Add(item)
				Next 
			End If
			
			For I = 1 To ListView1.Items.Count
				' The match is exact and case-sensitive against the file names just listed.
				If ListView1.Items.Item(I - 1).Text = "acqus" Then
					FileNotFound = False
					Exit For
				End If
			Next 
		Loop While FileNotFound
		
		FileOpen(2, FTitle & "\acqus", OpenMode.Binary, OpenAccess.Read)
		
		FileNotFound = False
		List4.Items.Add(FTitle & "\acqus")
		
		C1 = ""
		
		' Bytes are gathered into C1 until a line feed (10), which is dropped before the line is
		' matched against parameter keys.
		Do While Not EOF(2)
			FileGet(2, DByte)
			C1 = C1 & Chr(DByte)
			If DByte = 10 Then
				C1 = Mid(C1, 1, Len(C1) - 1)
				
				' The value starts after the key, its equals sign and a space: position 10 for
				' 8-character keys such as "##$NUC1=", position 8 for "##$O1=", "##$SW=" and
				' "##$TD=", and 13 for "##$SOLVENT=".
				If Mid(C1, 1, 7) = "##$NUC1" Then
					List4.Items.Add(C1)
					C1 = Mid(C1, 10, Len(C1) - 9)
					Nucleus = C1
					List4.Items.Add("Nucleus=" & Nucleus)
				ElseIf Mid(C1, 1, 5) = "##$O1" Then 
					List4.Items.Add(C1)
					C1 = Mid(C1, 8, Len(C1) - 7)
					O1 = Val(C1)
					List4.Items.Add("O1=" & CStr(O1))
				ElseIf Mid(C1, 1, 7) = "##$SFO1" Then 
					List4.Items.Add(C1)
					C1 = Mid(C1, 10, Len(C1) - 9)
					SFO1 = Val(C1)
					List4.Items.Add("SFO1=" & CStr(SFO1))
					'Solvent =====================
				ElseIf Mid(C1, 1, 10) = "##$SOLVENT" Then 
					List4.Items.Add(C1)
					C1 = Mid(C1, 13, Len(C1) - 12)
					Solvent = C1
					List4.Items.Add("Solvent=" & Solvent)
					'SW ===========================
				ElseIf Mid(C1, 1, 6) = "##$SW=" Then 
					List4.Items.Add(C1)
					C1 = Mid(C1, 8, Len(C1) - 7)
					SW = Val(C1)
					List4.Items.Add("SW=" & CStr(SW))
					'SWh ==========================
				ElseIf Mid(C1, 1, 7) = "##$SW_h" Then 
					List4.Items.Add(C1)
					C1 = Mid(C1, 10, Len(C1) - 9)
					SWh = Val(C1)
					List4.Items.Add("SWh=" & CStr(SWh))
					'TD ===========================
				ElseIf Mid(C1, 1, 5) = "##$TD" Then 
					List4.Items.Add(C1)
					C1 = Mid(C1, 8, Len(C1) - 7)
					TD = Val(C1)
					List4.Items.Add("TD=" & CStr(TD))
					' Reading stops at the first TD line, so keys after it are never parsed;
					' without a TD line the loop runs to end of file.
					Exit Do
				End If
				C1 = ""
			End If
		Loop 
		
		FileClose(2)
		
		' The spectrum spans SWh centred on O1. For example, O1 = 2000 and SWh = 8000 give 6000
		' and -2000 Hz, which become 15 and -5 ppm when SFO1 = 400.
		FirstPointHz = O1 + SWh / 2
		LastPointHz = O1 - SWh / 2
		List4.Items.Add("FirstPointHz=" & CStr(FirstPointHz))
		List4.Items.Add("LastPointHz=" & CStr(LastPointHz))
		FirstPointDelta = FirstPointHz / SFO1
		LastPointDelta = LastPointHz / SFO1
		List4.Items.Add("FirstPointDelta=" & CStr(FirstPointDelta))
		List4.Items.Add("LastPointDelta=" & CStr(LastPointDelta))
		' O1 is in Hz and SFO1 in MHz, so O1 / 1000000 converts units: with SFO1 = 400.002 and O1
		' = 2000, SFMeu = 400.
		SFMeu = SFO1 - O1 / 1000000
		List4.Items.Add("SFMeu=" & CStr(SFMeu))
		
	End Sub
	
	Public Sub FindTitle()
		Dim J As String
		Dim Title As String
		
		J = OpenFileDialog1.FileName
		
		' Trailing path parts named "1r", "1" or "pdata" are removed one at a time, and the first
		' other name returned by LastName becomes the title.
		Do 
			Title = LastName(J)
			If Title = "1r" Or Title = "1" Or Title = "pdata" Then
				J = RemoveLast(J)
			Else
				Exit Do
			End If
		Loop 
		
		Label10.Text = Title
		
	End Sub
	
	Public Sub LittleBig()
		Dim I As Integer
		
		If BigEnd Then
			For I = 1 To NPont
				Ygraf(I) = YnmrBE(I)
			Next 
			Ymaxgraf = YnmrBEmax
			Ymingraf = YnmrBEmin
			Label13.Text = "Big endian"
		Else
			For I = 1 To NPont
				Ygraf(I) = Ynmr(I)
			Next 
			Ymaxgraf = Ynmrmax
			Ymingraf = Ynmrmin
			Label13.Text = "Little endian"
		End If
		
		List4.Items.Add("NPont=" & CStr(NPont))
		
		' For example, SWh = 8000 and NPont = 8001 give 1 Hz per point, and XnmrHz(NPont) comes
		' out equal to LastPointHz.
		HzPerPoint = SWh / (NPont - 1)
		List4.Items.Add("HzPerPoint=" & CStr(HzPerPoint))
		
		ReDim XnmrHz(NPont)
		XnmrHz(1) = FirstPointHz
		For I = 2 To NPont
			XnmrHz(I) = FirstPointHz - (I - 1) * HzPerPoint
		Next 
		List4.Items.Add("LastPoint=" & CStr(XnmrHz(NPont)))
		
		FindAdjReference()
		
	End Sub
	
	Public Sub FindAdjReference()
		Dim N As Integer
		Dim II As Short
		Dim III As Integer
		Dim TMSHzProv(200) As Double
		Dim YgrafPeakProv(200) As Integer
		Dim NPeaks As Short
		Dim Ypeak As Double
		
		If Not ReadWithAcqus Then Exit Sub
		
		'Ache o maior pico na região de ajuste ===========
		N = Int(NPont / 2 + O1 / HzPerPoint)
		
		II = 0
		For III = N - RefWidth / 2 To N + RefWidth / 2
			' A point counts as a peak only if it is strictly higher than both neighbours; at most
			' 200 peaks fit the temporary arrays.
			If Ygraf(III) > Ygraf(III - 1) And Ygraf(III) > Ygraf(III + 1) Then
				II = II + 1
				YgrafPeakProv(II) = III
				TMSHzProv(II) = FirstPointHz - (III - 1) * HzPerPoint
				
				List4.Items.Add("TMSHzProv(" & CStr(II) & ")=" & CStr(TMSHzProv(II)))
				List4.Items.Add("XnmrHz(" & CStr(III) & ")=" & CStr(XnmrHz(III)))
				List4.Items.Add("Ygraf(" & CStr(III) & ")=" & CStr(Ygraf(III)))
				
			End If
		Next 
		
		NPeaks = II
		List4.Items.Add("NumberOfPeaks=" & CStr(NPeaks))
		
		Ypeak = 0
		' Because Ypeak starts at 0, only peaks above zero can win; with no such peak, NTMS and
		' TMSHz keep their earlier values.
		For II = 1 To NPeaks
			If Ygraf(YgrafPeakProv(II)) > Ypeak Then
				NTMS = YgrafPeakProv(II)
				Ypeak = Ygraf(NTMS)
				TMSHz = XnmrHz(NTMS)
			End If
		Next 
		
		List4.Items.Add("NTMS=" & CStr(NTMS))
		List4.Items.Add("TMSHz=" & CStr(TMSHz))
		List4.Items.Add("Ygraf(NTMS)=" & CStr(Ygraf(NTMS)))
		
		If AutoAdjust Then
			' Subtracting TMSHz moves the chosen peak to 0 Hz on the axis before the plot is
			' redrawn.
			For III = 1 To NPont
				XnmrHz(III) = XnmrHz(III) - TMSHz
			Next 
			Label5.Text = "Reference: TMS (0.00 ppm)"
			If ModeAPI Then
				GrafMesmo(PictureBox1)
			ElseIf ModeVB Then 
				GrafMesmoVB(0, 0)
			End If
		End If
		
	End Sub
	
	Public Sub FindAdjReferenceGeral()
		Dim NTMSNew As Integer
		Dim III As Integer
		Dim N As Integer
		Dim Dif As Double
		Dim HzRef As Double
		
		If Not ReadWithAcqus Then Exit Sub
		
		'Ache o maior pico na região de ajuste ===========
		N = Int(NPont / 2 + O1 / HzPerPoint)
		' RefValue is in ppm, so multiplying by SFO1 in MHz gives Hz.
		HzRef = RefValue * SFO1
		' A higher frequency means a lower index, so the estimate moves left of the 0 Hz point N
		' by HzRef / HzPerPoint points.
		NTMSNew = Int(N - HzRef / HzPerPoint)
		
		If Label5.Text <> "Reference: None" Then
			' When the axis has a reference, the point nearest HzRef replaces the estimate, but
			' only if it lies within 10000 Hz of it.
			Dif = 10000
			For III = 1 To NPont
				If Math.Abs(XnmrHz(III) - HzRef) < Dif Then
					Dif = Math.Abs(XnmrHz(III) - HzRef)
					NTMSNew = III
				End If
			Next 
		End If
		
		NInic = CInt(NTMSNew - RefWidth / 2)
		NFin = CInt(NTMSNew + RefWidth / 2)
		
		' The zoom is applied only if the whole window lies inside 1..NPont.
		If NInic >= 1 And NFin <= NPont Then
			NMultexp = PictureBox1.ClientRectangle.Width / (NFin - NInic)
			ScrollActive = False
			HScrollBar1.Minimum = 0
			' For example, NPont = 8001, NInic = 5900 and NFin = 6100 give Maximum = 7799 and
			' Value = 5899; the scrollbar value is a zero-based start point.
			HScrollBar1.Maximum = NPont - 1 - (NFin - NInic + 1)
			HScrollBar1.Value = NInic - 1
			If ModeAPI Then
				GrafMesmo(PictureBox1)
			ElseIf ModeVB Then 
				GrafMesmoVB(0, 0)
			End If
			ScrollActive = True
			HScrollBar1.Enabled = True
			Command13.Enabled = True
		End If
		
	End Sub
	
	
	Public Sub Grafico()
		Dim YFactor As Single
		
		Nmult = PictureBox1.ClientRectangle.Width / (NPont - 1)
		
		YFactor = Val(TextBox1.Text)
		' Val returns 0 for empty or non-numeric text, which sets Ymult to 0.
		Ymult = YFactor * PictureBox1.ClientRectangle.Height / (Ymaxgraf - Ymingraf)
		
		' Row of zero intensity with a 5% top margin: height 400, YFactor 1, Ymaxgraf 1000 and
		' Ymingraf -1000 give Ymult 0.2 and BaseLine 220.
		BaseLine = Ymult * Ymaxgraf + 0.05 * PictureBox1.ClientRectangle.Height
		
		'X total ============================================================
		NMultexp = Nmult
		NInic = 1
		NFin = NPont
		'Y total ============================================================
		YmultVar = Ymult
		Ymultexp = Ymult
		
		If ModeAPI Then
			GrafMesmo(PictureBox1)
		ElseIf ModeVB Then 
			GrafMesmoVB(0, 0)
		End If
		
	End Sub
	
	
	Public Sub GrafMesmo(ByRef PicOb As Object)
		Dim DC As IntPtr
		
		PicOb.Image = Nothing
		
		' Pending messages are processed so the cleared image is painted before drawing starts on
		' the window's device context.
		System.Windows.Forms.Application.DoEvents()
		
		' GetDC must be paired with the ReleaseDC below once GrafMesmoWnd has finished drawing.
		DC = GetDC(PicOb.Handle)
		
		GrafMesmoWnd(DC, 0, PicOb)
		
		ReleaseDC(PicOb.Handle, DC)
		
	End Sub
	
	Public Sub GrafMesmoSemApagar(ByRef PicOb As Object)
		Dim DC As IntPtr
		
		' Same as GrafMesmo but without clearing the image first, so the new drawing is laid over
		' what is already shown.
		DC = GetDC(PicOb.Handle)
		
		GrafMesmoWnd(DC, 0, PicOb)
		
		ReleaseDC(PicOb.Handle, DC)
		
	End Sub
	
End Class
