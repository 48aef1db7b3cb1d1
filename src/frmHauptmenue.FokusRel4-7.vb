' These four handlers run when the relative-positioning option button of record 4, 5, 6 or 7 gets
' focus, and all four follow the same steps. Each highlights that record's distance box, makes the
' record current through the shared Satznummer, relabels the record controls in German or English,
' and marks the record's positioning type as "R". It then shows or hides the repeat, pause and
' reversal controls from the motor's settings and the record's reference-run flags. Finally it
' checks the typed distance by converting it to steps, refreshes the data displays and forces the
' graph to redraw.
Option Strict Off
Option Explicit On
Imports System.Drawing.Graphics
Partial Public Class frmHauptmenue
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Handles record 4; the next three handlers repeat this body with only the text box and record
	''' number changed, so an edit here must be copied to all four.
	''' </summary>
	Private Sub optSatz4Rel_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optSatz4Rel.GotFocus
		' Runs before this record's box is coloured, so the aqua highlight and black text applied
		' next come last and stay.
		Strecke_Hintergrund_weiß()
		Me.txtStrecke4.BackColor = System.Drawing.Color.Aqua
		Me.txtStrecke4.ForeColor = System.Drawing.Color.Black
		' Set early because every later Motor(Motornummer, Satznummer) access in this handler
		' depends on it.
		Satznummer = 4
		' Only the value "D" selects German; any other Language value falls through to English.
		If Language = "D" Then
			Me.lblSatznummer.Text = "Satzparameter Satz " & CStr(Satznummer)
			Me.cmdSatztest.Text = "Test Satz " & CStr(Satznummer)
			Me.cmdDatenSpeichern.Text = "Daten speichern"
			Me.cmdDatenAuslesen.Text = "Daten auslesen"
		Else
			Me.lblSatznummer.Text = "Parameter Record " & CStr(Satznummer)
			Me.cmdSatztest.Text = "Test Record " & CStr(Satznummer)
			Me.cmdDatenSpeichern.Text = "Store Data"
			Me.cmdDatenAuslesen.Text = "Readout Data"
		End If
		' Written into this record's own entry, while column 0 is where this code reads the
		' motor's mode, controller and drive data.
		Motor(Motornummer, Satznummer).Positionierart = "R" 'Positionierart einstellen
		
		' The direction selector is shown for every relative record, whatever branch follows.
		Me.lblRichtung.Visible = True
		Me.cmbRichtung.Visible = True
		' And/Or here are not short-circuiting, so all flags are evaluated. If Betriebsmodus is
		' not "P", none of the three branches runs and these controls keep whatever visibility
		' they had before.
		If (Motor(Motornummer, 0).Betriebsmodus = "P") And (Motor(Motornummer, Satznummer).ReferenzfahrtExt Or Motor(Motornummer, Satznummer).ReferenzfahrtInt) Then
			Me.lblSatzdurchgänge.Visible = False
			Me.txtSatzdurchgänge.Visible = False
			Me.lblSatzpause.Visible = False
			Me.txtSatzpause.Visible = False
			Me.lblEinheitSatzpause.Visible = False
			Me.chkRichtungsumkehr.Visible = False
		ElseIf (Motor(Motornummer, 0).Betriebsmodus = "P") And (Not Motor(Motornummer, 0).Steuerung = "SMCI21-1") Then 
			Me.lblSatzdurchgänge.Visible = True
			Me.txtSatzdurchgänge.Visible = True
			Me.lblSatzpause.Visible = True
			Me.txtSatzpause.Visible = True
			Me.lblEinheitSatzpause.Visible = True
			Me.chkRichtungsumkehr.Visible = True
		ElseIf (Motor(Motornummer, 0).Betriebsmodus = "P") And (Motor(Motornummer, 0).Steuerung = "SMCI21-1") Then 
			Me.lblSatzdurchgänge.Visible = False
			Me.txtSatzdurchgänge.Visible = False
			Me.lblSatzpause.Visible = False
			Me.txtSatzpause.Visible = False
			Me.lblEinheitSatzpause.Visible = False
			Me.chkRichtungsumkehr.Visible = True
		End If
		Try 
			Dim Strecke As Double
			' CDbl throws on empty or non-numeric text, which sends control to the Catch block
			' below.
			Strecke = CDbl(Me.txtStrecke4.Text)
			' The distance is converted to motor steps using the motor's unit, step angle, step
			' mode, gearing and feed constant, so the limit test below is done in steps, not in
			' the user's unit.
			Strecke = (Strecke_in_Schritte(Strecke, Motor(Motornummer, 0).EinheitSchritte, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante))
			' 16777215 is 2^24 - 1. A distance that converts to, for example, 20000000 steps, or
			' to any negative count, turns the text red; values in range keep the black set above.
			If Strecke > 16777215 Or Strecke < 0 Then
				Me.txtStrecke4.ForeColor = Color.Red
			End If
		Catch ex As Exception
			' "R" and "I" are accepted as non-numeric entries in either case and stay black; any
			' other text that fails conversion is shown in red. An exception thrown inside
			' Strecke_in_Schritte is judged the same way.
			If UCase(txtStrecke4.Text) = "R" Or UCase(txtStrecke4.Text) = "I" Then
				Me.txtStrecke4.ForeColor = Color.Black
			Else
				Me.txtStrecke4.ForeColor = Color.Red
			End If
		End Try
		' The displays are refreshed only after Satznummer and the positioning type are set, so
		' they work on this record.
		Streckendaten_anzeigen()
		Motordaten_anzeigen()
		
		' Set just before drawing so that Streckengrafik_zeichnen rebuilds the graph instead of
		' keeping the old one.
		GrafikNeu = True 'Grafik neu zeichnen
		
		Streckengrafik_zeichnen()
	End Sub
	
	''' <summary>
	''' Record 5 counterpart of the record 4 handler; keep the two in step when changing either.
	''' </summary>
	Private Sub optSatz5Rel_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optSatz5Rel.GotFocus
		
		Strecke_Hintergrund_weiß()
		Me.txtStrecke5.BackColor = System.Drawing.Color.Aqua
		Me.txtStrecke5.ForeColor = System.Drawing.Color.Black
		' Must come before the Motor(Motornummer, Satznummer) accesses below, as in record 4.
		Satznummer = 5
		If Language = "D" Then
			Me.lblSatznummer.Text = "Satzparameter Satz " & CStr(Satznummer)
			Me.cmdSatztest.Text = "Test Satz " & CStr(Satznummer)
			Me.cmdDatenSpeichern.Text = "Daten speichern"
			Me.cmdDatenAuslesen.Text = "Daten auslesen"
		Else
			Me.lblSatznummer.Text = "Parameter Record " & CStr(Satznummer)
			Me.cmdSatztest.Text = "Test Record " & CStr(Satznummer)
			Me.cmdDatenSpeichern.Text = "Store Data"
			Me.cmdDatenAuslesen.Text = "Readout Data"
		End If
		' Writes "R" into record 5 only; other records keep their own positioning type.
		Motor(Motornummer, Satznummer).Positionierart = "R" 'Positionierart einstellen
		
		Me.lblRichtung.Visible = True
		Me.cmbRichtung.Visible = True
		' Visibility rules match record 4, but the reference-run flags are read from record 5.
		If (Motor(Motornummer, 0).Betriebsmodus = "P") And (Motor(Motornummer, Satznummer).ReferenzfahrtExt Or Motor(Motornummer, Satznummer).ReferenzfahrtInt) Then
			Me.lblSatzdurchgänge.Visible = False
			Me.txtSatzdurchgänge.Visible = False
			Me.lblSatzpause.Visible = False
			Me.txtSatzpause.Visible = False
			Me.lblEinheitSatzpause.Visible = False
			Me.chkRichtungsumkehr.Visible = False
		ElseIf (Motor(Motornummer, 0).Betriebsmodus = "P") And (Not Motor(Motornummer, 0).Steuerung = "SMCI21-1") Then 
			Me.lblSatzdurchgänge.Visible = True
			Me.txtSatzdurchgänge.Visible = True
			Me.lblSatzpause.Visible = True
			Me.txtSatzpause.Visible = True
			Me.lblEinheitSatzpause.Visible = True
			Me.chkRichtungsumkehr.Visible = True
		ElseIf (Motor(Motornummer, 0).Betriebsmodus = "P") And (Motor(Motornummer, 0).Steuerung = "SMCI21-1") Then 
			Me.lblSatzdurchgänge.Visible = False
			Me.txtSatzdurchgänge.Visible = False
			Me.lblSatzpause.Visible = False
			Me.txtSatzpause.Visible = False
			Me.lblEinheitSatzpause.Visible = False
			Me.chkRichtungsumkehr.Visible = True
		End If
		Try 
			Dim Strecke As Double
			Strecke = CDbl(Me.txtStrecke5.Text)
			Strecke = (Strecke_in_Schritte(Strecke, Motor(Motornummer, 0).EinheitSchritte, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante))
			' The same 0 to 16777215 step range applies to every record.
			If Strecke > 16777215 Or Strecke < 0 Then
				Me.txtStrecke5.ForeColor = Color.Red
			End If
		Catch ex As Exception
			' An empty box also fails CDbl and, not being "R" or "I", is shown in red.
			If UCase(txtStrecke5.Text) = "R" Or UCase(txtStrecke5.Text) = "I" Then
				Me.txtStrecke5.ForeColor = Color.Black
			Else
				Me.txtStrecke5.ForeColor = Color.Red
			End If
		End Try
		Streckendaten_anzeigen()
		Motordaten_anzeigen()
		
		' Set before Streckengrafik_zeichnen so the graph is rebuilt for record 5.
		GrafikNeu = True 'Grafik neu zeichnen
		
		Streckengrafik_zeichnen()
	End Sub
	
	''' <summary>
	''' Record 6 counterpart of the record 4 handler, using txtStrecke6.
	''' </summary>
	Private Sub optSatz6Rel_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optSatz6Rel.GotFocus
		Strecke_Hintergrund_weiß()
		Me.txtStrecke6.BackColor = System.Drawing.Color.Aqua
		Me.txtStrecke6.ForeColor = System.Drawing.Color.Black
		' Current record becomes 6 for all steps that follow.
		Satznummer = 6
		If Language = "D" Then
			Me.lblSatznummer.Text = "Satzparameter Satz " & CStr(Satznummer)
			Me.cmdSatztest.Text = "Test Satz " & CStr(Satznummer)
			Me.cmdDatenSpeichern.Text = "Daten speichern"
			Me.cmdDatenAuslesen.Text = "Daten auslesen"
		Else
			Me.lblSatznummer.Text = "Parameter Record " & CStr(Satznummer)
			Me.cmdSatztest.Text = "Test Record " & CStr(Satznummer)
			Me.cmdDatenSpeichern.Text = "Store Data"
			Me.cmdDatenAuslesen.Text = "Readout Data"
		End If
		Motor(Motornummer, Satznummer).Positionierart = "R" 'Positionierart einstellen
		
		Me.lblRichtung.Visible = True
		Me.cmbRichtung.Visible = True
		' Reference-run flags are taken from record 6, while mode and controller still come from
		' column 0.
		If (Motor(Motornummer, 0).Betriebsmodus = "P") And (Motor(Motornummer, Satznummer).ReferenzfahrtExt Or Motor(Motornummer, Satznummer).ReferenzfahrtInt) Then
			Me.lblSatzdurchgänge.Visible = False
			Me.txtSatzdurchgänge.Visible = False
			Me.lblSatzpause.Visible = False
			Me.txtSatzpause.Visible = False
			Me.lblEinheitSatzpause.Visible = False
			Me.chkRichtungsumkehr.Visible = False
		ElseIf (Motor(Motornummer, 0).Betriebsmodus = "P") And (Not Motor(Motornummer, 0).Steuerung = "SMCI21-1") Then 
			Me.lblSatzdurchgänge.Visible = True
			Me.txtSatzdurchgänge.Visible = True
			Me.lblSatzpause.Visible = True
			Me.txtSatzpause.Visible = True
			Me.lblEinheitSatzpause.Visible = True
			Me.chkRichtungsumkehr.Visible = True
		ElseIf (Motor(Motornummer, 0).Betriebsmodus = "P") And (Motor(Motornummer, 0).Steuerung = "SMCI21-1") Then 
			Me.lblSatzdurchgänge.Visible = False
			Me.txtSatzdurchgänge.Visible = False
			Me.lblSatzpause.Visible = False
			Me.txtSatzpause.Visible = False
			Me.lblEinheitSatzpause.Visible = False
			Me.chkRichtungsumkehr.Visible = True
		End If
		Try 
			Dim Strecke As Double
			Strecke = CDbl(Me.txtStrecke6.Text)
			Strecke = (Strecke_in_Schritte(Strecke, Motor(Motornummer, 0).EinheitSchritte, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante))
			' Out-of-range step counts only change the text colour; the entered value is left
			' unchanged.
			If Strecke > 16777215 Or Strecke < 0 Then
				Me.txtStrecke6.ForeColor = Color.Red
			End If
		Catch ex As Exception
			' Accepted letter entries keep black text, overriding no earlier colour, since black
			' was already set at the top.
			If UCase(txtStrecke6.Text) = "R" Or UCase(txtStrecke6.Text) = "I" Then
				Me.txtStrecke6.ForeColor = Color.Black
			Else
				Me.txtStrecke6.ForeColor = Color.Red
			End If
		End Try
		Streckendaten_anzeigen()
		Motordaten_anzeigen()
		
		' Forces a full redraw in the following call.
		GrafikNeu = True 'Grafik neu zeichnen
		
		Streckengrafik_zeichnen()
	End Sub
	
	''' <summary>
	''' Record 7 counterpart of the record 4 handler, using txtStrecke7.
	''' </summary>
	Private Sub optSatz7Rel_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optSatz7Rel.GotFocus
		Strecke_Hintergrund_weiß()
		Me.txtStrecke7.BackColor = System.Drawing.Color.Aqua
		Me.txtStrecke7.ForeColor = System.Drawing.Color.Black
		' Current record becomes 7 before any record-indexed access.
		Satznummer = 7
		If Language = "D" Then
			Me.lblSatznummer.Text = "Satzparameter Satz " & CStr(Satznummer)
			Me.cmdSatztest.Text = "Test Satz " & CStr(Satznummer)
			Me.cmdDatenSpeichern.Text = "Daten speichern"
			Me.cmdDatenAuslesen.Text = "Daten auslesen"
		Else
			Me.lblSatznummer.Text = "Parameter Record " & CStr(Satznummer)
			Me.cmdSatztest.Text = "Test Record " & CStr(Satznummer)
			Me.cmdDatenSpeichern.Text = "Store Data"
			Me.cmdDatenAuslesen.Text = "Readout Data"
		End If
		' Marks record 7 as relative positioning each time its option gets focus.
		Motor(Motornummer, Satznummer).Positionierart = "R" 'Positionierart einstellen
		
		Me.lblRichtung.Visible = True
		Me.cmbRichtung.Visible = True
		' Same three-way visibility choice as the other records, with flags from record 7.
		If (Motor(Motornummer, 0).Betriebsmodus = "P") And (Motor(Motornummer, Satznummer).ReferenzfahrtExt Or Motor(Motornummer, Satznummer).ReferenzfahrtInt) Then
			Me.lblSatzdurchgänge.Visible = False
			Me.txtSatzdurchgänge.Visible = False
			Me.lblSatzpause.Visible = False
			Me.txtSatzpause.Visible = False
			Me.lblEinheitSatzpause.Visible = False
			Me.chkRichtungsumkehr.Visible = False
		ElseIf (Motor(Motornummer, 0).Betriebsmodus = "P") And (Not Motor(Motornummer, 0).Steuerung = "SMCI21-1") Then 
			Me.lblSatzdurchgänge.Visible = True
			Me.txtSatzdurchgänge.Visible = True
			Me.lblSatzpause.Visible = True
			Me.txtSatzpause.Visible = True
			Me.lblEinheitSatzpause.Visible = True
			Me.chkRichtungsumkehr.Visible = True
		ElseIf (Motor(Motornummer, 0).Betriebsmodus = "P") And (Motor(Motornummer, 0).Steuerung = "SMCI21-1") Then 
			Me.lblSatzdurchgänge.Visible = False
			Me.txtSatzdurchgänge.Visible = False
			Me.lblSatzpause.Visible = False
			Me.txtSatzpause.Visible = False
			Me.lblEinheitSatzpause.Visible = False
			Me.chkRichtungsumkehr.Visible = True
		End If
		Try 
			Dim Strecke As Double
			Strecke = CDbl(Me.txtStrecke7.Text)
			Strecke = (Strecke_in_Schritte(Strecke, Motor(Motornummer, 0).EinheitSchritte, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante))
			' A result outside 0 to 16777215 steps is flagged red; anything inside keeps the black
			' text.
			If Strecke > 16777215 Or Strecke < 0 Then
				Me.txtStrecke7.ForeColor = Color.Red
			End If
		Catch ex As Exception
			' Letter entries "R" and "I" pass in any case; other unparseable text turns red.
			If UCase(txtStrecke7.Text) = "R" Or UCase(txtStrecke7.Text) = "I" Then
				Me.txtStrecke7.ForeColor = Color.Black
			Else
				Me.txtStrecke7.ForeColor = Color.Red
			End If
		End Try
		' Display refresh and graph redraw come last, after all state for record 7 is set.
		Streckendaten_anzeigen()
		Motordaten_anzeigen()
		
		GrafikNeu = True 'Grafik neu zeichnen
		
		Streckengrafik_zeichnen()
	End Sub
	
End Class
