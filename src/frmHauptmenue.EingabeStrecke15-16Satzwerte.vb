' Checks and stores what the user types into the boxes for travel, frequency, ramp and repeat
' count, writing the results into the Motor array indexed by Motornummer and a record number. Each
' handler does nothing while NeuBerechnen is False. Otherwise it parses the text with CDbl, then
' converts or range-checks the value against the motor-wide settings kept in record 0 (Steuerung,
' Betriebsmodus, units and gearing). On failure it turns the box red and leaves the stored value
' untouched; on success it stores the value and updates the dependent controls. The two travel
' handlers write to records 15 and 16, while the frequency, ramp and repeat handlers write to the
' current Satznummer. Except for the repeat count, a successful change sets GrafikNeu and then
' calls Streckengrafik_zeichnen.
Partial Public Class frmHauptmenue
    Inherits System.Windows.Forms.Form

#Region "Parameter eingeben"

    ' Anzeige, wenn keine Pkte berechnet werden
    Private Sub txtStrecke15_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStrecke15.TextChanged

        ' While NeuBerechnen is False the handler returns at once, so text that code writes into
        ' the box is neither parsed nor stored. The same guard opens every handler here.
        If NeuBerechnen = False Then
            Exit Sub
        End If

        ' 3. Strecke A => Schritte[15]
        Try
            txtStrecke15.ForeColor = Color.Black
            ' CDbl throws for text that is not a number, including an empty box or the letters R
            ' and I. The Catch block below relies on this to handle reference-run input instead of
            ' a numeric travel.
            Dim D As Double = CDbl(txtStrecke15.Text)

            ' The typed distance is converted to motor steps using only the motor-wide unit and
            ' gearing fields of record 0, never settings of record 15 itself.
            D = Strecke_in_Schritte(D, Motor(Motornummer, 0).EinheitSchritte, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante)
            ' When record 15 uses positioning type R, the step count must lie between 0 and
            ' 16777215 (2^24 − 1). Any other type allows a signed value of magnitude at most
            ' 8388607 (2^23 − 1). For example, −5 steps is rejected under R but accepted
            ' otherwise.
            If Motor(Motornummer, 15).Positionierart = "R" Then
                If D < 0 Or D > 16777215 Then
                    txtStrecke15.ForeColor = Color.Red
                    ' Leaving here keeps the previously stored Schritte and reference flags, so a
                    ' red box means the record still holds the last valid input.
                    Exit Sub
                End If
            Else
                If Math.Abs(D) > 8388607 Then
                    txtStrecke15.ForeColor = Color.Red
                    Exit Sub
                End If
            End If

            Motor(Motornummer, 15).Schritte = D

            ' SMCI36-1: keine Frequenzen bei Start und Ziel
            If Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                lblStartfrequenz.Visible = False
                txtStartfrequenz.Visible = False
                lblEinheitStartfrequenz.Visible = False
            End If

            ' Visibility of the repeat and pause controls depends on the currently selected record
            ' Satznummer, not on record 15. When the mode is not P or that record's type is A,
            ' neither branch runs and the controls keep their current visibility. With SMCI21-1
            ' only the direction-reversal check box is shown.
            If Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, Satznummer).Positionierart <> "A" And _
               Motor(Motornummer, 0).Steuerung <> "SMCI21-1" Then
                lblSatzdurchgänge.Visible = True
                txtSatzdurchgänge.Visible = True
                lblSatzpause.Visible = True
                txtSatzpause.Visible = True
                lblEinheitSatzpause.Visible = True
                chkRichtungsumkehr.Visible = True

            ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, Satznummer).Positionierart <> "A" And _
                    Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then

                lblSatzdurchgänge.Visible = False
                txtSatzdurchgänge.Visible = False
                lblSatzpause.Visible = False
                txtSatzpause.Visible = False
                lblEinheitSatzpause.Visible = False
                chkRichtungsumkehr.Visible = True

            End If

            lblEinheitStrecke15.Visible = True

            ' A numeric travel cancels any reference run chosen earlier for this record, so after
            ' a successful entry the distance applies and the flags do not.
            Motor(Motornummer, 15).ReferenzfahrtExt = False
            Motor(Motornummer, 15).ReferenzfahrtInt = False

            GrafikNeu = True
            Streckengrafik_zeichnen()

        Catch ex As Exception

            ' externe Referenzfahrt ausgewählt
            If UCase(txtStrecke15.Text) = "R" Then

                ' The external reference flags are set on record 15, like the numeric path above.
                Motor(Motornummer, 15).ReferenzfahrtExt = True
                Motor(Motornummer, 15).ReferenzfahrtInt = False

                ' A reference run shows the direction choice and hides the repeat, pause and
                ' reversal controls that the numeric branch may have shown.
                lblRichtung.Visible = True
                cmbRichtung.Visible = True
                lblSatzdurchgänge.Visible = False
                txtSatzdurchgänge.Visible = False
                lblSatzpause.Visible = False
                txtSatzpause.Visible = False
                lblEinheitSatzpause.Visible = False
                chkRichtungsumkehr.Visible = False

                lblEinheitStrecke15.Visible = False

                ' Only for DMCI62 are the start-frequency controls reused, relabelled as a
                ' reference speed in U/min; the numeric branch hides them again for this
                ' controller.
                If Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                    lblStartfrequenz.Visible = True
                    lblStartfrequenz.Text = "V Ref:"
                    txtStartfrequenz.Visible = True
                    lblEinheitStartfrequenz.Visible = True
                    lblEinheitStartfrequenz.Text = "U/min"
                End If

                GrafikNeu = True
                Streckengrafik_zeichnen()

            ElseIf UCase(txtStrecke15.Text) = "I" And Motor(Motornummer, 0).Steuerung <> "SMCI21-1" And _
                Motor(Motornummer, 0).Steuerung <> "DMCI62" Then

                ' interne Referenzfahrt ausgewählt
                Motor(Motornummer, 15).ReferenzfahrtInt = True
                Motor(Motornummer, 15).ReferenzfahrtExt = False
                lblRichtung.Visible = True
                cmbRichtung.Visible = True

                lblSatzdurchgänge.Visible = False
                txtSatzdurchgänge.Visible = False
                lblSatzpause.Visible = False
                txtSatzpause.Visible = False
                lblEinheitSatzpause.Visible = False
                chkRichtungsumkehr.Visible = False
                lblEinheitStrecke15.Visible = False

                GrafikNeu = True
                Streckengrafik_zeichnen()

            Else

                ' In operating modes D and T, unparsable text is ignored: the box stays black from
                ' the start of the Try block and the stored values are kept. In every other mode
                ' the box turns red and both reference flags are cleared, but Schritte is left as
                ' it was.
                If Motor(Motornummer, 0).Betriebsmodus <> "D" And Motor(Motornummer, 0).Betriebsmodus <> "T" Then
                    '  ungültige Eingabe
                    txtStrecke15.ForeColor = Color.Red
                    Motor(Motornummer, 15).ReferenzfahrtExt = False
                    Motor(Motornummer, 15).ReferenzfahrtInt = False
                    lblEinheitStrecke15.Visible = False

                End If

            End If

        End Try

    End Sub

    ''' <summary>
    ''' Processes input exactly like the travel-15 handler, but for record 16 with its own box and
    ''' unit label.
    ''' </summary>
    Private Sub txtStrecke16_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStrecke16.TextChanged
        If NeuBerechnen = False Then
            Exit Sub
        End If

        ' 4. Strecke A => Schritte[16]

        Try
            txtStrecke16.ForeColor = Color.Black
            Dim D As Double = CDbl(txtStrecke16.Text)

            D = Strecke_in_Schritte(D, Motor(Motornummer, 0).EinheitSchritte, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante)
            ' The ranges match record 15: 0 to 16777215 under type R, otherwise at most 8388607 in
            ' either direction.
            If Motor(Motornummer, 16).Positionierart = "R" Then
                If D < 0 Or D > 16777215 Then
                    txtStrecke16.ForeColor = Color.Red
                    Exit Sub
                End If
            Else
                If Math.Abs(D) > 8388607 Then
                    txtStrecke16.ForeColor = Color.Red
                    Exit Sub
                End If
            End If
            Motor(Motornummer, 16).Schritte = D

            ' SMCI36-1: keine Frequenzen bei Start und Ziel
            If Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                lblStartfrequenz.Visible = False
                txtStartfrequenz.Visible = False
                lblEinheitStartfrequenz.Visible = False
            End If

            If Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, Satznummer).Positionierart <> "A" And _
                Motor(Motornummer, 0).Steuerung <> "SMCI21-1" Then
                lblSatzdurchgänge.Visible = True
                txtSatzdurchgänge.Visible = True
                lblSatzpause.Visible = True
                txtSatzpause.Visible = True
                lblEinheitSatzpause.Visible = True
                chkRichtungsumkehr.Visible = True

            ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, Satznummer).Positionierart <> "A" And _
                    Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then

                lblSatzdurchgänge.Visible = False
                txtSatzdurchgänge.Visible = False
                lblSatzpause.Visible = False
                txtSatzpause.Visible = False
                lblEinheitSatzpause.Visible = False
                chkRichtungsumkehr.Visible = True
            End If

            lblEinheitStrecke16.Visible = True

            Motor(Motornummer, 16).ReferenzfahrtExt = False
            Motor(Motornummer, 16).ReferenzfahrtInt = False

            GrafikNeu = True
            Streckengrafik_zeichnen()
        Catch ex As Exception

            ' externe Referenzfahrt ausgewählt
            If UCase(txtStrecke16.Text) = "R" Then
                Motor(Motornummer, 16).ReferenzfahrtExt = True
                Motor(Motornummer, 16).ReferenzfahrtInt = False

                lblRichtung.Visible = True
                cmbRichtung.Visible = True
                lblSatzdurchgänge.Visible = False
                txtSatzdurchgänge.Visible = False
                lblSatzpause.Visible = False
                txtSatzpause.Visible = False
                lblEinheitSatzpause.Visible = False
                chkRichtungsumkehr.Visible = False
                lblEinheitStrecke16.Visible = False

                If Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                    lblStartfrequenz.Visible = True
                    lblStartfrequenz.Text = "V Ref:"
                    txtStartfrequenz.Visible = True

                    lblEinheitStartfrequenz.Visible = True
                    lblEinheitStartfrequenz.Text = "U/min"
                End If

                GrafikNeu = True
                Streckengrafik_zeichnen()

            ElseIf UCase(txtStrecke16.Text) = "I" And Motor(Motornummer, 0).Steuerung <> "SMCI21-1" And _
            Motor(Motornummer, 0).Steuerung <> "DMCI62" Then

                ' interne Referenzfahrt ausgewählt
                Motor(Motornummer, 16).ReferenzfahrtInt = True

                lblRichtung.Visible = True
                cmbRichtung.Visible = True

                Motor(Motornummer, 16).ReferenzfahrtExt = False

                lblSatzdurchgänge.Visible = False
                txtSatzdurchgänge.Visible = False
                lblSatzpause.Visible = False
                txtSatzpause.Visible = False
                lblEinheitSatzpause.Visible = False
                chkRichtungsumkehr.Visible = False
                lblEinheitStrecke16.Visible = False

                GrafikNeu = True
                Streckengrafik_zeichnen()

            Else
                ' The rule matches record 15: modes D and T ignore unparsable text, while the
                ' other modes mark it red and clear both reference flags of record 16.
                If Motor(Motornummer, 0).Betriebsmodus <> "D" And Motor(Motornummer, 0).Betriebsmodus <> "T" Then
                    '  ungültige Eingabe
                    txtStrecke16.ForeColor = Color.Red
                    Motor(Motornummer, 16).ReferenzfahrtExt = False
                    Motor(Motornummer, 16).ReferenzfahrtInt = False
                    lblEinheitStrecke16.Visible = False
                End If
            End If
        End Try
    End Sub

    ' Anzeige, wenn keine Pkte berechnet werden
    Private Sub txtMaximalfrequenz1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMaximalfrequenz1.TextChanged
        If NeuBerechnen = False Then
            Exit Sub
        End If

        ' Maximalfrequenz 1
        Try
            ' The entry becomes a whole frequency in Hz.
            Dim D As Double = CDbl(txtMaximalfrequenz1.Text)
            Dim I As Integer
            ' For controllers other than DMCI62 the unit may be Hz, U/min or mm/s. For DMCI62 only
            ' mm/s is converted, and any other unit is taken as Hz directly.
            If Motor(Motornummer, 0).Steuerung <> "DMCI62" Then
                Select Case Motor(Motornummer, 0).EinheitGeschwindigkeit
                    Case "Hz"
                        ' CInt rounds to the nearest integer with ties to even, so 150.5 becomes
                        ' 150 and 151.5 becomes 152. A value beyond the Integer range throws and
                        ' ends in the Catch block.
                        I = CInt(D)
                    Case "U/min"
                        I = CInt(Umin_in_Hz(D, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung))
                    Case "mm/s"
                        I = CInt(mms_in_Hz(D, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung))
                End Select

            Else
                'SMCI36-1
                If Motor(Motornummer, 0).EinheitGeschwindigkeit = "mm/s" Then
                    I = CInt(mms_in_Hz(D, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung))
                Else
                    I = CInt(D)
                End If
            End If

            ' SMCI21-1 and DMCI62 accept 100 to 10000 Hz, and every other controller accepts 100
            ' to 20000 Hz. For example, 15000 Hz passes on other controllers but is shown red on
            ' these two.
            If Motor(Motornummer, 0).Steuerung = "SMCI21-1" Or Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                If I > 10000 Or I < 100 Then
                    txtMaximalfrequenz1.ForeColor = Color.Red
                    Exit Sub
                Else
                    txtMaximalfrequenz1.ForeColor = Color.Black
                End If
            Else
                If I > 20000 Or I < 100 Then
                    txtMaximalfrequenz1.ForeColor = Color.Red
                    Exit Sub
                Else
                    txtMaximalfrequenz1.ForeColor = Color.Black
                End If
            End If

            ' Only a value inside the range reaches the current record; rejected input leaves the
            ' old Maximalfrequenz1 in place.
            Motor(Motornummer, Satznummer).Maximalfrequenz1 = I

            ' Motordaten_anzeigen runs before the graphic is redrawn, here as well as in the
            ' frequency-2 and ramp handlers.
            Motordaten_anzeigen()

            GrafikNeu = True
            Streckengrafik_zeichnen()
        Catch ex As Exception
            ' Any parse or conversion failure, including overflow in CInt, marks the box red and
            ' keeps the stored frequency.
            txtMaximalfrequenz1.ForeColor = Color.Red
        End Try
    End Sub

    ' Anzeige, wenn keine Pkte berechnet werden
    Private Sub txtMaximalfrequenz2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMaximalfrequenz2.TextChanged
        If NeuBerechnen = False Then
            Exit Sub
        End If

        ' Maximalfrequenz 2
        Try
            Dim D As Double = CDbl(txtMaximalfrequenz2.Text)
            Dim I As Integer
            ' The unit conversion matches the frequency-1 handler.
            If Motor(Motornummer, 0).Steuerung <> "DMCI62" Then
                Select Case Motor(Motornummer, 0).EinheitGeschwindigkeit
                    Case "Hz"
                        I = CInt(D)
                    Case "U/min"
                        I = CInt(Umin_in_Hz(D, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung))
                    Case "mm/s"
                        I = CInt(mms_in_Hz(D, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung))
                End Select
            Else
                'SMCI36-1
                If Motor(Motornummer, 0).EinheitGeschwindigkeit = "mm/s" Then
                    I = CInt(mms_in_Hz(D, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung))
                Else
                    I = CInt(D)
                End If
            End If

            ' Here the 10000 Hz ceiling applies only to DMCI62. SMCI21-1 falls into the 100 to
            ' 20000 Hz range used for the other controllers.
            If Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                If I > 10000 Or I < 100 Then
                    txtMaximalfrequenz2.ForeColor = Color.Red
                    Exit Sub
                Else
                    txtMaximalfrequenz2.ForeColor = Color.Black
                End If
            Else
                If I > 20000 Or I < 100 Then
                    txtMaximalfrequenz2.ForeColor = Color.Red
                    Exit Sub
                Else
                    txtMaximalfrequenz2.ForeColor = Color.Black
                End If
            End If


            Motor(Motornummer, Satznummer).Maximalfrequenz2 = I
            Motordaten_anzeigen()

            GrafikNeu = True
            Streckengrafik_zeichnen()
        Catch ex As Exception
            txtMaximalfrequenz2.ForeColor = Color.Red
        End Try

    End Sub

    ' Anzeige, wenn keine Pkte berechnet werden
    Private Sub txtRampe_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRampe.TextChanged
        If NeuBerechnen = False Then
            Exit Sub
        End If

        ' Rampe
        Try
            ' The check runs on the unrounded value, but CInt rounds it when stored. So 0.4 passes
            ' the check yet is stored as 0, and 254.6 is stored as 255.
            Dim D As Double = CDbl(txtRampe.Text)
            If D <= 0 Or D > 255 Then
                txtRampe.ForeColor = Color.Red
            Else
                txtRampe.ForeColor = Color.Black
                Motor(Motornummer, Satznummer).Rampe = CInt(D)
                Motordaten_anzeigen()

                GrafikNeu = True
                Streckengrafik_zeichnen()
            End If
        Catch ex As Exception
            txtRampe.ForeColor = Color.Red

        End Try
    End Sub

    ' Anzeige, wenn keine Pkte berechnet werden
    Private Sub txtSatzdurchgänge_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSatzdurchgänge.TextChanged
        If NeuBerechnen = False Then
            Exit Sub
        End If
        Try
            ' Unlike the ramp, a repeat count of zero is accepted, since the range is 0 to 255
            ' inclusive. Nothing is redrawn and Motordaten_anzeigen is not called; the value only
            ' goes into the current record.
            Dim D As Double = CDbl(txtSatzdurchgänge.Text)
            If D < 0 Or D > 255 Then
                txtSatzdurchgänge.ForeColor = Color.Red
            Else
                txtSatzdurchgänge.ForeColor = Color.Black
                Motor(Motornummer, Satznummer).Satzdurchgänge = CInt(D)
            End If
        Catch ex As Exception
            txtSatzdurchgänge.ForeColor = Color.Red
        End Try
    End Sub
#End Region

End Class
