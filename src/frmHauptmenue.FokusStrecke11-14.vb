' Four GotFocus handlers make the focused text box among records 11 to 14 the current record. Each
' one calls Strecke_Hintergrund_weiß, highlights its own box, stores its record number in the
' shared Satznummer, relabels the record-specific controls in German or English, and then picks
' which record controls to show. Motor(Motornummer, 0) supplies the motor-wide mode and
' controller, and Motor(Motornummer, Satznummer) supplies the flags of the selected record. Each
' handler ends by calling Streckendaten_anzeigen, Motordaten_anzeigen and Streckengrafik_zeichnen,
' always after Satznummer has been set.
Option Strict Off
Option Explicit On
Partial Public Class frmHauptmenue
    Inherits System.Windows.Forms.Form
	'*********************************************************************************
	Private Sub txtStrecke11_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStrecke11.GotFocus
		
		' Called before this box is colored Aqua, so nothing this call does to the record boxes'
		' backgrounds can override the new highlight.
		Strecke_Hintergrund_weiß()
		txtStrecke11.BackColor = System.Drawing.Color.Aqua
		' Satznummer must be assigned before the labels and the Motor(Motornummer, Satznummer)
		' lookups below, otherwise they would still use the previously focused record.
		Satznummer = 11
		
		' Any Language value other than "D", including an empty string, gets the English texts.
		Select Case Language
			Case "D"
				lblSatznummer.Text = "Satzparameter Satz " & CStr(Satznummer)
				cmdSatztest.Text = "Test Satz " & CStr(Satznummer)
                cmdDatenSpeichern.Text = "Daten speichern"
                cmdDatenAuslesen.Text = "Daten auslesen"
			Case Else
				lblSatznummer.Text = "Parameter Record " & CStr(Satznummer)
				cmdSatztest.Text = "Test Record " & CStr(Satznummer)
                cmdDatenSpeichern.Text = "Store Data"
                cmdDatenAuslesen.Text = "Readout Data"
		End Select
		
		' Branches are tried from the top and the first match wins. VB's Or and And evaluate both
		' operands, so every Motor field in a condition is read. Example: mode "F" with either
		' reference flag set lands here. The later "D"/"F" branch is therefore reached only by "F"
		' records that have neither flag set.
		If ((Motor(Motornummer, 0).Betriebsmodus = "P") Or (Motor(Motornummer, 0).Betriebsmodus = "F")) And (Motor(Motornummer, Satznummer).ReferenzfahrtExt Or Motor(Motornummer, Satznummer).ReferenzfahrtInt) Then 
			lblRichtung.Visible = True
			cmbRichtung.Visible = True
			lblSatzdurchgänge.Visible = False
			txtSatzdurchgänge.Visible = False
			lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
			chkRichtungsumkehr.Visible = False
		ElseIf (Motor(Motornummer, 0).Betriebsmodus = "P") And (Motor(Motornummer, Satznummer).Positionierart = "A") Then 
			lblRichtung.Visible = False
			cmbRichtung.Visible = False
			lblSatzdurchgänge.Visible = False
			txtSatzdurchgänge.Visible = False
			lblSatzpause.Visible = False
			txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
			chkRichtungsumkehr.Visible = False
        ElseIf (Motor(Motornummer, 0).Steuerung = "SMCI21-1") And (Motor(Motornummer, 0).Betriebsmodus = "P") Then
                lblRichtung.Visible = True
                cmbRichtung.Visible = True
                lblSatzdurchgänge.Visible = False
                txtSatzdurchgänge.Visible = False
                lblSatzpause.Visible = False
                txtSatzpause.Visible = False
                lblEinheitSatzpause.Visible = False
                chkRichtungsumkehr.Visible = True
            ElseIf (Motor(Motornummer, 0).Betriebsmodus = "D") Or (Motor(Motornummer, 0).Betriebsmodus = "F") Then
                lblRichtung.Visible = True
                cmbRichtung.Visible = True
                lblSatzdurchgänge.Visible = False
                txtSatzdurchgänge.Visible = False
                lblSatzpause.Visible = False
                txtSatzpause.Visible = False
                lblEinheitSatzpause.Visible = False
                chkRichtungsumkehr.Visible = False
            Else
                lblRichtung.Visible = True
                cmbRichtung.Visible = True
                lblSatzdurchgänge.Visible = True
                txtSatzdurchgänge.Visible = True
                lblSatzpause.Visible = True
                txtSatzpause.Visible = True
            lblEinheitSatzpause.Visible = True
			chkRichtungsumkehr.Visible = True
		End If 
		
		' These refresh calls run only after the record number and the visibility have been set.
		' GrafikNeu is set to True right before Streckengrafik_zeichnen on every focus change.
		Streckendaten_anzeigen()
		Motordaten_anzeigen()
		GrafikNeu = True
		Streckengrafik_zeichnen()
		
	End Sub
	'*********************************************************************************
    Private Sub txtStrecke12_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStrecke12.GotFocus
		' Same steps as the record 11 handler. Each handler holds its own copy of the visibility
		' chain, so a rule change must be made in all four to keep them in agreement.
		Strecke_Hintergrund_weiß()
		txtStrecke12.BackColor = System.Drawing.Color.Aqua
		' The literal 12 must match txtStrecke12. With Language "D" the label then reads
		' "Satzparameter Satz 12", otherwise "Parameter Record 12".
		Satznummer = 12
		
		Select Case Language
			Case "D"
				lblSatznummer.Text = "Satzparameter Satz " & CStr(Satznummer)
				cmdSatztest.Text = "Test Satz " & CStr(Satznummer)
                cmdDatenSpeichern.Text = "Daten speichern"
                cmdDatenAuslesen.Text = "Daten auslesen"
			Case Else
				lblSatznummer.Text = "Parameter Record " & CStr(Satznummer)
				cmdSatztest.Text = "Test Record " & CStr(Satznummer)
                cmdDatenSpeichern.Text = "Store Data"
                cmdDatenAuslesen.Text = "Readout Data"
		End Select
		
		' Example: mode "P" with Positionierart "A" and ReferenzfahrtInt set on record 12 takes
		' this first branch, so direction stays visible even though the next branch would hide it.
		If ((Motor(Motornummer, 0).Betriebsmodus = "P") Or (Motor(Motornummer, 0).Betriebsmodus = "F")) And (Motor(Motornummer, Satznummer).ReferenzfahrtExt Or Motor(Motornummer, Satznummer).ReferenzfahrtInt) Then 
			lblRichtung.Visible = True
			cmbRichtung.Visible = True
			lblSatzdurchgänge.Visible = False
			txtSatzdurchgänge.Visible = False
			lblSatzpause.Visible = False
			txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = False
        ElseIf (Motor(Motornummer, 0).Betriebsmodus = "P") And (Motor(Motornummer, Satznummer).Positionierart = "A") Then 
			lblRichtung.Visible = False
			cmbRichtung.Visible = False
			lblSatzdurchgänge.Visible = False
			txtSatzdurchgänge.Visible = False
			lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
			chkRichtungsumkehr.Visible = False
        ElseIf (Motor(Motornummer, 0).Steuerung = "SMCI21-1") And (Motor(Motornummer, 0).Betriebsmodus = "P") Then
                lblRichtung.Visible = True
                cmbRichtung.Visible = True
                lblSatzdurchgänge.Visible = False
                txtSatzdurchgänge.Visible = False
                lblSatzpause.Visible = False
                txtSatzpause.Visible = False
                lblEinheitSatzpause.Visible = False
                chkRichtungsumkehr.Visible = True
            ElseIf (Motor(Motornummer, 0).Betriebsmodus = "D") Or (Motor(Motornummer, 0).Betriebsmodus = "F") Then
                lblRichtung.Visible = True
                cmbRichtung.Visible = True
                lblSatzdurchgänge.Visible = False
                txtSatzdurchgänge.Visible = False
                lblSatzpause.Visible = False
                txtSatzpause.Visible = False
                lblEinheitSatzpause.Visible = False
                chkRichtungsumkehr.Visible = False
            Else
                lblRichtung.Visible = True
                cmbRichtung.Visible = True
                lblSatzdurchgänge.Visible = True
                txtSatzdurchgänge.Visible = True
                lblSatzpause.Visible = True
                txtSatzpause.Visible = True
            lblEinheitSatzpause.Visible = True
			chkRichtungsumkehr.Visible = True
		End If 
		
		' The display and graphic refresh follow the record-specific setup in the same order as
		' the other handlers.
		Streckendaten_anzeigen()
		Motordaten_anzeigen()
		GrafikNeu = True
		Streckengrafik_zeichnen()
		
	End Sub
	'*********************************************************************************
    Private Sub txtStrecke13_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStrecke13.GotFocus
		
		' This handler repeats the same sequence for record 13, with only the box and the record
		' number changed.
		Strecke_Hintergrund_weiß()
		txtStrecke13.BackColor = System.Drawing.Color.Aqua
		' If this number did not match txtStrecke13, the highlighted box and the data shown would
		' refer to different records.
		Satznummer = 13
		
		Select Case Language
			Case "D"
				lblSatznummer.Text = "Satzparameter Satz " & CStr(Satznummer)
				cmdSatztest.Text = "Test Satz " & CStr(Satznummer)
                cmdDatenSpeichern.Text = "Daten speichern"
                cmdDatenAuslesen.Text = "Daten auslesen"
			Case Else
				lblSatznummer.Text = "Parameter Record " & CStr(Satznummer)
				cmdSatztest.Text = "Test Record " & CStr(Satznummer)
                cmdDatenSpeichern.Text = "Store Data"
                cmdDatenAuslesen.Text = "Readout Data"
		End Select
		
		' Example: controller "SMCI21-1" in mode "F" with no reference flag skips the third
		' branch, which needs mode "P". It reaches the "D"/"F" branch, so direction shows but the
		' reversal checkbox stays hidden.
		If ((Motor(Motornummer, 0).Betriebsmodus = "P") Or (Motor(Motornummer, 0).Betriebsmodus = "F")) And (Motor(Motornummer, Satznummer).ReferenzfahrtExt Or Motor(Motornummer, Satznummer).ReferenzfahrtInt) Then 
			lblRichtung.Visible = True
			cmbRichtung.Visible = True
			lblSatzdurchgänge.Visible = False
			txtSatzdurchgänge.Visible = False
			lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
			chkRichtungsumkehr.Visible = False
		ElseIf (Motor(Motornummer, 0).Betriebsmodus = "P") And (Motor(Motornummer, Satznummer).Positionierart = "A") Then 
			lblRichtung.Visible = False
			cmbRichtung.Visible = False
			lblSatzdurchgänge.Visible = False
			txtSatzdurchgänge.Visible = False
			lblSatzpause.Visible = False
			txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
			chkRichtungsumkehr.Visible = False
        ElseIf (Motor(Motornummer, 0).Steuerung = "SMCI21-1") And (Motor(Motornummer, 0).Betriebsmodus = "P") Then
                lblRichtung.Visible = True
                cmbRichtung.Visible = True
                lblSatzdurchgänge.Visible = False
                txtSatzdurchgänge.Visible = False
                lblSatzpause.Visible = False
                txtSatzpause.Visible = False
                lblEinheitSatzpause.Visible = False
                chkRichtungsumkehr.Visible = True
            ElseIf (Motor(Motornummer, 0).Betriebsmodus = "D") Or (Motor(Motornummer, 0).Betriebsmodus = "F") Then
                lblRichtung.Visible = True
                cmbRichtung.Visible = True
                lblSatzdurchgänge.Visible = False
                txtSatzdurchgänge.Visible = False
                lblSatzpause.Visible = False
                txtSatzpause.Visible = False
                lblEinheitSatzpause.Visible = False
                chkRichtungsumkehr.Visible = False
            Else
                ' The full set of record controls appears only in this fallback branch.
                lblRichtung.Visible = True
				cmbRichtung.Visible = True
				lblSatzdurchgänge.Visible = True
                txtSatzdurchgänge.Visible = True
                lblSatzpause.Visible = True
                txtSatzpause.Visible = True
                lblEinheitSatzpause.Visible = True
                chkRichtungsumkehr.Visible = True
		End If 
		
		' Runs with Satznummer already 13.
		Streckendaten_anzeigen()
		Motordaten_anzeigen()
		GrafikNeu = True
		Streckengrafik_zeichnen()
		
	End Sub
	'*********************************************************************************
    Private Sub txtStrecke14_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStrecke14.GotFocus

        ' The last of the four handlers; it follows the same order as the others.
        Strecke_Hintergrund_weiß()
        txtStrecke14.BackColor = System.Drawing.Color.Aqua
        ' The value 14 is used both for the label texts and as the second index into Motor below.
        Satznummer = 14

        Select Case Language
            Case "D"
                lblSatznummer.Text = "Satzparameter Satz " & CStr(Satznummer)
                cmdSatztest.Text = "Test Satz " & CStr(Satznummer)
                cmdDatenSpeichern.Text = "Daten speichern"
                cmdDatenAuslesen.Text = "Daten auslesen"
            Case Else
                lblSatznummer.Text = "Parameter Record " & CStr(Satznummer)
                cmdSatztest.Text = "Test Record " & CStr(Satznummer)
                cmdDatenSpeichern.Text = "Store Data"
                cmdDatenAuslesen.Text = "Readout Data"
        End Select

        ' Mode "D" never enters this branch, even with a reference flag set. It still reaches the
        ' "D"/"F" branch, which shows the same controls.
        If ((Motor(Motornummer, 0).Betriebsmodus = "P") Or (Motor(Motornummer, 0).Betriebsmodus = "F")) And (Motor(Motornummer, Satznummer).ReferenzfahrtExt Or Motor(Motornummer, Satznummer).ReferenzfahrtInt) Then
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = False
        ElseIf (Motor(Motornummer, 0).Betriebsmodus = "P") And (Motor(Motornummer, Satznummer).Positionierart = "A") Then
            lblRichtung.Visible = False
            cmbRichtung.Visible = False
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = False
        ElseIf (Motor(Motornummer, 0).Steuerung = "SMCI21-1") And (Motor(Motornummer, 0).Betriebsmodus = "P") Then
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = True
        ElseIf (Motor(Motornummer, 0).Betriebsmodus = "D") Or (Motor(Motornummer, 0).Betriebsmodus = "F") Then
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = False
        Else
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
            lblSatzdurchgänge.Visible = True
            txtSatzdurchgänge.Visible = True
            lblSatzpause.Visible = True
            txtSatzpause.Visible = True
            lblEinheitSatzpause.Visible = True
            chkRichtungsumkehr.Visible = True
        End If

        ' A single focus change refreshes record data, motor data and the graphic together, so the
        ' three always reflect record 14 after this handler.
        Streckendaten_anzeigen()
        Motordaten_anzeigen()
        GrafikNeu = True
        Streckengrafik_zeichnen()

    End Sub
	'*********************************************************************************
    '*********************************************************************************
End Class
