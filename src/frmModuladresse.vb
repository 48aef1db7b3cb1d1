' Lets the user read out and set the address of a single connected module over a serial port, and
' keeps the main menu in step with the chosen module number. Both button handlers open Com with
' the same settings, check status through GlobaleStatusabfrage for the current Motornummer, talk
' to the module, and then pass through their ComError label, which closes the port if it is open.
' A readout only updates the address box. Setting sends the box text, adopts it as the global
' Motornummer, re-checks the matching main-menu entry and calls Motorwechsel. Closing the form,
' whether by Cancel or after setting, makes the main menu visible again.
Option Strict Off
Option Explicit On
Public Class frmModuladresse
	Inherits System.Windows.Forms.Form
	
	Private Sub cmdAbbrechen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAbbrechen.Click
		Me.Close()
	End Sub
	
	''' <summary>
	''' Runs on every close path, including Cancel and the end of the OK handler, so the main menu
	''' reappears however the form is left.
	''' </summary>
	Private Sub frmMotoradresse_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
		'Hauptmenü einblenden
		frmHauptmenue.DefInstance.Visible = True
	End Sub
	
	Private Sub frmMotoradresse_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		'Überschriften und Buttons beschriften
		If Language = "D" Then
			Me.lblModulnummer.Text = "Modul Nr.:"
			Me.cmdMotoradresseAuslesen.Text = "Auslesen"
			Me.cmdAbbrechen.Text = "Abbrechen"
			Me.lblÜberschrift1.Text = "Einstellung der Moduladresse"
			Me.lblÜberschrift2.Text = "(nur ein Modul anschließen!)"
		Else
			Me.lblModulnummer.Text = "Module No.:"
			Me.cmdMotoradresseAuslesen.Text = "Readout"
			Me.cmdAbbrechen.Text = "Cancel"
			Me.lblÜberschrift1.Text = "Setting of the module address"
			Me.lblÜberschrift2.Text = "(Please connect only one module!)"
		End If
		' Pre-fills the address box with the module number currently in use, so pressing OK
		' without a change resends that number.
		Me.cmbMotoradresse.Text = Motornummer.ToString
	End Sub
	Private Sub cmdMotoradresseAuslesen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMotoradresseAuslesen.Click
		Dim AltMotoradresse As Integer
		'Schnittstelle öffnen
		Try
			' Both handlers use identical port settings (19200 baud, 8 data bits, no parity, one
			' stop bit), so a change here must be mirrored in the OK handler.
			Com.Timeout = 2000
			Com.Open(Com.Port, 19200, 8, Rs232.DataParity.Parity_None, Rs232.DataStopBit.StopBit_1, 4096)
		Catch ex As Exception
			If Language = "D" Then
				MessageBox.Show("Die angegebene Schnittstelle ist nicht verfügbar!" & vbCr & "Bitte überprüfen Sie die Kommunikationseinstellungen.", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)
			Else
				MessageBox.Show("The specified COM port is not available!" & vbCr & "Please check the communication settings.", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)
			End If
			' If the port cannot be opened, all module communication is skipped, and the close
			' step below finds the port not open and does nothing.
			GoTo ComError
		End Try

		'Status abfragen
		If Not (GlobaleStatusabfrage(Motornummer)) Then GoTo ComError

		' Test: Moduladresse auslesen
		AltMotoradresse = Motoradresse_Auslesen
		' A result of 0 means the module has no address yet and is only reported. A result of 255
		' is treated as a failed read and leaves the box unchanged. Any other value, for example
		' 7, is written into the box as "7".
		Select Case AltMotoradresse
			Case 0
				If Language = "D" Then
					MessageBox.Show("Motoradresse noch nicht vergeben!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
				Else
					MessageBox.Show("No module address transfered!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
				End If
			Case 255
				GoTo ComError
			Case Else
				Me.cmbMotoradresse.Text = CStr(AltMotoradresse)
		End Select

ComError: 
		'Schnittstelle schließen
		If Com.IsOpen() Then
			Com.Close()
		End If
		' Unlike the OK handler, this handler leaves the form open after a readout, so the user
		' can go on to set the address.
		Exit Sub

	End Sub
	
	Private Sub cmdMotoradresseOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMotoradresseOK.Click
		Dim i As Integer
		'Schnittstelle öffnen
		Try
			Com.Timeout = 2000
			Com.Open(Com.Port, 19200, 8, Rs232.DataParity.Parity_None, Rs232.DataStopBit.StopBit_1, 4096)
		Catch ex As Exception
			If Language = "D" Then
				MessageBox.Show("Die angegebene Schnittstelle ist nicht verfügbar!" & vbCr & "Bitte überprüfen Sie die Kommunikationseinstellungen.", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)
			Else
				MessageBox.Show("The specified COM port is not available!" & vbCr & "Please check the communication settings.", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)
			End If
			GoTo ComError
		End Try

		'Status abfragen
		If Not (GlobaleStatusabfrage(Motornummer)) Then GoTo ComError

		' Moduladresse senden
		If Not (Motoradresse_Senden(Me.cmbMotoradresse.Text)) Then GoTo ComError
		' The new number is adopted only after the send reports success; if the send fails,
		' Motornummer keeps its old value.
		Motornummer = CInt(cmbMotoradresse.Text)
		'Gerätewechsel erfordert eine Aktualisierung des Menüs
		'Alle Checkmarks entfernen
		frmHauptmenue.DefInstance.mnuMotor1.Checked = False
		frmHauptmenue.DefInstance.mnuMotor2.Checked = False
		frmHauptmenue.DefInstance.mnuMotor3.Checked = False
		frmHauptmenue.DefInstance.mnuMotor4.Checked = False
		frmHauptmenue.DefInstance.mnuMotor5.Checked = False
		frmHauptmenue.DefInstance.mnuMotor6.Checked = False
		frmHauptmenue.DefInstance.mnuMotor7.Checked = False
		frmHauptmenue.DefInstance.mnuMotor8.Checked = False
		frmHauptmenue.DefInstance.mnuMotor9.Checked = False
		frmHauptmenue.DefInstance.mnuMotor10.Checked = False
		frmHauptmenue.DefInstance.mnuMotor11.Checked = False
		frmHauptmenue.DefInstance.mnuMotor12.Checked = False
		frmHauptmenue.DefInstance.mnuMotor13.Checked = False
		frmHauptmenue.DefInstance.mnuMotor14.Checked = False
		frmHauptmenue.DefInstance.mnuMotor15.Checked = False
		frmHauptmenue.DefInstance.mnuMotor16.Checked = False
		' All sixteen entries were cleared just above, so at most one ends up checked. A number
		' outside 1 to 16 leaves none checked, while 5, for example, checks only mnuMotor5.
		Select Case Motornummer
			Case 1
				frmHauptmenue.DefInstance.mnuMotor1.Checked = True
			Case 2
				frmHauptmenue.DefInstance.mnuMotor2.Checked = True
			Case 3
				frmHauptmenue.DefInstance.mnuMotor3.Checked = True
			Case 4
				frmHauptmenue.DefInstance.mnuMotor4.Checked = True
			Case 5
				frmHauptmenue.DefInstance.mnuMotor5.Checked = True
			Case 6
				frmHauptmenue.DefInstance.mnuMotor6.Checked = True
			Case 7
				frmHauptmenue.DefInstance.mnuMotor7.Checked = True
			Case 8
				frmHauptmenue.DefInstance.mnuMotor8.Checked = True
			Case 9
				frmHauptmenue.DefInstance.mnuMotor9.Checked = True
			Case 10
				frmHauptmenue.DefInstance.mnuMotor10.Checked = True
			Case 11
				frmHauptmenue.DefInstance.mnuMotor11.Checked = True
			Case 12
				frmHauptmenue.DefInstance.mnuMotor12.Checked = True
			Case 13
				frmHauptmenue.DefInstance.mnuMotor13.Checked = True
			Case 14
				frmHauptmenue.DefInstance.mnuMotor14.Checked = True
			Case 15
				frmHauptmenue.DefInstance.mnuMotor15.Checked = True
			Case 16
				frmHauptmenue.DefInstance.mnuMotor16.Checked = True
		End Select
		frmHauptmenue.DefInstance.Motorwechsel()
		' For Motornummer 3 the label reads "Motor 3 " followed by Motor(3, 0).Steuerung.
		frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & CStr(Motornummer) & " " & Motor(Motornummer, 0).Steuerung

ComError: 
		'Schnittstelle schließen
		If Com.IsOpen() Then
			Com.Close()
		End If

		' The form closes whether the send succeeded or failed, which fires the Closed handler
		' above and shows the main menu.
		Me.Close()

	End Sub
End Class
