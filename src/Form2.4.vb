' Handles the spectrum window's menus, toolbar and mouse input, and redraws the plot through
' GrafMesmo when ModeAPI is set or GrafMesmoVB when ModeVB is set. Shared state, chiefly the
' visible point range NInic..NFin, the pixels-per-point factor NMultexp, the hovered point Npos
' and the mode flags, ties the handlers together. An expansion needs three steps in order: a left
' MouseDown stores Xexp1 and shows Form3 as the selection overlay, MouseUp stores Xexp2 and
' enables the zoom buttons, and Button4_Click turns both pixels into a new point range. Copy
' builds an enhanced metafile of the plot and its captions and places it on the clipboard.
Option Strict Off
Option Explicit On
Partial Public Class Form2
    Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' End stops the whole program at once rather than just closing this form.
	''' </summary>
	Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
		End
	End Sub
	
	''' <summary>
	''' Each toolbar button here calls the handler of its menu item or command button directly, so
	''' both controls share one code path.
	''' </summary>
	Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
		OpenToolStripMenuItem_Click(OpenToolStripMenuItem, New System.EventArgs())
	End Sub
	
	Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
		Command3_Click(Command3, New System.EventArgs())
	End Sub
	
	Private Sub ToolStripButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton9.Click
		Command12_Click(Command12, New System.EventArgs())
	End Sub
	
	Private Sub ToolStripButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton10.Click
		Command13_Click(Command13, New System.EventArgs())
	End Sub
	
	Private Sub ToolStripButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton11.Click
		Command10_Click(Command10, New System.EventArgs())
	End Sub
	
	Private Sub ToolStripButton12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton12.Click
		Command11_Click(Command11, New System.EventArgs())
	End Sub
	
	''' <summary>
	''' Each of the five plot-style handlers sets its own menu item and flag and clears the other
	''' four, so exactly one style stays selected. It then mirrors that choice on ToolStripButton3
	''' (line), 4 (points), 6 (medium points), 7 (big points) or 8 (big points with line).
	''' </summary>
	Private Sub LineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LineToolStripMenuItem.Click
		
		LineToolStripMenuItem.Checked = True
		GrLine = True
		PointsToolStripMenuItem.Checked = False
		GrPoints = False
		BigPointsToolStripMenuItem.Checked = False
		GrBigPoints = False
		BigPointsLineToolStripMenuItem.Checked = False
		GrBigPointsLine = False
		MediumPointsToolStripMenuItem.Checked = False
		GrMediumPoints = False
		
		ToolStripButton3.Checked = True
		ToolStripButton4.Checked = False
		ToolStripButton6.Checked = False
		ToolStripButton7.Checked = False
		ToolStripButton8.Checked = False
		
		' The plot is redrawn with whichever renderer is active; if neither mode flag is set,
		' nothing is redrawn.
		If ModeAPI Then
			GrafMesmo(PictureBox1)
		ElseIf ModeVB Then 
			GrafMesmoVB(0, 0)
		End If
	End Sub
	
	Private Sub PointsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PointsToolStripMenuItem.Click
		
		LineToolStripMenuItem.Checked = False
		GrLine = False
		PointsToolStripMenuItem.Checked = True
		GrPoints = True
		BigPointsToolStripMenuItem.Checked = False
		GrBigPoints = False
		BigPointsLineToolStripMenuItem.Checked = False
		GrBigPointsLine = False
		MediumPointsToolStripMenuItem.Checked = False
		GrMediumPoints = False
		
		ToolStripButton3.Checked = False
		ToolStripButton4.Checked = True
		ToolStripButton6.Checked = False
		ToolStripButton7.Checked = False
		ToolStripButton8.Checked = False
		
		If ModeAPI Then
			GrafMesmo(PictureBox1)
		ElseIf ModeVB Then 
			GrafMesmoVB(0, 0)
		End If
	End Sub
	
	Private Sub MediumPointsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MediumPointsToolStripMenuItem.Click
		
		MediumPointsToolStripMenuItem.Checked = True
		GrMediumPoints = True
		
		LineToolStripMenuItem.Checked = False
		GrLine = False
		PointsToolStripMenuItem.Checked = False
		GrPoints = False
		BigPointsToolStripMenuItem.Checked = False
		GrBigPoints = False
		BigPointsLineToolStripMenuItem.Checked = False
		GrBigPointsLine = False
		
		ToolStripButton3.Checked = False
		ToolStripButton4.Checked = False
		ToolStripButton6.Checked = True
		ToolStripButton7.Checked = False
		ToolStripButton8.Checked = False
		
		If ModeAPI Then
			GrafMesmo(PictureBox1)
		ElseIf ModeVB Then 
			GrafMesmoVB(0, 0)
		End If
	End Sub
	
	Private Sub BigPointsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BigPointsToolStripMenuItem.Click
		
		LineToolStripMenuItem.Checked = False
		GrLine = False
		PointsToolStripMenuItem.Checked = False
		GrPoints = False
		BigPointsToolStripMenuItem.Checked = True
		GrBigPoints = True
		BigPointsLineToolStripMenuItem.Checked = False
		GrBigPointsLine = False
		MediumPointsToolStripMenuItem.Checked = False
		GrMediumPoints = False
		
		ToolStripButton3.Checked = False
		ToolStripButton4.Checked = False
		ToolStripButton6.Checked = False
		ToolStripButton7.Checked = True
		ToolStripButton8.Checked = False
		
		If ModeAPI Then
			GrafMesmo(PictureBox1)
		ElseIf ModeVB Then 
			GrafMesmoVB(0, 0)
		End If
	End Sub
	
	Private Sub BigPointsLineToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BigPointsLineToolStripMenuItem.Click
		
		BigPointsLineToolStripMenuItem.Checked = True
		GrBigPointsLine = True
		LineToolStripMenuItem.Checked = False
		GrLine = False
		PointsToolStripMenuItem.Checked = False
		GrPoints = False
		BigPointsToolStripMenuItem.Checked = False
		GrBigPoints = False
		MediumPointsToolStripMenuItem.Checked = False
		GrMediumPoints = False
		
		ToolStripButton3.Checked = False
		ToolStripButton4.Checked = False
		ToolStripButton6.Checked = False
		ToolStripButton7.Checked = False
		ToolStripButton8.Checked = True
		
		If ModeAPI Then
			GrafMesmo(PictureBox1)
		ElseIf ModeVB Then 
			GrafMesmoVB(0, 0)
		End If
		
	End Sub
	
	''' <summary>
	''' The menu handler already sets this button's checked state along with the others.
	''' </summary>
	Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
		LineToolStripMenuItem_Click(LineToolStripMenuItem, New System.EventArgs())
	End Sub
	
	Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
		PointsToolStripMenuItem_Click(PointsToolStripMenuItem, New System.EventArgs())
		ToolStripButton4.Checked = True
	End Sub
	
	Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
		MediumPointsToolStripMenuItem_Click(MediumPointsToolStripMenuItem, New System.EventArgs())
	End Sub
	
	Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
		BigPointsToolStripMenuItem_Click(BigPointsToolStripMenuItem, New System.EventArgs())
	End Sub
	
	Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click
		BigPointsLineToolStripMenuItem_Click(BigPointsLineToolStripMenuItem, New System.EventArgs())
	End Sub
	
	Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
		
	End Sub
	
	''' <summary>
	''' A left click with any cursor but the peak cross starts an expansion selection. A right click
	''' cancels a selection, recentres on a peak, or ends reference picking, depending on the cursor
	''' and FindingReference.
	''' </summary>
	Private Sub PictureBox1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
		Dim X As Single = e.X
		Dim Y As Single = e.Y
		Dim Middle As Single
		
		' Clicks do nothing until a spectrum has been opened.
		If FirstSpectrumOpen = False Then Exit Sub
		If e.Button = System.Windows.Forms.MouseButtons.Left And PictureBox1.Cursor <> System.Windows.Forms.Cursors.Cross Then
			
			' Xexp1 is the selection's left edge in plot pixels; Button4_Click reads it later.
			Xexp1 = X
			Yexp1 = Y
			
			' Hiding first and then showing with this form as owner restarts the overlay at the
			' new click position.
			Form3.Hide()
			Form3.Show(Me)
			' Screen coordinates are built by adding the offsets of the plot, the panels and this
			' form, plus fixed margins, so the overlay lines up with the clicked pixel.
			Form3.Top = PictureBox1.Top + Panel3.Height + Me.Top + Panel1.Top + 30
			Form3.Left = X + PictureBox1.Left + Me.Left + Panel1.Left + 10
			Form3.Height = PictureBox1.Height - Panel3.Height
			
		ElseIf e.Button = System.Windows.Forms.MouseButtons.Right Then 
			
			' With the default cursor a right click drops the pending selection: the zoom buttons
			' are disabled and the overlay is hidden.
			If FindingReference = False And PictureBox1.Cursor Is System.Windows.Forms.Cursors.Default Then
				
				Button4.Enabled = False
				ToolStripButton13.Enabled = False
				Form3.Hide()
				ToolTip1.SetToolTip(PictureBox1, "Press left mouse button and drag" & vbCrLf & "to select part of the spectrum for expansion.")
				
			ElseIf FindingReference = False And PictureBox1.Cursor Is System.Windows.Forms.Cursors.Cross Then 
				
				' The cross cursor is set by MouseMove only over a local maximum, so Npos is a
				' peak here. The view keeps its width and is recentred on it; for example,
				' NInic=100, NFin=300 and Npos=500 give Middle=100 and a new range 400..600,
				' provided 600 does not exceed NPont.
				Middle = (NFin - NInic) / 2
				If Npos - Middle >= 0 And Npos + Middle <= NPont Then
					
					NInic = Npos - Middle
					NFin = Npos + Middle
					If ModeAPI Then
						GrafMesmo(PictureBox1)
					ElseIf ModeVB Then 
						GrafMesmoVB(0, 0)
					End If
				End If
				
				' The cursor and marker are reset even when the recentred range would run past
				' either end and the view stays unchanged.
				PictureBox1.Cursor = System.Windows.Forms.Cursors.Default
				Label11.Visible = False
			ElseIf FindingReference = True Then 
				' A right click during reference picking cancels it and restores the thin,
				' normal-coloured marker.
				FindingReference = False
				Label11.Width = 1
				Label11.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF0000)
				PictureBox1.Cursor = System.Windows.Forms.Cursors.Default
				' The button caption shows which mode the next click selects, so this switches the
				' data readout on only if it is currently off.
				If Button2.Text = "Read Data From Graph" Then Button2_Click(Button2, New System.EventArgs())
			End If
			
		End If
		
	End Sub

    ''' <summary>
    ''' The readout labels reappear on entry only when a readout mode is on and no reference is
    ''' being picked.
    ''' </summary>
    Private Sub PictureBox1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseEnter
        If FirstSpectrumOpen = False Then Exit Sub
        If (FrequencyHzToolStripMenuItem.Checked = True Or ChemicalShiftppmAndToolStripMenuItem.Checked = True) And FindingReference = False Then
            Label11.Visible = True
            Label4.Visible = True
            Label6.Visible = True
            Label8.Visible = True
            Label9.Visible = True
            Label14.Visible = True
            Label15.Visible = True
        End If
    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove

		Dim Power As Double
		' Integer division by MouseButtons.Left gives 1 for the left button alone, 0
		' for no button, and other values for right, middle or combined buttons.
		Dim Button As Short = e.Button \ MouseButtons.Left
		Dim X As Single = e.X
		Dim Y As Single = e.Y
		
		If FirstSpectrumOpen = False Then Exit Sub
		
		' While the left button drags, the overlay widens to the pointer. Positions left of the
		' start or beyond the plot's width leave its width unchanged.
		If Button = 1 Then
			
			If X >= Xexp1 And X <= PictureBox1.ClientRectangle.Width Then
				Form3.Width = X - Xexp1
			End If
			
		ElseIf Button = 0 And (FrequencyHzToolStripMenuItem.Checked = True Or ChemicalShiftppmAndToolStripMenuItem.Checked = True) And FindingReference = False Then
				
			ToolTip1.SetToolTip(PictureBox1, "")
			Label11.Left = X + PictureBox1.Left
			Label11.Visible = True
			
			' Converts the pixel to a point index: the DHalf offset is removed, the result is
			' divided by pixels per point and added to the first visible index, then rounded to
			' the nearest point. With DHalf=5, NMultexp=2 and NInic=100, X=206 gives 200.5 and
			' stays 200, because only a fraction above 0.5 rounds up, while X=207 gives 201.
			Npos = Int((X - DHalf) / NMultexp + NInic)
			If (X - DHalf) / NMultexp + NInic - Npos > 0.5 Then Npos = Npos + 1
			' Indices outside 2..NPont leave the labels as they were; the lower bound keeps Npos-1
			' valid for the neighbour test below.
			If Npos > NPont Or Npos < 2 Then Exit Sub
			
			Label4.Visible = True
			Label6.Visible = True
			Label8.Visible = True
			Label9.Visible = True
			Label14.Visible = True
			Label15.Visible = True
			
			' A point counts as a peak only when it is strictly higher than both neighbours, so
			' flat tops are never highlighted. The cross cursor set here is what lets a right
			' click recentre on this peak.
			If Ygraf(Npos) > Ygraf(Npos - 1) And Ygraf(Npos) > Ygraf(Npos + 1) Then
				Label11.BackColor = System.Drawing.Color.Yellow
				PictureBox1.Cursor = System.Windows.Forms.Cursors.Cross
				Label11.Cursor = System.Windows.Forms.Cursors.Cross
				Label6.ForeColor = System.Drawing.Color.Red
				Label8.ForeColor = System.Drawing.Color.Red
				Label9.ForeColor = System.Drawing.Color.Red
				' The peak height is shown as a percentage of Ymaxgraf, rounded to one decimal;
				' Ygraf=250 with Ymaxgraf=1000 shows 25.
				Power = (Ygraf(Npos) / Ymaxgraf) * 100
				Label15.Text = System.Math.Round(Power, 1)
				
			Else
				
				' Off a peak, Label15 keeps the last peak's percentage; only the colours and
				' cursors are reset.
				Label11.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF0000)
				PictureBox1.Cursor = System.Windows.Forms.Cursors.Default
				Label11.Cursor = System.Windows.Forms.Cursors.Default
				Label6.ForeColor = System.Drawing.Color.Black
				Label8.ForeColor = System.Drawing.Color.Black
				Label9.ForeColor = System.Drawing.Color.Black
				
			End If
			
			' The ppm value is the Hz position divided by SFO1; for example, 1200 Hz with SFO1=400
			' shows 3 ppm.
			Label8.Text = "Point # " & Npos
            Label9.Text = System.Math.Round(XnmrHz(Npos), 3) & " Hz"
            Label6.Text = System.Math.Round(XnmrHz(Npos) / SFO1, 5) & " ppm"

		ElseIf Button = 0 And FindingReference = True Then 
			' In reference picking, the same index calculation runs, but peaks show a thick red
			' marker with a hand cursor and no readout labels are updated.
			ToolTip1.SetToolTip(PictureBox1, "")
			Label11.Left = X + PictureBox1.Left
			Label11.Visible = True
			
			Npos = Int((X - DHalf) / NMultexp + NInic)
			If (X - DHalf) / NMultexp + NInic - Npos > 0.5 Then Npos = Npos + 1
			If Npos > NPont Or Npos < 2 Then Exit Sub
			
			If Ygraf(Npos) > Ygraf(Npos - 1) And Ygraf(Npos) > Ygraf(Npos + 1) Then
				
				Label11.BackColor = System.Drawing.Color.Red
				Label11.Width = 3
				PictureBox1.Cursor = System.Windows.Forms.Cursors.Hand
				Label11.Cursor = System.Windows.Forms.Cursors.Hand
				
			Else
				
				Label11.BackColor = System.Drawing.Color.Black
				Label11.Width = 1
				PictureBox1.Cursor = System.Windows.Forms.Cursors.Default
				Label11.Cursor = System.Windows.Forms.Cursors.Default
				
			End If
		Else
			' Any other button state, or no active readout mode, hides the readout labels, but the
			' Label11 marker is not hidden here.
			Label6.Visible = False
			Label8.Visible = False
			Label4.Visible = False
			Label9.Visible = False
			Label14.Visible = False
			Label15.Visible = False
		End If
	End Sub
	
	
	''' <summary>
	''' The ppm item is checked or unchecked by Button2_Click, which toggles it together with the
	''' button caption.
	''' </summary>
	Private Sub ChemicalShiftppmAndToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChemicalShiftppmAndToolStripMenuItem.Click
		
		Button2_Click(Button2, New System.EventArgs())
		
	End Sub
	
	''' <summary>
	''' Switching Hz on only sets the check mark; the labels appear on the next mouse movement over
	''' the plot.
	''' </summary>
	Private Sub FrequencyHzToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrequencyHzToolStripMenuItem.Click
		
		If FrequencyHzToolStripMenuItem.Checked = False Then
			FrequencyHzToolStripMenuItem.Checked = True
		Else
			FrequencyHzToolStripMenuItem.Checked = False
			Label11.Visible = False
			Label6.Visible = False
			Label8.Visible = False
			Label4.Visible = False
			Label9.Visible = False
			Label14.Visible = False
			Label15.Visible = False
		End If
		
	End Sub
	
	
	''' <summary>
	''' Button2's caption is the readout state itself, and MouseDown compares against this exact
	''' caption, so changing the text must be done in both places.
	''' </summary>
	Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
		If Button2.Text = "Read Data From Graph" Then
			Button2.Text = "Don't Read Data From Graph"
			ChemicalShiftppmAndToolStripMenuItem.Checked = True
			Form3.Hide()
		Else
			Button2.Text = "Read Data From Graph"
			ChemicalShiftppmAndToolStripMenuItem.Checked = False
			PictureBox1.Cursor = System.Windows.Forms.Cursors.Default
			Label11.Visible = False
		End If
		' Focus goes back to the plot so that it receives the following mouse input.
		PictureBox1.Focus()
		
	End Sub
	
	Private Sub ToolStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked
		
	End Sub
	
	''' <summary>
	''' ModeAPI and ModeVB are kept mutually exclusive, and each handler redraws at once with its
	''' own renderer.
	''' </summary>
	Private Sub ModeAPIToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModeAPIToolStripMenuItem.Click

		ModeAPI = True
		ModeAPIToolStripMenuItem.Checked = True
		ModeVB = False
		ModeVBToolStripMenuItem.Checked = False
		GrafMesmo(PictureBox1)

	End Sub

	Private Sub ModeVBToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModeVBToolStripMenuItem.Click
		
		ModeVB = True
		ModeVBToolStripMenuItem.Checked = True
		ModeAPI = False
		ModeAPIToolStripMenuItem.Checked = False
		GrafMesmoVB(0, 0)
		
	End Sub
	
	''' <summary>
	''' Zooms to the selection stored by MouseDown and MouseUp. A selection dragged right to left,
	''' or with zero width, is ignored.
	''' </summary>
	Public Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
		
		Dim NInicSto, NFinSto As Integer
		
		If Xexp1 >= Xexp2 Then Exit Sub
		
		' The old range is kept so that a selection that is too narrow can be undone.
		NInicSto = NInic
		NFinSto = NFin
		
		' Scrolling and the listed commands are disabled, and ScrollActive is cleared, while the
		' range and scrollbar are reset; the same ones are enabled again at the end.
		HScrollBar1.Enabled = False
		Command13.Enabled = False
		ToolStripButton10.Enabled = False
		Command3.Enabled = False
		ToolStripButton2.Enabled = False
		ScrollActive = False
		
		' Pixels are converted with the old NMultexp relative to the old first point; with
		' NInicSto=100 and NMultexp=2, Xexp1=40 and Xexp2=240 give the range 120..220.
		NInic = (Xexp1 / NMultexp) + NInicSto
		NFin = (Xexp2 / NMultexp) + NInicSto
		
		' A span under 7 points falls back to the previous view.
		If NFin - NInic < 7 Then
			NInic = NInicSto
			NFin = NFinSto
		End If
		
		' The range is clamped to the data: NFin stops below NPont and NInic stops at 1.
		If NFin > NPont Then NFin = NPont - 1
		If NInic < 1 Then NInic = 1
		
		HScrollBar1.Minimum = 0
		' The scrollbar's maximum leaves room for the visible width; NPont=1000 with the range
		' 120..220 gives a maximum of 898 and a value of 119.
		HScrollBar1.Maximum = NPont - 1 - (NFin - NInic + 1)
		HScrollBar1.Value = NInic - 1
		
		' Pixels per point for the new range; an 800-pixel plot showing 120..220 gives 8.
		NMultexp = PictureBox1.ClientRectangle.Width / (NFin - NInic)
		YmultVar = Ymultexp
		
		If ModeAPI Then
			GrafMesmo(PictureBox1)
		ElseIf ModeVB Then 
			GrafMesmoVB(0, 0)
		End If
		
		' The zoom buttons stay disabled until MouseUp finds the overlay visible again.
		Button4.Enabled = False
		ToolStripButton13.Enabled = False
		HScrollBar1.Enabled = True
		Command13.Enabled = True
		Command3.Enabled = True
		ToolStripButton10.Enabled = True
		ToolStripButton2.Enabled = True
		
		ScrollActive = True
		Form3.Hide()
		ToolTip1.SetToolTip(PictureBox1, "Press left mouse button and drag" & vbCrLf & "to select part of the spectrum for expansion.")
		
	End Sub
	
	''' <summary>
	''' The selection's right edge is stored only for a left release with the default cursor, so
	''' releases over a highlighted peak do not change it.
	''' </summary>
	Private Sub PictureBox1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
		Dim X As Single = e.X
		Dim Y As Single = e.Y
		
		If e.Button = System.Windows.Forms.MouseButtons.Left And PictureBox1.Cursor Is System.Windows.Forms.Cursors.Default Then
			
			Xexp2 = X
			Yexp2 = Y
			
		End If
		' The zoom buttons are enabled whenever the overlay is showing, whichever button was
		' released.
		If Form3.Visible = True Then
			Button4.Enabled = True
			ToolStripButton13.Enabled = True
		End If
		
	End Sub
	
	Private Sub ToolStripButton13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton13.Click
		Button4_Click(Button4, New System.EventArgs())
	End Sub
	
	Private Sub ReferenceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReferenceToolStripMenuItem.Click
		Dim fm As String
		Dim Ret As MsgBoxResult
		
		' The modal dialog sets NoAdjust and AutoAdjust, which decide the path below.
		RefDialog.ShowDialog()
		If NoAdjust = True Then Exit Sub
		
		If AutoAdjust Then
			' AutoAdjust is cleared after use, so the next run is manual unless the dialog sets it
			' again.
			FindAdjReference
			AutoAdjust = False
		Else
			
			' In the manual path, FindingReference switches MouseMove into peak marking and lets a
			' right click in MouseDown cancel the operation.
			FindAdjReferenceGeral
			
			fm = "Position the mouse cursor over the desired reference peak; left click" & vbCrLf & "when the line becomes red and the cursor becomes a hand." & vbCrLf & vbCrLf & "To cancel the operation after closing this box, use the right mouse button."
			Ret = MsgBox(fm, MsgBoxStyle.OKCancel, "Find Reference")
			' Cancel leaves reference picking off.
			If Ret = MsgBoxResult.Ok Then FindingReference = True
		End If
	End Sub

	Public Sub New()
		InitializeComponent()
	End Sub
	
	Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
		
		MetaFileCreationSpec()

	End Sub

	''' <summary>
	''' Draws the plot into an enhanced metafile that uses screen pixels as logical units, then
	''' hands the metafile to the clipboard. The steps run in order: screen DC and device caps,
	''' frame size, drawing, closing the metafile, clipboard, DC release.
	''' </summary>
	Public Sub MetaFileCreationSpec()

		Dim LogW As Integer
		Dim LogH As Integer
		Dim HSize As Integer
		Dim VSize As Integer
		Dim HorzRes As Integer
		Dim VertRes As Integer
		Dim HpDC As Integer

		'========================================================================
		' VARIABLES USED IN PLACING THE METAFILE ON THE CLIPBOARD
		'========================================================================
		Dim DeskHDC As Integer
		Dim HFileCode As Integer
		Dim RetVal2 As Integer
		Dim HClipData As IntPtr

		' Get the screen DC
		DeskHDC = GetDC(0)

		' Get the screen resolution, size and pixel density
		HorzRes = GetDeviceCaps(DeskHDC, 8) ' HORZRES
		VertRes = GetDeviceCaps(DeskHDC, 10) ' VERTRES
		HSize = GetDeviceCaps(DeskHDC, 4) ' HORZSIZE
		VSize = GetDeviceCaps(DeskHDC, 6) ' VERTSIZE
		LogW = GetDeviceCaps(DeskHDC, 88) ' LOGPIXELSX
		LogH = GetDeviceCaps(DeskHDC, 90) ' LOGPIXELSY

		Dim HLogicMill As RECT
        Dim MaxExtent As Size
		Dim Escala As Single
		Dim Escala2 As Single

		' Width and height are converted to inches; the extra 2 and 3 pixels cover the shadow
		' lines Moldura draws past the right and bottom edges. A width of 958+2 pixels at 96
		' pixels per inch gives 10 inches.
		Escala = ((PictureBox1.ClientRectangle.Width + 2) / LogW)
		Escala2 = (((PictureBox1.ClientRectangle.Height + PictureBox2.ClientRectangle.Height + Panel3.Height) + 3) / LogH)

        ' Metafile frame in HIMETRIC units
        SetRect(HLogicMill, 0, 0, (Escala * 2540), (Escala2 * 2540))

		' The frame is in hundredths of a millimetre, 2540 per inch, so 10 inches becomes 25400.
		HpDC = CreateEnhMetaFile(DeskHDC, FilNam2, HLogicMill, 0)

		If HpDC Then

			Call SetMapMode(HpDC, 8)
			' The window extent is the size in screen pixels, and the viewport extent is the same
			' size in physical device pixels, worked out from the screen's millimetre size.
			' Drawing code can therefore keep using on-screen pixel coordinates.
			Call SetWindowExtEx(HpDC, (Escala * LogW), (Escala2 * LogH), MaxExtent)
			' Set ViewPort Ext (In Device Units)
			Call SetViewportExtEx(HpDC, (Escala * 25.4 * HorzRes / HSize), (Escala2 * 25.4 * VertRes / VSize), MaxExtent)

			' Copiando is set only for the duration of the metafile drawing and cleared at the
			' end.
			Copiando = True
			Call GrafMesmoWnd(HpDC, PictureBox2.ClientRectangle.Height, PictureBox1)

			Call Moldura(HpDC)

		Else
			MsgBox("NECA DE PITIBIRIBA")
		End If
		
		' Closing the recording yields the metafile handle that is passed to the clipboard.
		HFileCode = CloseEnhMetaFile(HpDC)

    	Call OpenClipboard(me.Handle)
		Call EmptyClipboard()

		HClipData = SetClipboardData(CF_ENHMETAFILE, HFileCode)
		RetVal2 = CloseClipboard()
		' If the clipboard did not accept the handle, the metafile is deleted here; once accepted,
		' it belongs to the clipboard.
		If HClipData = IntPtr.Zero Then Call DeleteEnhMetaFile(HFileCode)
		Call ReleaseDC(0, DeskHDC)
		Copiando = False

	End Sub

	'Draws the frame and the captions on the meta file
	Public Sub Moldura(ByRef HpDC As Integer)

		Dim Hfont1 As Integer
		Dim Hfont2 As Integer
		Dim Hfont3 As Integer
		Dim Hfont4 As Integer
		Dim HNewPen As Integer
		Dim HOldPen As Integer
		Dim HWidth As Integer
		Dim pos As Integer
        Dim Pt As POINTAPI
		Dim AlturaTotal As Integer
		Dim AlturaPlot As Integer
        Dim drawtext As String


		' Coordinates here are in the same screen-pixel units as the mapping set up by
		' MetaFileCreationSpec.
		HWidth = PictureBox1.ClientRectangle.Width
		' The total frame height: plot, lower picture box and header panel.
		AlturaTotal = (PictureBox1.ClientRectangle.Height + PictureBox2.ClientRectangle.Height + Panel3.ClientRectangle.Height)
		' The header panel's height is where the divider line between the header and the plot is
		' drawn.
		AlturaPlot = (Panel3.ClientRectangle.Height)
		
		' Solid black pen
		HNewPen = CreatePen(PS_SOLID, 0, System.Drawing.ColorTranslator.ToOle(System.Drawing.Color.Black))
		' The previous pen is kept so that it can be selected back before the new pen is deleted,
		' since GDI objects should not be deleted while selected.
		HOldPen = SelectObject(HpDC, HNewPen)
		
		' Draws a rectangle around the outer window
		Call MoveToEx(HpDC, 0, 0, Pt)
		Call LineTo(HpDC, HWidth, 0)
		Call LineTo(HpDC, HWidth, AlturaTotal)
		Call LineTo(HpDC, 0, AlturaTotal)
		Call LineTo(HpDC, 0, 0)
		
		Call MoveToEx(HpDC, 0, AlturaPlot, Pt)
		Call LineTo(HpDC, HWidth, AlturaPlot)
		
		' These lines, offset by 1 to 3 pixels along the bottom and right edges, draw a drop
		' shadow.
		Call MoveToEx(HpDC, 1, AlturaTotal + 1, Pt)
		Call LineTo(HpDC, HWidth + 1, AlturaTotal + 1)
		Call LineTo(HpDC, HWidth + 1, 1)
		Call LineTo(HpDC, HWidth + 2, 2)
		Call LineTo(HpDC, HWidth + 2, AlturaTotal + 2)
		Call LineTo(HpDC, 2, AlturaTotal + 2)
		Call LineTo(HpDC, 3, AlturaTotal + 3)
		Call LineTo(HpDC, HWidth + 2, AlturaTotal + 3)
		
		Call SelectObject(HpDC, HOldPen)
		Call DeleteObject(HNewPen)
		
		
		' A negative height asks GDI for a character height in logical units; weight 400 is normal
		' and 900 in the bold font below is heavy.
		Hfont1 = CreateFont(-12, 0, 0, 0, 400, 0, 0, 0, 0, 0, 0, 0, 0, "Symbol")
        Hfont2 = SelectObject(HpDC, Hfont1)

        ' In the Symbol font the letter d draws as the Greek delta.
        drawtext = "d"
        ' Label16's position is made relative to PictureBox2 and Panel3, so the caption lands
        ' where that label appears on screen.
        pos = Label16.Left - PictureBox2.Left
        TextOut(HpDC, pos, Label16.Top - Panel3.Top, drawtext, Len(drawtext))

        Hfont4 = CreateFont(-12, 0, 0, 0, 400, 0, 0, 0, 0, 0, 0, 0, 0, "Times New Roman")
        SelectObject(HpDC, Hfont4)

        drawtext = "(ppm)"
        TextOut(HpDC, pos + 10, Label16.Top - Panel3.Top, drawtext, Len(drawtext))

        ' Label5 and Label10 are drawn at their own coordinates without any offset.
        drawtext = Label5.Text
        pos = Label5.Left
        TextOut(HpDC, pos, Label5.Top, drawtext, Len(drawtext))

		' Creates a bold font
        Hfont3 = CreateFont(-13, 0, 0, 0, 900, 0, 0, 0, 0, 0, 0, 0, 0, "Arial")
        SelectObject(HpDC, Hfont3)

        drawtext = Label10.Text
        pos = Label10.Left
        TextOut(HpDC, pos, Label10.Top, drawtext, Len(drawtext))

        ' Two fixed captions are written on the Label16 row at x positions 20 and 750.
        drawtext = "Read_NMR"
        pos = 20
        TextOut(HpDC, pos, Label16.Top - Panel3.Top, drawtext, Len(drawtext))


        drawtext = "Example Institute - Chemistry Lab"
        pos = 750
        TextOut(HpDC, pos, Label16.Top - Panel3.Top, drawtext, Len(drawtext))

		' The original font is selected back before the three created fonts are deleted.
		Call SelectObject(HpDC, Hfont2)
		Call DeleteObject(Hfont4)
		Call DeleteObject(Hfont1)
		Call DeleteObject(Hfont3)


	End Sub
	
	Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
		CopyToolStripMenuItem_Click(CopyToolStripMenuItem, New System.EventArgs())
	End Sub
	
	Private Sub TextBox1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Enter redraws the graph.
        If e.KeyChar = ControlChars.Cr Then Call Grafico()
    End Sub
	
	''' <summary>
	''' Prepares a save dialog for text files in the Examples folder under the program directory,
	''' suggesting File1.txt; the chosen path remains in SaveFileDialog1.FileName.
	''' </summary>
	Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
		
		SaveFileDialog1.Filter = "Text Files|*.txt|All Files|*.*"
		SaveFileDialog1.InitialDirectory = My.Application.Info.DirectoryPath & "\Examples"
		SaveFileDialog1.FileName = "File1.txt"
		SaveFileDialog1.ShowDialog()
	End Sub
End Class
