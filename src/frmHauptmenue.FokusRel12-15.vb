' Four GotFocus handlers, one per relative-positioning option for records 12 to 15, switch the
' form's editing context to that record. Each one highlights the record's distance box, stores the
' record number in the shared Satznummer and relabels the record controls in German or English
' according to Language. It then marks the record with Positionierart "R" and shows or hides the
' pass, pause and reversal controls based on the motor's mode and controller. Finally it converts
' the typed distance to steps, colours the text red when the value is out of range or cannot be
' converted, and refreshes the distance data, motor data and graphic.
Partial Public Class frmHauptmenue
    Inherits System.Windows.Forms.Form

    Private Sub optSatz12Rel_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSatz12Rel.GotFocus
        ' This call runs before the highlight, so whatever it resets cannot undo the aqua
        ' background that the next lines give to this record's box.
        Strecke_Hintergrund_weiß()
        txtStrecke12.BackColor = Color.Aqua
        txtStrecke12.ForeColor = Color.Black
        ' Satznummer is shared form state, so it must hold 12 before the Motor(Motornummer,
        ' Satznummer) accesses below and before the refresh calls at the end.
        Satznummer = 12

        ' Any Language value other than "D" falls through to the English captions. Both branches
        ' append the record number the same way, for example "Test Satz 12" or "Test Record 12".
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

        ' Focusing the option writes the mode into the record data itself, not only the display,
        ' so Positionierart is overwritten every time the option gains focus.
        Motor(Motornummer, Satznummer).Positionierart = "R"
        lblRichtung.Visible = True
        cmbRichtung.Visible = True

        ' Only mode "P" changes visibility here. For any other Betriebsmodus none of the three
        ' branches match, and these controls keep whatever visibility they had before. A
        ' reference-run record hides all six controls, and this test wins over the controller
        ' checks below. And/Or do not short-circuit, so both reference flags are always read.
        If Motor(Motornummer, 0).Betriebsmodus = "P" And _
            (Motor(Motornummer, Satznummer).ReferenzfahrtExt Or _
            Motor(Motornummer, Satznummer).ReferenzfahrtInt) Then 'Satz ist Referenzfahrt

            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = False

        ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And _
            Motor(Motornummer, 0).Steuerung <> "SMCI21-1" Then 'Positionierbetrieb, nur Pos.Steuerungen
            lblSatzdurchgänge.Visible = True
            txtSatzdurchgänge.Visible = True
            lblSatzpause.Visible = True
            txtSatzpause.Visible = True
            lblEinheitSatzpause.Visible = True
            chkRichtungsumkehr.Visible = True

        ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And _
            Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then 'Positionierbetrieb, nur Pos.Steuerungen
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = True
        End If

        Try
            Dim Strecke As Double
            ' The implicit conversion from text to Double throws for non-numeric input, which
            ' sends control to the Catch block and skips the range check.
            Strecke = txtStrecke12.Text
            ' The conversion uses the unit, step angle, step mode, gear, reduction and feed
            ' constant from row 0 of the motor rather than from the record, so the limit below
            ' applies to steps, not to the typed value.
            Strecke = Strecke_in_Schritte(Strecke, Motor(Motornummer, 0).EinheitSchritte, _
                Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, _
                Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, _
                Motor(Motornummer, 0).Vorschubkonstante)

            ' The accepted range is 0 to 2^24 - 1, the largest 24-bit unsigned value. A result of
            ' 16777216 steps, or any negative result, turns the text red, while 16777215 keeps it
            ' black.
            If Strecke > Math.Pow(2, 24) - 1 Or Strecke < 0 Then  'Grenze Dec= 16777215
                txtStrecke12.ForeColor = Color.Red
                GoTo l_Exit
            End If

        Catch ex As Exception
            ' Text that cannot be converted is still accepted when it is the single letter R or I.
            ' UCase makes the test case-insensitive, so "r" stays black while "abc" turns red.
            If UCase(txtStrecke12.Text) = "R" Or UCase(txtStrecke12.Text) = "I" Then
                txtStrecke12.ForeColor = Color.Black
            Else
                txtStrecke12.ForeColor = Color.Red
            End If
        End Try
l_Exit:
        ' The refresh runs whether the distance was valid, out of range or not convertible, and
        ' always with Satznummer already set to this record.
        Streckendaten_anzeigen()
        Motordaten_anzeigen()
        ' GrafikNeu is raised just before Streckengrafik_zeichnen, so the flag is already set
        ' during that call.
        GrafikNeu = True
        Streckengrafik_zeichnen()
    End Sub

    ''' <summary>
    ''' This handler follows the same sequence as the record 12 handler, but it is bound to
    ''' optSatz13Rel and txtStrecke13 and sets Satznummer to 13. A change to one of the four
    ''' handlers must be repeated in the others to keep records 12 to 15 behaving alike.
    ''' </summary>
    Private Sub optSatz13Rel_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSatz13Rel.GotFocus
        Strecke_Hintergrund_weiß()
        txtStrecke13.BackColor = Color.Aqua
        txtStrecke13.ForeColor = Color.Black
        Satznummer = 13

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

        Motor(Motornummer, Satznummer).Positionierart = "R"
        lblRichtung.Visible = True
        cmbRichtung.Visible = True

        ' The record-level reference flags are read using Satznummer 13, which was set a few lines
        ' above.
        If Motor(Motornummer, 0).Betriebsmodus = "P" And _
            (Motor(Motornummer, Satznummer).ReferenzfahrtExt Or _
            Motor(Motornummer, Satznummer).ReferenzfahrtInt) Then 'Satz ist Referenzfahrt

            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = False

        ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And _
            Motor(Motornummer, 0).Steuerung <> "SMCI21-1" Then 'Positionierbetrieb, nur Pos.Steuerungen
            lblSatzdurchgänge.Visible = True
            txtSatzdurchgänge.Visible = True
            lblSatzpause.Visible = True
            txtSatzpause.Visible = True
            lblEinheitSatzpause.Visible = True
            chkRichtungsumkehr.Visible = True
        ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And _
           Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then 'Positionierbetrieb, nur Pos.Steuerungen
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = True
        End If

        Try
            Dim Strecke As Double
            Strecke = txtStrecke13.Text
            Strecke = Strecke_in_Schritte(Strecke, Motor(Motornummer, 0).EinheitSchritte, _
                Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, _
                Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, _
                Motor(Motornummer, 0).Vorschubkonstante)

            ' If Strecke_in_Schritte returns 20000000 for this distance, the value exceeds
            ' 16777215 and only txtStrecke13 turns red. The other records' boxes are not changed
            ' here.
            If Strecke > Math.Pow(2, 24) - 1 Or Strecke < 0 Then  'Grenze Dec= 16777215
                txtStrecke13.ForeColor = Color.Red
                GoTo l_Exit
            End If

        Catch ex As Exception
            ' Only the whole text "R" or "I" is accepted. A value such as "R1" fails the
            ' conversion and also fails this test, so it turns red.
            If UCase(txtStrecke13.Text) = "R" Or UCase(txtStrecke13.Text) = "I" Then
                txtStrecke13.ForeColor = Color.Black
            Else
                txtStrecke13.ForeColor = Color.Red
            End If
        End Try
l_Exit:
        Streckendaten_anzeigen()
        Motordaten_anzeigen()
        GrafikNeu = True
        Streckengrafik_zeichnen()
    End Sub

    ''' <summary>
    ''' This handler is the record 14 version of the same sequence, driven by optSatz14Rel and
    ''' txtStrecke14.
    ''' </summary>
    Private Sub optSatz14Rel_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSatz14Rel.GotFocus
        Strecke_Hintergrund_weiß()
        txtStrecke14.BackColor = Color.Aqua
        txtStrecke14.ForeColor = Color.Black
        Satznummer = 14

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

        ' Record 14 is switched to relative mode as a side effect of receiving focus, before any
        ' input is validated.
        Motor(Motornummer, Satznummer).Positionierart = "R"
        lblRichtung.Visible = True
        cmbRichtung.Visible = True

        If Motor(Motornummer, 0).Betriebsmodus = "P" And _
            (Motor(Motornummer, Satznummer).ReferenzfahrtExt Or _
            Motor(Motornummer, Satznummer).ReferenzfahrtInt) Then 'Satz ist Referenzfahrt

            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = False

        ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And _
            Motor(Motornummer, 0).Steuerung <> "SMCI21-1" Then 'Positionierbetrieb, nur Pos.Steuerungen
            lblSatzdurchgänge.Visible = True
            txtSatzdurchgänge.Visible = True
            lblSatzpause.Visible = True
            txtSatzpause.Visible = True
            lblEinheitSatzpause.Visible = True
            chkRichtungsumkehr.Visible = True
        ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And _
           Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then 'Positionierbetrieb, nur Pos.Steuerungen
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = True
        End If

        Try
            Dim Strecke As Double
            Strecke = txtStrecke14.Text
            Strecke = Strecke_in_Schritte(Strecke, Motor(Motornummer, 0).EinheitSchritte, _
                Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, _
                Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, _
                Motor(Motornummer, 0).Vorschubkonstante)

            ' A negative step count, for example from a negative typed distance, is rejected here
            ' just like an overflow.
            If Strecke > Math.Pow(2, 24) - 1 Or Strecke < 0 Then  'Grenze Dec= 16777215
                txtStrecke14.ForeColor = Color.Red
                GoTo l_Exit
            End If

        Catch ex As Exception
            If UCase(txtStrecke14.Text) = "R" Or UCase(txtStrecke14.Text) = "I" Then
                txtStrecke14.ForeColor = Color.Black
            Else
                txtStrecke14.ForeColor = Color.Red
            End If
        End Try
l_Exit:
        ' The displays refresh with Satznummer at 14, so they reflect record 14 even when its
        ' distance is marked red.
        Streckendaten_anzeigen()
        Motordaten_anzeigen()
        GrafikNeu = True
        Streckengrafik_zeichnen()
    End Sub

    ''' <summary>
    ''' This handler is the record 15 version of the same sequence, driven by optSatz15Rel and
    ''' txtStrecke15.
    ''' </summary>
    Private Sub optSatz15Rel_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSatz15Rel.GotFocus
        Strecke_Hintergrund_weiß()
        txtStrecke15.BackColor = Color.Aqua
        txtStrecke15.ForeColor = Color.Black
        Satznummer = 15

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

        Motor(Motornummer, Satznummer).Positionierart = "R"
        lblRichtung.Visible = True
        cmbRichtung.Visible = True

        ' As in the other handlers, a mode other than "P" leaves the six controls' visibility
        ' unchanged from the previously focused record.
        If Motor(Motornummer, 0).Betriebsmodus = "P" And _
            (Motor(Motornummer, Satznummer).ReferenzfahrtExt Or _
            Motor(Motornummer, Satznummer).ReferenzfahrtInt) Then 'Satz ist Referenzfahrt

            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = False

        ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And _
            Motor(Motornummer, 0).Steuerung <> "SMCI21-1" Then 'Positionierbetrieb, nur Pos.Steuerungen
            lblSatzdurchgänge.Visible = True
            txtSatzdurchgänge.Visible = True
            lblSatzpause.Visible = True
            txtSatzpause.Visible = True
            lblEinheitSatzpause.Visible = True
            chkRichtungsumkehr.Visible = True
        ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And _
           Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then 'Positionierbetrieb, nur Pos.Steuerungen
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = True
        End If

        Try
            Dim Strecke As Double
            Strecke = txtStrecke15.Text
            Strecke = Strecke_in_Schritte(Strecke, Motor(Motornummer, 0).EinheitSchritte, _
                Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, _
                Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, _
                Motor(Motornummer, 0).Vorschubkonstante)

            If Strecke > Math.Pow(2, 24) - 1 Or Strecke < 0 Then  'Grenze Dec= 16777215
                txtStrecke15.ForeColor = Color.Red
                GoTo l_Exit
            End If

        Catch ex As Exception
            ' Because this check runs only after the conversion failed, a numeric value is never
            ' compared against "R" or "I".
            If UCase(txtStrecke15.Text) = "R" Or UCase(txtStrecke15.Text) = "I" Then
                txtStrecke15.ForeColor = Color.Black
            Else
                txtStrecke15.ForeColor = Color.Red
            End If
        End Try
l_Exit:
        ' Reached either by falling out of the Try or Catch block or through the GoTo, so each
        ' outcome ends with the same refresh sequence.
        Streckendaten_anzeigen()
        Motordaten_anzeigen()
        GrafikNeu = True
        Streckengrafik_zeichnen()
    End Sub

End Class
