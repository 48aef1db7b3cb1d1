Partial Public Class frmHauptmenue
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Marks record 7 as selected and fits the parameter panel to the motor's mode and this
    ''' record's settings. The handlers for records 8 to 10 repeat this body with only the field and
    ''' number changed, so an edit here must be made in all four.
    ''' </summary>
    Private Sub txtStrecke7_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStrecke7.GotFocus
        ' Runs before this field is tinted, so whatever colour it applies cannot cover the new
        ' highlight.
        Strecke_Hintergrund_weiß()
        ' Aqua marks the active record for the user only. The steps below key off Satznummer and
        ' not this colour, so the tint can change without affecting which record is loaded.
        txtStrecke7.BackColor = Color.Aqua
        ' Must be set before the captions, the visibility checks and the refresh calls below,
        ' since all of them read Satznummer.
        Satznummer = 7
        ' Any value other than "D" gives the English captions.
        If Language = "D" Then
            ' The & operator turns the integer into text, giving for example "Satzparameter Satz
            ' 7" here and "Satzparameter Satz 10" in the last handler, with no padding.
            lblSatznummer.Text = "Satzparameter Satz " & Satznummer
            cmdSatztest.Text = "Test Satz " & Satznummer
            ' These two captions do not depend on the record, yet they are rewritten on every
            ' focus. A change of Language therefore shows on both buttons the next time any of
            ' these fields gains focus.
            cmdDatenSpeichern.Text = "Daten speichern"
            cmdDatenAuslesen.Text = "Daten auslesen"
        Else
            ' This is the English counterpart of the captions above. For record 7 the label reads
            ' "Parameter Record 7" and the test button reads "Test Record 7".
            lblSatznummer.Text = "Parameter Record " & Satznummer
            cmdSatztest.Text = "Test Record " & Satznummer
            cmdDatenSpeichern.Text = "Store Data"
            cmdDatenAuslesen.Text = "Readout Data"
        End If
        ' Branch order matters because the first match wins. A P or F motor whose record has an
        ' external or internal reference run lands here even if the record's Positionierart is
        ' "A". Entry 0 of Motor supplies the mode and controller, and the record's own entry
        ' supplies the reference and positioning flags. VB's Or and And evaluate both sides, so
        ' Motor(Motornummer, Satznummer) is read whatever the mode.
        If (Motor(Motornummer, 0).Betriebsmodus = "P" Or Motor(Motornummer, 0).Betriebsmodus = "F") And (Motor(Motornummer, Satznummer).ReferenzfahrtExt Or Motor(Motornummer, Satznummer).ReferenzfahrtInt) Then
            ' This is the reference-run layout, where only the direction pair is shown. For
            ' example, mode "F" with ReferenzfahrtInt True lands here even though the D-or-F test
            ' below would also match. Every branch sets all eight controls, so no visibility from
            ' the previously selected record carries over. A control added to one branch must be
            ' added to all five.
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = False
        ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, Satznummer).Positionierart = "A" Then
            ' Only a P motor with neither reference flag set and Positionierart "A" reaches this
            ' branch. All eight controls are hidden, so the panel offers no direction, passes,
            ' pause or reversal for this record.
            lblRichtung.Visible = False
            cmbRichtung.Visible = False
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = False
        ElseIf Motor(Motornummer, 0).Steuerung = "SMCI21-1" And Motor(Motornummer, 0).Betriebsmodus = "P" Then
            ' Here the mode is P, no reference flag is set, Positionierart is not "A", and the
            ' controller equals "SMCI21-1". Direction and reversal stay visible, while passes and
            ' pause are hidden. A P motor on any other controller fails this test and the D-or-F
            ' test, so it falls through to the Else and shows everything.
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = True
        ElseIf Motor(Motornummer, 0).Betriebsmodus = "D" Or Motor(Motornummer, 0).Betriebsmodus = "F" Then
            ' This branch catches D motors, and F motors with no reference flag, because F motors
            ' with a flag were taken by the first branch. Only the direction pair is visible,
            ' unlike the SMCI21-1 branch, which also shows the reversal box.
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = False
        Else
            ' This is the fallback for every other case. It covers P motors on controllers other
            ' than "SMCI21-1" whose record is not Positionierart "A" and has no reference flag,
            ' plus any mode value other than P, D or F. It is the only branch that shows passes,
            ' pause and the pause unit label.
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
            lblSatzdurchgänge.Visible = True
            txtSatzdurchgänge.Visible = True
            lblSatzpause.Visible = True
            txtSatzpause.Visible = True
            lblEinheitSatzpause.Visible = True
            chkRichtungsumkehr.Visible = True
        End If
        ' Runs only after Satznummer and the visibility are settled, so the data shown belongs to
        ' the newly chosen record.
        Streckendaten_anzeigen()
        ' Both display calls run on every focus, with no check that Satznummer changed, so
        ' re-entering the same field loads its data again.
        Motordaten_anzeigen()
        ' Set ahead of the draw call, because setting it afterwards would leave it unset while
        ' this drawing runs.
        GrafikNeu = True
        Streckengrafik_zeichnen()
    End Sub

    ''' <summary>
    ''' Same steps as the record 7 handler, for record 8; keep the four handlers in step.
    ''' </summary>
    Private Sub txtStrecke8_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStrecke8.GotFocus
        Strecke_Hintergrund_weiß()
        ' The field tinted here and the number assigned on the next line must match, because the
        ' highlight and the loaded record are set independently of each other.
        txtStrecke8.BackColor = Color.Aqua
        Satznummer = 8
        If Language = "D" Then
            lblSatznummer.Text = "Satzparameter Satz " & Satznummer
            cmdSatztest.Text = "Test Satz " & Satznummer
            cmdDatenSpeichern.Text = "Daten speichern"
            cmdDatenAuslesen.Text = "Daten auslesen"
        Else
            lblSatznummer.Text = "Parameter Record " & Satznummer
            cmdSatztest.Text = "Test Record " & Satznummer
            cmdDatenSpeichern.Text = "Store Data"
            cmdDatenAuslesen.Text = "Readout Data"
        End If
        ' Motor(Motornummer, 8) supplies the reference and positioning flags, while entry 0 still
        ' supplies mode and controller. Records of one motor can therefore get different layouts:
        ' record 8 with a reference flag shows only direction, while a record without one may show
        ' the full panel.
        If (Motor(Motornummer, 0).Betriebsmodus = "P" Or Motor(Motornummer, 0).Betriebsmodus = "F") And (Motor(Motornummer, Satznummer).ReferenzfahrtExt Or Motor(Motornummer, Satznummer).ReferenzfahrtInt) Then
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = False
        ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, Satznummer).Positionierart = "A" Then
            lblRichtung.Visible = False
            cmbRichtung.Visible = False
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = False
        ElseIf Motor(Motornummer, 0).Steuerung = "SMCI21-1" And Motor(Motornummer, 0).Betriebsmodus = "P" Then
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = True
        ElseIf Motor(Motornummer, 0).Betriebsmodus = "D" Or Motor(Motornummer, 0).Betriebsmodus = "F" Then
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
        ' Satznummer is already 8 at this point, so both display routines and the drawing below
        ' work on record 8.
        Streckendaten_anzeigen()
        Motordaten_anzeigen()
        GrafikNeu = True
        Streckengrafik_zeichnen()
    End Sub

    ''' <summary>
    ''' Same steps as the record 7 handler, for record 9; keep the four handlers in step.
    ''' </summary>
    Private Sub txtStrecke9_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStrecke9.GotFocus
        Strecke_Hintergrund_weiß()
        txtStrecke9.BackColor = Color.Aqua
        ' Satznummer is not a local variable, so it keeps the value 9 after this handler returns,
        ' and code that reads it later works on record 9 until another handler assigns it.
        Satznummer = 9
        If Language = "D" Then
            lblSatznummer.Text = "Satzparameter Satz " & Satznummer
            cmdSatztest.Text = "Test Satz " & Satznummer
            cmdDatenSpeichern.Text = "Daten speichern"
            cmdDatenAuslesen.Text = "Daten auslesen"
        Else
            lblSatznummer.Text = "Parameter Record " & Satznummer
            cmdSatztest.Text = "Test Record " & Satznummer
            cmdDatenSpeichern.Text = "Store Data"
            cmdDatenAuslesen.Text = "Readout Data"
        End If
        ' The first branch fires whenever either reference flag of record 9 is True and the mode
        ' is P or F, whatever the Positionierart and controller.
        If (Motor(Motornummer, 0).Betriebsmodus = "P" Or Motor(Motornummer, 0).Betriebsmodus = "F") And (Motor(Motornummer, Satznummer).ReferenzfahrtExt Or Motor(Motornummer, Satznummer).ReferenzfahrtInt) Then
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = False
        ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, Satznummer).Positionierart = "A" Then
            lblRichtung.Visible = False
            cmbRichtung.Visible = False
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = False
        ElseIf Motor(Motornummer, 0).Steuerung = "SMCI21-1" And Motor(Motornummer, 0).Betriebsmodus = "P" Then
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = True
        ElseIf Motor(Motornummer, 0).Betriebsmodus = "D" Or Motor(Motornummer, 0).Betriebsmodus = "F" Then
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = False
        Else
            ' This fallback layout is the only one that offers passes and pause for record 9, with
            ' all eight controls visible.
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
            lblSatzdurchgänge.Visible = True
            txtSatzdurchgänge.Visible = True
            lblSatzpause.Visible = True
            txtSatzpause.Visible = True
            lblEinheitSatzpause.Visible = True
            chkRichtungsumkehr.Visible = True
        End If
        Streckendaten_anzeigen()
        Motordaten_anzeigen()
        GrafikNeu = True
        Streckengrafik_zeichnen()
    End Sub

    ''' <summary>
    ''' Same steps as the record 7 handler, for record 10; keep the four handlers in step.
    ''' </summary>
    Private Sub txtStrecke10_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStrecke10.GotFocus
        Strecke_Hintergrund_weiß()
        txtStrecke10.BackColor = Color.Aqua
        ' With 10 the captions read "Satzparameter Satz 10" or "Parameter Record 10". This code
        ' neither truncates nor pads the longer text.
        Satznummer = 10
        If Language = "D" Then
            lblSatznummer.Text = "Satzparameter Satz " & Satznummer
            cmdSatztest.Text = "Test Satz " & Satznummer
            cmdDatenSpeichern.Text = "Daten speichern"
            cmdDatenAuslesen.Text = "Daten auslesen"
        Else
            lblSatznummer.Text = "Parameter Record " & Satznummer
            cmdSatztest.Text = "Test Record " & Satznummer
            cmdDatenSpeichern.Text = "Store Data"
            cmdDatenAuslesen.Text = "Readout Data"
        End If
        ' This reads Motor(Motornummer, 10), so the Motor array's second dimension must reach
        ' index 10, or this line fails before any control is updated.
        If (Motor(Motornummer, 0).Betriebsmodus = "P" Or Motor(Motornummer, 0).Betriebsmodus = "F") And (Motor(Motornummer, Satznummer).ReferenzfahrtExt Or Motor(Motornummer, Satznummer).ReferenzfahrtInt) Then
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = False
        ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, Satznummer).Positionierart = "A" Then
            ' This branch hides every control, including the direction pair, which stays visible
            ' in all four other branches.
            lblRichtung.Visible = False
            cmbRichtung.Visible = False
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = False
        ElseIf Motor(Motornummer, 0).Steuerung = "SMCI21-1" And Motor(Motornummer, 0).Betriebsmodus = "P" Then
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = True
        ElseIf Motor(Motornummer, 0).Betriebsmodus = "D" Or Motor(Motornummer, 0).Betriebsmodus = "F" Then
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
        Streckendaten_anzeigen()
        Motordaten_anzeigen()
        ' The flag is set on every focus, even when record 10 was already selected, so it is True
        ' on each call these handlers make to the drawing routine.
        GrafikNeu = True
        Streckengrafik_zeichnen()
    End Sub

End Class
