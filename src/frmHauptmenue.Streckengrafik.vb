Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Public Class frmHauptmenue
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Fills the record area of the form for the motor at Motornummer. For records 1 to 16 it sets
    ''' the mode buttons, text colour, unit labels and distance text. The unit stored in column 0
    ''' decides whether stored step counts are shown raw, as degrees or as millimetres.
    ''' </summary>
    Private Sub StreckenAnzeigen()

        ' The flag is cleared before the first radio button or text box is touched, so anything
        ' that reads it while these controls change sees False for the whole fill.
        NeuBerechnen = False ' === DAMIT NICHT JEDES MAL PER SCHRITTWERT UMGERECHNET WERDEN MUSS !!!

        ' Only the exact string "A" selects absolute mode; any other value, including an empty
        ' string, checks the relative button. Records use columns 1 to 16 of the motor, and column
        ' 0 holds the motor settings read further down.
        If Motor(Motornummer, 1).Positionierart = "A" Then
            ' Record 1 drives optSatz1Abs and optSatz1Rel, and each later pair follows the same
            ' index, so record n sets optSatznAbs or optSatznRel for every n from 1 to 16.
            optSatz1Abs.Checked = True
        Else
            ' Only the button to be checked is assigned here; the code never sets the partner of
            ' the pair to False itself.
            optSatz1Rel.Checked = True
        End If
        ' Records 2 to 16 repeat the record 1 test with their own column index, so a change to the
        ' mode rule has to be made in all sixteen blocks.
        If Motor(Motornummer, 2).Positionierart = "A" Then
            optSatz2Abs.Checked = True
        Else
            optSatz2Rel.Checked = True
        End If
        If Motor(Motornummer, 3).Positionierart = "A" Then
            optSatz3Abs.Checked = True
        Else
            optSatz3Rel.Checked = True
        End If
        If Motor(Motornummer, 4).Positionierart = "A" Then
            optSatz4Abs.Checked = True
        Else
            optSatz4Rel.Checked = True
        End If
        If Motor(Motornummer, 5).Positionierart = "A" Then
            optSatz5Abs.Checked = True
        Else
            optSatz5Rel.Checked = True
        End If
        If Motor(Motornummer, 6).Positionierart = "A" Then
            optSatz6Abs.Checked = True
        Else
            optSatz6Rel.Checked = True
        End If
        If Motor(Motornummer, 7).Positionierart = "A" Then
            optSatz7Abs.Checked = True
        Else
            optSatz7Rel.Checked = True
        End If
        If Motor(Motornummer, 8).Positionierart = "A" Then
            optSatz8Abs.Checked = True
        Else
            optSatz8Rel.Checked = True
        End If
        If Motor(Motornummer, 9).Positionierart = "A" Then
            optSatz9Abs.Checked = True
        Else
            optSatz9Rel.Checked = True
        End If
        If Motor(Motornummer, 10).Positionierart = "A" Then
            optSatz10Abs.Checked = True
        Else
            optSatz10Rel.Checked = True
        End If
        If Motor(Motornummer, 11).Positionierart = "A" Then
            optSatz11Abs.Checked = True
        Else
            optSatz11Rel.Checked = True
        End If
        If Motor(Motornummer, 12).Positionierart = "A" Then
            optSatz12Abs.Checked = True
        Else
            optSatz12Rel.Checked = True
        End If
        If Motor(Motornummer, 13).Positionierart = "A" Then
            optSatz13Abs.Checked = True
        Else
            optSatz13Rel.Checked = True
        End If
        If Motor(Motornummer, 14).Positionierart = "A" Then
            optSatz14Abs.Checked = True
        Else
            optSatz14Rel.Checked = True
        End If
        If Motor(Motornummer, 15).Positionierart = "A" Then
            optSatz15Abs.Checked = True
        Else
            optSatz15Rel.Checked = True
        End If
        If Motor(Motornummer, 16).Positionierart = "A" Then
            optSatz16Abs.Checked = True
        Else
            ' Column 16 is the highest record index read here, so the sixteen button pairs cover
            ' columns 1 to 16 and nothing beyond.
            optSatz16Rel.Checked = True
        End If

        ' The distance texts are reset to black for every record before the values are written, so
        ' a colour left over from an earlier display does not carry over to the motor now shown.
        txtStrecke1.ForeColor = System.Drawing.Color.Black
        ' Only ForeColor is reset; the text contents stay as they are until the unit branch below
        ' writes them.
        txtStrecke2.ForeColor = System.Drawing.Color.Black
        txtStrecke3.ForeColor = System.Drawing.Color.Black
        txtStrecke4.ForeColor = System.Drawing.Color.Black
        txtStrecke5.ForeColor = System.Drawing.Color.Black
        txtStrecke6.ForeColor = System.Drawing.Color.Black
        txtStrecke7.ForeColor = System.Drawing.Color.Black
        txtStrecke8.ForeColor = System.Drawing.Color.Black
        txtStrecke9.ForeColor = System.Drawing.Color.Black
        txtStrecke10.ForeColor = System.Drawing.Color.Black
        txtStrecke11.ForeColor = System.Drawing.Color.Black
        txtStrecke12.ForeColor = System.Drawing.Color.Black
        txtStrecke13.ForeColor = System.Drawing.Color.Black
        txtStrecke14.ForeColor = System.Drawing.Color.Black
        txtStrecke15.ForeColor = System.Drawing.Color.Black
        ' Black is assigned to every box whatever the unit or reference flag, so a record later
        ' marked "R" or "I" is also shown in black.
        txtStrecke16.ForeColor = System.Drawing.Color.Black

        ' The unit is read from column 0 and applies to all sixteen records. A value that matches
        ' none of the three cases runs no branch. The unit labels, label visibility and distance
        ' texts then keep what the previous call wrote, while the mode buttons and text colour
        ' above are already updated for this motor.
        Select Case Motor(Motornummer, 0).EinheitSchritte
        ' In this case the stored step count is shown without any conversion. The Case labels are
        ' matched as whole strings, so a unit such as "Schritte " with a trailing space matches
        ' none of them.
        Case "Schritte"

            ' Any language code other than "D" gets the English labels.
            If Language = "D" Then
                ' The German abbreviation is written for all sixteen labels, including records
                ' that turn out to be reference runs, whose labels are hidden just afterwards.
                lblEinheitStrecke1.Text = "Schr."
                lblEinheitStrecke2.Text = "Schr."
                lblEinheitStrecke3.Text = "Schr."
                lblEinheitStrecke4.Text = "Schr."
                lblEinheitStrecke5.Text = "Schr."
                lblEinheitStrecke6.Text = "Schr."
                lblEinheitStrecke7.Text = "Schr."
                lblEinheitStrecke8.Text = "Schr."
                lblEinheitStrecke9.Text = "Schr."
                lblEinheitStrecke10.Text = "Schr."
                lblEinheitStrecke11.Text = "Schr."
                lblEinheitStrecke12.Text = "Schr."
                lblEinheitStrecke13.Text = "Schr."
                lblEinheitStrecke14.Text = "Schr."
                lblEinheitStrecke15.Text = "Schr."
                lblEinheitStrecke16.Text = "Schr."
            Else
                ' The English step label is likewise written for every record before the
                ' per-record reference checks decide whether the label stays visible.
                lblEinheitStrecke1.Text = "Steps"
                lblEinheitStrecke2.Text = "Steps"
                lblEinheitStrecke3.Text = "Steps."
                lblEinheitStrecke4.Text = "Steps."
                lblEinheitStrecke5.Text = "Steps."
                lblEinheitStrecke6.Text = "Steps."
                lblEinheitStrecke7.Text = "Steps."
                lblEinheitStrecke8.Text = "Steps."
                lblEinheitStrecke9.Text = "Steps."
                lblEinheitStrecke10.Text = "Steps."
                lblEinheitStrecke11.Text = "Steps."
                lblEinheitStrecke12.Text = "Steps."
                lblEinheitStrecke13.Text = "Steps."
                lblEinheitStrecke14.Text = "Steps."
                lblEinheitStrecke15.Text = "Steps."
                lblEinheitStrecke16.Text = "Steps."
            End If
            'NEU
            If Motor(Motornummer, 1).ReferenzfahrtExt = True Then
                ' The external reference flag is tested before the internal one, so a record with
                ' both flags set shows "R". A reference run has no distance, so the unit label is
                ' hidden and the stored step count is not displayed.
                lblEinheitStrecke1.Visible = False
                txtStrecke1.Text = "R"
            ElseIf Motor(Motornummer, 1).ReferenzfahrtInt = True Then
                ' Reached only when the external flag is False, so "I" appears only for records
                ' with just the internal reference flag set; the unit label is hidden as for "R".
                lblEinheitStrecke1.Visible = False
                txtStrecke1.Text = "I"
            Else
                ' Visibility is set back explicitly because a record shown earlier as a reference
                ' run may have left this label hidden.
                lblEinheitStrecke1.Visible = True
                ' Steps are shown with plain ToString, with no rounding and no group separators,
                ' unlike the degree and mm branches.
                txtStrecke1.Text = Motor(Motornummer, 1).Schritte.ToString()
            End If
            ' Record 2 repeats the record 1 logic with its own index, and records 3 to 16 follow
            ' the same way, so a change to the display rule needs all sixteen blocks in each of
            ' the three unit branches.
            If Motor(Motornummer, 2).ReferenzfahrtExt = True Then
                lblEinheitStrecke2.Visible = False
                txtStrecke2.Text = "R"
            ElseIf Motor(Motornummer, 2).ReferenzfahrtInt = True Then
                lblEinheitStrecke2.Visible = False
                txtStrecke2.Text = "I"
            Else
                lblEinheitStrecke2.Visible = True
                txtStrecke2.Text = Motor(Motornummer, 2).Schritte.ToString()
            End If
            If Motor(Motornummer, 3).ReferenzfahrtExt = True Then
                lblEinheitStrecke3.Visible = False
                txtStrecke3.Text = "R"
            ElseIf Motor(Motornummer, 3).ReferenzfahrtInt = True Then
                lblEinheitStrecke3.Visible = False
                txtStrecke3.Text = "I"
            Else
                lblEinheitStrecke3.Visible = True
                txtStrecke3.Text = Motor(Motornummer, 3).Schritte.ToString()
            End If
            If Motor(Motornummer, 4).ReferenzfahrtExt = True Then
                lblEinheitStrecke4.Visible = False
                txtStrecke4.Text = "R"
            ElseIf Motor(Motornummer, 4).ReferenzfahrtInt = True Then
                lblEinheitStrecke4.Visible = False
                txtStrecke4.Text = "I"
            Else
                lblEinheitStrecke4.Visible = True
                txtStrecke4.Text = Motor(Motornummer, 4).Schritte.ToString()
            End If
            If Motor(Motornummer, 5).ReferenzfahrtExt = True Then
                lblEinheitStrecke5.Visible = False
                txtStrecke5.Text = "R"
            ElseIf Motor(Motornummer, 5).ReferenzfahrtInt = True Then
                lblEinheitStrecke5.Visible = False
                txtStrecke5.Text = "I"
            Else
                lblEinheitStrecke5.Visible = True
                txtStrecke5.Text = Motor(Motornummer, 5).Schritte.ToString()
            End If
            If Motor(Motornummer, 6).ReferenzfahrtExt = True Then
                lblEinheitStrecke6.Visible = False
                txtStrecke6.Text = "R"
            ElseIf Motor(Motornummer, 6).ReferenzfahrtInt = True Then
                lblEinheitStrecke6.Visible = False
                txtStrecke6.Text = "I"
            Else
                lblEinheitStrecke6.Visible = True
                txtStrecke6.Text = Motor(Motornummer, 6).Schritte.ToString()
            End If
            If Motor(Motornummer, 7).ReferenzfahrtExt = True Then
                lblEinheitStrecke7.Visible = False
                txtStrecke7.Text = "R"
            ElseIf Motor(Motornummer, 7).ReferenzfahrtInt = True Then
                lblEinheitStrecke7.Visible = False
                txtStrecke7.Text = "I"
            Else
                lblEinheitStrecke7.Visible = True
                txtStrecke7.Text = Motor(Motornummer, 7).Schritte.ToString()
            End If
            If Motor(Motornummer, 8).ReferenzfahrtExt = True Then
                lblEinheitStrecke8.Visible = False
                txtStrecke8.Text = "R"
            ElseIf Motor(Motornummer, 8).ReferenzfahrtInt = True Then
                lblEinheitStrecke8.Visible = False
                txtStrecke8.Text = "I"
            Else
                lblEinheitStrecke8.Visible = True
                txtStrecke8.Text = Motor(Motornummer, 8).Schritte.ToString()
            End If
            If Motor(Motornummer, 9).ReferenzfahrtExt = True Then
                lblEinheitStrecke9.Visible = False
                txtStrecke9.Text = "R"
            ElseIf Motor(Motornummer, 9).ReferenzfahrtInt = True Then
                lblEinheitStrecke9.Visible = False
                txtStrecke9.Text = "I"
            Else
                lblEinheitStrecke9.Visible = True
                txtStrecke9.Text = Motor(Motornummer, 9).Schritte.ToString()
            End If
            If Motor(Motornummer, 10).ReferenzfahrtExt = True Then
                lblEinheitStrecke10.Visible = False
                txtStrecke10.Text = "R"
            ElseIf Motor(Motornummer, 10).ReferenzfahrtInt = True Then
                lblEinheitStrecke10.Visible = False
                txtStrecke10.Text = "I"
            Else
                lblEinheitStrecke10.Visible = True
                txtStrecke10.Text = Motor(Motornummer, 10).Schritte.ToString()
            End If
            If Motor(Motornummer, 11).ReferenzfahrtExt = True Then
                lblEinheitStrecke11.Visible = False
                txtStrecke11.Text = "R"
            ElseIf Motor(Motornummer, 11).ReferenzfahrtInt = True Then
                lblEinheitStrecke11.Visible = False
                txtStrecke11.Text = "I"
            Else
                lblEinheitStrecke11.Visible = True
                txtStrecke11.Text = Motor(Motornummer, 11).Schritte.ToString()
            End If
            If Motor(Motornummer, 12).ReferenzfahrtExt = True Then
                lblEinheitStrecke12.Visible = False
                txtStrecke12.Text = "R"
            ElseIf Motor(Motornummer, 12).ReferenzfahrtInt = True Then
                lblEinheitStrecke12.Visible = False
                txtStrecke12.Text = "I"
            Else
                lblEinheitStrecke12.Visible = True
                txtStrecke12.Text = Motor(Motornummer, 12).Schritte.ToString()
            End If
            If Motor(Motornummer, 13).ReferenzfahrtExt = True Then
                lblEinheitStrecke13.Visible = False
                txtStrecke13.Text = "R"
            ElseIf Motor(Motornummer, 13).ReferenzfahrtInt = True Then
                lblEinheitStrecke13.Visible = False
                txtStrecke13.Text = "I"
            Else
                lblEinheitStrecke13.Visible = True
                txtStrecke13.Text = Motor(Motornummer, 13).Schritte.ToString()
            End If
            If Motor(Motornummer, 14).ReferenzfahrtExt = True Then
                lblEinheitStrecke14.Visible = False
                txtStrecke14.Text = "R"
            ElseIf Motor(Motornummer, 14).ReferenzfahrtInt = True Then
                lblEinheitStrecke14.Visible = False
                txtStrecke14.Text = "I"
            Else
                lblEinheitStrecke14.Visible = True
                txtStrecke14.Text = Motor(Motornummer, 14).Schritte.ToString()
            End If
            If Motor(Motornummer, 15).ReferenzfahrtExt = True Then
                lblEinheitStrecke15.Visible = False
                txtStrecke15.Text = "R"
            ElseIf Motor(Motornummer, 15).ReferenzfahrtInt = True Then
                lblEinheitStrecke15.Visible = False
                txtStrecke15.Text = "I"
            Else
                lblEinheitStrecke15.Visible = True
                txtStrecke15.Text = Motor(Motornummer, 15).Schritte.ToString()
            End If
            If Motor(Motornummer, 16).ReferenzfahrtExt = True Then
                lblEinheitStrecke16.Visible = False
                txtStrecke16.Text = "R"
            ElseIf Motor(Motornummer, 16).ReferenzfahrtInt = True Then
                lblEinheitStrecke16.Visible = False
                txtStrecke16.Text = "I"
            Else
                lblEinheitStrecke16.Visible = True
                txtStrecke16.Text = Motor(Motornummer, 16).Schritte.ToString()
            End If

        ' In this case every non-reference record shows a value derived through Schritte_in_Grad
        ' rather than the stored step count itself.
        Case "Grad"

            ' The degree label follows the same language rule: "D" gives German and anything else
            ' gives English.
            If Language = "D" Then
                ' Only the language code "D" gives the German degree label; it is written for
                ' every record before the reference checks.
                lblEinheitStrecke1.Text = "Grad"
                lblEinheitStrecke2.Text = "Grad"
                lblEinheitStrecke3.Text = "Grad"
                lblEinheitStrecke4.Text = "Grad"
                lblEinheitStrecke5.Text = "Grad"
                lblEinheitStrecke6.Text = "Grad"
                lblEinheitStrecke7.Text = "Grad"
                lblEinheitStrecke8.Text = "Grad"
                lblEinheitStrecke9.Text = "Grad"
                lblEinheitStrecke10.Text = "Grad"
                lblEinheitStrecke11.Text = "Grad"
                lblEinheitStrecke12.Text = "Grad"
                lblEinheitStrecke13.Text = "Grad"
                lblEinheitStrecke14.Text = "Grad"
                lblEinheitStrecke15.Text = "Grad"
                lblEinheitStrecke16.Text = "Grad"
            Else
                ' The English degree label is set for all sixteen records, including those later
                ' hidden as reference runs.
                lblEinheitStrecke1.Text = "Deg."
                lblEinheitStrecke2.Text = "Deg."
                lblEinheitStrecke3.Text = "Deg."
                lblEinheitStrecke4.Text = "Deg."
                lblEinheitStrecke5.Text = "Deg."
                lblEinheitStrecke6.Text = "Deg."
                lblEinheitStrecke7.Text = "Deg."
                lblEinheitStrecke8.Text = "Deg."
                lblEinheitStrecke9.Text = "Deg."
                lblEinheitStrecke10.Text = "Deg."
                lblEinheitStrecke11.Text = "Deg."
                lblEinheitStrecke12.Text = "Deg."
                lblEinheitStrecke13.Text = "Deg."
                lblEinheitStrecke14.Text = "Deg."
                lblEinheitStrecke15.Text = "Deg."
                lblEinheitStrecke16.Text = "Deg."
            End If
            'NEU
            If Motor(Motornummer, 1).ReferenzfahrtExt = True Then
                ' Reference records are handled as in the step branch: "R" wins over "I", the
                ' label is hidden and no conversion is called.
                lblEinheitStrecke1.Visible = False
                txtStrecke1.Text = "R"
            ElseIf Motor(Motornummer, 1).ReferenzfahrtInt = True Then
                lblEinheitStrecke1.Visible = False
                txtStrecke1.Text = "I"
            Else
                lblEinheitStrecke1.Visible = True
                ' Column 0 of the motor supplies every conversion parameter, and only the step
                ' count comes from the record. The encoder line count is multiplied by four before
                ' the call, so 500 lines arrive as 2000. "N2" rounds to two decimals and adds the
                ' group separator of the current culture. For example, 1234.567 degrees shows as
                ' 1,234.57 under an English culture and as 1.234,57 under a German one, so code
                ' that reads this box back has to accept that form.
                txtStrecke1.Text = Schritte_in_Grad(Motor(Motornummer, 1).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
            End If
            ' Records 2 to 16 repeat the degree conversion, each passing its own Schritte with the
            ' same column 0 settings, so all records of one motor share one conversion setup and
            ' one rounding to two decimals.
            If Motor(Motornummer, 2).ReferenzfahrtExt = True Then
                lblEinheitStrecke2.Visible = False
                txtStrecke2.Text = "R"
            ElseIf Motor(Motornummer, 2).ReferenzfahrtInt = True Then
                lblEinheitStrecke2.Visible = False
                txtStrecke2.Text = "I"
            Else
                lblEinheitStrecke2.Visible = True
                txtStrecke2.Text = Schritte_in_Grad(Motor(Motornummer, 2).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
            End If
            If Motor(Motornummer, 3).ReferenzfahrtExt = True Then
                lblEinheitStrecke3.Visible = False
                txtStrecke3.Text = "R"
            ElseIf Motor(Motornummer, 3).ReferenzfahrtInt = True Then
                lblEinheitStrecke3.Visible = False
                txtStrecke3.Text = "I"
            Else
                lblEinheitStrecke3.Visible = True
                txtStrecke3.Text = Schritte_in_Grad(Motor(Motornummer, 3).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
            End If
            If Motor(Motornummer, 4).ReferenzfahrtExt = True Then
                lblEinheitStrecke4.Visible = False
                txtStrecke4.Text = "R"
            ElseIf Motor(Motornummer, 4).ReferenzfahrtInt = True Then
                lblEinheitStrecke4.Visible = False
                txtStrecke4.Text = "I"
            Else
                lblEinheitStrecke4.Visible = True
                txtStrecke4.Text = Schritte_in_Grad(Motor(Motornummer, 4).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
            End If
            If Motor(Motornummer, 5).ReferenzfahrtExt = True Then
                lblEinheitStrecke5.Visible = False
                txtStrecke5.Text = "R"
            ElseIf Motor(Motornummer, 5).ReferenzfahrtInt = True Then
                lblEinheitStrecke5.Visible = False
                txtStrecke5.Text = "I"
            Else
                lblEinheitStrecke5.Visible = True
                txtStrecke5.Text = Schritte_in_Grad(Motor(Motornummer, 5).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
            End If
            If Motor(Motornummer, 6).ReferenzfahrtExt = True Then
                lblEinheitStrecke6.Visible = False
                txtStrecke6.Text = "R"
            ElseIf Motor(Motornummer, 6).ReferenzfahrtInt = True Then
                lblEinheitStrecke6.Visible = False
                txtStrecke6.Text = "I"
            Else
                lblEinheitStrecke6.Visible = True
                txtStrecke6.Text = Schritte_in_Grad(Motor(Motornummer, 6).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
            End If
            If Motor(Motornummer, 7).ReferenzfahrtExt = True Then
                lblEinheitStrecke7.Visible = False
                txtStrecke7.Text = "R"
            ElseIf Motor(Motornummer, 7).ReferenzfahrtInt = True Then
                lblEinheitStrecke7.Visible = False
                txtStrecke7.Text = "I"
            Else
                lblEinheitStrecke7.Visible = True
                txtStrecke7.Text = Schritte_in_Grad(Motor(Motornummer, 7).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
            End If
            If Motor(Motornummer, 8).ReferenzfahrtExt = True Then
                lblEinheitStrecke8.Visible = False
                txtStrecke8.Text = "R"
            ElseIf Motor(Motornummer, 8).ReferenzfahrtInt = True Then
                lblEinheitStrecke8.Visible = False
                txtStrecke8.Text = "I"
            Else
                lblEinheitStrecke8.Visible = True
                txtStrecke8.Text = Schritte_in_Grad(Motor(Motornummer, 8).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
            End If
            If Motor(Motornummer, 9).ReferenzfahrtExt = True Then
                lblEinheitStrecke9.Visible = False
                txtStrecke9.Text = "R"
            ElseIf Motor(Motornummer, 9).ReferenzfahrtInt = True Then
                lblEinheitStrecke9.Visible = False
                txtStrecke9.Text = "I"
            Else
                lblEinheitStrecke9.Visible = True
                txtStrecke9.Text = Schritte_in_Grad(Motor(Motornummer, 9).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
            End If
            If Motor(Motornummer, 10).ReferenzfahrtExt = True Then
                lblEinheitStrecke10.Visible = False
                txtStrecke10.Text = "R"
            ElseIf Motor(Motornummer, 10).ReferenzfahrtInt = True Then
                lblEinheitStrecke10.Visible = False
                txtStrecke10.Text = "I"
            Else
                lblEinheitStrecke10.Visible = True
                txtStrecke10.Text = Schritte_in_Grad(Motor(Motornummer, 10).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
            End If
            If Motor(Motornummer, 11).ReferenzfahrtExt = True Then
                lblEinheitStrecke11.Visible = False
                txtStrecke11.Text = "R"
            ElseIf Motor(Motornummer, 11).ReferenzfahrtInt = True Then
                lblEinheitStrecke11.Visible = False
                txtStrecke11.Text = "I"
            Else
                lblEinheitStrecke11.Visible = True
                txtStrecke11.Text = Schritte_in_Grad(Motor(Motornummer, 11).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
            End If
            If Motor(Motornummer, 12).ReferenzfahrtExt = True Then
                lblEinheitStrecke12.Visible = False
                txtStrecke12.Text = "R"
            ElseIf Motor(Motornummer, 12).ReferenzfahrtInt = True Then
                lblEinheitStrecke12.Visible = False
                txtStrecke12.Text = "I"
            Else
                lblEinheitStrecke12.Visible = True
                txtStrecke12.Text = Schritte_in_Grad(Motor(Motornummer, 12).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
            End If
            If Motor(Motornummer, 13).ReferenzfahrtExt = True Then
                lblEinheitStrecke13.Visible = False
                txtStrecke13.Text = "R"
            ElseIf Motor(Motornummer, 13).ReferenzfahrtInt = True Then
                lblEinheitStrecke13.Visible = False
                txtStrecke13.Text = "I"
            Else
                lblEinheitStrecke13.Visible = True
                txtStrecke13.Text = Schritte_in_Grad(Motor(Motornummer, 13).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
            End If
            If Motor(Motornummer, 14).ReferenzfahrtExt = True Then
                lblEinheitStrecke14.Visible = False
                txtStrecke14.Text = "R"
            ElseIf Motor(Motornummer, 14).ReferenzfahrtInt = True Then
                lblEinheitStrecke14.Visible = False
                txtStrecke14.Text = "I"
            Else
                lblEinheitStrecke14.Visible = True
                txtStrecke14.Text = Schritte_in_Grad(Motor(Motornummer, 14).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
            End If
            If Motor(Motornummer, 15).ReferenzfahrtExt = True Then
                lblEinheitStrecke15.Visible = False
                txtStrecke15.Text = "R"
            ElseIf Motor(Motornummer, 15).ReferenzfahrtInt = True Then
                lblEinheitStrecke15.Visible = False
                txtStrecke15.Text = "I"
            Else
                lblEinheitStrecke15.Visible = True
                txtStrecke15.Text = Schritte_in_Grad(Motor(Motornummer, 15).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
            End If
            If Motor(Motornummer, 16).ReferenzfahrtExt = True Then
                lblEinheitStrecke16.Visible = False
                txtStrecke16.Text = "R"
            ElseIf Motor(Motornummer, 16).ReferenzfahrtInt = True Then
                lblEinheitStrecke16.Visible = False
                txtStrecke16.Text = "I"
            Else
                lblEinheitStrecke16.Visible = True
                txtStrecke16.Text = Schritte_in_Grad(Motor(Motornummer, 16).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
            End If

        ' In this case the non-reference records are converted through Schritte_in_mm, which
        ' additionally needs the feed constant from column 0.
        Case "mm"

            ' Millimetres use the same label in both languages, so this branch has no language
            ' check.
            lblEinheitStrecke1.Text = "mm"
            lblEinheitStrecke2.Text = "mm"
            lblEinheitStrecke3.Text = "mm"
            lblEinheitStrecke4.Text = "mm"
            lblEinheitStrecke5.Text = "mm"
            lblEinheitStrecke6.Text = "mm"
            lblEinheitStrecke7.Text = "mm"
            lblEinheitStrecke8.Text = "mm"
            lblEinheitStrecke9.Text = "mm"
            lblEinheitStrecke10.Text = "mm"
            lblEinheitStrecke11.Text = "mm"
            lblEinheitStrecke12.Text = "mm"
            lblEinheitStrecke13.Text = "mm"
            lblEinheitStrecke14.Text = "mm"
            lblEinheitStrecke15.Text = "mm"
            lblEinheitStrecke16.Text = "mm"
            'NEU
            If Motor(Motornummer, 1).ReferenzfahrtExt = True Then
                ' Reference records are handled as in the other branches, so the mm conversion
                ' runs only for records without a reference run.
                lblEinheitStrecke1.Visible = False
                txtStrecke1.Text = "R"
            ElseIf Motor(Motornummer, 1).ReferenzfahrtInt = True Then
                lblEinheitStrecke1.Visible = False
                txtStrecke1.Text = "I"
            Else
                lblEinheitStrecke1.Visible = True
                ' This call takes the same parameters as the degree conversion plus
                ' Vorschubkonstante, which only the mm conversion uses. "N3" keeps three decimals
                ' with culture group separators, so 12345.6789 mm shows as 12,345.679 under an
                ' English culture.
                txtStrecke1.Text = Schritte_in_mm(Motor(Motornummer, 1).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
            End If
            ' Records 2 to 16 repeat the millimetre conversion with their own step count and the
            ' shared column 0 settings, each rounded to three decimals.
            If Motor(Motornummer, 2).ReferenzfahrtExt = True Then
                lblEinheitStrecke2.Visible = False
                txtStrecke2.Text = "R"
            ElseIf Motor(Motornummer, 2).ReferenzfahrtInt = True Then
                lblEinheitStrecke2.Visible = False
                txtStrecke2.Text = "I"
            Else
                lblEinheitStrecke2.Visible = True
                txtStrecke2.Text = Schritte_in_mm(Motor(Motornummer, 2).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
            End If
            If Motor(Motornummer, 3).ReferenzfahrtExt = True Then
                lblEinheitStrecke3.Visible = False
                txtStrecke3.Text = "R"
            ElseIf Motor(Motornummer, 3).ReferenzfahrtInt = True Then
                lblEinheitStrecke3.Visible = False
                txtStrecke3.Text = "I"
            Else
                lblEinheitStrecke3.Visible = True
                txtStrecke3.Text = Schritte_in_mm(Motor(Motornummer, 3).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
            End If
            If Motor(Motornummer, 4).ReferenzfahrtExt = True Then
                lblEinheitStrecke4.Visible = False
                txtStrecke4.Text = "R"
            ElseIf Motor(Motornummer, 4).ReferenzfahrtInt = True Then
                lblEinheitStrecke4.Visible = False
                txtStrecke4.Text = "I"
            Else
                lblEinheitStrecke4.Visible = True
                txtStrecke4.Text = Schritte_in_mm(Motor(Motornummer, 4).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
            End If
            If Motor(Motornummer, 5).ReferenzfahrtExt = True Then
                lblEinheitStrecke5.Visible = False
                txtStrecke5.Text = "R"
            ElseIf Motor(Motornummer, 5).ReferenzfahrtInt = True Then
                lblEinheitStrecke5.Visible = False
                txtStrecke5.Text = "I"
            Else
                lblEinheitStrecke5.Visible = True
                txtStrecke5.Text = Schritte_in_mm(Motor(Motornummer, 5).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
            End If
            If Motor(Motornummer, 6).ReferenzfahrtExt = True Then
                lblEinheitStrecke6.Visible = False
                txtStrecke6.Text = "R"
            ElseIf Motor(Motornummer, 6).ReferenzfahrtInt = True Then
                lblEinheitStrecke6.Visible = False
                txtStrecke6.Text = "I"
            Else
                lblEinheitStrecke6.Visible = True
                txtStrecke6.Text = Schritte_in_mm(Motor(Motornummer, 6).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
            End If
            If Motor(Motornummer, 7).ReferenzfahrtExt = True Then
                lblEinheitStrecke7.Visible = False
                txtStrecke7.Text = "R"
            ElseIf Motor(Motornummer, 7).ReferenzfahrtInt = True Then
                lblEinheitStrecke7.Visible = False
                txtStrecke7.Text = "I"
            Else
                lblEinheitStrecke7.Visible = True
                txtStrecke7.Text = Schritte_in_mm(Motor(Motornummer, 7).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
            End If
            If Motor(Motornummer, 8).ReferenzfahrtExt = True Then
                lblEinheitStrecke8.Visible = False
                txtStrecke8.Text = "R"
            ElseIf Motor(Motornummer, 8).ReferenzfahrtInt = True Then
                lblEinheitStrecke8.Visible = False
                txtStrecke8.Text = "I"
            Else
                lblEinheitStrecke8.Visible = True
                txtStrecke8.Text = Schritte_in_mm(Motor(Motornummer, 8).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
            End If
            If Motor(Motornummer, 9).ReferenzfahrtExt = True Then
                lblEinheitStrecke9.Visible = False
                txtStrecke9.Text = "R"
            ElseIf Motor(Motornummer, 9).ReferenzfahrtInt = True Then
                lblEinheitStrecke9.Visible = False
                txtStrecke9.Text = "I"
            Else
                lblEinheitStrecke9.Visible = True
                txtStrecke9.Text = Schritte_in_mm(Motor(Motornummer, 9).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
            End If
            If Motor(Motornummer, 10).ReferenzfahrtExt = True Then
                lblEinheitStrecke10.Visible = False
                txtStrecke10.Text = "R"
            ElseIf Motor(Motornummer, 10).ReferenzfahrtInt = True Then
                lblEinheitStrecke10.Visible = False
                txtStrecke10.Text = "I"
            Else
                lblEinheitStrecke10.Visible = True
                txtStrecke10.Text = Schritte_in_mm(Motor(Motornummer, 10).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
            End If
            If Motor(Motornummer, 11).ReferenzfahrtExt = True Then
                lblEinheitStrecke11.Visible = False
                txtStrecke11.Text = "R"
            ElseIf Motor(Motornummer, 11).ReferenzfahrtInt = True Then
                lblEinheitStrecke11.Visible = False
                txtStrecke11.Text = "I"
            Else
                lblEinheitStrecke11.Visible = True
                txtStrecke11.Text = Schritte_in_mm(Motor(Motornummer, 11).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
            End If
            If Motor(Motornummer, 12).ReferenzfahrtExt = True Then
                lblEinheitStrecke12.Visible = False
                txtStrecke12.Text = "R"
            ElseIf Motor(Motornummer, 12).ReferenzfahrtInt = True Then
                lblEinheitStrecke12.Visible = False
                txtStrecke12.Text = "I"
            Else
                lblEinheitStrecke12.Visible = True
                txtStrecke12.Text = Schritte_in_mm(Motor(Motornummer, 12).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
            End If
            If Motor(Motornummer, 13).ReferenzfahrtExt = True Then
                lblEinheitStrecke13.Visible = False
                txtStrecke13.Text = "R"
            ElseIf Motor(Motornummer, 13).ReferenzfahrtInt = True Then
                lblEinheitStrecke13.Visible = False
                txtStrecke13.Text = "I"
            Else
                lblEinheitStrecke13.Visible = True
                txtStrecke13.Text = Schritte_in_mm(Motor(Motornummer, 13).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
            End If
            If Motor(Motornummer, 14).ReferenzfahrtExt = True Then
                lblEinheitStrecke14.Visible = False
                txtStrecke14.Text = "R"
            ElseIf Motor(Motornummer, 14).ReferenzfahrtInt = True Then
                lblEinheitStrecke14.Visible = False
                txtStrecke14.Text = "I"
            Else
                lblEinheitStrecke14.Visible = True
                txtStrecke14.Text = Schritte_in_mm(Motor(Motornummer, 14).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
            End If
            If Motor(Motornummer, 15).ReferenzfahrtExt = True Then
                lblEinheitStrecke15.Visible = False
                txtStrecke15.Text = "R"
            ElseIf Motor(Motornummer, 15).ReferenzfahrtInt = True Then
                lblEinheitStrecke15.Visible = False
                txtStrecke15.Text = "I"
            Else
                lblEinheitStrecke15.Visible = True
                txtStrecke15.Text = Schritte_in_mm(Motor(Motornummer, 15).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
            End If
            If Motor(Motornummer, 16).ReferenzfahrtExt = True Then
                lblEinheitStrecke16.Visible = False
                txtStrecke16.Text = "R"
            ElseIf Motor(Motornummer, 16).ReferenzfahrtInt = True Then
                lblEinheitStrecke16.Visible = False
                txtStrecke16.Text = "I"
            Else
                lblEinheitStrecke16.Visible = True
                txtStrecke16.Text = Schritte_in_mm(Motor(Motornummer, 16).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
            End If
        End Select
        ' Set back to True once the distances of every unit are written, so later edits are
        ' recalculated again.
        NeuBerechnen = True

    End Sub

    ''' <summary>
    ''' Zeichnet das Geschwindigkeitsprofil des aktuellen Satzes schematisch in das untere Feld
    ''' (zwischen Label65, Label64, Label67 und Label63) und beschriftet es. Die Beschriftungen stehen
    ''' an festen Stellen, die Strecken werden darunter gesetzt, nicht maßstäblich.
    ''' </summary>
    Private Sub Streckengrafik_zeichnen()
        ' One Pen variable is reused for up to three strokes: a thin black baseline, the blue
        ' profile and, in mode "F", a red dashed trigger mark; each pen is disposed before the
        ' next one is assigned to it.
        Dim Stift As Pen
        ' The record being drawn, taken from column Satznummer of the current motor, while the
        ' motor settings such as mode and units come from column 0.
        Dim Satz As clsMotor
        ' Peak frequency actually reached in the modes other than "F"; it starts at
        ' Maximalfrequenz1 and may be lowered in steps of 100 when the distance is too short.
        Dim Spitze As Integer
        ' Schritte holds the absolute distance, Rampenschritte and Rampenzeit the steps and
        ' seconds of one ramp, and Restschritte the steps left at constant speed after the ramps.
        Dim Schritte, Rampenschritte, Rampenzeit, Restschritte As Double
        ' x coordinate where the rising ramp ends; its value decides whether the profile is drawn
        ' as a trapezoid or as a triangle.
        Dim xOben As Integer
        Dim Modus As String
        ' True for runs without a planned end point; such runs get no braking ramp and no total
        ' distance or total time.
        Dim Offen As Boolean

        ' GrafikNeu gates the drawing: both normal exits reset it to False, so the profile is
        ' drawn once per request and later calls do nothing until other code sets the flag again.
        If GrafikNeu = False Then Exit Sub
        Satz = Motor(Motornummer, Satznummer)
        ' A missing record ends the call before GrafikNeu is cleared, so the flag stays True and
        ' the next call tries again; nothing on the form is changed in that case.
        If Satz Is Nothing Then Exit Sub

        ' Frequenz in der Geschwindigkeitseinheit des Motors, wie in Streckendaten_anzeigen
        Dim FrequenzText = Function(Hz As Double) As String
                               With Motor(Motornummer, 0)
                                   Select Case .EinheitGeschwindigkeit
                                       Case "U/min"
                                           ' IIf evaluates both suffixes and returns Object, which
                                           ' Option Strict Off lets the concatenation accept; only
                                           ' the language code "D" gives the German suffix.
                                           Return Hz_in_Umin(Hz, .Schrittmodus, .Schrittwinkel, .Getriebe, .Untersetzung).ToString("N1") & IIf(Language = "D", " U/min", " rpm")
                                       Case "mm/s"
                                           ' The mm/s conversion additionally takes
                                           ' Vorschubkonstante, matching the extra parameter of
                                           ' the distance conversion to millimetres.
                                           Return Hz_in_mms(Hz, .Schrittmodus, .Schrittwinkel, .Vorschubkonstante, .Getriebe, .Untersetzung).ToString("N3") & " mm/s"
                                   End Select
                               End With
                               ' Reached only when neither Case returned; Hz.ToString uses the
                               ' current culture and no fixed number of decimals, unlike the two
                               ' converted forms.
                               Return Hz.ToString & " Hz"
                           End Function
        ' The leading space lets the text be appended directly to a number, giving for example
        ' "800 steps".
        Dim SchritteText As String = IIf(Language = "D", " Schr.", " steps")

        ' The heading is set before any mode check, so the record number in the title is updated
        ' even in mode "T", where no curve is drawn.
        If Language = "D" Then
            lblStreckengrafik.Text = "Streckengrafik Satz " & Satznummer
            lblBeschreibungStreckengrafik.Text = "Modus Takt-Richtung"
        Else
            lblStreckengrafik.Text = "Route Graph Record " & Satznummer
            lblBeschreibungStreckengrafik.Text = "Step-Direction Mode"
        End If
        ' Sichtbarkeit einmal setzen: jede Änderung zeichnet das Formular neu (OnPaint)
        Modus = Motor(Motornummer, 0).Betriebsmodus
        ' Comparisons bind tighter than And and Or, so this reads as (Modus = "D") Or ((Modus =
        ' "P") And (either reference flag)). Example: mode "P" with ReferenzfahrtInt True gives
        ' Offen True, while mode "P" with both flags False gives False.
        Offen = Modus = "D" Or (Modus = "P" And (Satz.ReferenzfahrtExt Or Satz.ReferenzfahrtInt))
        ' In mode "T" only the description is visible, and every frequency, ramp and total label
        ' below is hidden.
        lblBeschreibungStreckengrafik.Visible = (Modus = "T")
        lblFrequenz1.Visible = (Modus <> "T")
        lblFrequenz3.Visible = (Modus <> "T")
        lblBeschleunigungsschritte1.Visible = (Modus <> "T")
        lblBeschleunigungszeitGrafik1.Visible = (Modus <> "T")
        ' The middle frequency and the two trigger labels belong to mode "F" only; in the other
        ' drawn modes the single speed level is labelled by lblFrequenz3.
        lblFrequenz2.Visible = (Modus = "F")
        lblTriggerText.Visible = (Modus = "F")
        lblTrigger.Visible = (Modus = "F")
        ' The second ramp and the totals describe braking and the end of a run, so they are hidden
        ' for open runs as well as in mode "T".
        lblBeschleunigungsschritte2.Visible = (Modus <> "T" And Not Offen)
        lblBeschleunigungszeitGrafik2.Visible = (Modus <> "T" And Not Offen)
        lblGesamtstrecke.Visible = (Modus <> "T" And Not Offen)
        lblGesamtzeit.Visible = (Modus <> "T" And Not Offen)
        ' gStrecke is a field kept between calls; the previous Graphics object is disposed before
        ' a new one replaces it.
        If Not gStrecke Is Nothing Then gStrecke.Dispose()
        ' CreateGraphics paints straight onto the form surface, and the form does not redraw such
        ' output itself, so a later repaint of this area erases the profile until this method
        ' draws it again.
        gStrecke = Me.CreateGraphics()
        Using Hintergrund As New SolidBrush(Me.BackColor)
            ' The rectangle bounded by Label65's right edge, Label67's bottom, Label64's left edge
            ' and Label63's top is filled with the form colour, which wipes any earlier profile
            ' before the new one is drawn.
            gStrecke.FillRectangle(Hintergrund, Label65.Right, Label67.Bottom, Label64.Left - Label65.Right, Label63.Top - Label67.Bottom)
        End Using
        ' Mode "T" stops here once the heading, the label visibility and the cleared area are set,
        ' and it clears GrafikNeu just as the normal end does.
        If lblBeschreibungStreckengrafik.Visible Then
            GrafikNeu = False
            Exit Sub
        End If

        ' Die Strecken liegen unter den Beschriftungen (Lage nach der Skalierung des Formulars)
        Dim x0 As Integer = lblFrequenz1.Right + 4, yNull As Integer = lblBeschleunigungsschritte1.Top - 4
        ' Each speed level is drawn at the vertical centre of its label using integer division; a
        ' label at Top 100 with Height 21 gives y 110.
        Dim yF1 As Integer = lblFrequenz1.Top + lblFrequenz1.Height \ 2
        Dim yF2 As Integer = lblFrequenz2.Top + lblFrequenz2.Height \ 2
        Dim yF3 As Integer = lblFrequenz3.Top + lblFrequenz3.Height \ 2
        ' The first ramp ends at the right edge of the first ramp label and the second ramp starts
        ' at the left edge of the second one, so the flat part spans the gap between those labels.
        Dim xRampe1 As Integer = lblBeschleunigungsschritte1.Right, xRampe2 As Integer = lblBeschleunigungsschritte2.Left
        ' xEnde marks the end of the second ramp, and xRechts is the right limit, 4 pixels left of
        ' Label64, used by the baseline and by open runs.
        Dim xEnde As Integer = lblBeschleunigungsschritte2.Right, xRechts As Integer = Label64.Left - 4
        Stift = New Pen(Color.Black, 1)
        ' The thin black baseline runs across the full width from x0 to xRechts in every mode that
        ' reaches this point.
        gStrecke.DrawLine(Stift, x0, yNull, xRechts, yNull)
        Stift.Dispose()
        ' The profile is drawn with a blue 2-pixel pen, which stays in use until the trigger mark
        ' or the end of the method.
        Stift = New Pen(Color.Blue, 2)
        ' The start frequency label is filled in every drawn mode, because each profile begins at
        ' the start frequency.
        lblFrequenz1.Text = FrequenzText(Satz.Startfrequenz)
        ' The profile begins with a vertical jump from the baseline to the start frequency, so the
        ' run is shown starting at that speed rather than climbing from zero.
        gStrecke.DrawLine(Stift, x0, yNull, x0, yF1)
        ' The sign of the step count is dropped, so a run of -4000 steps is drawn and timed like a
        ' run of 4000.
        Schritte = System.Math.Abs(Satz.Schritte)

        ' Mode "T" has already returned, so Case Else covers every mode other than "F", including
        ' "D" and "P".
        Select Case Modus
            Case "F"
                ' Rampe auf V1, Triggerpunkt, Rampe auf V2, dann die Schritte ab dem Trigger
                lblFrequenz2.Text = FrequenzText(Satz.Maximalfrequenz1)
                lblFrequenz3.Text = FrequenzText(Satz.Maximalfrequenz2)
                ' The first ramp runs from the start frequency up to Maximalfrequenz1, and its
                ' steps and time fill the first pair of ramp labels.
                Rampenschritte = Beschleunigungs_Schritte(Satz.Startfrequenz, Satz.Maximalfrequenz1, Satz.Rampe)
                Rampenzeit = Beschleunigungs_Zeit(Satz.Startfrequenz, Satz.Maximalfrequenz1, Satz.Rampe)
                ' The step count is concatenated with default Double formatting, while the times
                ' beside it are fixed to two decimals.
                lblBeschleunigungsschritte1.Text = Rampenschritte & SchritteText
                ' The ramp time is treated as seconds and shown in milliseconds, so 0.0125 becomes
                ' "12.50 ms".
                lblBeschleunigungszeitGrafik1.Text = (Rampenzeit * 1000).ToString("N2") & " ms"
                ' Min and Max order the two frequencies, so the same ramp length results whether
                ' Maximalfrequenz2 is above or below Maximalfrequenz1; a change from 2000 to 1000
                ' Hz is costed like one from 1000 to 2000.
                Rampenschritte = Beschleunigungs_Schritte(System.Math.Min(Satz.Maximalfrequenz1, Satz.Maximalfrequenz2), System.Math.Max(Satz.Maximalfrequenz1, Satz.Maximalfrequenz2), Satz.Rampe)
                Rampenzeit = Beschleunigungs_Zeit(System.Math.Min(Satz.Maximalfrequenz1, Satz.Maximalfrequenz2), System.Math.Max(Satz.Maximalfrequenz1, Satz.Maximalfrequenz2), Satz.Rampe)
                ' Steps left after the second ramp, clamped at zero: 10000 steps with a 2000-step
                ' ramp leave 8000, while a ramp longer than the distance leaves 0 instead of a
                ' negative count.
                Restschritte = System.Math.Max(0, Schritte - Rampenschritte)
                lblBeschleunigungsschritte2.Text = Rampenschritte & SchritteText
                lblBeschleunigungszeitGrafik2.Text = (Rampenzeit * 1000).ToString("N2") & " ms"
                ' The total shows the record's step count, which in this mode is counted from the
                ' trigger onward.
                lblGesamtstrecke.Text = Schritte & SchritteText
                ' The total time covers only the part after the trigger: the second ramp plus the
                ' remaining steps at Maximalfrequenz2. With a 0.05 s ramp, 8000 remaining steps
                ' and 4000 Hz it is 0.05 + 2 = 2.05 s, shown as "2,050.00 ms" under an English
                ' culture.
                lblGesamtzeit.Text = ((Rampenzeit + Restschritte / Satz.Maximalfrequenz2) * 1000).ToString("N2") & " ms"
                ' The five strokes form the "F" profile: a ramp up to V1 ending at xRampe1, level
                ' V1 to xRampe2, a ramp to V2 ending at xEnde, level V2 to the right edge of the
                ' total label, and a vertical drop to the baseline.
                gStrecke.DrawLine(Stift, x0, yF1, xRampe1, yF2)
                gStrecke.DrawLine(Stift, xRampe1, yF2, xRampe2, yF2)
                gStrecke.DrawLine(Stift, xRampe2, yF2, xEnde, yF3)
                gStrecke.DrawLine(Stift, xEnde, yF3, lblGesamtstrecke.Right, yF3)
                gStrecke.DrawLine(Stift, lblGesamtstrecke.Right, yF3, lblGesamtstrecke.Right, yNull)
                Stift.Dispose()
                ' The blue pen is disposed and replaced by a thin red dashed pen, used only for
                ' the trigger marker.
                Stift = New Pen(Color.Red, 1)
                Stift.DashStyle = Drawing2D.DashStyle.Dash
                ' The marker runs vertically through the horizontal centre of lblTrigger, from the
                ' bottom of the trigger text down to the baseline.
                gStrecke.DrawLine(Stift, lblTrigger.Left + lblTrigger.Width \ 2, lblTriggerText.Bottom, lblTrigger.Left + lblTrigger.Width \ 2, yNull)
            Case Else
                ' In the single-level modes lblFrequenz3 shows the top speed; it is first set to
                ' Maximalfrequenz1 and overwritten below when that speed cannot be reached.
                lblFrequenz3.Text = FrequenzText(Satz.Maximalfrequenz1)
                ' Bei zu kurzer Strecke wird V1 nicht erreicht: höchste 100-Hz-Stufe, deren zwei
                ' Rampen in die Strecke passen (Dreieck)
                Spitze = Satz.Maximalfrequenz1
                ' Open runs have no end point and so no braking ramp to fit into the distance,
                ' which is why the peak is never lowered for them.
                If Not Offen Then
                    ' The loop keeps the peak at or above the start frequency and stops once two
                    ' ramps fit. Example: start 500 Hz, peak 3000 Hz, 2000 steps; if the
                    ' 500-to-3000 ramp needs 1500 steps, 3000 > 2000 and the peak drops to 2900,
                    ' and so on. VB's And evaluates both sides, so the ramp length is computed
                    ' even on the final check.
                    Do While Spitze - 100 >= Satz.Startfrequenz And 2 * Beschleunigungs_Schritte(Satz.Startfrequenz, Spitze, Satz.Rampe) > Schritte
                        Spitze = Spitze - 100
                    Loop
                    ' The top label changes only when the peak was actually lowered, so an
                    ' unchanged peak keeps the text set above.
                    If Spitze < Satz.Maximalfrequenz1 Then lblFrequenz3.Text = FrequenzText(Spitze)
                End If
                ' The ramp values for the final peak fill the first ramp labels and are reused
                ' unchanged for the braking ramp below.
                Rampenschritte = Beschleunigungs_Schritte(Satz.Startfrequenz, Spitze, Satz.Rampe)
                Rampenzeit = Beschleunigungs_Zeit(Satz.Startfrequenz, Spitze, Satz.Rampe)
                lblBeschleunigungsschritte1.Text = Rampenschritte & SchritteText
                lblBeschleunigungszeitGrafik1.Text = (Rampenzeit * 1000).ToString("N2") & " ms"
                ' For open runs the profile rises to the top level at xRampe1 and then stays level
                ' to the right limit, with no descent and no drop to the baseline.
                If Offen Then
                    ' Drehzahlbetrieb und Referenzfahrt: kein Endpunkt, die Fahrt läuft bis zum Stopp
                    gStrecke.DrawLine(Stift, x0, yF1, xRampe1, yF3)
                    gStrecke.DrawLine(Stift, xRampe1, yF3, xRechts, yF3)
                Else
                    ' Both ramps count as equal, so the constant-speed distance is the total minus
                    ' twice the ramp; it is clamped at zero when the loop stopped at the start
                    ' frequency and the ramps still do not fit.
                    Restschritte = System.Math.Max(0, Schritte - 2 * Rampenschritte)
                    ' The braking labels copy the acceleration texts, because the descent uses the
                    ' same ramp steps and time.
                    lblBeschleunigungsschritte2.Text = lblBeschleunigungsschritte1.Text
                    lblBeschleunigungszeitGrafik2.Text = lblBeschleunigungszeitGrafik1.Text
                    lblGesamtstrecke.Text = Schritte & SchritteText
                    ' The total time is two ramps plus the constant-speed part at the peak. With
                    ' 0.1 s per ramp, 6000 remaining steps and a 3000 Hz peak it is 0.2 + 2 = 2.2
                    ' s, shown as "2,200.00 ms" under an English culture.
                    lblGesamtzeit.Text = ((2 * Rampenzeit + Restschritte / Spitze) * 1000).ToString("N2") & " ms"
                    ' A lowered peak gives a triangle whose tip lies midway between xRampe1 and
                    ' xRampe2; otherwise the rise ends at xRampe1 and the profile is a trapezoid.
                    ' IIf evaluates both values, and its Object result is converted to Integer.
                    xOben = IIf(Spitze < Satz.Maximalfrequenz1, (xRampe1 + xRampe2) \ 2, xRampe1)
                    gStrecke.DrawLine(Stift, x0, yF1, xOben, yF3)
                    ' The level part ends at xOben mirrored about the middle of xRampe1 and
                    ' xRampe2. With xRampe1 200 and xRampe2 300, a triangle gives a tip at 250 and
                    ' an end at 250, a zero-length segment, while a trapezoid runs from 200 to
                    ' 300.
                    gStrecke.DrawLine(Stift, xOben, yF3, xRampe1 + xRampe2 - xOben, yF3)
                    ' The descent ends at xEnde on the start-frequency level and then drops to the
                    ' baseline, mirroring the jump at the start of the run.
                    gStrecke.DrawLine(Stift, xRampe1 + xRampe2 - xOben, yF3, xEnde, yF1)
                    gStrecke.DrawLine(Stift, xEnde, yF1, xEnde, yNull)
                End If
        End Select
        ' This disposes whichever pen is current at this point: the red trigger pen in mode "F",
        ' the blue profile pen in all other drawn modes.
        Stift.Dispose()
        ' The flag is cleared only after all drawing has finished, so this request is not drawn a
        ' second time.
        GrafikNeu = False
    End Sub
End Class
