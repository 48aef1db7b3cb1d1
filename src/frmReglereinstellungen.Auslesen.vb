Partial Public Class frmReglereinstellungen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the controller settings of the current motor into the text boxes and into
    ''' Motor(Motornummer, 0). Every failure jumps to Fehler, which is also the normal exit, so the
    ''' port is closed on every path once it has been opened.
    ''' </summary>
    Private Sub cmdAuslesen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAuslesen.Click
        Dim result As Integer
        ' lowbyte and highbyte are reused for both 16-bit values. Each pair is fully overwritten
        ' before it is combined, so nothing carries over from the encoder value.
        Dim adresse_value, lowbyte, highbyte As Integer
        Dim adresse_returnstring As String
        Dim version As String

        Try
            ' The timeout is set before Open so that it already applies to the first exchange with
            ' the controller.
            Com.Timeout = 2000
            ' The port is opened at 19200 baud, 8 data bits, no parity, 1 stop bit, with a
            ' 4096-byte buffer.
            Call Com.Open(Com.Port, 19200, 8, Rs232.DataParity.Parity_None, Rs232.DataStopBit.StopBit_1, 4096)
        Catch exCom As Exception
            If Language = "D" Then
                MessageBox.Show("Die angegebene Schnittstelle ist nicht verfügbar!" & Chr(13) & "Bitte überprüfen Sie die Kommunikationseinstellungen.", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            Else
                MessageBox.Show("The specified COM port is not available!" & Chr(13) & "Please check the communication settings.", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            End If
            ' The port did not open. Com.IsOpen stays False, so Fehler skips the close.
            GoTo Fehler
        End Try

        ' If the motor does not answer the status query, nothing is read and no stored value is
        ' touched.
        If Statusabfrage(Motornummer) = False Then GoTo Fehler

        ' The returned code selects one of the branches below. The comparisons are exact string
        ' matches.
        version = Version_Auslesen(Motornummer)

        ' The version reported by the controller is compared with the stored type. The register
        ' reads below run only if no branch matches, which means the version agrees with the
        ' stored type or is not one of these five codes.
        If version = "4I" And Motor(Motornummer, 0).Steuerung <> "PD4-I-V1" Then      'Hardware-/Software-Version vergleichen
            If Language = "D" Then
                result = MessageBox.Show("Aktuelle Motorversion PD4-I-V1" & Chr(13) & Chr(10) & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                result = MessageBox.Show("Current controller version is PD4-I-V1" & Chr(13) & Chr(10) & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If
            If result = vbYes Then                          'wird der Hardwaretype geändert
                Motor(Motornummer, 0).Steuerung = "PD4-I-V1"                      'Hardwareversion auf V1 setzen
                ' The main form's label is rebuilt from the motor number and the newly stored
                ' type.
                frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                frmHauptmenue.DefInstance.lblStartfrequenz.Visible = True                     'Startfrequenz anzeigen
                frmHauptmenue.DefInstance.lblEinheitStartfrequenz.Visible = True              'Einheit der Startfrequenz anzeigen
                frmHauptmenue.DefInstance.txtStartfrequenz.Visible = True                     'Eingabefeld der Startfrequenz anzeigen
                ' For this type the menu item is disabled, and with it this settings form.
                frmHauptmenue.DefInstance.mnuReglereinstellungen.Enabled = False              'Menüpunkt Reglereinstellungen deaktivieren
                'keine Satzprogrammierung möglich
                frmHauptmenue.DefInstance.lblSatzdurchgänge.Visible = False                   'Anzahl der Satzdurchgänge ausblenden
                frmHauptmenue.DefInstance.txtSatzdurchgänge.Visible = False                   'Eingabefeld der Anzahl der Satzdurchgänge ausblenden
                frmHauptmenue.DefInstance.lblSatzpause.Visible = False                        'Satzpause ausblenden
                frmHauptmenue.DefInstance.txtSatzpause.Visible = False                        'Eingabefeld der Satzpause ausblenden
                frmHauptmenue.DefInstance.lblEinheitSatzpause.Visible = False                 'Einheit der Satzpause ausblenden
                ' Motordaten_anzeigen is called after the stored type and the visibility of the
                ' fields have been changed.
                Call frmHauptmenue.DefInstance.Motordaten_anzeigen()                          'geänderte Versionsnummer anzeigen
            End If
            ' This exit is taken whatever the answer, so no settings are read for PD4-I-V1. That
            ' type also has the Reglereinstellungen menu disabled.
            GoTo Fehler
        ElseIf version = "4J" And Motor(Motornummer, 0).Steuerung <> "PD4-I-V2" Then    'Hardware-/Software-Version vergleichen
            If Language = "D" Then
                result = MessageBox.Show("Aktuelle Motorversion PD4-I-V2" & Chr(13) & Chr(10) & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                result = MessageBox.Show("Current controller version is PD4-I-V2" & Chr(13) & Chr(10) & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If
            If result = vbYes Then                          'wird der Hardwaretype geändert
                Motor(Motornummer, 0).Steuerung = "PD4-I-V2"                      'Hardwareversion auf V2 setzen
                frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                frmHauptmenue.DefInstance.lblStartfrequenz.Visible = True                     'Startfrequenz anzeigen
                frmHauptmenue.DefInstance.lblEinheitStartfrequenz.Visible = True              'Einheit der Startfrequenz anzeigen
                frmHauptmenue.DefInstance.txtStartfrequenz.Visible = True                     'Eingabefeld der Startfrequenz anzeigen
                frmHauptmenue.DefInstance.mnuReglereinstellungen.Enabled = False              'Menüpunkt Reglereinstellungen deaktivieren
                'Satzprogrammierung möglich
                frmHauptmenue.DefInstance.lblSatzdurchgänge.Visible = True                    'Anzahl der Satzdurchgänge anzeigen
                frmHauptmenue.DefInstance.txtSatzdurchgänge.Visible = True                    'Eingabefeld der Anzahl der Satzdurchgänge anzeigen
                frmHauptmenue.DefInstance.lblSatzpause.Visible = True                         'Satzpause anzeigen
                frmHauptmenue.DefInstance.txtSatzpause.Visible = True                         'Eingabefeld der Satzpause anzeigen
                frmHauptmenue.DefInstance.lblEinheitSatzpause.Visible = True                  'Einheit der Satzpause anzeigen
                Call frmHauptmenue.DefInstance.Motordaten_anzeigen()                          'geänderte Versionsnummer anzeigen
            End If
            ' This exit is taken whatever the answer, so no settings are read for PD4-I-V2.
            GoTo Fehler
        ElseIf version = "6J" And Motor(Motornummer, 0).Steuerung <> "PD6-I" Then    'Hardware-/Software-Version vergleichen
            If Language = "D" Then
                result = MessageBox.Show("Aktuelle Motorversion PD6-I" & Chr(13) & Chr(10) & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                result = MessageBox.Show("Current controller version is PD6-I" & Chr(13) & Chr(10) & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If
            If result = vbYes Then                          'wird der Hardwaretype geändert
                Motor(Motornummer, 0).Steuerung = "PD6-I"                         'Hardwareversion auf PD6-I setzen
                frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                frmHauptmenue.DefInstance.lblStartfrequenz.Visible = True                     'Startfrequenz anzeigen
                frmHauptmenue.DefInstance.lblEinheitStartfrequenz.Visible = True              'Einheit der Startfrequenz anzeigen
                frmHauptmenue.DefInstance.txtStartfrequenz.Visible = True                     'Eingabefeld der Startfrequenz anzeigen
                frmHauptmenue.DefInstance.mnuReglereinstellungen.Enabled = False              'Menüpunkt Reglereinstellungen deaktivieren
                'Satzprogrammierung möglich
                frmHauptmenue.DefInstance.lblSatzdurchgänge.Visible = True                    'Anzahl der Satzdurchgänge anzeigen
                frmHauptmenue.DefInstance.txtSatzdurchgänge.Visible = True                    'Eingabefeld der Anzahl der Satzdurchgänge anzeigen
                frmHauptmenue.DefInstance.lblSatzpause.Visible = True                         'Satzpause anzeigen
                frmHauptmenue.DefInstance.txtSatzpause.Visible = True                         'Eingabefeld der Satzpause anzeigen
                frmHauptmenue.DefInstance.lblEinheitSatzpause.Visible = True                  'Einheit der Satzpause anzeigen
                Call frmHauptmenue.DefInstance.Motordaten_anzeigen()                          'geänderte Versionsnummer anzeigen
            End If
            ' This exit is taken whatever the answer, so no settings are read for PD6-I.
            GoTo Fehler
        ElseIf version = "C2" And Motor(Motornummer, 0).Steuerung <> "DMCI62" Then    'Hardware-/Software-Version vergleichen
            If Language = "D" Then
                result = MessageBox.Show("Aktuelle Motorversion DMCI62" & Chr(13) & Chr(10) & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                result = MessageBox.Show("Current controller version is DMCI62" & Chr(13) & Chr(10) & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If
            If result = vbYes Then                          'wird der Hardwaretype geändert
                Motor(Motornummer, 0).Steuerung = "DMCI62"                        'Hardwareversion auf DMCI62 setzen
                ' The speed unit is reset only when switching to DMCI62. The other branches leave
                ' it as it was.
                Motor(Motornummer, 0).EinheitGeschwindigkeit = "U/min"            'Einheit der Geschwindigkeit neu zuweisen
                frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                frmHauptmenue.DefInstance.lblStartfrequenz.Visible = False                    'Startfrequenz ausblenden
                frmHauptmenue.DefInstance.lblEinheitStartfrequenz.Visible = False             'Einheit der Startfrequenz ausblenden
                frmHauptmenue.DefInstance.txtStartfrequenz.Visible = False                    'Eingabefeld der Startfrequenz ausblenden
                ' Only DMCI62 enables the Reglereinstellungen menu. All other types disable it.
                frmHauptmenue.DefInstance.mnuReglereinstellungen.Enabled = True               'Menüpunkt Reglereinstellungen wieder aktivieren
                'Satzprogrammierung möglich
                frmHauptmenue.DefInstance.lblSatzdurchgänge.Visible = True                    'Anzahl der Satzdurchgänge anzeigen
                frmHauptmenue.DefInstance.txtSatzdurchgänge.Visible = True                    'Eingabefeld der Anzahl der Satzdurchgänge anzeigen
                frmHauptmenue.DefInstance.lblSatzpause.Visible = True                         'Satzpause anzeigen
                frmHauptmenue.DefInstance.txtSatzpause.Visible = True                         'Eingabefeld der Satzpause anzeigen
                frmHauptmenue.DefInstance.lblEinheitSatzpause.Visible = True                  'Einheit der Satzpause anzeigen
                Call frmHauptmenue.DefInstance.Motordaten_anzeigen()                          'geänderte Versionsnummer anzeigen
            Else
                GoTo Fehler
            End If
        ElseIf version = "1I" And Motor(Motornummer, 0).Steuerung <> "SMCI21-1" Then    'Hardware-/Software-Version vergleichen
            If Language = "D" Then
                result = MessageBox.Show("Aktuelle Motorversion SMCI21-1" & Chr(13) & Chr(10) & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                result = MessageBox.Show("Current controller version is SMCI21-1" & Chr(13) & Chr(10) & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If
            If result = vbYes Then                          'wird der Hardwaretype geändert
                Motor(Motornummer, 0).Steuerung = "SMCI21-1"                      'Hardwareversion auf SMCI21-1 setzen
                frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                frmHauptmenue.DefInstance.lblStartfrequenz.Visible = True                     'Startfrequenz anzeigen
                frmHauptmenue.DefInstance.lblEinheitStartfrequenz.Visible = True              'Einheit der Startfrequenz anzeigen
                frmHauptmenue.DefInstance.txtStartfrequenz.Visible = True                     'Eingabefeld der Startfrequenz anzeigen
                frmHauptmenue.DefInstance.mnuReglereinstellungen.Enabled = False              'Menüpunkt Reglereinstellungen deaktivieren
                'keine Satzprogrammierung möglich
                frmHauptmenue.DefInstance.lblSatzdurchgänge.Visible = False                   'Anzahl der Satzdurchgänge ausblenden
                frmHauptmenue.DefInstance.txtSatzdurchgänge.Visible = False                   'Eingabefeld der Anzahl der Satzdurchgänge ausblenden
                frmHauptmenue.DefInstance.lblSatzpause.Visible = False                        'Satzpause ausblenden
                frmHauptmenue.DefInstance.txtSatzpause.Visible = False                        'Eingabefeld der Satzpause ausblenden
                frmHauptmenue.DefInstance.lblEinheitSatzpause.Visible = False                 'Einheit der Satzpause ausblenden
                Call frmHauptmenue.DefInstance.Motordaten_anzeigen()                          'geänderte Versionsnummer anzeigen
                ' Both answers stop here, so no settings are read for SMCI21-1.
                GoTo Fehler
            Else
                GoTo Fehler
            End If
        End If

        ' Each value is shown and stored as soon as it is read. A failed read therefore leaves the
        ' earlier values already stored in Motor and the later ones unchanged.
        adresse_returnstring = Adresse_Auslesen(Motornummer, "226")               'Stromgrenze auslesen
        ' The "Fehler" check has to come before CInt, because CInt throws on text that is not a
        ' number.
        If adresse_returnstring = "Fehler" Then GoTo Fehler
        txtStromgrenze.Text = CInt(adresse_returnstring).ToString                 'auslesene Stromgrenze anzeigen
        Motor(Motornummer, 0).Stromgrenze = CInt(adresse_returnstring)            'auslesene Stromgrenze abspeichern

        adresse_returnstring = Adresse_Auslesen(Motornummer, "227")               'Polpaarzahl auslesen
        If adresse_returnstring = "Fehler" Then GoTo Fehler
        txtPolpaarzahl.Text = CInt(adresse_returnstring).ToString                 'auslesene Polpaarzahl anzeigen
        Motor(Motornummer, 0).Polpaarzahl = CInt(adresse_returnstring)            'auslesene Polpaarzahl abspeichern

        ' The encoder line count is a 16-bit value split over register 228 (low byte) and 229
        ' (high byte).
        adresse_returnstring = Adresse_Auslesen(Motornummer, "228")               'Encoderstrichzahl LOW auslesen
        If adresse_returnstring = "Fehler" Then GoTo Fehler
        lowbyte = CInt(adresse_returnstring)                                      'high/low-byte tauschen

        adresse_returnstring = Adresse_Auslesen(Motornummer, "229")               'Encoderstrichzahl HIGH auslesen
        If adresse_returnstring = "Fehler" Then GoTo Fehler
        highbyte = CInt(adresse_returnstring)                                     'high/low-byte tauschen

        ' For example, low 232 and high 3 give 3 * 256 + 232 = 1000 lines.
        txtEncoderstrichzahl.Text = (highbyte * 256 + lowbyte).ToString           'auslesene Encoderstrichzahl anzeigen
        Motor(Motornummer, 0).Encoderstrichzahl = highbyte * 256 + lowbyte       'auslesene Encoderstrichzahl abspeichern

        adresse_returnstring = Adresse_Auslesen(Motornummer, "230")               'Istwertglättung auslesen
        If adresse_returnstring = "Fehler" Then GoTo Fehler
        txtIstwertglättung.Text = CInt(adresse_returnstring).ToString             'auslesene Istwertglättung anzeigen
        Motor(Motornummer, 0).Istwertglättung = CInt(adresse_returnstring)        'auslesene Istwertglättung abspeichern

        adresse_returnstring = Adresse_Auslesen(Motornummer, "231")               'I-Regler P-Anteil auslesen
        If adresse_returnstring = "Fehler" Then GoTo Fehler
        txt_I_P.Text = CInt(adresse_returnstring).ToString                        'auslesenen I-P-Wert anzeigen
        Motor(Motornummer, 0).I_P = CInt(adresse_returnstring)                    'auslesenen I-P-Wert abspeichern

        adresse_returnstring = Adresse_Auslesen(Motornummer, "232")               'I-Regler I-Anteil auslesen
        If adresse_returnstring = "Fehler" Then GoTo Fehler
        txt_I_I.Text = CInt(adresse_returnstring).ToString                        'auslesenen I-I-Wert anzeigen
        Motor(Motornummer, 0).I_I = CInt(adresse_returnstring)                    'auslesenen I-I-Wert abspeichern


        adresse_returnstring = Adresse_Auslesen(Motornummer, "233")               'D-Regler P-Anteil auslesen
        If adresse_returnstring = "Fehler" Then GoTo Fehler
        txt_D_P.Text = CInt(adresse_returnstring).ToString                        'auslesenen D-P-Wert anzeigen
        Motor(Motornummer, 0).D_P = CInt(adresse_returnstring)                    'auslesenen D-P-Wert abspeichern

        adresse_returnstring = Adresse_Auslesen(Motornummer, "234")               'D-Regler I-Anteil auslesen
        If adresse_returnstring = "Fehler" Then GoTo Fehler
        txt_D_I.Text = CInt(adresse_returnstring).ToString                        'auslesenen D-I-Wert anzeigen
        Motor(Motornummer, 0).D_I = CInt(adresse_returnstring)                    'auslesenen D-I-Wert abspeichern

        adresse_returnstring = Adresse_Auslesen(Motornummer, "235")               'P-Regler P-Anteil auslesen
        If adresse_returnstring = "Fehler" Then GoTo Fehler
        txt_P_P.Text = CInt(adresse_returnstring).ToString                        'auslesenen P-P-Wert anzeigen
        Motor(Motornummer, 0).P_P = CInt(adresse_returnstring)                    'auslesenen P-P-Wert abspeichern

        adresse_returnstring = Adresse_Auslesen(Motornummer, "236")               'P-Regler V-Anteil auslesen
        If adresse_returnstring = "Fehler" Then GoTo Fehler
        txt_P_V.Text = CInt(adresse_returnstring).ToString                        'auslesenen P-V-Wert anzeigen
        Motor(Motornummer, 0).P_V = CInt(adresse_returnstring)                    'auslesenen P-V-Wert abspeichern

        adresse_returnstring = Adresse_Auslesen(Motornummer, "237")               'Überlastgrenze auslesen
        If adresse_returnstring = "Fehler" Then GoTo Fehler
        txtUeberlastgrenze.Text = CInt(adresse_returnstring).ToString             'auslesene Überlastgrenze anzeigen
        Motor(Motornummer, 0).Ueberlastgrenze = CInt(adresse_returnstring)        'auslesene Überlastgrenze abspeichern

        ' The overload duration is split the same way: register 238 holds the low byte and 239 the
        ' high byte.
        adresse_returnstring = Adresse_Auslesen(Motornummer, "238")               'Überlastdauer LOW auslesen
        If adresse_returnstring = "Fehler" Then GoTo Fehler
        lowbyte = CInt(adresse_returnstring)                                      'high/low-byte tauschen

        adresse_returnstring = Adresse_Auslesen(Motornummer, "239")               'Überlastdauer HIGH auslesen
        If adresse_returnstring = "Fehler" Then GoTo Fehler
        highbyte = CInt(adresse_returnstring)                                     'high/low-byte tauschen

        ' For example, low 16 and high 39 give 39 * 256 + 16 = 10000.
        txtUeberlastdauer.Text = (highbyte * 256 + lowbyte).ToString                'auslesene Überlastdauer anzeigen
        Motor(Motornummer, 0).Ueberlastdauer = highbyte * 256 + lowbyte          'auslesene Überlastdauer abspeichern

' Fehler is also reached after a complete, successful read, because the code simply runs on into
' this label.
Fehler:
        ' The port is closed only if it is open, because the exit after a failed Open arrives here
        ' with no open port.
        If Com.IsOpen = True Then                                                 'Falls Com-Port noch geöffnet, dann
            Call Com.Close()                                                      'Com-Port schliessen
        End If

    End Sub
End Class
