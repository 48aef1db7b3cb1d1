' Sends single controller parameters to one motor address and confirms each setting by checking
' the reply that comes back. Every function follows the same path. It builds an ASCII frame of
' "#", the motor number as a raw character, a one-letter command, the value text and a carriage
' return, and writes it through Com. It then collects the reply until it is exactly three
' characters longer than the value, and compares the address byte, the command letter and the
' echoed value. A function returns True only when all three match; otherwise it shows an error box
' and returns False. The only shared state is Com and Language, so the functions need no call
' order, but each blocks until its reply has the expected length.
Option Strict Off
Option Explicit On
Partial Module mdlComPort

    '''----------------------------------------------------------------------------
    ''' <summary>
    ''' Setzt die Encoderstrichzahl
    ''' </summary>
    ''' <param name="MotorNr">
    ''' 1. Parameter
    ''' </param>
    ''' <param name="Strichzahl">
    ''' 2. Parameter
    ''' </param>
    ''' <remarks>
    ''' </remarks>
    '''----------------------------------------------------------------------------
    Public Function Encoderstrichzahl_setzen(ByVal MotorNr As Integer, _
     ByVal Strichzahl As String) As Boolean

        ' definiert die Encoderstrichzahl

        Dim Antwort As String
        ' Anzahl is the exact reply length expected: the address byte, the command letter, the
        ' echoed value and one further character that is never compared.
        Dim Anzahl As Integer
        ' Stays False on every failure path, so both the errhdl label and the Catch fall through
        ' to the final Return with False.
        Dim ErfolgreichGelesen As Boolean 'Steuerfahne

        Try
            ' Example: Strichzahl "500" gives Anzahl 6, so the reply must be Chr(MotorNr), "N",
            ' "500" plus one more character; the leading "#" of the request is not part of the
            ' expected reply.
            Anzahl = Len(Strichzahl) + 3 'Anzahl zu lesender Datenbytes

            ErfolgreichGelesen = False

            ' Encoding.ASCII replaces any character above code 127 with "?", so MotorNr above 127
            ' or a non-ASCII value is not sent as given. For MotorNr 1 and "500" the six bytes are
            ' "#", Chr(1), "N", "5", "0", "0" and CR.
            Com.Write(System.Text.Encoding.ASCII.GetBytes("#" + Chr(MotorNr) + "N" + Strichzahl + Chr(13))) 'Code aussenden

            Do 'Antwort empfangen
                Com.Read(1)
                ' Antwort starts as Nothing, which & and Len treat as empty. The loop appends
                ' whatever InputStreamString holds after each Read(1) and leaves only when the
                ' total length equals Anzahl exactly, or when Com throws.
                Antwort = Antwort & Com.InputStreamString
            Loop While Len(Antwort) <> Anzahl

            ' The first reply character must carry the same code as the motor number, so a reply
            ' from another address is rejected.
            If Asc(Mid(Antwort, 1, 1)) <> MotorNr Then GoTo errhdl 'Byte 1 kontrollieren
            ' 78 is the ASCII code of "N", the command letter sent in the request.
            If Asc(Mid(Antwort, 2, 1)) <> 78 Then GoTo errhdl 'Byte 2 kontrollieren

            ' Mid takes Anzahl - 3 = Len(Strichzahl) characters starting at position 3, which is
            ' exactly the echoed value; the last reply character is skipped. With an empty value
            ' Anzahl is 3, Mid returns "" and only the first two bytes are checked.
            If Mid(Antwort, 3, Anzahl - 3) <> Strichzahl Then GoTo errhdl 'Byte 3 kontrollieren

            ErfolgreichGelesen = True

            ' Returning here keeps the success path from running on into the errhdl message below.
            Return (ErfolgreichGelesen)

' Reached only through the GoTo checks; after the message, control leaves the Try and the final
' Return yields False.
errhdl:
            ' Any Language value other than "D" gives the English text.
            If Language = "D" Then MessageBox.Show("Übertragungsfehler!", "Contoso-Antriebe", MessageBoxButtons.OK, MessageBoxIcon.Error) Else MessageBox.Show("Transfer Error!", "Contoso-Antriebe", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As Exception
            ' Exceptions from the write or the read land here; ErfolgreichGelesen is still False,
            ' because it becomes True only directly before the inner Return.
            If Language = "D" Then MessageBox.Show("Kommunikationsfehler!", "Contoso-Antriebe", MessageBoxButtons.OK, MessageBoxIcon.Error) Else MessageBox.Show("Communication Error!", "Contoso-Antriebe", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return (ErfolgreichGelesen)
    End Function

    '''----------------------------------------------------------------------------
    ''' <summary>
    ''' Setzt die Istwertglätung
    ''' </summary>
    ''' <param name="MotorNr">
    ''' 1. Parameter
    ''' </param>
    ''' <param name="Istwertglättung">
    ''' 2. Parameter
    ''' </param>
    ''' <remarks>
    ''' </remarks>
    '''----------------------------------------------------------------------------
    Public Function Istwertglättung_setzen(ByVal MotorNr As Integer, _
     ByVal Istwertglättung As String) As Boolean
        ' setzt die Istwertglättung

        Dim Antwort As String
        Dim Anzahl As Integer
        Dim ErfolgreichGelesen As Boolean 'Steuerfahne

        Try
            ' Same frame and reply rule as Encoderstrichzahl_setzen, with command letter "H"; for
            ' example, value "12" gives Anzahl 5.
            Anzahl = Len(Istwertglättung) + 3 'Anzahl zu lesender Datenbytes

            ErfolgreichGelesen = False

            Com.Write(System.Text.Encoding.ASCII.GetBytes("#" + Chr(MotorNr) + "H" + Istwertglättung + Chr(13))) ' Code aussenden

            Do ' Antwort empfangen
                Com.Read(1)
                Antwort = Antwort & Com.InputStreamString
            Loop While Len(Antwort) <> Anzahl

            If Asc(Mid(Antwort, 1, 1)) <> MotorNr Then GoTo errhdl ' Byte 1 kontrollieren
            ' 72 is the ASCII code of "H", the letter in the request.
            If Asc(Mid(Antwort, 2, 1)) <> 72 Then GoTo errhdl 'Byte 2 kontrollieren

            If Mid(Antwort, 3, Anzahl - 3) <> Istwertglättung Then GoTo errhdl 'Byte 3 kontrollieren

            ErfolgreichGelesen = True

            ' Without this Return a successful exchange would still show the transfer error.
            Return (ErfolgreichGelesen)

errhdl:
            If Language = "D" Then MessageBox.Show("Übertragungsfehler!", "Contoso-Antriebe", MessageBoxButtons.OK, MessageBoxIcon.Error) Else MessageBox.Show("Transfer Error!", "Contoso-Antriebe", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As Exception
            If Language = "D" Then MessageBox.Show("Kommunikationsfehler!", "Contoso-Antriebe", MessageBoxButtons.OK, MessageBoxIcon.Error) Else MessageBox.Show("Communication Error!", "Contoso-Antriebe", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return (ErfolgreichGelesen)
    End Function


    '''----------------------------------------------------------------------------
    ''' <summary>
    ''' Setzt den Regelparameter Ip
    ''' </summary>
    ''' <param name="MotorNr">
    ''' 1. Parameter
    ''' </param>
    ''' <param name="I_P">
    ''' 2. Parameter
    ''' </param>
    ''' <remarks>
    ''' </remarks>
    '''----------------------------------------------------------------------------
    Public Function I_P_setzen(ByVal MotorNr As Integer, ByVal I_P As String) As Boolean

        ' definiert den Regelparameter Ip

        Dim Antwort As String
        Dim Anzahl As Integer
        Dim ErfolgreichGelesen As Boolean 'Steuerfahne

        Try
            ' Reply length rule as above: value "250" means the loop waits for 6 characters.
            Anzahl = Len(I_P) + 3 'Anzahl zu lesender Datenbytes

            ErfolgreichGelesen = False

            ' Command letter "L", checked below as code 76.
            Com.Write(System.Text.Encoding.ASCII.GetBytes("#" + Chr(MotorNr) + "L" + I_P + Chr(13))) ' Code aussenden

            Do ' Antwort empfangen
                Com.Read(1)
                Antwort = Antwort & Com.InputStreamString
            Loop While Len(Antwort) <> Anzahl

            If Asc(Mid(Antwort, 1, 1)) <> MotorNr Then GoTo errhdl ' Byte 1 kontrollieren
            If Asc(Mid(Antwort, 2, 1)) <> 76 Then GoTo errhdl 'Byte 2 kontrollieren

            ' The comparison is textual, so "10" and "10.0" count as different even if they mean
            ' the same number.
            If Mid(Antwort, 3, Anzahl - 3) <> I_P Then GoTo errhdl 'Byte 3 kontrollieren

            ErfolgreichGelesen = True

            Return (ErfolgreichGelesen)

errhdl:
            ' Shown when the address, the letter or the echoed value does not match; the function
            ' then returns False.
            If Language = "D" Then MessageBox.Show("Übertragungsfehler!", "Contoso-Antriebe", MessageBoxButtons.OK, MessageBoxIcon.Error) Else MessageBox.Show("Transfer Error!", "Contoso-Antriebe", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As Exception
            If Language = "D" Then MessageBox.Show("Kommunikationsfehler!", "Contoso-Antriebe", MessageBoxButtons.OK, MessageBoxIcon.Error) Else MessageBox.Show("Communication Error!", "Contoso-Antriebe", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return (ErfolgreichGelesen)
    End Function

    '''----------------------------------------------------------------------------
    ''' <summary>
    ''' setzt den Regelparameter Ii
    ''' </summary>
    ''' <param name="MotorNr">
    ''' 1. Parameter
    ''' </param>
    ''' <param name="I_I">
    ''' 2. Parameter
    ''' </param>
    ''' <remarks>
    ''' </remarks>
    '''----------------------------------------------------------------------------
    Public Function I_I_setzen(ByVal MotorNr As Integer, ByVal I_I As String) As Boolean

        ' definiert den Regelparameter Ii

        Dim Antwort As String
        Dim Anzahl As Integer
        Dim ErfolgreichGelesen As Boolean 'Steuerfahne

        Try
            ' Expected reply length is again the value length plus three.
            Anzahl = Len(I_I) + 3 'Anzahl zu lesender Datenbytes

            ErfolgreichGelesen = False

            ' Command letter "J", checked below as code 74.
            Com.Write(System.Text.Encoding.ASCII.GetBytes("#" + Chr(MotorNr) + "J" + I_I + Chr(13))) ' Code aussenden

            Do ' Antwort empfangen
                Com.Read(1)
                Antwort = Antwort & Com.InputStreamString
            Loop While Len(Antwort) <> Anzahl

            If Asc(Mid(Antwort, 1, 1)) <> MotorNr Then GoTo errhdl ' Byte 1 kontrollieren
            If Asc(Mid(Antwort, 2, 1)) <> 74 Then GoTo errhdl 'Byte 2 kontrollieren

            ' Only the characters between the letter and the final reply character are compared
            ' with I_I.
            If Mid(Antwort, 3, Anzahl - 3) <> I_I Then GoTo errhdl 'Byte 3 kontrollieren

            ErfolgreichGelesen = True

            Return (ErfolgreichGelesen)

errhdl:
            If Language = "D" Then MessageBox.Show("Übertragungsfehler!", "Contoso-Antriebe", MessageBoxButtons.OK, MessageBoxIcon.Error) Else MessageBox.Show("Transfer Error!", "Contoso-Antriebe", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As Exception
            ' Shown for any exception from Com; the result stays False.
            If Language = "D" Then MessageBox.Show("Kommunikationsfehler!", "Contoso-Antriebe", MessageBoxButtons.OK, MessageBoxIcon.Error) Else MessageBox.Show("Communication Error!", "Contoso-Antriebe", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return (ErfolgreichGelesen)
    End Function

    '''----------------------------------------------------------------------------
    ''' <summary>
    ''' setzt den Regelparameter Dp
    ''' </summary>
    ''' <param name="MotorNr">
    ''' 1. Parameter
    ''' </param>
    ''' <param name="D_P">
    ''' 2. Parameter
    ''' </param>
    ''' <remarks>
    ''' </remarks>
    '''----------------------------------------------------------------------------
    Public Function D_P_setzen(ByVal MotorNr As Integer, ByVal D_P As String) As Boolean
        ' definiert den Regelparameter Dp

        Dim Antwort As String
        Dim Anzahl As Integer
        Dim ErfolgreichGelesen As Boolean 'Steuerfahne

        Try
            Anzahl = Len(D_P) + 3 'Anzahl zu lesender Datenbytes

            ErfolgreichGelesen = False

            ' Uppercase "K" here; P_P_setzen sends lowercase "k", and the reply check compares
            ' exact character codes (75 against 107), so the two commands are not confused.
            Com.Write(System.Text.Encoding.ASCII.GetBytes("#" + Chr(MotorNr) + "K" + D_P + Chr(13))) ' Code aussenden

            Do ' Antwort empfangen
                Com.Read(1)
                Antwort = Antwort & Com.InputStreamString
            Loop While Len(Antwort) <> Anzahl

            If Asc(Mid(Antwort, 1, 1)) <> MotorNr Then GoTo errhdl ' Byte 1 kontrollieren
            If Asc(Mid(Antwort, 2, 1)) <> 75 Then GoTo errhdl 'Byte 2 kontrollieren

            ' The echoed value must match D_P character for character, including case and spaces.
            If Mid(Antwort, 3, Anzahl - 3) <> D_P Then GoTo errhdl 'Byte 3 kontrollieren

            ErfolgreichGelesen = True

            Return (ErfolgreichGelesen)

errhdl:
            If Language = "D" Then MessageBox.Show("Übertragungsfehler!", "Contoso-Antriebe", MessageBoxButtons.OK, MessageBoxIcon.Error) Else MessageBox.Show("Transfer Error!", "Contoso-Antriebe", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As Exception
            ' The message box blocks until the user closes it, and only after that does the
            ' function return False.
            If Language = "D" Then MessageBox.Show("Kommunikationsfehler!", "Contoso-Antriebe", MessageBoxButtons.OK, MessageBoxIcon.Error) Else MessageBox.Show("Communication Error!", "Contoso-Antriebe", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return (ErfolgreichGelesen)
    End Function

    '''----------------------------------------------------------------------------
    ''' <summary>
    ''' setzt den Regelparameter Di
    ''' </summary>
    ''' <param name="MotorNr">
    ''' 1. Parameter
    ''' </param>
    ''' <param name="D_I">
    ''' 2. Parameter
    ''' </param>
    ''' <remarks>
    ''' </remarks>
    '''----------------------------------------------------------------------------
    Public Function D_I_setzen(ByVal MotorNr As Integer, ByVal D_I As String) As Boolean
        ' definiert den Regelparameter Di

        Dim Antwort As String
        Dim Anzahl As Integer
        Dim ErfolgreichGelesen As Boolean 'Steuerfahne

        Try
            Anzahl = Len(D_I) + 3 'Anzahl zu lesender Datenbytes

            ErfolgreichGelesen = False

            ' Command letter "I", checked below as code 73.
            Com.Write(System.Text.Encoding.ASCII.GetBytes("#" + Chr(MotorNr) + "I" + D_I + Chr(13))) ' Code aussenden

            Do ' Antwort empfangen
                Com.Read(1)
                Antwort = Antwort & Com.InputStreamString
            Loop While Len(Antwort) <> Anzahl

            If Asc(Mid(Antwort, 1, 1)) <> MotorNr Then GoTo errhdl ' Byte 1 kontrollieren
            If Asc(Mid(Antwort, 2, 1)) <> 73 Then GoTo errhdl 'Byte 2 kontrollieren

            ' With an empty D_I only the address and the letter are verified, because Mid returns
            ' an empty string.
            If Mid(Antwort, 3, Anzahl - 3) <> D_I Then GoTo errhdl 'Byte 3 kontrollieren

            ErfolgreichGelesen = True

            Return (ErfolgreichGelesen)

errhdl:
            If Language = "D" Then MessageBox.Show("Übertragungsfehler!", "Contoso-Antriebe", MessageBoxButtons.OK, MessageBoxIcon.Error) Else MessageBox.Show("Transfer Error!", "Contoso-Antriebe", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As Exception
            ' A failure inside Com.Write or Com.Read ends the exchange here without retrying.
            If Language = "D" Then MessageBox.Show("Kommunikationsfehler!", "Contoso-Antriebe", MessageBoxButtons.OK, MessageBoxIcon.Error) Else MessageBox.Show("Communication Error!", "Contoso-Antriebe", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return (ErfolgreichGelesen)
    End Function

    ''' <summary>
    ''' Sends a parameter with lowercase command letter "k" (ASCII 107) and returns True only when
    ''' the reply echoes the motor number, that letter and P_P unchanged; any mismatch or exception
    ''' shows a message and returns False.
    ''' </summary>
    Public Function P_P_setzen(ByVal MotorNr As Integer, ByVal P_P As String) As Boolean

        ' definiert den Regelparameter Pp

        Dim Antwort As String
        Dim Anzahl As Integer
        Dim ErfolgreichGelesen As Boolean 'Steuerfahne

        Try
            Anzahl = Len(P_P) + 3 'Anzahl zu lesender Datenbytes

            ErfolgreichGelesen = False

            ' Example: MotorNr 2 and "40" send "#", Chr(2), "k", "4", "0" and CR, and the reply
            ' must be 5 characters long.
            Com.Write(System.Text.Encoding.ASCII.GetBytes("#" + Chr(MotorNr) + "k" + P_P + Chr(13))) ' Code aussenden

            Do ' Antwort empfangen
                Com.Read(1)
                Antwort = Antwort & Com.InputStreamString
            Loop While Len(Antwort) <> Anzahl

            If Asc(Mid(Antwort, 1, 1)) <> MotorNr Then GoTo errhdl ' Byte 1 kontrollieren
            If Asc(Mid(Antwort, 2, 1)) <> 107 Then GoTo errhdl 'Byte 2 kontrollieren

            ' Mid(Antwort, 3, Len(P_P)) isolates the echoed value, leaving the fifth character of
            ' a 5-character reply unchecked.
            If Mid(Antwort, 3, Anzahl - 3) <> P_P Then GoTo errhdl 'Byte 3 kontrollieren

            ErfolgreichGelesen = True

            Return (ErfolgreichGelesen)

errhdl:
            If Language = "D" Then MessageBox.Show("Übertragungsfehler!", "Contoso-Antriebe", MessageBoxButtons.OK, MessageBoxIcon.Error) Else MessageBox.Show("Transfer Error!", "Contoso-Antriebe", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As Exception
            If Language = "D" Then MessageBox.Show("Kommunikationsfehler!", "Contoso-Antriebe", MessageBoxButtons.OK, MessageBoxIcon.Error) Else MessageBox.Show("Communication Error!", "Contoso-Antriebe", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return (ErfolgreichGelesen)
    End Function

    ''' <summary>
    ''' Sends a parameter with command letter "V" (ASCII 86) using the same frame, reply length and
    ''' echo checks as the other setters; it returns True only when all three checks pass.
    ''' </summary>
    Public Function P_V_setzen(ByVal MotorNr As Integer, ByVal P_V As String) As Boolean

        Dim Antwort As String
        Dim Anzahl As Integer
        Dim ErfolgreichGelesen As Boolean 'Steuerfahne

        Try
            ' Value "8" gives Anzahl 4: address byte, "V", "8" and one unchecked trailing
            ' character.
            Anzahl = Len(P_V) + 3 'Anzahl zu lesender Datenbytes

            ErfolgreichGelesen = False

            Com.Write(System.Text.Encoding.ASCII.GetBytes("#" + Chr(MotorNr) + "V" + P_V + Chr(13))) ' Code aussenden

            Do ' Antwort empfangen
                Com.Read(1)
                Antwort = Antwort & Com.InputStreamString
            Loop While Len(Antwort) <> Anzahl

            If Asc(Mid(Antwort, 1, 1)) <> MotorNr Then GoTo errhdl ' Byte 1 kontrollieren
            ' 86 is the ASCII code of "V"; a reply carrying any other command letter goes to
            ' errhdl.
            If Asc(Mid(Antwort, 2, 1)) <> 86 Then GoTo errhdl 'Byte 2 kontrollieren

            If Mid(Antwort, 3, Anzahl - 3) <> P_V Then GoTo errhdl 'Byte 3 kontrollieren

            ErfolgreichGelesen = True

            Return (ErfolgreichGelesen)

errhdl:
            ' As in the other setters, execution continues past End Try to the final Return, which
            ' yields False.
            If Language = "D" Then MessageBox.Show("Übertragungsfehler!", "Contoso-Antriebe", MessageBoxButtons.OK, MessageBoxIcon.Error) Else MessageBox.Show("Transfer Error!", "Contoso-Antriebe", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As Exception
            If Language = "D" Then MessageBox.Show("Kommunikationsfehler!", "Contoso-Antriebe", MessageBoxButtons.OK, MessageBoxIcon.Error) Else MessageBox.Show("Communication Error!", "Contoso-Antriebe", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        ' Reached with False after either error message; the success path returns earlier inside
        ' the Try.
        Return (ErfolgreichGelesen)
    End Function
End Module
