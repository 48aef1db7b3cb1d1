Option Strict Off
Option Explicit On 
Partial Public Class frmHauptmenue
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validates the distance for record 9. A number is converted to motor steps and range-checked,
    ''' while "R" or "I" selects a reference run. Related options are shown or hidden to match.
    ''' </summary>
    Private Sub txtStrecke9_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStrecke9.TextChanged
        ' Edits are processed only while NeuBerechnen is True. Otherwise the text is not checked,
        ' the record is not updated and nothing is redrawn.
        If NeuBerechnen = True Then
            ' Everything up to the redraw sits inside the Try, so an exception from
            ' Strecke_in_Schritte or Streckengrafik_zeichnen also lands in the Catch below. There
            ' the numeric text matches neither "R" nor "I" and is handled by the last branch.
            Try
                ' Reset to black first so that a valid entry clears the red mark left by an
                ' earlier rejected one.
                txtStrecke9.ForeColor = Color.Black
                ' Schritte first holds the distance in the user's unit and is then overwritten
                ' with the step count that the limits below are checked against.
                Dim Schritte As Double
                ' CDbl parses using the current culture's number format.
                Schritte = CDbl(txtStrecke9.Text)
                ' The conversion always uses the motor parameters held in record 0, whatever
                ' record is being edited.
                Schritte = Strecke_in_Schritte(Schritte, Motor(Motornummer, 0).EinheitSchritte, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante)
                ' The limit depends on the positioning type of record 9 itself. For example, -500
                ' steps is refused when the type is "R" but stored for any other type, while
                ' 9,000,000 steps is refused for any type other than "R" and accepted for "R".
                If Motor(Motornummer, 9).Positionierart = "R" Then
                    ' Relative records ("R") accept only 0 to 16,777,215 steps (2^24 - 1), so a
                    ' negative relative distance is rejected here.
                    If Schritte < 0 Or Schritte > 2 ^ 24 - 1 Then
                        ' The red colour stays until a later edit passes every check and the reset
                        ' at the top of the Try runs again.
                        txtStrecke9.ForeColor = Color.Red
                        ' Exit Sub also skips the flag reset and the redraw, so a reference run
                        ' chosen earlier for this record stays selected while an out-of-range
                        ' number is shown.
                        Exit Sub
                    End If
                Else
                    ' Every other positioning type accepts -8,388,607 to +8,388,607 steps (2^23 -
                    ' 1 either way). An out-of-range value turns the text red and returns before
                    ' Schritte is stored. The record keeps its previous step count and the graphic
                    ' is not redrawn.
                    If Math.Abs(Schritte) > 2 ^ 23 - 1 Then
                        txtStrecke9.ForeColor = Color.Red
                        Exit Sub
                    End If
                End If
                ' Only a value that passed the limit for its positioning type reaches the record,
                ' and nothing before this point writes to Motor.
                Motor(Motornummer, 9).Schritte = Schritte
                ' Hides the reference-speed field that the "R" branch shows on a DMCI62.
                If Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                    lblStartfrequenz.Visible = False
                    txtStartfrequenz.Visible = False
                    lblEinheitStartfrequenz.Visible = False
                End If
                ' If neither mode-"P" condition holds, the visibility of these options is left as
                ' it was.
                If Motor(Motornummer, 0).Betriebsmodus = "P" And Not Motor(Motornummer, Satznummer).Positionierart = "A" And Not Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
                    ' These conditions read the positioning type of Satznummer, the currently
                    ' selected record, rather than record 9. In mode "P" with a non-"A" type, pass
                    ' count, pause and direction reversal are offered.
                    lblSatzdurchgänge.Visible = True
                    txtSatzdurchgänge.Visible = True
                    lblSatzpause.Visible = True
                    txtSatzpause.Visible = True
                    lblEinheitSatzpause.Visible = True
                    chkRichtungsumkehr.Visible = True
                ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And Not Motor(Motornummer, Satznummer).Positionierart = "A" And Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
                    ' On an SMCI21-1 only the direction-reversal box stays available, and pass
                    ' count and pause are hidden even in mode "P".
                    lblSatzdurchgänge.Visible = False
                    txtSatzdurchgänge.Visible = False
                    lblSatzpause.Visible = False
                    txtSatzpause.Visible = False
                    lblEinheitSatzpause.Visible = False
                    chkRichtungsumkehr.Visible = True
                End If
                ' The unit caption is shown again because the letter and invalid-text branches all
                ' hide it.
                lblEinheitStrecke9.Visible = True
                ' A numeric distance cancels any reference run previously selected for this
                ' record.
                Motor(Motornummer, 9).ReferenzfahrtExt = False
                Motor(Motornummer, 9).ReferenzfahrtInt = False
                ' GrafikNeu is set right before each call to Streckengrafik_zeichnen in this
                ' method, on the numeric path and on both reference-run paths.
                GrafikNeu = True
                Streckengrafik_zeichnen()
            Catch ex As Exception
                ' CDbl throws for any non-numeric text, including an empty box, so this Catch is
                ' where the letter commands are read. "R" in either case selects an external
                ' reference run and "I" an internal one.
                If UCase(txtStrecke9.Text) = "R" Then
                    ' Every branch that writes the reference flags writes both of them and sets at
                    ' most one to True.
                    Motor(Motornummer, 9).ReferenzfahrtExt = True
                    Motor(Motornummer, 9).ReferenzfahrtInt = False
                    ' The direction choice is made visible for either reference run. The numeric
                    ' branch does not hide it again.
                    lblRichtung.Visible = True
                    cmbRichtung.Visible = True
                    ' These options are hidden for a reference run and are shown again only when a
                    ' later number is entered in mode "P" for a non-"A" record.
                    lblSatzdurchgänge.Visible = False
                    txtSatzdurchgänge.Visible = False
                    lblSatzpause.Visible = False
                    txtSatzpause.Visible = False
                    lblEinheitSatzpause.Visible = False
                    chkRichtungsumkehr.Visible = False
                    ' Matching is exact after upper-casing, and the text is not trimmed. So "r"
                    ' selects the run, but " R" or "Ref" does not and falls through to the later
                    ' branches.
                    lblEinheitStrecke9.Visible = False
                    ' On a DMCI62 the start-frequency field is reused for the reference-run speed,
                    ' captioned "V Ref:" in "U/min". The numeric branch hides the field again but
                    ' leaves these captions as set here.
                    If Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                        lblStartfrequenz.Visible = True
                        lblStartfrequenz.Text = "V Ref:"
                        txtStartfrequenz.Visible = True
                        lblEinheitStartfrequenz.Visible = True
                        lblEinheitStartfrequenz.Text = "U/min"
                    End If
                    ' The record's step count is not touched, so the number stored by an earlier
                    ' valid entry is kept alongside the reference flag.
                    GrafikNeu = True
                    Streckengrafik_zeichnen()
                ElseIf UCase(txtStrecke9.Text) = "I" And Not Motor(Motornummer, 0).Steuerung = "SMCI21-1" And Not Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                    ' "I" is honoured only when the controller is neither SMCI21-1 nor DMCI62. On
                    ' those two, "I" falls through to the next branch like any other unknown text.
                    Motor(Motornummer, 9).ReferenzfahrtInt = True
                    Motor(Motornummer, 9).ReferenzfahrtExt = False
                    lblRichtung.Visible = True
                    cmbRichtung.Visible = True
                    lblSatzdurchgänge.Visible = False
                    txtSatzdurchgänge.Visible = False
                    lblSatzpause.Visible = False
                    txtSatzpause.Visible = False
                    lblEinheitSatzpause.Visible = False
                    chkRichtungsumkehr.Visible = False
                    lblEinheitStrecke9.Visible = False
                    ' Unlike the "R" branch, this branch leaves the start-frequency field and its
                    ' captions as they were.
                    GrafikNeu = True
                    Streckengrafik_zeichnen()
                ElseIf Not Motor(Motornummer, 0).Betriebsmodus = "D" And Not Motor(Motornummer, 0).Betriebsmodus = "T" Then
                    ' Reached for unknown text, an empty box or a refused "I", but only outside
                    ' modes "D" and "T". In those two modes the text keeps the black colour set at
                    ' the top of the Try, and the flags and unit label are left as they were.
                    txtStrecke9.ForeColor = Color.Red
                    ' Clearing both flags means a mistyped letter also drops a reference run
                    ' chosen before, while the record's Schritte keeps its last accepted value.
                    Motor(Motornummer, 9).ReferenzfahrtExt = False
                    Motor(Motornummer, 9).ReferenzfahrtInt = False
                    lblEinheitStrecke9.Visible = False
                End If
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same rules as txtStrecke9_TextChanged, applied to record 10.
    ''' </summary>
    Private Sub txtStrecke10_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStrecke10.TextChanged
        ' As for record 9, text written while NeuBerechnen is False leaves record 10, the option
        ' visibility and the graphic untouched.
        If NeuBerechnen = True Then
            Try
                ' The colour is reset before parsing, so a letter command accepted in the Catch is
                ' also shown in black.
                txtStrecke10.ForeColor = Color.Black
                Dim Schritte As Double
                Schritte = CDbl(txtStrecke10.Text)
                ' Record 0 again supplies the unit and drive parameters, so records 9 to 11 all
                ' convert a distance the same way.
                Schritte = Strecke_in_Schritte(Schritte, Motor(Motornummer, 0).EinheitSchritte, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante)
                If Motor(Motornummer, 10).Positionierart = "R" Then
                    ' Same step limits as record 9: 0 to 16,777,215 for relative, ±8,388,607
                    ' otherwise.
                    If Schritte < 0 Or Schritte > 2 ^ 24 - 1 Then
                        txtStrecke10.ForeColor = Color.Red
                        Exit Sub
                    End If
                Else
                    If Math.Abs(Schritte) > 2 ^ 23 - 1 Then
                        txtStrecke10.ForeColor = Color.Red
                        Exit Sub
                    End If
                End If
                ' The record index 10 appears in the range test, this store and every flag write.
                ' A copy of this handler for another record needs each of them changed together
                ' with the text box and unit label names.
                Motor(Motornummer, 10).Schritte = Schritte
                If Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                    lblStartfrequenz.Visible = False
                    txtStartfrequenz.Visible = False
                    lblEinheitStartfrequenz.Visible = False
                End If
                ' As for record 9, visibility follows the selected record Satznummer, while the
                ' step limit above followed record 10's own type.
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
                ' Restores the unit caption that the "R", "I" and invalid branches hide.
                lblEinheitStrecke10.Visible = True
                Motor(Motornummer, 10).ReferenzfahrtExt = False
                Motor(Motornummer, 10).ReferenzfahrtInt = False
                GrafikNeu = True
                Streckengrafik_zeichnen()
            Catch ex As Exception
                ' As for record 9, non-numeric text lands here and is checked for the "R" and "I"
                ' commands.
                If UCase(txtStrecke10.Text) = "R" Then
                    ' "R" is accepted on every controller. Only a DMCI62 additionally gets the
                    ' reference-speed field.
                    Motor(Motornummer, 10).ReferenzfahrtExt = True
                    Motor(Motornummer, 10).ReferenzfahrtInt = False
                    lblRichtung.Visible = True
                    cmbRichtung.Visible = True
                    lblSatzdurchgänge.Visible = False
                    txtSatzdurchgänge.Visible = False
                    lblSatzpause.Visible = False
                    txtSatzpause.Visible = False
                    lblEinheitSatzpause.Visible = False
                    chkRichtungsumkehr.Visible = False
                    lblEinheitStrecke10.Visible = False
                    If Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                        lblStartfrequenz.Visible = True
                        lblStartfrequenz.Text = "V Ref:"
                        txtStartfrequenz.Visible = True
                        lblEinheitStartfrequenz.Visible = True
                        lblEinheitStartfrequenz.Text = "U/min"
                    End If
                    GrafikNeu = True
                    Streckengrafik_zeichnen()
                ElseIf UCase(txtStrecke10.Text) = "I" And Not Motor(Motornummer, 0).Steuerung = "SMCI21-1" And Not Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                    Motor(Motornummer, 10).ReferenzfahrtInt = True
                    Motor(Motornummer, 10).ReferenzfahrtExt = False
                    lblRichtung.Visible = True
                    cmbRichtung.Visible = True
                    lblSatzdurchgänge.Visible = False
                    txtSatzdurchgänge.Visible = False
                    lblSatzpause.Visible = False
                    txtSatzpause.Visible = False
                    lblEinheitSatzpause.Visible = False
                    chkRichtungsumkehr.Visible = False
                    lblEinheitStrecke10.Visible = False
                    GrafikNeu = True
                    Streckengrafik_zeichnen()
                ElseIf Not Motor(Motornummer, 0).Betriebsmodus = "D" And Not Motor(Motornummer, 0).Betriebsmodus = "T" Then
                    txtStrecke10.ForeColor = Color.Red
                    Motor(Motornummer, 10).ReferenzfahrtExt = False
                    Motor(Motornummer, 10).ReferenzfahrtInt = False
                    lblEinheitStrecke10.Visible = False
                End If
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same rules as txtStrecke9_TextChanged, applied to record 11.
    ''' </summary>
    Private Sub txtStrecke11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStrecke11.TextChanged
        ' The gate on NeuBerechnen is the same as for records 9 and 10, so nothing below runs
        ' while it is False.
        If NeuBerechnen = True Then
            Try
                txtStrecke11.ForeColor = Color.Black
                Dim Schritte As Double
                Schritte = CDbl(txtStrecke11.Text)
                ' A distance that converts to a fractional step count is stored as it is, and only
                ' the upper and lower limits are tested.
                Schritte = Strecke_in_Schritte(Schritte, Motor(Motornummer, 0).EinheitSchritte, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante)
                If Motor(Motornummer, 11).Positionierart = "R" Then
                    ' Same step limits as record 9: 0 to 16,777,215 for relative, ±8,388,607
                    ' otherwise.
                    If Schritte < 0 Or Schritte > 2 ^ 24 - 1 Then
                        txtStrecke11.ForeColor = Color.Red
                        Exit Sub
                    End If
                Else
                    If Math.Abs(Schritte) > 2 ^ 23 - 1 Then
                        txtStrecke11.ForeColor = Color.Red
                        Exit Sub
                    End If
                End If
                ' This is reached only after the limit for record 11's positioning type has
                ' passed. An out-of-range entry leaves the previous Schritte in place.
                Motor(Motornummer, 11).Schritte = Schritte
                If Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                    lblStartfrequenz.Visible = False
                    txtStartfrequenz.Visible = False
                    lblEinheitStartfrequenz.Visible = False
                End If
                ' Satznummer, not 11, decides whether the pass and pause options appear, so the
                ' result depends on which record is selected when this text changes.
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
                ' The unit caption is visible only while the box holds an accepted number.
                lblEinheitStrecke11.Visible = True
                Motor(Motornummer, 11).ReferenzfahrtExt = False
                Motor(Motornummer, 11).ReferenzfahrtInt = False
                GrafikNeu = True
                Streckengrafik_zeichnen()
            Catch ex As Exception
                ' As for record 9, non-numeric text lands here and is checked for the "R" and "I"
                ' commands.
                If UCase(txtStrecke11.Text) = "R" Then
                    ' Choosing the external run clears the internal flag, so switching between "R"
                    ' and "I" never leaves both set.
                    Motor(Motornummer, 11).ReferenzfahrtExt = True
                    Motor(Motornummer, 11).ReferenzfahrtInt = False
                    lblRichtung.Visible = True
                    cmbRichtung.Visible = True
                    lblSatzdurchgänge.Visible = False
                    txtSatzdurchgänge.Visible = False
                    lblSatzpause.Visible = False
                    txtSatzpause.Visible = False
                    lblEinheitSatzpause.Visible = False
                    chkRichtungsumkehr.Visible = False
                    lblEinheitStrecke11.Visible = False
                    If Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                        lblStartfrequenz.Visible = True
                        lblStartfrequenz.Text = "V Ref:"
                        txtStartfrequenz.Visible = True
                        lblEinheitStartfrequenz.Visible = True
                        lblEinheitStartfrequenz.Text = "U/min"
                    End If
                    GrafikNeu = True
                    Streckengrafik_zeichnen()
                ElseIf UCase(txtStrecke11.Text) = "I" And Not Motor(Motornummer, 0).Steuerung = "SMCI21-1" And Not Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                    Motor(Motornummer, 11).ReferenzfahrtInt = True
                    Motor(Motornummer, 11).ReferenzfahrtExt = False
                    lblRichtung.Visible = True
                    cmbRichtung.Visible = True
                    lblSatzdurchgänge.Visible = False
                    txtSatzdurchgänge.Visible = False
                    lblSatzpause.Visible = False
                    txtSatzpause.Visible = False
                    lblEinheitSatzpause.Visible = False
                    chkRichtungsumkehr.Visible = False
                    lblEinheitStrecke11.Visible = False
                    GrafikNeu = True
                    Streckengrafik_zeichnen()
                ElseIf Not Motor(Motornummer, 0).Betriebsmodus = "D" And Not Motor(Motornummer, 0).Betriebsmodus = "T" Then
                    txtStrecke11.ForeColor = Color.Red
                    Motor(Motornummer, 11).ReferenzfahrtExt = False
                    Motor(Motornummer, 11).ReferenzfahrtInt = False
                    lblEinheitStrecke11.Visible = False
                End If
            End Try
        End If
    End Sub

End Class
