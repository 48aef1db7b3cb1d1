' Validates and stores operator input for motion records on the main form: selecting record 16 as
' a relative move, and editing the start frequency and the distances of records 1 and 2. Each
' handler reads a text box and converts it to steps or hertz using the motor-wide settings in row
' 0 of Motor(Motornummer, ...). It checks the result against limits that depend on the Steuerung
' value and the positioning type, and turns the box red on failure. Accepted values go into the
' record row, field visibility is updated, and the route graphic is redrawn by setting GrafikNeu
' before Streckengrafik_zeichnen. Distance text that is not numeric reaches the Catch block, where
' "R" or "I" marks a reference run.
Option Strict Off
Option Explicit On
Imports System.IO.Ports
Partial Public Class frmHauptmenue
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs when the record-16 relative option gets focus, making record 16 the active record,
    ''' forcing it to relative positioning and re-checking the distance already typed in
    ''' txtStrecke16. The record's distance is only validated here, through colour; no step count is
    ''' stored.
    ''' </summary>
    Private Sub optSatz16Rel_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSatz16Rel.GotFocus

        ' Runs before record 16's box is coloured aqua, so the highlight set on the next lines is
        ' the last background change.
        Strecke_Hintergrund_weiß()
        txtStrecke16.BackColor = Color.Aqua
        txtStrecke16.ForeColor = System.Drawing.Color.Black

        ' Must be set before any Motor(Motornummer, Satznummer) access below, because every
        ' record-level read and write in this handler uses it as the row index.
        Satznummer = 16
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

        ' Relative positioning is what later makes the distance handlers apply the 0 to 16777215
        ' range instead of the signed one.
        Motor(Motornummer, Satznummer).Positionierart = "R"
        lblRichtung.Visible = True
        cmbRichtung.Visible = True
        ' The reference-run test comes first, so a record flagged for a reference run hides
        ' repeat, pause and reversal fields even on controllers the next branch would show them
        ' for. If Betriebsmodus is not "P", none of these branches runs and visibility stays as it
        ' was.
        If Motor(Motornummer, 0).Betriebsmodus = "P" And (Motor(Motornummer, Satznummer).ReferenzfahrtExt Or Motor(Motornummer, Satznummer).ReferenzfahrtInt) Then
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = False
        ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, 0).Steuerung <> "SMCI21-1" Then
            lblSatzdurchgänge.Visible = True
            txtSatzdurchgänge.Visible = True
            lblSatzpause.Visible = True
            txtSatzpause.Visible = True
            lblEinheitSatzpause.Visible = True
            chkRichtungsumkehr.Visible = True
        ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = True
        End If

        ' CDbl throws for non-numeric text, so the Catch block below is the path taken for "R",
        ' "I", empty text and other letters.
        Try
            Dim Strecke16 As Double
            Strecke16 = CDbl(txtStrecke16.Text)
            Strecke16 = Strecke_in_Schritte(Strecke16, _
            Motor(Motornummer, 0).EinheitSchritte, _
            Motor(Motornummer, 0).Schrittwinkel, _
            Motor(Motornummer, 0).Schrittmodus, _
            Motor(Motornummer, 0).Getriebe, _
            Motor(Motornummer, 0).Untersetzung, _
            Motor(Motornummer, 0).Vorschubkonstante)
            ' Relative moves allow only non-negative step counts; for example -10 steps or
            ' 16777216 steps turns the box red and skips straight to the refresh calls.
            If Strecke16 > 16777215 Or Strecke16 < 0 Then
                txtStrecke16.ForeColor = Color.Red
                GoTo Ende
            End If
        Catch ex As Exception
            ' "R" and "I" are the accepted non-numeric entries for a reference run, so they stay
            ' black; any other unparsable text is shown red.
            If UCase(txtStrecke16.Text) = "R" Or UCase(txtStrecke16.Text) = "I" Then
                txtStrecke16.ForeColor = Color.Black
            Else
                txtStrecke16.ForeColor = Color.Red
            End If

        End Try
Ende:
        ' Reached on every path, including the range-failure jump, so the display and graphic
        ' always reflect the newly selected record.
        Streckendaten_anzeigen()
        Motordaten_anzeigen()
        'Grafik neu zeichnen, damit neuer Satz ebenfalls gezeichnet wird.
        GrafikNeu = True
        Streckengrafik_zeichnen()


    End Sub

    ''' <summary>
    ''' Validates the start frequency typed for the current record, converting it to hertz before
    ''' range checking and storing it only if it lies within the limits of the selected controller.
    ''' </summary>
    Private Sub txtStartfrequenz_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStartfrequenz.TextChanged
        'Neuer Parameter: Startfrequenz
        Dim Startfrequenz As Integer
        ' While NeuBerechnen is False, text changes are ignored entirely: nothing is validated,
        ' coloured or stored.
        If NeuBerechnen Then
            Dim Eingabe As Double
            Try

                'Liegt die eingegebene Startfrequenz innerhalb der Grenzen der Steuerung, kann sie übernommen werden.
                Eingabe = CDbl(txtStartfrequenz.Text)

                ' For "DMCI62" only "mm/s" is converted; any other unit is taken as already being
                ' the target value. If no Case matches on other controllers, Startfrequenz stays 0
                ' and then fails the lower limit.
                If Motor(Motornummer, 0).Steuerung <> "DMCI62" Then
                    Select Case Motor(Motornummer, 0).EinheitGeschwindigkeit
                        Case "Hz"
                            ' CInt rounds to the nearest integer with ties to even, so 100.5
                            ' becomes 100 and 101.5 becomes 102. A value too large for Integer
                            ' throws and is shown red by the Catch block.
                            Startfrequenz = CInt(Eingabe)
                        Case "U/min"
                            Startfrequenz = CInt(Umin_in_Hz(Eingabe, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung))
                        Case "mm/s"
                            Startfrequenz = CInt(mms_in_Hz(Eingabe, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung))
                    End Select
                Else
                    If Motor(Motornummer, 0).EinheitGeschwindigkeit = "mm/s" Then
                        Startfrequenz = CInt(mms_in_Hz(Eingabe, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung))
                    Else
                        Startfrequenz = CInt(Eingabe)
                    End If

                End If

                ' Limits per controller: "SMCI21-1" 100 to 10000, "DMCI62" 10 to 2000, all others
                ' 100 to 20000. For example, 50 Hz is red on "SMCI21-1" but accepted on "DMCI62".
                If Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
                    If Startfrequenz > 10000 Or Startfrequenz < 100 Then
                        txtStartfrequenz.ForeColor = Color.Red
                        GoTo Ende
                    Else
                        txtStartfrequenz.ForeColor = Color.Black
                    End If
                ElseIf Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                    If Startfrequenz > 2000 Or Startfrequenz < 10 Then
                        txtStartfrequenz.ForeColor = Color.Red
                        GoTo Ende
                    Else
                        txtStartfrequenz.ForeColor = Color.Black
                    End If
                Else
                    If Startfrequenz > 20000 Or Startfrequenz < 100 Then
                        txtStartfrequenz.ForeColor = Color.Red
                        GoTo Ende
                    Else
                        txtStartfrequenz.ForeColor = Color.Black
                    End If
                End If

                ' Only reached after the range check passes, so the record never holds an
                ' out-of-range start frequency. A rejected entry leaves the previous value in
                ' place.
                Motor(Motornummer, Satznummer).Startfrequenz = Startfrequenz

                Motordaten_anzeigen()
                'Grafik neu zeichnen, damit neuer Satz ebenfalls gezeichnet wird.
                GrafikNeu = True
                Streckengrafik_zeichnen()

            Catch ex As Exception

                ' Covers unparsable text as well as overflow in CInt or in the unit conversion;
                ' the stored value is left unchanged.
                txtStartfrequenz.ForeColor = Color.Red


            End Try

Ende:
        End If
    End Sub



    ''' <summary>
    ''' Handles the distance of the active record (Satznummer): a number becomes a step count, while
    ''' "R" or "I" switches the record to an external or internal reference run.
    ''' </summary>
    Private Sub txtStrecke1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStrecke1.TextChanged
        If NeuBerechnen Then
            Try
                ' Reset to black first, so an earlier red state clears as soon as the text becomes
                ' valid.
                txtStrecke1.ForeColor = Color.Black
                Dim Strecke1 As Double
                Strecke1 = CDbl(txtStrecke1.Text)
                Strecke1 = Strecke_in_Schritte(Strecke1, _
                Motor(Motornummer, 0).EinheitSchritte, _
                Motor(Motornummer, 0).Schrittwinkel, _
                Motor(Motornummer, 0).Schrittmodus, _
                Motor(Motornummer, 0).Getriebe, _
                Motor(Motornummer, 0).Untersetzung, _
                Motor(Motornummer, 0).Vorschubkonstante)
                ' Relative records allow 0 to 16777215 steps; every other positioning type allows
                ' a signed value up to 8388607 in magnitude. For example, -5000 steps is rejected
                ' when relative but accepted when absolute.
                If Motor(Motornummer, Satznummer).Positionierart = "R" Then
                    If Strecke1 < 0 Or Strecke1 > 16777215 Then
                        txtStrecke1.ForeColor = Color.Red
                        GoTo Ende
                    End If
                Else
                    If Math.Abs(Strecke1) > 8388607 Then
                        txtStrecke1.ForeColor = Color.Red
                        GoTo Ende
                    End If
                End If
                ' Stored as the converted step count, not as the text in display units.
                Motor(Motornummer, Satznummer).Schritte = Strecke1

                ' For "DMCI62", a numeric distance hides the start-frequency fields that the "R"
                ' branch below makes visible.
                If Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                    lblStartfrequenz.Visible = False
                    txtStartfrequenz.Visible = False
                    lblEinheitStartfrequenz.Visible = False
                End If

                ' As in the record-16 handler, absolute records ("A") and modes other than "P"
                ' leave these fields untouched.
                If Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, Satznummer).Positionierart <> "A" And Motor(Motornummer, 0).Steuerung <> "SMCI21-1" Then
                    lblSatzdurchgänge.Visible = True
                    txtSatzdurchgänge.Visible = True
                    lblSatzpause.Visible = True
                    txtSatzpause.Visible = True
                    lblEinheitSatzpause.Visible = True
                    chkRichtungsumkehr.Visible = True
                ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, Satznummer).Positionierart <> "A" And Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
                    lblSatzdurchgänge.Visible = False
                    txtSatzdurchgänge.Visible = False
                    lblSatzpause.Visible = False
                    txtSatzpause.Visible = False
                    lblEinheitSatzpause.Visible = False
                    chkRichtungsumkehr.Visible = True
                End If
                lblEinheitStrecke1.Visible = True
                ' Clearing both flags turns a record that was a reference run back into a normal
                ' move once a number is entered.
                Motor(Motornummer, Satznummer).ReferenzfahrtExt = False 'Referenzfahrt extern zurücksetzen
                Motor(Motornummer, Satznummer).ReferenzfahrtInt = False 'Referenzfahrt intern zurücksetzen
                'Grafik neu zeichnen, damit neuer Satz ebenfalls gezeichnet wird.
                GrafikNeu = True
                Streckengrafik_zeichnen()
            Catch ex As Exception
                ' Text comparison is case-insensitive, so "r" also selects an external reference
                ' run. The flags are set as a pair so that only one kind of reference run is
                ' active.
                If UCase(txtStrecke1.Text) = "R" Then
                    Motor(Motornummer, Satznummer).ReferenzfahrtExt = True 'Referenzfahrt extern aktivieren
                    Motor(Motornummer, Satznummer).ReferenzfahrtInt = False 'Referenzfahrt intern zurücksetzen
                    lblRichtung.Visible = True
                    cmbRichtung.Visible = True
                    lblSatzdurchgänge.Visible = False
                    txtSatzdurchgänge.Visible = False
                    lblSatzpause.Visible = False
                    txtSatzpause.Visible = False
                    lblEinheitSatzpause.Visible = False
                    chkRichtungsumkehr.Visible = False
                    lblEinheitStrecke1.Visible = False
                    ' On "DMCI62" the start-frequency box is relabelled and reused to enter the
                    ' reference speed in U/min.
                    If Motor(Motornummer, 0).Steuerung = "DMCI62" Then 'Sonderfall DMC: U(x) statt V(x)
                        lblStartfrequenz.Visible = True
                        lblStartfrequenz.Text = "V Ref:"
                        txtStartfrequenz.Visible = True
                        lblEinheitStartfrequenz.Visible = True
                        lblEinheitStartfrequenz.Text = "U/min"
                    End If
                    'Grafik neu zeichnen, damit neuer Satz ebenfalls gezeichnet wird.
                    GrafikNeu = True
                    Streckengrafik_zeichnen()
                ElseIf UCase(txtStrecke1.Text) = "I" And Motor(Motornummer, 0).Steuerung <> "SMCI21-1" And Motor(Motornummer, 0).Steuerung <> "DMCI62" Then
                    Motor(Motornummer, Satznummer).ReferenzfahrtInt = True 'Referenzfahrt intern aktivieren
                    Motor(Motornummer, Satznummer).ReferenzfahrtExt = False 'Referenzfahrt extern zurücksetzen
                    lblRichtung.Visible = True
                    cmbRichtung.Visible = True

                    lblSatzdurchgänge.Visible = False
                    txtSatzdurchgänge.Visible = False
                    lblSatzpause.Visible = False
                    txtSatzpause.Visible = False
                    lblEinheitSatzpause.Visible = False
                    chkRichtungsumkehr.Visible = False
                    lblEinheitStrecke1.Visible = False
                    'Grafik neu zeichnen, damit neuer Satz ebenfalls gezeichnet wird.
                    GrafikNeu = True
                    Streckengrafik_zeichnen()
                ElseIf Motor(Motornummer, 0).Betriebsmodus <> "D" And Motor(Motornummer, 0).Betriebsmodus <> "T" Then
                    txtStrecke1.ForeColor = Color.Red
                    Motor(Motornummer, Satznummer).ReferenzfahrtExt = False 'Referenzfahrt extern zurücksetzen
                    Motor(Motornummer, Satznummer).ReferenzfahrtInt = False 'Referenzfahrt intern zurücksetzen
                    lblEinheitStrecke1.Visible = False
                End If
            End Try
        End If
Ende:
    End Sub

    ''' <summary>
    ''' Same validation as txtStrecke1_TextChanged, but the step count and reference-run flags are
    ''' always written to record row 2. The visibility condition still reads Positionierart from the
    ''' active record, Satznummer.
    ''' </summary>
    Private Sub txtStrecke2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStrecke2.TextChanged
        If NeuBerechnen Then
            Try
                txtStrecke2.ForeColor = Color.Black
                Dim Strecke2 As Double
                Strecke2 = CDbl(txtStrecke2.Text)
                Strecke2 = Strecke_in_Schritte(Strecke2, _
                Motor(Motornummer, 0).EinheitSchritte, _
                Motor(Motornummer, 0).Schrittwinkel, _
                Motor(Motornummer, 0).Schrittmodus, _
                Motor(Motornummer, 0).Getriebe, _
                Motor(Motornummer, 0).Untersetzung, _
                Motor(Motornummer, 0).Vorschubkonstante)
                ' The range choice depends on record 2's own positioning type, whichever record is
                ' currently selected.
                If Motor(Motornummer, 2).Positionierart = "R" Then
                    If Strecke2 < 0 Or Strecke2 > 16777215 Then
                        txtStrecke2.ForeColor = Color.Red
                        GoTo Ende
                    End If
                Else
                    If Math.Abs(Strecke2) > 8388607 Then
                        txtStrecke2.ForeColor = Color.Red
                        GoTo Ende
                    End If
                End If
                ' Only written after the range check passes; an out-of-range entry keeps record
                ' 2's previous step count.
                Motor(Motornummer, 2).Schritte = Strecke2

                If Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                    lblStartfrequenz.Visible = False
                    txtStartfrequenz.Visible = False
                    lblEinheitStartfrequenz.Visible = False
                End If

                ' Uses Satznummer, so which fields appear depends on the active record's
                ' positioning type rather than on record 2's.
                If Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, Satznummer).Positionierart <> "A" And Motor(Motornummer, 0).Steuerung <> "SMCI21-1" Then
                    lblSatzdurchgänge.Visible = True
                    txtSatzdurchgänge.Visible = True
                    lblSatzpause.Visible = True
                    txtSatzpause.Visible = True
                    lblEinheitSatzpause.Visible = True
                    chkRichtungsumkehr.Visible = True
                ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, Satznummer).Positionierart <> "A" And Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
                    lblSatzdurchgänge.Visible = False
                    txtSatzdurchgänge.Visible = False
                    lblSatzpause.Visible = False
                    txtSatzpause.Visible = False
                    lblEinheitSatzpause.Visible = False
                    chkRichtungsumkehr.Visible = True
                End If
                lblEinheitStrecke2.Visible = True
                Motor(Motornummer, 2).ReferenzfahrtExt = False 'Referenzfahrt extern zurücksetzen
                Motor(Motornummer, 2).ReferenzfahrtInt = False 'Referenzfahrt intern zurücksetzen
                'Grafik neu zeichnen, damit neuer Satz ebenfalls gezeichnet wird.
                GrafikNeu = True
                Streckengrafik_zeichnen()
            Catch ex As Exception
                ' Case-insensitive match, as in the record-1 handler; the flags are set as a pair
                ' so only one kind of reference run is active.
                If UCase(txtStrecke2.Text) = "R" Then
                    ' External reference run is set on record 2.
                    Motor(Motornummer, 2).ReferenzfahrtExt = True 'Referenzfahrt extern aktivieren
                    Motor(Motornummer, 2).ReferenzfahrtInt = False 'Referenzfahrt intern zurücksetzen
                    lblRichtung.Visible = True
                    cmbRichtung.Visible = True
                    lblSatzdurchgänge.Visible = False
                    txtSatzdurchgänge.Visible = False
                    lblSatzpause.Visible = False
                    txtSatzpause.Visible = False
                    lblEinheitSatzpause.Visible = False
                    chkRichtungsumkehr.Visible = False
                    lblEinheitStrecke2.Visible = False
                    If Motor(Motornummer, 0).Steuerung = "DMCI62" Then 'Sonderfall DMC: U(x) statt V(x)
                        lblStartfrequenz.Visible = True
                        lblStartfrequenz.Text = "V Ref:"
                        txtStartfrequenz.Visible = True
                        lblEinheitStartfrequenz.Visible = True
                        lblEinheitStartfrequenz.Text = "U/min"
                    End If
                    'Grafik neu zeichnen, damit neuer Satz ebenfalls gezeichnet wird.
                    GrafikNeu = True
                    Streckengrafik_zeichnen()
                ElseIf UCase(txtStrecke2.Text) = "I" And Motor(Motornummer, 0).Steuerung <> "SMCI21-1" And Motor(Motornummer, 0).Steuerung <> "DMCI62" Then
                    Motor(Motornummer, 2).ReferenzfahrtInt = True 'Referenzfahrt intern aktivieren
                    Motor(Motornummer, 2).ReferenzfahrtExt = False 'Referenzfahrt extern zurücksetzen
                    lblRichtung.Visible = True
                    cmbRichtung.Visible = True
                    lblSatzdurchgänge.Visible = False
                    txtSatzdurchgänge.Visible = False
                    lblSatzpause.Visible = False
                    txtSatzpause.Visible = False
                    lblEinheitSatzpause.Visible = False
                    chkRichtungsumkehr.Visible = False
                    lblEinheitStrecke2.Visible = False
                    'Grafik neu zeichnen, damit neuer Satz ebenfalls gezeichnet wird.
                    GrafikNeu = True
                    Streckengrafik_zeichnen()
                ElseIf Motor(Motornummer, 0).Betriebsmodus <> "D" And Motor(Motornummer, 0).Betriebsmodus <> "T" Then
                    txtStrecke2.ForeColor = Color.Red
                    Motor(Motornummer, 2).ReferenzfahrtExt = False 'Referenzfahrt extern zurücksetzen
                    Motor(Motornummer, 2).ReferenzfahrtInt = False 'Referenzfahrt intern zurücksetzen
                    lblEinheitStrecke2.Visible = False
                End If
            End Try
        End If
Ende:
    End Sub
End Class
