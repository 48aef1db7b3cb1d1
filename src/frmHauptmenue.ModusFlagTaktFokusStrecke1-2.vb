' Switches the main form's record-editing area between two layouts and handles focus on the first
' two record fields. OberflächeFlagPosition shows eight editable distance rows, and
' OberflächeTaktRichtung cuts the area to four read-only fields that carry fixed captions. Both
' layouts hide the Abs/Rel options and the repeat, pause and reversal controls. The focus handlers
' then show some of those controls again for the chosen record. Each handler sets the shared
' Satznummer, highlights its field and relabels the buttons. It then picks which direction, repeat
' and pause controls to show from the motor-wide and per-record settings in Motor, and finally
' refreshes the data views and the graph.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class frmHauptmenue
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' Lays out the form for eight records. Rows 5–8 (labels, frames, distance fields) become
	''' visible, and rows 9–16 are hidden along with their frames, labels and unit labels. The
	''' visibility of txtStrecke1–3 is left as it is.
	''' </summary>
	Sub OberflächeFlagPosition()

        lblSatz5.Visible = True
        lblSatz6.Visible = True
        lblSatz7.Visible = True
        lblSatz8.Visible = True
        fraSatz5.Visible = True
        fraSatz6.Visible = True
        fraSatz7.Visible = True
        fraSatz8.Visible = True
        txtStrecke4.Visible = True
        txtStrecke5.Visible = True
        txtStrecke6.Visible = True
        txtStrecke7.Visible = True
        txtStrecke8.Visible = True


        ' The absolute/relative option buttons are hidden for all sixteen records in this layout.
        optSatz1Abs.Visible = False
        optSatz2Abs.Visible = False
        optSatz3Abs.Visible = False
        optSatz4Abs.Visible = False
        optSatz5Abs.Visible = False
        optSatz6Abs.Visible = False
        optSatz7Abs.Visible = False
        optSatz8Abs.Visible = False
        optSatz9Abs.Visible = False
        optSatz10Abs.Visible = False
        optSatz11Abs.Visible = False
        optSatz12Abs.Visible = False
        optSatz13Abs.Visible = False
        optSatz14Abs.Visible = False
        optSatz15Abs.Visible = False
        optSatz16Abs.Visible = False

        optSatz1Rel.Visible = False
        optSatz2Rel.Visible = False
        optSatz3Rel.Visible = False
        optSatz4Rel.Visible = False
        optSatz5Rel.Visible = False
        optSatz6Rel.Visible = False
        optSatz7Rel.Visible = False
        optSatz8Rel.Visible = False
        optSatz9Rel.Visible = False
        optSatz10Rel.Visible = False
        optSatz11Rel.Visible = False
        optSatz12Rel.Visible = False
        optSatz13Rel.Visible = False
        optSatz14Rel.Visible = False
        optSatz15Rel.Visible = False
        optSatz16Rel.Visible = False

        txtStrecke9.Visible = False
        txtStrecke10.Visible = False
        txtStrecke11.Visible = False
        txtStrecke12.Visible = False
        txtStrecke13.Visible = False
        txtStrecke14.Visible = False
        txtStrecke15.Visible = False
        txtStrecke16.Visible = False

        lblEinheitStrecke9.Visible = False
        lblEinheitStrecke10.Visible = False
        lblEinheitStrecke11.Visible = False
        lblEinheitStrecke12.Visible = False
        lblEinheitStrecke13.Visible = False
        lblEinheitStrecke14.Visible = False
        lblEinheitStrecke15.Visible = False
        lblEinheitStrecke16.Visible = False

        ' Unit labels for rows 1–8 come back here because OberflächeTaktRichtung hides every unit
        ' label.
        lblEinheitStrecke1.Visible = True
        lblEinheitStrecke2.Visible = True
        lblEinheitStrecke3.Visible = True
        lblEinheitStrecke4.Visible = True
        lblEinheitStrecke5.Visible = True
        lblEinheitStrecke6.Visible = True
        lblEinheitStrecke7.Visible = True
        lblEinheitStrecke8.Visible = True

        fraSatz9.Visible = False
        fraSatz10.Visible = False
        fraSatz11.Visible = False
        fraSatz12.Visible = False
        fraSatz13.Visible = False
        fraSatz14.Visible = False
        fraSatz15.Visible = False
        fraSatz16.Visible = False

        lblSatz9.Visible = False
        lblSatz10.Visible = False
        lblSatz11.Visible = False
        lblSatz12.Visible = False
        lblSatz13.Visible = False
        lblSatz14.Visible = False
        lblSatz15.Visible = False
        lblSatz16.Visible = False

        ' Editing is re-enabled on fields 1–8. Without this, fields 1–4 would stay locked after
        ' OberflächeTaktRichtung and keep its caption text.
        txtStrecke1.ReadOnly = False
        txtStrecke2.ReadOnly = False
        txtStrecke3.ReadOnly = False
        txtStrecke4.ReadOnly = False
        txtStrecke5.ReadOnly = False
        txtStrecke6.ReadOnly = False
        txtStrecke7.ReadOnly = False
        txtStrecke8.ReadOnly = False

        ' The reversal, repeat and pause controls start hidden. The focus handlers show them again
        ' per record, depending on the mode.
        chkRichtungsumkehr.Visible = False
        lblSatzdurchgänge.Visible = False
        txtSatzdurchgänge.Visible = False
        lblEinheitSatzpause.Visible = False
        lblSatzpause.Visible = False
        txtSatzpause.Visible = False

        ' Both max-frequency boxes are shown, so the first is narrowed to 46 and its unit label
        ' moved to 436. OberflächeTaktRichtung restores 64 and 404 when it hides the second box,
        ' so the two layouts change these values as a pair.
        txtMaximalfrequenz2.Visible = True
        txtMaximalfrequenz1.Width = (46)
        lblEinheitMaximalfrequenz.Left = (436)
        cmbRichtung.Visible = True
        lblRichtung.Visible = True
	End Sub
	
	
	''' <summary>
	''' Reduces the record area to four fields that serve as captions, not distance inputs. Rows
	''' 5–16, every unit label, the option buttons, the second max-frequency box and the direction
	''' selector are all hidden.
	''' </summary>
	Sub OberflächeTaktRichtung()

        optSatz1Abs.Visible = False
        optSatz2Abs.Visible = False
        optSatz3Abs.Visible = False
        optSatz4Abs.Visible = False
        optSatz5Abs.Visible = False
        optSatz6Abs.Visible = False
        optSatz7Abs.Visible = False
        optSatz8Abs.Visible = False
        optSatz9Abs.Visible = False
        optSatz10Abs.Visible = False
        optSatz11Abs.Visible = False
        optSatz12Abs.Visible = False
        optSatz13Abs.Visible = False
        optSatz14Abs.Visible = False
        optSatz15Abs.Visible = False
        optSatz16Abs.Visible = False

        optSatz1Rel.Visible = False
        optSatz2Rel.Visible = False
        optSatz3Rel.Visible = False
        optSatz4Rel.Visible = False
        optSatz5Rel.Visible = False
        optSatz6Rel.Visible = False
        optSatz7Rel.Visible = False
        optSatz8Rel.Visible = False
        optSatz9Rel.Visible = False
        optSatz10Rel.Visible = False
        optSatz11Rel.Visible = False
        optSatz12Rel.Visible = False
        optSatz13Rel.Visible = False
        optSatz14Rel.Visible = False
        optSatz15Rel.Visible = False
        optSatz16Rel.Visible = False

        txtStrecke5.Visible = False
        txtStrecke6.Visible = False
        txtStrecke7.Visible = False
        txtStrecke8.Visible = False

        txtStrecke9.Visible = False
        txtStrecke10.Visible = False
        txtStrecke11.Visible = False
        txtStrecke12.Visible = False
        txtStrecke13.Visible = False
        txtStrecke14.Visible = False
        txtStrecke15.Visible = False
        txtStrecke16.Visible = False

        ' A Language of "D" gives German captions, and any other value gives the English ones.
        ' Only fields 1 and 2 differ between the two, and fields 3 and 4 get the same text in
        ' both.
        If Language = "D" Then
            txtStrecke1.Text = "Man. li."
            txtStrecke2.Text = "Man. re."
            txtStrecke3.Text = "Ref. int."
            txtStrecke4.Text = "Ref. ext."
        Else
            txtStrecke1.Text = "Man. le."
            txtStrecke2.Text = "Man. ri."
            txtStrecke3.Text = "Ref. int."
            txtStrecke4.Text = "Ref. ext."
        End If
        ' The captions are locked so they cannot be typed over. OberflächeFlagPosition clears this
        ' lock for fields 1–8.
        txtStrecke1.ReadOnly = True
        txtStrecke2.ReadOnly = True
        txtStrecke3.ReadOnly = True
        txtStrecke4.ReadOnly = True

        ' All sixteen unit labels are hidden, because the fields now hold captions rather than
        ' lengths.
        lblEinheitStrecke1.Visible = False
        lblEinheitStrecke2.Visible = False
        lblEinheitStrecke3.Visible = False
        lblEinheitStrecke4.Visible = False
        lblEinheitStrecke5.Visible = False
        lblEinheitStrecke6.Visible = False
        lblEinheitStrecke7.Visible = False
        lblEinheitStrecke8.Visible = False

        lblEinheitStrecke9.Visible = False
        lblEinheitStrecke10.Visible = False
        lblEinheitStrecke11.Visible = False
        lblEinheitStrecke12.Visible = False
        lblEinheitStrecke13.Visible = False
        lblEinheitStrecke14.Visible = False
        lblEinheitStrecke15.Visible = False
        lblEinheitStrecke16.Visible = False

        fraSatz5.Visible = False
        fraSatz6.Visible = False
        fraSatz7.Visible = False
        fraSatz8.Visible = False
        fraSatz9.Visible = False
        fraSatz10.Visible = False
        fraSatz11.Visible = False
        fraSatz12.Visible = False
        fraSatz13.Visible = False
        fraSatz14.Visible = False
        fraSatz15.Visible = False
        fraSatz16.Visible = False

        lblSatz5.Visible = False
        lblSatz6.Visible = False
        lblSatz7.Visible = False
        lblSatz8.Visible = False
        lblSatz9.Visible = False
        lblSatz10.Visible = False
        lblSatz11.Visible = False
        lblSatz12.Visible = False
        lblSatz13.Visible = False
        lblSatz14.Visible = False
        lblSatz15.Visible = False
        lblSatz16.Visible = False

        chkRichtungsumkehr.Visible = False
        lblSatzdurchgänge.Visible = False
        txtSatzdurchgänge.Visible = False
        lblEinheitSatzpause.Visible = False
        lblSatzpause.Visible = False
        txtSatzpause.Visible = False

        ' With one max-frequency box left, it is widened back to 64 and the unit label returns to
        ' 404. Direction selection is hidden completely in this layout.
        txtMaximalfrequenz2.Visible = False
        txtMaximalfrequenz1.Width = (64)
        lblEinheitMaximalfrequenz.Left = (404)
        cmbRichtung.Visible = False
        lblRichtung.Visible = False
	End Sub
''' <summary>
''' Runs when the record 1 field gains focus. All field backgrounds are reset first so that only
''' this field stays highlighted. Record 1 then becomes the current record in the shared Satznummer.
''' </summary>
Private Sub txtStrecke1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStrecke1.GotFocus

        Strecke_Hintergrund_weiß()
        txtStrecke1.BackColor = System.Drawing.Color.Aqua
        ' Must be set before the checks below, because they index Motor(Motornummer, Satznummer)
        ' and would otherwise read the previously selected record.
        Satznummer = 1
        ' German captions for "D", English for any other language value. The record number is
        ' appended to the label and to the test button.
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
        ' Row 0 of Motor holds motor-wide settings (Betriebsmodus, Steuerung), and row Satznummer
        ' holds this record's settings. The branches are tested in order and the first match wins.
        ' Mode "P" or "F" with either reference flag set shows only direction. Mode "P" with
        ' Positionierart "A", or mode "T", hides all eight controls. Mode "P" on "SMCI21-1" shows
        ' direction and reversal. Mode "D" or "F" shows only direction, and everything else shows
        ' all controls.
        If (Motor(Motornummer, 0).Betriebsmodus = "P" Or Motor(Motornummer, 0).Betriebsmodus = "F") And _
            (Motor(Motornummer, Satznummer).ReferenzfahrtExt Or Motor(Motornummer, Satznummer).ReferenzfahrtInt) Then

            lblRichtung.Visible = True
            cmbRichtung.Visible = True
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = False
        ElseIf (Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, Satznummer).Positionierart = "A") Or _
               Motor(Motornummer, 0).Betriebsmodus = "T" Then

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
        ElseIf (Motor(Motornummer, 0).Betriebsmodus = "D" Or Motor(Motornummer, 0).Betriebsmodus = "F") Then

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

        ' The record and motor data are refreshed after the controls are set. GrafikNeu is raised
        ' just before Streckengrafik_zeichnen is called for the newly selected record.
        Streckendaten_anzeigen()
        Motordaten_anzeigen()
        GrafikNeu = True
        Streckengrafik_zeichnen()
    End Sub

    ''' <summary>
    ''' Same sequence as the record 1 handler, but it selects record 2. Any change to the branch
    ''' rules has to be made in both handlers to keep them consistent.
    ''' </summary>
    Private Sub txtStrecke2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStrecke2.GotFocus

        Strecke_Hintergrund_weiß()
        txtStrecke2.BackColor = System.Drawing.Color.Aqua
        ' Set before the Motor lookups below so the per-record flags and Positionierart come from
        ' record 2.
        Satznummer = 2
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
        ' Same branch order as for record 1, but the per-record tests now read record 2. If record
        ' 1 has a reference flag and record 2 does not, focusing each field in mode "F" still
        ' gives the same controls, while in mode "P" the result can differ.
        If (Motor(Motornummer, 0).Betriebsmodus = "P" Or Motor(Motornummer, 0).Betriebsmodus = "F") And _
            (Motor(Motornummer, Satznummer).ReferenzfahrtExt Or Motor(Motornummer, Satznummer).ReferenzfahrtInt) Then

            lblRichtung.Visible = True
            cmbRichtung.Visible = True
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = False
        ElseIf (Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, Satznummer).Positionierart = "A") Or _
               Motor(Motornummer, 0).Betriebsmodus = "T" Then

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
        ElseIf (Motor(Motornummer, 0).Betriebsmodus = "D" Or Motor(Motornummer, 0).Betriebsmodus = "F") Then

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

        ' Same refresh and redraw as in the record 1 handler, now for record 2.
        Streckendaten_anzeigen()
        Motordaten_anzeigen()
        GrafikNeu = True
        Streckengrafik_zeichnen()
    End Sub

End Class
