' Fills this form's input controls from the current motor's stored data when it loads, labels them
' in German or English, and colours out-of-range entries red as the user types. Record 0 of
' Motor(Motornummer, ...) supplies the controller type and the drive settings: step mode, phase
' current and current reduction. Record Satznummer supplies the motion values. The controller type
' decides which option lists are offered and whether the drive-setting controls are shown.
' TestStop is set True both on load and on the back button, and every close path ends in the
' Closed handler, which shows the main menu again.
Option Strict Off
Option Explicit On
Partial Public Class frmInbetriebnahme
	Inherits System.Windows.Forms.Form
	
	Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
		MyBase.OnPaint(e)
	End Sub
	
	Private Sub cmdZurück_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdZurück.Click
		' Raises the shared TestStop flag before closing, so it is already set when the Closed
		' handler brings the main menu back.
		TestStop = True
		Me.Close()
	End Sub
	
	Private Sub frmInbetriebnahme_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' The form always opens with TestStop set True, whatever value it held before.
		TestStop = True
		
		' Only the exact value "D" selects German captions. Any other Language value, including an
		' empty one, gets English.
		If Language = "D" Then
			lblStrecke.Text = "Strecke:"
			lblEinheitStrecke.Text = "Schr."
			lblRampe.Text = "Rampe:"
			lblRichtung.Text = "Richtung:"
			lblPause.Text = "Pause:"
			' The items are cleared before adding so that a repeated load does not duplicate
			' entries. In both languages index 0 is right and index 1 is left.
			cmbStartrichtungInb.Items.Clear()
			cmbStartrichtungInb.Items.Add("rechts")
			cmbStartrichtungInb.Items.Add("links")
			cmdInbetriebnahmeParameterÜbernehmen.Text = "Parameter übernehmen"
			cmdInbetriebnahmeEinstellungenÜbernhemen.Text = "Einstellungen übernehmen"
			lblSchrittmodus.Text = "Schrittmodus:"
			lblPhasenstrom.Text = "Phasenstrom:"
			lblAbsenkung.Text = "Absenkung:"
			cmdSchrittmodus.Text = "Schrittmodus übernehmen"
			cmdPhasenstrom.Text = "Phasenstrom übernehmen"
			cmdStromabsenkung.Text = "Absenkung übernehmen"
			cmdZurück.Text = "Zurück"
		Else
			lblStrecke.Text = "Distance:"
			lblEinheitStrecke.Text = "Steps"
			lblRampe.Text = "Ramp:"
			lblRichtung.Text = "Direction:"
			lblPause.Text = "Break:"
			cmbStartrichtungInb.Items.Clear()
			cmbStartrichtungInb.Items.Add("Right")
			cmbStartrichtungInb.Items.Add("Left")
			cmdInbetriebnahmeParameterÜbernehmen.Text = "Accept Parameters"
			cmdInbetriebnahmeEinstellungenÜbernhemen.Text = "Accept Settings"
			lblSchrittmodus.Text = "Step Mode:"
			lblPhasenstrom.Text = "Phase Current:"
			lblAbsenkung.Text = "Current Red.:"
			cmdSchrittmodus.Text = "Accept Step Mode"
			cmdPhasenstrom.Text = "Accept Phase Current"
			cmdStromabsenkung.Text = "Accept Current Reduction"
			cmdZurück.Text = "Back"
		End If
		
		' Controller "SMCI21-1" gets five step modes, from full down to sixteenth. Every other
		' controller gets six, which add fifth and tenth and have no sixteenth.
		cmbSchrittmodus.Items.Clear()
		Select Case Motor(Motornummer, 0).Steuerung
			Case "SMCI21-1"
				If Language = "D" Then
					cmbSchrittmodus.Items.Add("Vollschritt")
					cmbSchrittmodus.Items.Add("Halbschritt")
					cmbSchrittmodus.Items.Add("Viertelschritt")
					cmbSchrittmodus.Items.Add("Achtelschritt")
					cmbSchrittmodus.Items.Add("Sechzehntelschritt")
				Else
					cmbSchrittmodus.Items.Add("Full Step")
					cmbSchrittmodus.Items.Add("Half Step")
					cmbSchrittmodus.Items.Add("Quarter Step")
					cmbSchrittmodus.Items.Add("Eigth Step")
					cmbSchrittmodus.Items.Add("Sixteenth Step")
				End If
			Case Else
				If Language = "D" Then
					cmbSchrittmodus.Items.Add("Vollschritt")
					cmbSchrittmodus.Items.Add("Halbschritt")
					cmbSchrittmodus.Items.Add("Viertelschritt")
					cmbSchrittmodus.Items.Add("Fünftelschritt")
					cmbSchrittmodus.Items.Add("Achtelschritt")
					cmbSchrittmodus.Items.Add("Zehntelschritt")
				Else
					cmbSchrittmodus.Items.Add("Full Step")
					cmbSchrittmodus.Items.Add("Half Step")
					cmbSchrittmodus.Items.Add("Quarter Step")
					cmbSchrittmodus.Items.Add("Fifth Step")
					cmbSchrittmodus.Items.Add("Eigth Step")
					cmbSchrittmodus.Items.Add("Tenth Step")
				End If
		End Select
		' The stored step mode is German text, so German shows it unchanged and English translates
		' it here. A stored value that matches no case leaves the combo text as it was.
		If Language = "D" Then
			cmbSchrittmodus.Text = Motor(Motornummer, 0).Schrittmodus
		Else
			Select Case Motor(Motornummer, 0).Schrittmodus
				Case "Vollschritt" : cmbSchrittmodus.Text = "Full Step"
				Case "Halbschritt" : cmbSchrittmodus.Text = "Half Step"
				Case "Viertelschritt" : cmbSchrittmodus.Text = "Quarter Step"
				Case "Fünftelschritt" : cmbSchrittmodus.Text = "Fifth Step"
				Case "Achtelschritt" : cmbSchrittmodus.Text = "Eigth Step"
				Case "Zehntelschritt" : cmbSchrittmodus.Text = "Tenth Step"
				Case "Sechzehntelschritt" : cmbSchrittmodus.Text = "Sixteenth Step"
			End Select
		End If
		
		' The phase-current choices and the fallback depend on the controller. On "SMCI21-1" a
		' stored 60 matches no case and shows "70%". On other controllers it shows "75%".
		cmbPhasenstrom.Items.Clear()
		Select Case Motor(Motornummer, 0).Steuerung
			Case "SMCI21-1"
				cmbPhasenstrom.Items.Add("100%")
				cmbPhasenstrom.Items.Add("85%")
				cmbPhasenstrom.Items.Add("70%")
				cmbPhasenstrom.Items.Add("50%")
				cmbPhasenstrom.Items.Add("35%")
				cmbPhasenstrom.Items.Add("25%")
				Select Case Motor(Motornummer, 0).Phasenstrom
					Case 100 : cmbPhasenstrom.Text = "100%"
					Case 85 : cmbPhasenstrom.Text = "85%"
					Case 70 : cmbPhasenstrom.Text = "70%"
					Case 50 : cmbPhasenstrom.Text = "50%"
					Case 35 : cmbPhasenstrom.Text = "35%"
					Case 25 : cmbPhasenstrom.Text = "25%"
					Case Else : cmbPhasenstrom.Text = "70%"
				End Select
			Case Else
				cmbPhasenstrom.Items.Add("125%")
				cmbPhasenstrom.Items.Add("100%")
				cmbPhasenstrom.Items.Add("75%")
				cmbPhasenstrom.Items.Add("50%")
				cmbPhasenstrom.Items.Add("25%")
				Select Case Motor(Motornummer, 0).Phasenstrom
					Case 125 : cmbPhasenstrom.Text = "125%"
					Case 100 : cmbPhasenstrom.Text = "100%"
					Case 75 : cmbPhasenstrom.Text = "75%"
					Case 50 : cmbPhasenstrom.Text = "50%"
					Case 25 : cmbPhasenstrom.Text = "25%"
					Case Else : cmbPhasenstrom.Text = "75%"
				End Select
		End Select
		
		' A stored reduction of 100 means no reduction and is shown as the first item, "keine" or
		' "Off". Any value not in the list falls back to "50%" for both controller kinds.
		cmbStromabsenkung.Items.Clear()
		Select Case Motor(Motornummer, 0).Steuerung
			Case "SMCI21-1"
				If Language = "D" Then
					cmbStromabsenkung.Items.Add("keine")
				Else
					cmbStromabsenkung.Items.Add("Off")
				End If
				cmbStromabsenkung.Items.Add("85%")
				cmbStromabsenkung.Items.Add("70%")
				cmbStromabsenkung.Items.Add("50%")
				cmbStromabsenkung.Items.Add("35%")
				cmbStromabsenkung.Items.Add("25%")
				Select Case Motor(Motornummer, 0).Stromabsenkung
					Case 100
						If Language = "D" Then
							cmbStromabsenkung.Text = "keine"
						Else
							cmbStromabsenkung.Text = "Off"
						End If
					Case 85 : cmbStromabsenkung.Text = "85%"
					Case 70 : cmbStromabsenkung.Text = "70%"
					Case 50 : cmbStromabsenkung.Text = "50%"
					Case 35 : cmbStromabsenkung.Text = "35%"
					Case 25 : cmbStromabsenkung.Text = "25%"
					Case Else : cmbStromabsenkung.Text = "50%"
				End Select
			Case Else
				If Language = "D" Then
					cmbStromabsenkung.Items.Add("keine")
				Else
					cmbStromabsenkung.Items.Add("Off")
				End If
				cmbStromabsenkung.Items.Add("75%")
				cmbStromabsenkung.Items.Add("50%")
				cmbStromabsenkung.Items.Add("25%")
				Select Case Motor(Motornummer, 0).Stromabsenkung
					Case 100
						If Language = "D" Then
							cmbStromabsenkung.Text = "keine"
						Else
							cmbStromabsenkung.Text = "Off"
						End If
					Case 75 : cmbStromabsenkung.Text = "75%"
					Case 50 : cmbStromabsenkung.Text = "50%"
					Case 25 : cmbStromabsenkung.Text = "25%"
					Case Else : cmbStromabsenkung.Text = "50%"
				End Select
		End Select
		
		' Every controller except "DMCI62" shows the drive-setting controls and the
		' start-frequency box, with speeds in Hz. For "DMCI62" these are hidden and the speed
		' units read U/min or rpm. Only the visibility of lblEinheitVMin changes here, while
		' lblEinheitVMax keeps the visibility set in the designer.
		If Motor(Motornummer, 0).Steuerung <> "DMCI62" Then
			lblMotornummer.Visible = True
			lblMotornummer.Text = "Motor " & CStr(Motornummer)
			lblSchrittmodus.Visible = True
			cmbSchrittmodus.Visible = True
			cmdSchrittmodus.Visible = True
			lblPhasenstrom.Visible = True
			cmbPhasenstrom.Visible = True
			cmdPhasenstrom.Visible = True
			lblAbsenkung.Visible = True
			cmbStromabsenkung.Visible = True
			cmdStromabsenkung.Visible = True
			lblEinheitVMin.Visible = True
			txtStartfrequenzInb.Visible = True
			Label6.Visible = True
			lblEinheitVMin.Text = "Hz"
			lblEinheitVMax.Text = "Hz"
		Else
			lblMotornummer.Visible = False
			lblSchrittmodus.Visible = False
			cmbSchrittmodus.Visible = False
			cmdSchrittmodus.Visible = False
			lblPhasenstrom.Visible = False
			cmbPhasenstrom.Visible = False
			cmdPhasenstrom.Visible = False
			lblAbsenkung.Visible = False
			cmbStromabsenkung.Visible = False
			cmdStromabsenkung.Visible = False
			lblEinheitVMin.Visible = False
			txtStartfrequenzInb.Visible = False
			Label6.Visible = False
			If Language = "D" Then
				lblEinheitVMin.Text = "U/min"
				lblEinheitVMax.Text = "U/min"
			Else
				lblEinheitVMin.Text = "rpm"
				lblEinheitVMax.Text = "rpm"
			End If
		End If
		
		' The motion values come from record Satznummer, while the drive settings above come from
		' record 0. ToString uses the current culture, which matters when the handlers below parse
		' the text again.
		txtStreckeInb.Text = Motor(Motornummer, Satznummer).Schritte.ToString()
		txtStartfrequenzInb.Text = Motor(Motornummer, Satznummer).Startfrequenz.ToString()
		txtMaximalfrequenzInb.Text = Motor(Motornummer, Satznummer).Maximalfrequenz1.ToString()
		txtRampeInb.Text = Motor(Motornummer, Satznummer).Rampe.ToString()
		' Direction is stored as the German word. In English, "rechts" maps to Right and any other
		' stored value maps to Left.
		If Language = "D" Then
			cmbStartrichtungInb.Text = Motor(Motornummer, Satznummer).Richtung
		Else
			If Motor(Motornummer, Satznummer).Richtung = "rechts" Then
				cmbStartrichtungInb.Text = "Right"
			Else
				cmbStartrichtungInb.Text = "Left"
			End If
		End If
	End Sub
	
	''' <summary>
	''' Each validator follows the same steps: reset the colour to black, parse with CDbl, then turn
	''' red if the value is out of range or the parse throws. Empty text throws, so it turns red.
	''' Fractions pass, so "12.5" stays black, while "-1" turns red.
	''' </summary>
	Private Sub txtStreckeInb_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtStreckeInb.TextChanged
		Dim a As Double
		Try
			txtStreckeInb.ForeColor = System.Drawing.Color.Black
			a = CDbl(txtStreckeInb.Text)
			If a < 0 Or a > 16777215 Then
				txtStreckeInb.ForeColor = System.Drawing.Color.Red
			End If
		Catch ex As Exception
			txtStreckeInb.ForeColor = System.Drawing.Color.Red
		End Try
	End Sub
	
	''' <summary>
	''' The start frequency is accepted from 100 to 20000 inclusive. For example, 99 turns red and
	''' 100 stays black.
	''' </summary>
	Private Sub txtStartfrequenzInb_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtStartfrequenzInb.TextChanged
		Dim a As Double
		Try
			txtStartfrequenzInb.ForeColor = System.Drawing.Color.Black
			a = CDbl(txtStartfrequenzInb.Text)
			If a < 100 Or a > 20000 Then
				txtStartfrequenzInb.ForeColor = System.Drawing.Color.Red
			End If
		Catch ex As Exception
			txtStartfrequenzInb.ForeColor = System.Drawing.Color.Red
		End Try
	End Sub
	
	''' <summary>
	''' Uses the same 100 to 20000 bounds as the start frequency. It is checked on its own, with no
	''' comparison against the start value.
	''' </summary>
	Private Sub txtMaximalfrequenzInb_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMaximalfrequenzInb.TextChanged
		Dim a As Double
		Try
			txtMaximalfrequenzInb.ForeColor = System.Drawing.Color.Black
			a = CDbl(txtMaximalfrequenzInb.Text)
			If a < 100 Or a > 20000 Then
				txtMaximalfrequenzInb.ForeColor = System.Drawing.Color.Red
			End If
		Catch ex As Exception
			txtMaximalfrequenzInb.ForeColor = System.Drawing.Color.Red
		End Try
	End Sub
	
	''' <summary>
	''' The ramp is accepted from 0 to 255 inclusive.
	''' </summary>
	Private Sub txtRampeInb_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtRampeInb.TextChanged
		Dim a As Double
		Try
			txtRampeInb.ForeColor = System.Drawing.Color.Black
			a = CDbl(txtRampeInb.Text)
			If a < 0 Or a > 255 Then
				txtRampeInb.ForeColor = System.Drawing.Color.Red
			End If
		Catch ex As Exception
			txtRampeInb.ForeColor = System.Drawing.Color.Red
		End Try
	End Sub
	
	''' <summary>
	''' The pause must be above zero and at most 25.5. So 0 turns red, while 0.1 and 25.5 stay
	''' black. Load does not fill this box, so its first check runs on whatever text it receives
	''' later.
	''' </summary>
	Private Sub txtPauseInb_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPauseInb.TextChanged
		Dim a As Double
		Try
			txtPauseInb.ForeColor = System.Drawing.Color.Black
			a = CDbl(txtPauseInb.Text)
			If a <= 0.0# Or a > 25.5 Then
				txtPauseInb.ForeColor = System.Drawing.Color.Red
			End If
		Catch ex As Exception
			txtPauseInb.ForeColor = System.Drawing.Color.Red
		End Try
	End Sub
	
	''' <summary>
	''' Runs however the form was closed, so the main menu reappears through its DefInstance even
	''' when the back button was not used.
	''' </summary>
	Private Sub frmInbetriebnahme_Closed(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles Me.Closed
		frmHauptmenue.DefInstance.Visible = True
	End Sub
End Class
