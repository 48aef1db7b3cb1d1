' Sends short ASCII command frames to motor controllers over the shared Com object and checks each
' controller's echoed reply before reporting success. Every frame is "#", a motor-number
' character, a command letter, an optional value and a carriage return. After writing, each
' function calls Com.Read(1) in a loop and appends Com.InputStreamString until the reply reaches a
' fixed length. The reply must echo the motor number and the command letter, and any value sent.
' The shared Language setting picks German or English error boxes; failures show a message and are
' reported through the return value.
Partial Module mdlComPort
#Region "Motorsteuerung"
    ''' <summary>
    ''' Sends the speed-increase command "+" to the motor whose number is MotorNr and returns True
    ''' only when the reply echoes that number and "+".
    ''' </summary>
    Public Function Drehzahl_erhöhen(ByVal MotorNr As Integer) As Boolean
        Dim b As String
        Try
            ' Set before any I/O so that every failure path, including the Catch block, falls
            ' through to End Function returning False.
            Drehzahl_erhöhen = False
            ' For MotorNr 5 the frame is four characters: "#", Chr(5), "+", carriage return. The
            ' motor number travels as a raw character code, not as digits.
            Com.Write(System.Text.Encoding.ASCII.GetBytes("#" & Chr(MotorNr) & "+" & vbCr))
            ' Builds the reply from the characters that arrive after the write. The loop ends only
            ' when the accumulated length is exactly 3, so each reply is expected to be that
            ' length.
            Do
                Com.Read(1)
                b = b & Com.InputStreamString
            Loop Until Len(b) = 3
            ' The first reply character's code must equal MotorNr and the second must be the
            ' command letter. The third character is read but never checked.
            If Asc(Mid(b, 1, 1)) = MotorNr Then
                If Asc(Mid(b, 2, 1)) = Asc("+") Then
                    Drehzahl_erhöhen = True
                    Exit Function
                Else
                    ' Only the value "D" selects German text; any other Language value gets the
                    ' English message.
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
            ' Reached when Write, Read or the string parsing throws. The return value stays False
            ' from the first line of the Try block.
            If Language = "D" Then
                MessageBox.Show("Kommunikationsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Communication Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try
    End Function
    ''' <summary>
    ''' Same exchange as Drehzahl_erhöhen, but with the speed-decrease letter "-". The reply must
    ''' echo MotorNr and "-" within a three-character answer.
    ''' </summary>
    Public Function Drehzahl_verringern(ByVal MotorNr As Integer) As Boolean
        Dim b As String
        Try
            Drehzahl_verringern = False
            ' For MotorNr 2 this sends "#", Chr(2), "-", carriage return.
            Com.Write(System.Text.Encoding.ASCII.GetBytes("#" & Chr(MotorNr) & "-" & vbCr))
            Do
                Com.Read(1)
                b = b & Com.InputStreamString
            Loop Until Len(b) = 3
            ' A wrong motor number and a wrong command letter produce the same transfer-error
            ' message, so the user cannot tell them apart.
            If Asc(Mid(b, 1, 1)) = MotorNr Then
                If Asc(Mid(b, 2, 1)) = Asc("-") Then
                    Drehzahl_verringern = True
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
        Catch ex As Exception
            If Language = "D" Then
                MessageBox.Show("Kommunikationsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Communication Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try
    End Function
    ''' <summary>
    ''' Sends command letter "T" to MotorNr and returns True when the three-character reply echoes
    ''' the motor number and "T".
    ''' </summary>
    Public Function Trigger_Ein(ByVal MotorNr As Integer) As Boolean
        Dim b As String
        Try
            Trigger_Ein = False
            Com.Write(System.Text.Encoding.ASCII.GetBytes("#" & Chr(MotorNr) & "T" & vbCr))
            Do
                Com.Read(1)
                b = b & Com.InputStreamString
            Loop Until Len(b) = 3
            ' Same two-step check as the speed commands: address character first, then the echoed
            ' letter.
            If Asc(Mid(b, 1, 1)) = MotorNr Then
                If Asc(Mid(b, 2, 1)) = Asc("T") Then
                    Trigger_Ein = True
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
        Catch ex As Exception
            If Language = "D" Then
                MessageBox.Show("Kommunikationsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Communication Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try
    End Function
#End Region
#Region "Adressmodul"
    ''' <summary>
    ''' Sends command "z" followed by the string Umkehrspiel. The reply must echo the motor number,
    ''' "z" and the exact same string before True is returned.
    ''' </summary>
    Public Function Umkehrspiel_setzen(ByVal MotorNr As Integer, ByVal Umkehrspiel As String) As Boolean
        Dim b As String
        Dim AntwortSpiel As Integer
        Try
            Umkehrspiel_setzen = False
            ' Reply length is the value length plus three. For Umkehrspiel "12" that is 5:
            ' address, "z", "1", "2" and one trailing character.
            AntwortSpiel = Len(Umkehrspiel) + 3
            ' The value is sent as text exactly as passed in. Nothing here checks its format or
            ' range; the echo comparison below is the only check.
            Com.Write(System.Text.Encoding.ASCII.GetBytes("#" & Chr(MotorNr) & "z" & Umkehrspiel & vbCr))
            Do
                Com.Read(1)
                b = b & Com.InputStreamString
            Loop Until Len(b) = AntwortSpiel
            If Asc(Mid(b, 1, 1)) = MotorNr Then
                If Asc(Mid(b, 2, 1)) = Asc("z") Then
                    ' Mid from position 3 takes the value's length, so with "12" it compares
                    ' characters 3 to 4 of the reply with "12". A different echo counts as a
                    ' transfer error.
                    If Mid(b, 3, AntwortSpiel - 3) = Umkehrspiel Then
                        Umkehrspiel_setzen = True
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
    ''' <summary>
    ''' Asks for a motor address with command "M", using the character code 255 in the address slot.
    ''' Returns the number parsed from the reply, 0 when the reply header does not match, or 255 on
    ''' any exception.
    ''' </summary>
    Public Function Motoradresse_Auslesen() As Integer
        Dim b As String
        Try
            ' Unlike the motor commands, this frame is encoded with Encoding.Default rather than
            ' ASCII. The frame is "#", Chr(255), "M", carriage return.
            Com.Write(System.Text.Encoding.Default.GetBytes("#" & Chr(255) & "M" & vbCr))
            Do
                Com.Read(1)
                b = b & Com.InputStreamString
            Loop Until Len(b) = 6
            If Asc(Mid(b, 1, 1)) = 255 Then
                If Asc(Mid(b, 2, 1)) = Asc("M") Then
                    ' CInt converts reply characters 3 to 5; a reply carrying "042" yields 42. If
                    ' those characters are not numeric, CInt throws and the Catch block returns
                    ' 255.
                    Motoradresse_Auslesen = CInt(Mid(b, 3, 3))
                    Exit Function
                Else
                    If Language = "D" Then
                        MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    ' A wrong second character returns 0 after the message, which callers see as a
                    ' distinct result from the 255 returned on exceptions.
                    Motoradresse_Auslesen = 0
                End If
            Else
                If Language = "D" Then
                    MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                ' Reached when the first reply character is not code 255; the result is 0, as for
                ' a wrong command letter.
                Motoradresse_Auslesen = 0
            End If
        Catch ex As Exception
            If Language = "D" Then
                MessageBox.Show("Kommunikationsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Communication Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            ' Exceptions, including a failed CInt, return 255, the same code used in the request's
            ' address slot.
            Motoradresse_Auslesen = 255
        End Try
    End Function
    ''' <summary>
    ''' Sends command "m" with the new address text Adresse, using code 255 in the address slot.
    ''' Returns True only when the reply echoes 255, "m" and the same address text.
    ''' </summary>
    Public Function Motoradresse_Senden(ByVal Adresse As String) As Boolean
        Dim b As String
        Dim Antwortlänge As Integer
        Try
            Motoradresse_Senden = False
            ' The expected reply is 3 plus the address length. For Adresse "007" the loop waits
            ' for 6 characters.
            Antwortlänge = Len(Adresse)
            Com.Write(System.Text.Encoding.Default.GetBytes("#" & Chr(255) & "m" & Adresse & vbCr))
            Do
                Com.Read(1)
                b = b & Com.InputStreamString
            Loop Until Len(b) = 3 + Antwortlänge
            If Asc(Mid(b, 1, 1)) = 255 Then
                ' 109 is the ASCII code of "m", the same letter written in the frame, compared
                ' here as a number instead of via Asc.
                If Asc(Mid(b, 2, 1)) = 109 Then
                    ' The echoed address must match the sent text character for character. A
                    ' numerically equal but differently padded answer such as "7" for "007" counts
                    ' as a mismatch.
                    If Mid(b, 3, Antwortlänge) = Adresse Then
                        Motoradresse_Senden = True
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
#End Region
#Region "Motoreinstellungen"
    ''' <summary>
    ''' Sends command "g" followed by the string Schrittmodus to MotorNr. Returns True when the
    ''' reply echoes the motor number, "g" and the same string.
    ''' </summary>
    Public Function Schrittmodus_senden(ByVal MotorNr As Integer, ByVal Schrittmodus As String) As Boolean
        Dim b As String
        Dim AntwortSpiel As Integer
        Try
            Schrittmodus_senden = False
            ' With Schrittmodus "4" the reply must be 4 characters long, and reply character 3
            ' must be "4".
            AntwortSpiel = Len(Schrittmodus) + 3
            Com.Write(System.Text.Encoding.ASCII.GetBytes("#" & Chr(MotorNr) & "g" & Schrittmodus & vbCr))
            Do
                Com.Read(1)
                b = b & Com.InputStreamString
            Loop Until Len(b) = AntwortSpiel
            If Asc(Mid(b, 1, 1)) = MotorNr Then
                If Asc(Mid(b, 2, 1)) = Asc("g") Then
                    If Mid(b, 3, AntwortSpiel - 3) = Schrittmodus Then
                        Schrittmodus_senden = True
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
    ''' <summary>
    ''' Sends command "i" with the text Phasenstrom to MotorNr. Success requires the echoed motor
    ''' number, "i" and an identical echo of the value.
    ''' </summary>
    Public Function Phasenstrom_senden(ByVal MotorNr As Integer, ByVal Phasenstrom As String) As Boolean
        Dim b As String
        Dim AntwortSpiel As Integer
        Try
            Phasenstrom_senden = False
            ' Reply length is again value length plus three. A two-character value such as "15"
            ' waits for 5 characters.
            AntwortSpiel = Len(Phasenstrom) + 3
            Com.Write(System.Text.Encoding.ASCII.GetBytes("#" & Chr(MotorNr) & "i" & Phasenstrom & vbCr))
            Do
                Com.Read(1)
                b = b & Com.InputStreamString
            Loop Until Len(b) = AntwortSpiel
            If Asc(Mid(b, 1, 1)) = MotorNr Then
                If Asc(Mid(b, 2, 1)) = Asc("i") Then
                    If Mid(b, 3, AntwortSpiel - 3) = Phasenstrom Then
                        Phasenstrom_senden = True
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
    ''' <summary>
    ''' Sends command "r" with the text Absenkung to MotorNr, following the same write, read and
    ''' echo-compare sequence as the other setting functions.
    ''' </summary>
    Public Function Stromabsenkung_senden(ByVal MotorNr As Integer, ByVal Absenkung As String) As Boolean
        Dim b As String
        Dim AntwortSpiel As Integer
        Try
            Stromabsenkung_senden = False
            AntwortSpiel = Len(Absenkung) + 3
            Com.Write(System.Text.Encoding.ASCII.GetBytes("#" & Chr(MotorNr) & "r" & Absenkung & vbCr))
            Do
                Com.Read(1)
                b = b & Com.InputStreamString
            Loop Until Len(b) = AntwortSpiel
            If Asc(Mid(b, 1, 1)) = MotorNr Then
                If Asc(Mid(b, 2, 1)) = Asc("r") Then
                    ' Success requires the echoed value to equal Absenkung exactly. Any difference
                    ' shows a transfer error and leaves the result False.
                    If Mid(b, 3, AntwortSpiel - 3) = Absenkung Then
                        Stromabsenkung_senden = True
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
#End Region
End Module
