' Validates and applies the distances typed for records 12, 13 and 14 of the current motor. Each
' handler runs the same steps against its own record index. Numeric text is converted to steps
' using the motor's settings, range-checked, stored in the record's Schritte and followed by a
' redraw of the distance graphic. Text that cannot be converted goes to the Catch block, where "R"
' or "I" turn the record into an external or internal reference run and anything else is marked
' red. All three handlers act only while the shared NeuBerechnen flag is True, and they set
' GrafikNeu before calling Streckengrafik_zeichnen.
Option Strict Off
Option Explicit On
Partial Public Class frmHauptmenue
	Inherits System.Windows.Forms.Form
	
#Region "Windows Form Designer generated code "
	
#End Region 
    
    ''' <summary>
    ''' Handles edits to record 12's distance. Reference-run letters are recognised only because
    ''' CDbl fails on them, so the numeric path has to be tried first. Any exception raised inside
    ''' it, including one from the step conversion, is treated the same as non-numeric input.
    ''' </summary>
    Private Sub txtStrecke12_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtStrecke12.TextChanged
        ' While NeuBerechnen is False the edit is ignored entirely, so text set in that state
        ' leaves the record, the text colour and the control visibility as they were.
        If NeuBerechnen = True Then
            Try
                ' Resetting to black first clears a red mark left by an earlier invalid entry;
                ' each rejecting path below sets red again.
                txtStrecke12.ForeColor = System.Drawing.Color.Black
                Dim Strecke As Double
                'Strecke in Schritte umrechnen und prüfen ob sie unter oder über dem zulässigen Bereich liegt und wenn, ja dann als rote Schrift markieren
                Strecke = CDbl(txtStrecke12.Text)
                ' Unit, step angle, step mode, gearing, reduction and feed constant all come from
                ' record 0 of the motor row, not from record 12, so every record is converted with
                ' the same settings.
                Strecke = Strecke_in_Schritte(Strecke, Motor(Motornummer, 0).EinheitSchritte, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante)
                ' Positionierart "R" allows 0 to 16777215 steps (2^24 − 1); any other type allows
                ' −8388607 to 8388607 (2^23 − 1). For example, a distance that converts to
                ' 9,000,000 steps passes under "R" but turns red otherwise.
                If Motor(Motornummer, 12).Positionierart = "R" Then
                    ' Exit Sub inside the Try skips the store below, so Schritte keeps the last
                    ' accepted value while the text shows red.
                    If Strecke < 0 Or Strecke > 16777215 Then
                        txtStrecke12.ForeColor = System.Drawing.Color.Red
                        Exit Sub
                    End If
                Else
                    If Math.Abs(Strecke) > 8388607 Then
                        txtStrecke12.ForeColor = System.Drawing.Color.Red
                        Exit Sub
                    End If
                End If
                Motor(Motornummer, 12).Schritte = Strecke
                ' A numeric distance is not a reference run, so the start-frequency controls that
                ' the "R" branch re-purposes for DMCI62 are hidden again.
                If Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                    lblStartfrequenz.Visible = False
                    txtStartfrequenz.Visible = False
                    lblEinheitStartfrequenz.Visible = False
                End If
                ' These conditions test the record selected by Satznummer, which need not be
                ' record 12. On SMCI21-1 only the direction-reversal box is shown. When neither
                ' condition matches, the repeat and pause controls keep their current visibility.
                If Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, Satznummer).Positionierart <> "A" _
                And Motor(Motornummer, 0).Steuerung <> "SMCI21-1" Then
                    lblSatzdurchgänge.Visible = True
                    txtSatzdurchgänge.Visible = True
                    lblSatzpause.Visible = True
                    txtSatzpause.Visible = True
                    lblEinheitSatzpause.Visible = True
                    chkRichtungsumkehr.Visible = True
                ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, Satznummer).Positionierart <> "A" _
                And Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
                    lblSatzdurchgänge.Visible = False
                    txtSatzdurchgänge.Visible = False
                    lblSatzpause.Visible = False
                    txtSatzpause.Visible = False
                    lblEinheitSatzpause.Visible = False
                    chkRichtungsumkehr.Visible = True
                End If
                lblEinheitStrecke12.Visible = True
                ' Clearing both flags ends any reference run set earlier for this record through
                ' "R" or "I".
                Motor(Motornummer, 12).ReferenzfahrtExt = False
                Motor(Motornummer, 12).ReferenzfahrtInt = False
                ' GrafikNeu is raised before the call so that Streckengrafik_zeichnen redraws
                ' using the new step count.
                GrafikNeu = True
                Call Streckengrafik_zeichnen()
            Catch ex As Exception
                'Wenn kein numerisches Zeichen oder Referenzfahrtzeichen eingetragen ist, Schriftfarbe auf rot setzen
                If UCase(txtStrecke12.Text) = "R" Then
                    ' "R" in either case marks an external reference run, and the internal flag is
                    ' cleared so the two stay exclusive. The text is not trimmed, so " R" or "R1"
                    ' falls through to the last branch.
                    Motor(Motornummer, 12).ReferenzfahrtExt = True
                    Motor(Motornummer, 12).ReferenzfahrtInt = False
                    ' While the record is a reference run, the direction choice is offered and the
                    ' repeat, pause and reversal controls are hidden; the numeric path shows them
                    ' again.
                    lblRichtung.Visible = True
                    cmbRichtung.Visible = True
                    lblSatzdurchgänge.Visible = False
                    txtSatzdurchgänge.Visible = False
                    lblSatzpause.Visible = False
                    txtSatzpause.Visible = False
                    lblEinheitSatzpause.Visible = False
                    chkRichtungsumkehr.Visible = False
                    lblEinheitStrecke12.Visible = False
                    ' For DMCI62 the start-frequency box is reused as the reference speed input,
                    ' relabelled "V Ref:" with unit "U/min". The labels are not reset on the
                    ' numeric path, only hidden.
                    If Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                        lblStartfrequenz.Visible = True
                        lblStartfrequenz.Text = "V Ref:"
                        txtStartfrequenz.Visible = True
                        lblEinheitStartfrequenz.Visible = True
                        lblEinheitStartfrequenz.Text = "U/min"
                    End If
                    GrafikNeu = True
                    Call Streckengrafik_zeichnen()
                ElseIf UCase(txtStrecke12.Text) = "I" And Motor(Motornummer, 0).Steuerung <> "SMCI21-1" And Motor(Motornummer, 0).Steuerung <> "DMCI62" Then
                    Motor(Motornummer, 12).ReferenzfahrtInt = True
                    Motor(Motornummer, 12).ReferenzfahrtExt = False
                    lblRichtung.Visible = True
                    cmbRichtung.Visible = True
                    lblSatzdurchgänge.Visible = False
                    txtSatzdurchgänge.Visible = False
                    lblSatzpause.Visible = False
                    txtSatzpause.Visible = False
                    lblEinheitSatzpause.Visible = False
                    chkRichtungsumkehr.Visible = False
                    lblEinheitStrecke12.Visible = False
                    GrafikNeu = True
                    Call Streckengrafik_zeichnen()
                Else
                    ' Empty text also lands here, because CDbl fails on it. In Betriebsmodus "D"
                    ' or "T" the text stays black and the flags and unit label are left untouched.
                    ' In other modes the text turns red and any reference run is cleared. Schritte
                    ' is not changed in either case.
                    If Motor(Motornummer, 0).Betriebsmodus <> "D" _
                    And Motor(Motornummer, 0).Betriebsmodus <> "T" Then
                        txtStrecke12.ForeColor = System.Drawing.Color.Red
                        Motor(Motornummer, 12).ReferenzfahrtExt = False
                        Motor(Motornummer, 12).ReferenzfahrtInt = False
                        lblEinheitStrecke12.Visible = False
                    End If
                End If
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same processing as the record 12 handler, applied to record 13 with its own text box and
    ''' unit label. A change to the rules in one of the three handlers normally needs the same
    ''' change in the other two.
    ''' </summary>
    Private Sub txtStrecke13_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtStrecke13.TextChanged
        If NeuBerechnen = True Then
            Try
                txtStrecke13.ForeColor = System.Drawing.Color.Black
                Dim Strecke As Double
                'Strecke in Schritte umrechnen und prüfen ob sie unter oder über dem zulässigen Bereich liegt und wenn, ja dann als rote Schrift markieren
                Strecke = CDbl(txtStrecke13.Text)
                Strecke = Strecke_in_Schritte(Strecke, Motor(Motornummer, 0).EinheitSchritte, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante)
                ' The range follows record 13's own Positionierart. For example, −5000 steps is
                ' rejected only when the type is "R", since other types accept negative values
                ' down to −8388607.
                If Motor(Motornummer, 13).Positionierart = "R" Then
                    If Strecke < 0 Or Strecke > 16777215 Then
                        txtStrecke13.ForeColor = System.Drawing.Color.Red
                        Exit Sub
                    End If
                Else
                    If Math.Abs(Strecke) > 8388607 Then
                        txtStrecke13.ForeColor = System.Drawing.Color.Red
                        Exit Sub
                    End If
                End If
                ' Only a value that passed the range check reaches the record; the converted
                ' number is stored, not the typed distance.
                Motor(Motornummer, 13).Schritte = Strecke
                If Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                    lblStartfrequenz.Visible = False
                    txtStartfrequenz.Visible = False
                    lblEinheitStartfrequenz.Visible = False
                End If
                ' The shared repeat and pause controls follow the record selected by Satznummer,
                ' even though record 13 is the one being edited.
                If Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, Satznummer).Positionierart <> "A" _
                And Motor(Motornummer, 0).Steuerung <> "SMCI21-1" Then
                    lblSatzdurchgänge.Visible = True
                    txtSatzdurchgänge.Visible = True
                    lblSatzpause.Visible = True
                    txtSatzpause.Visible = True
                    lblEinheitSatzpause.Visible = True
                    chkRichtungsumkehr.Visible = True
                ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, Satznummer).Positionierart <> "A" _
                And Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
                    lblSatzdurchgänge.Visible = False
                    txtSatzdurchgänge.Visible = False
                    lblSatzpause.Visible = False
                    txtSatzpause.Visible = False
                    lblEinheitSatzpause.Visible = False
                    chkRichtungsumkehr.Visible = True
                End If
                lblEinheitStrecke13.Visible = True
                Motor(Motornummer, 13).ReferenzfahrtExt = False
                Motor(Motornummer, 13).ReferenzfahrtInt = False
                GrafikNeu = True
                Call Streckengrafik_zeichnen()
            Catch ex As Exception
                'Wenn kein numerisches Zeichen oder Referenzfahrtzeichen eingetragen ist, Schriftfarbe auf rot setzen
                If UCase(txtStrecke13.Text) = "R" Then
                    ' The external flag is set and the internal one cleared, so at most one of the
                    ' two is True for record 13.
                    Motor(Motornummer, 13).ReferenzfahrtExt = True
                    Motor(Motornummer, 13).ReferenzfahrtInt = False
                    lblRichtung.Visible = True
                    cmbRichtung.Visible = True
                    lblSatzdurchgänge.Visible = False
                    txtSatzdurchgänge.Visible = False
                    lblSatzpause.Visible = False
                    txtSatzpause.Visible = False
                    lblEinheitSatzpause.Visible = False
                    chkRichtungsumkehr.Visible = False
                    lblEinheitStrecke13.Visible = False
                    ' The DMCI62 relabelling is repeated here because the start-frequency controls
                    ' are shared by all three boxes.
                    If Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                        lblStartfrequenz.Visible = True
                        lblStartfrequenz.Text = "V Ref:"
                        txtStartfrequenz.Visible = True
                        lblEinheitStartfrequenz.Visible = True
                        lblEinheitStartfrequenz.Text = "U/min"
                    End If
                    GrafikNeu = True
                    Call Streckengrafik_zeichnen()
                ElseIf UCase(txtStrecke13.Text) = "I" And Motor(Motornummer, 0).Steuerung <> "SMCI21-1" And Motor(Motornummer, 0).Steuerung <> "DMCI62" Then
                    Motor(Motornummer, 13).ReferenzfahrtInt = True
                    Motor(Motornummer, 13).ReferenzfahrtExt = False
                    lblRichtung.Visible = True
                    cmbRichtung.Visible = True
                    lblSatzdurchgänge.Visible = False
                    txtSatzdurchgänge.Visible = False
                    lblSatzpause.Visible = False
                    txtSatzpause.Visible = False
                    lblEinheitSatzpause.Visible = False
                    chkRichtungsumkehr.Visible = False
                    lblEinheitStrecke13.Visible = False
                    GrafikNeu = True
                    Call Streckengrafik_zeichnen()
                Else
                    ' Outside modes "D" and "T", invalid text both marks red and cancels a
                    ' reference run. Typing a wrong letter after "R" therefore drops record 13's
                    ' reference-run state.
                    If Motor(Motornummer, 0).Betriebsmodus <> "D" _
                    And Motor(Motornummer, 0).Betriebsmodus <> "T" Then
                        txtStrecke13.ForeColor = System.Drawing.Color.Red
                        Motor(Motornummer, 13).ReferenzfahrtExt = False
                        Motor(Motornummer, 13).ReferenzfahrtInt = False
                        lblEinheitStrecke13.Visible = False
                    End If
                End If
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Record 14 version of the same handler. The direction, repeat, pause and start-frequency
    ''' controls are shared, so their visibility reflects whichever of the three boxes changed last.
    ''' </summary>
    Private Sub txtStrecke14_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtStrecke14.TextChanged
        If NeuBerechnen = True Then
            Try
                txtStrecke14.ForeColor = System.Drawing.Color.Black
                Dim Strecke As Double
                'Strecke in Schritte umrechnen und prüfen ob sie unter oder über dem zulässigen Bereich liegt und wenn, ja dann als rote Schrift markieren
                Strecke = CDbl(txtStrecke14.Text)
                Strecke = Strecke_in_Schritte(Strecke, Motor(Motornummer, 0).EinheitSchritte, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante)
                ' Same bounds as the other records: 0 to 16777215 steps for "R", and a magnitude
                ' of at most 8388607 for any other Positionierart.
                If Motor(Motornummer, 14).Positionierart = "R" Then
                    If Strecke < 0 Or Strecke > 16777215 Then
                        txtStrecke14.ForeColor = System.Drawing.Color.Red
                        Exit Sub
                    End If
                Else
                    If Math.Abs(Strecke) > 8388607 Then
                        txtStrecke14.ForeColor = System.Drawing.Color.Red
                        Exit Sub
                    End If
                End If
                ' Reached only after both range checks pass, so an out-of-range entry never
                ' overwrites record 14's step count.
                Motor(Motornummer, 14).Schritte = Strecke
                If Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                    lblStartfrequenz.Visible = False
                    txtStartfrequenz.Visible = False
                    lblEinheitStartfrequenz.Visible = False
                End If
                ' The visibility decision depends on the Satznummer record and on the controller
                ' type, not on the value just typed.
                If Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, Satznummer).Positionierart <> "A" _
                And Motor(Motornummer, 0).Steuerung <> "SMCI21-1" Then
                    lblSatzdurchgänge.Visible = True
                    txtSatzdurchgänge.Visible = True
                    lblSatzpause.Visible = True
                    txtSatzpause.Visible = True
                    lblEinheitSatzpause.Visible = True
                    chkRichtungsumkehr.Visible = True
                ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, Satznummer).Positionierart <> "A" _
                And Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
                    lblSatzdurchgänge.Visible = False
                    txtSatzdurchgänge.Visible = False
                    lblSatzpause.Visible = False
                    txtSatzpause.Visible = False
                    lblEinheitSatzpause.Visible = False
                    chkRichtungsumkehr.Visible = True
                End If
                ' The unit label is shown only for a numeric distance; every reference-run or
                ' invalid path hides it.
                lblEinheitStrecke14.Visible = True
                Motor(Motornummer, 14).ReferenzfahrtExt = False
                Motor(Motornummer, 14).ReferenzfahrtInt = False
                GrafikNeu = True
                Call Streckengrafik_zeichnen()
            Catch ex As Exception
                'Wenn kein numerisches Zeichen oder Referenzfahrtzeichen eingetragen ist, Schriftfarbe auf rot setzen
                If UCase(txtStrecke14.Text) = "R" Then
                    ' Record 14 becomes an external reference run. Its Schritte value is left as
                    ' it was and is not reset.
                    Motor(Motornummer, 14).ReferenzfahrtExt = True
                    Motor(Motornummer, 14).ReferenzfahrtInt = False
                    lblRichtung.Visible = True
                    cmbRichtung.Visible = True
                    lblSatzdurchgänge.Visible = False
                    txtSatzdurchgänge.Visible = False
                    lblSatzpause.Visible = False
                    txtSatzpause.Visible = False
                    lblEinheitSatzpause.Visible = False
                    chkRichtungsumkehr.Visible = False
                    lblEinheitStrecke14.Visible = False
                    If Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                        lblStartfrequenz.Visible = True
                        lblStartfrequenz.Text = "V Ref:"
                        txtStartfrequenz.Visible = True
                        lblEinheitStartfrequenz.Visible = True
                        lblEinheitStartfrequenz.Text = "U/min"
                    End If
                    GrafikNeu = True
                    Call Streckengrafik_zeichnen()
                ElseIf UCase(txtStrecke14.Text) = "I" And Motor(Motornummer, 0).Steuerung <> "SMCI21-1" And Motor(Motornummer, 0).Steuerung <> "DMCI62" Then
                    Motor(Motornummer, 14).ReferenzfahrtInt = True
                    Motor(Motornummer, 14).ReferenzfahrtExt = False
                    lblRichtung.Visible = True
                    cmbRichtung.Visible = True
                    lblSatzdurchgänge.Visible = False
                    txtSatzdurchgänge.Visible = False
                    lblSatzpause.Visible = False
                    txtSatzpause.Visible = False
                    lblEinheitSatzpause.Visible = False
                    chkRichtungsumkehr.Visible = False
                    lblEinheitStrecke14.Visible = False
                    GrafikNeu = True
                    Call Streckengrafik_zeichnen()
                Else
                    ' In modes "D" and "T" unparseable text is left black with no state change.
                    ' Elsewhere it turns red and both reference-run flags are cleared. Schritte is
                    ' not changed in either case.
                    If Motor(Motornummer, 0).Betriebsmodus <> "D" _
                    And Motor(Motornummer, 0).Betriebsmodus <> "T" Then
                        txtStrecke14.ForeColor = System.Drawing.Color.Red
                        Motor(Motornummer, 14).ReferenzfahrtExt = False
                        Motor(Motornummer, 14).ReferenzfahrtInt = False
                        lblEinheitStrecke14.Visible = False
                    End If
                End If
            End Try
        End If
    End Sub
End Class
