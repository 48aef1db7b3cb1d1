' Handles focus arriving on the absolute option of records 4 to 9, with one handler per record
' that differs only in its distance text box and record number. Each handler highlights that
' record's distance box and stores the record number in the shared Satznummer. It then rewrites
' the captions in German or English, marks the record's Positionierart as "A" and shows or hides
' the form's controls. Next it converts the typed distance to motor steps and colours the box red
' if the entry is not numeric or the step count does not fit in 3 bytes. Finally it calls the
' distance and motor display routines and redraws the distance graphic. Satznummer must be
' assigned before Motor is indexed with it, and GrafikNeu is set just before the drawing call.
Option Strict Off
Option Explicit On
Partial Public Class frmHauptmenue
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Runs when the option for record 4 gets focus; the five handlers below repeat these steps for
	''' records 5 to 9.
	''' </summary>
	Private Sub optSatz4Abs_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSatz4Abs.GotFocus
		Dim Erg As Double

		' Called before the colour lines below, so the Aqua background and black text set next are
		' applied after anything this helper changes.
		Strecke_Hintergrund_weiß()
		txtStrecke4.BackColor = System.Drawing.Color.Aqua
		' Black is the starting state for the validation below, which only switches to red or back
		' to black; an in-range number therefore stays black.
		txtStrecke4.ForeColor = System.Drawing.Color.Black
		Satznummer = 4
		' Any Language value other than exactly "D" falls through to the English captions.
		If Language = "D" Then
			lblSatznummer.Text = "Satzparameter Satz " & CStr(Satznummer)
			cmdSatztest.Text = "Test Satz " & CStr(Satznummer)
			cmdDatenSpeichern.Text = "Daten speichern"
			cmdDatenAuslesen.Text = "Daten auslesen"
		Else
			lblSatznummer.Text = "Parameter Record " & CStr(Satznummer)
			cmdSatztest.Text = "Test Record " & CStr(Satznummer)
			cmdDatenSpeichern.Text = "Store Data"
			cmdDatenAuslesen.Text = "Readout Data"
		End If
		' Focusing the option writes "A" into the stored record itself, so it changes record data,
		' not just the display.
		Motor(Motornummer, Satznummer).Positionierart = "A"
		' Or evaluates both flags; the direction label and combo appear when either reference flag
		' is True and are hidden only when both are False.
		If Motor(Motornummer, Satznummer).ReferenzfahrtInt Or _
		   Motor(Motornummer, Satznummer).ReferenzfahrtExt Then
			lblRichtung.Visible = True
			cmbRichtung.Visible = True
		Else
			lblRichtung.Visible = False
			cmbRichtung.Visible = False
		End If

		' These repetition, pause and reversal controls are hidden whatever the record's stored
		' settings are.
		lblSatzdurchgänge.Visible = False
		txtSatzdurchgänge.Visible = False
		lblSatzpause.Visible = False
		txtSatzpause.Visible = False
		lblEinheitSatzpause.Visible = False
		chkRichtungsumkehr.Visible = False

		'Strecke in Schritte umrechnen
		'und überprüfen, ob Wert in Schrittzahl in 3 Byte passt
		Try
			' The conversion reads motor-wide parameters from column 0 of Motor, not from the
			' current record's column. CDbl throws on empty or non-numeric text, and any exception
			' thrown by Strecke_in_Schritte also lands in the Catch block.
			Erg = mdlFunktionen.Strecke_in_Schritte( _
				CDbl(txtStrecke4.Text), Motor(Motornummer, 0).EinheitSchritte, _
				Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, _
				Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante)
			' 2 ^ 23 - 1 = 8388607 is the largest magnitude allowed. For example, 8388607 steps
			' keeps black text, while 8388608 or -8388608 turns it red.
			If Math.Abs(Erg) > 2 ^ 23 - 1 Then
				'Max. Wert für positives bzw. Min. Wert für negatives Vorzeichen überschritten
				txtStrecke4.ForeColor = Color.Red
			End If
		Catch excep As Exception
			'Kein numerischer Eintrag, wenn nicht etwa Eintrag R oder I
			If UCase(txtStrecke4.Text) = "R" Or UCase(txtStrecke4.Text) = "I" Then
				' UCase makes "r" and "i" acceptable too, but only the bare letter: " R" fails
				' CDbl and does not equal "R", so it ends up red.
				txtStrecke4.ForeColor = System.Drawing.Color.Black
			Else
				' An empty box also arrives here, because CDbl("") throws.
				txtStrecke4.ForeColor = System.Drawing.Color.Red
			End If
		End Try

		' Both display routines run after Satznummer and Positionierart have been updated above.
		Streckendaten_anzeigen()
		Motordaten_anzeigen()

		' The flag is set immediately before the drawing call, so that call always sees it as
		' True.
		GrafikNeu = True
		Streckengrafik_zeichnen()
	End Sub

	''' <summary>
	''' Same sequence as record 4, using txtStrecke5 and record number 5.
	''' </summary>
	Private Sub optSatz5Abs_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSatz5Abs.GotFocus
		Dim Erg As Double

		Strecke_Hintergrund_weiß()
		txtStrecke5.BackColor = System.Drawing.Color.Aqua
		txtStrecke5.ForeColor = System.Drawing.Color.Black
		Satznummer = 5
		If Language = "D" Then
			lblSatznummer.Text = "Satzparameter Satz " & CStr(Satznummer)
			cmdSatztest.Text = "Test Satz " & CStr(Satznummer)
			cmdDatenSpeichern.Text = "Daten speichern"
			cmdDatenAuslesen.Text = "Daten auslesen"
		Else
			lblSatznummer.Text = "Parameter Record " & CStr(Satznummer)
			cmdSatztest.Text = "Test Record " & CStr(Satznummer)
			cmdDatenSpeichern.Text = "Store Data"
			cmdDatenAuslesen.Text = "Readout Data"
		End If
		' Record 5 is forced to "A" here in the same way, whatever its type was before.
		Motor(Motornummer, Satznummer).Positionierart = "A"
		If Motor(Motornummer, Satznummer).ReferenzfahrtInt Or _
		   Motor(Motornummer, Satznummer).ReferenzfahrtExt Then
			lblRichtung.Visible = True
			cmbRichtung.Visible = True
		Else
			lblRichtung.Visible = False
			cmbRichtung.Visible = False
		End If

		lblSatzdurchgänge.Visible = False
		txtSatzdurchgänge.Visible = False
		lblSatzpause.Visible = False
		txtSatzpause.Visible = False
		lblEinheitSatzpause.Visible = False
		chkRichtungsumkehr.Visible = False

		'Strecke in Schritte umrechnen
		'und überprüfen, ob Wert in Schrittzahl in 3 Byte passt
		Try
			' Row 0 of Motor again supplies the conversion parameters, so every record of one
			' motor uses the same step scaling.
			Erg = mdlFunktionen.Strecke_in_Schritte( _
				CDbl(txtStrecke5.Text), Motor(Motornummer, 0).EinheitSchritte, _
				Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, _
				Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante)
			' The bound is symmetric: a distance of -8388607 steps passes, and anything beyond it
			' in either direction is flagged.
			If Math.Abs(Erg) > 2 ^ 23 - 1 Then
				'Max. Wert für positives bzw. Min. Wert für negatives Vorzeichen überschritten
				txtStrecke5.ForeColor = Color.Red
			End If
		Catch excep As Exception
			'Kein numerischer Eintrag, wenn nicht etwa Eintrag R oder I
			If UCase(txtStrecke5.Text) = "R" Or UCase(txtStrecke5.Text) = "I" Then
				txtStrecke5.ForeColor = System.Drawing.Color.Black
			Else
				txtStrecke5.ForeColor = System.Drawing.Color.Red
			End If
		End Try

		Streckendaten_anzeigen()
		Motordaten_anzeigen()

		GrafikNeu = True
		Streckengrafik_zeichnen()
	End Sub

	''' <summary>
	''' Same sequence for record 6 and txtStrecke6.
	''' </summary>
	Private Sub optSatz6Abs_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSatz6Abs.GotFocus
		Dim Erg As Double

		Strecke_Hintergrund_weiß()
		txtStrecke6.BackColor = System.Drawing.Color.Aqua
		txtStrecke6.ForeColor = System.Drawing.Color.Black
		Satznummer = 6
		If Language = "D" Then
			lblSatznummer.Text = "Satzparameter Satz " & CStr(Satznummer)
			cmdSatztest.Text = "Test Satz " & CStr(Satznummer)
			cmdDatenSpeichern.Text = "Daten speichern"
			cmdDatenAuslesen.Text = "Daten auslesen"
		Else
			lblSatznummer.Text = "Parameter Record " & CStr(Satznummer)
			cmdSatztest.Text = "Test Record " & CStr(Satznummer)
			cmdDatenSpeichern.Text = "Store Data"
			cmdDatenAuslesen.Text = "Readout Data"
		End If
		' Satznummer is 6 at this point, so Motor(Motornummer, 6) is the element that changes.
		Motor(Motornummer, Satznummer).Positionierart = "A"
		If Motor(Motornummer, Satznummer).ReferenzfahrtInt Or _
		   Motor(Motornummer, Satznummer).ReferenzfahrtExt Then
			lblRichtung.Visible = True
			cmbRichtung.Visible = True
		Else
			lblRichtung.Visible = False
			cmbRichtung.Visible = False
		End If

		lblSatzdurchgänge.Visible = False
		txtSatzdurchgänge.Visible = False
		lblSatzpause.Visible = False
		txtSatzpause.Visible = False
		lblEinheitSatzpause.Visible = False
		chkRichtungsumkehr.Visible = False

		'Strecke in Schritte umrechnen
		'und überprüfen, ob Wert in Schrittzahl in 3 Byte passt
		Try
			Erg = mdlFunktionen.Strecke_in_Schritte( _
				CDbl(txtStrecke6.Text), Motor(Motornummer, 0).EinheitSchritte, _
				Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, _
				Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante)
			' The step count fits only if its magnitude is at most 8388607.
			If Math.Abs(Erg) > 2 ^ 23 - 1 Then
				'Max. Wert für positives bzw. Min. Wert für negatives Vorzeichen überschritten
				txtStrecke6.ForeColor = Color.Red
			End If
		Catch excep As Exception
			'Kein numerischer Eintrag, wenn nicht etwa Eintrag R oder I
			If UCase(txtStrecke6.Text) = "R" Or UCase(txtStrecke6.Text) = "I" Then
				txtStrecke6.ForeColor = System.Drawing.Color.Black
			Else
				txtStrecke6.ForeColor = System.Drawing.Color.Red
			End If
		End Try

		Streckendaten_anzeigen()
		Motordaten_anzeigen()

		GrafikNeu = True
		Streckengrafik_zeichnen()
	End Sub

	''' <summary>
	''' Same sequence for record 7 and txtStrecke7.
	''' </summary>
	Private Sub optSatz7Abs_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSatz7Abs.GotFocus
		Dim Erg As Double

		Strecke_Hintergrund_weiß()
		txtStrecke7.BackColor = System.Drawing.Color.Aqua
		txtStrecke7.ForeColor = System.Drawing.Color.Black
		Satznummer = 7
		If Language = "D" Then
			lblSatznummer.Text = "Satzparameter Satz " & CStr(Satznummer)
			cmdSatztest.Text = "Test Satz " & CStr(Satznummer)
			cmdDatenSpeichern.Text = "Daten speichern"
			cmdDatenAuslesen.Text = "Daten auslesen"
		Else
			lblSatznummer.Text = "Parameter Record " & CStr(Satznummer)
			cmdSatztest.Text = "Test Record " & CStr(Satznummer)
			cmdDatenSpeichern.Text = "Store Data"
			cmdDatenAuslesen.Text = "Readout Data"
		End If
		Motor(Motornummer, Satznummer).Positionierart = "A"
		' The direction visibility depends only on record 7's two reference flags, not on the
		' stored distance.
		If Motor(Motornummer, Satznummer).ReferenzfahrtInt Or _
		   Motor(Motornummer, Satznummer).ReferenzfahrtExt Then
			lblRichtung.Visible = True
			cmbRichtung.Visible = True
		Else
			lblRichtung.Visible = False
			cmbRichtung.Visible = False
		End If

		lblSatzdurchgänge.Visible = False
		txtSatzdurchgänge.Visible = False
		lblSatzpause.Visible = False
		txtSatzpause.Visible = False
		lblEinheitSatzpause.Visible = False
		chkRichtungsumkehr.Visible = False

		'Strecke in Schritte umrechnen
		'und überprüfen, ob Wert in Schrittzahl in 3 Byte passt
		Try
			Erg = mdlFunktionen.Strecke_in_Schritte( _
				CDbl(txtStrecke7.Text), Motor(Motornummer, 0).EinheitSchritte, _
				Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, _
				Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante)
			' A red foreground is the only sign of an out-of-range value; the text itself is left
			' unchanged.
			If Math.Abs(Erg) > 2 ^ 23 - 1 Then
				'Max. Wert für positives bzw. Min. Wert für negatives Vorzeichen überschritten
				txtStrecke7.ForeColor = Color.Red
			End If
		Catch excep As Exception
			'Kein numerischer Eintrag, wenn nicht etwa Eintrag R oder I
			If UCase(txtStrecke7.Text) = "R" Or UCase(txtStrecke7.Text) = "I" Then
				txtStrecke7.ForeColor = System.Drawing.Color.Black
			Else
				txtStrecke7.ForeColor = System.Drawing.Color.Red
			End If
		End Try

		Streckendaten_anzeigen()
		Motordaten_anzeigen()

		GrafikNeu = True
		Streckengrafik_zeichnen()
	End Sub

	''' <summary>
	''' Same sequence for record 8 and txtStrecke8.
	''' </summary>
	Private Sub optSatz8Abs_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSatz8Abs.GotFocus
		Dim Erg As Double

		Strecke_Hintergrund_weiß()
		txtStrecke8.BackColor = System.Drawing.Color.Aqua
		txtStrecke8.ForeColor = System.Drawing.Color.Black
		Satznummer = 8
		If Language = "D" Then
			lblSatznummer.Text = "Satzparameter Satz " & CStr(Satznummer)
			cmdSatztest.Text = "Test Satz " & CStr(Satznummer)
			cmdDatenSpeichern.Text = "Daten speichern"
			cmdDatenAuslesen.Text = "Daten auslesen"
		Else
			lblSatznummer.Text = "Parameter Record " & CStr(Satznummer)
			cmdSatztest.Text = "Test Record " & CStr(Satznummer)
			cmdDatenSpeichern.Text = "Store Data"
			cmdDatenAuslesen.Text = "Readout Data"
		End If
		' Positionierart of record 8 becomes "A" before the display routines run.
		Motor(Motornummer, Satznummer).Positionierart = "A"
		If Motor(Motornummer, Satznummer).ReferenzfahrtInt Or _
		   Motor(Motornummer, Satznummer).ReferenzfahrtExt Then
			lblRichtung.Visible = True
			cmbRichtung.Visible = True
		Else
			lblRichtung.Visible = False
			cmbRichtung.Visible = False
		End If

		lblSatzdurchgänge.Visible = False
		txtSatzdurchgänge.Visible = False
		lblSatzpause.Visible = False
		txtSatzpause.Visible = False
		lblEinheitSatzpause.Visible = False
		chkRichtungsumkehr.Visible = False

		'Strecke in Schritte umrechnen
		'und überprüfen, ob Wert in Schrittzahl in 3 Byte passt
		Try
			Erg = mdlFunktionen.Strecke_in_Schritte( _
				CDbl(txtStrecke8.Text), Motor(Motornummer, 0).EinheitSchritte, _
				Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, _
				Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante)
			' Erg is a Double, so fractional step counts are compared directly against 8388607
			' without rounding.
			If Math.Abs(Erg) > 2 ^ 23 - 1 Then
				'Max. Wert für positives bzw. Min. Wert für negatives Vorzeichen überschritten
				txtStrecke8.ForeColor = Color.Red
			End If
		Catch excep As Exception
			'Kein numerischer Eintrag, wenn nicht etwa Eintrag R oder I
			If UCase(txtStrecke8.Text) = "R" Or UCase(txtStrecke8.Text) = "I" Then
				txtStrecke8.ForeColor = System.Drawing.Color.Black
			Else
				txtStrecke8.ForeColor = System.Drawing.Color.Red
			End If
		End Try

		Streckendaten_anzeigen()
		Motordaten_anzeigen()

		GrafikNeu = True
		Streckengrafik_zeichnen()
	End Sub

	''' <summary>
	''' Same sequence for record 9 and txtStrecke9, the last record handled here.
	''' </summary>
	Private Sub optSatz9Abs_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSatz9Abs.GotFocus
		Dim Erg As Double

		Strecke_Hintergrund_weiß()
		txtStrecke9.BackColor = System.Drawing.Color.Aqua
		txtStrecke9.ForeColor = System.Drawing.Color.Black
		Satznummer = 9
		If Language = "D" Then
			lblSatznummer.Text = "Satzparameter Satz " & CStr(Satznummer)
			cmdSatztest.Text = "Test Satz " & CStr(Satznummer)
			cmdDatenSpeichern.Text = "Daten speichern"
			cmdDatenAuslesen.Text = "Daten auslesen"
		Else
			lblSatznummer.Text = "Parameter Record " & CStr(Satznummer)
			cmdSatztest.Text = "Test Record " & CStr(Satznummer)
			cmdDatenSpeichern.Text = "Store Data"
			cmdDatenAuslesen.Text = "Readout Data"
		End If
		Motor(Motornummer, Satznummer).Positionierart = "A"
		If Motor(Motornummer, Satznummer).ReferenzfahrtInt Or _
		   Motor(Motornummer, Satznummer).ReferenzfahrtExt Then
			lblRichtung.Visible = True
			cmbRichtung.Visible = True
		Else
			lblRichtung.Visible = False
			cmbRichtung.Visible = False
		End If

		lblSatzdurchgänge.Visible = False
		txtSatzdurchgänge.Visible = False
		lblSatzpause.Visible = False
		txtSatzpause.Visible = False
		lblEinheitSatzpause.Visible = False
		chkRichtungsumkehr.Visible = False

		'Strecke in Schritte umrechnen
		'und überprüfen, ob Wert in Schrittzahl in 3 Byte passt
		Try
			Erg = mdlFunktionen.Strecke_in_Schritte( _
				CDbl(txtStrecke9.Text), Motor(Motornummer, 0).EinheitSchritte, _
				Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, _
				Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante)
			' A value such as 8388607.5 steps exceeds the bound and turns red.
			If Math.Abs(Erg) > 2 ^ 23 - 1 Then
				'Max. Wert für positives bzw. Min. Wert für negatives Vorzeichen überschritten
				txtStrecke9.ForeColor = Color.Red
			End If
		Catch excep As Exception
			'Kein numerischer Eintrag, wenn nicht etwa Eintrag R oder I
			If UCase(txtStrecke9.Text) = "R" Or UCase(txtStrecke9.Text) = "I" Then
				txtStrecke9.ForeColor = System.Drawing.Color.Black
			Else
				txtStrecke9.ForeColor = System.Drawing.Color.Red
			End If
		End Try

		Streckendaten_anzeigen()
		Motordaten_anzeigen()

		GrafikNeu = True
		' Drawing is the last step, after validation colouring and both display refreshes, so the
		' graphic is drawn for record 9 once Satznummer is 9.
		Streckengrafik_zeichnen()
	End Sub
End Class
