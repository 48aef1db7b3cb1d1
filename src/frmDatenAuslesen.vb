' Reads a motor controller's full parameter set over the serial port and copies it into the shared
' Motor array and the main menu form. Daten_Auslesen opens Com and checks the motor with
' Statusabfrage. It then compares the version code from Version_Auslesen with the stored
' controller type and reads one numbered register after another through Adresse_Auslesen, turning
' each three-digit reply into a stored setting. Row 0 of Motor for the current Motornummer holds
' motor-wide settings, and rows 1 to 16 hold the sixteen positioning records. A "Fehler" reply, a
' refused type change or an unavailable port jumps to Exit_Sub, which closes the port, so values
' already written by a failed readout stay in place.
Option Strict Off
Option Explicit On 
Imports System.Threading
Partial Public Class frmDatenAuslesen

#Region "Upgrade Support "
    ''' <summary>
    ''' Cached default form shared by every caller of DefInstance; it is replaced by a fresh form
    ''' once the cached one has been disposed.
    ''' </summary>
    Private Shared FormDefInstance As frmDatenAuslesen
    ''' <summary>
    ''' True only while the DefInstance getter is running the constructor of a new form, false at
    ''' all other times.
    ''' </summary>
    Private Shared InitializingInstance As Boolean
    ''' <summary>
    ''' Lazily creates the default form on first read and again after the cached form is disposed,
    ''' so callers can reach a live instance. The setter only replaces the cached reference and does
    ''' nothing to the previous form.
    ''' </summary>
    Public Shared Property DefInstance() As frmDatenAuslesen
        Get
            If FormDefInstance Is Nothing OrElse FormDefInstance.IsDisposed Then
                InitializingInstance = True
                FormDefInstance = New frmDatenAuslesen()
                InitializingInstance = False
            End If
            DefInstance = FormDefInstance
        End Get
        Set(ByVal Value As frmDatenAuslesen)
            FormDefInstance = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Order matters here. The version check runs first because the stored controller type it may
    ''' change decides which registers are skipped and how replies are scaled further down. The
    ''' motor-wide values are read before the sixteen positioning records, and the registers from
    ''' 226 upward come last.
    ''' </summary>
    Public Sub Daten_Auslesen()

        ' The title language follows the global Language flag: "D" selects German, and any other
        ' value selects English.
        If Language = "D" Then
            DefInstance.Text = "Daten werden ausgelesen"
        Else
            DefInstance.Text = "Readout Data"
        End If

        'Motorinformationen auslesen
        'Motorinfos:
        'Motorsteuerung
        'Betriebsmodi
        'IstPosition

        Dim Tmp_Antwort, Tmp_Version, Adresse As String
        Dim Antwort As Integer
        Dim Phasenstrom, Stromabsenkung As Integer
        Dim Tmp_Index, Tmp_Zahl As Integer
        Dim Tmp_Position As Double
        Dim Tmp_Adresse As Integer
        Dim Tmp_Langzeit As Integer

        'Schnittstelle öffnen
        Try
            ' The port is opened with 19200 baud, 8 data bits, no parity, one stop bit and a 4096
            ' buffer. Any exception thrown while setting the timeout or opening lands in the Catch
            ' below.
            Com.Timeout = 2000

            ' Eigenschaften der Schnittstelle vergeben
            Com.Open(Com.Port, 19200, 8, Rs232.DataParity.Parity_None, Rs232.DataStopBit.StopBit_1, 4096)
        Catch ex As Exception
            ' The OK/Cancel result of the dialog is not evaluated; either button ends the readout
            ' through Exit_Sub, which closes the port only if it actually opened.
            If Language = "D" Then
                MessageBox.Show("Die angegebene Schnittstelle ist nicht verfügbar!" & vbCr & "Bitte überprüfen Sie die Kommunikationseinstellungen.", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)
            Else
                MessageBox.Show("The specified COM port is not available!" & vbCr & "Please check the communication settings.", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)
            End If
            GoTo Exit_Sub
        End Try

        ' A failed status query aborts before the progress bar is prepared, so no register is read
        ' at all.
        If Statusabfrage(Motornummer) = False Then
            GoTo Exit_Sub
        End If

        ProgressBar1.Minimum = 0
        ' The maximum of 173 is 13 steps before the record loop plus 10 steps for each of the 16
        ' records. With the 1I controller type the second maximum frequency is not read, so each
        ' record adds only 9 steps and the bar ends at 157.
        ProgressBar1.Maximum = 173

        ' The version code read from the device drives two things: the type comparison below, and
        ' later whether each positioning record includes block pause and block count registers.
        Tmp_Version = Version_Auslesen(Motornummer)

        ' Each branch runs only when the device's version code (4I, 4J, 6J, C2 or 1I) disagrees
        ' with the stored controller type. If the user confirms, the stored type and the main menu
        ' fields switch to match. If not, the whole readout stops, because later steps pick
        ' registers and scalings by the stored type.
        If Tmp_Version = "4I" And Motor(Motornummer, 0).Steuerung <> "PD4-I-V1" Then

            If Language = "D" Then
                Antwort = MessageBox.Show("Aktuelle Motorversion PD4-I-V1" & vbCrLf & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                Antwort = MessageBox.Show("Current controller version is PD4-I-V1" & vbCrLf & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If

            ' For version 4I the start frequency fields are shown, the controller settings menu is
            ' disabled and the block pause and block count fields are hidden. Motordaten_anzeigen
            ' is then called on the main menu.
            If Antwort = vbYes Then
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

                frmHauptmenue.DefInstance.Motordaten_anzeigen()
            Else
                GoTo Exit_Sub
            End If
        ElseIf Tmp_Version = "4J" And Motor(Motornummer, 0).Steuerung <> "PD4-I-V2" Then
            If Language = "D" Then
                Antwort = MessageBox.Show("Aktuelle Motorversion PD4-I-V2" & vbCrLf & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                Antwort = MessageBox.Show("Current controller version is PD4-I-V2" & vbCrLf & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If

            ' Version 4J uses the same layout as 4I except that the block pause and block count
            ' fields are shown.
            If Antwort = vbYes Then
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

                frmHauptmenue.DefInstance.Motordaten_anzeigen()
            Else
                GoTo Exit_Sub
            End If
        ElseIf Tmp_Version = "6J" And Motor(Motornummer, 0).Steuerung <> "PD6-I" Then
            If Language = "D" Then
                Antwort = MessageBox.Show("Aktuelle Motorversion PD6-I" & vbCrLf & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                Antwort = MessageBox.Show("Current controller version is PD6-I" & vbCrLf & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If

            ' Version 6J gets exactly the same field layout as 4J.
            If Antwort = vbYes Then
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

                frmHauptmenue.DefInstance.Motordaten_anzeigen()
            Else
                GoTo Exit_Sub
            End If
        ElseIf Tmp_Version = "C2" And Motor(Motornummer, 0).Steuerung <> "DMCI62" Then
            If Language = "D" Then
                Antwort = MessageBox.Show("Aktuelle Motorversion DMCI62" & vbCrLf & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                Antwort = MessageBox.Show("Current controller version is DMCI62" & vbCrLf & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If

            ' C2 is the only branch that hides the start frequency, enables the controller
            ' settings menu and forces the speed unit to "U/min".
            If Antwort = vbYes Then
                Motor(Motornummer, 0).Steuerung = "DMCI62"

                Motor(Motornummer, 0).EinheitGeschwindigkeit = "U/min"

                frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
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
            Else
                GoTo Exit_Sub
            End If
        ElseIf Tmp_Version = "1I" And Motor(Motornummer, 0).Steuerung <> "SMCI21-1" Then
            If Language = "D" Then
                Antwort = MessageBox.Show("Aktuelle Motorversion SMCI21-1" & vbCrLf & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                Antwort = MessageBox.Show("Current controller version is SMCI21-1" & vbCrLf & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If

            ' Version 1I gets the same field layout as 4I.
            If Antwort = vbYes Then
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
            Else
                GoTo Exit_Sub
            End If
        End If


        ProgressBar1.Value += 1

        ' Register 002 holds the operating mode: codes 001 to 004 map to P, D, F and T, and any
        ' other reply leaves the stored mode unchanged.
        Tmp_Antwort = Adresse_Auslesen(Motornummer, "002")

        If Tmp_Antwort = "Fehler" Then
            GoTo Exit_Sub
        End If

        Select Case Tmp_Antwort
            Case "001"

                Motor(Motornummer, 0).Betriebsmodus = "P"

            Case "002"

                Motor(Motornummer, 0).Betriebsmodus = "D"

            Case "003"


                Motor(Motornummer, 0).Betriebsmodus = "F"

            Case "004"

                Motor(Motornummer, 0).Betriebsmodus = "T"

        End Select

        ProgressBar1.Value += 1

        ' Step mode (000), phase current (003) and current reduction (004) are read only for types
        ' other than C2. For C2 the stored values stay as they were, and only the progress bar
        ' advances.
        If Motor(Motornummer, 0).Steuerung <> "DMCI62" Then

            'Schritmodus auslesen
            Tmp_Antwort = Adresse_Auslesen(Motornummer, "000")

            If Tmp_Antwort = "Fehler" Then
                GoTo Exit_Sub
            End If

            ' The reply is the number of substeps per full step, so "016" stores sixteenth
            ' stepping; unlisted codes keep the previous mode.
            Select Case Tmp_Antwort
                Case "001"
                    Motor(Motornummer, 0).Schrittmodus = "Vollschritt"
                Case "002"
                    Motor(Motornummer, 0).Schrittmodus = "Halbschritt"
                Case "004"
                    Motor(Motornummer, 0).Schrittmodus = "Viertelschritt"
                Case "005"
                    Motor(Motornummer, 0).Schrittmodus = "Fünftelschritt"
                Case "008"
                    Motor(Motornummer, 0).Schrittmodus = "Achtelschritt"
                Case "010"
                    Motor(Motornummer, 0).Schrittmodus = "Zehntelschritt"
                Case "016"
                    Motor(Motornummer, 0).Schrittmodus = "Sechzehntelschritt"
            End Select

        End If

        ProgressBar1.Value += 1

        If Motor(Motornummer, 0).Steuerung <> "DMCI62" Then
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

            'Phasenstrom
            Tmp_Antwort = Adresse_Auslesen(Motornummer, "003")

            If Tmp_Antwort = "Fehler" Then
                GoTo Exit_Sub
            End If

            ' CInt turns the zero-padded reply into a number, so "050" becomes 50.
            Phasenstrom = CInt(Tmp_Antwort)

            Motor(Motornummer, 0).Phasenstrom = Phasenstrom

        End If

        ProgressBar1.Value += 1

        If Motor(Motornummer, 0).Steuerung <> "DMCI62" Then
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

            'Stromabsenkung
            Tmp_Antwort = Adresse_Auslesen(Motornummer, "004")

            If Tmp_Antwort = "Fehler" Then
                GoTo Exit_Sub 'rausspringen
            End If

            Stromabsenkung = CInt(Tmp_Antwort)

            Motor(Motornummer, 0).Stromabsenkung = Stromabsenkung

        End If

        ProgressBar1.Value += 1

        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

        Tmp_Position = CDbl(Istposition_Auslesen(Motornummer))

        ' The actual position arrives as an unsigned 24-bit value. Anything above 8388607 (2^23 -
        ' 1) is a negative position in two's complement, e.g. 16777215 becomes 16777215 - 16777216
        ' = -1.
        If Tmp_Position > 8388607 Then
            Tmp_Position = Tmp_Position - 2 ^ 24
        End If

        Motor(Motornummer, 0).IstPosition = Tmp_Position

        'Position setzen
        Select Case Motor(Motornummer, 0).EinheitPosition
            ' The position is shown in the motor's configured unit. Step mode was already
            ' refreshed above. Step angle and the encoder count still hold the values stored
            ' before this readout, because they are read further down.
            Case "Schritte"
                frmHauptmenue.DefInstance.txtPosition.Text = Tmp_Position.ToString()
            Case "Grad"
                ' The encoder line count is passed multiplied by 4, and the converted position is
                ' formatted with three decimals.
                frmHauptmenue.DefInstance.txtPosition.Text = Schritte_in_Grad(Tmp_Position, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
            Case "mm"
                frmHauptmenue.DefInstance.txtPosition.Text = Schritte_in_mm(Tmp_Position, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
        End Select

        ProgressBar1.Value += 1

        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

        'Endschaltertyp auslesen (Öffner/Schließer)
        Tmp_Antwort = Adresse_Auslesen(Motornummer, "009")

        ' Register 009 holds the limit switch type: 000 stores Öffner and 001 stores Schließer.
        If Tmp_Antwort = "Fehler" Then
            GoTo Exit_Sub 'rausspringen
        End If

        Select Case Tmp_Antwort
            Case "000"
                Motor(Motornummer, 0).Endschaltertyp = "Öffner"
            Case "001"
                Motor(Motornummer, 0).Endschaltertyp = "Schließer"
        End Select


        ProgressBar1.Value += 1

        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

        'Endschalterverhalten extern abfragen
        Tmp_Antwort = Adresse_Auslesen(Motornummer, "005")

        ' External limit switch behaviour comes from register 005; only 001 and 002 are mapped,
        ' and other replies leave the stored value.
        If Tmp_Antwort = "Fehler" Then
            GoTo Exit_Sub 'rausspringen
        End If

        Select Case Tmp_Antwort
            Case "001"
                Motor(Motornummer, 0).EndschalterverhaltenExt = "FreiRück"
            Case "002"
                Motor(Motornummer, 0).EndschalterverhaltenExt = "FreiVor"
        End Select


        ProgressBar1.Value += 1

        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

        'Endschalterverhalten intern abfragen
        If Motor(Motornummer, 0).Steuerung <> "SMCI21-1" And Motor(Motornummer, 0).Steuerung <> "DMCI62" Then
            ' Types other than 1I and C2 read the internal behaviour from its own register 006.
            Tmp_Antwort = Adresse_Auslesen(Motornummer, "006")

            If Tmp_Antwort = "Fehler" Then
                GoTo Exit_Sub 'rausspringen
            End If

            Select Case Tmp_Antwort
                Case "001"
                    Motor(Motornummer, 0).EndschalterverhaltenInt = "FreiRück"
                Case "002"
                    Motor(Motornummer, 0).EndschalterverhaltenInt = "FreiVor"
            End Select
        Else
            ' For the 1I and C2 types, register 006 is not read. The internal behaviour is taken
            ' from register 009 again, the same register used for the switch type, but with its
            ' own mapping: 001 gives FreiRück and 000 gives FreiVor.
            Tmp_Antwort = Adresse_Auslesen(Motornummer, "009")

            If Tmp_Antwort = "Fehler" Then
                GoTo Exit_Sub 'rausspringen
            End If

            Select Case Tmp_Antwort
                Case "001"
                    Motor(Motornummer, 0).EndschalterverhaltenInt = "FreiRück"
                Case "000"
                    Motor(Motornummer, 0).EndschalterverhaltenInt = "FreiVor"
            End Select
        End If

        ProgressBar1.Value += 1

        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

        'Endschalterverhalten bei Betriebsfehler extern
        Tmp_Antwort = Adresse_Auslesen(Motornummer, "007")

        If Tmp_Antwort = "Fehler" Then
            GoTo Exit_Sub 'rausspringen
        End If

        ' Behaviour after an operating error, read from register 007: 000 to 003 map to Disable,
        ' FreiRück, FreiVor and Stop.
        Select Case Tmp_Antwort
            Case "000"
                Motor(Motornummer, 0).EndschalterverhaltenBetrExt = "Disable"
            Case "001"

                Motor(Motornummer, 0).EndschalterverhaltenBetrExt = "FreiRück"

            Case "002"

                Motor(Motornummer, 0).EndschalterverhaltenBetrExt = "FreiVor"

            Case "003"

                Motor(Motornummer, 0).EndschalterverhaltenBetrExt = "Stop"

        End Select

        ProgressBar1.Value += 1

        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

        'Endschalterverhalten bei Betriebsfehler intern
        If Motor(Motornummer, 0).Steuerung <> "SMCI21-1" And Motor(Motornummer, 0).Steuerung <> "DMCI62" Then
            ' Only types other than 1I and C2 read the internal error behaviour from 008; for
            ' those two types the stored value is left untouched.
            Tmp_Antwort = Adresse_Auslesen(Motornummer, "008")

            If Tmp_Antwort = "Fehler" Then
                GoTo Exit_Sub 'rausspringen
            End If

            Select Case Tmp_Antwort
                Case "000"
                    Motor(Motornummer, 0).EndschalterverhaltenBetrInt = "Disable"
                Case "001"

                    Motor(Motornummer, 0).EndschalterverhaltenBetrInt = "FreiRück"

                Case "002"

                    Motor(Motornummer, 0).EndschalterverhaltenBetrInt = "FreiVor"

                Case "003"

                    Motor(Motornummer, 0).EndschalterverhaltenBetrInt = "Stop"

            End Select
        End If

        ProgressBar1.Value += 1

        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

        'Umkehrspiel
        Tmp_Antwort = Adresse_Auslesen(Motornummer, "010")

        If Tmp_Antwort = "Fehler" Then
            GoTo Exit_Sub
        End If

        ' Backlash is split over two byte registers, 010 for the low byte and 011 for the high
        ' byte. For example, replies "044" and "001" give 44 + 1 * 256 = 300.
        Motor(Motornummer, 0).Umkehrspiel = CInt(Tmp_Antwort)

        Tmp_Antwort = Adresse_Auslesen(Motornummer, "011")

        If Tmp_Antwort = "Fehler" Then
            GoTo Exit_Sub
        End If

        Motor(Motornummer, 0).Umkehrspiel = Motor(Motornummer, 0).Umkehrspiel + CInt(Tmp_Antwort) * 256

        ProgressBar1.Value += 1

        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        If Motor(Motornummer, 0).Steuerung <> "DMCI62" Then
            'Schrittwinkel
            Tmp_Antwort = Adresse_Auslesen(Motornummer, "012")

            If Tmp_Antwort = "Fehler" Then
                GoTo Exit_Sub
            End If

            ' The step angle code table depends on the type. 1I has its own codes from 000 to 008,
            ' other non-C2 types use 048 and 049, and C2 skips the register. Unlisted replies keep
            ' the previous angle.
            If Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
                Select Case Tmp_Antwort
                    Case "001"
                        Motor(Motornummer, 0).Schrittwinkel = 1.8
                    Case "000"
                        Motor(Motornummer, 0).Schrittwinkel = 0.9
                    Case "004"
                        Motor(Motornummer, 0).Schrittwinkel = 3.75
                    Case "005"
                        Motor(Motornummer, 0).Schrittwinkel = 15
                    Case "007"
                        Motor(Motornummer, 0).Schrittwinkel = 7.5
                    Case "008"
                        Motor(Motornummer, 0).Schrittwinkel = 18
                End Select
            Else
                Select Case Tmp_Antwort
                    Case "049"
                        Motor(Motornummer, 0).Schrittwinkel = 1.8
                    Case "048"
                        Motor(Motornummer, 0).Schrittwinkel = 0.9
                End Select
            End If
        End If

        ProgressBar1.Value += 1

        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        If Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
            'Synchronbetrieb
            Tmp_Antwort = Adresse_Auslesen(Motornummer, "014")

            ' Synchronous mode (register 014) is read only for 1I; replies other than 000 and 001
            ' leave the flag as it was.
            If Tmp_Antwort = "Fehler" Then
                GoTo Exit_Sub
            End If

            Select Case Tmp_Antwort
                Case "000"
                    Motor(Motornummer, 0).Synchronbetrieb = False
                Case "001"
                    Motor(Motornummer, 0).Synchronbetrieb = True
            End Select
        End If

        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

        Tmp_Adresse = 16

        ' Each record occupies consecutive registers starting at Tmp_Adresse: type, three step
        ' bytes, start frequency, two maximum frequencies, ramp, direction and reversal, plus
        ' block pause and block count for version codes 4J, 6J and C2. Adding 2 at the end makes
        ' the record stride 13 (records at 16, 29 … 211) with block pause, or 11 (16, 27 … 181)
        ' without.
        For Tmp_Index = 1 To 16

            '1. Positionierart + 2. Adresse setzen
            Adresse = CStr(Tmp_Adresse)
            ' Tmp_Adresse never drops below 16, so padding a two-digit string with one zero always
            ' yields three digits, matching the literal addresses above. For example, 29 becomes
            ' "029", while 100 stays "100".
            If Len(Adresse) = 2 Then
                Adresse = "0" & Adresse
            End If

            Tmp_Antwort = Adresse_Auslesen(Motornummer, Adresse)

            ' Code 001 means relative positioning. Codes 002 to 004 are absolute, and 003 and 004
            ' additionally flag an internal or external reference run. Unmatched replies leave the
            ' record's previous type and flags.
            Select Case Tmp_Antwort
                Case "001"
                    Motor(Motornummer, Tmp_Index).Positionierart = "R"
                    Motor(Motornummer, Tmp_Index).ReferenzfahrtExt = False
                    Motor(Motornummer, Tmp_Index).ReferenzfahrtInt = False
                Case "002"
                    Motor(Motornummer, Tmp_Index).Positionierart = "A"
                    Motor(Motornummer, Tmp_Index).ReferenzfahrtExt = False
                    Motor(Motornummer, Tmp_Index).ReferenzfahrtInt = False
                Case "003"
                    Motor(Motornummer, Tmp_Index).Positionierart = "A"
                    Motor(Motornummer, Tmp_Index).ReferenzfahrtExt = False
                    Motor(Motornummer, Tmp_Index).ReferenzfahrtInt = True
                Case "004"
                    Motor(Motornummer, Tmp_Index).Positionierart = "A"
                    Motor(Motornummer, Tmp_Index).ReferenzfahrtExt = True
                    Motor(Motornummer, Tmp_Index).ReferenzfahrtInt = False
            End Select

            ProgressBar1.Value += 1

            'Schritte auslesen
            Tmp_Adresse = Tmp_Adresse + 1

            Adresse = CStr(Tmp_Adresse)
            If Len(Adresse) = 2 Then
                Adresse = "0" & Adresse
            End If

            Tmp_Antwort = Adresse_Auslesen(Motornummer, Adresse)

            If Tmp_Antwort = "Fehler" Then
                GoTo Exit_Sub
            End If

            ' Steps are assembled from three byte registers, low, middle and high. For example,
            ' replies 0, 0 and 255 give 255 * 65536 = 16711680.
            Motor(Motornummer, Tmp_Index).Schritte = CDbl(Tmp_Antwort)

            Tmp_Adresse = Tmp_Adresse + 1

            Adresse = CStr(Tmp_Adresse)
            If Len(Adresse) = 2 Then
                Adresse = "0" & Adresse
            End If

            Tmp_Antwort = Adresse_Auslesen(Motornummer, Adresse)

            If Tmp_Antwort = "Fehler" Then
                GoTo Exit_Sub
            End If

            Motor(Motornummer, Tmp_Index).Schritte = Motor(Motornummer, Tmp_Index).Schritte + CDbl(Tmp_Antwort) * 256

            Tmp_Adresse = Tmp_Adresse + 1

            Adresse = CStr(Tmp_Adresse)
            If Len(Adresse) = 2 Then
                Adresse = "0" & Adresse
            End If

            Tmp_Antwort = Adresse_Auslesen(Motornummer, Adresse)

            If Tmp_Antwort = "Fehler" Then
                GoTo Exit_Sub
            End If

            Motor(Motornummer, Tmp_Index).Schritte = Motor(Motornummer, Tmp_Index).Schritte + CDbl(Tmp_Antwort) * 2 ^ 16

            ' Only absolute targets are treated as signed 24-bit, so 16711680 becomes 16711680 -
            ' 16777216 = -65536, while a relative record keeps the unsigned value. The check uses
            ' the type stored in this pass, or the earlier type if the reply was unmatched.
            If Motor(Motornummer, Tmp_Index).Positionierart = "A" Then
                If Motor(Motornummer, Tmp_Index).Schritte > 8388607 Then
                    Motor(Motornummer, Tmp_Index).Schritte = Motor(Motornummer, Tmp_Index).Schritte - 2 ^ 24
                End If
            End If

            ProgressBar1.Value += 1

            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

            'Startfrequenz
            Tmp_Adresse = Tmp_Adresse + 1

            Adresse = CStr(Tmp_Adresse)
            If Len(Adresse) = 2 Then
                Adresse = "0" & Adresse
            End If

            Tmp_Antwort = Adresse_Auslesen(Motornummer, Adresse)

            If Tmp_Antwort = "Fehler" Then
                GoTo Exit_Sub
            End If

            ' Start frequency scaling depends on the type: a reply of "005" gives 500 normally but
            ' 50 for C2.
            If Motor(Motornummer, 0).Steuerung <> "DMCI62" Then
                Motor(Motornummer, Tmp_Index).Startfrequenz = CInt(Tmp_Antwort) * 100
            Else
                Motor(Motornummer, Tmp_Index).Startfrequenz = CInt(Tmp_Antwort) * 10
            End If

            ProgressBar1.Value += 1
            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

            'Maximalfrequenz 1
            Tmp_Adresse = Tmp_Adresse + 1

            Adresse = CStr(Tmp_Adresse)
            If Len(Adresse) = 2 Then
                Adresse = "0" & Adresse
            End If

            Tmp_Antwort = Adresse_Auslesen(Motornummer, Adresse)

            If Tmp_Antwort = "Fehler" Then
                GoTo Exit_Sub
            End If

            ' Maximum frequency 1 is scaled by 100 for every type, so "040" gives 4000.
            Motor(Motornummer, Tmp_Index).Maximalfrequenz1 = CInt(Tmp_Antwort) * 100

            ProgressBar1.Value += 1

            'Maximalfrequenz 2
            Tmp_Adresse = Tmp_Adresse + 1

            Adresse = CStr(Tmp_Adresse)
            If Len(Adresse) = 2 Then
                Adresse = "0" & Adresse
            End If
            ' The address was advanced even though 1I does not read this register, which keeps
            ' ramp, direction and the later registers at their fixed offsets.
            If Motor(Motornummer, 0).Steuerung <> "SMCI21-1" Then
                Tmp_Antwort = Adresse_Auslesen(Motornummer, Adresse)

                If Tmp_Antwort = "Fehler" Then
                    GoTo Exit_Sub
                End If

                Motor(Motornummer, Tmp_Index).Maximalfrequenz2 = CInt(Tmp_Antwort) * 100

                ProgressBar1.Value += 1
            End If

            '++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

            'Rampe
            Tmp_Adresse = Tmp_Adresse + 1

            Adresse = CStr(Tmp_Adresse)
            If Len(Adresse) = 2 Then
                Adresse = "0" & Adresse
            End If

            Tmp_Antwort = Adresse_Auslesen(Motornummer, Adresse)

            If Tmp_Antwort = "Fehler" Then
                GoTo Exit_Sub
            End If
            ' For 1I the ramp reply is stored as 256 minus the value, so "056" becomes 200; other
            ' types store it as read.
            If Motor(Motornummer, 0).Steuerung <> "SMCI21-1" Then
                Motor(Motornummer, Tmp_Index).Rampe = CInt(Tmp_Antwort)
            Else
                Motor(Motornummer, Tmp_Index).Rampe = 256 - CInt(Tmp_Antwort)
            End If

            ProgressBar1.Value += 1

            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

            'Richtung
            Tmp_Adresse = Tmp_Adresse + 1

            Adresse = CStr(Tmp_Adresse)
            If Len(Adresse) = 2 Then
                Adresse = "0" & Adresse
            End If

            Tmp_Antwort = Adresse_Auslesen(Motornummer, Adresse)

            ' Direction uses 000 for links and 001 for rechts; other replies keep the stored
            ' direction.
            Select Case Tmp_Antwort
                Case "000"
                    Motor(Motornummer, Tmp_Index).Richtung = "links"
                Case "001"
                    Motor(Motornummer, Tmp_Index).Richtung = "rechts"
            End Select

            ProgressBar1.Value += 1

            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

            'Richtungsumkehr
            Tmp_Adresse = Tmp_Adresse + 1

            Adresse = CStr(Tmp_Adresse)
            If Len(Adresse) = 2 Then
                Adresse = "0" & Adresse
            End If

            Tmp_Antwort = Adresse_Auslesen(Motornummer, Adresse)

            Select Case Tmp_Antwort
                Case "000"
                    Motor(Motornummer, Tmp_Index).Richtungsumkehr = False
                Case "001"
                    Motor(Motornummer, Tmp_Index).Richtungsumkehr = True
            End Select

            ProgressBar1.Value += 1

            ' This checks the version code read from the device, not the stored type. A mismatch
            ' for these codes was already either accepted or used to abort the readout.
            If Tmp_Version = "4J" Or Tmp_Version = "6J" Or Tmp_Version = "C2" Then

                '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                'Satzpause
                Tmp_Adresse = Tmp_Adresse + 1

                Adresse = CStr(Tmp_Adresse)
                If Len(Adresse) = 2 Then
                    Adresse = "0" & Adresse
                End If

                Tmp_Antwort = Adresse_Auslesen(Motornummer, Adresse)

                If Tmp_Antwort = "Fehler" Then
                    GoTo Exit_Sub
                End If

                ' Block pause is stored in tenths, so a reply of "015" gives 1.5.
                Motor(Motornummer, Tmp_Index).Satzpause = CDbl(Tmp_Antwort) / 10

                ProgressBar1.Value += 1

                '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                'Satzdurchgänge
                Tmp_Adresse = Tmp_Adresse + 1

                Adresse = CStr(Tmp_Adresse)
                If Len(Adresse) = 2 Then
                    Adresse = "0" & Adresse
                End If

                Tmp_Antwort = Adresse_Auslesen(Motornummer, Adresse)

                If Tmp_Antwort = "Fehler" Then
                    GoTo Exit_Sub
                End If

                Motor(Motornummer, Tmp_Index).Satzdurchgänge = CInt(Tmp_Antwort)

                ProgressBar1.Value += 1
            Else
                ' Without these registers the bar still advances twice, so each record keeps its
                ' share of the progress total.
                ProgressBar1.Value += 1
                ProgressBar1.Value += 1
            End If

            ' Skips two registers past the last one read, so the next record starts at its fixed
            ' stride.
            Tmp_Adresse = Tmp_Adresse + 2
        Next Tmp_Index

        'Motorparameter nur beim DMCI62

        If Motor(Motornummer, 0).Steuerung = "DMCI62" Then

            'Stromgrenze
            Tmp_Antwort = Adresse_Auslesen(Motornummer, "226")

            ' Registers 226 to 239 lie after the record area and are read only for the C2 type;
            ' single-byte values are stored exactly as read.
            If Tmp_Antwort = "Fehler" Then
                GoTo Exit_Sub
            End If

            Motor(Motornummer, 0).Stromgrenze = CInt(Tmp_Antwort)

            'Polpaarzahl
            Tmp_Antwort = Adresse_Auslesen(Motornummer, "227")

            If Tmp_Antwort = "Fehler" Then
                GoTo Exit_Sub
            End If

            Motor(Motornummer, 0).Polpaarzahl = CInt(Tmp_Antwort)

            'Encoderstrichzahl
            Tmp_Antwort = Adresse_Auslesen(Motornummer, "228")

            If Tmp_Antwort = "Fehler" Then
                GoTo Exit_Sub
            End If

            Tmp_Langzeit = CInt(Tmp_Antwort)

            Tmp_Antwort = Adresse_Auslesen(Motornummer, "229")

            If Tmp_Antwort = "Fehler" Then
                GoTo Exit_Sub
            End If

            Tmp_Zahl = CInt(Tmp_Antwort)

            ' The encoder line count combines 228 (low byte) and 229 (high byte). For example, 232
            ' and 3 give 3 * 256 + 232 = 1000; Tmp_Langzeit holds only the low byte here.
            Motor(Motornummer, 0).Encoderstrichzahl = (Tmp_Zahl * 256 + Tmp_Langzeit)

            'Istwertglättung bei Stillstand
            Tmp_Antwort = Adresse_Auslesen(Motornummer, "230")

            If Tmp_Antwort = "Fehler" Then
                GoTo Exit_Sub
            End If

            Motor(Motornummer, 0).Istwertglättung = CInt(Tmp_Antwort)

            'I_P
            Tmp_Antwort = Adresse_Auslesen(Motornummer, "231")

            If Tmp_Antwort = "Fehler" Then
                GoTo Exit_Sub
            End If

            Motor(Motornummer, 0).I_P = CInt(Tmp_Antwort)

            'I_I
            Tmp_Antwort = Adresse_Auslesen(Motornummer, "232")

            If Tmp_Antwort = "Fehler" Then
                GoTo Exit_Sub
            End If

            Motor(Motornummer, 0).I_I = CInt(Tmp_Antwort)

            'D_P
            Tmp_Antwort = Adresse_Auslesen(Motornummer, "233")

            If Tmp_Antwort = "Fehler" Then
                GoTo Exit_Sub
            End If

            Motor(Motornummer, 0).D_P = CInt(Tmp_Antwort)

            'D_I
            Tmp_Antwort = Adresse_Auslesen(Motornummer, "234")

            If Tmp_Antwort = "Fehler" Then
                GoTo Exit_Sub
            End If

            Motor(Motornummer, 0).D_I = CInt(Tmp_Antwort)

            'P_P
            Tmp_Antwort = Adresse_Auslesen(Motornummer, "235")

            If Tmp_Antwort = "Fehler" Then
                GoTo Exit_Sub
            End If

            Motor(Motornummer, 0).P_P = CInt(Tmp_Antwort)

            'P_V
            Tmp_Antwort = Adresse_Auslesen(Motornummer, "236")

            If Tmp_Antwort = "Fehler" Then
                GoTo Exit_Sub
            End If

            Motor(Motornummer, 0).P_V = CInt(Tmp_Antwort)

            'Überlastgrenze
            Tmp_Antwort = Adresse_Auslesen(Motornummer, "237")

            If Tmp_Antwort = "Fehler" Then
                GoTo Exit_Sub
            End If

            Motor(Motornummer, 0).Ueberlastgrenze = CInt(Tmp_Antwort)

            'Überlastdauer
            Tmp_Antwort = Adresse_Auslesen(Motornummer, "238")

            If Tmp_Antwort = "Fehler" Then
                GoTo Exit_Sub
            End If

            Tmp_Langzeit = CInt(Tmp_Antwort)

            Tmp_Antwort = Adresse_Auslesen(Motornummer, "239")

            If Tmp_Antwort = "Fehler" Then
                GoTo Exit_Sub
            End If

            Tmp_Zahl = CInt(Tmp_Antwort)

            ' Overload duration uses the same low/high byte pairing with registers 238 and 239.
            Motor(Motornummer, 0).Ueberlastdauer = (Tmp_Zahl * 256 + Tmp_Langzeit)


        End If

        ' Reached only after every read has succeeded; all abort paths jump past this line, so the
        ' record number is not reset by them.
        Satznummer = 1

Exit_Sub:


        ' Every abort and the normal end pass through here. The IsOpen check covers the case where
        ' opening the port failed.
        If Com.IsOpen Then
            Com.Close()
        End If


    End Sub


    Private Sub frmDatenAuslesen_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
