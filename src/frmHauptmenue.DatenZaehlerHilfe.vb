' Event handlers on the main form for saving and reading motor data, reading and resetting the
' position counter, the help and info menus, and switching the current motor to positioning mode.
' Each serial handler opens the shared Com port with a 2000 timeout at 19200 baud, 8 data bits, no
' parity and one stop bit. On failure or early exit it jumps to its own Ende label, which closes
' the port only if it is open. The save and readout buttons also act as speed-decrease and stop
' controls, and their current caption text decides which action runs. All handlers act on the
' shared Motornummer, Satznummer, Language and Motor state.
Partial Public Class frmHauptmenue
    Inherits System.Windows.Forms.Form

#Region "Declarations"
#End Region

    Private Sub cmdSatztest_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSatztest.GotFocus
        ' Any focus on the test button sets the shared ErsterSatzstart flag; Position_ein focuses
        ' this button at its end, so switching to positioning mode sets the flag too.
        ErsterSatzstart = True
    End Sub
    ''' <summary>
    ''' The caption is the state: "Drehzahl verringern"/"Decrease Speed" lowers the speed,
    ''' "stopp"/"Stop" stops the profile, and any other caption saves the data through
    ''' frmDatenSpeichern.
    ''' </summary>
    Private Sub cmdDatenSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDatenSpeichern.Click
        Try
            'Schnittstelle öffnen
            Com.Timeout = 2000
            ' The port is opened before the caption is checked, so even the save path opens it and
            ' closes it again before the save form runs.
            Com.Open(Com.Port, 19200, 8, Rs232.DataParity.Parity_None, Rs232.DataStopBit.StopBit_1, 4096)
        Catch ex As Exception
            If Language = "D" Then
                MessageBox.Show _
                ("Die angegebene Schnittstelle ist nicht verfügbar!" & Chr(13) & "Bitte überprüfen Sie die Kommunikationseinstellungen.", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            Else
                MessageBox.Show _
                ("The specified COM port is not available!" & Chr(13) & "Please check the communication settings.", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            End If
            ' The OKCancel result is ignored, so both buttons lead here; GoTo Ende instead of Exit
            ' Sub keeps a single exit, and the IsOpen check there copes with a port that never
            ' opened.
            GoTo Ende
        End Try
        If cmdDatenSpeichern.Text = "Drehzahl verringern" Or cmdDatenSpeichern.Text = "Decrease Speed" Then
            ' When StatusabfrageAktiv returns False for this motor, only the idle captions are
            ' restored and nothing is changed or sent.
            If ((StatusabfrageAktiv(Motornummer) = False)) Then
                If Language = "D" Then
                    cmdSatztest.Text = "Test Satz " & Satznummer
                    cmdDatenSpeichern.Text = "Daten speichern"
                    cmdDatenAuslesen.Text = "Daten auslesen"
                Else
                    cmdSatztest.Text = "Test Record " & Satznummer
                    cmdDatenSpeichern.Text = "Store Data"
                    cmdDatenAuslesen.Text = "Readout Data"
                End If
                GoTo Ende
            Else
                'Aktuelle Drehzahl um 100 Hz verringern
                If (Motor(Motornummer, Satznummer).Maximalfrequenz1 < 200) Then
                    ' This branch runs when Maximalfrequenz1 is below 200, so a decrease never
                    ' goes below 100: 250 becomes 150, but 150 is refused here.
                    If Language = "D" Then
                        MessageBox.Show("Minimalfrequenz 100 Hz erreicht.", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("Minimum frequency 100 Hz reached.", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                    GoTo Ende
                Else
                    ' The stored record value is lowered before Drehzahl_verringern runs, so it
                    ' stays lowered even if that call then returns False.
                    Motor(Motornummer, Satznummer).Maximalfrequenz1 = Motor(Motornummer, Satznummer).Maximalfrequenz1 - 100
                    'Die Geschwindigkeit ausgeben
                    Select Case Motor(Motornummer, 0).EinheitGeschwindigkeit
                        Case "Hz"
                            ' The unit and the conversion inputs (step mode, step angle, gear,
                            ' reduction, feed constant) come from record 0, the motor-wide entry,
                            ' while the frequency comes from the selected record; if the unit
                            ' matches no case, the text box keeps its old value.
                            txtMaximalfrequenz1.Text = Motor(Motornummer, Satznummer).Maximalfrequenz1.ToString
                        Case "U/min"
                            ' Rotational speed is shown with one decimal (N1).
                            txtMaximalfrequenz1.Text = Hz_in_Umin(Motor(Motornummer, Satznummer).Maximalfrequenz1, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung).ToString("N1")
                        Case "mm/s"
                            ' Linear speed is shown with three decimals (N3).
                            txtMaximalfrequenz1.Text = Hz_in_mms(Motor(Motornummer, Satznummer).Maximalfrequenz1, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung).ToString("N3")
                    End Select
                End If
                ' A False result jumps to Ende, which is the next step anyway, so both outcomes
                ' end the same way.
                If Drehzahl_verringern(Motornummer) = False Then
                    GoTo Ende
                End If
            End If
        ElseIf cmdDatenSpeichern.Text = "stopp" Or cmdDatenSpeichern.Text = "Stop" Then
            'Fahrprofil stoppen
            If ((StatusabfrageAktiv(Motornummer) = False)) Then
                ' As in the decrease path, a False status only resets the captions, but this path
                ' also re-enables the readout button.
                If Language = "D" Then
                    cmdSatztest.Text = "Test Satz " & Satznummer
                    cmdDatenSpeichern.Text = "Daten speichern"
                    cmdDatenAuslesen.Text = "Daten auslesen"
                Else
                    cmdSatztest.Text = "Test Record " & Satznummer
                    cmdDatenSpeichern.Text = "Store Data"
                    cmdDatenAuslesen.Text = "Readout Data"
                End If
                cmdDatenAuslesen.Enabled = True
                GoTo Ende
            End If
            ' The profile is stopped before the captions change. In mode "T", records 1 to 4 get
            ' the manual-left, manual-right, internal-reference and external-reference texts; any
            ' other record number leaves lblSatznummer and cmdSatztest unchanged.
            Fahrprofil_stoppen(Motornummer)
            If Motor(Motornummer, 0).Betriebsmodus = "T" Then
                If Language = "D" Then
                    Select Case Satznummer
                        Case 1
                            lblSatznummer.Text = "Parameter Manuell links"
                            cmdSatztest.Text = "Test Manuell links"
                        Case 2
                            lblSatznummer.Text = "Parameter Manuell rechts"
                            cmdSatztest.Text = "Test Manuell rechts"
                        Case 3
                            lblSatznummer.Text = "Parameter Referenz intern"
                            cmdSatztest.Text = "Test Referenz intern"
                        Case 4
                            lblSatznummer.Text = "Parameter Referenz extern"
                            cmdSatztest.Text = "Test Referenz extern"
                    End Select
                    cmdDatenSpeichern.Text = "Daten speichern"
                    cmdDatenAuslesen.Text = "Daten auslesen"
                Else
                    Select Case Satznummer
                        Case 1
                            lblSatznummer.Text = "Parameter Manual Left"
                            cmdSatztest.Text = "Test Manual Left"
                        Case 2
                            lblSatznummer.Text = "Parameter Manual Right"
                            cmdSatztest.Text = "Test Manual Right"
                        Case 3
                            lblSatznummer.Text = "Parameter Internal Reference"
                            cmdSatztest.Text = "Test Internal Reference"
                        Case 4
                            lblSatznummer.Text = "Parameter Ext. Reference"
                            cmdSatztest.Text = "Test External Reference"
                    End Select
                    cmdDatenSpeichern.Text = "Store Data"
                    cmdDatenAuslesen.Text = "Readout Data"
                End If
                ' Only the stop path sets cmdDatenAuslesen.Enabled to True; the decrease path
                ' leaves it as it is.
                cmdDatenAuslesen.Enabled = True
            Else
                If Language = "D" Then
                    cmdSatztest.Text = "Test Satz " & Satznummer
                    cmdDatenSpeichern.Text = "Daten speichern"
                    cmdDatenAuslesen.Text = "Daten auslesen"
                Else
                    cmdSatztest.Text = "Test Record " & Satznummer
                    cmdDatenSpeichern.Text = "Store Data"
                    cmdDatenAuslesen.Text = "Readout Data"
                End If
                cmdDatenAuslesen.Enabled = True
            End If
        Else
            'Schnittstelle schließen
            If Com.IsOpen = True Then
                ' The port is closed before the save form runs; Exit Sub then skips Ende because
                ' nothing is left to close.
                Com.Close()
            End If
            'frmDatenSpeichern-Form anzeigen
            'Und Daten an Motor übertragen
            frmDatenSpeichern.DefInstance.Show()
            ' Show, Daten_Speichern and Close run one after another, so the form is visible only
            ' while the save call runs.
            frmDatenSpeichern.DefInstance.Daten_Speichern()
            frmDatenSpeichern.DefInstance.Close()
            Exit Sub
        End If
Ende:
        'Schnittstelle schließen
        If Com.IsOpen = True Then
            Com.Close()
        End If
    End Sub
    Private Sub cmdDatenAuslesen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDatenAuslesen.Click
        Try
            'Schnittstelle öffnen
            Com.Timeout = 2000
            Com.Open(Com.Port, 19200, 8, Rs232.DataParity.Parity_None, Rs232.DataStopBit.StopBit_1, 4096)
        Catch ex As Exception
            If Language = "D" Then
                MessageBox.Show _
                ("Die angegebene Schnittstelle ist nicht verfügbar!" & Chr(13) & "Bitte überprüfen Sie die Kommunikationseinstellungen.", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            Else
                MessageBox.Show _
                ("The specified COM port is not available!" & Chr(13) & "Please check the communication settings.", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            End If
            GoTo Ende
        End Try
        ' A caption that begins with "Satz " or "Record " makes this click stop the profile; Mid$
        ' compares only that prefix, so any text after it does not matter.
        If Mid$(cmdDatenAuslesen.Text, 1, 5) = "Satz " Or Mid$(cmdDatenAuslesen.Text, 1, 7) = "Record " Then
            ' If StatusabfrageAktiv returns False, only the captions are reset and
            ' Fahrprofil_stoppen is not called.
            If ((StatusabfrageAktiv(Motornummer) = False)) Then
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
                'Fahrprofil stoppen
                Fahrprofil_stoppen(Motornummer)
                If Language = "D" Then
                    'Buttonbeschriftung und Satznummer wieder normal stellen
                    cmdSatztest.Text = "Test Satz " & Satznummer
                    cmdDatenSpeichern.Text = "Daten speichern"
                    cmdDatenAuslesen.Text = "Daten auslesen"
                Else
                    'Buttonbeschriftung und Satznummer wieder normal stellen
                    cmdSatztest.Text = "Test Record " & Satznummer
                    cmdDatenSpeichern.Text = "Store Data"
                    cmdDatenAuslesen.Text = "Readout Data"
                End If
            End If
        Else
            ' Any other caption means a real readout: the port is closed first, then the readout
            ' form is shown, runs Daten_Auslesen and is closed.
            If Com.IsOpen = True Then
                Com.Close()
            End If
            frmDatenAuslesen.DefInstance.Show()
            frmDatenAuslesen.DefInstance.Daten_Auslesen()
            frmDatenAuslesen.DefInstance.Close()
            ' Motorwechsel runs only after a readout, never after a stop; Exit Sub skips Ende
            ' because the port is already closed.
            Call Motorwechsel()
            Exit Sub
        End If
Ende:
        If Com.IsOpen = True Then
            Com.Close()
        End If
    End Sub
    ''' <summary>
    ''' Reads the position counter of the current motor, stores it and shows it in the chosen
    ''' position unit.
    ''' </summary>
    Private Sub cmdZählerstand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdZählerstand.Click
        Try
            'Schnittstelle öffnen
            Com.Timeout = 2000
            Com.Open(Com.Port, 19200, 8, Rs232.DataParity.Parity_None, Rs232.DataStopBit.StopBit_1, 4096)
        Catch ex As Exception
            If Language = "D" Then
                MessageBox.Show _
                ("Die angegebene Schnittstelle ist nicht verfügbar!" & Chr(13) & "Bitte überprüfen Sie die Kommunikationseinstellungen.", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            Else
                MessageBox.Show _
                ("The specified COM port is not available!" & Chr(13) & "Please check the communication settings.", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            End If
            GoTo Ende
        End Try
        'Statusabfrage wird aufgerufen
        If Statusabfrage(Motornummer) = False Then
            ' A False result from Statusabfrage skips the counter read.
            GoTo Ende
        End If
        ' The raw counter is treated as a 24-bit value: anything above 8388607 (2^23−1) has
        ' 16777216 (2^24) subtracted, so 16777215 becomes −1 and 8388608 becomes −8388608.
        ' IstPosition always stores this step count, whatever unit is displayed.
        Dim Zähler As Double
        'Zählerstand auslesen
        Zähler = Istposition_Auslesen(Motornummer)
        'Wenn Schrittverlust negative Zahlen zurückgegeben werden
        If Zähler > 8388607 Then Zähler = Zähler - 16777216
        'Ausgabe des Zählerstand
        Motor(Motornummer, 0).IstPosition = Zähler
        'Wertverabeitung in die entsprechende Einheit
        Select Case Motor(Motornummer, 0).EinheitPosition
            Case "Schritte"
                txtPosition.Text = Zähler.ToString
            Case "Grad"
                ' Degrees and millimetres are both shown with three decimals, and
                ' Encoderstrichzahl is passed multiplied by 4; any other unit leaves txtPosition
                ' unchanged.
                txtPosition.Text = Schritte_in_Grad(Zähler, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
            Case "mm"
                txtPosition.Text = Schritte_in_mm(Zähler, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
        End Select
Ende:
        If Com.IsOpen = True Then
            Com.Close()
        End If
    End Sub
    ''' <summary>
    ''' Resets the position counter: status query first, then Zähler_Reset. The stored IstPosition
    ''' and the display are zeroed only if the reset returns True.
    ''' </summary>
    Private Sub cmdZählerReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdZählerReset.Click
        Try
            'Schnittstelle öffnen
            Com.Timeout = 2000
            Com.Open(Com.Port, 19200, 8, Rs232.DataParity.Parity_None, Rs232.DataStopBit.StopBit_1, 4096)
        Catch ex As Exception
            If Language = "D" Then
                MessageBox.Show _
                ("Die angegebene Schnittstelle ist nicht verfügbar!" & Chr(13) & "Bitte überprüfen Sie die Kommunikationseinstellungen.", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            Else
                MessageBox.Show _
                ("The specified COM port is not available!" & Chr(13) & "Please check the communication settings.", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            End If
            GoTo Ende
        End Try
        'Statusabfrage wird aufgerufen
        If Statusabfrage(Motornummer) = False Then
            GoTo Ende
        End If
        'Zähler Reset
        If Zähler_Reset(Motornummer) = False Then GoTo Ende
        Motor(Motornummer, 0).IstPosition = 0
        ' "0" fits every position unit, so no conversion is needed.
        txtPosition.Text = "0"
Ende:
        If Com.IsOpen = True Then
            Com.Close()
        End If
    End Sub
    Private Sub mnuHilfeIndex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHilfeIndex.Click
        ' Opens the help file on its index tab; the contents handler below opens the same file on
        ' its table of contents.
        Help.ShowHelp(Me, "PDx-I V5 Hilfe.chm", HelpNavigator.Index)
    End Sub
    Private Sub mnuHilfeInhalt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHilfeInhalt.Click
        Help.ShowHelp(Me, "PDx-I V5 Hilfe.chm", HelpNavigator.TableOfContents)
    End Sub
    Private Sub mnuInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInfo.Click
        ' The info form opens modeless and the main form is hidden; this handler does not make it
        ' visible again.
        Dim info As New frmInfo
        info.Show()
        Me.Visible = False
    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The tick only sets the shared Time flag to True; nothing in these handlers clears it.
        Time = True
    End Sub
    ''' <summary>
    ''' Puts the current motor into mode "P": the four mode menu items are set so that only Position
    ''' is checked, the positioning layout is built, record 1 is selected and the captions are reset
    ''' for the current language.
    ''' </summary>
    Private Sub Position_ein()
        mnuPosition.Checked = True
        mnuDrehzahl.Checked = False
        mnuFlagposition.Checked = False
        mnuTaktRichtung.Checked = False
        Motor(Motornummer, 0).Betriebsmodus = "P"
        Call OberflächePosition()
        Satznummer = 1
        If Language = "D" Then
            lblSatznummer.Text = "Satzparameter Satz 1"
            cmdSatztest.Text = "Test Satz 1"
            cmdDatenSpeichern.Text = "Daten speichern"
            cmdDatenAuslesen.Text = "Daten auslesen"
        Else
            lblSatznummer.Text = "Parameter Record 1"
            cmdSatztest.Text = "Test Record 1"
            cmdDatenSpeichern.Text = "Store Data"
            cmdDatenAuslesen.Text = "Readout Data"
        End If
        'Satzhintergrundfarbe
        Strecke_Hintergrund_weiß()
        ' All distance boxes are reset to white first, so only txtStrecke1, the box of record 1,
        ' stays highlighted.
        txtStrecke1.BackColor = Color.Aqua
        ' Which fields are visible depends on record 1's Positionierart and the motor-wide
        ' Steuerung. Absolute ("A") hides direction, passes, pause and reversal; "SMCI21-1" shows
        ' direction and reversal but hides passes and pause; any other controller shows all of
        ' them.
        If Motor(Motornummer, 1).Positionierart = "A" Then
            'Bei der absoluten Positionierung muss auf jeden Fall der normale Fahrmodus gewählt werden
            lblRichtung.Visible = False : cmbRichtung.Visible = False
            lblSatzdurchgänge.Visible = False : txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False : txtSatzpause.Visible = False : lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = False
        ElseIf Motor(Motornummer, 0).Steuerung <> "SMCI21-1" Then
            lblRichtung.Visible = True : cmbRichtung.Visible = True
            lblSatzdurchgänge.Visible = True : txtSatzdurchgänge.Visible = True
            lblSatzpause.Visible = True : txtSatzpause.Visible = True : lblEinheitSatzpause.Visible = True
            chkRichtungsumkehr.Visible = True
        Else
            'Keine Satzdurchgänge
            lblRichtung.Visible = True : cmbRichtung.Visible = True
            lblSatzdurchgänge.Visible = False : txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False : txtSatzpause.Visible = False : lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = True
        End If
        ' The data is shown before the test button gets focus, and that focus also sets
        ' ErsterSatzstart. GrafikNeu is set before Streckengrafik_zeichnen runs.
        StreckenAnzeigen()
        Streckendaten_anzeigen()
        cmdSatztest.Focus()
        GrafikNeu = True
        Streckengrafik_zeichnen()
    End Sub
    Private Sub mnuReglereinstellungen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuReglereinstellungen.Click
        ' Like the info menu, this opens the controller-settings form modeless and hides the main
        ' form.
        Dim Regler As New frmReglereinstellungen
        Regler.Show()
        Me.Visible = False
    End Sub
End Class
