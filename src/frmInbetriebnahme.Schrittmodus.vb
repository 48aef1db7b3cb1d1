' Sends the step mode chosen in cmbSchrittmodus to the current motor over the serial port Com. The
' handler turns the combo text into a step divisor, opens the port, checks the motor status and
' reads its version code. It sends only when that code agrees with the controller stored in
' Motor(Motornummer, 0). On a mismatch it offers to switch the stored controller, refills the
' three setting combos for that controller and asks the user to send again, without sending
' anything. Every exit, including failures, ends at the Ende label, where the port is closed.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Public Class frmInbetriebnahme
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs each time the send button is pressed, and at most one step mode command is sent per
    ''' click. The mismatch branches below send nothing, so a corrected setup always needs a second
    ''' click.
    ''' </summary>
    Private Sub cmdSchrittmodus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSchrittmodus.Click
        'Schrittmodus senden

        Dim Schrittnummer As String = Nothing
        ' Holds MessageBox.Show results as Integer. This works because Option Strict Off allows
        ' the implicit DialogResult conversion, so the later comparisons with vbYes are numeric.
        Dim result As Integer
        Dim Version As String

        ' Maps both the German and the English item texts to the same divisor, for example
        ' "Achtelschritt" and its English entry both give "8". If the text matches no case,
        ' Schrittnummer stays Nothing, and that value reaches Schrittmodus_senden in the Else
        ' branch.
        Select Case cmbSchrittmodus.Text
            Case "Vollschritt" : Schrittnummer = "1"
            Case "Halbschritt" : Schrittnummer = "2"
            Case "Viertelschritt" : Schrittnummer = "4"
            Case "Fünftelschritt" : Schrittnummer = "5"
            Case "Achtelschritt" : Schrittnummer = "8"
            Case "Zehntelschritt" : Schrittnummer = "10"
            Case "Sechzehntelschritt" : Schrittnummer = "16"
            Case "Full Step" : Schrittnummer = "1"
            Case "Half Step" : Schrittnummer = "2"
            Case "Quarter Step" : Schrittnummer = "4"
            Case "Fifth Step" : Schrittnummer = "5"
            Case "Eigth Step" : Schrittnummer = "8"
            Case "Tenth Step" : Schrittnummer = "10"
            Case "Sixteenth Step" : Schrittnummer = "16"
        End Select

        ' The port is opened here and not earlier, so nothing is held open while the user picks a
        ' value. Any failure in setting it up leads straight to Ende.
        Try
            Com.Timeout = 2000
            ' Opens Com on its configured port at 19200 baud, with 8 data bits, no parity and 1
            ' stop bit. The timeout of 2000 is set just before the open.
            Com.Open(Com.Port, 19200, 8, Rs232.DataParity.Parity_None, Rs232.DataStopBit.StopBit_1, 4096)
        Catch exc As Exception
            ' The choice of language follows the global Language flag, where "D" selects German
            ' text. The OK/Cancel answer is not read; both buttons lead to Ende.
            If Language = "D" Then
                MessageBox.Show("Die angegebene Schnittstelle ist nicht verfügbar!" & _
                              vbCr & "Bitte überprüfen Sie die Kommunikationseinstellungen.", _
                              "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            Else
                MessageBox.Show("The specified COM port is not available!" & _
                               vbCr & "Please check the communication settings.", _
                               "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            End If
            ' Jumping to Ende rather than returning means the close check still runs.
            GoTo Ende
        End Try

        ' A failed status query skips both the version check and the send. No message is shown
        ' here, so any report to the user has to come from Statusabfrage itself.
        If Not Statusabfrage(Motornummer) Then GoTo Ende

        'Versionsauslesen----------------------------------------------------------------------------------
        'bei Versionsabweichung die Einstellungen anzeigen und die Version ändern

        Version = Version_Auslesen(Motornummer)

        ' Each ElseIf pairs one version code with one controller string. A branch is taken only
        ' when the motor reports that code while a different controller is stored, so an unknown
        ' code or a matching controller falls through to the final Else and sends.
        If Version = "4I" And Not (Motor(Motornummer, 0).Steuerung = "PD4-I-V1") Then
            If Language = "D" Then
                result = MessageBox.Show("Aktuelle Motorversion PD4-I-V1" & vbCrLf & "Version ändern?", _
                                        "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                result = MessageBox.Show("Current controller version is PD4-I-V1" & vbCrLf & "Change version?", _
                                        "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If
            ' Only Yes changes the stored controller. After a No the stored value is unchanged, so
            ' every later click with the same motor lands in this branch again and never sends.
            If result = vbYes Then
                Motor(Motornummer, 0).Steuerung = "PD4-I-V1"
                ' Updates the main menu label at once, so it shows the new controller before
                ' anything is sent again.
                frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                ' The list is rebuilt with German names only. That is why the English-language
                ' mapping further down also accepts German texts.
                cmbSchrittmodus.Items.Clear()
                cmbSchrittmodus.Items.Add("Vollschritt")
                cmbSchrittmodus.Items.Add("Halbschritt")
                cmbSchrittmodus.Items.Add("Viertelschritt")
                cmbSchrittmodus.Items.Add("Fünftelschritt")
                cmbSchrittmodus.Items.Add("Achtelschritt")
                cmbSchrittmodus.Items.Add("Zehntelschritt")
                ' Index 1 selects "Halbschritt" in this six-entry list. Assigning SelectedIndex
                ' may raise the combo's change events.
                cmbSchrittmodus.SelectedIndex = 1
                cmbPhasenstrom.Items.Clear()
                cmbPhasenstrom.Items.Add("125%")
                cmbPhasenstrom.Items.Add("100%")
                cmbPhasenstrom.Items.Add("75%")
                cmbPhasenstrom.Items.Add("50%")
                cmbPhasenstrom.Items.Add("25%")
                ' In this list, index 1 is "100%".
                cmbPhasenstrom.SelectedIndex = 1
                cmbStromabsenkung.Items.Clear()
                cmbStromabsenkung.Items.Add("keine")
                cmbStromabsenkung.Items.Add("75%")
                cmbStromabsenkung.Items.Add("50%")
                cmbStromabsenkung.Items.Add("25%")
                ' Index 3 of the four entries selects "25%".
                cmbStromabsenkung.SelectedIndex = 3
                ' The user is asked to press the button again. By then the stored controller
                ' agrees with the reported code, so the next click reaches the send branch.
                If Language = "D" Then
                    result = MessageBox.Show("Bitte den Schrittmodus erneut senden!", _
                                            "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    result = MessageBox.Show("Please send the Step Mode again!", _
                                            "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                ' The user declined to switch, so nothing is sent and the combos are left as they
                ' were.
                If Language = "D" Then
                    result = MessageBox.Show("Schrittmodus nicht übernommen!", _
                                            "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    result = MessageBox.Show("Step Mode not accepted!", _
                                            "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

        ElseIf Version = "4J" And Not (Motor(Motornummer, 0).Steuerung = "PD4-I-V2") Then
            If (Language = "D") Then
                result = MessageBox.Show("Aktuelle Motorversion PD4-I-V2" & vbCrLf & "Version ändern?", _
                                        "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                result = MessageBox.Show("Current controller version is PD4-I-V2" & vbCrLf & "Change version?", _
                                        "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If
            If result = vbYes Then
                Motor(Motornummer, 0).Steuerung = "PD4-I-V2"
                frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                cmbSchrittmodus.Items.Clear()
                cmbSchrittmodus.Items.Add("Vollschritt")
                cmbSchrittmodus.Items.Add("Halbschritt")
                cmbSchrittmodus.Items.Add("Viertelschritt")
                cmbSchrittmodus.Items.Add("Fünftelschritt")
                cmbSchrittmodus.Items.Add("Achtelschritt")
                cmbSchrittmodus.Items.Add("Zehntelschritt")
                cmbSchrittmodus.SelectedIndex = 1
                cmbPhasenstrom.Items.Clear()
                cmbPhasenstrom.Items.Add("125%")
                cmbPhasenstrom.Items.Add("100%")
                cmbPhasenstrom.Items.Add("75%")
                cmbPhasenstrom.Items.Add("50%")
                cmbPhasenstrom.Items.Add("25%")
                cmbPhasenstrom.SelectedIndex = 1
                cmbStromabsenkung.Items.Clear()
                cmbStromabsenkung.Items.Add("keine")
                cmbStromabsenkung.Items.Add("75%")
                cmbStromabsenkung.Items.Add("50%")
                cmbStromabsenkung.Items.Add("25%")
                cmbStromabsenkung.SelectedIndex = 3
                If Language = "D" Then
                    result = MessageBox.Show("Bitte den Schrittmodus erneut senden!", _
                                            "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    result = MessageBox.Show("Please send the Step Mode again!", _
                                            "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                If Language = "D" Then
                    result = MessageBox.Show("Schrittmodus nicht übernommen!", _
                                            "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    result = MessageBox.Show("Step Mode not accepted!", _
                                            "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

        ElseIf Version = "6J" And Not (Motor(Motornummer, 0).Steuerung = "PD6-I") Then
            ' Same pattern as the branches above, but for the "6J" code. The combo contents and
            ' default indexes are identical to those branches.
            If Language = "D" Then
                result = MessageBox.Show("Aktuelle Motorversion PD6-I" & vbCrLf & "Version ändern?", _
                                        "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                result = MessageBox.Show("Current controller version is PD6-I" & vbCrLf & "Change version?", _
                                        "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If
            If result = vbYes Then
                Motor(Motornummer, 0).Steuerung = "PD6-I"
                frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                cmbSchrittmodus.Items.Clear()
                cmbSchrittmodus.Items.Add("Vollschritt")
                cmbSchrittmodus.Items.Add("Halbschritt")
                cmbSchrittmodus.Items.Add("Viertelschritt")
                cmbSchrittmodus.Items.Add("Fünftelschritt")
                cmbSchrittmodus.Items.Add("Achtelschritt")
                cmbSchrittmodus.Items.Add("Zehntelschritt")
                cmbSchrittmodus.SelectedIndex = 1
                cmbPhasenstrom.Items.Clear()
                cmbPhasenstrom.Items.Add("125%")
                cmbPhasenstrom.Items.Add("100%")
                cmbPhasenstrom.Items.Add("75%")
                cmbPhasenstrom.Items.Add("50%")
                cmbPhasenstrom.Items.Add("25%")
                cmbPhasenstrom.SelectedIndex = 1
                cmbStromabsenkung.Items.Clear()
                cmbStromabsenkung.Items.Add("keine")
                cmbStromabsenkung.Items.Add("75%")
                cmbStromabsenkung.Items.Add("50%")
                cmbStromabsenkung.Items.Add("25%")
                cmbStromabsenkung.SelectedIndex = 3
                If Language = "D" Then
                    result = MessageBox.Show("Bitte den Schrittmodus erneut senden!", _
                                            "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    result = MessageBox.Show("Please send the Step Mode again!", _
                                            "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                If Language = "D" Then
                    result = MessageBox.Show("Schrittmodus nicht übernommen!", _
                                            "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    result = MessageBox.Show("Step Mode not accepted!", _
                                            "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

        ElseIf Version = "1I" And Not (Motor(Motornummer, 0).Steuerung = "SMCI21-1") Then
            ' This controller gets different lists from the three branches above: no fifth or
            ' tenth steps, but a sixteenth step, and a finer set of current percentages.
            If Language = "D" Then
                result = MessageBox.Show("Aktuelle Motorversion SMCI21-1" & vbCrLf & "Version ändern?", _
                                        "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                result = MessageBox.Show("Current controller version is SMCI21-1" & vbCrLf & "Change version?", _
                                        "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If
            If result = vbYes Then
                Motor(Motornummer, 0).Steuerung = "SMCI21-1"
                frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                ' There are five entries here, so the positions differ from the other controllers.
                ' "Achtelschritt" is at index 3 instead of 4.
                cmbSchrittmodus.Items.Clear()
                cmbSchrittmodus.Items.Add("Vollschritt")
                cmbSchrittmodus.Items.Add("Halbschritt")
                cmbSchrittmodus.Items.Add("Viertelschritt")
                cmbSchrittmodus.Items.Add("Achtelschritt")
                cmbSchrittmodus.Items.Add("Sechzehntelschritt")
                ' Index 1 still selects "Halbschritt".
                cmbSchrittmodus.SelectedIndex = 1
                cmbPhasenstrom.Items.Clear()
                cmbPhasenstrom.Items.Add("100%")
                cmbPhasenstrom.Items.Add("85%")
                cmbPhasenstrom.Items.Add("70%")
                cmbPhasenstrom.Items.Add("50%")
                cmbPhasenstrom.Items.Add("35%")
                cmbPhasenstrom.Items.Add("25%")
                ' In this six-entry list, index 1 selects "85%", not "100%" as it does for the
                ' other controllers.
                cmbPhasenstrom.SelectedIndex = 1
                cmbStromabsenkung.Items.Clear()
                cmbStromabsenkung.Items.Add("keine")
                cmbStromabsenkung.Items.Add("85%")
                cmbStromabsenkung.Items.Add("70%")
                cmbStromabsenkung.Items.Add("50%")
                cmbStromabsenkung.Items.Add("35%")
                cmbStromabsenkung.Items.Add("25%")
                ' Index 3 here selects "50%", while the same index selects "25%" in the four-entry
                ' list of the other controllers.
                cmbStromabsenkung.SelectedIndex = 3
                If Language = "D" Then
                    result = MessageBox.Show("Bitte den Schrittmodus erneut senden!", _
                                            "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    result = MessageBox.Show("Please send the Step Mode again!", _
                                            "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                If Language = "D" Then
                    result = MessageBox.Show("Schrittmodus nicht übernommen!", _
                                            "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    result = MessageBox.Show("Step Mode not accepted!", _
                                            "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

        Else
            'Schrittmodus senden----------------------------
            If Not Schrittmodus_senden(Motornummer, Schrittnummer) Then
                ' If the send fails, the stored mode and the main menu display are left untouched.
                GoTo Ende
            Else
                ' The stored Schrittmodus is always a German name, whatever the interface
                ' language. With Language "D" the combo text is taken as it stands.
                If Language = "D" Then
                    Motor(Motornummer, 0).Schrittmodus = cmbSchrittmodus.Text
                Else
                    ' Translates English item texts back to German before storing them. For
                    ' example, "Sixteenth Step" is stored as "Sechzehntelschritt".
                    Select Case cmbSchrittmodus.Text
                        Case "Full Step" : Motor(Motornummer, 0).Schrittmodus = "Vollschritt"
                        Case "Half Step" : Motor(Motornummer, 0).Schrittmodus = "Halbschritt"
                        Case "Quarter Step" : Motor(Motornummer, 0).Schrittmodus = "Viertelschritt"
                        Case "Fifth Step" : Motor(Motornummer, 0).Schrittmodus = "Fünftelschritt"
                        Case "Eigth Step" : Motor(Motornummer, 0).Schrittmodus = "Achtelschritt"
                        Case "Tenth Step" : Motor(Motornummer, 0).Schrittmodus = "Zehntelschritt"
                        Case "Sixteenth Step" : Motor(Motornummer, 0).Schrittmodus = "Sechzehntelschritt"
                        ' German texts can appear under English language because the mismatch
                        ' branches refill the combo in German. Without this case such a selection
                        ' would be sent but never stored. Any other text leaves Schrittmodus
                        ' unchanged.
                        Case "Vollschritt", "Halbschritt", "Viertelschritt", "Fünftelschritt", "Achtelschritt", "Zehntelschritt", "Sechzehntelschritt" : Motor(Motornummer, 0).Schrittmodus = cmbSchrittmodus.Text
                    End Select
                End If
                ' Runs only after a successful send and after the stored step mode has been
                ' updated, so it works with the new value.
                StreckeUmrechnen()
                ' Refreshes the main menu from Motor after the update, so the displayed motor data
                ' includes the new step mode.
                frmHauptmenue.DefInstance.Motordaten_anzeigen()
            End If
        End If

Ende:
        ' Every path reaches this label: a failed open, a failed status check, a failed send, a
        ' mismatch prompt or a normal finish. The IsOpen check limits the Close call to a port
        ' that is actually open.
        If Com.IsOpen Then Com.Close()

    End Sub
End Class
