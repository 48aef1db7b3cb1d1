' Runs a back-and-forth test of one motor over a serial port and keeps the test settings typed
' into the form. The start handler reads and clamps the form values into shared fields, opens the
' port, and checks the controller's reported version against the stored one. It then loops: it
' sends all parameters, starts a run, polls until the motor is ready, and waits a pause counted by
' Timer1_Tick. The loop continues until the stop handler sets TestStop. The apply handler repeats
' only the parsing step, so both handlers leave the same fields in the same clamped ranges.
Partial Public Class frmInbetriebnahme
    Inherits System.Windows.Forms.Form


#Region "Progamm starten"
    ''' <summary>
    ''' Keeps running inside this click handler until stopped, using Application.DoEvents so the
    ''' form, the timer and the stop button still get messages. Every exit path, whether a port
    ''' failure, a refused version change or a failed send, ends at the Beenden label, which
    ''' restores the buttons and closes the port.
    ''' </summary>
    Private Sub cmdInbetriebnahmeStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInbetriebnahmeStart.Click
        Dim intAnswer As Integer
        Dim RampeTemp As Integer
        Dim gespeicherteVersion As String
        Dim schleifenbedingung As String
        ' These buttons are disabled first because DoEvents in the loops below would otherwise let
        ' a second click start a nested run on the same port.
        cmdInbetriebnahmeStart.Enabled = False
        cmdInbetriebnahmeEinstellungenÜbernhemen.Enabled = False
        cmdSchrittmodus.Enabled = False
        cmdPhasenstrom.Enabled = False
        cmdStromabsenkung.Enabled = False


        ' Clears a stop request left over from the previous run; otherwise the outer loop would
        ' end after its first pass.
        TestStop = False

        Try
            ' Negative input and unparsable text both fall back to 400; fractional values are kept
            ' because the field is read with CDbl.
            Schritte = CDbl(txtStreckeInb.Text)
            If Schritte < 0 Then
                Schritte = 400
            End If
        Catch ex As Exception
            Schritte = 400
        End Try

        Try
            ' The text is divided by 0.1, so the entry is read in tenths and becomes a count of
            ' timer ticks, e.g. "1.5" gives 15. Unlike the apply handler, a result of 0 is kept
            ' here, so the pause wait ends on its first check.
            Pause = CInt(txtPauseInb.Text / 0.1)
        Catch ex As Exception
            Pause = 10
        End Try

        Try
            Startfrequenz = CInt(txtStartfrequenzInb.Text)
            ' If the field is an integral type, this divide and multiply snaps the value to a
            ' multiple of 100 using VB's round-half-to-even conversion, e.g. 1250 becomes 12.5,
            ' then 12, then 1200, and 1260 becomes 1300. The result is then held to 100..20000.
            Startfrequenz /= 100
            Startfrequenz *= 100
            If Startfrequenz <= 100 Then
                Startfrequenz = 100
            ElseIf Startfrequenz > 20000 Then
                Startfrequenz = 20000
            End If
        Catch ex As Exception
            Startfrequenz = 400
        End Try

        Try
            ' Handled like the start frequency, but the fallback for unparsable text is 1000
            ' instead of 400.
            Maximalfrequenz = CInt(txtMaximalfrequenzInb.Text)
            Maximalfrequenz /= 100
            Maximalfrequenz *= 100
            If Maximalfrequenz <= 100 Then
                Maximalfrequenz = 100
            ElseIf Maximalfrequenz > 20000 Then
                Maximalfrequenz = 20000
            End If
        Catch ex As Exception
            Maximalfrequenz = 1000
        End Try

        Try
            ' Held to 1..255. This range matters because the value is inverted as 256 minus the
            ' ramp for one controller version further down.
            Rampe = CInt(txtRampeInb.Text)
            If Rampe < 1 Then
                Rampe = 1
            ElseIf Rampe > 255 Then
                Rampe = 255
            End If
        Catch ex As Exception
            Rampe = 1
        End Try

        ' Both the German and English combo texts map to 1 for right and 0 for left. Any other
        ' text leaves Richtung at its previous value.
        Select Case cmbStartrichtungInb.Text
            Case "rechts"
                Richtung = 1
            Case "links"
                Richtung = 0
            Case "Right"
                Richtung = 1
            Case "Left"
                Richtung = 0
        End Select

        Try
            ' The timeout is set before Open so that it applies to the opened port. The port
            ' settings are 19200 baud, 8 data bits, no parity and 1 stop bit, with 4096 as the
            ' last argument.
            Com.Timeout = 2000
            Com.Open(Com.Port, 19200, 8, Rs232.DataParity.Parity_None, _
                Rs232.DataStopBit.StopBit_1, 4096)
        Catch ex As Exception
            ' The OK/Cancel answer is not read. Either choice leads to Beenden, which undoes the
            ' button lockout.
            If Language = "D" Then
                MessageBox.Show("Die angegebene Schnittstelle ist nicht verfügbar!" & vbCr & "Bitte überprüfen Sie die Kommunikationseinstellungen.", "Stepdrive-Systems", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)
            Else
                MessageBox.Show("The specified COM port is not available!" & vbCr & "Please check the communication settings.", "Stepdrive-Systems", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)
            End If
            GoTo Beenden
        End Try
        ' Nothing is sent and no loop runs unless the status query succeeds. Otherwise control
        ' drops straight to Beenden.
        If Statusabfrage(Motornummer) = True Then
            gespeicherteVersion = Version_Auslesen(Motornummer)
            ' Each branch fires only when the reported version string differs from the stored
            ' Steuerung name. A Yes answer rewrites the stored name, refreshes the main form and
            ' reloads this form's step-mode and current combos for that controller. A No answer
            ' aborts the test. A matching or unlisted version changes nothing and the test
            ' proceeds.
            If gespeicherteVersion = "4I" And Motor(Motornummer, 0).Steuerung <> "PD4-I-V1" Then
                If Language = "D" Then
                    intAnswer = MessageBox.Show("Aktuelle Motorversion PD4-I-V1" & vbNewLine & "Version ändern?", "Stepdrive-Systems", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Else
                    intAnswer = MessageBox.Show("Current controller version is PD4-I-V1" & vbNewLine & "Change version?", "Stepdrive-Systems", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                End If
                If intAnswer = vbYes Then
                    Motor(Motornummer, 0).Steuerung = "PD4-I-V1"
                    ' These two versions hide the main form's Satz fields, while the other two
                    ' versions show them. This matches the repeat-count command being skipped for
                    ' the same versions in the loop.
                    frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & CStr(Motornummer) & " " & Motor(Motornummer, 0).Steuerung
                    frmHauptmenue.DefInstance.lblSatzdurchgänge.Visible = False
                    frmHauptmenue.DefInstance.txtSatzdurchgänge.Visible = False
                    frmHauptmenue.DefInstance.lblSatzpause.Visible = False
                    frmHauptmenue.DefInstance.txtSatzpause.Visible = False
                    frmHauptmenue.DefInstance.lblEinheitSatzpause.Visible = False
                    frmHauptmenue.DefInstance.Motordaten_anzeigen()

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

                Else
                    GoTo Beenden
                End If
            ElseIf gespeicherteVersion = "4J" And Motor(Motornummer, 0).Steuerung <> "PD4-I-V2" Then
                If Language = "D" Then
                    intAnswer = MessageBox.Show("Aktuelle Motorversion PD4-I-V2" & vbNewLine & "Version ändern?", "Stepdrive-Systems", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Else
                    intAnswer = MessageBox.Show("Current controller version is PD4-I-V2" & vbNewLine & "Change version?", "Stepdrive-Systems", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                End If
                If intAnswer = vbYes Then
                    Motor(Motornummer, 0).Steuerung = "PD4-I-V2"
                    frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & CStr(Motornummer) & " " & Motor(Motornummer, 0).Steuerung
                    frmHauptmenue.DefInstance.lblSatzdurchgänge.Visible = True
                    frmHauptmenue.DefInstance.txtSatzdurchgänge.Visible = True
                    frmHauptmenue.DefInstance.lblSatzpause.Visible = True
                    frmHauptmenue.DefInstance.txtSatzpause.Visible = True
                    frmHauptmenue.DefInstance.lblEinheitSatzpause.Visible = True
                    frmHauptmenue.DefInstance.Motordaten_anzeigen()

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
                Else
                    GoTo Beenden
                End If
            ElseIf gespeicherteVersion = "6J" And Motor(Motornummer, 0).Steuerung <> "PD6-I" Then
                If Language = "D" Then
                    intAnswer = MessageBox.Show("Aktuelle Motorversion PD6-I" & vbNewLine & "Version ändern?", "Stepdrive-Systems", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Else
                    intAnswer = MessageBox.Show("Current controller version is PD6-I" & vbNewLine & "Change version?", "Stepdrive-Systems", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                End If
                If intAnswer = vbYes Then
                    Motor(Motornummer, 0).Steuerung = "PD6-I"
                    frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & CStr(Motornummer) & " " & Motor(Motornummer, 0).Steuerung
                    frmHauptmenue.DefInstance.lblSatzdurchgänge.Visible = True
                    frmHauptmenue.DefInstance.txtSatzdurchgänge.Visible = True
                    frmHauptmenue.DefInstance.lblSatzpause.Visible = True
                    frmHauptmenue.DefInstance.txtSatzpause.Visible = True
                    frmHauptmenue.DefInstance.lblEinheitSatzpause.Visible = True
                    frmHauptmenue.DefInstance.Motordaten_anzeigen()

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

                Else
                    GoTo Beenden
                End If
            ElseIf gespeicherteVersion = "1I" And Motor(Motornummer, 0).Steuerung <> "SMCI21-1" Then
                If Language = "D" Then
                    intAnswer = MessageBox.Show("Aktuelle Motorversion SMCI21-1" & vbNewLine & "Version ändern?", "Stepdrive-Systems", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Else
                    intAnswer = MessageBox.Show("Current controller version is SMCI21-1" & vbNewLine & "Change version?", "Stepdrive-Systems", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                End If
                If intAnswer = vbYes Then
                    Motor(Motornummer, 0).Steuerung = "SMCI21-1"
                    frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & CStr(Motornummer) & " " & Motor(Motornummer, 0).Steuerung
                    frmHauptmenue.DefInstance.lblSatzdurchgänge.Visible = False
                    frmHauptmenue.DefInstance.txtSatzdurchgänge.Visible = False
                    frmHauptmenue.DefInstance.lblSatzpause.Visible = False
                    frmHauptmenue.DefInstance.txtSatzpause.Visible = False
                    frmHauptmenue.DefInstance.lblEinheitSatzpause.Visible = False
                    frmHauptmenue.DefInstance.Motordaten_anzeigen()

                    cmbSchrittmodus.Items.Clear()
                    cmbSchrittmodus.Items.Add("Vollschritt")
                    cmbSchrittmodus.Items.Add("Halbschritt")
                    cmbSchrittmodus.Items.Add("Viertelschritt")
                    cmbSchrittmodus.Items.Add("Achtelschritt")
                    cmbSchrittmodus.Items.Add("Sechzehntelschritt")
                    cmbSchrittmodus.SelectedIndex = 1

                    cmbPhasenstrom.Items.Clear()
                    cmbPhasenstrom.Items.Add("100%")
                    cmbPhasenstrom.Items.Add("85%")
                    cmbPhasenstrom.Items.Add("70%")
                    cmbPhasenstrom.Items.Add("50%")
                    cmbPhasenstrom.Items.Add("35%")
                    cmbPhasenstrom.Items.Add("25%")
                    cmbPhasenstrom.SelectedIndex = 1

                    cmbStromabsenkung.Items.Clear()
                    cmbStromabsenkung.Items.Add("keine")
                    cmbStromabsenkung.Items.Add("85%")
                    cmbStromabsenkung.Items.Add("70%")
                    cmbStromabsenkung.Items.Add("50%")
                    cmbStromabsenkung.Items.Add("35%")
                    cmbStromabsenkung.Items.Add("25%")
                    cmbStromabsenkung.SelectedIndex = 3

                Else
                    GoTo Beenden
                End If
            End If
            ' Operating mode and positioning type are sent only once per start. The loop below
            ' resends only the motion parameters.
            If Betriebsmodus_setzen(Motornummer, "1") = False Then
                GoTo Beenden
            End If
            If Positionierart_setzen(Motornummer, "1") = False Then
                GoTo Beenden
            End If
            ' Each pass resends every parameter before starting. If any send returns False, the
            ' loop exits and the handler falls through to Beenden.
            Do
                If Schritte_setzen(Motornummer, CStr(Schritte)) = False Then
                    Exit Do
                End If
                If Startfrequenz_setzen(Motornummer, CStr(Startfrequenz)) = False Then
                    Exit Do
                End If
                If Maximalfrequenz_setzen(Motornummer, CStr(Maximalfrequenz)) = False Then
                    Exit Do
                End If
                ' For version "1I" the ramp value is sent inverted, e.g. Rampe 1 is sent as 255
                ' and 255 as 1. Every other version gets Rampe unchanged.
                If gespeicherteVersion = "1I" Then
                    RampeTemp = 256 - Rampe
                Else
                    RampeTemp = Rampe
                End If
                If Rampe_setzen(Motornummer, CStr(RampeTemp)) = False Then
                    Exit Do
                End If
                If Richtung_setzen(Motornummer, CStr(Richtung)) = False Then
                    Exit Do
                End If
                ' The direction flips after it is sent, so the next pass drives the opposite way
                ' and the motor moves back and forth. After the loop ends, Richtung is left
                ' flipped.
                If Richtung = 0 Then
                    Richtung = 1
                Else
                    Richtung = 0
                End If
                ' The repeat count is sent only for versions other than "4I" and "1I".
                If gespeicherteVersion <> "4I" And gespeicherteVersion <> "1I" Then
                    If Satzwiederholungen_setzen(Motornummer, "1") = False Then
                        Exit Do
                    End If
                End If
                If Fahrprofil_starten(Motornummer) = False Then
                    Exit Do
                End If
                ' Polls until the motor reports "Bereit", "Fehler" or "Statusfehler". Any other
                ' reply keeps the loop going. This loop does not check TestStop, so a stop request
                ' takes effect only after the motor reports one of these states.
                Do
                    System.Windows.Forms.Application.DoEvents()
                    schleifenbedingung = Motor_Bereit(Motornummer)
                Loop Until schleifenbedingung = "Bereit" Or schleifenbedingung = "Fehler" Or schleifenbedingung = "Statusfehler"
                ' Either error state ends the whole test rather than just the current pass.
                If schleifenbedingung = "Fehler" Or schleifenbedingung = "Statusfehler" Then
                    Exit Do
                End If
                ' TimerCounter is reset before the timer starts, so the wait counts only ticks
                ' from this pause. The wait ends when the tick count reaches Pause or a stop is
                ' requested.
                TimerCounter = 0
                Timer1.Enabled = True
                Timer1.Start()
                Do
                    System.Windows.Forms.Application.DoEvents()
                Loop Until TimerCounter >= Pause Or TestStop = True
                Timer1.Stop()
                Timer1.Enabled = False
            Loop Until TestStop = True
        End If
' Every path ends here, including aborts from inside the version check. The timer is stopped again
' in case a jump left it running.
Beenden:
        Timer1.Stop()
        Timer1.Enabled = False
        cmdInbetriebnahmeStart.Enabled = True
        cmdInbetriebnahmeEinstellungenÜbernhemen.Enabled = True
        cmdSchrittmodus.Enabled = True
        cmdPhasenstrom.Enabled = True
        cmdStromabsenkung.Enabled = True
        ' The port is closed only when it is open, because a failed Open also jumps here.
        If Com.IsOpen = True Then
            Com.Close()
        End If
    End Sub
#End Region

#Region "Timer1_Tick"
    ''' <summary>
    ''' Each tick adds one to the counter that the start handler's pause loop compares against
    ''' Pause.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        TimerCounter += 1
    End Sub
#End Region

#Region "Programm stoppen"
    ''' <summary>
    ''' This handler can run during a test only because the start handler's loops call DoEvents. It
    ''' sets the flag checked by the pause wait and the outer loop, and sends the stop command to
    ''' the motor.
    ''' </summary>
    Private Sub cmdInbetriebnahmeStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInbetriebnahmeStop.Click
        ' The guard sends the stop command only once per run. Further clicks do nothing until the
        ' next start clears TestStop.
        If TestStop = False Then
            TestStop = True
            Fahrprofil_stoppen(Motornummer)
        End If
    End Sub
#End Region


#Region "Inbetriebnahmeeinstellungen übernehmen"
    ''' <summary>
    ''' Parses the same fields with the same limits and fallbacks as the start handler, but sends
    ''' nothing to the motor. The start handler parses the texts again anyway.
    ''' </summary>
    Private Sub cmdInbetriebnahmeParameterÜbernehmen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInbetriebnahmeParameterÜbernehmen.Click
        Try
            Schritte = CDbl(txtStreckeInb.Text)
            If Schritte < 0 Then
                Schritte = 400
            End If
        Catch ex As Exception
            Schritte = 400
        End Try

        Try
            Pause = CInt(txtPauseInb.Text / 0.1)
            ' Here a pause of 0, for example from an entry of "0" or "0.01", is replaced by 10
            ' ticks.
            If Pause = 0 Then
                Pause = 10
            End If
        Catch ex As Exception
            Pause = 10
        End Try

        Try
            Startfrequenz = CInt(txtStartfrequenzInb.Text)
            Startfrequenz /= 100
            Startfrequenz *= 100
            If Startfrequenz <= 100 Then
                Startfrequenz = 100
            ElseIf Startfrequenz > 20000 Then
                Startfrequenz = 20000
            End If
        Catch ex As Exception
            Startfrequenz = 400
        End Try

        Try
            Maximalfrequenz = CInt(txtMaximalfrequenzInb.Text)
            Maximalfrequenz /= 100
            Maximalfrequenz *= 100
            If Maximalfrequenz <= 100 Then
                Maximalfrequenz = 100
            ElseIf Maximalfrequenz > 20000 Then
                Maximalfrequenz = 20000
            End If
        Catch ex As Exception
            Maximalfrequenz = 1000
        End Try

        Try
            Rampe = CInt(txtRampeInb.Text)
            If Rampe < 1 Then
                Rampe = 1
            ElseIf Rampe > 255 Then
                Rampe = 255
            End If
        Catch ex As Exception
            Rampe = 1
        End Try

        ' As in the start handler, text that matches none of the cases leaves Richtung unchanged.
        Select Case cmbStartrichtungInb.Text
            Case "rechts"
                Richtung = 1
            Case "links"
                Richtung = 0
            Case "Right"
                Richtung = 1
            Case "Left"
                Richtung = 0
        End Select
    End Sub
#End Region

End Class
