' Edits the limit-switch settings of the motor chosen by Motornummer. Load labels the controls in
' German or English, hides or moves the internal-switch groups according to the motor's stored
' controller type, and checks the radio buttons that match the stored strings. cmdOK_Click writes
' the chosen options back into Motor(Motornummer, 0) and turns each into a short command code. It
' then opens the serial port, checks status and controller version, and sends the codes one by
' one, with a short pause between sends that Timer1_Tick ends by setting the Time flag. Closing
' the form by any path makes the main menu visible again.
Option Strict Off
Option Explicit On

Imports Rs232

Public Class frmReferenzfahrt

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

	''' <summary>
	''' Used only inside Mittellinie_zeichnen, which creates it and disposes it on every call, so it
	''' holds no usable object between calls.
	''' </summary>
	Dim Grafik As System.Drawing.Graphics
	''' <summary>
	''' Pause flag shared by cmdOK_Click and Timer1_Tick: the click handler clears it before each
	''' wait loop, and the timer tick sets it so the loop can end.
	''' </summary>
	Dim Time As Boolean
	
	Private Sub Mittellinie_zeichnen()
		Dim Linie As System.Drawing.Pen
		
		Linie = New System.Drawing.Pen(System.Drawing.Color.Black, 2)
		Grafik = Me.CreateGraphics()
		Grafik.DrawLine(Linie, 227, 50, 227, 338)
		Linie.Dispose()
		Grafik.Dispose()
	End Sub
	
	''' <summary>
	''' Repaints the dividing line whenever the form paints. Base OnPaint is called afterwards, so
	''' Paint event handlers run after the line is drawn.
	''' </summary>
	Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
		Call Mittellinie_zeichnen()
		MyBase.OnPaint(e)
	End Sub
	
	''' <summary>
	''' Closes without touching the stored settings or the port. The Closed handler then shows the
	''' main menu again.
	''' </summary>
	Private Sub cmdAbbrechen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAbbrechen.Click
		Me.Close()
	End Sub
	
	''' <summary>
	''' Runs after every close, whether Cancel, a successful OK or the window's close box, so the
	''' main menu becomes visible on each path.
	''' </summary>
	Private Sub frmReferenzfahrt_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Closed
		frmHauptmenue.DefInstance.Visible = True
	End Sub

	''' <summary>
	''' Fills the form from the stored data of motor Motornummer. It only sets captions, visibility
	''' and checked states, and writes nothing back.
	''' </summary>
	Private Sub frmReferenzfahrt_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' Any Language value other than "D" gets the English captions.
		If Language = "D" Then
			lblTitel.Text = "Einstellung der Referenzschalter für Motor " & CStr(Motornummer)
			lblExtRef.Text = "externer Referenzschalter"
			lblIntRef.Text = "interner Referenzschalter"
			fraEndschaltertyp.Text = "Typ"
            btnÖffner.Text = "Öffner"
            btnSchließer.Text = "Schließer"
			fraExtRef.Text = "Verhalten bei Referenzfahrt"
			btnextRefFreiRück.Text = "Freifahren Rückwärts"
			btnextRefFreiVor.Text = "Freifahren Vorwärts"
			fraExtNorm.Text = "Verhalten bei Normalbetrieb"
			btnextNormdis.Text = "Disable"
			btnextNormFreiRück.Text = "Freifahren Rückwärts"
			btnextNormFreiVor.Text = "Freifahren Vorwärts"
			btnextNormStop.Text = "Stop"
			fraIntNorm.Text = "Verhalten bei Normalbetrieb"
			btnintNormDis.Text = "Disable"
			btnintNormFreiRück.Text = "Freifahren Rückwärts"
			btnintNormFreiVor.Text = "Freifahren Vorwärts"
			btnintNormStop.Text = "Stop"
		Else
			lblTitel.Text = "Limit switch settings for motor " & CStr(Motornummer)
			lblExtRef.Text = "external limit switch"
			lblIntRef.Text = "internal limit switch"
			fraEndschaltertyp.Text = "type"
            btnÖffner.Text = "normally closed contact"
            btnSchließer.Text = "normally open contact"
			fraExtRef.Text = "reference run behaviour"
			btnextRefFreiRück.Text = "free backwards"
			btnextRefFreiVor.Text = "free forwards"
			fraExtNorm.Text = "normal operation behaviour"
			btnextNormdis.Text = "disable"
			btnextNormFreiRück.Text = "free backwards"
			btnextNormFreiVor.Text = "free forwards"
			btnextNormStop.Text = "stop"
			fraIntNorm.Text = "normal operation behaviour"
			btnintNormDis.Text = "disable"
			btnintNormFreiRück.Text = "free backwards"
			btnintNormFreiVor.Text = "free forwards"
			btnintNormStop.Text = "stop"
		End If
		
		' Three layouts depend on the stored controller string. The first type reuses fraIntRef as
		' an input-2 function choice and hides the internal normal-operation group. The second
		' hides every internal-switch control. All other types show both internal groups.
		If Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
			btnintNormDis.Visible = False
			btnintNormFreiRück.Visible = False
			btnintNormFreiVor.Visible = False
			btnintNormStop.Visible = False
			fraIntNorm.Visible = False
			fraIntRef.Visible = True
			btnintRefFreiRück.Visible = True
			btnintRefFreiVor.Visible = True
			' In this layout fraIntNorm is hidden and fraIntRef is placed at y 88; the general
			' branch places it at y 160.
			fraIntRef.Location = New System.Drawing.Point(236, 88)
			If Language = "D" Then
				fraIntRef.Text = "Funktion Eingang 2"
				btnintRefFreiRück.Text = "Referenzschalter"
				btnintRefFreiVor.Text = "Eingang"
			Else
				fraIntRef.Text = "Input 2 function"
				btnintRefFreiRück.Text = "limit switch"
				btnintRefFreiVor.Text = "input"
			End If
			lblIntRef.Visible = False
		ElseIf Motor(Motornummer, 0).Steuerung = "DMCI62" Then 
			btnintNormDis.Visible = False
			btnintNormFreiRück.Visible = False
			btnintNormFreiVor.Visible = False
			btnintNormStop.Visible = False
			fraIntNorm.Visible = False
			lblIntRef.Visible = False
			fraIntRef.Visible = False
			btnintRefFreiRück.Visible = False
			btnintRefFreiVor.Visible = False
		Else
			btnintNormDis.Visible = True
			btnintNormFreiRück.Visible = True
			btnintNormFreiVor.Visible = True
			btnintNormStop.Visible = True
			fraIntNorm.Visible = True
			fraIntRef.Visible = True
			btnintRefFreiRück.Visible = True
			btnintRefFreiVor.Visible = True
			fraIntRef.Location = New System.Drawing.Point(236, 160)
			If Language = "D" Then
				fraIntRef.Text = "Verhalten bei Referenzfahrt"
				btnintRefFreiRück.Text = "Freifahren Rückwärts"
				btnintRefFreiVor.Text = "Freifahren Vorwärts"
			Else
				fraIntRef.Text = "reference run behaviour"
				btnintRefFreiRück.Text = "free backwards"
				btnintRefFreiVor.Text = "free forwards"
			End If
			lblIntRef.Visible = True
		End If
		
		' A stored type that matches neither string leaves both type buttons unchecked.
		' cmdOK_Click then treats that as the second option.
		Dim Typ As String = Motor(Motornummer, 0).Endschaltertyp
        If Typ = "Öffner" Then
            btnÖffner.Checked = True
        ElseIf Typ = "Schließer" Then 
            btnSchließer.Checked = True
        End If
		
		' The four stored behaviour strings each select one radio button. A value that matches
		' none of the compared strings leaves its group without a checked button.
		Dim EV_Ext_Ref As String = Motor(Motornummer, 0).EndschalterverhaltenExt
		Dim EV_Int_Ref As String = Motor(Motornummer, 0).EndschalterverhaltenInt
		Dim EV_Ext_Betr As String = Motor(Motornummer, 0).EndschalterverhaltenBetrExt
		Dim EV_Int_Betr As String = Motor(Motornummer, 0).EndschalterverhaltenBetrInt
		
		If EV_Ext_Ref = "FreiRück" Then
			btnextRefFreiRück.Checked = True
		ElseIf EV_Ext_Ref = "FreiVor" Then 
			btnextRefFreiVor.Checked = True
		End If
		
		If EV_Ext_Betr = "Disable" Then
			btnextNormdis.Checked = True
		ElseIf EV_Ext_Betr = "FreiRück" Then 
			btnextNormFreiRück.Checked = True
		ElseIf EV_Ext_Betr = "FreiVor" Then 
			btnextNormFreiVor.Checked = True
		ElseIf EV_Ext_Betr = "Stop" Then 
			btnextNormStop.Checked = True
		End If
		
		' For the input-2 controller the same stored values "FreiRück" and "FreiVor" select the
		' buttons that are then captioned as limit switch and input.
		If EV_Int_Ref = "FreiRück" Then
			btnintRefFreiRück.Checked = True
		ElseIf EV_Int_Ref = "FreiVor" Then 
			btnintRefFreiVor.Checked = True
		End If
		
		If EV_Int_Betr = "Disable" Then
			btnintNormDis.Checked = True
		ElseIf EV_Int_Betr = "FreiRück" Then 
			btnintNormFreiRück.Checked = True
		ElseIf EV_Int_Betr = "FreiVor" Then 
			btnintNormFreiVor.Checked = True
		ElseIf EV_Int_Betr = "Stop" Then 
			btnintNormStop.Checked = True
	End If
	End Sub

	''' <summary>
	''' Saves the choices, then either sends them to the controller or, if the reported version
	''' disagrees with the stored controller type, offers to change the type and asks for a resend.
	''' The form closes only after a complete successful send.
	''' </summary>
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		'neue Eingaben werden aud die globalen Variablen übertragen,
		'gleichzeitig werden die Parameter für die serielle Schnittstelle festgelegt
        Dim Endschaltertyp As String
        Dim Endschalterverhalten_Ext, Endschalterverhalten_Int As String
        Dim Endschalterverhalten_ext_Betr, Endschalterverhalten_int_Betr As String
		
        ' Each choice is stored as a readable string in Motor(Motornummer, 0) and also mapped to a
        ' command code for sending; for example, the first type button gives "Öffner" and code
        ' "0", otherwise "Schließer" and "1".
        If btnÖffner.Checked = True Then
            Motor(Motornummer, 0).Endschaltertyp = "Öffner"
            Endschaltertyp = "0"
        Else
            Motor(Motornummer, 0).Endschaltertyp = "Schließer"
            Endschaltertyp = "1"
        End If

        ' If neither reference button is checked, the Else branch stores "FreiVor" and code "e2".
        If btnextRefFreiRück.Checked = True Then
            Motor(Motornummer, 0).EndschalterverhaltenExt = "FreiRück"
            Endschalterverhalten_Ext = "e1"
        Else
            Motor(Motornummer, 0).EndschalterverhaltenExt = "FreiVor"
            Endschalterverhalten_Ext = "e2"
        End If


        ' Four-way mapping to codes "eb0" to "eb3". When no button is checked, the final Else
        ' stores "Stop" with "eb3".
        If btnextNormdis.Checked = True Then
            Motor(Motornummer, 0).EndschalterverhaltenBetrExt = "Disable"
            Endschalterverhalten_ext_Betr = "eb0"
        ElseIf btnextNormFreiRück.Checked = True Then
            Motor(Motornummer, 0).EndschalterverhaltenBetrExt = "FreiRück"
            Endschalterverhalten_ext_Betr = "eb1"
        ElseIf btnextNormFreiVor.Checked = True Then
            Motor(Motornummer, 0).EndschalterverhaltenBetrExt = "FreiVor"
            Endschalterverhalten_ext_Betr = "eb2"
        Else
            Motor(Motornummer, 0).EndschalterverhaltenBetrExt = "Stop"
            Endschalterverhalten_ext_Betr = "eb3"
        End If


        ' These internal buttons may be hidden for some controller types; their Checked state from
        ' Load still decides the stored value and the code "i1" or "i2".
        If btnintRefFreiRück.Checked = True Then
            Motor(Motornummer, 0).EndschalterverhaltenInt = "FreiRück"
            Endschalterverhalten_Int = "i1"
        Else
            Motor(Motornummer, 0).EndschalterverhaltenInt = "FreiVor"
            Endschalterverhalten_Int = "i2"
        End If


        ' Same mapping as the external group, giving "ib0" to "ib3" and falling back to
        ' "Stop"/"ib3" when nothing is checked.
        If btnintNormDis.Checked = True Then
            Motor(Motornummer, 0).EndschalterverhaltenBetrInt = "Disable"
            Endschalterverhalten_int_Betr = "ib0"
        ElseIf btnintNormFreiRück.Checked = True Then
            Motor(Motornummer, 0).EndschalterverhaltenBetrInt = "FreiRück"
            Endschalterverhalten_int_Betr = "ib1"
        ElseIf btnintNormFreiVor.Checked = True Then
            Motor(Motornummer, 0).EndschalterverhaltenBetrInt = "FreiVor"
            Endschalterverhalten_int_Betr = "ib2"
        Else
            Motor(Motornummer, 0).EndschalterverhaltenBetrInt = "Stop"
            Endschalterverhalten_int_Betr = "ib3"
        End If

        Dim ret As Integer
        Dim Version As String

        ' The Motor entries were already updated above, so the new choices stay stored even when
        ' opening the port or any later send fails.
        Try
            Com.Timeout = 2000
            Com.Open(Com.Port, 19200, 8, DataParity.Parity_None, DataStopBit.StopBit_1, 4096)
        Catch ex As Exception
            If Language = "D" Then
                MessageBox.Show("Die angegebene Schnittstelle ist nicht verfügbar!" & Chr(13) & "Bitte überprüfen Sie die Kommunikationseinstellungen.", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            Else
                MessageBox.Show("The specified COM port is not available!" & Chr(13) & "Please check the communication settings.", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            End If
            ' On an open failure the message is only informational: whichever button is pressed,
            ' the handler jumps to fin and the form stays open.
            GoTo fin
        End Try

        ' A False status result skips all sending. fin then closes the port.
        If Statusabfrage(Motornummer) = False Then GoTo fin

        ' The version code read here is compared below with fixed code/controller pairs. An
        ' unknown code, or one that already matches the stored type, falls through to the final
        ' Else and sends the data.
        Version = Version_Auslesen(Motornummer)

        ' Each mismatch branch sends nothing. On Yes it stores the detected controller type,
        ' updates the main menu's motor label and rearranges the internal controls the same way
        ' Load does for that type. It then asks for a resend, so the next OK click finds a match
        ' and takes the sending path.
        If Version = "4I" And Motor(Motornummer, 0).Steuerung <> "PD4-I-V1" Then
            If Language = "D" Then
                ret = MessageBox.Show("Aktuelle Motorversion PD4-I-V1" & vbCrLf & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                ret = MessageBox.Show("Current controller version is PD4-I-V1" & vbCrLf & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If
            ' Answering No leaves the stored type and layout unchanged and also ends the click
            ' without sending, because control leaves the If chain and reaches fin.
            If ret = vbYes Then
                Motor(Motornummer, 0).Steuerung = "PD4-I-V1"
                frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & CStr(Motornummer) & " " & Motor(Motornummer, 0).Steuerung
                btnintNormDis.Visible = True
                btnintNormFreiRück.Visible = True
                btnintNormFreiVor.Visible = True
                btnintNormStop.Visible = True
                fraIntNorm.Visible = True
                fraIntRef.Visible = True
                btnintRefFreiRück.Visible = True
                btnintRefFreiVor.Visible = True
                fraIntRef.Location = New System.Drawing.Point(236, 160)
                If Language = "D" Then
                    fraIntRef.Text = "Verhalten bei Referenzfahrt"
                    btnintRefFreiRück.Text = "Freifahren Rückwärts"
                    btnintRefFreiVor.Text = "Freifahren Vorwärts"
                Else
                    fraIntRef.Text = "reference run behaviour"
                    btnintRefFreiRück.Text = "free backwards"
                    btnintRefFreiVor.Text = "free forwards"
                End If
                lblIntRef.Visible = True
                If Language = "D" Then
                    ret = MessageBox.Show("Bitte die Daten erneut senden!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    ret = MessageBox.Show("Please send the data again!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        ElseIf Version = "4J" And Motor(Motornummer, 0).Steuerung <> "PD4-I-V2" Then
            If Language = "D" Then
                ret = MessageBox.Show("Aktuelle Motorversion PD4-I-V2" & vbCrLf & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                ret = MessageBox.Show("Current controller version is PD4-I-V2" & vbCrLf & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If
            If ret = vbYes Then
                Motor(Motornummer, 0).Steuerung = "PD4-I-V2"
                frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & CStr(Motornummer) & " " & Motor(Motornummer, 0).Steuerung
                btnintNormDis.Visible = True
                btnintNormFreiRück.Visible = True
                btnintNormFreiVor.Visible = True
                btnintNormStop.Visible = True
                fraIntNorm.Visible = True
                fraIntRef.Visible = True
                btnintRefFreiRück.Visible = True
                btnintRefFreiVor.Visible = True
                fraIntRef.Location = New System.Drawing.Point(236, 160)
                If Language = "D" Then
                    fraIntRef.Text = "Verhalten bei Referenzfahrt"
                    btnintRefFreiRück.Text = "Freifahren Rückwärts"
                    btnintRefFreiVor.Text = "Freifahren Vorwärts"
                Else
                    fraIntRef.Text = "reference run behaviour"
                    btnintRefFreiRück.Text = "free backwards"
                    btnintRefFreiVor.Text = "free forwards"
                End If
                lblIntRef.Visible = True
                If Language = "D" Then
                    ret = MessageBox.Show("Bitte die Daten erneut senden!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    ret = MessageBox.Show("Please send the data again!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        ElseIf Version = "C2" And Motor(Motornummer, 0).Steuerung <> "DMCI62" Then
            If Language = "D" Then
                ret = MessageBox.Show("Aktuelle Steuerungsversion DMCI62" & vbCrLf & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                ret = MessageBox.Show("Current controller version is DMCI62" & vbCrLf & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If
            ' For this type every internal-switch control is hidden, matching the second layout in
            ' Load.
            If ret = vbYes Then
                Motor(Motornummer, 0).Steuerung = "DMCI62"
                frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & CStr(Motornummer) & " " & Motor(Motornummer, 0).Steuerung
                btnintNormDis.Visible = False
                btnintNormFreiRück.Visible = False
                btnintNormFreiVor.Visible = False
                btnintNormStop.Visible = False
                fraIntNorm.Visible = False
                fraIntRef.Visible = False
                btnintRefFreiRück.Visible = False
                btnintRefFreiVor.Visible = False
                lblIntRef.Visible = False
                If Language = "D" Then
                    ret = MessageBox.Show("Bitte die Daten erneut senden!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    ret = MessageBox.Show("Please send the data again!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        ElseIf Version = "6J" And Motor(Motornummer, 0).Steuerung <> "PD6-I" Then
            If Language = "D" Then
                ret = MessageBox.Show("Aktuelle Motorversion PD6-I" & vbCrLf & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                ret = MessageBox.Show("Current controller version is PD6-I" & vbCrLf & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If
            If ret = vbYes Then
                Motor(Motornummer, 0).Steuerung = "PD6-I"
                frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & CStr(Motornummer) & " " & Motor(Motornummer, 0).Steuerung
                btnintNormDis.Visible = True
                btnintNormFreiRück.Visible = True
                btnintNormFreiVor.Visible = True
                btnintNormStop.Visible = True
                fraIntNorm.Visible = True
                fraIntRef.Visible = True
                btnintRefFreiRück.Visible = True
                btnintRefFreiVor.Visible = True
                fraIntRef.Location = New System.Drawing.Point(236, 160)
                If Language = "D" Then
                    fraIntRef.Text = "Verhalten bei Referenzfahrt"
                    btnintRefFreiRück.Text = "Freifahren Rückwärts"
                    btnintRefFreiVor.Text = "Freifahren Vorwärts"
                Else
                    fraIntRef.Text = "reference run behaviour"
                    btnintRefFreiRück.Text = "free backwards"
                    btnintRefFreiVor.Text = "free forwards"
                End If
                lblIntRef.Visible = True
                If Language = "D" Then
                    ret = MessageBox.Show("Bitte die Daten erneut senden!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    ret = MessageBox.Show("Please send the data again!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        ElseIf Version = "1I" And Motor(Motornummer, 0).Steuerung <> "SMCI21-1" Then
            If Language = "D" Then
                ret = MessageBox.Show("Aktuelle Motorversion SMCI21-1" & vbCrLf & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                ret = MessageBox.Show("Current controller version is SMCI21-1" & vbCrLf & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If
            ' This type gets the input-2 layout: the normal-operation group is hidden and
            ' fraIntRef moves to y 88 with input-function captions.
            If ret = vbYes Then
                Motor(Motornummer, 0).Steuerung = "SMCI21-1"
                frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & CStr(Motornummer) & " " & Motor(Motornummer, 0).Steuerung
                btnintNormDis.Visible = False
                btnintNormFreiRück.Visible = False
                btnintNormFreiVor.Visible = False
                btnintNormStop.Visible = False
                fraIntNorm.Visible = False
                fraIntRef.Visible = True
                btnintRefFreiRück.Visible = True
                btnintRefFreiVor.Visible = True
                fraIntRef.Location = New System.Drawing.Point(236, 88)
                If Language = "D" Then
                    fraIntRef.Text = "Funktion Eingang 2"
                    btnintRefFreiRück.Text = "Referenzschalter"
                    btnintRefFreiVor.Text = "Eingang"
                Else
                    fraIntRef.Text = "Input 2 function"
                    btnintRefFreiRück.Text = "limit switch"
                    btnintRefFreiVor.Text = "input"
                End If
                lblIntRef.Visible = False

                If Language = "D" Then
                    ret = MessageBox.Show("Bitte die Daten erneut senden!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    ret = MessageBox.Show("Please send the data again!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

        Else


            ' The input-2 controller receives its switch type through its own routine. All other
            ' types use Endschaltertyp_setzen with the same "0"/"1" code.
            If Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
                If EndschaltertypSMCI21_setzen(Motornummer, Endschaltertyp) = False Then GoTo fin
            Else
                If Endschaltertyp_setzen(Motornummer, Endschaltertyp) = False Then GoTo fin
            End If

            ' Waits for one Timer1 tick, nominally 20 ms, between commands. DoEvents keeps the
            ' form responsive while the loop spins until Timer1_Tick sets Time; each following
            ' send repeats this pattern.
            Time = False
            Timer1.Interval = 20
            Timer1.Enabled = True
            Timer1.Start()
            Do
                Application.DoEvents()
            Loop Until Time = True
            Timer1.Stop()
            Timer1.Enabled = False

            ' Each send is checked separately; the first False jumps to fin, and any commands
            ' already sent stay applied.
            If Endschalterverhalten_setzen(Motornummer, Endschalterverhalten_Ext) = False Then GoTo fin

            Time = False
            Timer1.Interval = 20
            Timer1.Enabled = True
            Timer1.Start()
            Do
                Application.DoEvents()
            Loop Until Time = True
            Timer1.Stop()
            Timer1.Enabled = False

            If Endschalterverhalten_setzen(Motornummer, Endschalterverhalten_ext_Betr) = False Then GoTo fin

            Time = False
            Timer1.Interval = 20
            Timer1.Enabled = True
            Timer1.Start()
            Do
                Application.DoEvents()
            Loop Until Time = True
            Timer1.Stop()
            Timer1.Enabled = False

            ' For the input-2 controller the internal codes "i1"/"i2" and "ib0" to "ib3" are not
            ' sent. Instead, the input-2 choice is sent through Endschaltertyp_setzen.
            If Motor(Motornummer, 0).Steuerung <> "SMCI21-1" Then
                If Endschalterverhalten_setzen(Motornummer, Endschalterverhalten_Int) = False Then GoTo fin

                Time = False
                Timer1.Interval = 20
                Timer1.Enabled = True
                Timer1.Start()
                Do
                    Application.DoEvents()
                Loop Until Time = True
                Timer1.Stop()
                Timer1.Enabled = False

                If Endschalterverhalten_setzen(Motornummer, Endschalterverhalten_int_Betr) = False Then GoTo fin

            Else
                ' Reads the value stored a few lines above, so it reflects the current button. The
                ' limit-switch choice ("FreiRück") sends "1"; the input choice sends "0".
                If Motor(Motornummer, 0).EndschalterverhaltenInt = "FreiRück" Then
                    If Endschaltertyp_setzen(Motornummer, "1") = False Then GoTo fin

                    Time = False
                    Timer1.Interval = 20
                    Timer1.Enabled = True
                    Timer1.Start()
                    Do
                        Application.DoEvents()
                    Loop Until Time = True
                    Timer1.Stop()
                    Timer1.Enabled = False

                Else
                    If Endschaltertyp_setzen(Motornummer, "0") = False Then GoTo fin

                    Time = False
                    Timer1.Interval = 20
                    Timer1.Enabled = True
                    Timer1.Start()
                    Do
                        Application.DoEvents()
                    Loop Until Time = True
                    Timer1.Stop()
                    Timer1.Enabled = False

                    ' When input 2 is used as a plain input, the ReferenzfahrtExt and
                    ' ReferenzfahrtInt flags in entries 1 to 16 of this motor's row are cleared.
                    For u As Integer = 1 To 16
                        Motor(Motornummer, u).ReferenzfahrtExt = False
                        Motor(Motornummer, u).ReferenzfahrtInt = False
                    Next
                End If
            End If
            ' Success path: the port is closed here because Exit Sub below skips fin.
            If Com.IsOpen = True Then Com.Close()

            ' Motorwechsel on the main menu is called before this form closes. The Closed handler
            ' then makes the main menu visible.
            frmHauptmenue.DefInstance.Motorwechsel()
            Me.Close()
            Exit Sub
        End If
' Common exit for every failure and for the version-change branches: it closes the port if it is
' open and leaves the form open.
fin:
        If Com.IsOpen = True Then Com.Close()
    End Sub
	
	''' <summary>
	''' Ends the current wait loop in cmdOK_Click. The loop stops the timer itself, so each pause
	''' lasts one tick.
	''' </summary>
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		Time = True
	End Sub
End Class
