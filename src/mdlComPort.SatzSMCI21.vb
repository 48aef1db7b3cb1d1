' Sets single parameters on motor controllers over the serial port held in Com, and accepts each
' setting only when the controller echoes it back. Each function builds an ASCII frame: "#", the
' motor number as one character, a one-letter command, the value text, and a carriage return. It
' then appends Com.InputStreamString after each Com.Read(1) until the gathered reply reaches a
' fixed length. The reply must begin with the motor character and the command letter, followed by
' the value as sent; only then is True returned. A mismatch shows a transfer-error box and a
' runtime error a communication-error box, both in German when Language is "D", and the result
' stays False.
Option Strict Off
Option Explicit On

Partial Module mdlComPort

    'COM1

    'Satzwiederholung vorgeben!
    Public Function Satzwiederholungen_setzen(ByVal MotorNr As Integer, ByVal Satzwiederholungen As String) As Boolean

        ' sLine starts as Nothing, which the & concatenation treats as an empty string, so the
        ' read loop needs no initial value.
        Dim sLine As String

        ' Any runtime error from here on, including errors from the port calls, jumps to the
        ' communication-error label with the result still False.
        On Error GoTo ERR_Satzwiederholungen_setzen


        ' Set before anything is sent, so every exit except the full echo match returns False,
        ' including the error handler.
        Satzwiederholungen_setzen = False

        'COM-Port beschreiben
        'Send
        'Übermittle "#"
        'Übermittle Motorkennung
        'Übermittle "W"
        'Übermittle Werte und bit Variable


        Dim y As Integer

        ' The reply length is the echoed value plus three characters: the motor character, the
        ' command letter and one further character that is never compared. For Satzwiederholungen
        ' "12", y = 5.
        y = Len(Satzwiederholungen) + 3
        ' Encoding.ASCII replaces characters above 127 with "?", so MotorNr and the value text
        ' must stay in the 7-bit range to be sent and echoed unchanged.
        Com.Write(System.Text.Encoding.ASCII.GetBytes("#" + Chr(MotorNr) + "W" + Satzwiederholungen + Chr(13)))

        'Bestätigung Empfangen
        'Read
        'Stream auslesen
        Do
            ' The loop ends only when the gathered text is exactly y characters long, so the reply
            ' length must match the value length sent.
            Com.Read(1)
            sLine = sLine & Com.InputStreamString

        Loop Until Len(sLine) = y

        'Sicherheitsprüfungen
        'Motorkennung
        'Erfolgte Rückinfo für W ?
        '(Welche Information muss zurückkommen !)
        If Asc(Mid(sLine, 1, 1)) = MotorNr Then

            ' 87 is the ASCII code of "W", the command letter sent above; the reply carries no
            ' leading "#", so the letter is its second character.
            If Asc(Mid(sLine, 2, 1)) = 87 Then

                ' Compares the y - 3 characters after the letter with the value as sent; the last
                ' reply character is not checked.
                If Mid(sLine, 3, y - 3) = Satzwiederholungen Then
                    Satzwiederholungen_setzen = True
                    Exit Function
                Else
                    ' Language "D" selects German text; any other value gives the English message.
                    If Language = "D" Then
                        MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If

            Else
                ' A wrong command letter gets the same message as a wrong echoed value, so the box
                ' does not say which check failed.
                If Language = "D" Then
                    MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If

        Else
            ' The first reply character is not the motor number that was sent.
            If Language = "D" Then
                MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If

        ' Keeps a failed echo check from falling into the handler, so only the transfer message is
        ' shown and the result stays False.
        Exit Function
' Reached only through On Error, with a message distinct from the echo mismatches, so a broken
' exchange can be told apart from a wrong reply.
ERR_Satzwiederholungen_setzen:

        If Language = "D" Then
            MessageBox.Show("Kommunikationsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("Communication Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If


        Exit Function

    End Function

    'Satzpause für die Bewegung vorgeben!
    Public Function Satzpause_setzen(ByVal MotorNr As Integer, ByVal Satzpause As String) As Boolean

        Dim sLine As String

        On Error GoTo ERR_Satzpause_setzen


        ' Reset before sending, as in the other setters, so that the handler and every mismatch
        ' path return False.
        Satzpause_setzen = False

        'COM-Port beschreiben
        'Send
        'Übermittle "#"
        'Übermittle Motorkennung
        'Übermittle "P"
        'Übermittle Werte und bit Variable


        Dim y As Integer

        ' Same sizing rule with command letter "P": for Satzpause "500", y = 6, and the reply must
        ' read motor character, "P", "500" and one unchecked character.
        y = Len(Satzpause) + 3
        Com.Write(System.Text.Encoding.ASCII.GetBytes("#" + Chr(MotorNr) + "P" + Satzpause + Chr(13)))

        'Bestätigung Empfangen
        'Read
        'Stream auslesen
        Do
            ' Collects the reply one read at a time until exactly y characters are present.
            Com.Read(1)
            sLine = sLine & Com.InputStreamString

        Loop Until Len(sLine) = y

        'Sicherheitsprüfungen
        'Motorkennung
        'Erfolgte Rückinfo für P ?
        '(Welche Information muss zurückkommen !)
        If Asc(Mid(sLine, 1, 1)) = MotorNr Then

            ' 80 is the ASCII code of "P".
            If Asc(Mid(sLine, 2, 1)) = 80 Then

                ' The comparison is on text, so the echo must match exactly, leading zeros
                ' included; "050" sent and "50" echoed would give different lengths and fail.
                If Mid(sLine, 3, y - 3) = Satzpause Then
                    Satzpause_setzen = True
                    Exit Function
                Else
                    If Language = "D" Then
                        MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If

            Else
                If Language = "D" Then
                    MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If

        Else
            If Language = "D" Then
                MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If

        Exit Function
' Runtime errors land here; the function value is still the False set at the start.
ERR_Satzpause_setzen:

        If Language = "D" Then
            MessageBox.Show("Kommunikationsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("Communication Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If


        Exit Function

    End Function
    'EEPROM Daten laden
    Public Function EEPROM_Satz(ByVal MotorNr As Integer, ByVal Nr As String) As Boolean

        Dim sLine As String

        ' The handler label is named differently from the function, and this On Error target must
        ' match the label below.
        On Error GoTo ERR_IGTS_EEPROM_laden

        ' Guarantees a False result for every path except the matching echo.
        EEPROM_Satz = False

        'COM-Port beschreiben
        'Send
        'Übermittle "#"
        'Übermittle Motorkennung
        'Übermittle "y"
        'Übermittle Werte und bit Variable

        Dim y As Integer

        ' For Nr "3", y = 4: motor character, "y", "3" and one unchecked character.
        y = Len(Nr) + 3
        ' The command letter here is lowercase "y", unlike the uppercase letters of the other
        ' setters.
        Com.Write(System.Text.Encoding.ASCII.GetBytes("#" + Chr(MotorNr) + "y" + Nr + Chr(13)))

        'Bestätigung Empfangen
        'Read
        'Stream auslesen
        Do
            ' Reads until exactly y characters have been gathered.
            Com.Read(1)
            sLine = sLine & Com.InputStreamString

        Loop Until Len(sLine) = y

        'Sicherheitsprüfungen
        'Motorkennung
        'Erfolgte Rückinfo für y ?
        '(Welche Information muss zurückkommen !)
        If Asc(Mid(sLine, 1, 1)) = MotorNr Then

            ' 121 is the ASCII code of lowercase "y", so an uppercase "Y" in the reply fails this
            ' check.
            If Asc(Mid(sLine, 2, 1)) = 121 Then

                ' The echoed record number must equal Nr character for character.
                If Mid(sLine, 3, y - 3) = Nr Then
                    EEPROM_Satz = True
                    Exit Function
                Else
                    If Language = "D" Then
                        MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If

            Else
                If Language = "D" Then
                    MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If

        Else
            If Language = "D" Then
                MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If


        Exit Function
' Reached through On Error; returns False after showing the communication message.
ERR_IGTS_EEPROM_laden:

        If Language = "D" Then
            MessageBox.Show("Kommunikationsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("Communication Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        Exit Function

    End Function
    'Synchron-Modus aktivieren
    'Wenn aktiviert, dann synchronisieren Sie den Motor über
    'elektrische Motorschritte. Hierbei wird der Baustein Mikrostep über einen
    'gewissen Timeout abschaltet. Bewegt man jetzt den Motor übe die erlaubten
    'Drehmomentdaten aus dem Datenblatt, kann der elektrisch stromlos geschaltete
    'Motor noch bis zu einem halben Schritt pendeln, der mit HOLD auf Null wieder
    'zurückfällt und eine Fehlfunktion erzeugt.
    'Hier macht es Sinn in Verbindung mit der Position-Meldung von Mikrostep auf
    'dem NMS-Flachbandkabel über den Syncronbugs SB1/SB2 den Ist/Soll-Zustand zu
    'vergleichen und dann die entsprechende Maßnahme auszuführen.
    'Im normalen Betriebszustand ist dieser Modus abgeschaltet.
    '
    'a=ein
    'b=aus
    Public Function SynchronModus(ByVal MotorNr As Integer, ByVal EinAus As String) As Boolean

        Dim sLine As String

        On Error GoTo ERR_SynchronModus

        ' Reset first so that any failed check or error returns False.
        SynchronModus = False

        'COM-Port
        'Send
        'Übermittle "#"
        'Übermittle Motorkennung
        'Übermittle "x"
        'Übermittle Ein oder aus

        Com.Write(System.Text.Encoding.ASCII.GetBytes("#" + Chr(MotorNr) + "x" + EinAus + Chr(13)))

        'Bestätigung Empfangen
        'Read

        Do
            ' The reply length is fixed at four characters: motor character, "x", one echoed
            ' character and one unchecked character. EinAus is therefore expected to be a single
            ' character such as "a" or "b".
            Com.Read(1)
            sLine = sLine & Com.InputStreamString
        Loop Until Len(sLine) = 4

        'Sicherheitsprüfungen
        'Motorkennung
        'Erfolgte Rückinfo für x ?
        'Welche Information muss zurückkommen
        If Asc(Mid(sLine, 1, 1)) = MotorNr Then
            ' 120 is the ASCII code of "x".
            If Asc(Mid(sLine, 2, 1)) = 120 Then
                ' Only one reply character is compared with the whole EinAus, so an EinAus longer
                ' than one character can never match and always gives a transfer error.
                If Mid(sLine, 3, 1) = EinAus Then
                    SynchronModus = True
                    Exit Function
                Else
                    If Language = "D" Then
                        MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            Else
                If Language = "D" Then
                    MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        Else
            If Language = "D" Then
                MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If


        Exit Function
' Any runtime error during sending or reading ends here with a False result.
ERR_SynchronModus:

        If Language = "D" Then
            MessageBox.Show("Kommunikationsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("Communication Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        Exit Function
    End Function
    'Der Endschalter wird beim SMCI21 unterschiedlich ausgewertet.
    '1= der Motor wird nach Aktivieren des Endschalters nur V3 bewegt
    '2= der Motor ist ein reiner Schalter .HiSpeed und LowSpeed zählen nicht.
    '
    '1 oder 2 sind möglich
    Public Function EndschaltertypSMCI21_setzen(ByVal MotorNr As Integer, ByVal Endschaltertyp As String) As Boolean

        Dim sLine As String

        On Error GoTo ERR_EndschaltertypSMCI21_setzen

        ' Reset before sending so that every failure path returns False.
        EndschaltertypSMCI21_setzen = False

        'COM-Port
        'Send
        'Übermittle "#"
        'Übermittle Motorkennung
        'Übermittle "E"
        'Übermittle Endschaltertyp

        Com.Write(System.Text.Encoding.ASCII.GetBytes("#" + Chr(MotorNr) + "E" + Endschaltertyp + Chr(13)))

        'Bestätigung Empfangen
        'Read
        'Stream auslesen
        Do
            ' A fixed four-character reply, as in SynchronModus, so Endschaltertyp must be one
            ' character, "1" or "2" per the comment above.
            Com.Read(1)
            sLine = sLine & Com.InputStreamString
        Loop Until Len(sLine) = 4
        'Sicherheitsprüfungen
        'Motorkennung
        'Erfolgte Rückinfo für E ?
        '(Welche Information muss zurückkommen !)
        If Asc(Mid(sLine, 1, 1)) = MotorNr Then
            ' 69 is the ASCII code of "E".
            If Asc(Mid(sLine, 2, 1)) = 69 Then
                ' A one-character comparison; a multi-character Endschaltertyp always fails here.
                If Mid(sLine, 3, 1) = Endschaltertyp Then
                    EndschaltertypSMCI21_setzen = True
                    Exit Function
                Else
                    If Language = "D" Then
                        MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            Else
                If Language = "D" Then
                    MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        Else
            If Language = "D" Then
                MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If


        Exit Function
' Runtime errors jump here; the result remains False.
ERR_EndschaltertypSMCI21_setzen:

        If Language = "D" Then
            MessageBox.Show("Kommunikationsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("Communication Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        Exit Function

    End Function

    'Das ist die Angabe über den Motorwinkel in 1,8 Grad oder
    '0,9 Grad
    Public Function Schrittwinkel_setzen(ByVal MotorNr As Integer, ByVal Winkel As String) As Boolean

        Dim sLine As String

        On Error GoTo ERR_Schrittwinkel_setzen

        ' Reset first, as in the other setters.
        Schrittwinkel_setzen = False

        'COM-Port beschreiben
        'Send
        'Übermittle "#"
        'Übermittle Motorkennung
        'Übermittle "<"
        'Übermittle WINKEL

        Com.Write(System.Text.Encoding.ASCII.GetBytes("#" + Chr(MotorNr) + "<" + Winkel + Chr(13)))

        'Bestätigung Empfangen
        'Read
        'Stream auslesen
        Do
            ' A fixed four-character reply, so Winkel must be sent as one character, and the angle
            ' is encoded as a single code character rather than a written number such as "1,8".
            ' For Winkel "1": the frame is "#", Chr(MotorNr), "<", "1", CR, and the expected reply
            ' is Chr(MotorNr), "<", "1" plus one more character.
            Com.Read(1)
            sLine = sLine & Com.InputStreamString
        Loop Until Len(sLine) = 4
        'Sicherheitsprüfungen
        'Motorkennung
        'Erfolgte Rückinfo für < ?
        '(Welche Information muss zurückkommen !)
        If Asc(Mid(sLine, 1, 1)) = MotorNr Then
            ' 60 is the ASCII code of "<".
            If Asc(Mid(sLine, 2, 1)) = 60 Then
                ' Only the third reply character is compared with Winkel.
                If Mid(sLine, 3, 1) = Winkel Then
                    Schrittwinkel_setzen = True
                    Exit Function
                Else
                    If Language = "D" Then
                        MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            Else
                If Language = "D" Then
                    MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        Else
            If Language = "D" Then
                MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If


        Exit Function
' Runtime errors jump here and leave the result False.
ERR_Schrittwinkel_setzen:

        If Language = "D" Then
            MessageBox.Show("Kommunikationsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("Communication Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        Exit Function

    End Function
    ''' <summary>
    ''' Sends command "U" with the text in Paarzahl and returns True only when the controller echoes
    ''' the motor number, "U" and Paarzahl; it uses the variable-length reply rule of the first
    ''' three functions.
    ''' </summary>
    Public Function Polpaarzahl_setzen(ByVal MotorNr As Integer, ByVal Paarzahl As String) As Boolean

        Dim sLine As String

        On Error GoTo ERR_Polpaarzahl_setzen
        Dim y As Integer

        ' Computed before the result is reset, which makes no difference since nothing has been
        ' sent yet; for Paarzahl "50", y = 5.
        y = Len(Paarzahl) + 3

        Polpaarzahl_setzen = False


        'COM-Port beschreiben
        'Send
        'Übermittle "#"
        'Übermittle Motorkennung
        'Übermittle "U"
        'Übermittle POLPAARZAHL

        Com.Write(System.Text.Encoding.ASCII.GetBytes("#" + Chr(MotorNr) + "U" + Paarzahl + Chr(13)))

        'Bestätigung Empfangen
        'Read
        'Stream auslesen
        Do
            ' Reads until exactly y characters are present.
            Com.Read(1)
            sLine = sLine & Com.InputStreamString
        Loop Until Len(sLine) = y

        'Sicherheitsprüfungen
        'Motorkennung
        'Erfolgte Rückinfo für U ?
        '(Welche Information muss zurückkommen !)
        If Asc(Mid(sLine, 1, 1)) = MotorNr Then
            ' 85 is the ASCII code of "U".
            If Asc(Mid(sLine, 2, 1)) = 85 Then
                ' Compares the echoed text exactly with Paarzahl; the final reply character is
                ' ignored.
                If Mid(sLine, 3, y - 3) = Paarzahl Then
                    Polpaarzahl_setzen = True
                    Exit Function
                Else
                    If Language = "D" Then
                        MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            Else
                If Language = "D" Then
                    MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        Else
            If Language = "D" Then
                MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If


        Exit Function
' Runtime errors end here with a False result.
ERR_Polpaarzahl_setzen:

        If Language = "D" Then
            MessageBox.Show("Kommunikationsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("Communication Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        Exit Function

    End Function
    ''' <summary>
    ''' Sends command "O" with the text in Stromgrenze and accepts the setting only on an exact
    ''' echo; the reply length depends on the value length, as in Polpaarzahl_setzen.
    ''' </summary>
    Public Function Stromgrenze_setzen(ByVal MotorNr As Integer, ByVal Stromgrenze As String) As Boolean

        Dim sLine As String

        On Error GoTo ERR_Stromgrenze_setzen
        Dim y As Integer

        ' For Stromgrenze "1200", y = 7: motor character, "O", "1200" and one unchecked character.
        y = Len(Stromgrenze) + 3
        Stromgrenze_setzen = False

        'COM-Port beschreiben
        'Send
        'Übermittle "#"
        'Übermittle Motorkennung
        'Übermittle "O"
        'Übermittle Werte

        Com.Write(System.Text.Encoding.ASCII.GetBytes("#" + Chr(MotorNr) + "O" + Stromgrenze + Chr(13)))

        'Bestätigung Empfangen
        'Read
        'Stream auslesen
        Do
            Com.Read(1)
            ' Appends each read until the gathered reply is exactly y characters long.
            sLine = sLine & Com.InputStreamString

        Loop Until Len(sLine) = y

        'Sicherheitsprüfungen
        'Motorkennung
        'Erfolgte Rückinfo für O ?
        '(Welche Information muss zurückkommen !)
        If Asc(Mid(sLine, 1, 1)) = MotorNr Then
            ' 79 is the ASCII code of uppercase "O", the command letter sent above.
            If Asc(Mid(sLine, 2, 1)) = 79 Then
                ' The echoed limit must equal the sent text exactly; a differently written equal
                ' number fails.
                If Mid(sLine, 3, y - 3) = Stromgrenze Then
                    Stromgrenze_setzen = True
                    Exit Function
                Else
                    If Language = "D" Then
                        MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            Else
                If Language = "D" Then
                    MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        Else
            If Language = "D" Then
                MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If


        Exit Function
' Runtime errors jump here; the function returns False after the communication message.
ERR_Stromgrenze_setzen:

        If Language = "D" Then
            MessageBox.Show("Kommunikationsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("Communication Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        Exit Function

    End Function
End Module
