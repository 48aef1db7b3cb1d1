' Four routines that talk to a drive over the shared serial object Com, each addressing one motor
' by number. Each one writes a frame made of "#", the motor number as a single character, a
' command letter, an optional string parameter and a carriage return. It then reads until a reply
' of fixed length has built up. A reply is accepted only if its first character echoes the motor
' number and its second echoes the command letter; the two setters also require the parameter to
' come back unchanged. Error message boxes are shown in German or English depending on the
' module-level Language value.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Module mdlComPort

#Region "    Funktion Aufzeichnung_starten"

    ''' <summary>
    ''' Sends command "X" and returns True only when the 3-character reply starts with the motor
    ''' character followed by "X". The third reply character is read but never checked.
    ''' </summary>
    Public Function Aufzeichnung_starten(ByVal MotorNr As Integer) As Boolean
        Dim AntwortString As String

        Try
            ' Setting the result to False first means every failure path, including the Catch
            ' block, returns False.
            Aufzeichnung_starten = False
            ' Chr(MotorNr) sends the motor number as a raw character code rather than as digits.
            ' For example, MotorNr 1 gives the four bytes "#", code 1, "X", CR.
            Com.Write(System.Text.Encoding.ASCII.GetBytes("#" + Chr(MotorNr) + "X" + vbCr))

            ' Calls Com.Read(1) repeatedly and appends Com.InputStreamString each time. The loop
            ' stops only when the collected length is exactly 3, so it waits as long as fewer
            ' characters have arrived.
            Do
                Com.Read(1)
                AntwortString = AntwortString & Com.InputStreamString
            Loop Until Len(AntwortString) = 3

            ' Asc turns the echoed first character back into its code so it can be compared with
            ' MotorNr.
            If Asc(Mid(AntwortString, 1, 1)) = MotorNr Then
                If Asc(Mid(AntwortString, 2, 1)) = Asc("X") Then
                    Aufzeichnung_starten = True
                Else
                    If (Language = "D") Then
                        MessageBox.Show("Übertragungsfehler!", "Example Drives", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Transfer Error!", "Example Drives", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            Else
                If (Language = "D") Then
                    MessageBox.Show("Übertragungsfehler!", "Example Drives", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Transfer Error!", "Example Drives", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If

        Catch ex As Exception
            ' Exceptions from the port or from parsing the reply end up here, and the result stays
            ' False.
            If (Language = "D") Then
                MessageBox.Show("Kommunikationsfehler!", "Example Drives", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Communication Error!", "Example Drives", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try

    End Function

#End Region

#Region "    Funktion Reglergrafik_auslesen"

    ''' <summary>
    ''' Sends command "Y" and expects a 9-character reply: the motor character, "Y", six data
    ''' characters and one trailing character. Only the six data characters are returned; for
    ''' example, a reply carrying "123456" returns "123456". Any failure returns an empty string.
    ''' </summary>
    Public Function Reglergrafik_auslesen(ByVal MotorNr As Integer) As String
        Dim AntwortString As String

        Try
            Reglergrafik_auslesen = ""
            Com.Write(System.Text.Encoding.ASCII.GetBytes("#" + Chr(MotorNr) + "Y" + vbCr))

            ' The loop waits for exactly 9 collected characters before the reply is inspected.
            Do
                Com.Read(1)
                AntwortString = AntwortString & Com.InputStreamString
            Loop Until Len(AntwortString) = 9

            If Asc(Mid(AntwortString, 1, 1)) = MotorNr Then
                If Asc(Mid(AntwortString, 2, 1)) = Asc("Y") Then
                    ' Mid(…, 3, 6) skips the two echo characters and drops the ninth character.
                    Reglergrafik_auslesen = Mid(AntwortString, 3, 6)
                Else
                    If (Language = "D") Then
                        MessageBox.Show("Übertragungsfehler!", "Example Drives", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Transfer Error!", "Example Drives", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            Else
                If (Language = "D") Then
                    MessageBox.Show("Übertragungsfehler!", "Example Drives", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Transfer Error!", "Example Drives", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If

        Catch ex As Exception
            ' Unlike the other three routines, an exception here shows no message and just returns
            ' the empty string.
            Reglergrafik_auslesen = ""
        End Try

    End Function

#End Region

#Region "    Funktion Ueberlastgrenze_setzen"

    ''' <summary>
    ''' Sends command "B" followed by Grenze and returns True only if the drive echoes the motor
    ''' character, "B" and the same Grenze text.
    ''' </summary>
    Public Function Ueberlastgrenze_setzen(ByVal MotorNr As Integer, ByVal Grenze As String) As Boolean
        Dim AntwortString As String
        Dim Antwortlaenge As Integer

        Try
            ' The expected reply is the motor character, "B", the echoed Grenze and one trailing
            ' character. For example, Grenze "250" gives 3 + 3 = 6 characters.
            Antwortlaenge = Len(Grenze) + 3
            Ueberlastgrenze_setzen = False
            Com.Write(System.Text.Encoding.ASCII.GetBytes("#" + Chr(MotorNr) + "B" + Grenze + vbCr))

            Do
                Com.Read(1)
                AntwortString = AntwortString & Com.InputStreamString
            Loop Until Len(AntwortString) = Antwortlaenge

            If Asc(Mid(AntwortString, 1, 1)) = MotorNr Then
                If Asc(Mid(AntwortString, 2, 1)) = Asc("B") Then
                    ' The echoed parameter starts at position 3 and has the same length as Grenze.
                    ' It must match exactly, so a drive that alters or truncates the value counts
                    ' as a transfer error.
                    If Mid(AntwortString, 3, Antwortlaenge - 3) = Grenze Then
                        Ueberlastgrenze_setzen = True
                    Else
                        If (Language = "D") Then
                            MessageBox.Show("Übertragungsfehler!", "Example Drives", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            MessageBox.Show("Transfer Error!", "Example Drives", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    End If
                Else
                    If (Language = "D") Then
                        MessageBox.Show("Übertragungsfehler!", "Example Drives", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Transfer Error!", "Example Drives", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            Else
                If (Language = "D") Then
                    MessageBox.Show("Übertragungsfehler!", "Example Drives", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Transfer Error!", "Example Drives", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If

        Catch ex As Exception
            If (Language = "D") Then
                MessageBox.Show("Kommunikationsfehler!", "Example Drives", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Communication Error!", "Example Drives", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try

    End Function

#End Region

#Region "    Funktion Ueberlastdauer_setzen"

    ''' <summary>
    ''' Same exchange as the Grenze setter, but uses command "Q" with the Dauer text.
    ''' </summary>
    Public Function Ueberlastdauer_setzen(ByVal MotorNr As Integer, ByVal Dauer As String) As Boolean
        Dim AntwortString As String
        Dim Antwortlaenge As Integer

        Try
            ' For example, Dauer "10" gives an expected reply length of 2 + 3 = 5 characters: the
            ' motor character, "Q", "10" and one trailing character.
            Antwortlaenge = Len(Dauer) + 3
            Ueberlastdauer_setzen = False
            Com.Write(System.Text.Encoding.ASCII.GetBytes("#" + Chr(MotorNr) + "Q" + Dauer + vbCr))

            Do
                Com.Read(1)
                AntwortString = AntwortString & Com.InputStreamString
            Loop Until Len(AntwortString) = Antwortlaenge

            If Asc(Mid(AntwortString, 1, 1)) = MotorNr Then
                If Asc(Mid(AntwortString, 2, 1)) = Asc("Q") Then
                    ' Succeeds only when the echoed characters at positions 3 onward equal Dauer
                    ' exactly.
                    If Mid(AntwortString, 3, Antwortlaenge - 3) = Dauer Then
                        Ueberlastdauer_setzen = True
                    Else
                        If (Language = "D") Then
                            MessageBox.Show("Übertragungsfehler!", "Example Drives", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            MessageBox.Show("Transfer Error!", "Example Drives", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    End If
                Else
                    If (Language = "D") Then
                        MessageBox.Show("Übertragungsfehler!", "Example Drives", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Transfer Error!", "Example Drives", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
            Else
                If (Language = "D") Then
                    MessageBox.Show("Übertragungsfehler!", "Example Drives", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Transfer Error!", "Example Drives", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If

        Catch ex As Exception
            ' Port or parsing exceptions show the communication message, and the result stays
            ' False.
            If (Language = "D") Then
                MessageBox.Show("Kommunikationsfehler!", "Example Drives", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Communication Error!", "Example Drives", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try

    End Function

#End Region

End Module
