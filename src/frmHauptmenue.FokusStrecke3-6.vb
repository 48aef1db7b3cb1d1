Partial Public Class frmHauptmenue
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Makes record 3 current when its distance box gets focus, and sets the captions, the visible
    ''' inputs and the redrawn data for that record.
    ''' </summary>
    Private Sub txtStrecke3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStrecke3.GotFocus
        ' The shared reset runs first, so the Aqua highlight set next stays on this box.
        Strecke_Hintergrund_weiß()
        txtStrecke3.BackColor = Color.Aqua
        ' Satznummer must be set before the checks below, because they read this record's row of
        ' Motor.
        Satznummer = 3
        ' Any Language value other than "D" gives the English captions.
        If Language = "D" Then
            ' The record number is joined into the label and the test button, so for Satznummer 3
            ' they read "Satzparameter Satz 3" and "Test Satz 3". The two data buttons get fixed
            ' texts that do not depend on the record.
            lblSatznummer.Text = "Satzparameter Satz " & CStr(Satznummer)
            cmdSatztest.Text = "Test Satz " & CStr(Satznummer)
            cmdDatenSpeichern.Text = "Daten speichern"
            cmdDatenAuslesen.Text = "Daten auslesen"
        Else
            ' For Satznummer 3 this gives "Parameter Record 3" and "Test Record 3".
            lblSatznummer.Text = "Parameter Record " & CStr(Satznummer)
            cmdSatztest.Text = "Test Record " & CStr(Satznummer)
            cmdDatenSpeichern.Text = "Store Data"
            cmdDatenAuslesen.Text = "Readout Data"
        End If
        ' Row 0 of Motor holds motor-wide settings (mode, controller); row Satznummer holds this
        ' record's flags. A reference run in mode P or F shows only the direction. This branch
        ' comes first, so a P record with Positionierart "A" and a reference run still shows the
        ' direction.
        If (Motor(Motornummer, 0).Betriebsmodus = "P" Or Motor(Motornummer, 0).Betriebsmodus = "F") And (Motor(Motornummer, Satznummer).ReferenzfahrtExt = True Or Motor(Motornummer, Satznummer).ReferenzfahrtInt = True) Then
            ' Example: mode "F" with ReferenzfahrtInt True on row 3 lands here. The same mode with
            ' neither flag set skips the next two branches, which both require "P", and reaches
            ' the D/F/T branch. That branch gives the same visibility as this one.
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = False
        ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, Satznummer).Positionierart = "A" Then
            ' This is the only branch that also hides the direction label and combo box.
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
            ' With this controller the direction reversal stays available, while pass count and
            ' pause are hidden.
            chkRichtungsumkehr.Visible = True
        ElseIf Motor(Motornummer, 0).Betriebsmodus = "D" Or Motor(Motornummer, 0).Betriebsmodus = "F" Or Motor(Motornummer, 0).Betriebsmodus = "T" Then
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = False
        Else
            ' Example: mode P with another controller, Positionierart other than "A" and no
            ' reference flag ends here. This is the only branch that shows pass count, pause and
            ' its unit.
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
            lblSatzdurchgänge.Visible = True
            txtSatzdurchgänge.Visible = True
            lblSatzpause.Visible = True
            txtSatzpause.Visible = True
            lblEinheitSatzpause.Visible = True
            chkRichtungsumkehr.Visible = True
        End If
        ' The refresh runs after Satznummer and the visibility are set, so it works on the newly
        ' focused record.
        Streckendaten_anzeigen()
        ' Both displays run on every focus change, including when the same box gets focus again.
        Motordaten_anzeigen()
        ' GrafikNeu is raised before Streckengrafik_zeichnen is called; keep that order.
        GrafikNeu = True
        Streckengrafik_zeichnen()
    End Sub
    ''' <summary>
    ''' Same steps as for record 3, with Satznummer 4. The branch order and the mode checks match
    ''' record 3, including "T".
    ''' </summary>
    Private Sub txtStrecke4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStrecke4.GotFocus
        Strecke_Hintergrund_weiß()
        ' Highlight record 4 after the shared reset, as for record 3.
        txtStrecke4.BackColor = Color.Aqua
        ' Set before the visibility checks, which read row 4 of Motor.
        Satznummer = 4
        ' This gives "Satzparameter Satz 4" and "Test Satz 4", or "Parameter Record 4" and "Test
        ' Record 4" for any other Language.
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
        ' The mode and controller come from row 0 of Motor; the reference flags and Positionierart
        ' come from row 4.
        If (Motor(Motornummer, 0).Betriebsmodus = "P" Or Motor(Motornummer, 0).Betriebsmodus = "F") And (Motor(Motornummer, Satznummer).ReferenzfahrtExt = True Or Motor(Motornummer, Satznummer).ReferenzfahrtInt = True) Then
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
        ElseIf Motor(Motornummer, 0).Betriebsmodus = "D" Or Motor(Motornummer, 0).Betriebsmodus = "F" Or Motor(Motornummer, 0).Betriebsmodus = "T" Then
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = False
        Else
            ' Every control of the group is shown, for example in mode P with another controller,
            ' Positionierart other than "A" and no reference flag.
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
            lblSatzdurchgänge.Visible = True
            txtSatzdurchgänge.Visible = True
            lblSatzpause.Visible = True
            txtSatzpause.Visible = True
            lblEinheitSatzpause.Visible = True
            chkRichtungsumkehr.Visible = True
        End If
        ' The refresh order is the same as for record 3: record data, motor data, then GrafikNeu
        ' and the drawing.
        Streckendaten_anzeigen()
        Motordaten_anzeigen()
        GrafikNeu = True
        Streckengrafik_zeichnen()
    End Sub
    ''' <summary>
    ''' Same steps as for record 3, with Satznummer 5.
    ''' </summary>
    Private Sub txtStrecke5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStrecke5.GotFocus
        Strecke_Hintergrund_weiß()
        ' Highlight record 5 after the shared reset.
        txtStrecke5.BackColor = Color.Aqua
        ' Set before the visibility checks, which read row 5 of Motor.
        Satznummer = 5
        ' The captions carry the number 5, for example "Test Satz 5" or "Test Record 5".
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
        ' The reference flags and Positionierart come from row 5 of Motor; the mode and controller
        ' still come from row 0.
        If (Motor(Motornummer, 0).Betriebsmodus = "P" Or Motor(Motornummer, 0).Betriebsmodus = "F") And (Motor(Motornummer, Satznummer).ReferenzfahrtExt = True Or Motor(Motornummer, Satznummer).ReferenzfahrtInt = True) Then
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
            ' Reached here by mode T, and by mode P with another controller, Positionierart other
            ' than "A" and no reference flag.
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
            lblSatzdurchgänge.Visible = True
            txtSatzdurchgänge.Visible = True
            lblSatzpause.Visible = True
            txtSatzpause.Visible = True
            lblEinheitSatzpause.Visible = True
            chkRichtungsumkehr.Visible = True
        End If
        ' The refresh runs after Satznummer 5 and the visibility are set, so the displays and the
        ' drawing use record 5.
        Streckendaten_anzeigen()
        Motordaten_anzeigen()
        GrafikNeu = True
        Streckengrafik_zeichnen()
    End Sub
    ''' <summary>
    ''' Same steps as for record 3, with Satznummer 6.
    ''' </summary>
    Private Sub txtStrecke6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStrecke6.GotFocus
        Strecke_Hintergrund_weiß()
        ' Highlight record 6 after the shared reset.
        txtStrecke6.BackColor = Color.Aqua
        ' Set before the visibility checks, which read row 6 of Motor.
        Satznummer = 6
        ' The captions carry the number 6, for example "Satzparameter Satz 6" or "Parameter Record
        ' 6".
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
        ' The reference flags and Positionierart come from row 6 of Motor. A flag on any other row
        ' has no effect on what this record shows.
        If (Motor(Motornummer, 0).Betriebsmodus = "P" Or Motor(Motornummer, 0).Betriebsmodus = "F") And (Motor(Motornummer, Satznummer).ReferenzfahrtExt = True Or Motor(Motornummer, Satznummer).ReferenzfahrtInt = True) Then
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
            ' The full set of inputs appears here for mode T and for the remaining P cases.
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
            lblSatzdurchgänge.Visible = True
            txtSatzdurchgänge.Visible = True
            lblSatzpause.Visible = True
            txtSatzpause.Visible = True
            lblEinheitSatzpause.Visible = True
            chkRichtungsumkehr.Visible = True
        End If
        ' Satznummer stays 6 after this handler returns, so later code that reads it works on
        ' record 6 until another box gets focus.
        Streckendaten_anzeigen()
        Motordaten_anzeigen()
        GrafikNeu = True
        ' GrafikNeu is set just above, following the same order as the other three handlers.
        Streckengrafik_zeichnen()
    End Sub
End Class
