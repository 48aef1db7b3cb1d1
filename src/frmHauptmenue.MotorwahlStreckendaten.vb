' Lets the user pick one of sixteen motors from a menu and fills the form with the current
' parameter set of that motor, converting stored values into the speed and position units
' configured for it. All data lives in the shared Motor array: row 0 of a motor holds its
' motor-wide settings (controller type, units, gear, step angle, actual position), and
' Motor(Motornummer, Satznummer) holds the set being shown or edited. The menu handlers clear
' every check mark, mark their own item, set Motornummer and then call Motorwechsel.
' Streckendaten_anzeigen turns the NeuBerechnen flag off while it writes into the text boxes, so
' that change handlers such as txtSatzpause_TextChanged only store values the user typed.
Option Strict Off
Option Explicit On
Partial Public Class frmHauptmenue
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

#End Region


#Region " Event-Procedures "
    ''' <summary>
    ''' Validates the set pause as it is typed and stores it only when it parses and lies above 0
    ''' and at most 25.5; for example "25.5" is stored, while "0", "30" or "abc" only turn the text
    ''' red and leave the stored value unchanged. Nothing happens while NeuBerechnen is False, which
    ''' Streckendaten_anzeigen uses to keep its own writes from being stored back.
    ''' </summary>
    Private Sub txtSatzpause_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSatzpause.TextChanged
        If NeuBerechnen Then
            Try
                ' CDbl follows the current culture, so the decimal separator the user types must
                ' match it; a text that cannot be converted throws and ends in the Catch below,
                ' which marks the box red.
                Dim dblSatzpause As Double = CDbl(txtSatzpause.Text)
                If dblSatzpause <= 0 Or dblSatzpause > 25.5 Then
                    txtSatzpause.ForeColor = Color.Red
                Else
                    txtSatzpause.ForeColor = Color.Black
                    ' Writes into the set currently shown, so Motornummer and Satznummer must
                    ' already point at it when the user edits the box.
                    Motor(Motornummer, Satznummer).Satzpause = dblSatzpause
                End If
            Catch ex As Exception
                txtSatzpause.ForeColor = Color.Red
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Each of the sixteen motor menu handlers follows the same order: clear all check marks, check
    ''' its own item, set Motornummer, show the motor number with the controller type from row 0 of
    ''' that motor, then call Motorwechsel with the new number already in place.
    ''' </summary>
    Private Sub mnuMotor1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMotor1.Click
        MotorcheckAus()
        mnuMotor1.Checked = True
        Motornummer = 1
        ' Reads Motor(Motornummer, 0), so it must come after Motornummer is assigned; with
        ' Motornummer 1 and a Steuerung of "DMCI62" the label reads "Motor 1 DMCI62".
        lblMotornummer.Text = "Motor " & CStr(Motornummer) & " " & Motor(Motornummer, 0).Steuerung
        Motorwechsel()
    End Sub
    Private Sub mnuMotor2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMotor2.Click
        MotorcheckAus()
        mnuMotor2.Checked = True
        Motornummer = 2
        lblMotornummer.Text = "Motor " & CStr(Motornummer) & " " & Motor(Motornummer, 0).Steuerung
        Motorwechsel()
    End Sub
    Private Sub mnuMotor3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMotor3.Click
        MotorcheckAus()
        mnuMotor3.Checked = True
        Motornummer = 3
        lblMotornummer.Text = "Motor " & CStr(Motornummer) & " " & Motor(Motornummer, 0).Steuerung
        Motorwechsel()
    End Sub
    Private Sub mnuMotor4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMotor4.Click
        MotorcheckAus()
        mnuMotor4.Checked = True
        Motornummer = 4
        lblMotornummer.Text = "Motor " & CStr(Motornummer) & " " & Motor(Motornummer, 0).Steuerung
        Motorwechsel()
    End Sub
    Private Sub mnuMotor5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMotor5.Click
        MotorcheckAus()
        mnuMotor5.Checked = True
        Motornummer = 5
        lblMotornummer.Text = "Motor " & CStr(Motornummer) & " " & Motor(Motornummer, 0).Steuerung
        Motorwechsel()
    End Sub
    Private Sub mnuMotor6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMotor6.Click
        MotorcheckAus()
        mnuMotor6.Checked = True
        Motornummer = 6
        lblMotornummer.Text = "Motor " & CStr(Motornummer) & " " & Motor(Motornummer, 0).Steuerung
        Motorwechsel()
    End Sub
    Private Sub mnuMotor7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMotor7.Click
        MotorcheckAus()
        mnuMotor7.Checked = True
        Motornummer = 7
        lblMotornummer.Text = "Motor " & CStr(Motornummer) & " " & Motor(Motornummer, 0).Steuerung
        Motorwechsel()
    End Sub
    Private Sub mnuMotor8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMotor8.Click
        MotorcheckAus()
        mnuMotor8.Checked = True
        Motornummer = 8
        lblMotornummer.Text = "Motor " & CStr(Motornummer) & " " & Motor(Motornummer, 0).Steuerung
        Motorwechsel()
    End Sub

    Private Sub mnuMotor9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMotor9.Click
        MotorcheckAus()
        mnuMotor9.Checked = True
        Motornummer = 9
        lblMotornummer.Text = "Motor " & CStr(Motornummer) & " " & Motor(Motornummer, 0).Steuerung
        Motorwechsel()
    End Sub

    Private Sub mnuMotor10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMotor10.Click
        MotorcheckAus()
        mnuMotor10.Checked = True
        Motornummer = 10
        lblMotornummer.Text = "Motor " & CStr(Motornummer) & " " & Motor(Motornummer, 0).Steuerung
        Motorwechsel()
    End Sub
    Private Sub mnuMotor11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMotor11.Click
        MotorcheckAus()
        mnuMotor11.Checked = True
        Motornummer = 11
        lblMotornummer.Text = "Motor " & CStr(Motornummer) & " " & Motor(Motornummer, 0).Steuerung
        Motorwechsel()
    End Sub
    Private Sub mnuMotor12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMotor12.Click
        MotorcheckAus()
        mnuMotor12.Checked = True
        Motornummer = 12
        lblMotornummer.Text = "Motor " & CStr(Motornummer) & " " & Motor(Motornummer, 0).Steuerung
        Motorwechsel()
    End Sub
    Private Sub mnuMotor13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMotor13.Click
        MotorcheckAus()
        mnuMotor13.Checked = True
        Motornummer = 13
        lblMotornummer.Text = "Motor " & CStr(Motornummer) & " " & Motor(Motornummer, 0).Steuerung
        Motorwechsel()
    End Sub
    Private Sub mnuMotor14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMotor14.Click
        MotorcheckAus()
        mnuMotor14.Checked = True
        Motornummer = 14
        lblMotornummer.Text = "Motor " & CStr(Motornummer) & " " & Motor(Motornummer, 0).Steuerung
        Motorwechsel()
    End Sub
    Private Sub mnuMotor15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMotor15.Click
        MotorcheckAus()
        mnuMotor15.Checked = True
        Motornummer = 15
        lblMotornummer.Text = "Motor " & CStr(Motornummer) & " " & Motor(Motornummer, 0).Steuerung
        Motorwechsel()
    End Sub
    Private Sub mnuMotor16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMotor16.Click
        MotorcheckAus()
        mnuMotor16.Checked = True
        Motornummer = 16
        lblMotornummer.Text = "Motor " & CStr(Motornummer) & " " & Motor(Motornummer, 0).Steuerung
        Motorwechsel()
    End Sub
#End Region

    ''' <summary>
    ''' Called first by every motor menu handler, so that once the handler checks its own item
    ''' exactly one of the sixteen items carries a check mark.
    ''' </summary>
    Private Sub MotorcheckAus()
        'Macht die Häkchen hinter den Motornummern weg
        mnuMotor1.Checked = False
        mnuMotor2.Checked = False
        mnuMotor3.Checked = False
        mnuMotor4.Checked = False
        mnuMotor5.Checked = False
        mnuMotor6.Checked = False
        mnuMotor7.Checked = False
        mnuMotor8.Checked = False
        mnuMotor9.Checked = False
        mnuMotor10.Checked = False
        mnuMotor11.Checked = False
        mnuMotor12.Checked = False
        mnuMotor13.Checked = False
        mnuMotor14.Checked = False
        mnuMotor15.Checked = False
        mnuMotor16.Checked = False
    End Sub

    ''' <summary>
    ''' Copies the parameters of set Satznummer of motor Motornummer into the form, converting
    ''' speeds and the actual position into the units stored in row 0 of the motor, and resets every
    ''' text colour to black since the shown values come from stored data.
    ''' </summary>
    Private Sub Streckendaten_anzeigen()
        Dim StrArt As String
        'Datensatzüberschrift
        If Motor(Motornummer, 0).Betriebsmodus = "T" Then
            ' The heading and the test button caption are set only in mode "T" and for sets 1 to
            ' 4; in any other case both keep whatever text they had before.
            Select Case Satznummer
                Case 1
                    If Language = "D" Then
                        lblSatznummer.Text = "Parameter Manuell links"
                        cmdSatztest.Text = "Test Manuell links"
                    Else
                        lblSatznummer.Text = "Parameter Manual Left"
                        cmdSatztest.Text = "Test Manual Left"
                    End If
                Case 2
                    If Language = "D" Then
                        lblSatznummer.Text = "Parameter Manuell rechts"
                        cmdSatztest.Text = "Test Manuell rechts"
                    Else
                        lblSatznummer.Text = "Parameter Manual Right"
                        cmdSatztest.Text = "Test Manual Right"
                    End If
                Case 3
                    If Language = "D" Then
                        lblSatznummer.Text = "Parameter Referenz intern"
                        cmdSatztest.Text = "Test Referenz intern"
                    Else
                        lblSatznummer.Text = "Parameter Internal Reference"
                        cmdSatztest.Text = "Test Internal Reference"
                    End If
                Case 4
                    If Language = "D" Then
                        lblSatznummer.Text = "Parameter Referenz extern"
                        cmdSatztest.Text = "Test Referenz extern"
                    Else
                        lblSatznummer.Text = "Parameter Ext. Reference"
                        cmdSatztest.Text = "Test External Reference"
                    End If
            End Select
        End If

        ' Turned off before any text box is filled so that the TextChanged handlers do not parse
        ' and store the displayed, possibly rounded values; it is turned back on at the end of
        ' this method.
        NeuBerechnen = False

        ' For controllers other than DMCI62 the start speed is always shown, labelled "V Start:".
        ' Hz shows the raw stored values, U/min converts with gear and reduction and rounds to one
        ' decimal, mm/s converts with the feed constant and rounds to three; a unit that is none
        ' of these leaves the three speed boxes with their previous text.
        If Not (Motor(Motornummer, 0).Steuerung = "DMCI62") Then
            txtStartfrequenz.Visible = True
            lblStartfrequenz.Visible = True
            lblStartfrequenz.Text = "V Start:"
            lblEinheitStartfrequenz.Visible = True
            Select Case Motor(Motornummer, 0).EinheitGeschwindigkeit
                Case "Hz"
                    ' ToString without a format uses the current culture and full precision,
                    ' unlike the rounded formats of the converted units.
                    txtStartfrequenz.Text = Motor(Motornummer, Satznummer).Startfrequenz.ToString
                    txtMaximalfrequenz1.Text = Motor(Motornummer, Satznummer).Maximalfrequenz1.ToString
                    txtMaximalfrequenz2.Text = Motor(Motornummer, Satznummer).Maximalfrequenz2.ToString
                    lblEinheitStartfrequenz.Text = "Hz"
                    lblEinheitMaximalfrequenz.Text = "Hz"
                Case "U/min"
                    ' The frequency comes from the current set, while step mode, step angle, gear
                    ' flag and reduction come from row 0, since these belong to the motor rather
                    ' than to a set.
                    txtStartfrequenz.Text = Hz_in_Umin(Motor(Motornummer, Satznummer).Startfrequenz, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung).ToString("N1")
                    txtMaximalfrequenz1.Text = Hz_in_Umin(Motor(Motornummer, Satznummer).Maximalfrequenz1, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung).ToString("N1")
                    txtMaximalfrequenz2.Text = Hz_in_Umin(Motor(Motornummer, Satznummer).Maximalfrequenz2, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung).ToString("N1")
                    If Language = "D" Then
                        lblEinheitStartfrequenz.Text = "U/min"
                        lblEinheitMaximalfrequenz.Text = "U/min"
                    Else
                        lblEinheitStartfrequenz.Text = "rpm"
                        lblEinheitMaximalfrequenz.Text = "rpm"
                    End If
                Case "mm/s"
                    lblEinheitStartfrequenz.Text = "mm/s"
                    lblEinheitMaximalfrequenz.Text = "mm/s"
                    txtStartfrequenz.Text = Hz_in_mms(Motor(Motornummer, Satznummer).Startfrequenz, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung).ToString("N3")
                    txtMaximalfrequenz1.Text = Hz_in_mms(Motor(Motornummer, Satznummer).Maximalfrequenz1, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung).ToString("N3")
                    txtMaximalfrequenz2.Text = Hz_in_mms(Motor(Motornummer, Satznummer).Maximalfrequenz2, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung).ToString("N3")
            End Select
        Else
            ' On a DMCI62 the start box is shown only for a set with external reference travel,
            ' and then it is labelled "V Ref:".
            If Not Motor(Motornummer, Satznummer).ReferenzfahrtExt Then
                txtStartfrequenz.Visible = False
                lblStartfrequenz.Visible = False
                lblEinheitStartfrequenz.Visible = False
            Else
                txtStartfrequenz.Visible = True
                lblStartfrequenz.Visible = True
                lblEinheitStartfrequenz.Visible = True
                lblStartfrequenz.Text = "V Ref:"
            End If
            ' There is no Hz case here, so with Hz the speed boxes keep their previous text. The
            ' U/min conversion passes False and 1.0 instead of the motor's gear settings and
            ' prints without a format, while mm/s still uses the gear values and three decimals.
            Select Case Motor(Motornummer, 0).EinheitGeschwindigkeit
                Case "U/min"
                    txtStartfrequenz.Text = Hz_in_Umin(Motor(Motornummer, Satznummer).Startfrequenz, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, False, 1.0).ToString
                    txtMaximalfrequenz1.Text = Hz_in_Umin(Motor(Motornummer, Satznummer).Maximalfrequenz1, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, False, 1.0).ToString
                    txtMaximalfrequenz2.Text = Hz_in_Umin(Motor(Motornummer, Satznummer).Maximalfrequenz2, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, False, 1.0).ToString
                    If Language = "D" Then
                        lblEinheitStartfrequenz.Text = "U/min"
                        lblEinheitMaximalfrequenz.Text = "U/min"
                    Else
                        lblEinheitStartfrequenz.Text = "rpm"
                        lblEinheitMaximalfrequenz.Text = "rpm"
                    End If
                Case "mm/s"
                    lblEinheitStartfrequenz.Text = "mm/s"
                    lblEinheitMaximalfrequenz.Text = "mm/s"
                    txtStartfrequenz.Text = Hz_in_mms(Motor(Motornummer, Satznummer).Startfrequenz, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung).ToString("N3")
                    txtMaximalfrequenz1.Text = Hz_in_mms(Motor(Motornummer, Satznummer).Maximalfrequenz1, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung).ToString("N3")
                    txtMaximalfrequenz2.Text = Hz_in_mms(Motor(Motornummer, Satznummer).Maximalfrequenz2, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung).ToString("N3")
            End Select
        End If

        txtRampe.Text = Motor(Motornummer, Satznummer).Rampe.ToString

        ' Richtung is stored in German; in English only "rechts" becomes "Right" and any other
        ' stored value becomes "Left".
        If Language = "D" Then
            cmbRichtung.Text = Motor(Motornummer, Satznummer).Richtung
        Else
            If Motor(Motornummer, Satznummer).Richtung = "rechts" Then
                cmbRichtung.Text = "Right"
            Else
                cmbRichtung.Text = "Left"
            End If
        End If

        txtSatzdurchgänge.Text = Motor(Motornummer, Satznummer).Satzdurchgänge.ToString
        txtSatzpause.Text = Motor(Motornummer, Satznummer).Satzpause.ToString
        ' Clears any red colour left from an earlier invalid entry, since the boxes now hold
        ' stored values again.
        txtStartfrequenz.ForeColor = Color.Black
        txtMaximalfrequenz1.ForeColor = Color.Black
        txtMaximalfrequenz2.ForeColor = Color.Black
        txtRampe.ForeColor = Color.Black
        txtSatzdurchgänge.ForeColor = Color.Black
        txtSatzpause.ForeColor = Color.Black
        chkRichtungsumkehr.Checked = Motor(Motornummer, Satznummer).Richtungsumkehr

        'Position vom Motor aktuell
        StrArt = Motor(Motornummer, 0).EinheitPosition
        ' The position comes from row 0, so it is the actual position of the motor and does not
        ' change with the selected set. Steps are shown unconverted; Grad and mm are converted
        ' with the step and gear settings and four times the encoder line count and shown with
        ' three decimals; any other unit leaves txtPosition as it was.
        If StrArt = "Schritte" Then
            If Language = "D" Then
                lblEinheitPosition.Text = "Schritte"
            Else
                lblEinheitPosition.Text = "Steps"
            End If
            txtPosition.Text = Motor(Motornummer, 0).IstPosition.ToString
        ElseIf StrArt = "Grad" Then
            If Language = "D" Then
                lblEinheitPosition.Text = "Grad"
            Else
                lblEinheitPosition.Text = "Deg."
            End If
            txtPosition.Text = Schritte_in_Grad(Motor(Motornummer, 0).IstPosition, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
        ElseIf StrArt = "mm" Then
            lblEinheitPosition.Text = "mm"
            txtPosition.Text = Schritte_in_mm(Motor(Motornummer, 0).IstPosition, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
        End If
        ' Re-enables the change handlers only after every box is filled; from here on each edit is
        ' validated and stored into the current set.
        NeuBerechnen = True
    End Sub

End Class
