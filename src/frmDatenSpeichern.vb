' Writes a motor's stored parameter sets to the connected controller over a serial port while a
' progress bar counts each step. Daten_Speichern opens the port, checks the motor's status and
' compares the version the device reports with the controller type stored for that motor. It then
' writes every set for the current operating mode and stores each one on the device. The device
' calls are wrapped in a Boolean check; the first call that returns False ends the work, and the
' port is closed at one shared exit label. Between writes, Timer2 sets the form's Time flag, and
' the loops wait on that flag.
Option Explicit On
Public Class frmDatenSpeichern
    ''' <summary>
    ''' Wait flag shared by Timer2_Tick and Daten_Speichern. It is cleared before each wait and set
    ''' by the next timer tick. This lets the write loops pause for one timer interval while
    ''' Application.DoEvents keeps the form responsive.
    ''' </summary>
    Dim Time As Boolean

#Region "Standard Form-Prozeduren"
    Private Shared FormDefInstance As frmDatenSpeichern
    Private Shared InitializingInstance As Boolean = False
    ''' <summary>
    ''' Lazily created shared form instance. A new form is built when none exists or the previous
    ''' one was disposed, so callers can always use DefInstance after the form has been closed.
    ''' InitializingInstance is True only while that constructor runs. The setter replaces the
    ''' instance without any check.
    ''' </summary>
    Public Shared Property DefInstance() As frmDatenSpeichern
        Get
            If FormDefInstance Is Nothing OrElse FormDefInstance.IsDisposed Then
                InitializingInstance = True
                FormDefInstance = New frmDatenSpeichern
                InitializingInstance = False
            End If
            Return FormDefInstance
        End Get
        Set(ByVal Value As frmDatenSpeichern)
            FormDefInstance = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Ends the current busy-wait in Daten_Speichern. The loop stops and disables Timer2 itself
    ''' once the flag is True, so only the first tick after a reset matters.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Time = True
    End Sub

    ''' <summary>
    ''' Programs every parameter set of motor Motornummer into the controller and stores the sets
    ''' there. It reads the global Motor table, where index 0 holds motor-wide settings such as
    ''' Steuerung and Betriebsmodus, and indexes 1 and up hold the individual sets. It uses Language
    ''' to choose German or English texts and Com for the serial link. The method has no return
    ''' value; failures only end the work early.
    ''' </summary>
    Sub Daten_Speichern()
        Dim Indexwert As Integer
        Dim EingangsparameterStartfrequenz As Integer
        Dim EingangsparameterSatzpause As Integer
        Dim Motorversion As String
        Dim result As Integer


        ' Only "D" selects German texts; any other Language value falls back to English.
        If Language = "D" Then
            frmDatenSpeichern.DefInstance.Text = "Daten werden gespeichert"
        Else
            frmDatenSpeichern.DefInstance.Text = "Store Data"

        End If
        Try
            ' The timeout is set before Open so it is in effect for every exchange the helper
            ' calls make later.
            Com.Timeout = 2000
            ' Opens at 19200 baud, 8 data bits, no parity, one stop bit, with a 4096 buffer. Any
            ' exception here is reported and the method exits through Ende.
            Com.Open(Com.Port, 19200, 8, Rs232.DataParity.Parity_None, Rs232.DataStopBit.StopBit_1, 4096)
        Catch ex As Exception
            If Language = "D" Then
                MessageBox.Show("Die angegebene Schnittstelle ist nicht verfügbar!" & vbCr & "Bitte überprüfen Sie die Kommunikationseinstellungen.", "Stepper-Control", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            Else
                MessageBox.Show("The specified COM port is not available!" & vbCr & "Please check the communication settings.", "Stepper-Control", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)

            End If

            ' The port was not opened, so Ende's IsOpen check skips the Close.
            GoTo Ende

        End Try
        ' Stops before anything is written when the status query fails. The port is still closed
        ' at Ende.
        If Statusabfrage(Motornummer) = False Then GoTo Ende
        ' The version string read from the device is compared in the If/ElseIf chain below against
        ' the Steuerung stored for this motor. Each known string maps to one controller name. On a
        ' mismatch the user may adopt the device's type; choosing No cancels the whole save. An
        ' unknown string or a match skips the chain and saves with the stored type.
        Motorversion = Version_Auslesen(Motornummer)
        'Is eine andere Motorversion angeschlossen?
        If Motorversion = "4I" And Not Motor(Motornummer, 0).Steuerung = "PD4-I-V1" Then
            If Language = "D" Then
                result = MessageBox.Show("Aktuelle Motorversion PD4-I-V1" & vbCrLf & "Version ändern?", "Stepper-Control", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                result = MessageBox.Show("Current controller version is PD4-I-V1" & vbCrLf & "Change version?", "Stepper-Control", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If
            ' Adopting the type updates the main form's caption and the fields that apply to that
            ' controller, then redisplays the motor data. This happens before any set is written.
            ' Later checks of Steuerung in this method therefore already see the new value.
            If result = vbYes Then
                Motor(Motornummer, 0).Steuerung = "PD4-I-V1"
                frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                frmHauptmenue.DefInstance.lblStartfrequenz.Visible = True
                frmHauptmenue.DefInstance.lblEinheitStartfrequenz.Visible = True
                frmHauptmenue.DefInstance.txtStartfrequenz.Visible = True
                frmHauptmenue.DefInstance.mnuReglereinstellungen.Enabled = False
                frmHauptmenue.DefInstance.lblSatzdurchgänge.Visible = False
                frmHauptmenue.DefInstance.txtSatzdurchgänge.Visible = False
                frmHauptmenue.DefInstance.lblSatzpause.Visible = False
                frmHauptmenue.DefInstance.txtSatzpause.Visible = False
                frmHauptmenue.DefInstance.lblEinheitSatzpause.Visible = False
                ' This type shows the start frequency and hides the set repetition and set pause
                ' fields.
                frmHauptmenue.DefInstance.Motordaten_anzeigen()
            Else : GoTo Ende
            End If
        ElseIf Motorversion = "4J" And Not Motor(Motornummer, 0).Steuerung = "PD4-I-V2" Then
            If Language = "D" Then
                result = MessageBox.Show("Aktuelle Motorversion PD4-I-V2" & vbCrLf & "Version ändern?", "Stepper-Control", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                result = MessageBox.Show("Current controller version is PD4-I-V2" & vbCrLf & "Change version?", "Stepper-Control", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            End If
            If result = vbYes Then
                Motor(Motornummer, 0).Steuerung = "PD4-I-V2"
                frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                frmHauptmenue.DefInstance.lblStartfrequenz.Visible = True
                frmHauptmenue.DefInstance.lblEinheitStartfrequenz.Visible = True
                frmHauptmenue.DefInstance.txtStartfrequenz.Visible = True
                frmHauptmenue.DefInstance.mnuReglereinstellungen.Enabled = False
                frmHauptmenue.DefInstance.lblSatzdurchgänge.Visible = True
                frmHauptmenue.DefInstance.txtSatzdurchgänge.Visible = True
                frmHauptmenue.DefInstance.lblSatzpause.Visible = True
                frmHauptmenue.DefInstance.txtSatzpause.Visible = True
                frmHauptmenue.DefInstance.lblEinheitSatzpause.Visible = True
                ' This type shows both the start frequency and the set repetition and pause
                ' fields.
                frmHauptmenue.DefInstance.Motordaten_anzeigen()
            Else : GoTo Ende
            End If
        ElseIf Motorversion = "6J" And Not Motor(Motornummer, 0).Steuerung = "PD6-I" Then
            If Language = "D" Then
                result = MessageBox.Show("Aktuelle Motorversion PD6-I" & vbCrLf & "Version ändern?", "Stepper-Control", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                result = MessageBox.Show("Current controller version is PD6-I" & vbCrLf & "Change version?", "Stepper-Control", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            End If
            If result = vbYes Then
                Motor(Motornummer, 0).Steuerung = "PD6-I"
                frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                frmHauptmenue.DefInstance.lblStartfrequenz.Visible = True
                frmHauptmenue.DefInstance.lblEinheitStartfrequenz.Visible = True
                frmHauptmenue.DefInstance.txtStartfrequenz.Visible = True
                frmHauptmenue.DefInstance.mnuReglereinstellungen.Enabled = False
                frmHauptmenue.DefInstance.lblSatzdurchgänge.Visible = True
                frmHauptmenue.DefInstance.txtSatzdurchgänge.Visible = True
                frmHauptmenue.DefInstance.lblSatzpause.Visible = True
                frmHauptmenue.DefInstance.txtSatzpause.Visible = True
                frmHauptmenue.DefInstance.lblEinheitSatzpause.Visible = True

                ' Same field layout as the previous branch, only the stored type name differs.
                frmHauptmenue.DefInstance.Motordaten_anzeigen()
            Else : GoTo Ende
            End If
        ElseIf Motorversion = "C2" And Not Motor(Motornummer, 0).Steuerung = "DMCI62" Then
            If Language = "D" Then
                result = MessageBox.Show("Aktuelle Motorversion DMCI62" & vbCrLf & "Version ändern?", "Stepper-Control", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                result = MessageBox.Show("Current controller version is DMCI62" & vbCrLf & "Change version?", "Stepper-Control", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If
            If result = vbYes Then
                ' Besides the type, this branch also sets the speed unit. It is the only branch
                ' that changes a second motor-wide field.
                Motor(Motornummer, 0).Steuerung = "DMCI62"
                'Änderung in Version 5407 bzw. 5437
                Motor(Motornummer, 0).EinheitGeschwindigkeit = "U/min"
                frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                ' This type hides the start frequency, enables the controller settings menu and
                ' shows the set repetition and pause fields.
                frmHauptmenue.DefInstance.lblStartfrequenz.Visible = False
                frmHauptmenue.DefInstance.lblEinheitStartfrequenz.Visible = False
                frmHauptmenue.DefInstance.txtStartfrequenz.Visible = False
                frmHauptmenue.DefInstance.mnuReglereinstellungen.Enabled = True
                frmHauptmenue.DefInstance.lblSatzdurchgänge.Visible = True
                frmHauptmenue.DefInstance.txtSatzdurchgänge.Visible = True
                frmHauptmenue.DefInstance.lblSatzpause.Visible = True
                frmHauptmenue.DefInstance.txtSatzpause.Visible = True
                frmHauptmenue.DefInstance.lblEinheitSatzpause.Visible = True

                frmHauptmenue.DefInstance.Motordaten_anzeigen()
            Else : GoTo Ende
            End If
        ElseIf Motorversion = "1I" And Not Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
            If Language = "D" Then
                result = MessageBox.Show("Aktuelle Motorversion SMCI21-1" & vbCrLf & "Version ändern?", "Stepper-Control", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                result = MessageBox.Show("Current controller version is SMCI21-1" & vbCrLf & "Change version?", "Stepper-Control", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If
            If result = vbYes Then
                ' Same field layout as the first branch: start frequency shown, set repetition and
                ' pause fields hidden.
                Motor(Motornummer, 0).Steuerung = "SMCI21-1"
                frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                frmHauptmenue.DefInstance.lblStartfrequenz.Visible = True
                frmHauptmenue.DefInstance.lblEinheitStartfrequenz.Visible = True
                frmHauptmenue.DefInstance.txtStartfrequenz.Visible = True
                frmHauptmenue.DefInstance.mnuReglereinstellungen.Enabled = False
                frmHauptmenue.DefInstance.lblSatzdurchgänge.Visible = False
                frmHauptmenue.DefInstance.txtSatzdurchgänge.Visible = False
                frmHauptmenue.DefInstance.lblSatzpause.Visible = False
                frmHauptmenue.DefInstance.txtSatzpause.Visible = False
                frmHauptmenue.DefInstance.lblEinheitSatzpause.Visible = False
                frmHauptmenue.DefInstance.Motordaten_anzeigen()
            Else : GoTo Ende
            End If
        End If
        ' The operating mode decides the mode code sent, the number of sets (16, 16, 8 or 4) and
        ' which values are written per set. Each progress bar maximum equals the number of
        ' increments per set times the set count. A mode value matching none of the cases writes
        ' nothing and goes straight to Ende.
        Select Case Motor(Motornummer, 0).Betriebsmodus
            Case "P"
                ProgressBar1.Minimum = 0
                ' 8 progress steps per set over 16 sets gives a maximum of 128.
                ProgressBar1.Maximum = 8 * 16
                ' A failed mode change ends the whole method. A failure inside the loop only
                ' leaves the loop, and control then falls through to Ende as well.
                If Not Betriebsmodus_setzen(Motornummer, "1") Then GoTo Ende
                'Alle Sätze durchgehen und Daten schreiben
                For Indexwert = 1 To 16
                    ' The positioning type follows a fixed priority: external reference gives "4",
                    ' internal reference gives "3", positioning type "A" gives "2", and anything
                    ' else gives "1". A set with both reference flags is sent as "4".
                    If Motor(Motornummer, Indexwert).ReferenzfahrtExt Then
                        If Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
                            ' For this controller an external reference also rewrites the
                            ' motor-wide limit switch behaviour in the table and sends limit
                            ' switch type "1" before the positioning type. A short 20-interval
                            ' wait follows.
                            Motor(Motornummer, 0).EndschalterverhaltenInt = "FreiRück"
                            If Not Endschaltertyp_setzen(Motornummer, "1") Then Exit For
                            'Warten, bis speichern erfolgt ist, für Motorversion SMCI21-1
                            Time = False
                            Me.Timer2.Interval = 20
                            Me.Timer2.Enabled = True
                            Me.Timer2.Start()
                            Do While Time = False
                                Application.DoEvents()
                            Loop
                            Me.Timer2.Stop()
                            Me.Timer2.Enabled = False
                        End If
                        ' For the other controllers only the positioning type "4" is sent.
                        If Not Positionierart_setzen(Motornummer, "4") Then Exit For
                    ElseIf Motor(Motornummer, Indexwert).ReferenzfahrtInt Then
                        If Not Positionierart_setzen(Motornummer, "3") Then Exit For
                    ElseIf Motor(Motornummer, Indexwert).Positionierart = "A" Then
                        If Not Positionierart_setzen(Motornummer, "2") Then Exit For
                    Else
                        If Not Positionierart_setzen(Motornummer, "1") Then Exit For
                    End If
                    ' The progress bar is advanced only after each write succeeds. After an early
                    ' exit, it shows how far the save got.
                    ProgressBar1.Value = ProgressBar1.Value + 1
                    If Not Schritte_setzen(Motornummer, Motor(Motornummer, Indexwert).Schritte.ToString) Then Exit For
                    ProgressBar1.Value = ProgressBar1.Value + 1
                    ' Every controller receives the start frequency. For DMCI62 the value is first
                    ' stored in the Integer local and sent as that local's text.
                    If Not Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                        If Not Startfrequenz_setzen(Motornummer, Motor(Motornummer, Indexwert).Startfrequenz.ToString) Then Exit For
                    Else
                        '04.07.03
                        EingangsparameterStartfrequenz = Motor(Motornummer, Indexwert).Startfrequenz
                        If Not Startfrequenz_setzen(Motornummer, EingangsparameterStartfrequenz.ToString) Then Exit For
                    End If
                    ProgressBar1.Value = ProgressBar1.Value + 1
                    If Not Maximalfrequenz_setzen(Motornummer, Motor(Motornummer, Indexwert).Maximalfrequenz1.ToString) Then Exit For
                    ProgressBar1.Value = ProgressBar1.Value + 1
                    ' For SMCI21-1 the ramp value is sent inverted against 256. For example, a
                    ' stored Rampe of 56 is sent as "200". The other controllers get the stored
                    ' value unchanged.
                    If Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
                        '02.04.03
                        If Not Rampe_setzen(Motornummer, (256 - Motor(Motornummer, Indexwert).Rampe).ToString) Then Exit For
                    Else
                        '04.07.03
                        If Not Rampe_setzen(Motornummer, Motor(Motornummer, Indexwert).Rampe.ToString) Then Exit For
                    End If
                    ProgressBar1.Value = ProgressBar1.Value + 1
                    ' Only the exact text "rechts" sends direction "1"; any other value, including
                    ' an empty one, sends "0".
                    If Motor(Motornummer, Indexwert).Richtung = "rechts" Then
                        If Not Richtung_setzen(Motornummer, "1") Then Exit For
                    Else
                        If Not Richtung_setzen(Motornummer, "0") Then Exit For
                    End If
                    ProgressBar1.Value = ProgressBar1.Value + 1
                    ' The reversal flag is sent as "1" or "0".
                    If Motor(Motornummer, Indexwert).Richtungsumkehr Then
                        If Not Richtungsumkehr_setzen(Motornummer, "1") Then Exit For
                    Else
                        If Not Richtungsumkehr_setzen(Motornummer, "0") Then Exit For
                    End If
                    ProgressBar1.Value = ProgressBar1.Value + 1
                    ' This test uses the version string read from the device, not the stored
                    ' Steuerung, so it is unaffected by the user's answer to the type prompt.
                    If Motorversion = "4J" Or Motorversion = "6J" Or Motorversion = "C2" Then
                        If Not Satzwiederholungen_setzen(Motornummer, Motor(Motornummer, Indexwert).Satzdurchgänge.ToString) Then Exit For
                        'Referenziert auf Ganzzahl von 0 bis 255 
                        EingangsparameterSatzpause = CInt(Motor(Motornummer, Indexwert).Satzpause / 0.1)
                        ' The pause is scaled to tenths. For example, a Satzpause of 2.5 becomes
                        ' 25 and is sent as "25". CInt rounds halves to even, so 0.25 becomes 2.
                        If Not Satzpause_setzen(Motornummer, EingangsparameterSatzpause.ToString) Then Exit For
                    End If
                    ' Stores the values just written under set number Indexwert on the device.
                    ' This save must come after all of that set's parameters are written.
                    If Not Satz_Speichern(Motornummer, Indexwert.ToString) Then Exit For
                    ProgressBar1.Value = ProgressBar1.Value + 1
                    ' Time is reset before the timer starts, so a tick left over from an earlier
                    ' wait cannot end this wait early.
                    Time = False
                    'Warten, bis speichern erfolgt ist
                    If Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
                        ' SMCI21-1 gets a 1000 interval after each save, the other controllers
                        ' 100. The next set's writes begin only after this pause.
                        Me.Timer2.Interval = 1000
                    Else
                        Me.Timer2.Interval = 100
                    End If
                    Me.Timer2.Enabled = True
                    Me.Timer2.Start()
                    Do While Time = False
                        Application.DoEvents()
                    Loop
                    Me.Timer2.Stop()
                    Me.Timer2.Enabled = False
                Next Indexwert
            ' Direct mode sends no step count and always positioning type "1". It uses 6 progress
            ' steps per set over 16 sets, a maximum of 96.
            Case "D"
                ProgressBar1.Minimum = 0
                ProgressBar1.Maximum = 6 * 16
                If Not Betriebsmodus_setzen(Motornummer, "2") Then GoTo Ende
                'Alle Sätze durchgehen und Daten schreiben
                For Indexwert = 1 To 16
                    If Not Positionierart_setzen(Motornummer, "1") Then Exit For
                    ProgressBar1.Value = ProgressBar1.Value + 1
                    ' DMCI62 skips the start frequency in this mode. The progress bar still
                    ' advances, so the count stays at 6 per set.
                    If Not Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                        If Not Startfrequenz_setzen(Motornummer, Motor(Motornummer, Indexwert).Startfrequenz.ToString) Then Exit For
                    End If
                    ProgressBar1.Value = ProgressBar1.Value + 1
                    If Not Maximalfrequenz_setzen(Motornummer, Motor(Motornummer, Indexwert).Maximalfrequenz1.ToString) Then Exit For
                    ProgressBar1.Value = ProgressBar1.Value + 1
                    ' Same inversion against 256 for SMCI21-1 as in mode "P".
                    If Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
                        '02.04.03
                        If Not Rampe_setzen(Motornummer, (256 - Motor(Motornummer, Indexwert).Rampe).ToString) Then Exit For
                    Else
                        '03.2.03
                        If Not Rampe_setzen(Motornummer, Motor(Motornummer, Indexwert).Rampe.ToString) Then Exit For
                    End If
                    ProgressBar1.Value = ProgressBar1.Value + 1
                    If Motor(Motornummer, Indexwert).Richtung = "rechts" Then
                        If Not Richtung_setzen(Motornummer, "1") Then Exit For
                    Else
                        If Not Richtung_setzen(Motornummer, "0") Then Exit For
                    End If
                    ProgressBar1.Value = ProgressBar1.Value + 1
                    ' Saves the set under its index number, then waits 1000 for SMCI21-1 or 100
                    ' otherwise.
                    If Not Satz_Speichern(Motornummer, Indexwert.ToString) Then Exit For
                    ProgressBar1.Value = ProgressBar1.Value + 1
                    Time = False
                    'Warten, bis speichern erfolgt ist
                    If Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
                        Me.Timer2.Interval = 1000
                    Else
                        Me.Timer2.Interval = 100
                    End If
                    Me.Timer2.Enabled = True
                    Me.Timer2.Start()
                    Do While Time = False
                        Application.DoEvents()
                    Loop
                    Me.Timer2.Stop()
                    Me.Timer2.Enabled = False
                Next Indexwert
            ' This mode writes 8 sets and sends a second maximum frequency. It has no positioning
            ' type "A" and no SMCI21-1 ramp inversion. With 8 progress steps per set the maximum
            ' is 64.
            Case "F"
                ProgressBar1.Minimum = 0
                ProgressBar1.Maximum = 8 * 8
                If Not Betriebsmodus_setzen(Motornummer, "3") Then GoTo Ende
                'Alle Sätze durchgehen und Daten schreiben
                For Indexwert = 1 To 8
                    ' External reference takes priority over internal reference. Without either,
                    ' "1" is sent.
                    If Motor(Motornummer, Indexwert).ReferenzfahrtExt Then
                        If Not Positionierart_setzen(Motornummer, "4") Then Exit For
                    ElseIf Motor(Motornummer, Indexwert).ReferenzfahrtInt Then
                        If Not Positionierart_setzen(Motornummer, "3") Then Exit For
                    Else
                        If Not Positionierart_setzen(Motornummer, "1") Then Exit For
                    End If
                    ProgressBar1.Value = ProgressBar1.Value + 1
                    If Not Schritte_setzen(Motornummer, Motor(Motornummer, Indexwert).Schritte.ToString) Then Exit For
                    ProgressBar1.Value = ProgressBar1.Value + 1
                    If Not Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                        If Not Startfrequenz_setzen(Motornummer, Motor(Motornummer, Indexwert).Startfrequenz.ToString) Then Exit For
                    Else
                        '03.02.03
                        EingangsparameterStartfrequenz = Motor(Motornummer, Indexwert).Startfrequenz
                        If Not Startfrequenz_setzen(Motornummer, EingangsparameterStartfrequenz.ToString) Then Exit For
                    End If
                    ProgressBar1.Value = ProgressBar1.Value + 1
                    If Not Maximalfrequenz_setzen(Motornummer, Motor(Motornummer, Indexwert).Maximalfrequenz1.ToString) Then Exit For
                    ProgressBar1.Value = ProgressBar1.Value + 1
                    ' The second maximum frequency is written only in this mode.
                    If Not Maximalfrequenz2_setzen(Motornummer, Motor(Motornummer, Indexwert).Maximalfrequenz2.ToString) Then Exit For
                    ProgressBar1.Value = ProgressBar1.Value + 1
                    ' The ramp is sent unchanged for every controller here.
                    If Not Rampe_setzen(Motornummer, Motor(Motornummer, Indexwert).Rampe.ToString) Then Exit For
                    ProgressBar1.Value = ProgressBar1.Value + 1
                    If Motor(Motornummer, Indexwert).Richtung = "rechts" Then
                        If Not Richtung_setzen(Motornummer, "1") Then Exit For
                    Else
                        If Not Richtung_setzen(Motornummer, "0") Then Exit For
                    End If
                    ProgressBar1.Value = ProgressBar1.Value + 1
                    If Not Satz_Speichern(Motornummer, Indexwert.ToString) Then Exit For
                    ProgressBar1.Value = ProgressBar1.Value + 1
                    Time = False
                    'Warten, bis speichern erfolgt ist
                    Me.Timer2.Interval = 100
                    Me.Timer2.Enabled = True
                    Me.Timer2.Start()
                    Do While Time = False
                        Application.DoEvents()
                    Loop
                    Me.Timer2.Stop()
                    Me.Timer2.Enabled = False
                Next Indexwert
            ' This mode writes 4 sets with no positioning type and no step count. With 5 progress
            ' steps per set the maximum is 20.
            Case "T"
                ProgressBar1.Minimum = 0
                ProgressBar1.Maximum = 5 * 4
                If Not Betriebsmodus_setzen(Motornummer, "4") Then GoTo Ende
                'Alle Sätze durchgehen und Daten schreiben
                For Indexwert = 1 To 4
                    ' The start frequency is sent for every controller here, including DMCI62.
                    If Not Startfrequenz_setzen(Motornummer, Motor(Motornummer, Indexwert).Startfrequenz.ToString) Then Exit For
                    ProgressBar1.Value = ProgressBar1.Value + 1
                    If Not Maximalfrequenz_setzen(Motornummer, Motor(Motornummer, Indexwert).Maximalfrequenz1.ToString) Then Exit For
                    ProgressBar1.Value = ProgressBar1.Value + 1
                    If Not Rampe_setzen(Motornummer, Motor(Motornummer, Indexwert).Rampe.ToString) Then Exit For
                    ProgressBar1.Value = ProgressBar1.Value + 1
                    If Motor(Motornummer, Indexwert).Richtung = "rechts" Then
                        If Not Richtung_setzen(Motornummer, "1") Then Exit For
                    Else
                        If Not Richtung_setzen(Motornummer, "0") Then Exit For
                    End If
                    ProgressBar1.Value = ProgressBar1.Value + 1
                    ' Each set is saved under its index number 1 to 4, followed by a fixed wait of
                    ' 100.
                    If Not Satz_Speichern(Motornummer, Indexwert.ToString) Then Exit For
                    ProgressBar1.Value = ProgressBar1.Value + 1
                    Time = False
                    'Warten, bis speichern erfolgt ist
                    Me.Timer2.Interval = 100
                    Me.Timer2.Enabled = True
                    Me.Timer2.Start()
                    Do While Time = False
                        Application.DoEvents()
                    Loop
                    Me.Timer2.Stop()
                    Me.Timer2.Enabled = False
                Next Indexwert
        End Select
' Every path ends here: a failed open, a failed status check, a declined type change, a failed
' mode change, a failed write or a completed save.
Ende:
        ' Close is only attempted when the port is actually open. After a failed Open the port is
        ' not open, so nothing is closed.
        If Com.IsOpen Then Com.Close()
    End Sub
End Class
