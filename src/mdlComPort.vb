' Drives motor controllers over one shared serial port, Com, by writing a command of '#', a motor
' number byte, a command character, any argument and a carriage return, then reading the reply one
' character at a time until it reaches a fixed length. A reply is accepted only when its first
' character echoes the motor number and its second echoes the command character. The three status
' queries decode the third reply character as bit flags and, depending on the bits, ask the user
' and may call Fahrprofil_stoppen or Positionsfehler_Reset on the same port while the query's own
' Try block is still running. None of the command functions opens or closes Com, and each returns
' False on a mismatched reply or a caught exception, showing its messages in German when Language
' is "D" and in English otherwise.
Partial Module mdlComPort
    ''' <summary>
    ''' Single port object used by every function here; each reply is read right after its command,
    ''' so the code relies on no other traffic arriving on the port in between.
    ''' </summary>
    Public Com As New Rs232 ' serielle Port-Instanz

    ''' <summary>
    ''' Probes a port by opening it at 115200 baud, 8 data bits, no parity, 1 stop bit and a 4096
    ''' buffer, then closing it again; any exception from Open or Close yields False.
    ''' </summary>
    Public Function Ports_Available(ByVal ComPort As Integer) As Boolean
        Try
            Com.Open(ComPort, 115200, 8, Rs232.DataParity.Parity_None, Rs232.DataStopBit.StopBit_1, 4096)
            Com.Close()
            Ports_Available = True
        Catch
            Ports_Available = False
        End Try
    End Function

    ''' <summary>
    ''' Queries one motor's status with '$' and reads a 4-character reply: motor number, '$', a
    ''' status byte and a fourth character that is never inspected. Returns True only when bit 1 of
    ''' the status byte is set and the byte does not match the two mask-137 patterns tested first.
    ''' Every other outcome shows a message and may trigger a stop or a reset, and the function
    ''' still returns False even when that follow-up succeeds.
    ''' </summary>
    Public Function Statusabfrage(ByVal MotorNr As Integer) As Boolean
        Dim Status As String
        Dim Antwort As Integer
        Try
            ' globale Statusabfrage +++++++++++++++++++++++++++++++++++++++++++
            Statusabfrage = False
            Com.Write(System.Text.Encoding.Default.GetBytes("#" & Chr(MotorNr) & "$" & vbCr))
            ' Status starts as Nothing, which string concatenation treats as empty, and grows by
            ' one read per pass until it holds exactly four characters.
            Do
                Com.Read(1)
                Status = Status & Com.InputStreamString
            Loop While Len(Status) <> 4
            ' A reply with another motor number or another echo character skips every branch and
            ' returns False without any message.
            If Asc(Mid(Status, 1, 1)) = MotorNr Then
                If Asc(Mid(Status, 2, 1)) = Asc("$") Then
                    ' Masking with 137 keeps bits 128, 8 and 1. Example: status byte 128 masks to
                    ' 128 and offers to stop the profile; 136 masks to 136 and reports input 1;
                    ' 129 masks to 129, matches neither pattern and then passes the bit-1 test,
                    ' giving True.
                    If (Asc(Mid(Status, 3, 1)) And 137) = 128 Then
                        If Language = "D" Then
                            Antwort = MessageBox.Show("Steuerung im Takt-Richtungsmodus aktiv!" & ControlChars.Lf & "Fahrprofil stoppen?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        Else
                            Antwort = MessageBox.Show("Step-Direction Mode is activated!" & ControlChars.Lf & "Stop?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                        End If
                        If Antwort = vbYes Then
                            ' Only a failed stop is reported; a successful stop shows nothing and
                            ' the query still returns False.
                            If Fahrprofil_stoppen(MotorNr) Then
                            Else
                                If Language = "D" Then
                                    Antwort = MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Else
                                    Antwort = MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End If
                            End If
                        End If
                    ElseIf (Asc(Mid(Status, 3, 1)) And 137) = 136 Then
                        If Language = "D" Then
                            Antwort = MessageBox.Show("Steuerung läuft im Takt-Richtungsmodus," & ControlChars.Lf & "Eingang 1 ist noch aktiv!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            Antwort = MessageBox.Show("Step-Direction Mode," & ControlChars.Lf & "Input 1 is activated!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    ElseIf (Asc(Mid(Status, 3, 1)) And 1) = 1 Then
                        ' Sole path to True in this function, reached only after both mask-137
                        ' patterns have been ruled out.
                        Statusabfrage = True
                    Else
                        ' Bit 8 is tested before bit 4, so a byte with both set, such as 12, shows
                        ' only the input-1 message and never offers the reset.
                        If (Asc(Mid(Status, 3, 1)) And 8) = 8 Then
                            If Language = "D" Then
                                Antwort = MessageBox.Show("Eingang 1 ist noch aktiv" & ControlChars.Lf & "Aktion nicht möglich!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Else
                                Antwort = MessageBox.Show("Input 1 is activated" & ControlChars.Lf & "Operation not possible!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                            ' Positionsfehler +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                        ElseIf (Asc(Mid(Status, 3, 1)) And 4) = 4 Then
                            ' On Yes the reset command goes out on the same port through
                            ' Positionsfehler_Reset; success is silent and the query still returns
                            ' False, so a caller wanting True must query again.
                            If Language = "D" Then
                                Antwort = MessageBox.Show("Positionsfehler!" & ControlChars.Lf & "Fehler zurücksetzen?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Error)
                            Else
                                Antwort = MessageBox.Show("Position Error!" & ControlChars.Lf & "Reset?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Error)
                            End If
                            If Antwort = vbYes Then
                                If Positionsfehler_Reset(MotorNr) Then
                                Else
                                    If Language = "D" Then
                                        Antwort = MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Else
                                        Antwort = MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    End If
                                End If
                            End If
                        Else
                            ' Reached when bits 1, 4 and 8 are all clear, for example byte 0 or 2;
                            ' the user may then stop the profile through Fahrprofil_stoppen.
                            If Language = "D" Then
                                Antwort = MessageBox.Show("Steuerung ist nicht bereit!" & ControlChars.Lf & "Fahrprofil stoppen?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            Else
                                Antwort = MessageBox.Show("Control is not ready!" & ControlChars.Lf & "Stop?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            End If
                            If Antwort = vbYes Then
                                If Fahrprofil_stoppen(MotorNr) Then
                                Else
                                    If Language = "D" Then
                                        Antwort = MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Else
                                        Antwort = MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any exception from the write, the read loop or the decoding ends here, and the
            ' result keeps the False set at the top.
            If Language = "D" Then
                MessageBox.Show("Kommunikationsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Communication Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Decodes the status reply like Statusabfrage, but the query is addressed to number 255 and
    ''' the mask-137 step-direction checks are absent, so any byte with bit 1 set gives True.
    ''' MotorNr is used only for the follow-up reset or stop, not for the query itself.
    ''' </summary>
    Public Function GlobaleStatusabfrage(ByVal MotorNr As Integer) As Boolean
        Dim Status As String
        Dim Antwort As Integer
        Try
            'Globale Statusabfrage +++++++++++++++++++++++++++++++++++++++++++
            GlobaleStatusabfrage = False
            Com.Write(System.Text.Encoding.Default.GetBytes("#" & Chr(255) & "$" & vbCr))
            Do
                Com.Read(1)
                Status = Status & Com.InputStreamString
            Loop While Len(Status) <> 4
            ' The reply must echo 255 as its first character, matching the address sent above.
            If Asc(Mid(Status, 1, 1)) = 255 Then
                If Asc(Mid(Status, 2, 1)) = Asc("$") Then
                    ' Example: byte 13 has bit 1 set and returns True even though bits 4 and 8 are
                    ' also set, because those are only examined when bit 1 is clear.
                    If (Asc(Mid(Status, 3, 1)) And 1) = 1 Then
                        GlobaleStatusabfrage = True
                    Else
                        If (Asc(Mid(Status, 3, 1)) And 8) = 8 Then
                            If Language = "D" Then
                                Antwort = MessageBox.Show("Eingang 1 ist noch aktiv" & ControlChars.Lf & "Aktion nicht möglich!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Else
                                Antwort = MessageBox.Show("Input 1 is activated" & ControlChars.Lf & "Operation not possible!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                            ' Positionsfehler +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                        ElseIf (Asc(Mid(Status, 3, 1)) And 4) = 4 Then
                            If Language = "D" Then
                                Antwort = MessageBox.Show("Positionsfehler!" & ControlChars.Lf & "Fehler zurücksetzen?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Error)
                            Else
                                Antwort = MessageBox.Show("Position Error!" & ControlChars.Lf & "Reset?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Error)
                            End If
                            If Antwort = vbYes Then
                                If Positionsfehler_Reset(MotorNr) Then
                                Else
                                    If Language = "D" Then
                                        Antwort = MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Else
                                        Antwort = MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    End If
                                End If
                            End If
                        Else
                            If Language = "D" Then
                                Antwort = MessageBox.Show("Steuerung ist nicht bereit!" & ControlChars.Lf & "Fahrprofil stoppen?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            Else
                                Antwort = MessageBox.Show("Control is not ready!" & ControlChars.Lf & "Stop?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                            End If
                            If Antwort = vbYes Then
                                If Fahrprofil_stoppen(MotorNr) Then
                                Else
                                    If Language = "D" Then
                                        Antwort = MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Else
                                        Antwort = MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            If Language = "D" Then
                MessageBox.Show("Kommunikationsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Communication Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Uses the opposite sense of bit 1 from the other queries: True when bit 1 of the status byte
    ''' is clear, unless bit 4 is set, which is checked first and leads to the reset prompt.
    ''' Examples: byte 4 gives the reset prompt and False, byte 0 gives True, byte 9 reports input
    ''' 1, byte 1 reports that the control is not active.
    ''' </summary>
    Public Function StatusabfrageAktiv(ByVal MotorNr As Integer) As Boolean
        Dim Status As String
        Dim Antwort As Integer
        Try
            ' globale Statusabfrage +++++++++++++++++++++++++++++++++++++++++++
            StatusabfrageAktiv = False
            ' ASCII encoding replaces any character above 127 with '?', so only motor numbers 0 to
            ' 127 go out as their own byte here.
            Com.Write(System.Text.Encoding.ASCII.GetBytes("#" & Chr(MotorNr) & "$" & vbCr))
            Do
                Com.Read(1)
                Status = Status & Com.InputStreamString
            Loop While Len(Status) <> 4
            ' As in the other queries, a mismatched echo returns False with no message.
            If Asc(Mid(Status, 1, 1)) = MotorNr Then
                If Asc(Mid(Status, 2, 1)) = Asc("$") Then
                    ' Positionsfehler +++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                    If (Asc(Mid(Status, 3, 1)) And 4) = 4 Then
                        If Language = "D" Then
                            Antwort = MessageBox.Show("Positionsfehler!" & ControlChars.Lf & "Fehler zurücksetzen?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Error)
                        Else
                            Antwort = MessageBox.Show("Position Error!" & ControlChars.Lf & "Reset?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Error)
                        End If
                        If Antwort = vbYes Then
                            If Positionsfehler_Reset(MotorNr) Then
                            Else
                                If Language = "D" Then
                                    Antwort = MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Else
                                    Antwort = MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End If
                            End If
                        End If
                    ElseIf (Asc(Mid(Status, 3, 1)) And 1) = 0 Then
                        ' Sole path to True here; bit 4 has already been ruled out by the branch
                        ' above.
                        StatusabfrageAktiv = True
                    Else
                        If (Asc(Mid(Status, 3, 1)) And 8) = 8 Then
                            If Language = "D" Then
                                Antwort = MessageBox.Show("Eingang 1 ist noch aktiv" & ControlChars.Lf & "Aktion nicht möglich!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Else
                                Antwort = MessageBox.Show("Input 1 is activated" & ControlChars.Lf & "Operation not possible!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End If
                        Else
                            ' Bit 1 set and bit 8 clear; shown as information rather than as an
                            ' error, and the result stays False.
                            If Language = "D" Then
                                Antwort = MessageBox.Show("Steuerung ist nicht aktiv!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Else
                                Antwort = MessageBox.Show("Control not active!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            If Language = "D" Then
                MessageBox.Show("Kommunikationsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Communication Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try
    End Function
    ''' <summary>
    ''' Sends the stop command 'S' and checks only the echoed motor number and 'S'; any character
    ''' after those two is read but ignored. A mismatched reply returns False without a message,
    ''' which callers turn into their transfer-error message.
    ''' </summary>
    Public Function Fahrprofil_stoppen(ByVal MotorNr As Integer) As Boolean
        Dim Antwort As String
        Dim AntwortLaenge As Integer
        ' The expected reply length is looked up through Motornummer, not through the MotorNr
        ' argument: 2 characters when that entry's Steuerung equals this type string, 3 otherwise.
        If Motor(Motornummer, 0).Steuerung = "PD4-I-V1" Then
            AntwortLaenge = 2
        Else
            AntwortLaenge = 3
        End If
        Try
            Fahrprofil_stoppen = False
            Com.Write(System.Text.Encoding.ASCII.GetBytes("#" & Chr(MotorNr) & "S" & vbCr))
            ' The loop ends only when the collected text is exactly AntwortLaenge characters long.
            Do
                Com.Read(1)
                Antwort = Antwort & Com.InputStreamString
            Loop While Len(Antwort) <> AntwortLaenge
            ' Exit Function leaves the True in place; every other path falls through with False.
            If Asc(Mid(Antwort, 1, 1)) = MotorNr Then
                If Asc(Mid(Antwort, 2, 1)) = Asc("S") Then
                    Fahrprofil_stoppen = True
                    Exit Function
                End If
            End If
        Catch ex As Exception
            If Language = "D" Then
                MessageBox.Show("Kommunikationsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Communication Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Sends the command 'D' to clear a position error and expects a 3-character reply whose first
    ''' two characters echo the motor number and 'D'; the third character is not checked.
    ''' </summary>
    Public Function Positionsfehler_Reset(ByVal MotorNr As Integer) As Boolean
        Dim Status As String
        Try
            Positionsfehler_Reset = False
            ' Like the other commands, the motor number is sent as one raw character via Chr, and
            ' the reply is matched against it with Asc.
            Com.Write(System.Text.Encoding.ASCII.GetBytes("#" & Chr(MotorNr) & "D" & vbCr))
            Do
                Com.Read(1)
                Status = Status & Com.InputStreamString
            Loop While Len(Status) <> 3
            If Asc(Mid(Status, 1, 1)) = MotorNr Then
                If Asc(Mid(Status, 2, 1)) = Asc("D") Then
                    Positionsfehler_Reset = True
                    Exit Function
                End If
            End If
        Catch ex As Exception
            If Language = "D" Then
                MessageBox.Show("Kommunikationsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Communication Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Sends '!' followed by the mode string and expects 4 characters, the third of which must
    ''' equal the first character of Betriebsmodus. Example: mode "2" for motor 3 sends '#', Chr(3),
    ''' '!', '2', CR and is accepted when the reply starts Chr(3), '!', '2'. Unlike the status
    ''' queries, every mismatch here shows a transfer-error message.
    ''' </summary>
    Public Function Betriebsmodus_setzen(ByVal MotorNr As Integer, ByVal Betriebsmodus As String) As Boolean
        Dim AbfrageAnwort As String
        Dim Antwort As Integer
        Try
            Betriebsmodus_setzen = False
            Com.Write(System.Text.Encoding.ASCII.GetBytes("#" & Chr(MotorNr) & "!" & Betriebsmodus & vbCr))
            Do
                Com.Read(1)
                AbfrageAnwort = AbfrageAnwort & Com.InputStreamString
            Loop While Len(AbfrageAnwort) <> 4
            If Asc(Mid(AbfrageAnwort, 1, 1)) = MotorNr Then
                If Asc(Mid(AbfrageAnwort, 2, 1)) = Asc("!") Then
                    ' Asc reads only the first character of Betriebsmodus; an empty string makes
                    ' Asc throw, which lands in the Catch and is reported as a communication
                    ' error.
                    If Asc(Mid(AbfrageAnwort, 3, 1)) = Asc(Betriebsmodus) Then
                        Betriebsmodus_setzen = True
                        Exit Function
                    Else
                        If Language = "D" Then
                            Antwort = MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            Antwort = MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    End If
                Else
                    If Language = "D" Then
                        Antwort = MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        Antwort = MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            Else
                If Language = "D" Then
                    Antwort = MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    Antwort = MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
        Catch ex As Exception
            If Language = "D" Then
                MessageBox.Show("Kommunikationsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Communication Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Sends 'p' followed by the positioning type and validates the 4-character reply the same way
    ''' Betriebsmodus_setzen does: echoed motor number, echoed 'p', then the first character of the
    ''' argument.
    ''' </summary>
    Public Function Positionierart_setzen(ByVal MotorNr As Integer, ByVal Positionierart As String) As Boolean
        Dim AbfrageAnwort As String
        Try
            Positionierart_setzen = False
            ' The whole Positionierart string is sent, while the reply check below compares only
            ' its first character.
            Com.Write(System.Text.Encoding.ASCII.GetBytes("#" & Chr(MotorNr) & "p" & Positionierart & vbCr))
            Do
                Com.Read(1)
                AbfrageAnwort = AbfrageAnwort & Com.InputStreamString
            Loop While Len(AbfrageAnwort) <> 4
            If Asc(Mid(AbfrageAnwort, 1, 1)) = MotorNr Then
                If Asc(Mid(AbfrageAnwort, 2, 1)) = Asc("p") Then
                    ' A multi-character argument therefore counts as accepted as soon as its first
                    ' character comes back; an empty argument throws in Asc and is reported as a
                    ' communication error.
                    If Asc(Mid(AbfrageAnwort, 3, 1)) = Asc(Positionierart) Then
                        Positionierart_setzen = True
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
        Catch ex As Exception
            If Language = "D" Then
                MessageBox.Show("Kommunikationsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Communication Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try
    End Function

End Module
