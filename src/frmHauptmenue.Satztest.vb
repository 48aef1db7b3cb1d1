' Runs a test of one stored record (Satz) of the selected motor over the serial port Com, driven
' entirely by a single button whose caption also serves as the state marker between clicks. Each
' click opens the port and picks a path from cmdSatztest.Text: the speed-increase texts raise the
' maximum frequency, the trigger texts send a trigger, and any other caption starts a fresh run
' chosen by the motor's Betriebsmodus. A fresh run first checks the controller's reported version
' code against the stored controller type and may switch it. It then sends the record's parameters
' one setter at a time and starts the profile, and any setter returning False aborts the rest.
' Motor(Motornummer, 0) holds motor-wide settings, Motor(Motornummer, Satznummer) holds the
' record, and ErsterSatzstart and letzteRichtung carry direction state from one click to the next.
' Every path, including failures, ends at the Ende label, which closes the port, so the port is
' never held open between clicks.
Partial Public Class frmHauptmenue
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Click handler for cmdSatztest. Because the branch is chosen by comparing the button caption
    ''' with exact German and English texts, changing any of those caption strings in one place but
    ''' not the others silently moves clicks into the wrong branch. German texts are used when
    ''' Language is "D", English otherwise.
    ''' </summary>
    Private Sub cmdSatztest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSatztest.Click
        ' Startwinkel1 receives an Integer copy of Startfrequenz on the DMCI62 paths of modes P
        ' and F. Startwinkel2 receives the record pause expressed in tenths for the
        ' Satzpause_setzen call.
        Dim Startwinkel1, Startwinkel2 As Integer
        ' Holds the MessageBox result of the version prompt, which is compared with
        ' DialogResult.Yes. Any other answer aborts the click.
        Dim antwort As Integer
        ' Filled only on the fresh-start paths. The speed and trigger branches never read the
        ' version, so the variable stays empty there.
        Dim Version As String

        Try
            ' The port is reopened on every click with 19200 baud, 8 data bits, no parity and one
            ' stop bit. Com.Port reuses whatever port number the object already holds.
            Com.Timeout = 2000
            Com.Open(Com.Port, 19200, 8, Rs232.DataParity.Parity_None, Rs232.DataStopBit.StopBit_1, 4096)
        Catch x As Exception
            ' Opening failed. The dialog offers OK and Cancel, but its result is not read, so both
            ' buttons lead to the same exit.
            If Language = "D" Then
                MessageBox.Show("Die angegebene Schnittstelle ist nicht verfügbar!" & Chr(13) & _
                                "Bitte überprüfen Sie die Kommunikationseinstellungen.", _
                                "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)
            Else
                MessageBox.Show("The specified COM port is not available!" & Chr(13) & _
                                "Please check the communication settings.", _
                                "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)
            End If
            ' Com.IsOpen is false after a failed Open, so Ende skips Close and the handler simply
            ' returns.
            GoTo Ende
        End Try

        'Schnelligkeit erhöhne
        If cmdSatztest.Text = "Drehzahl erhöhen" Or cmdSatztest.Text = "Increase Speed" Then
            ' This branch is reached only while the caption reads "Drehzahl erhöhen" or "Increase
            ' Speed", which a successful mode D start sets. When StatusabfrageAktiv reports False,
            ' no speed change is sent; the three buttons get their idle captions back, and the
            ' next click starts a fresh run.
            If Not StatusabfrageAktiv(Motornummer) Then
                If Language = "D" Then
                    ' The record number is appended to the caption, for example Satznummer 2 gives
                    ' "Test Satz 2". Since this text matches neither the speed nor the trigger
                    ' captions, the next click falls into the Betriebsmodus branch.
                    cmdSatztest.Text = "Test Satz " & Satznummer
                    cmdDatenSpeichern.Text = "Daten speichern"
                    cmdDatenAuslesen.Text = "Daten auslesen"
                Else
                    cmdSatztest.Text = "Test Record " & Satznummer
                    cmdDatenSpeichern.Text = "Store Data"
                    cmdDatenAuslesen.Text = "Readout Data"
                End If
            Else
                ' The ceiling depends on the stored controller type. The type tested here may go
                ' up to 10000 Hz, while every other type uses the 20000 Hz branch below.
                If Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
                    ' The frequency goes up in steps of 100. A value of 9900 becomes 10000 and is
                    ' accepted, but 9901 or more is refused, so the stored value cannot pass 10000
                    ' through this button.
                    If Motor(Motornummer, Satznummer).Maximalfrequenz1 <= 9900 Then
                        Motor(Motornummer, Satznummer).Maximalfrequenz1 = Motor(Motornummer, Satznummer).Maximalfrequenz1 + 100
                        ' The text box is refreshed in the motor's configured speed unit. A unit
                        ' other than the three listed leaves the box showing its old text,
                        ' although the stored value has already changed.
                        Select Case Motor(Motornummer, 0).EinheitGeschwindigkeit
                            Case "Hz"
                                txtMaximalfrequenz1.Text = Motor(Motornummer, Satznummer).Maximalfrequenz1.ToString
                            Case "U/min"
                                ' Hz_in_Umin converts the new Hz value using step mode, step
                                ' angle, gearbox flag and reduction from row 0. The result is
                                ' shown with one decimal place, while mm/s below uses three.
                                txtMaximalfrequenz1.Text = Hz_in_Umin(Motor(Motornummer, Satznummer).Maximalfrequenz1, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung).ToString("N1")
                            Case "mm/s"
                                txtMaximalfrequenz1.Text = Hz_in_mms(Motor(Motornummer, Satznummer).Maximalfrequenz1, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung).ToString("N3")
                        End Select
                    Else
                        ' At the ceiling only an information message is shown and the handler
                        ' jumps to Ende, so Drehzahl_erhöhen is not called and the controller
                        ' keeps its current speed.
                        If Language = "D" Then
                            MessageBox.Show("Maximalfrequenz 10000 Hz erreicht.", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            MessageBox.Show("Maximum frequency 10000 Hz reached.", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                        GoTo Ende
                    End If
                    ' The stored frequency and the text box are updated before Drehzahl_erhöhen is
                    ' called. If the call fails, the higher value remains in Motor and on screen
                    ' even though the controller did not accept it.
                    If Not Drehzahl_erhöhen(Motornummer) Then
                        GoTo Ende
                    End If
                Else
                    ' Same step of 100 for all other controller types, with the limit at 20000.
                    ' For example, 19900 becomes 20000, and anything above 19900 triggers the
                    ' message.
                    If Motor(Motornummer, Satznummer).Maximalfrequenz1 <= 19900 Then
                        Motor(Motornummer, Satznummer).Maximalfrequenz1 = Motor(Motornummer, Satznummer).Maximalfrequenz1 + 100
                        Select Case Motor(Motornummer, 0).EinheitGeschwindigkeit
                        Case "Hz"
                            txtMaximalfrequenz1.Text = Motor(Motornummer, Satznummer).Maximalfrequenz1.ToString
                        Case "U/min"
                            txtMaximalfrequenz1.Text = Hz_in_Umin(Motor(Motornummer, Satznummer).Maximalfrequenz1, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung).ToString("N1")
                        Case "mm/s"
                            txtMaximalfrequenz1.Text = Hz_in_mms(Motor(Motornummer, Satznummer).Maximalfrequenz1, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung).ToString("N3")
                        End Select
                    Else
                        ' Ceiling message for the 20000 Hz limit. As in the other path, no command
                        ' is sent after it.
                        If Language = "D" Then
                            MessageBox.Show("Maximalfrequenz 20000 Hz erreicht.", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            MessageBox.Show("Maximum frequency 20000 Hz reached.", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                        GoTo Ende
                    End If
                    ' Sends the raise for the non-ceiling path. Failure only ends the click, and
                    ' the caption stays on "Increase Speed", so the user can try again.
                    If Not Drehzahl_erhöhen(Motornummer) Then
                        GoTo Ende
                    End If
                End If
            End If

        ElseIf cmdSatztest.Text = "Trigger ein" Or cmdSatztest.Text = "Trigger On" Then

            ' Trigger branch, reached only after a mode F start without reference run has set this
            ' caption. If StatusabfrageAktiv returns False, no trigger is sent; the readout button
            ' is re-enabled and captions reset.
            If Not StatusabfrageAktiv(Motornummer) Then
                ' The mode F start disabled the readout button, so both exits of this branch must
                ' enable it again or it would stay greyed out.
                cmdDatenAuslesen.Enabled = True
                If Language = "D" Then
                    cmdSatztest.Text = "Test Satz " & Satznummer
                    cmdDatenSpeichern.Text = "Daten speichern"
                    cmdDatenAuslesen.Text = "Daten auslesen"
                Else
                    cmdSatztest.Text = "Test Record " & Satznummer
                    cmdDatenSpeichern.Text = "Store Data"
                    cmdDatenAuslesen.Text = "Readout Data"
                End If
            Else
                ' If Trigger_Ein fails, the captions stay in trigger state and the readout button
                ' stays disabled, so the next click tries the trigger again.
                If Not Trigger_Ein(Motornummer) Then
                    GoTo Ende
                End If

                ' A successful trigger returns all three buttons to idle captions. This is what
                ' lets the next click run a fresh start instead of another trigger.
                If Language = "D" Then
                    cmdSatztest.Text = "Test Satz " & Satznummer
                    cmdDatenSpeichern.Text = "Daten speichern"
                    ' Re-enables the readout button that the mode F start disabled.
                    cmdDatenAuslesen.Enabled = True
                    cmdDatenAuslesen.Text = "Daten auslesen"
                Else
                    cmdSatztest.Text = "Test Record " & Satznummer
                    cmdDatenSpeichern.Text = "Store Data"
                    cmdDatenAuslesen.Enabled = True
                    cmdDatenAuslesen.Text = "Readout Data"
                End If
            End If

        Else
            ' Fresh start. Only Betriebsmodus values P, D, F and T are handled; any other value
            ' sends nothing, and the click just opens and closes the port.
            Select Case Motor(Motornummer, 0).Betriebsmodus
                ' Mode P. This is the only mode that also sends Richtungsumkehr,
                ' Satzwiederholungen and Satzpause, and it is the only one whose direction can
                ' alternate between clicks.
                Case "P"
                    'Abfrage ob Satz oder Programmierbetrieb
                    If Not Statusabfrage(Motornummer) Then
                        ' When Statusabfrage returns False, no parameters are sent at all. The
                        ' handler only makes sure the readout button is usable and then closes the
                        ' port.
                        cmdDatenAuslesen.Enabled = True
                    Else
                        ' Version_Auslesen returns a short code that is compared below with 4I,
                        ' 4J, C2, 6J and 1I. A code equal to the stored controller type's code, or
                        ' any other code, raises no prompt and the run continues.
                        Version = Version_Auslesen(Motornummer)
                        ' Each ElseIf pairs one version code with one controller type string. The
                        ' user is asked only when the reported code belongs to a type different
                        ' from the stored Steuerung.
                        If Version = "4I" And Not Motor(Motornummer, 0).Steuerung = "PD4-I-V1" Then
                            If Language = "D" Then
                                ' The message names the controller type that matches the reported
                                ' code, and Yes means adopting that type for this motor.
                                antwort = MessageBox.Show("Aktuelle Motorversion PD4-I-V1" & vbCrLf & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            Else
                                antwort = MessageBox.Show("Current controller version is PD4-I-V1" & vbCrLf & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            End If
                            ' Yes rewrites Steuerung in row 0, so the choice affects every record
                            ' of this motor. Any other answer aborts the click before the first
                            ' parameter is sent.
                            If antwort = DialogResult.Yes Then
                                Motor(Motornummer, 0).Steuerung = "PD4-I-V1"
                                ' The motor label is rebuilt from the motor number and the new
                                ' controller type, for example "Motor 1 " followed by the type
                                ' string.
                                lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                                lblStartfrequenz.Visible = True
                                lblEinheitStartfrequenz.Visible = True
                                txtStartfrequenz.Visible = True
                                ' For this type, the repetition and pause fields are hidden,
                                ' matching the rule below that Satzwiederholungen and Satzpause
                                ' are sent only for codes 4J, 6J and C2.
                                lblSatzdurchgänge.Visible = False
                                txtSatzdurchgänge.Visible = False
                                lblSatzpause.Visible = False
                                txtSatzpause.Visible = False
                                lblEinheitSatzpause.Visible = False
                                ' The controller-settings menu is enabled only when the C2 type is
                                ' adopted; all other types disable it.
                                mnuReglereinstellungen.Enabled = False
                                ' Motordaten_anzeigen refreshes the form from the updated Motor
                                ' data before the parameters are sent.
                                Motordaten_anzeigen()
                            Else
                                ' Declining the version change ends the click, so a run never
                                ' continues with a stored type that contradicts the reported code.
                                GoTo Ende
                            End If
                        ElseIf Version = "4J" And Not Motor(Motornummer, 0).Steuerung = "PD4-I-V2" Then
                            If Language = "D" Then
                                antwort = MessageBox.Show("Aktuelle Motorversion PD4-I-V2" & vbCrLf & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            Else
                                antwort = MessageBox.Show("Current controller version is PD4-I-V2" & vbCrLf & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            End If
                            If antwort = DialogResult.Yes Then
                                Motor(Motornummer, 0).Steuerung = "PD4-I-V2"
                                lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                                lblStartfrequenz.Visible = True
                                lblEinheitStartfrequenz.Visible = True
                                txtStartfrequenz.Visible = True
                                ' The repetition and pause fields become visible because code 4J
                                ' is one of the three codes that send Satzwiederholungen and
                                ' Satzpause.
                                lblSatzdurchgänge.Visible = True
                                txtSatzdurchgänge.Visible = True
                                lblSatzpause.Visible = True
                                txtSatzpause.Visible = True
                                lblEinheitSatzpause.Visible = True
                                mnuReglereinstellungen.Enabled = False
                                Motordaten_anzeigen()
                            Else
                                GoTo Ende
                            End If
                        ElseIf Version = "C2" And Not Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                            If Language = "D" Then
                                antwort = MessageBox.Show("Aktuelle Motorversion DMCI62" & vbCrLf & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            Else
                                antwort = MessageBox.Show("Current controller version is DMCI62" & vbCrLf & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            End If
                            If antwort = DialogResult.Yes Then
                                Motor(Motornummer, 0).Steuerung = "DMCI62"
                                ' Both languages store the same unit string "U/min". Only the
                                ' label text below differs, showing "U/min" in German and "rpm" in
                                ' English.
                                If Language = "D" Then
                                    Motor(Motornummer, 0).EinheitGeschwindigkeit = "U/min"
                                Else
                                    Motor(Motornummer, 0).EinheitGeschwindigkeit = "U/min"
                                End If
                                lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                                ' Start frequency fields are hidden for this type. Its start value
                                ' is still sent below after an Integer conversion.
                                lblStartfrequenz.Visible = False
                                lblEinheitStartfrequenz.Visible = False
                                txtStartfrequenz.Visible = False
                                If Language = "D" Then
                                    lblEinheitMaximalfrequenz.Text = "U/min"
                                Else
                                    lblEinheitMaximalfrequenz.Text = "rpm"
                                End If
                                lblSatzdurchgänge.Visible = True
                                txtSatzdurchgänge.Visible = True
                                lblSatzpause.Visible = True
                                txtSatzpause.Visible = True
                                lblEinheitSatzpause.Visible = True
                                ' The controller-settings menu is switched on only for this type.
                                mnuReglereinstellungen.Enabled = True
                                Motordaten_anzeigen()
                            Else
                                GoTo Ende
                            End If
                        ElseIf Version = "6J" And Not Motor(Motornummer, 0).Steuerung = "PD6-I" Then
                            If Language = "D" Then
                                antwort = MessageBox.Show("Aktuelle Motorversion PD6-I" & vbCrLf & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            Else
                                antwort = MessageBox.Show("Current controller version is PD6-I" & vbCrLf & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            End If
                            If antwort = DialogResult.Yes Then
                                Motor(Motornummer, 0).Steuerung = "PD6-I"
                                lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                                lblStartfrequenz.Visible = True
                                lblEinheitStartfrequenz.Visible = True
                                txtStartfrequenz.Visible = True
                                lblSatzdurchgänge.Visible = True
                                txtSatzdurchgänge.Visible = True
                                lblSatzpause.Visible = True
                                txtSatzpause.Visible = True
                                lblEinheitSatzpause.Visible = True
                                mnuReglereinstellungen.Enabled = False
                                Motordaten_anzeigen()
                            Else
                                GoTo Ende
                            End If
                        ElseIf Version = "1I" And Not Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
                            If Language = "D" Then
                                antwort = MessageBox.Show("Aktuelle Motorversion SMCI21-1" & vbCrLf & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            Else
                                antwort = MessageBox.Show("Current controller version is SMCI21-1" & vbCrLf & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            End If
                            If antwort = DialogResult.Yes Then
                                Motor(Motornummer, 0).Steuerung = "SMCI21-1"
                                lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                                lblStartfrequenz.Visible = True
                                lblEinheitStartfrequenz.Visible = True
                                txtStartfrequenz.Visible = True
                                lblSatzdurchgänge.Visible = False
                                txtSatzdurchgänge.Visible = False
                                lblSatzpause.Visible = False
                                txtSatzpause.Visible = False
                                lblEinheitSatzpause.Visible = False
                                mnuReglereinstellungen.Enabled = False
                                Motordaten_anzeigen()
                            Else
                                GoTo Ende
                            End If
                        End If

                        ' Betriebsmodus "1" is sent first, and every following setter depends on
                        ' it succeeding. A False return aborts, so parameters already sent stay on
                        ' the controller and nothing is started.
                        If Not Betriebsmodus_setzen(Motornummer, "1") Then
                            GoTo Ende
                        End If

                        ' Positionierart is chosen by priority: ReferenzfahrtExt sends "4",
                        ' otherwise ReferenzfahrtInt sends "3", otherwise Positionierart "A" sends
                        ' "2" and anything else sends "1". If both reference flags are set, the
                        ' external one wins.
                        If Motor(Motornummer, Satznummer).ReferenzfahrtExt Then
                            If Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
                                ' For the 1I controller type with external reference, the model's
                                ' end-switch behaviour is overwritten with "FreiRück" and
                                ' Endschaltertyp "1" is sent before the positioning mode.
                                Motor(Motornummer, 0).EndschalterverhaltenInt = "FreiRück"
                                If Not Endschaltertyp_setzen(Motornummer, "1") Then
                                    GoTo Ende
                                End If
                                'warte 20 ms OHNE den Controller mit Zeichen zu stören 
                                Time = False 'Variable auf 0 setzen
                                ' Timer1 is set to a 20 ms interval and started.
                                Timer1.Interval = 20 'Zeit in ms
                                Timer1.Enabled = True 'Timer scharf schalten
                                Timer1.Start()
                                ' The loop pumps Windows messages with DoEvents and exits only
                                ' once Time becomes True, so it relies on the Timer1 tick to set
                                ' that flag. During the wait, other form events, including further
                                ' clicks, can run.
                                Do  'wenn Zeit noch nicht abgelaufen
                                    Application.DoEvents() 'Windows Messages ausführen
                                Loop Until Time = True 'bis Zeit abgelaufen
                                ' Stopping and disabling Timer1 keeps it from firing again after
                                ' the wait.
                                Timer1.Stop() 'Timer ausschalten
                                Timer1.Enabled = False
                            End If
                            ' External reference positioning, sent after the optional end-switch
                            ' setup for the 1I type.
                            If Not Positionierart_setzen(Motornummer, "4") Then
                                GoTo Ende
                            End If

                        ElseIf Motor(Motornummer, Satznummer).ReferenzfahrtInt Then
                            If Not Positionierart_setzen(Motornummer, "3") Then
                                GoTo Ende
                            End If

                        Else
                            ' The check is a case-sensitive comparison with "A". A lowercase "a",
                            ' an empty string or any other value selects mode "1".
                            If Motor(Motornummer, Satznummer).Positionierart = "A" Then
                                If Not Positionierart_setzen(Motornummer, "2") Then
                                    GoTo Ende
                                End If
                            Else
                                If Not Positionierart_setzen(Motornummer, "1") Then
                                    GoTo Ende
                                End If
                            End If
                        End If

                        '1. Schritte:
                        If Not Schritte_setzen(Motornummer, Motor(Motornummer, Satznummer).Schritte.ToString) Then
                            GoTo Ende
                        End If

                        ' All types except DMCI62 send Startfrequenz as its own ToString text.
                        ' DMCI62 passes it through an Integer first.
                        If Not Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                            '2. Startfrequenzen:
                            If Not Startfrequenz_setzen(Motornummer, Motor(Motornummer, Satznummer).Startfrequenz.ToString) Then
                                GoTo Ende
                            End If
                        Else
                            ' Assigning Startfrequenz to the Integer Startwinkel1 converts it, so
                            ' the text sent for this type has no fractional part.
                            Startwinkel1 = Motor(Motornummer, Satznummer).Startfrequenz
                            If Not Startfrequenz_setzen(Motornummer, Startwinkel1.ToString) Then
                                GoTo Ende
                            End If
                        End If
                        '3. Maximalfrequenz  
                        If Not Maximalfrequenz_setzen(Motornummer, Motor(Motornummer, Satznummer).Maximalfrequenz1.ToString) Then
                            GoTo Ende
                        End If

                        'Wiki: Parameter Motor Rampe  Erweiterung Rampenformeln
                        '4. Rampe
                        If Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
                            ' For the 1I controller type, the ramp is sent as 256 minus the stored
                            ' value. For example, Rampe 56 is sent as "200" and Rampe 6 as "250".
                            If Not Rampe_setzen(Motornummer, (256 - Motor(Motornummer, Satznummer).Rampe).ToString) Then
                                GoTo Ende
                            End If
                        Else
                            ' All other controller types get the stored ramp value unchanged.
                            If Not Rampe_setzen(Motornummer, Motor(Motornummer, Satznummer).Rampe.ToString) Then
                                GoTo Ende
                            End If
                        End If

                        '5. Richtung
                        If Not Motor(Motornummer, Satznummer).Richtungsumkehr Or ErsterSatzstart Then
                            ' The configured direction is used when reversal is off or when
                            ' ErsterSatzstart is set. Clearing the flag here means the following
                            ' click alternates, unless repetitions set it again further down.
                            ErsterSatzstart = False
                            ' Only the exact text "rechts" gives "1". Any other text, including an
                            ' empty one, sends "0".
                            If Motor(Motornummer, Satznummer).Richtung = "rechts" Then
                                If Not Richtung_setzen(Motornummer, "1") Then
                                    GoTo Ende
                                Else
                                    ' letzteRichtung is stored only after a successful send,
                                    ' because the alternating path below reads it on the next
                                    ' click.
                                    letzteRichtung = "1"
                                End If
                            Else
                                If Not Richtung_setzen(Motornummer, "0") Then
                                    GoTo Ende
                                Else
                                    letzteRichtung = "0"
                                End If
                            End If
                        Else
                            ' Alternating path: the opposite of letzteRichtung is sent.
                            ' letzteRichtung is updated before the send, so it flips even if
                            ' Richtung_setzen fails. For example, a stored "0" becomes "1" and "1"
                            ' is sent.
                            If letzteRichtung = "0" Then
                                letzteRichtung = "1"
                                If Not Richtung_setzen(Motornummer, "1") Then
                                    GoTo Ende
                                End If
                            Else
                                letzteRichtung = "0"
                                If Not Richtung_setzen(Motornummer, "0") Then
                                    GoTo Ende
                                End If
                            End If
                        End If

                        '6. Richtungsumkehr
                        If Motor(Motornummer, Satznummer).Richtungsumkehr Then
                            ' Richtungsumkehr is sent as "1" or "0" from the record flag. Both
                            ' values depend only on that flag, not on which direction path ran
                            ' above.
                            If Not Richtungsumkehr_setzen(Motornummer, "1") Then
                                GoTo Ende
                            End If
                        Else
                            If Not Richtungsumkehr_setzen(Motornummer, "0") Then
                                GoTo Ende
                            End If
                        End If

                        '7. Satzwiederholungen (Nur bei PD4 und höher)
                        If Motor(Motornummer, Satznummer).Satzdurchgänge > 1 Then
                            ' The flag is set after the direction was sent, so it only affects the
                            ' next click. With Satzdurchgänge 3 and reversal on, every later click
                            ' restarts from the configured Richtung instead of alternating. With 1
                            ' or less, the flag is left as it is.
                            ErsterSatzstart = True
                        End If
                        ' The choice uses the version code read in this click, not the stored
                        ' Steuerung, so codes 4I and 1I skip both repetitions and pause.
                        If Version = "4J" Or Version = "6J" Or Version = "C2" Then
                            ' Satzdurchgänge is sent as its ToString text.
                            If Not Satzwiederholungen_setzen(Motornummer, Motor(Motornummer, Satznummer).Satzdurchgänge.ToString) Then
                                GoTo Ende
                            End If
                            '8. Satzpause       '0,1s
                            Startwinkel2 = CInt(Motor(Motornummer, Satznummer).Satzpause / 0.1)
                            ' Satzpause is converted into tenths by dividing by 0.1 and rounding
                            ' with CInt. For example, 1.5 becomes 15 and 0.3 becomes 3.
                            If Not Satzpause_setzen(Motornummer, Startwinkel2.ToString) Then
                                GoTo Ende
                            End If
                        End If

                        'Fahrprofil durchführen
                        If Not Fahrprofil_starten(Motornummer) Then
                            ' Fahrprofil_starten runs only after every parameter was accepted.
                            ' Mode P changes no caption afterwards, so the next click repeats this
                            ' whole sequence.
                            GoTo Ende
                        End If

                    End If

                ' Mode D. After a successful start, the captions become speed controls, which send
                ' the next click of this button into the speed-increase branch.
                Case "D"
                    'Abfrage ob Satz oder Programmierbetrieb
                    If Not Statusabfrage(Motornummer) Then
                        ' As in the other modes, a False Statusabfrage only re-enables the readout
                        ' button and sends nothing.
                        cmdDatenAuslesen.Enabled = True
                    Else
                        ' Same version check as mode P, with 1I tested before C2. Adopting C2 here
                        ' does not change EinheitGeschwindigkeit.
                        Version = Version_Auslesen(Motornummer)
                        If Version = "4I" And Not Motor(Motornummer, 0).Steuerung = "PD4-I-V1" Then
                            If Language = "D" Then
                                antwort = MessageBox.Show("Aktuelle Motorversion PD4-I-V1" & vbCrLf & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            Else
                                antwort = MessageBox.Show("Current controller version is PD4-I-V1" & vbCrLf & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            End If
                            If antwort = DialogResult.Yes Then
                                Motor(Motornummer, 0).Steuerung = "PD4-I-V1"
                                lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                                lblStartfrequenz.Visible = True
                                lblEinheitStartfrequenz.Visible = True
                                txtStartfrequenz.Visible = True
                                lblSatzdurchgänge.Visible = False
                                txtSatzdurchgänge.Visible = False
                                lblSatzpause.Visible = False
                                txtSatzpause.Visible = False
                                lblEinheitSatzpause.Visible = False
                                mnuReglereinstellungen.Enabled = False
                                Motordaten_anzeigen()
                            Else
                                GoTo Ende
                            End If
                        ElseIf Version = "4J" And Not Motor(Motornummer, 0).Steuerung = "PD4-I-V2" Then
                            If Language = "D" Then
                                antwort = MessageBox.Show("Aktuelle Motorversion PD4-I-V2" & vbCrLf & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            Else
                                antwort = MessageBox.Show("Current controller version is PD4-I-V2" & vbCrLf & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            End If
                            If antwort = DialogResult.Yes Then
                                Motor(Motornummer, 0).Steuerung = "PD4-I-V2"
                                lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                                lblStartfrequenz.Visible = True
                                lblEinheitStartfrequenz.Visible = True
                                txtStartfrequenz.Visible = True
                                lblSatzdurchgänge.Visible = True
                                txtSatzdurchgänge.Visible = True
                                lblSatzpause.Visible = True
                                txtSatzpause.Visible = True
                                lblEinheitSatzpause.Visible = True
                                mnuReglereinstellungen.Enabled = False
                                Motordaten_anzeigen()
                            Else
                                GoTo Ende
                            End If
                        ElseIf Version = "6J" And Not Motor(Motornummer, 0).Steuerung = "PD6-I" Then
                            If Language = "D" Then
                                antwort = MessageBox.Show("Aktuelle Motorversion PD6-I" & vbCrLf & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            Else
                                antwort = MessageBox.Show("Current controller version is PD6-I" & vbCrLf & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            End If
                            If antwort = DialogResult.Yes Then
                                Motor(Motornummer, 0).Steuerung = "PD6-I"
                                lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                                lblStartfrequenz.Visible = True
                                lblEinheitStartfrequenz.Visible = True
                                txtStartfrequenz.Visible = True
                                lblSatzdurchgänge.Visible = True
                                txtSatzdurchgänge.Visible = True
                                lblSatzpause.Visible = True
                                txtSatzpause.Visible = True
                                lblEinheitSatzpause.Visible = True
                                mnuReglereinstellungen.Enabled = False
                                Motordaten_anzeigen()
                            Else
                                GoTo Ende
                            End If
                        ElseIf Version = "1I" And Not Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
                            If Language = "D" Then
                                antwort = MessageBox.Show("Aktuelle Motorversion SMCI21-1" & vbCrLf & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            Else
                                antwort = MessageBox.Show("Current controller version is SMCI21-1" & vbCrLf & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            End If
                            If antwort = DialogResult.Yes Then
                                Motor(Motornummer, 0).Steuerung = "SMCI21-1"
                                lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                                lblStartfrequenz.Visible = True
                                lblEinheitStartfrequenz.Visible = True
                                txtStartfrequenz.Visible = True
                                lblSatzdurchgänge.Visible = False
                                txtSatzdurchgänge.Visible = False
                                lblSatzpause.Visible = False
                                txtSatzpause.Visible = False
                                lblEinheitSatzpause.Visible = False
                                mnuReglereinstellungen.Enabled = False
                                Motordaten_anzeigen()
                            Else
                                GoTo Ende
                            End If
                        ElseIf Version = "C2" And Not Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                            If Language = "D" Then
                                antwort = MessageBox.Show("Aktuelle Motorversion DMCI62" & vbCrLf & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            Else
                                antwort = MessageBox.Show("Current controller version is DMCI62" & vbCrLf & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            End If
                            If antwort = DialogResult.Yes Then
                                ' Unlike the mode P path, the C2 switch here leaves the speed unit
                                ' and its label unchanged.
                                Motor(Motornummer, 0).Steuerung = "DMCI62"
                                lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                                lblStartfrequenz.Visible = False
                                lblEinheitStartfrequenz.Visible = False
                                txtStartfrequenz.Visible = False
                                lblSatzdurchgänge.Visible = True
                                txtSatzdurchgänge.Visible = True
                                lblSatzpause.Visible = True
                                txtSatzpause.Visible = True
                                lblEinheitSatzpause.Visible = True
                                mnuReglereinstellungen.Enabled = True
                                Motordaten_anzeigen()
                            Else
                                GoTo Ende
                            End If
                        End If

                        ' Betriebsmodus "2". This mode sends no Positionierart and no Schritte;
                        ' only speed, ramp and direction follow.
                        If Not Betriebsmodus_setzen(Motornummer, "2") Then
                            GoTo Ende
                        End If

                        ' The DMCI62 type skips the start frequency entirely in this mode, whereas
                        ' modes P and F still send it.
                        If Not Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                            '2. Startfrequenzen:
                            If Not Startfrequenz_setzen(Motornummer, Motor(Motornummer, Satznummer).Startfrequenz.ToString) Then
                                GoTo Ende
                            End If
                        End If
                        'die restlichen Sachen
                        '3. Maximalfrequenz  
                        If Not Maximalfrequenz_setzen(Motornummer, Motor(Motornummer, Satznummer).Maximalfrequenz1.ToString) Then
                            GoTo Ende
                        End If

                        'Wiki: Parameter Motor Rampe  Erweiterung Rampenformeln
                        '4. Rampe
                        If Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
                            ' Same ramp rule as mode P: for the 1I type, 256 minus Rampe is sent.
                            If Not Rampe_setzen(Motornummer, (256 - Motor(Motornummer, Satznummer).Rampe).ToString) Then
                                GoTo Ende
                            End If
                        Else
                            If Not Rampe_setzen(Motornummer, Motor(Motornummer, Satznummer).Rampe.ToString) Then
                                GoTo Ende
                            End If
                        End If

                        '5. Richtung
                        If Motor(Motornummer, Satznummer).Richtung = "rechts" Then
                            ' Direction follows "rechts" as in mode P, but this mode never
                            ' alternates and leaves letzteRichtung untouched.
                            If Not Richtung_setzen(Motornummer, "1") Then
                                GoTo Ende
                            End If
                        Else
                            If Not Richtung_setzen(Motornummer, "0") Then
                                GoTo Ende
                            End If
                        End If

                        'Fahrprofil durchführen
                        If Not Fahrprofil_starten(Motornummer) Then
                            GoTo Ende
                        End If

                        ' The captions are switched so that this button raises the speed on its
                        ' next click. The other two buttons get decrease and stop texts, and the
                        ' stop text carries the record number, for example "Satz 2 stopp" or
                        ' "Record 2 Stop".
                        If Language = "D" Then
                            cmdSatztest.Text = "Drehzahl erhöhen"
                            cmdDatenSpeichern.Text = "Drehzahl verringern"
                            cmdDatenAuslesen.Text = "Satz " & Satznummer & " stopp"
                        Else
                            cmdSatztest.Text = "Increase Speed"
                            cmdDatenSpeichern.Text = "Decrease Speed"
                            cmdDatenAuslesen.Text = "Record " & Satznummer & " Stop"
                        End If

                    End If

                ' Mode F. A run without reference travel leaves the button in trigger state, so
                ' the next click goes to the Trigger_Ein branch.
                Case "F"
                    'Abfrage ob Satz oder Programmierbetrieb
                    If Not Statusabfrage(Motornummer) Then
                        ' No status: only the readout button is enabled, and captions are not
                        ' touched.
                        cmdDatenAuslesen.Enabled = True
                    Else
                        Version = Version_Auslesen(Motornummer)
                        ' Same version check as the other modes. Here, adopting the 1I type ends
                        ' the click early.
                        If Version = "4I" And Not Motor(Motornummer, 0).Steuerung = "PD4-I-V1" Then
                            If Language = "D" Then
                                antwort = MessageBox.Show("Aktuelle Motorversion PD4-I-V1" & vbCrLf & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            Else
                                antwort = MessageBox.Show("Current controller version is PD4-I-V1" & vbCrLf & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            End If
                            If antwort = DialogResult.Yes Then
                                Motor(Motornummer, 0).Steuerung = "PD4-I-V1"
                                lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                                lblStartfrequenz.Visible = True
                                lblEinheitStartfrequenz.Visible = True
                                txtStartfrequenz.Visible = True
                                lblSatzdurchgänge.Visible = False
                                txtSatzdurchgänge.Visible = False
                                lblSatzpause.Visible = False
                                txtSatzpause.Visible = False
                                lblEinheitSatzpause.Visible = False
                                mnuReglereinstellungen.Enabled = False
                                Motordaten_anzeigen()
                            Else
                                GoTo Ende
                            End If
                        ElseIf Version = "4J" And Not Motor(Motornummer, 0).Steuerung = "PD4-I-V2" Then
                            If Language = "D" Then
                                antwort = MessageBox.Show("Aktuelle Motorversion PD4-I-V2" & vbCrLf & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            Else
                                antwort = MessageBox.Show("Current controller version is PD4-I-V2" & vbCrLf & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            End If
                            If antwort = DialogResult.Yes Then
                                Motor(Motornummer, 0).Steuerung = "PD4-I-V2"
                                lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                                lblStartfrequenz.Visible = True
                                lblEinheitStartfrequenz.Visible = True
                                txtStartfrequenz.Visible = True
                                lblSatzdurchgänge.Visible = True
                                txtSatzdurchgänge.Visible = True
                                lblSatzpause.Visible = True
                                txtSatzpause.Visible = True
                                lblEinheitSatzpause.Visible = True
                                mnuReglereinstellungen.Enabled = False
                                Motordaten_anzeigen()
                            Else
                                GoTo Ende
                            End If
                        ElseIf Version = "6J" And Not Motor(Motornummer, 0).Steuerung = "PD6-I" Then
                            If Language = "D" Then
                                antwort = MessageBox.Show("Aktuelle Motorversion PD6-I" & vbCrLf & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            Else
                                antwort = MessageBox.Show("Current controller version is PD6-I" & vbCrLf & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            End If
                            If antwort = DialogResult.Yes Then
                                Motor(Motornummer, 0).Steuerung = "PD6-I"
                                lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                                lblStartfrequenz.Visible = True
                                lblEinheitStartfrequenz.Visible = True
                                txtStartfrequenz.Visible = True
                                lblSatzdurchgänge.Visible = True
                                txtSatzdurchgänge.Visible = True
                                lblSatzpause.Visible = True
                                txtSatzpause.Visible = True
                                lblEinheitSatzpause.Visible = True
                                mnuReglereinstellungen.Enabled = False
                                Motordaten_anzeigen()
                            Else
                                GoTo Ende
                            End If
                        ElseIf Version = "1I" And Not Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
                            If Language = "D" Then
                                antwort = MessageBox.Show("Aktuelle Motorversion SMCI21-1" & vbCrLf & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            Else
                                antwort = MessageBox.Show("Current controller version is SMCI21-1" & vbCrLf & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            End If
                            If antwort = DialogResult.Yes Then
                                Motor(Motornummer, 0).Steuerung = "SMCI21-1"
                                lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                                lblStartfrequenz.Visible = True
                                lblEinheitStartfrequenz.Visible = True
                                txtStartfrequenz.Visible = True
                                lblSatzdurchgänge.Visible = False
                                txtSatzdurchgänge.Visible = False
                                lblSatzpause.Visible = False
                                txtSatzpause.Visible = False
                                lblEinheitSatzpause.Visible = False
                                mnuReglereinstellungen.Enabled = False
                                Motordaten_anzeigen()
                                ' After switching to the 1I type, Position_ein is called and the
                                ' click ends without sending any parameter, so a second click is
                                ' needed to actually start the run.
                                Position_ein()
                                GoTo Ende
                            Else
                                GoTo Ende
                            End If
                        ElseIf Version = "C2" And Not Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                            If Language = "D" Then
                                antwort = MessageBox.Show("Aktuelle Motorversion DMCI62" & vbCrLf & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            Else
                                antwort = MessageBox.Show("Current controller version is DMCI62" & vbCrLf & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            End If
                            If antwort = DialogResult.Yes Then
                                Motor(Motornummer, 0).Steuerung = "DMCI62"
                                lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                                lblStartfrequenz.Visible = False
                                lblEinheitStartfrequenz.Visible = False
                                txtStartfrequenz.Visible = False
                                lblSatzdurchgänge.Visible = True
                                txtSatzdurchgänge.Visible = True
                                lblSatzpause.Visible = True
                                txtSatzpause.Visible = True
                                lblEinheitSatzpause.Visible = True
                                mnuReglereinstellungen.Enabled = True
                                Motordaten_anzeigen()
                            Else
                                GoTo Ende
                            End If
                        End If

                        ' Betriebsmodus "3".
                        If Not Betriebsmodus_setzen(Motornummer, "3") Then
                            GoTo Ende
                        End If

                        ' Positionierart here uses only the two reference flags: "4" for external
                        ' and "3" for internal. The record's Positionierart "A" is not consulted,
                        ' so every other case sends "1".
                        If Motor(Motornummer, Satznummer).ReferenzfahrtExt Then
                            If Not Positionierart_setzen(Motornummer, "4") Then
                                GoTo Ende
                            End If
                        ElseIf Motor(Motornummer, Satznummer).ReferenzfahrtInt Then
                            If Not Positionierart_setzen(Motornummer, "3") Then
                                GoTo Ende
                            End If
                        Else
                            If Not Positionierart_setzen(Motornummer, "1") Then
                                GoTo Ende
                            End If
                        End If

                        '1. Schritte:
                        If Not Schritte_setzen(Motornummer, Motor(Motornummer, Satznummer).Schritte.ToString) Then
                            GoTo Ende
                        End If

                        If Not Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                            '2. Startfrequenzen:
                            If Not Startfrequenz_setzen(Motornummer, Motor(Motornummer, Satznummer).Startfrequenz.ToString) Then
                                GoTo Ende
                            End If
                        Else
                            ' For DMCI62 the start value again passes through an Integer, as in
                            ' mode P.
                            Startwinkel1 = Motor(Motornummer, Satznummer).Startfrequenz
                            If Not Startfrequenz_setzen(Motornummer, Startwinkel1.ToString) Then
                                GoTo Ende
                            End If
                        End If
                        '3. Maximalfrequenz  
                        If Not Maximalfrequenz_setzen(Motornummer, Motor(Motornummer, Satznummer).Maximalfrequenz1.ToString) Then
                            GoTo Ende
                        End If

                        ' Only mode F sends the second maximum frequency, Maximalfrequenz2, right
                        ' after the first.
                        If Not Maximalfrequenz2_setzen(Motornummer, Motor(Motornummer, Satznummer).Maximalfrequenz2.ToString) Then
                            GoTo Ende
                        End If

                        'Wiki: Parameter Motor Rampe  Erweiterung Rampenformeln
                        '4. Rampe
                        If Not Rampe_setzen(Motornummer, Motor(Motornummer, Satznummer).Rampe.ToString) Then
                            ' Mode F sends the stored ramp unchanged for every controller type,
                            ' including 1I, unlike modes P and D.
                            GoTo Ende
                        End If


                        '5. Richtung
                        If Motor(Motornummer, Satznummer).Richtung = "rechts" Then
                            If Not Richtung_setzen(Motornummer, "1") Then
                                GoTo Ende
                            End If
                        Else
                            If Not Richtung_setzen(Motornummer, "0") Then
                                GoTo Ende
                            End If
                        End If

                        'Fahrprofil durchführen
                        If Not Fahrprofil_starten(Motornummer) Then
                            GoTo Ende
                        End If

                        ' The trigger captions are set only when neither reference flag is set.
                        ' After a reference run, the button keeps its fresh-start caption.
                        If Not Motor(Motornummer, Satznummer).ReferenzfahrtExt And Not Motor(Motornummer, Satznummer).ReferenzfahrtInt Then

                            If Language = "D" Then
                                cmdSatztest.Text = "Trigger ein"
                                cmdDatenSpeichern.Text = "stopp"
                                ' The readout button is disabled while the trigger is pending. The
                                ' trigger branch re-enables it on both of its exits.
                                cmdDatenAuslesen.Enabled = False
                            Else
                                cmdSatztest.Text = "Trigger On"
                                cmdDatenSpeichern.Text = "Stop"
                                cmdDatenAuslesen.Enabled = False
                            End If
                        End If

                    End If

                ' Mode T, where the positioning mode is taken from the record number itself.
                Case "T"
                    'Abfrage ob Satz oder Programmierbetrieb
                    If Not Statusabfrage(Motornummer) Then
                        ' A False Statusabfrage resets the store button's caption, undoing the
                        ' "stopp"/"Stop" text that an earlier mode T start may have set, and
                        ' re-enables readout.
                        If Language = "D" Then
                            cmdDatenSpeichern.Text = "Daten speichern"
                        Else
                            cmdDatenSpeichern.Text = "Store Data"
                        End If
                        cmdDatenAuslesen.Enabled = True
                    Else
                        ' Version check as in the other modes. Here both the 1I and the C2
                        ' switches end the click early.
                        Version = Version_Auslesen(Motornummer)
                        If Version = "4I" And Not Motor(Motornummer, 0).Steuerung = "PD4-I-V1" Then
                            If Language = "D" Then
                                antwort = MessageBox.Show("Aktuelle Motorversion PD4-I-V1" & vbCrLf & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            Else
                                antwort = MessageBox.Show("Current controller version is PD4-I-V1" & vbCrLf & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            End If
                            If antwort = DialogResult.Yes Then
                                Motor(Motornummer, 0).Steuerung = "PD4-I-V1"
                                lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                                lblStartfrequenz.Visible = True
                                lblEinheitStartfrequenz.Visible = True
                                txtStartfrequenz.Visible = True
                                lblSatzdurchgänge.Visible = False
                                txtSatzdurchgänge.Visible = False
                                lblSatzpause.Visible = False
                                txtSatzpause.Visible = False
                                lblEinheitSatzpause.Visible = False
                                mnuReglereinstellungen.Enabled = False
                                Motordaten_anzeigen()
                            Else
                                GoTo Ende
                            End If
                        ElseIf Version = "4J" And Not Motor(Motornummer, 0).Steuerung = "PD4-I-V2" Then
                            If Language = "D" Then
                                antwort = MessageBox.Show("Aktuelle Motorversion PD4-I-V2" & vbCrLf & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            Else
                                antwort = MessageBox.Show("Current controller version is PD4-I-V2" & vbCrLf & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            End If
                            If antwort = DialogResult.Yes Then
                                Motor(Motornummer, 0).Steuerung = "PD4-I-V2"
                                lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                                lblStartfrequenz.Visible = True
                                lblEinheitStartfrequenz.Visible = True
                                txtStartfrequenz.Visible = True
                                lblSatzdurchgänge.Visible = True
                                txtSatzdurchgänge.Visible = True
                                lblSatzpause.Visible = True
                                txtSatzpause.Visible = True
                                lblEinheitSatzpause.Visible = True
                                mnuReglereinstellungen.Enabled = False
                                Motordaten_anzeigen()
                            Else
                                GoTo Ende
                            End If
                        ElseIf Version = "6J" And Not Motor(Motornummer, 0).Steuerung = "PD6-I" Then
                            If Language = "D" Then
                                antwort = MessageBox.Show("Aktuelle Motorversion PD6-I" & vbCrLf & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            Else
                                antwort = MessageBox.Show("Current controller version is PD6-I" & vbCrLf & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            End If
                            If antwort = DialogResult.Yes Then
                                Motor(Motornummer, 0).Steuerung = "PD6-I"
                                lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                                lblStartfrequenz.Visible = True
                                lblEinheitStartfrequenz.Visible = True
                                txtStartfrequenz.Visible = True
                                lblSatzdurchgänge.Visible = True
                                txtSatzdurchgänge.Visible = True
                                lblSatzpause.Visible = True
                                txtSatzpause.Visible = True
                                lblEinheitSatzpause.Visible = True
                                mnuReglereinstellungen.Enabled = False
                                Motordaten_anzeigen()
                            Else
                                GoTo Ende
                            End If
                        ElseIf Version = "1I" And Not Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
                            If Language = "D" Then
                                antwort = MessageBox.Show("Aktuelle Motorversion SMCI21-1" & vbCrLf & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            Else
                                antwort = MessageBox.Show("Current controller version is SMCI21-1" & vbCrLf & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            End If
                            If antwort = DialogResult.Yes Then
                                Motor(Motornummer, 0).Steuerung = "SMCI21-1"
                                lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                                lblStartfrequenz.Visible = True
                                lblEinheitStartfrequenz.Visible = True
                                txtStartfrequenz.Visible = True
                                lblSatzdurchgänge.Visible = False
                                txtSatzdurchgänge.Visible = False
                                lblSatzpause.Visible = False
                                txtSatzpause.Visible = False
                                lblEinheitSatzpause.Visible = False
                                mnuReglereinstellungen.Enabled = False
                                Motordaten_anzeigen()
                                ' Switching to the 1I type ends the click after Position_ein, as
                                ' in mode F.
                                Position_ein()
                                GoTo Ende
                            Else
                                GoTo Ende
                            End If
                        ElseIf Version = "C2" And Not Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                            If Language = "D" Then
                                antwort = MessageBox.Show("Aktuelle Motorversion DMCI62" & vbCrLf & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            Else
                                antwort = MessageBox.Show("Current controller version is DMCI62" & vbCrLf & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            End If
                            If antwort = DialogResult.Yes Then
                                Motor(Motornummer, 0).Steuerung = "DMCI62"
                                lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                                lblStartfrequenz.Visible = False
                                lblEinheitStartfrequenz.Visible = False
                                txtStartfrequenz.Visible = False
                                ' In mode T, adopting C2 hides the repetition and pause fields
                                ' too, unlike the C2 switch in the other modes. Position_ein then
                                ' runs and the click ends without a start.
                                lblSatzdurchgänge.Visible = False
                                txtSatzdurchgänge.Visible = False
                                lblSatzpause.Visible = False
                                txtSatzpause.Visible = False
                                lblEinheitSatzpause.Visible = False
                                mnuReglereinstellungen.Enabled = True
                                Motordaten_anzeigen()
                                Position_ein()
                                GoTo Ende
                            Else
                                GoTo Ende
                            End If
                        End If

                        ' Betriebsmodus "4".
                        If Not Betriebsmodus_setzen(Motornummer, "4") Then
                            GoTo Ende
                        End If
                        ' The record number itself is sent as the positioning mode, for example
                        ' Satznummer 2 sends "2". The reference flags and the record's
                        ' Positionierart are not used in this mode.
                        If Not Positionierart_setzen(Motornummer, Satznummer.ToString) Then
                            GoTo Ende
                        End If

                        '2. Startfrequenzen:
                        If Not Startfrequenz_setzen(Motornummer, Motor(Motornummer, Satznummer).Startfrequenz.ToString) Then
                            ' All controller types send Startfrequenz here, with no special case
                            ' for DMCI62.
                            GoTo Ende
                        End If
                        '3. Maximalfrequenz  
                        If Not Maximalfrequenz_setzen(Motornummer, Motor(Motornummer, Satznummer).Maximalfrequenz1.ToString) Then
                            GoTo Ende
                        End If

                        'Wiki: Parameter Motor Rampe  Erweiterung Rampenformeln
                        '4. Rampe
                        If Not Rampe_setzen(Motornummer, Motor(Motornummer, Satznummer).Rampe.ToString) Then
                            ' The ramp is sent unchanged for every type, as in mode F.
                            GoTo Ende
                        End If

                        '5. Richtung
                        If Motor(Motornummer, Satznummer).Richtung = "rechts" Then
                            ' Direction follows "rechts" as in modes D and F.
                            If Not Richtung_setzen(Motornummer, "1") Then
                                GoTo Ende
                            End If
                        Else
                            If Not Richtung_setzen(Motornummer, "0") Then
                                GoTo Ende
                            End If
                        End If
                        'Fahrprofil durchführen
                        If Not Fahrprofil_starten(Motornummer) Then
                            ' After a failed start, the captions stay as they were.
                            GoTo Ende
                        End If

                        ' Only records 1 and 2 (or lower numbers) turn the store button into a
                        ' stop button and disable readout. From record 3 upward, the captions stay
                        ' unchanged after the start.
                        If Satznummer < 3 Then
                            If Language = "D" Then
                                cmdDatenSpeichern.Text = "stopp"
                            Else
                                cmdDatenSpeichern.Text = "Stop"
                            End If
                            ' Readout stays disabled until a later click finds Statusabfrage False
                            ' and enables it again.
                            cmdDatenAuslesen.Enabled = False
                        End If

                    End If

            End Select
        End If

' Common exit for every path, whether it succeeded, was declined, hit the frequency ceiling or had
' a failed setter.
Ende:
        ' Close is called only when the port is open, which skips the case where Open itself
        ' failed at the start of the handler.
        If Com.IsOpen Then
            Com.Close()
        End If

    End Sub

End Class
