' Handles distance input for sets 6, 7 and 8 of the selected motor, with one TextChanged handler
' per set that differ only in the set row and in their own text box and unit label. When
' NeuBerechnen is True, a handler parses the text as a number, converts it to steps with
' Strecke_in_Schritte using the motor-wide settings in row 0, and range-checks the result. A value
' in range is stored in the set's row, related controls are shown or hidden, the reference flags
' are cleared and the distance graphic is redrawn. Text that is not a number reaches the Catch
' block, where "R" or "I" mark a reference run and other text marks the field red. All handlers
' share the Motor array indexed by Motornummer, the selected set Satznummer and the GrafikNeu
' flag.
Partial Public Class frmHauptmenue
    Inherits System.Windows.Forms.Form

#Region "Strecke"

    ' _____________________________
    ' Eingabe der Strecke für Satz 6

    Private Sub txtStrecke6_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStrecke6.TextChanged

        ' When NeuBerechnen is False, the change is ignored entirely: nothing is parsed, stored or
        ' redrawn.
        If NeuBerechnen Then
            Try
                ' The colour is reset to black before parsing so a field marked red earlier turns
                ' black once valid text is entered; the range checks below can set it red again.
                txtStrecke6.ForeColor = Color.Black
                Dim Strecke As Double = CDbl(txtStrecke6.Text)
                ' The unit, step angle, step mode, gear, reduction and feed constant come from row
                ' 0, which holds settings for the whole motor; the set row is only used for
                ' Positionierart. After this line, Strecke holds steps rather than the typed unit.
                Strecke = Strecke_in_Schritte(Strecke, Motor(Motornummer, 0).EinheitSchritte, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante)

                ' Positionierart "R" accepts 0 to 2^24-1 = 16,777,215 steps and rejects negative
                ' values; any other mode accepts up to 2^23-1 = 8,388,607 steps in either
                ' direction. For example, 10,000,000 steps passes under "R" but turns red
                ' otherwise. Exit Sub leaves the stored steps, flags and graphic unchanged.
                If Motor(Motornummer, 6).Positionierart = "R" Then
                    If Strecke < 0 Or Strecke > 2 ^ 24 - 1 Then
                        txtStrecke6.ForeColor = Color.Red
                        Exit Sub
                    End If
                Else
                    If Math.Abs(Strecke) > 2 ^ 23 - 1 Then
                        txtStrecke6.ForeColor = Color.Red
                        Exit Sub
                    End If
                End If

                ' This line is only reached with an in-range value, so a rejected count is never
                ' stored; the previous value stays until valid input arrives.
                Motor(Motornummer, 6).Schritte = Strecke

                ' For "DMCI62" the start frequency controls are hidden here, which reverses the
                ' visibility set by the "R" branch in the Catch block when the user switches back
                ' from a reference run to a number.
                If Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                    lblStartfrequenz.Visible = False
                    txtStartfrequenz.Visible = False
                    lblEinheitStartfrequenz.Visible = False
                End If

                ' This visibility test reads Positionierart from the row of the selected set
                ' Satznummer, while the range check reads row 6. If Betriebsmodus is not "P" or
                ' Positionierart is "A", neither branch runs and visibility is left as it was.
                If Motor(Motornummer, 0).Betriebsmodus = "P" And Not Motor(Motornummer, Satznummer).Positionierart = "A" And Not Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
                    lblSatzdurchgänge.Visible = True
                    txtSatzdurchgänge.Visible = True
                    lblSatzpause.Visible = True
                    txtSatzpause.Visible = True
                    lblEinheitSatzpause.Visible = True
                    chkRichtungsumkehr.Visible = True
                ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And Not Motor(Motornummer, Satznummer).Positionierart = "A" And Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
                    lblSatzdurchgänge.Visible = False
                    txtSatzdurchgänge.Visible = False
                    lblSatzpause.Visible = False
                    txtSatzpause.Visible = False
                    lblEinheitSatzpause.Visible = False
                    chkRichtungsumkehr.Visible = True
                End If
                ' The unit label is shown again because each Catch branch hides it.
                lblEinheitStrecke6.Visible = True
                ' A numeric distance replaces any reference run, so both reference flags of set 6
                ' are cleared.
                Motor(Motornummer, 6).ReferenzfahrtExt = False
                Motor(Motornummer, 6).ReferenzfahrtInt = False
                ' Each branch that redraws sets GrafikNeu to True before it calls
                ' Streckengrafik_zeichnen.
                GrafikNeu = True
                Streckengrafik_zeichnen()

            Catch ex As Exception
                ' Case-insensitive. "R" selects an external reference run. The flags are written
                ' to set 6, and the pass, pause and unit fields are hidden because
                ' no distance applies.
                If UCase(txtStrecke6.Text) = "R" Then
                    ' Both flags are always written together, so the shown code never leaves
                    ' external and internal reference runs True at the same time for a set.
                    Motor(Motornummer, 6).ReferenzfahrtExt = True
                    Motor(Motornummer, 6).ReferenzfahrtInt = False
                    lblRichtung.Visible = True
                    cmbRichtung.Visible = True

                    lblSatzdurchgänge.Visible = False
                    txtSatzdurchgänge.Visible = False
                    lblSatzpause.Visible = False
                    txtSatzpause.Visible = False
                    lblEinheitSatzpause.Visible = False
                    chkRichtungsumkehr.Visible = False

                    lblEinheitStrecke6.Visible = False
                    ' Only "DMCI62" reuses the start frequency field during an external reference
                    ' run, with the label and unit text changed.
                    If Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                        lblStartfrequenz.Visible = True
                        lblStartfrequenz.Text = "V Ref:"
                        txtStartfrequenz.Visible = True
                        lblEinheitStartfrequenz.Visible = True
                        lblEinheitStartfrequenz.Text = "U/min"
                    End If
                    GrafikNeu = True
                    Streckengrafik_zeichnen()
                ElseIf UCase(txtStrecke6.Text) = "I" And Not Motor(Motornummer, 0).Steuerung = "SMCI21-1" And Not Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                    Motor(Motornummer, 6).ReferenzfahrtInt = True
                    Motor(Motornummer, 6).ReferenzfahrtExt = False
                    lblRichtung.Visible = True
                    cmbRichtung.Visible = True

                    lblSatzdurchgänge.Visible = False
                    txtSatzdurchgänge.Visible = False
                    lblSatzpause.Visible = False
                    txtSatzpause.Visible = False
                    lblEinheitSatzpause.Visible = False
                    chkRichtungsumkehr.Visible = False

                    lblEinheitStrecke6.Visible = False

                    GrafikNeu = True
                    Streckengrafik_zeichnen()
                ElseIf Not Motor(Motornummer, 0).Betriebsmodus = "D" And Not Motor(Motornummer, 0).Betriebsmodus = "T" Then
                    txtStrecke6.ForeColor = Color.Red
                    Motor(Motornummer, 6).ReferenzfahrtExt = False
                    Motor(Motornummer, 6).ReferenzfahrtInt = False
                    lblEinheitStrecke6.Visible = False
                End If

            End Try
        End If

    End Sub

    ' _____________________________
    ' Eingabe der Strecke für Satz 7

    Private Sub txtStrecke7_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStrecke7.TextChanged

        ' This handler repeats the set 6 logic for row 7, txtStrecke7 and lblEinheitStrecke7.
        If NeuBerechnen Then
            Try
                txtStrecke7.ForeColor = Color.Black
                Dim Strecke As Double = CDbl(txtStrecke7.Text)
                Strecke = Strecke_in_Schritte(Strecke, Motor(Motornummer, 0).EinheitSchritte, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante)

                ' The limits are the same as for set 6: 0 to 16,777,215 steps under "R", and plus
                ' or minus 8,388,607 steps otherwise, with Positionierart taken from row 7.
                If Motor(Motornummer, 7).Positionierart = "R" Then
                    If Strecke < 0 Or Strecke > 2 ^ 24 - 1 Then
                        txtStrecke7.ForeColor = Color.Red
                        Exit Sub
                    End If
                Else
                    If Math.Abs(Strecke) > 2 ^ 23 - 1 Then
                        txtStrecke7.ForeColor = Color.Red
                        Exit Sub
                    End If
                End If

                ' The step count is stored in row 7 only after both range checks pass.
                Motor(Motornummer, 7).Schritte = Strecke

                If Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                    lblStartfrequenz.Visible = False
                    txtStartfrequenz.Visible = False
                    lblEinheitStartfrequenz.Visible = False
                End If

                ' As in the other handlers, visibility depends on Positionierart of the selected
                ' set Satznummer, not of row 7.
                If Motor(Motornummer, 0).Betriebsmodus = "P" And Not Motor(Motornummer, Satznummer).Positionierart = "A" And Not Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
                    lblSatzdurchgänge.Visible = True
                    txtSatzdurchgänge.Visible = True
                    lblSatzpause.Visible = True
                    txtSatzpause.Visible = True
                    lblEinheitSatzpause.Visible = True
                    chkRichtungsumkehr.Visible = True
                ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And Not Motor(Motornummer, Satznummer).Positionierart = "A" And Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
                    lblSatzdurchgänge.Visible = False
                    txtSatzdurchgänge.Visible = False
                    lblSatzpause.Visible = False
                    txtSatzpause.Visible = False
                    lblEinheitSatzpause.Visible = False
                    chkRichtungsumkehr.Visible = True
                End If
                ' The unit label is shown again because the Catch branches hide it.
                lblEinheitStrecke7.Visible = True
                ' A number typed for set 7 cancels any reference run stored for set 7.
                Motor(Motornummer, 7).ReferenzfahrtExt = False
                Motor(Motornummer, 7).ReferenzfahrtInt = False
                GrafikNeu = True
                Streckengrafik_zeichnen()

            Catch ex As Exception
                ' External reference run. The flags go to set 7.
                If UCase(txtStrecke7.Text) = "R" Then
                    Motor(Motornummer, 7).ReferenzfahrtExt = True
                    Motor(Motornummer, 7).ReferenzfahrtInt = False
                    lblRichtung.Visible = True
                    cmbRichtung.Visible = True

                    lblSatzdurchgänge.Visible = False
                    txtSatzdurchgänge.Visible = False
                    lblSatzpause.Visible = False
                    txtSatzpause.Visible = False
                    lblEinheitSatzpause.Visible = False
                    chkRichtungsumkehr.Visible = False

                    lblEinheitStrecke7.Visible = False
                    If Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                        lblStartfrequenz.Visible = True
                        lblStartfrequenz.Text = "V Ref:"
                        txtStartfrequenz.Visible = True
                        lblEinheitStartfrequenz.Visible = True
                        lblEinheitStartfrequenz.Text = "U/min"
                    End If
                    GrafikNeu = True
                    Streckengrafik_zeichnen()
                ElseIf UCase(txtStrecke7.Text) = "I" And Not Motor(Motornummer, 0).Steuerung = "SMCI21-1" And Not Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                    Motor(Motornummer, 7).ReferenzfahrtInt = True
                    Motor(Motornummer, 7).ReferenzfahrtExt = False
                    lblRichtung.Visible = True
                    cmbRichtung.Visible = True

                    lblSatzdurchgänge.Visible = False
                    txtSatzdurchgänge.Visible = False
                    lblSatzpause.Visible = False
                    txtSatzpause.Visible = False
                    lblEinheitSatzpause.Visible = False
                    chkRichtungsumkehr.Visible = False

                    lblEinheitStrecke7.Visible = False

                    GrafikNeu = True
                    Streckengrafik_zeichnen()
                ElseIf Not Motor(Motornummer, 0).Betriebsmodus = "D" And Not Motor(Motornummer, 0).Betriebsmodus = "T" Then
                    txtStrecke7.ForeColor = Color.Red
                    Motor(Motornummer, 7).ReferenzfahrtExt = False
                    Motor(Motornummer, 7).ReferenzfahrtInt = False
                    lblEinheitStrecke7.Visible = False
                End If

            End Try
        End If

    End Sub

    ' _____________________________
    ' Eingabe der Strecke für Satz 8

    Private Sub txtStrecke8_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStrecke8.TextChanged

        ' This handler repeats the set 6 logic for row 8, txtStrecke8 and lblEinheitStrecke8.
        If NeuBerechnen Then
            Try
                txtStrecke8.ForeColor = Color.Black
                Dim Strecke As Double = CDbl(txtStrecke8.Text)
                Strecke = Strecke_in_Schritte(Strecke, Motor(Motornummer, 0).EinheitSchritte, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante)

                ' Same limits: an "R" set in row 8 rejects negative steps, while other modes allow
                ' signed values up to 8,388,607.
                If Motor(Motornummer, 8).Positionierart = "R" Then
                    If Strecke < 0 Or Strecke > 2 ^ 24 - 1 Then
                        txtStrecke8.ForeColor = Color.Red
                        Exit Sub
                    End If
                Else
                    If Math.Abs(Strecke) > 2 ^ 23 - 1 Then
                        txtStrecke8.ForeColor = Color.Red
                        Exit Sub
                    End If
                End If

                ' Row 8 receives the converted step count, which is never written when a range
                ' check fails.
                Motor(Motornummer, 8).Schritte = Strecke

                If Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                    lblStartfrequenz.Visible = False
                    txtStartfrequenz.Visible = False
                    lblEinheitStartfrequenz.Visible = False
                End If

                ' Satznummer, not row 8, decides whether pass count and pause are shown.
                If Motor(Motornummer, 0).Betriebsmodus = "P" And Not Motor(Motornummer, Satznummer).Positionierart = "A" And Not Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
                    lblSatzdurchgänge.Visible = True
                    txtSatzdurchgänge.Visible = True
                    lblSatzpause.Visible = True
                    txtSatzpause.Visible = True
                    lblEinheitSatzpause.Visible = True
                    chkRichtungsumkehr.Visible = True
                ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And Not Motor(Motornummer, Satznummer).Positionierart = "A" And Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
                    lblSatzdurchgänge.Visible = False
                    txtSatzdurchgänge.Visible = False
                    lblSatzpause.Visible = False
                    txtSatzpause.Visible = False
                    lblEinheitSatzpause.Visible = False
                    chkRichtungsumkehr.Visible = True
                End If
                ' The unit label is restored because the Catch branches hide it.
                lblEinheitStrecke8.Visible = True
                ' Numeric input cancels both reference flags for set 8.
                Motor(Motornummer, 8).ReferenzfahrtExt = False
                Motor(Motornummer, 8).ReferenzfahrtInt = False
                GrafikNeu = True
                Streckengrafik_zeichnen()

            Catch ex As Exception
                ' External reference run. The flags go to set 8.
                If UCase(txtStrecke8.Text) = "R" Then
                    Motor(Motornummer, 8).ReferenzfahrtExt = True
                    Motor(Motornummer, 8).ReferenzfahrtInt = False
                    lblRichtung.Visible = True
                    cmbRichtung.Visible = True

                    lblSatzdurchgänge.Visible = False
                    txtSatzdurchgänge.Visible = False
                    lblSatzpause.Visible = False
                    txtSatzpause.Visible = False
                    lblEinheitSatzpause.Visible = False
                    chkRichtungsumkehr.Visible = False

                    lblEinheitStrecke8.Visible = False
                    If Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                        lblStartfrequenz.Visible = True
                        lblStartfrequenz.Text = "V Ref:"
                        txtStartfrequenz.Visible = True
                        lblEinheitStartfrequenz.Visible = True
                        lblEinheitStartfrequenz.Text = "U/min"
                    End If
                    GrafikNeu = True
                    Streckengrafik_zeichnen()
                ElseIf UCase(txtStrecke8.Text) = "I" And Not Motor(Motornummer, 0).Steuerung = "SMCI21-1" And Not Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                    Motor(Motornummer, 8).ReferenzfahrtInt = True
                    Motor(Motornummer, 8).ReferenzfahrtExt = False
                    lblRichtung.Visible = True
                    cmbRichtung.Visible = True

                    lblSatzdurchgänge.Visible = False
                    txtSatzdurchgänge.Visible = False
                    lblSatzpause.Visible = False
                    txtSatzpause.Visible = False
                    lblEinheitSatzpause.Visible = False
                    chkRichtungsumkehr.Visible = False

                    lblEinheitStrecke8.Visible = False

                    GrafikNeu = True
                    Streckengrafik_zeichnen()
                ElseIf Not Motor(Motornummer, 0).Betriebsmodus = "D" And Not Motor(Motornummer, 0).Betriebsmodus = "T" Then
                    txtStrecke8.ForeColor = Color.Red
                    Motor(Motornummer, 8).ReferenzfahrtExt = False
                    Motor(Motornummer, 8).ReferenzfahrtInt = False
                    lblEinheitStrecke8.Visible = False
                End If

            End Try
        End If

    End Sub

#End Region

End Class
