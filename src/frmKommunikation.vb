Option Strict Off
Option Explicit On
Public Class frmKommunikation
	Inherits System.Windows.Forms.Form

	Private Sub frmKommunikation_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim i As Integer
		'Beschriftung
		If Language = "D" Then
			Me.lblPort.Text = "Schnittstelle:"
			Me.cmdAbbrechen.Text = "Abbrechen"
		Else
			Me.lblPort.Text = "COM port:"
			Me.cmdAbbrechen.Text = "Cancel"
		End If
		'Nur Schnittstellen anbieten, die sich öffnen lassen
		For i = 1 To 16
			If Ports_Available(i) Then Me.cmbPort.Items.Add("COM" & i)
		Next i
		' Preselects the current port only when it is in the list; otherwise the box stays empty
		' and OK does nothing until a port is chosen.
		If Me.cmbPort.Items.Contains("COM" & Com.Port) Then Me.cmbPort.Text = "COM" & Com.Port
	End Sub

	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		If Me.cmbPort.Text = "" Then Exit Sub
		'Portnummer ohne "COM" speichern und übernehmen
		PortnummerKey_erstellen()
		' Mid from position 4 drops the COM prefix, so COM12 gives 12.
		Portnummer_speichern(Mid(Me.cmbPort.Text, 4))
		' Updating Com.Port here makes the later Com.Open(Com.Port, ...) calls use the chosen
		' port.
		Com.Port = CInt(Mid(Me.cmbPort.Text, 4))
		Me.Close()
	End Sub

	Private Sub cmdAbbrechen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAbbrechen.Click
		Me.Close()
	End Sub

	''' <summary>
	''' Runs for both OK and Cancel, so the main menu is shown again either way.
	''' </summary>
	Private Sub frmKommunikation_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
		'Hauptmenü einblenden
		frmHauptmenue.DefInstance.Visible = True
	End Sub
End Class
