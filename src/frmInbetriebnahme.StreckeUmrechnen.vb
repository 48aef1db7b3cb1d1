Option Strict Off
Option Explicit On

Partial Public Class frmInbetriebnahme
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Refreshes the selected motor's sixteen distance boxes and the current-position box in the
	''' unit stored for that motor. It also sets the unit labels to German or English text. Row 0 of
	''' Motor holds the motor-wide settings and the position, and rows 1 to 16 hold one distance
	''' each. The row index always matches the number in the control name.
	''' </summary>
	Private Sub StreckeUmrechnen()
		
		' Holds only the position unit; the distance unit is read directly from EinheitSchritte in
		' the Select Case above.
		Dim Einheit As String
		
		' NeuBerechnen stays False for the whole body and only turns True again on the last line.
		' Every Text assignment below can raise that control's TextChanged event synchronously, so
		' any handler that reads NeuBerechnen sees False while these values are being written.
		' Keep the reset at the top and the restore at the very end. Any new write to a text box
		' belongs between the two.
		NeuBerechnen = False
		
        ' In operating modes "D" and "T" the whole distance block is skipped. The sixteen unit
        ' labels and text boxes keep whatever text, colour and visibility they had before. The
        ' position block after End If still runs in every mode, so the position is converted even
        ' when the distances are not.
        If Motor(Motornummer, 0).Betriebsmodus = "D" Or Motor(Motornummer, 0).Betriebsmodus = "T" Then
        Else
            ' Only the exact strings "Schritte", "Grad" and "mm" are handled. Any other value of
            ' EinheitSchritte matches no Case, and the distance labels and boxes are left
            ' unchanged, just as in modes "D" and "T".
            Select Case Motor(Motornummer, 0).EinheitSchritte

                ' Only this case sets the distance boxes' ForeColor to black. The degree and
                ' millimetre cases leave ForeColor as it was, so a colour set elsewhere survives a
                ' switch to those units.
                Case "Schritte"
                    ' Only "D" selects the German abbreviation. Every other value of Language,
                    ' including an empty one, falls through to the English label.
                    If Language = "D" Then
                        ' Every write in this method goes to controls of
                        ' frmHauptmenue.DefInstance, the main-menu form, and none goes to the
                        ' controls of frmInbetriebnahme itself. The step-mode handler in this
                        ' class calls this method just before Motordaten_anzeigen, and both
                        ' refresh that main menu.
                        frmHauptmenue.DefInstance.lblEinheitStrecke1.Text = "Schr."
                        frmHauptmenue.DefInstance.lblEinheitStrecke2.Text = "Schr."
                        frmHauptmenue.DefInstance.lblEinheitStrecke3.Text = "Schr."
                        frmHauptmenue.DefInstance.lblEinheitStrecke4.Text = "Schr."
                        frmHauptmenue.DefInstance.lblEinheitStrecke5.Text = "Schr."
                        frmHauptmenue.DefInstance.lblEinheitStrecke6.Text = "Schr."
                        frmHauptmenue.DefInstance.lblEinheitStrecke7.Text = "Schr."
                        frmHauptmenue.DefInstance.lblEinheitStrecke8.Text = "Schr."
                        frmHauptmenue.DefInstance.lblEinheitStrecke9.Text = "Schr."
                        frmHauptmenue.DefInstance.lblEinheitStrecke10.Text = "Schr."
                        frmHauptmenue.DefInstance.lblEinheitStrecke11.Text = "Schr."
                        frmHauptmenue.DefInstance.lblEinheitStrecke12.Text = "Schr."
                        frmHauptmenue.DefInstance.lblEinheitStrecke13.Text = "Schr."
                        frmHauptmenue.DefInstance.lblEinheitStrecke14.Text = "Schr."
                        frmHauptmenue.DefInstance.lblEinheitStrecke15.Text = "Schr."
                        ' Label 16 closes the German set. The sixteen rows are written out by hand
                        ' in each language branch of each unit case, so adding or removing a row
                        ' means editing the German and English lists here, the ForeColor list, the
                        ' Grad lists, the mm list and one row block in each of the three cases.
                        frmHauptmenue.DefInstance.lblEinheitStrecke16.Text = "Schr."
                    Else
                        ' The English labels are used for every Language value other than "D".
                        frmHauptmenue.DefInstance.lblEinheitStrecke1.Text = "Steps"
                        ' A Language value such as "E" or an empty string gives "Steps" on all
                        ' sixteen labels. Both branches touch the same sixteen labels, so they
                        ' differ only in wording and not in which labels change.
                        frmHauptmenue.DefInstance.lblEinheitStrecke2.Text = "Steps"
                        frmHauptmenue.DefInstance.lblEinheitStrecke3.Text = "Steps"
                        frmHauptmenue.DefInstance.lblEinheitStrecke4.Text = "Steps"
                        frmHauptmenue.DefInstance.lblEinheitStrecke5.Text = "Steps"
                        frmHauptmenue.DefInstance.lblEinheitStrecke6.Text = "Steps"
                        frmHauptmenue.DefInstance.lblEinheitStrecke7.Text = "Steps"
                        frmHauptmenue.DefInstance.lblEinheitStrecke8.Text = "Steps"
                        frmHauptmenue.DefInstance.lblEinheitStrecke9.Text = "Steps"
                        frmHauptmenue.DefInstance.lblEinheitStrecke10.Text = "Steps"
                        frmHauptmenue.DefInstance.lblEinheitStrecke11.Text = "Steps"
                        frmHauptmenue.DefInstance.lblEinheitStrecke12.Text = "Steps"
                        frmHauptmenue.DefInstance.lblEinheitStrecke13.Text = "Steps"
                        frmHauptmenue.DefInstance.lblEinheitStrecke14.Text = "Steps"
                        frmHauptmenue.DefInstance.lblEinheitStrecke15.Text = "Steps"
                        ' The English branch ends here. Either branch leaves all sixteen labels
                        ' with the same text, so after this case runs no row shows a different
                        ' unit from its neighbours.
                        frmHauptmenue.DefInstance.lblEinheitStrecke16.Text = "Steps"
                    End If

                    'Strecke 1...16
                    frmHauptmenue.DefInstance.txtStrecke1.ForeColor = System.Drawing.Color.Black
                    ' The colour is set on all sixteen boxes before any row is tested, so rows
                    ' about to show "R" or "I" are also black in the steps view. Changing
                    ' ForeColor does not change Text, so these lines raise no TextChanged events.
                    frmHauptmenue.DefInstance.txtStrecke2.ForeColor = System.Drawing.Color.Black
                    frmHauptmenue.DefInstance.txtStrecke3.ForeColor = System.Drawing.Color.Black
                    frmHauptmenue.DefInstance.txtStrecke4.ForeColor = System.Drawing.Color.Black
                    frmHauptmenue.DefInstance.txtStrecke5.ForeColor = System.Drawing.Color.Black
                    frmHauptmenue.DefInstance.txtStrecke6.ForeColor = System.Drawing.Color.Black
                    frmHauptmenue.DefInstance.txtStrecke7.ForeColor = System.Drawing.Color.Black
                    frmHauptmenue.DefInstance.txtStrecke8.ForeColor = System.Drawing.Color.Black
                    frmHauptmenue.DefInstance.txtStrecke9.ForeColor = System.Drawing.Color.Black
                    frmHauptmenue.DefInstance.txtStrecke10.ForeColor = System.Drawing.Color.Black
                    frmHauptmenue.DefInstance.txtStrecke11.ForeColor = System.Drawing.Color.Black
                    frmHauptmenue.DefInstance.txtStrecke12.ForeColor = System.Drawing.Color.Black
                    frmHauptmenue.DefInstance.txtStrecke13.ForeColor = System.Drawing.Color.Black
                    frmHauptmenue.DefInstance.txtStrecke14.ForeColor = System.Drawing.Color.Black
                    frmHauptmenue.DefInstance.txtStrecke15.ForeColor = System.Drawing.Color.Black
                    ' After this line every distance box is black. A call with EinheitSchritte
                    ' "Schritte" is the only path in this method that resets a colour set
                    ' elsewhere.
                    frmHauptmenue.DefInstance.txtStrecke16.ForeColor = System.Drawing.Color.Black

                    ' The external reference flag is tested first. If both ReferenzfahrtExt and
                    ' ReferenzfahrtInt are set, the box shows "R" and never "I". A row marked as a
                    ' reference run shows a letter instead of a distance, so its unit label is
                    ' hidden.
                    If Motor(Motornummer, 1).ReferenzfahrtExt Then
                        ' With ReferenzfahrtExt set, the Schritte value of row 1 is not read at
                        ' all. The stored count stays in Motor untouched and shows in the box
                        ' again once both flags are cleared and this method runs again.
                        frmHauptmenue.DefInstance.lblEinheitStrecke1.Visible = False
                        ' The box then holds a letter, not a number, so any code that parses
                        ' txtStrecke1.Text has to expect "R" and "I" as well as digits.
                        frmHauptmenue.DefInstance.txtStrecke1.Text = "R"
                    ElseIf Motor(Motornummer, 1).ReferenzfahrtInt Then
                        ' This branch runs only when ReferenzfahrtExt is False and
                        ' ReferenzfahrtInt is True. A row saved with Int True and Ext False
                        ' therefore shows "I" with its label hidden.
                        frmHauptmenue.DefInstance.lblEinheitStrecke1.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke1.Text = "I"
                    Else
                        ' Visible must be set back to True explicitly. A label hidden by an
                        ' earlier call for a reference run would otherwise stay hidden once the
                        ' row holds a plain distance again. The same pair of Visible assignments
                        ' appears in all sixteen rows of all three unit cases and has to stay in
                        ' step.
                        frmHauptmenue.DefInstance.lblEinheitStrecke1.Visible = True
                        ' In steps the stored value is shown unconverted through plain ToString().
                        ' No format string is applied, so a whole count of 12000 shows as "12000"
                        ' without the group separator the N formats would add.
                        frmHauptmenue.DefInstance.txtStrecke1.Text = Motor(Motornummer, 1).Schritte.ToString()
                    End If

                    ' Rows 2 to 16 repeat the same three-way test. Motor(Motornummer, k) must be
                    ' paired with lblEinheitStreckek and txtStreckek for the same k; a mismatched
                    ' number would write one row's value into another row's box.
                    If Motor(Motornummer, 2).ReferenzfahrtExt Then
                        ' Trace for row 2: with both flags False and Schritte 1600, the label is
                        ' made visible and the box reads "1600". On a later call with
                        ' ReferenzfahrtExt True, the same box reads "R" and the label is hidden,
                        ' while Schritte still holds 1600.
                        frmHauptmenue.DefInstance.lblEinheitStrecke2.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke2.Text = "R"
                    ElseIf Motor(Motornummer, 2).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke2.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke2.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke2.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke2.Text = Motor(Motornummer, 2).Schritte.ToString()
                    End If

                    ' Exactly one of the three branches runs for each row, so every box from 1 to
                    ' 16 is written on each call that reaches this case, whatever its flags are.
                    If Motor(Motornummer, 3).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke3.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke3.Text = "R"
                    ElseIf Motor(Motornummer, 3).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke3.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke3.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke3.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke3.Text = Motor(Motornummer, 3).Schritte.ToString()
                    End If

                    ' A negative stored count passes through ToString() with its sign, so -250
                    ' shows as "-250" under en-US or de-DE. No absolute value or clamping is
                    ' applied before display.
                    If Motor(Motornummer, 4).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke4.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke4.Text = "R"
                    ElseIf Motor(Motornummer, 4).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke4.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke4.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke4.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke4.Text = Motor(Motornummer, 4).Schritte.ToString()
                    End If

                    ' Rows are written in ascending order. A TextChanged handler on txtStrecke5
                    ' therefore fires after boxes 1 to 4 hold their new text and before boxes 6 to
                    ' 16 are updated, all while NeuBerechnen is False.
                    If Motor(Motornummer, 5).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke5.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke5.Text = "R"
                    ElseIf Motor(Motornummer, 5).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke5.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke5.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke5.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke5.Text = Motor(Motornummer, 5).Schritte.ToString()
                    End If

                    ' Only the flags of row 6 are read here. The ReferenzfahrtExt and
                    ' ReferenzfahrtInt values of other rows have no effect on txtStrecke6 or
                    ' lblEinheitStrecke6.
                    If Motor(Motornummer, 6).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke6.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke6.Text = "R"
                    ElseIf Motor(Motornummer, 6).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke6.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke6.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke6.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke6.Text = Motor(Motornummer, 6).Schritte.ToString()
                    End If

                    ' Only the two flags and Schritte of row 7 are read in this case. Nothing else
                    ' stored in row 7 affects what the box or the label shows.
                    If Motor(Motornummer, 7).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke7.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke7.Text = "R"
                    ElseIf Motor(Motornummer, 7).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke7.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke7.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke7.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke7.Text = Motor(Motornummer, 7).Schritte.ToString()
                    End If

                    If Motor(Motornummer, 8).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke8.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke8.Text = "R"
                    ElseIf Motor(Motornummer, 8).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke8.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke8.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke8.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke8.Text = Motor(Motornummer, 8).Schritte.ToString()
                    End If

                    If Motor(Motornummer, 9).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke9.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke9.Text = "R"
                    ElseIf Motor(Motornummer, 9).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke9.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke9.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke9.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke9.Text = Motor(Motornummer, 9).Schritte.ToString()
                    End If

                    If Motor(Motornummer, 10).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke10.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke10.Text = "R"
                    ElseIf Motor(Motornummer, 10).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke10.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke10.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke10.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke10.Text = Motor(Motornummer, 10).Schritte.ToString()
                    End If

                    If Motor(Motornummer, 11).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke11.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke11.Text = "R"
                    ElseIf Motor(Motornummer, 11).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke11.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke11.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke11.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke11.Text = Motor(Motornummer, 11).Schritte.ToString()
                    End If

                    If Motor(Motornummer, 12).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke12.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke12.Text = "R"
                    ElseIf Motor(Motornummer, 12).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke12.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke12.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke12.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke12.Text = Motor(Motornummer, 12).Schritte.ToString()
                    End If

                    If Motor(Motornummer, 13).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke13.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke13.Text = "R"
                    ElseIf Motor(Motornummer, 13).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke13.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke13.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke13.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke13.Text = Motor(Motornummer, 13).Schritte.ToString()
                    End If

                    If Motor(Motornummer, 14).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke14.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke14.Text = "R"
                    ElseIf Motor(Motornummer, 14).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke14.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke14.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke14.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke14.Text = Motor(Motornummer, 14).Schritte.ToString()
                    End If

                    If Motor(Motornummer, 15).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke15.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke15.Text = "R"
                    ElseIf Motor(Motornummer, 15).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke15.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke15.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke15.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke15.Text = Motor(Motornummer, 15).Schritte.ToString()
                    End If

                    ' Row 16 is the last distance row. Motor(Motornummer, 16) is the highest row
                    ' index this method reads, so any higher row the array may hold is not shown.
                    If Motor(Motornummer, 16).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke16.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke16.Text = "R"
                    ElseIf Motor(Motornummer, 16).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke16.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke16.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke16.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke16.Text = Motor(Motornummer, 16).Schritte.ToString()
                    End If

                ' The unit labels are set for all sixteen rows before any reference test,
                ' including rows that then hide their label. A row that later loses its reference
                ' mark therefore already carries the right unit text.
                Case "Grad"
                    ' A call with "Grad" overwrites every label text set by an earlier steps or mm
                    ' call, so no "Schr.", "Steps" or "mm" can remain beside a degree value.
                    If Language = "D" Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke1.Text = "Grad"
                        frmHauptmenue.DefInstance.lblEinheitStrecke2.Text = "Grad"
                        frmHauptmenue.DefInstance.lblEinheitStrecke3.Text = "Grad"
                        frmHauptmenue.DefInstance.lblEinheitStrecke4.Text = "Grad"
                        frmHauptmenue.DefInstance.lblEinheitStrecke5.Text = "Grad"
                        frmHauptmenue.DefInstance.lblEinheitStrecke6.Text = "Grad"
                        frmHauptmenue.DefInstance.lblEinheitStrecke7.Text = "Grad"
                        frmHauptmenue.DefInstance.lblEinheitStrecke8.Text = "Grad"
                        frmHauptmenue.DefInstance.lblEinheitStrecke9.Text = "Grad"
                        frmHauptmenue.DefInstance.lblEinheitStrecke10.Text = "Grad"
                        frmHauptmenue.DefInstance.lblEinheitStrecke11.Text = "Grad"
                        frmHauptmenue.DefInstance.lblEinheitStrecke12.Text = "Grad"
                        frmHauptmenue.DefInstance.lblEinheitStrecke13.Text = "Grad"
                        frmHauptmenue.DefInstance.lblEinheitStrecke14.Text = "Grad"
                        frmHauptmenue.DefInstance.lblEinheitStrecke15.Text = "Grad"
                        frmHauptmenue.DefInstance.lblEinheitStrecke16.Text = "Grad"
                    Else
                        ' Any Language other than "D" gives "Deg." on all sixteen labels, while
                        ' German keeps the full word.
                        frmHauptmenue.DefInstance.lblEinheitStrecke1.Text = "Deg."
                        frmHauptmenue.DefInstance.lblEinheitStrecke2.Text = "Deg."
                        frmHauptmenue.DefInstance.lblEinheitStrecke3.Text = "Deg."
                        frmHauptmenue.DefInstance.lblEinheitStrecke4.Text = "Deg."
                        frmHauptmenue.DefInstance.lblEinheitStrecke5.Text = "Deg."
                        frmHauptmenue.DefInstance.lblEinheitStrecke6.Text = "Deg."
                        frmHauptmenue.DefInstance.lblEinheitStrecke7.Text = "Deg."
                        frmHauptmenue.DefInstance.lblEinheitStrecke8.Text = "Deg."
                        frmHauptmenue.DefInstance.lblEinheitStrecke9.Text = "Deg."
                        frmHauptmenue.DefInstance.lblEinheitStrecke10.Text = "Deg."
                        frmHauptmenue.DefInstance.lblEinheitStrecke11.Text = "Deg."
                        frmHauptmenue.DefInstance.lblEinheitStrecke12.Text = "Deg."
                        frmHauptmenue.DefInstance.lblEinheitStrecke13.Text = "Deg."
                        frmHauptmenue.DefInstance.lblEinheitStrecke14.Text = "Deg."
                        frmHauptmenue.DefInstance.lblEinheitStrecke15.Text = "Deg."
                        ' All sixteen English degree labels are now set. The reference tests below
                        ' change only Visible and never these texts.
                        frmHauptmenue.DefInstance.lblEinheitStrecke16.Text = "Deg."
                    End If

                    ' The reference-run handling is identical to the steps case. Only the
                    ' non-reference branch converts the value.
                    If Motor(Motornummer, 1).ReferenzfahrtExt Then
                        ' A row with a reference flag never reaches Schritte_in_Grad, so its step
                        ' count is not converted and the row 0 parameters are not used for it.
                        frmHauptmenue.DefInstance.lblEinheitStrecke1.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke1.Text = "R"
                    ElseIf Motor(Motornummer, 1).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke1.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke1.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke1.Visible = True
                        ' The step count comes from row n, while every conversion parameter comes
                        ' from row 0. All sixteen distances therefore share one step mode, step
                        ' angle, gear, reduction and encoder line count. "N2" gives two decimals
                        ' with the current culture's separators: 1234.5 shows as "1,234.50" under
                        ' en-US and "1.234,50" under de-DE.
                        frmHauptmenue.DefInstance.txtStrecke1.Text = Schritte_in_Grad(Motor(Motornummer, 1).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
                    End If

                    ' The last argument is the encoder line count times four, and it is computed
                    ' again for each row. With Encoderstrichzahl 500, each of these sixteen calls
                    ' and the position conversion receive 2000.
                    If Motor(Motornummer, 2).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke2.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke2.Text = "R"
                    ElseIf Motor(Motornummer, 2).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke2.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke2.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke2.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke2.Text = Schritte_in_Grad(Motor(Motornummer, 2).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
                    End If

                    ' When the step-mode handler in this class calls this method, it has already
                    ' stored the new German step-mode name in Motor(Motornummer, 0).Schrittmodus.
                    ' This conversion therefore uses the mode that was just sent.
                    If Motor(Motornummer, 3).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke3.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke3.Text = "R"
                    ElseIf Motor(Motornummer, 3).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke3.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke3.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke3.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke3.Text = Schritte_in_Grad(Motor(Motornummer, 3).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
                    End If

                    ' The converted value is written only to the box, and Motor(Motornummer,
                    ' 4).Schritte is not changed. Switching back to steps therefore shows the
                    ' original count, and repeated calls do not add up rounding.
                    If Motor(Motornummer, 4).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke4.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke4.Text = "R"
                    ElseIf Motor(Motornummer, 4).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke4.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke4.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke4.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke4.Text = Schritte_in_Grad(Motor(Motornummer, 4).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
                    End If

                    ' The box text depends on the culture: a result of 45 reads "45.00" under
                    ' en-US and "45,00" under de-DE. Code that reads the box back needs the same
                    ' culture to recover 45.
                    If Motor(Motornummer, 5).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke5.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke5.Text = "R"
                    ElseIf Motor(Motornummer, 5).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke5.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke5.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke5.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke5.Text = Schritte_in_Grad(Motor(Motornummer, 5).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
                    End If

                    ' If only row 6 is a reference run, rows 1 to 5 and 7 to 16 show degree values
                    ' with visible labels, while row 6 shows its letter with the label hidden. The
                    ' rows do not influence each other.
                    If Motor(Motornummer, 6).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke6.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke6.Text = "R"
                    ElseIf Motor(Motornummer, 6).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke6.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke6.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke6.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke6.Text = Schritte_in_Grad(Motor(Motornummer, 6).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
                    End If

                    ' No error handling surrounds these calls. If Schritte_in_Grad throws for row
                    ' 7, the exception leaves the method before rows 8 to 16 and the position are
                    ' written and before NeuBerechnen is set back to True.
                    If Motor(Motornummer, 7).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke7.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke7.Text = "R"
                    ElseIf Motor(Motornummer, 7).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke7.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke7.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke7.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke7.Text = Schritte_in_Grad(Motor(Motornummer, 7).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
                    End If

                    ' N2 rounds for display only. A result of 0.004 reads "0.00", so a small
                    ' nonzero distance can look like zero in the box while Schritte still holds
                    ' its count.
                    If Motor(Motornummer, 8).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke8.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke8.Text = "R"
                    ElseIf Motor(Motornummer, 8).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke8.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke8.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke8.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke8.Text = Schritte_in_Grad(Motor(Motornummer, 8).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
                    End If

                    ' The label is made visible before the box text is written, so when
                    ' txtStrecke9 changes, its unit label is already shown.
                    If Motor(Motornummer, 9).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke9.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke9.Text = "R"
                    ElseIf Motor(Motornummer, 9).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke9.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke9.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke9.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke9.Text = Schritte_in_Grad(Motor(Motornummer, 9).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
                    End If

                    ' A negative result keeps its sign through N2, so -90 reads "-90.00" under
                    ' en-US and "-90,00" under de-DE.
                    If Motor(Motornummer, 10).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke10.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke10.Text = "R"
                    ElseIf Motor(Motornummer, 10).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke10.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke10.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke10.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke10.Text = Schritte_in_Grad(Motor(Motornummer, 10).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
                    End If

                    If Motor(Motornummer, 11).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke11.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke11.Text = "R"
                    ElseIf Motor(Motornummer, 11).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke11.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke11.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke11.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke11.Text = Schritte_in_Grad(Motor(Motornummer, 11).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
                    End If

                    If Motor(Motornummer, 12).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke12.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke12.Text = "R"
                    ElseIf Motor(Motornummer, 12).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke12.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke12.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke12.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke12.Text = Schritte_in_Grad(Motor(Motornummer, 12).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
                    End If

                    If Motor(Motornummer, 13).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke13.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke13.Text = "R"
                    ElseIf Motor(Motornummer, 13).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke13.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke13.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke13.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke13.Text = Schritte_in_Grad(Motor(Motornummer, 13).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
                    End If

                    If Motor(Motornummer, 14).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke14.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke14.Text = "R"
                    ElseIf Motor(Motornummer, 14).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke14.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke14.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke14.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke14.Text = Schritte_in_Grad(Motor(Motornummer, 14).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
                    End If

                    If Motor(Motornummer, 15).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke15.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke15.Text = "R"
                    ElseIf Motor(Motornummer, 15).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke15.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke15.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke15.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke15.Text = Schritte_in_Grad(Motor(Motornummer, 15).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
                    End If

                    ' Row 16 ends the degree block. The mm case below repeats the same sixteen-row
                    ' layout, with Schritte_in_mm and N3 in place of Schritte_in_Grad and N2.
                    If Motor(Motornummer, 16).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke16.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke16.Text = "R"
                    ElseIf Motor(Motornummer, 16).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke16.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke16.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke16.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke16.Text = Schritte_in_Grad(Motor(Motornummer, 16).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
                    End If

                ' This case has no Language branch; the label reads "mm" in both languages. Unlike
                ' the steps case, ForeColor is not touched here.
                Case "mm"
                    ' The mm labels are written before any row test. When EinheitSchritte changes
                    ' from "Grad" to "mm", all sixteen labels switch text on this call, including
                    ' the ones hidden just below.
                    frmHauptmenue.DefInstance.lblEinheitStrecke1.Text = "mm"
                    frmHauptmenue.DefInstance.lblEinheitStrecke2.Text = "mm"
                    frmHauptmenue.DefInstance.lblEinheitStrecke3.Text = "mm"
                    frmHauptmenue.DefInstance.lblEinheitStrecke4.Text = "mm"
                    frmHauptmenue.DefInstance.lblEinheitStrecke5.Text = "mm"
                    frmHauptmenue.DefInstance.lblEinheitStrecke6.Text = "mm"
                    frmHauptmenue.DefInstance.lblEinheitStrecke7.Text = "mm"
                    frmHauptmenue.DefInstance.lblEinheitStrecke8.Text = "mm"
                    frmHauptmenue.DefInstance.lblEinheitStrecke9.Text = "mm"
                    frmHauptmenue.DefInstance.lblEinheitStrecke10.Text = "mm"
                    frmHauptmenue.DefInstance.lblEinheitStrecke11.Text = "mm"
                    frmHauptmenue.DefInstance.lblEinheitStrecke12.Text = "mm"
                    frmHauptmenue.DefInstance.lblEinheitStrecke13.Text = "mm"
                    frmHauptmenue.DefInstance.lblEinheitStrecke14.Text = "mm"
                    frmHauptmenue.DefInstance.lblEinheitStrecke15.Text = "mm"
                    ' Label 16 is the last one. This case writes the same sixteen labels as each
                    ' language branch of the other two cases.
                    frmHauptmenue.DefInstance.lblEinheitStrecke16.Text = "mm"


                    ' The reference-run handling is identical to the other two cases. For a row
                    ' marked "R" or "I", the "mm" label set just above is hidden again.
                    If Motor(Motornummer, 1).ReferenzfahrtExt Then
                        ' Schritte_in_mm is not called for a row marked "R", so Vorschubkonstante
                        ' in row 0 has no effect on that row.
                        frmHauptmenue.DefInstance.lblEinheitStrecke1.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke1.Text = "R"
                    ElseIf Motor(Motornummer, 1).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke1.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke1.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke1.Visible = True
                        ' The millimetre conversion takes the same row 0 parameters as the degree
                        ' conversion plus Vorschubkonstante, which is passed as the fourth
                        ' argument. The argument order differs between Schritte_in_Grad and
                        ' Schritte_in_mm, so keep it as it is when copying a call. "N3" shows
                        ' three decimals, for example 12.3456 as "12.346" under en-US.
                        frmHauptmenue.DefInstance.txtStrecke1.Text = Schritte_in_mm(Motor(Motornummer, 1).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
                    End If

                    ' Vorschubkonstante is read from row 0 for every row, so a single change to it
                    ' alters all sixteen mm boxes at the next call, not just one row.
                    If Motor(Motornummer, 2).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke2.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke2.Text = "R"
                    ElseIf Motor(Motornummer, 2).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke2.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke2.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke2.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke2.Text = Schritte_in_mm(Motor(Motornummer, 2).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
                    End If

                    ' N3 pads to three decimals, so a result of 5 reads "5.000" under en-US and
                    ' "5,000" under de-DE. The German text looks like five thousand to an en-US
                    ' reader, so the box has to be read with the culture it was written in.
                    If Motor(Motornummer, 3).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke3.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke3.Text = "R"
                    ElseIf Motor(Motornummer, 3).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke3.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke3.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke3.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke3.Text = Schritte_in_mm(Motor(Motornummer, 3).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
                    End If

                    ' A distance gains one decimal when the unit switches from Grad to mm. A value
                    ' of 12.5 is shown as "12.50" by the degree case and as "12.500" by this one.
                    If Motor(Motornummer, 4).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke4.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke4.Text = "R"
                    ElseIf Motor(Motornummer, 4).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke4.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke4.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke4.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke4.Text = Schritte_in_mm(Motor(Motornummer, 4).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
                    End If

                    ' The encoder product is the seventh argument here but the sixth in
                    ' Schritte_in_Grad, because Vorschubkonstante takes the fourth place.
                    If Motor(Motornummer, 5).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke5.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke5.Text = "R"
                    ElseIf Motor(Motornummer, 5).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke5.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke5.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke5.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke5.Text = Schritte_in_mm(Motor(Motornummer, 5).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
                    End If

                    ' Writing the box can raise TextChanged while NeuBerechnen is False. The
                    ' handler then sees an N3 string such as "1,234.500" rather than a plain
                    ' count.
                    If Motor(Motornummer, 6).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke6.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke6.Text = "R"
                    ElseIf Motor(Motornummer, 6).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke6.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke6.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke6.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke6.Text = Schritte_in_mm(Motor(Motornummer, 6).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
                    End If

                    ' Trace for row 7 with ReferenzfahrtInt True and ReferenzfahrtExt False: the
                    ' label, already set to "mm" above, is hidden and the box reads "I" until a
                    ' later call finds both flags False.
                    If Motor(Motornummer, 7).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke7.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke7.Text = "R"
                    ElseIf Motor(Motornummer, 7).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke7.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke7.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke7.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke7.Text = Schritte_in_mm(Motor(Motornummer, 7).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
                    End If

                    ' N3 rounds for display only, so a result of 0.0004 reads "0.000" even though
                    ' row 8 still holds its step count.
                    If Motor(Motornummer, 8).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke8.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke8.Text = "R"
                    ElseIf Motor(Motornummer, 8).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke8.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke8.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke8.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke8.Text = Schritte_in_mm(Motor(Motornummer, 8).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
                    End If

                    ' Only the box text is derived, and Motor(Motornummer, 9).Schritte stays as
                    ' stored. Calling this method repeatedly therefore gives the same text each
                    ' time for unchanged data.
                    If Motor(Motornummer, 9).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke9.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke9.Text = "R"
                    ElseIf Motor(Motornummer, 9).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke9.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke9.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke9.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke9.Text = Schritte_in_mm(Motor(Motornummer, 9).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
                    End If

                    If Motor(Motornummer, 10).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke10.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke10.Text = "R"
                    ElseIf Motor(Motornummer, 10).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke10.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke10.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke10.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke10.Text = Schritte_in_mm(Motor(Motornummer, 10).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
                    End If

                    If Motor(Motornummer, 11).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke11.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke11.Text = "R"
                    ElseIf Motor(Motornummer, 11).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke11.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke11.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke11.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke11.Text = Schritte_in_mm(Motor(Motornummer, 11).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
                    End If

                    If Motor(Motornummer, 12).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke12.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke12.Text = "R"
                    ElseIf Motor(Motornummer, 12).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke12.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke12.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke12.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke12.Text = Schritte_in_mm(Motor(Motornummer, 12).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
                    End If

                    If Motor(Motornummer, 13).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke13.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke13.Text = "R"
                    ElseIf Motor(Motornummer, 13).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke13.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke13.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke13.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke13.Text = Schritte_in_mm(Motor(Motornummer, 13).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
                    End If

                    If Motor(Motornummer, 14).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke14.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke14.Text = "R"
                    ElseIf Motor(Motornummer, 14).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke14.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke14.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke14.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke14.Text = Schritte_in_mm(Motor(Motornummer, 14).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
                    End If

                    ' Row 15 reads only its own flags and count. Rows 1 to 14 have already been
                    ' written by this point.
                    If Motor(Motornummer, 15).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke15.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke15.Text = "R"
                    ElseIf Motor(Motornummer, 15).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke15.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke15.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke15.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke15.Text = Schritte_in_mm(Motor(Motornummer, 15).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
                    End If

                    ' Row 16 closes the mm block and the Select. Whether one of the three cases
                    ' ran or none did, control goes on to the position block.
                    If Motor(Motornummer, 16).ReferenzfahrtExt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke16.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke16.Text = "R"
                    ElseIf Motor(Motornummer, 16).ReferenzfahrtInt Then
                        frmHauptmenue.DefInstance.lblEinheitStrecke16.Visible = False
                        frmHauptmenue.DefInstance.txtStrecke16.Text = "I"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStrecke16.Visible = True
                        frmHauptmenue.DefInstance.txtStrecke16.Text = Schritte_in_mm(Motor(Motornummer, 16).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
                    End If
            End Select
        End If
		
		'Einheit der aktuellen Position aktualizieren
		Einheit = Motor(Motornummer, 0).EinheitPosition
		' The position unit comes from EinheitPosition, which is read independently of
		' EinheitSchritte. The position and the distances can therefore be shown in different
		' units. A value other than the three cases below matches nothing, so lblEinheitPosition
		' and txtPosition keep their previous text.
		Select Case Einheit
			
			' The match is on the exact stored string. A value with a trailing space, for example,
			' matches no case and leaves the position label and box as they were.
			Case "Schritte"
                ' Only "D" gives the German word; any other Language gives "Steps".
                If Language = "D" Then
                    frmHauptmenue.DefInstance.lblEinheitPosition.Text = "Schritte"
                Else
                    ' As with the distance labels, only the text changes here. This method never
                    ' sets Visible on lblEinheitPosition.
                    frmHauptmenue.DefInstance.lblEinheitPosition.Text = "Steps"
                End If

                ' IstPosition is shown unconverted, like the distances in steps. The label here is
                ' the full word "Schritte", while the distance labels use the short "Schr.".
                frmHauptmenue.DefInstance.txtPosition.Text = Motor(Motornummer, 0).IstPosition.ToString()
				
			' The German label text here is the same word as the distance label, "Grad". Only the
			' English side is abbreviated to "Deg.".
			Case "Grad"
                ' With EinheitPosition "Grad" and EinheitSchritte "mm", for example, the position
                ' label reads "Grad" or "Deg." while the sixteen distance labels read "mm".
                If Language = "D" Then
                    frmHauptmenue.DefInstance.lblEinheitPosition.Text = "Grad"
                Else
                    ' Any Language other than "D" shows "Deg." beside the position.
                    frmHauptmenue.DefInstance.lblEinheitPosition.Text = "Deg."
                End If

                ' The position in degrees is formatted with "N3", three decimals, while the
                ' distances in degrees above use "N2". The same step value can therefore show one
                ' more decimal here than in a distance box. For example, 90.4567 shows as "90.457"
                ' here and "90.46" there.
                frmHauptmenue.DefInstance.txtPosition.Text = Schritte_in_Grad(Motor(Motornummer, 0).IstPosition, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
				
			' With operating mode "D" or "T" and EinheitPosition "mm", this case is the only
			' display update the method makes. The distance boxes stay as they were while the
			' position is converted.
			Case "mm"
                ' The position label reads "mm" in both languages, the same as the distance labels
                ' in the mm case.
                frmHauptmenue.DefInstance.lblEinheitPosition.Text = "mm"
                ' This uses the same row 0 parameters and the same argument order as the distance
                ' conversion in the "mm" case, applied to IstPosition instead of a stored
                ' distance.
                frmHauptmenue.DefInstance.txtPosition.Text = Schritte_in_mm(Motor(Motornummer, 0).IstPosition, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
		End Select
		
		' The flag is restored only after both the distance block and the position block have
		' written their controls.
		NeuBerechnen = True
		
	End Sub
End Class
