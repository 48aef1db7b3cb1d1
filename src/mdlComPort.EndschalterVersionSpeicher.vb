' Sends single-frame commands to motor controllers over the shared Com port and checks the echoed
' replies. Each function writes "#", the motor number as one character, a command letter, an
' optional payload and a carriage return. It then polls Com until the reply reaches a fixed or
' payload-derived length. A reply counts only when its first character equals the motor number and
' its second equals the command letter sent. Failures show a German or English message box chosen
' by Language and return False, "Fehler" or 0. Motor_Bereit instead reports failures through its
' returned status strings.
Option Strict Off
Option Explicit On
Partial Module mdlComPort
	
	''' <summary>
	''' Sends command "l" with the payload Endschalterverhalten and returns True only if the
	''' controller echoes motor number, command letter and payload unchanged. A mismatch shows a
	''' transfer error, and an exception shows a communication error; both return False.
	''' </summary>
	Public Function Endschalterverhalten_setzen(ByVal MotorNr As Integer, ByVal Endschalterverhalten As String) As Boolean
		
		Dim Char_in As String
		Dim Len_Schalterverhalten As Integer
		
		Endschalterverhalten_setzen = False
		
		Try
			
			' The expected reply is the payload plus three characters: motor number, command
			' letter and one trailing character that is never checked. For example, payload "01"
			' gives 5.
			Len_Schalterverhalten = Len(Endschalterverhalten) + 3
			
			' Chr(MotorNr) puts the motor number into the frame as a raw character. The reply
			' check compares Asc of the first reply character back against MotorNr.
			Com.Write(System.Text.Encoding.ASCII.GetBytes("#" & Chr(MotorNr) & "l" & CStr(Endschalterverhalten) & Chr(13)))
			' Calls Com.Read(1) and appends Com.InputStreamString until the accumulated reply has
			' exactly the expected length. The loop has no timeout, so this call blocks until
			' enough input arrives.
			Do 
				Com.Read(1)
				Char_in = Char_in & Com.InputStreamString
			Loop Until Len(Char_in) = Len_Schalterverhalten
			
			' The checks run in order: motor number, then command letter (&H6C is ASCII "l"), then
			' payload echo. The first failed check shows the transfer error.
			If Asc(Mid(Char_in, 1, 1)) = MotorNr Then
				If Asc(Mid(Char_in, 2, 1)) = &H6CS Then
					' Mid takes Len_Schalterverhalten - 3 characters from position 3, which is
					' exactly the payload length. For "01" that is Mid(Char_in, 3, 2).
					If Mid(Char_in, 3, Len_Schalterverhalten - 3) = Endschalterverhalten Then
						
						Endschalterverhalten_setzen = True
					Else
						
						'Übertragungsfehler
                        If Language = "D" Then
                            MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    End If
				Else
					'Übertragungsfehler
                    If Language = "D" Then
                        MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
			Else
				'Übertragungsfehler
                If Language = "D" Then
                    MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
			
		Catch myexp As Exception
			
			' The Catch handler covers errors from Com as well as string-handling errors on a
			' short reply. The return value stays False here.
			If Language = "D" Then
                MessageBox.Show("Kommunikationsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Communication Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
		End Try
		
	End Function
	
	''' <summary>
	''' Sends command "e" with Endschaltertyp and returns True only if the fixed 4-character reply
	''' echoes motor number, "e" and the type. Only one reply character is compared, so the echo can
	''' match only a single-character Endschaltertyp.
	''' </summary>
	Public Function Endschaltertyp_setzen(ByVal MotorNr As Integer, ByVal Endschaltertyp As String) As Boolean
		
		Dim Char_in As String
		
		Endschaltertyp_setzen = False
		
		Try
			
			Com.Write(System.Text.Encoding.ASCII.GetBytes("#" & Chr(MotorNr) & "e" & CStr(Endschaltertyp) & Chr(13)))
			' The reply length is fixed at 4 regardless of the payload: motor number, "e" (&H65),
			' one type character and one unchecked trailing character.
			Do 
				Com.Read(1)
				Char_in = Char_in & Com.InputStreamString
			Loop Until Len(Char_in) = 4
			
			If Asc(Mid(Char_in, 1, 1)) = MotorNr Then
				If Asc(Mid(Char_in, 2, 1)) = &H65S Then
					If Mid(Char_in, 3, 1) = Endschaltertyp Then
						
						Endschaltertyp_setzen = True
					Else
						
						'Übertragungsfehler
                        If Language = "D" Then
                            MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    End If
				Else
					'Übertragungsfehler
                    If Language = "D" Then
                        MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
			Else
				'Übertragungsfehler
                If Language = "D" Then
                    MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
			
		Catch myexp As Exception
			
			If Language = "D" Then
                MessageBox.Show("Kommunikationsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Communication Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try
		
	End Function
	
	''' <summary>
	''' Sends the status command "$" and turns the 4-character reply into a status string. "Bereit"
	''' means ready. "NBereit" means a valid reply with none of the tested bits set. "Fehler" covers
	''' a header mismatch or a reported condition, and "Statusfehler" covers an exception.
	''' Exceptions show no message box here, unlike the other functions.
	''' </summary>
	Public Function Motor_Bereit(ByVal MotorNr As Integer) As String
		
		Dim Char_in As String
		Dim Antwort As Integer
		
		Try
			
			' This default survives only when the header matches and none of status bits 1, 8 or 4
			' is set.
			Motor_Bereit = "NBereit"
			
			Com.Write(System.Text.Encoding.ASCII.GetBytes("#" & Chr(MotorNr) & "$" & Chr(13)))
			Do 
				Com.Read(1)
				Char_in = Char_in & Com.InputStreamString
			Loop Until Len(Char_in) = 4
			
			If Asc(Mid(Char_in, 1, 1)) = MotorNr Then
				' The third reply character is a status byte tested in priority order: bit value
				' 1, then 8, then 4. For example, code 9 returns "Bereit" even though bit 8 is
				' set. Code 12 reports the active input and never reaches the position-error
				' check.
				If Asc(Mid(Char_in, 2, 1)) = &H24S Then
					
					'Antwort OK
					If (Asc(Mid(Char_in, 3, 1)) And 1) = 1 Then
						
						Motor_Bereit = "Bereit"
					ElseIf (Asc(Mid(Char_in, 3, 1)) And 8) = 8 Then 
						
						If Language = "D" Then
                            ' Antwort is assigned but not read on this path; only the OK button is
                            ' offered.
                            Antwort = MessageBox.Show("Eingang 1 ist noch aktiv" & Chr(10) & "Aktion nicht möglich!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            Antwort = MessageBox.Show("Input 1 is activated" & Chr(10) & "Operation not possible!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                        Motor_Bereit = "Fehler"
					ElseIf (Asc(Mid(Char_in, 3, 1)) And 4) = 4 Then 
						
						If Language = "D" Then
                            Antwort = MessageBox.Show("Positionsfehler!" & Chr(10) & "Fehler zurücksetzen?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Error)
                        Else
                            Antwort = MessageBox.Show("Position Error!" & Chr(10) & "Reset?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Error)
                        End If
                        ' Antwort holds the DialogResult from MessageBox.Show. The comparison with
                        ' MsgBoxResult.Yes works because both enums give Yes the same numeric
                        ' value.
                        If Antwort = MsgBoxResult.Yes Then
                            ' Positionsfehler_Reset sends the reset, but the result is still
                            ' "Fehler", so callers treat the motor as not ready for this attempt
                            ' even after a successful reset.
                            If Positionsfehler_Reset(MotorNr) Then
                                Motor_Bereit = "Fehler"
                            Else
                                'Übertragungsfehler
                                If Language = "D" Then
                                    MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Else
                                    MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                End If
                                Motor_Bereit = "Fehler"
                            End If
                        Else
                            Motor_Bereit = "Fehler"
                        End If
                    End If
				Else
					' A wrong command letter or wrong motor number returns "Fehler" silently,
					' without the transfer-error box the other functions show.
					Motor_Bereit = "Fehler"
				End If
			Else
				Motor_Bereit = "Fehler"
			End If
			
		Catch myexp As Exception
			
			' Any exception during the write, read or parsing lands here. That includes Mid or Asc
			' on a reply that is too short.
			Motor_Bereit = "Statusfehler"
			
		End Try
		
	End Function
	
	''' <summary>
	''' Sends command " " (space) and returns the two characters at positions 3–4 of the 5-character
	''' reply as the version text. Any failure returns "Fehler" after showing a message.
	''' </summary>
	Public Function Version_Auslesen(ByVal MotorNr As Integer) As String
		
		Dim Char_in As String
		
		Try
			
			Com.Write(System.Text.Encoding.ASCII.GetBytes("#" & Chr(MotorNr) & " " & Chr(13)))
			Do 
				Com.Read(1)
				Char_in = Char_in & Com.InputStreamString
			Loop Until Len(Char_in) = 5
			
			' &H20 is the ASCII space, the command letter echoed back. The fifth reply character
			' is not examined.
			If Asc(Mid(Char_in, 1, 1)) = MotorNr Then
				If Asc(Mid(Char_in, 2, 1)) = &H20S Then
					
					Version_Auslesen = Mid(Char_in, 3, 2)
				Else
					
					Version_Auslesen = "Fehler"
					
					'Übertragungsfehler
                    If Language = "D" Then
                        MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
			Else
				Version_Auslesen = "Fehler"
				
				'Übertragungsfehler
                If Language = "D" Then
                    MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
			End If
			
		Catch myexp As Exception
			
			Version_Auslesen = "Fehler"
			
			If Language = "D" Then
                MessageBox.Show("Kommunikationsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Communication Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
		End Try
		
	End Function
	
	''' <summary>
	''' Sends command "c" and returns True when the 3-character reply starts with the motor number
	''' and "c" (&amp;H63). The third character is read but not compared.
	''' </summary>
	Public Function Zähler_Reset(ByVal MotorNr As Integer) As Boolean
		
		Dim Char_in As String
		
		Zähler_Reset = False
		
		Try
			
			Com.Write(System.Text.Encoding.ASCII.GetBytes("#" & Chr(MotorNr) & "c" & Chr(13)))
			Do 
				Com.Read(1)
				Char_in = Char_in & Com.InputStreamString
			Loop Until Len(Char_in) = 3
			
			If Asc(Mid(Char_in, 1, 1)) = MotorNr Then
				If Asc(Mid(Char_in, 2, 1)) = &H63S Then
					
					Zähler_Reset = True
				Else
					'Übertragungsfehler
                    If Language = "D" Then
                        MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
			Else
				'Übertragungsfehler
                If Language = "D" Then
                    MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
			
		Catch myexp As Exception
			
			If Language = "D" Then
                MessageBox.Show("Kommunikationsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Communication Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try
		
	End Function
	
	''' <summary>
	''' Sends command "&gt;" with Satznummer as payload and returns True only when motor number,
	''' "&gt;" (&amp;H3E) and the payload all come back unchanged. The reply length rule matches
	''' Endschalterverhalten_setzen.
	''' </summary>
	Public Function Satz_Speichern(ByVal MotorNr As Integer, ByVal Satznummer As String) As Boolean
		
        Dim Len_Satznummer As Integer
		Dim Char_in As String


        Satz_Speichern = False
		
		Try
			
			' For example, Satznummer "5" expects a 4-character reply: motor number, ">", "5" and
			' one unchecked trailing character.
			Len_Satznummer = Len(Satznummer) + 3
			
			Com.Write(System.Text.Encoding.ASCII.GetBytes("#" & Chr(MotorNr) & ">" & Satznummer & Chr(13)))
			Do 
				Com.Read(1)
				Char_in = Char_in & Com.InputStreamString
			Loop Until Len(Char_in) = Len_Satznummer
			
			If Asc(Mid(Char_in, 1, 1)) = MotorNr Then
				
				If Asc(Mid(Char_in, 2, 1)) = &H3ES Then
					
					If Mid(Char_in, 3, Len_Satznummer - 3) = Satznummer Then
						
						Satz_Speichern = True
					Else
						
						'Übertragungsfehler
                        If Language = "D" Then
                            MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    End If
				Else
					
					'Übertragungsfehler
                    If Language = "D" Then
                        MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
			Else
				
				'Übertragungsfehler
                If Language = "D" Then
                    MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
			
		Catch myexp As Exception
			
			If Language = "D" Then
                MessageBox.Show("Kommunikationsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Communication Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try
		
	End Function
	
	''' <summary>
	''' Sends command "C" and builds a position value from the 12-character reply. Every failure
	''' path returns 0, so a real position of 0 cannot be told apart from an error by the return
	''' value alone.
	''' </summary>
	Public Function Istposition_Auslesen(ByVal MotorNr As Integer) As Double
		
		Dim Char_in As String
		
		Try
			
			' Set before any I/O, so a header mismatch or an exception leaves the result at 0.
			Istposition_Auslesen = 0

            Com.Write(System.Text.Encoding.ASCII.GetBytes("#" & Chr(MotorNr) & "C" & Chr(13)))
			Do 
				Com.Read(1)
				Char_in = Char_in & Com.InputStreamString
			Loop Until Len(Char_in) = 12
			
			If Asc(Mid(Char_in, 1, 1)) = MotorNr Then
				If Asc(Mid(Char_in, 2, 1)) = &H43S Then
					
					' Positions 3–5, 6–8 and 9–11 are three decimal text fields weighted 65536,
					' 256 and 1; the twelfth character is ignored. For example, "001", "002",
					' "003" gives 65536 + 512 + 3 = 66051. Non-numeric text makes CDbl throw,
					' which leads to the communication-error branch.
					Istposition_Auslesen = CDbl(Mid(Char_in, 3, 3)) * 65536 + CDbl(Mid(Char_in, 6, 3)) * 256 + CDbl(Mid(Char_in, 9, 3))
				Else
					
					'Übertragungsfehler
                    If Language = "D" Then
                        MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
			Else
				
				'Übertragungsfehler
                If Language = "D" Then
                    MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
			
		Catch myexp As Exception
			
			If Language = "D" Then
                MessageBox.Show("Kommunikationsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Communication Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
		End Try
		
	End Function
	
	''' <summary>
	''' Sends command "Z" with Adresse and, on a matching 9-character reply, returns the 3-character
	''' value at positions 6–8. Otherwise it returns "Fehler".
	''' </summary>
	Public Function Adresse_Auslesen(ByVal MotorNr As Integer, ByVal Adresse As String) As String
		
		Dim Char_in As String
		
		Try
			
			' The reply layout assumes Adresse is exactly three characters. A longer or shorter
			' Adresse can never equal the 3-character echo checked below.
			Com.Write(System.Text.Encoding.ASCII.GetBytes("#" & Chr(MotorNr) & "Z" & Adresse & Chr(13)))
			
			Do 
				Com.Read(1)
				Char_in = Char_in & Com.InputStreamString
			Loop Until Len(Char_in) = 9
			
			If Asc(Mid(Char_in, 1, 1)) = MotorNr Then
				If Asc(Mid(Char_in, 2, 1)) = &H5AS Then
					
					' Positions 3–5 must echo the requested address, and &H5A above is ASCII "Z".
					' The ninth reply character is not checked.
					If Mid(Char_in, 3, 3) = Adresse Then
						
						Adresse_Auslesen = Mid(Char_in, 6, 3)
					Else
						
						Adresse_Auslesen = "Fehler"
						
						'Übertragungsfehler
                        If Language = "D" Then
                            MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Else
                            MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    End If
				Else
					
					Adresse_Auslesen = "Fehler"
					
					'Übertragungsfehler
                    If Language = "D" Then
                        MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Else
                        MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If
			Else
				
				Adresse_Auslesen = "Fehler"
				
				'Übertragungsfehler
                If Language = "D" Then
                    MessageBox.Show("Übertragungsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Transfer Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            End If
			
		Catch myexp As Exception
			
			' Unlike Istposition_Auslesen, this sets "Fehler" explicitly. Without this line the
			' String function would return Nothing after an exception.
			Adresse_Auslesen = "Fehler"
			
			If Language = "D" Then
                MessageBox.Show("Kommunikationsfehler!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                MessageBox.Show("Communication Error!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try
		
	End Function
	
End Module
