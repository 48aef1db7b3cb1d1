' Three TextChanged handlers of frmHauptmenue check the distance typed into the boxes for records
' 3, 4 and 5 and store it in the shared Motor array, which is indexed by Motornummer and record
' number. Each handler reads motor-wide settings from row 0 and converts the number with
' Strecke_in_Schritte. It then range-checks the result against the record's Positionierart, writes
' Schritte, clears the reference-run flags, sets which option controls are visible, and redraws
' through Streckengrafik_zeichnen. Text that is not a number goes to the Catch block, where "R" or
' "I" marks the record as an external or internal reference run. All three handlers do nothing
' while NeuBerechnen is False.
Imports System.Drawing.Drawing2D


Partial Public Class frmHauptmenue
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles record 3. Steuerung, Betriebsmodus and the conversion parameters always come from
    ''' row 0 of Motor, and only the result and the flags are written to row 3.
    ''' </summary>
    Private Sub txtStrecke3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStrecke3.TextChanged
        ' When NeuBerechnen is False the handler returns before touching Motor or any control, so
        ' text written into the box while the flag is off leaves the stored steps and flags
        ' unchanged.
        If NeuBerechnen = False Then
            Exit Sub
        End If
        Try
            ' The colour is reset first so that a box marked red earlier turns black again once
            ' its text is valid. Every rejection path sets it back to red.
            txtStrecke3.ForeColor = Color.Black
            ' CDbl throws on text that is not a number, such as "R", "I" or an empty box, and
            ' control passes to the Catch block. Any exception raised later inside the Try also
            ' ends up there.
            Dim Strecke As Double = CDbl(txtStrecke3.Text)
            Strecke = Strecke_in_Schritte(Strecke, Motor(Motornummer, 0).EinheitSchritte, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante)
            ' Under Positionierart "R" the converted value must lie in 0..16777215 (2^24−1).
            ' Otherwise its magnitude may be at most 8388607 (2^23−1), so negative values pass.
            ' For example, −500 is rejected under "R" but accepted otherwise, and 9000000 is
            ' accepted under "R" but rejected otherwise. A rejected value exits before it is
            ' stored, so Schritte keeps its previous value.
            If Motor(Motornummer, 3).Positionierart = "R" Then
                If Strecke < 0 Or Strecke > 16777215 Then
                    txtStrecke3.ForeColor = Color.Red
                    Exit Sub
                End If
            Else
                If (Math.Abs(Strecke) > 8388607) Then
                    txtStrecke3.ForeColor = Color.Red
                    Exit Sub
                End If
            End If

            ' Only a value that passed the range check gets here, and Schritte holds the converted
            ' value rather than the text as typed.
            Motor(Motornummer, 3).Schritte = Strecke
            ' For DMCI62 the start-frequency fields are hidden for a numeric distance. The "R"
            ' branch shows them again with another caption, and this undoes that.
            If (Motor(Motornummer, 0).Steuerung = "DMCI62") Then
                lblStartfrequenz.Visible = False
                txtStartfrequenz.Visible = False
                lblEinheitStartfrequenz.Visible = False
            End If
            ' The record tested here is the one selected by Satznummer, not necessarily record 3.
            ' In mode "P" with Positionierart other than "A", the repetition and pause fields
            ' appear, except on SMCI21-1, which only gets the direction-reversal box. In every
            ' other combination these controls keep their current visibility.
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
            lblEinheitStrecke3.Visible = True
            ' A numeric distance replaces any reference run, so both flags are cleared. Together
            ' with the Catch branches, these handlers never leave both flags True for a record.
            Motor(Motornummer, 3).ReferenzfahrtExt = False
            Motor(Motornummer, 3).ReferenzfahrtInt = False
            ' GrafikNeu is set immediately before every redraw call in these handlers.
            GrafikNeu = True
            Call Streckengrafik_zeichnen()
        Catch ex As Exception
            ' UCase makes "r" and "R" equivalent. "R" is accepted for every control type and marks
            ' an external reference run: the direction selector appears, and the repetition,
            ' pause, reversal and distance-unit controls are hidden.
            If UCase(txtStrecke3.Text) = "R" Then
                Motor(Motornummer, 3).ReferenzfahrtExt = True
                Motor(Motornummer, 3).ReferenzfahrtInt = False
                lblRichtung.Visible = True
                cmbRichtung.Visible = True
                lblSatzdurchgänge.Visible = False
                txtSatzdurchgänge.Visible = False
                lblSatzpause.Visible = False
                txtSatzpause.Visible = False
                lblEinheitSatzpause.Visible = False
                chkRichtungsumkehr.Visible = False
                lblEinheitStrecke3.Visible = False
                ' On DMCI62 the start-frequency box is reused for a reference speed, with caption
                ' "V Ref:" and unit "U/min".
                If (Motor(Motornummer, 0).Steuerung = "DMCI62") Then
                    lblStartfrequenz.Visible = True
                    lblStartfrequenz.Text = "V Ref:"
                    txtStartfrequenz.Visible = True
                    lblEinheitStartfrequenz.Visible = True
                    lblEinheitStartfrequenz.Text() = "U/min"
                End If
                GrafikNeu = True
                Call Streckengrafik_zeichnen()
            ElseIf UCase(txtStrecke3.Text) = "I" And Motor(Motornummer, 0).Steuerung <> "SMCI21-1" And Motor(Motornummer, 0).Steuerung <> "DMCI62" Then
                Motor(Motornummer, 3).ReferenzfahrtInt = True
                Motor(Motornummer, 3).ReferenzfahrtExt = False
                lblRichtung.Visible = True
                cmbRichtung.Visible = True
                lblSatzdurchgänge.Visible = False
                txtSatzdurchgänge.Visible = False
                lblSatzpause.Visible = False
                txtSatzpause.Visible = False
                lblEinheitSatzpause.Visible = False
                chkRichtungsumkehr.Visible = False
                lblEinheitStrecke3.Visible = False
                GrafikNeu = True
                Call Streckengrafik_zeichnen()
            ElseIf Motor(Motornummer, 0).Betriebsmodus <> "D" And Motor(Motornummer, 0).Betriebsmodus <> "T" Then
                txtStrecke3.ForeColor = Color.Red
                Motor(Motornummer, 3).ReferenzfahrtExt = False
                Motor(Motornummer, 3).ReferenzfahrtInt = False
                lblEinheitStrecke3.Visible = False
                Exit Sub
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Same sequence as the record 3 handler, applied to txtStrecke4, row 4 of Motor and
    ''' lblEinheitStrecke4. The direction, repetition, pause and start-frequency controls are
    ''' shared, so whichever box was edited last decides their visibility.
    ''' </summary>
    Private Sub txtStrecke4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStrecke4.TextChanged
        If NeuBerechnen = False Then
            Exit Sub
        End If
        Try
            txtStrecke4.ForeColor = Color.Black
            ' An empty box also throws here, so clearing the field is handled like any other
            ' non-numeric text.
            Dim Strecke As Double = CDbl(txtStrecke4.Text)
            Strecke = Strecke_in_Schritte(Strecke, Motor(Motornummer, 0).EinheitSchritte, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante)
            ' The limits depend on record 4's own Positionierart. The visibility test further down
            ' uses the Satznummer record instead.
            If Motor(Motornummer, 4).Positionierart = "R" Then
                If Strecke < 0 Or Strecke > 16777215 Then
                    txtStrecke4.ForeColor = Color.Red
                    Exit Sub
                End If
            Else
                If (Math.Abs(Strecke) > 8388607) Then
                    txtStrecke4.ForeColor = Color.Red
                    Exit Sub
                End If
            End If

            ' Reached only after the range check. A rejected entry leaves the earlier step count
            ' in row 4.
            Motor(Motornummer, 4).Schritte = Strecke
            If (Motor(Motornummer, 0).Steuerung = "DMCI62") Then
                lblStartfrequenz.Visible = False
                txtStartfrequenz.Visible = False
                lblEinheitStartfrequenz.Visible = False
            End If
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
            lblEinheitStrecke4.Visible = True
            ' Clearing both flags turns a record that was marked "R" or "I" back into a plain
            ' distance as soon as a valid number is typed.
            Motor(Motornummer, 4).ReferenzfahrtExt = False
            Motor(Motornummer, 4).ReferenzfahrtInt = False
            GrafikNeu = True
            Call Streckengrafik_zeichnen()
        Catch ex As Exception
            ' Marks record 4 as an external reference run and hides the controls that only apply
            ' to a distance.
            If UCase(txtStrecke4.Text) = "R" Then
                Motor(Motornummer, 4).ReferenzfahrtExt = True
                Motor(Motornummer, 4).ReferenzfahrtInt = False
                lblRichtung.Visible = True
                cmbRichtung.Visible = True
                lblSatzdurchgänge.Visible = False
                txtSatzdurchgänge.Visible = False
                lblSatzpause.Visible = False
                txtSatzpause.Visible = False
                lblEinheitSatzpause.Visible = False
                chkRichtungsumkehr.Visible = False
                lblEinheitStrecke4.Visible = False
                If (Motor(Motornummer, 0).Steuerung = "DMCI62") Then
                    lblStartfrequenz.Visible = True
                    lblStartfrequenz.Text = "V Ref:"
                    txtStartfrequenz.Visible = True
                    lblEinheitStartfrequenz.Visible = True
                    lblEinheitStartfrequenz.Text() = "U/min"
                End If
                GrafikNeu = True
                Call Streckengrafik_zeichnen()
            ElseIf UCase(txtStrecke4.Text) = "I" And Motor(Motornummer, 0).Steuerung <> "SMCI21-1" And Motor(Motornummer, 0).Steuerung <> "DMCI62" Then
                Motor(Motornummer, 4).ReferenzfahrtInt = True
                Motor(Motornummer, 4).ReferenzfahrtExt = False
                lblRichtung.Visible = True
                cmbRichtung.Visible = True
                lblSatzdurchgänge.Visible = False
                txtSatzdurchgänge.Visible = False
                lblSatzpause.Visible = False
                txtSatzpause.Visible = False
                lblEinheitSatzpause.Visible = False
                chkRichtungsumkehr.Visible = False
                lblEinheitStrecke4.Visible = False
                GrafikNeu = True
                Call Streckengrafik_zeichnen()
            ElseIf Motor(Motornummer, 0).Betriebsmodus <> "D" And Motor(Motornummer, 0).Betriebsmodus <> "T" Then
                txtStrecke4.ForeColor = Color.Red
                Motor(Motornummer, 4).ReferenzfahrtExt = False
                Motor(Motornummer, 4).ReferenzfahrtInt = False
                lblEinheitStrecke4.Visible = False
                Exit Sub
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Same sequence again for txtStrecke5, row 5 of Motor and lblEinheitStrecke5.
    ''' </summary>
    Private Sub txtStrecke5_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStrecke5.TextChanged
        If NeuBerechnen = False Then
            Exit Sub
        End If
        Try
            txtStrecke5.ForeColor = Color.Black
            Dim Strecke As Double = CDbl(txtStrecke5.Text)
            Strecke = Strecke_in_Schritte(Strecke, Motor(Motornummer, 0).EinheitSchritte, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante)
            ' Range check against record 5's Positionierart: 0..16777215 for "R", ±8388607
            ' otherwise.
            If Motor(Motornummer, 5).Positionierart = "R" Then
                If Strecke < 0 Or Strecke > 16777215 Then
                    txtStrecke5.ForeColor = Color.Red
                    Exit Sub
                End If
            Else
                If (Math.Abs(Strecke) > 8388607) Then
                    txtStrecke5.ForeColor = Color.Red
                    Exit Sub
                End If
            End If

            ' Only values inside the range reach this store, so row 5 never receives an
            ' out-of-range step count from this handler.
            Motor(Motornummer, 5).Schritte = Strecke
            If (Motor(Motornummer, 0).Steuerung = "DMCI62") Then
                lblStartfrequenz.Visible = False
                txtStartfrequenz.Visible = False
                lblEinheitStartfrequenz.Visible = False
            End If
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
            lblEinheitStrecke5.Visible = True
            Motor(Motornummer, 5).ReferenzfahrtExt = False
            Motor(Motornummer, 5).ReferenzfahrtInt = False
            GrafikNeu = True
            Call Streckengrafik_zeichnen()
        Catch ex As Exception
            ' "R" in either case sets the external flag on row 5. On DMCI62 it also relabels the
            ' start-frequency fields as reference speed.
            If UCase(txtStrecke5.Text) = "R" Then
                Motor(Motornummer, 5).ReferenzfahrtExt = True
                Motor(Motornummer, 5).ReferenzfahrtInt = False
                lblRichtung.Visible = True
                cmbRichtung.Visible = True
                lblSatzdurchgänge.Visible = False
                txtSatzdurchgänge.Visible = False
                lblSatzpause.Visible = False
                txtSatzpause.Visible = False
                lblEinheitSatzpause.Visible = False
                chkRichtungsumkehr.Visible = False
                lblEinheitStrecke5.Visible = False
                If (Motor(Motornummer, 0).Steuerung = "DMCI62") Then
                    lblStartfrequenz.Visible = True
                    lblStartfrequenz.Text = "V Ref:"
                    txtStartfrequenz.Visible = True
                    lblEinheitStartfrequenz.Visible = True
                    lblEinheitStartfrequenz.Text() = "U/min"
                End If
                GrafikNeu = True
                Call Streckengrafik_zeichnen()
            ElseIf UCase(txtStrecke5.Text) = "I" And Motor(Motornummer, 0).Steuerung <> "SMCI21-1" And Motor(Motornummer, 0).Steuerung <> "DMCI62" Then
                Motor(Motornummer, 5).ReferenzfahrtInt = True
                Motor(Motornummer, 5).ReferenzfahrtExt = False
                lblRichtung.Visible = True
                cmbRichtung.Visible = True
                lblSatzdurchgänge.Visible = False
                txtSatzdurchgänge.Visible = False
                lblSatzpause.Visible = False
                txtSatzpause.Visible = False
                lblEinheitSatzpause.Visible = False
                chkRichtungsumkehr.Visible = False
                lblEinheitStrecke5.Visible = False
                GrafikNeu = True
                Call Streckengrafik_zeichnen()
            ElseIf Motor(Motornummer, 0).Betriebsmodus <> "D" And Motor(Motornummer, 0).Betriebsmodus <> "T" Then
                txtStrecke5.ForeColor = Color.Red
                Motor(Motornummer, 5).ReferenzfahrtExt = False
                Motor(Motornummer, 5).ReferenzfahrtInt = False
                lblEinheitStrecke5.Visible = False
                Exit Sub
            End If

        End Try
    End Sub

End Class
