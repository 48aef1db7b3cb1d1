' Sets motor parameters over a serial link by sending short ASCII command frames and checking the
' device's echoed reply. Each function builds a frame from "#", the motor number as a single
' character, a one-letter command and an optional value, and ends it with a carriage return. It
' then collects reply characters until an expected count is reached. The reply must repeat the
' motor number, the command letter and the value, and only then does the function return True. Any
' mismatch shows a transfer-error box and any exception a communication-error box, in German when
' Language is "D"; both return False. All functions share the module-level Com object, and each
' reads its whole reply before returning.
Imports Microsoft.VisualBasic.ControlChars
Partial Module mdlComPort

    ''' <summary>
    ''' Sends command "A" with no value. The expected reply is three characters: the motor number,
    ''' "A" and one trailing character that is counted but never compared. For motor 2 the frame is
    ''' "#", Chr(2), "A", CR.
    ''' </summary>
    Function Fahrprofil_starten(ByVal MotorNr As Integer) As Boolean
        Dim Eingabe As String
        Try
            ' Preset to False so that every path except the full match below, including the Catch
            ' branch, reports failure.
            Fahrprofil_starten = False
            ' Chr(MotorNr) puts the motor number into the frame as one raw character, not as
            ' digits. ASCIIEncoding turns any character above 127 into "?", so only numbers 0 to
            ' 127 can come back matching.
            Com.Write(System.Text.Encoding.ASCII.GetBytes("#" + Chr(MotorNr) + "A" + vbCr))
            Do
                Com.Read(1)
                ' Eingabe starts as Nothing, which VB concatenation and Len treat as an empty
                ' string, so it needs no initialisation. After each Com.Read(1) the current
                ' InputStreamString is appended, and the loop ends only when the collected length
                ' equals the expected count exactly.
                Eingabe = Eingabe + Com.InputStreamString
            Loop Until Len(Eingabe) = 3
            ' Asc of the first reply character is compared numerically with MotorNr, so a reply
            ' carrying another motor number is rejected here.
            If Asc(Mid(Eingabe, 1, 1)) = MotorNr Then 'Test ob Motornummer stimmt
                ' The second character must echo the command letter; the third, trailing character
                ' is not examined.
                If Asc(Mid(Eingabe, 2, 1)) = Asc("A") Then
                    Fahrprofil_starten = True
                    Exit Function
                Else
                    ' Both mismatch branches show the same transfer-error text. MessageBox.Show is
                    ' modal, so the caller receives False only after the dialog is closed.
                    If Language = "D" Then
                        MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    Else
                        MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    End If
                End If
            Else
                If Language = "D" Then
                    MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Else
                    MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End If
            End If
        Catch Ex As Exception
            ' Any exception from writing, reading or parsing the reply lands here, and the
            ' function still returns the False set at its start.
            If Language = "D" Then
                MessageBox.Show("Kommunikationsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Else
                MessageBox.Show("Communication Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Sends command "s" followed by the step count as text, which the device must echo back
    ''' unchanged. Because Schritte is a string, its exact characters are compared, not a numeric
    ''' value.
    ''' </summary>
    Function Schritte_setzen(ByVal MotorNr As Integer, ByVal Schritte As String) As Boolean
        Dim Eingabe As String
        Dim L_Eingabe As Integer
        Try
            Schritte_setzen = False
            ' The reply length is the value length plus three: motor character, command letter and
            ' one trailing character. For Schritte "1000" that gives 7.
            L_Eingabe = Len(Schritte) + 3
            ' For motor 1 and "1000" the frame is "#", Chr(1), "s", "1000", CR, eight characters
            ' in all. The expected reply of 7 has no leading "#", since its first character is
            ' checked as the motor number.
            Com.Write(System.Text.Encoding.ASCII.GetBytes("#" + Chr(MotorNr) + "s" + Schritte + vbCr))
            Do
                Com.Read(1)
                Eingabe = Eingabe + Com.InputStreamString
            Loop Until Len(Eingabe) = L_Eingabe
            ' Checks run in frame order (motor, letter, value), and the first mismatch stops the
            ' checks. All three mismatches show the same message.
            If Asc(Mid(Eingabe, 1, 1)) = MotorNr Then 'Test ob Motornummer stimmt
                If Asc(Mid(Eingabe, 2, 1)) = Asc("s") Then
                    ' Mid takes L_Eingabe - 3 characters from position 3, which is exactly the
                    ' echoed value; for "1000" that is characters 3 to 6. An empty Schritte gives
                    ' a three-character reply, and Mid returns "", which compares equal, so only
                    ' motor and letter are then checked.
                    If Mid(Eingabe, 3, L_Eingabe - 3) = Schritte Then
                        Schritte_setzen = True
                        Exit Function
                    Else
                        ' A value mismatch, such as a changed or shortened number in the echo, is
                        ' reported the same way as a wrong motor or letter.
                        If Language = "D" Then
                            MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        Else
                            MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End If
                    End If
                Else
                    If Language = "D" Then
                        MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    Else
                        MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    End If
                End If
            Else
                If Language = "D" Then
                    MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Else
                    MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End If
            End If
        Catch Ex As Exception
            If Language = "D" Then
                MessageBox.Show("Kommunikationsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Else
                MessageBox.Show("Communication Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Same exchange as the step setter but with command letter "u" and the start frequency as the
    ''' value. The text is compared character for character, so "0500" and "500" count as different
    ''' values.
    ''' </summary>
    Function Startfrequenz_setzen(ByVal MotorNr As Integer, ByVal Startfrequenz As String) As Boolean
        Dim Eingabe As String
        Dim L_Eingabe As Integer
        Try
            Startfrequenz_setzen = False
            ' For a start frequency "250" the reply must be 6 characters long.
            L_Eingabe = Len(Startfrequenz) + 3
            Com.Write(System.Text.Encoding.ASCII.GetBytes("#" + Chr(MotorNr) + "u" + Startfrequenz + vbCr))
            Do
                Com.Read(1)
                Eingabe = Eingabe + Com.InputStreamString
            Loop Until Len(Eingabe) = L_Eingabe
            ' Motor number check as in the other setters; a reply with another motor number fails
            ' before the letter is looked at.
            If Asc(Mid(Eingabe, 1, 1)) = MotorNr Then 'Test ob Motornummer stimmt
                If Asc(Mid(Eingabe, 2, 1)) = Asc("u") Then
                    ' The echoed frequency must match the sent text exactly, including any leading
                    ' zeros or spaces.
                    If Mid(Eingabe, 3, L_Eingabe - 3) = Startfrequenz Then
                        Startfrequenz_setzen = True
                        Exit Function
                    Else
                        If Language = "D" Then
                            MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        Else
                            MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End If
                    End If
                Else
                    If Language = "D" Then
                        MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    Else
                        MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    End If
                End If
            Else
                If Language = "D" Then
                    MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Else
                    MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End If
            End If
        Catch Ex As Exception
            If Language = "D" Then
                MessageBox.Show("Kommunikationsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Else
                MessageBox.Show("Communication Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Uses command letter "o" with the maximum frequency as value. The length rule and checks are
    ''' the same as in the start-frequency setter.
    ''' </summary>
    Function Maximalfrequenz_setzen(ByVal MotorNr As Integer, ByVal Maximalfrequenz As String) As Boolean
        Dim Eingabe As String
        Dim L_Eingabe As Integer
        Try
            Maximalfrequenz_setzen = False
            L_Eingabe = Len(Maximalfrequenz) + 3
            ' For motor 3 and "1200" the frame carries Chr(3), "o", "1200" and a CR, and seven
            ' reply characters are awaited.
            Com.Write(System.Text.Encoding.ASCII.GetBytes("#" + Chr(MotorNr) + "o" + Maximalfrequenz + vbCr))
            Do
                Com.Read(1)
                Eingabe = Eingabe + Com.InputStreamString
            Loop Until Len(Eingabe) = L_Eingabe
            If Asc(Mid(Eingabe, 1, 1)) = MotorNr Then 'Test ob Motornummer stimmt
                If Asc(Mid(Eingabe, 2, 1)) = Asc("o") Then
                    ' Success needs all three echoes; otherwise the function falls through to a
                    ' message and returns False.
                    If Mid(Eingabe, 3, L_Eingabe - 3) = Maximalfrequenz Then
                        Maximalfrequenz_setzen = True
                        Exit Function
                    Else
                        If Language = "D" Then
                            MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        Else
                            MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End If
                    End If
                Else
                    If Language = "D" Then
                        MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    Else
                        MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    End If
                End If
            Else
                If Language = "D" Then
                    MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Else
                    MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End If
            End If
        Catch Ex As Exception
            If Language = "D" Then
                MessageBox.Show("Kommunikationsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Else
                MessageBox.Show("Communication Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Same as Maximalfrequenz_setzen except that it sends and expects command letter "n" instead
    ''' of "o", so the same parameter name feeds a different command.
    ''' </summary>
    Function Maximalfrequenz2_setzen(ByVal MotorNr As Integer, ByVal Maximalfrequenz As String) As Boolean
        Dim Eingabe As String
        Dim L_Eingabe As Integer
        Try
            Maximalfrequenz2_setzen = False
            L_Eingabe = Len(Maximalfrequenz) + 3
            ' The expected reply length again follows Len(Maximalfrequenz) + 3.
            Com.Write(System.Text.Encoding.ASCII.GetBytes("#" + Chr(MotorNr) + "n" + Maximalfrequenz + vbCr))
            Do
                Com.Read(1)
                Eingabe = Eingabe + Com.InputStreamString
            Loop Until Len(Eingabe) = L_Eingabe
            If Asc(Mid(Eingabe, 1, 1)) = MotorNr Then 'Test ob Motornummer stimmt
                If Asc(Mid(Eingabe, 2, 1)) = Asc("n") Then
                    If Mid(Eingabe, 3, L_Eingabe - 3) = Maximalfrequenz Then
                        Maximalfrequenz2_setzen = True
                        Exit Function
                    Else
                        If Language = "D" Then
                            MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        Else
                            MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End If
                    End If
                Else
                    If Language = "D" Then
                        MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    Else
                        MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    End If
                End If
            Else
                If Language = "D" Then
                    MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Else
                    MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End If
            End If
        Catch Ex As Exception
            If Language = "D" Then
                MessageBox.Show("Kommunikationsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Else
                MessageBox.Show("Communication Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Uses command letter "b" with the ramp value, with the same length rule and three-step echo
    ''' check as the other value setters.
    ''' </summary>
    Function Rampe_setzen(ByVal MotorNr As Integer, ByVal Rampe As String) As Boolean
        Dim Eingabe As String
        Dim L_Eingabe As Integer
        Try
            Rampe_setzen = False
            L_Eingabe = Len(Rampe) + 3
            ' A ramp value "10" produces a five-character expected reply: motor, "b", "1", "0" and
            ' the trailing character.
            Com.Write(System.Text.Encoding.ASCII.GetBytes("#" + Chr(MotorNr) + "b" + Rampe + vbCr))
            Do
                Com.Read(1)
                Eingabe = Eingabe + Com.InputStreamString
            Loop Until Len(Eingabe) = L_Eingabe
            If Asc(Mid(Eingabe, 1, 1)) = MotorNr Then 'Test ob Motornummer stimmt
                If Asc(Mid(Eingabe, 2, 1)) = Asc("b") Then
                    ' The whole ramp text is compared, so the device must return it exactly as it
                    ' was sent.
                    If Mid(Eingabe, 3, L_Eingabe - 3) = Rampe Then
                        Rampe_setzen = True
                        Exit Function
                    Else
                        If Language = "D" Then
                            MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        Else
                            MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End If
                    End If
                Else
                    If Language = "D" Then
                        MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    Else
                        MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    End If
                End If
            Else
                If Language = "D" Then
                    MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Else
                    MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End If
            End If
        Catch Ex As Exception
            If Language = "D" Then
                MessageBox.Show("Kommunikationsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Else
                MessageBox.Show("Communication Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Unlike the value setters, this one expects a fixed reply length of four: motor, "d", the
    ''' direction character and one trailing character. Richtung is therefore expected to be a
    ''' single character.
    ''' </summary>
    Function Richtung_setzen(ByVal MotorNr As Integer, ByVal Richtung As String) As Boolean
        Dim Eingabe As String
        Try
            Richtung_setzen = False
            ' The direction character is sent as given; no mapping or validation of its value
            ' happens here.
            Com.Write(System.Text.Encoding.ASCII.GetBytes("#" + Chr(MotorNr) + "d" + Richtung + vbCr))
            Do
                Com.Read(1)
                Eingabe = Eingabe + Com.InputStreamString
            Loop Until Len(Eingabe) = 4
            If Asc(Mid(Eingabe, 1, 1)) = MotorNr Then 'Test ob Motornummer stimmt
                If Asc(Mid(Eingabe, 2, 1)) = Asc("d") Then
                    ' Only the third reply character is compared with Richtung. A longer Richtung
                    ' string can never equal it, so such a call returns False with a transfer
                    ' error.
                    If Mid(Eingabe, 3, 1) = Richtung Then
                        Richtung_setzen = True
                        Exit Function
                    Else
                        If Language = "D" Then
                            MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        Else
                            MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End If
                    End If
                Else
                    If Language = "D" Then
                        MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    Else
                        MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    End If
                End If
            Else
                If Language = "D" Then
                    MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Else
                    MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End If
            End If
        Catch Ex As Exception
            If Language = "D" Then
                MessageBox.Show("Kommunikationsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Else
                MessageBox.Show("Communication Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Uses command letter "t" with a single-character value, under the same fixed four-character
    ''' reply rule as the direction setter.
    ''' </summary>
    Function Richtungsumkehr_setzen(ByVal MotorNr As Integer, ByVal Richtungsumkehr As String) As Boolean
        Dim Eingabe As String
        Try
            Richtungsumkehr_setzen = False
            ' As with every command here, a MotorNr above 127 is sent as "?", and the later motor
            ' check then fails.
            Com.Write(System.Text.Encoding.ASCII.GetBytes("#" + Chr(MotorNr) + "t" + Richtungsumkehr + vbCr))
            Do
                Com.Read(1)
                Eingabe = Eingabe + Com.InputStreamString
            Loop Until Len(Eingabe) = 4
            If Asc(Mid(Eingabe, 1, 1)) = MotorNr Then 'Test ob Motornummer stimmt
                If Asc(Mid(Eingabe, 2, 1)) = Asc("t") Then
                    ' Only one character is compared, so Richtungsumkehr must be one character
                    ' long for the call to succeed.
                    If Mid(Eingabe, 3, 1) = Richtungsumkehr Then
                        Richtungsumkehr_setzen = True
                        Exit Function
                    Else
                        If Language = "D" Then
                            MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        Else
                            MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        End If
                    End If
                Else
                    If Language = "D" Then
                        MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    Else
                        MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    End If
                End If
            Else
                If Language = "D" Then
                    MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Else
                    MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                End If
            End If
        Catch Ex As Exception
            ' Exceptions are handled as in the other functions: a communication-error box, then
            ' False.
            If Language = "D" Then
                MessageBox.Show("Kommunikationsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Else
                MessageBox.Show("Communication Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            End If
        End Try
    End Function
End Module
