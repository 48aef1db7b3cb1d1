' Lets the user set, or read back from the device, the controller type of the current motor
' (Motor(Motornummer, 0)), and for an SMCI21-1 controller switch synchronous operation on or off.
' Each button that talks to the device opens Com at 19200 baud, 8N1, and closes it again at the
' Ausgang label, so no connection stays open between clicks. The SynchronMessage flag keeps the
' power-on notice from appearing when code, rather than the user, changes the checkbox. Closing
' the form makes the main menu form visible again.
Option Strict Off
Option Explicit On

Public Class frmSteuerung
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' False while code sets chkSynchronbetrieb; the notice in chkSynchronbetrieb_CheckedChanged is
    ''' shown only while this is True.
    ''' </summary>
    Dim SynchronMessage As Boolean
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Try
            ' The timeout is set before Open, so it applies to every exchange during this click.
            Com.Timeout = 2000
            Com.Open(Com.Port, 19200, 8, Rs232.DataParity.Parity_None, Rs232.DataStopBit.StopBit_1, 4096)
        Catch ex As Exception
            If Language = "D" Then
                MessageBox.Show("Die angegebene Schnittstelle ist nicht verfügbar!" & vbCr & "Bitte überprüfen Sie die Kommunikationseinstellungen.", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            Else
                MessageBox.Show("The specified COM port is not available!" & vbCr & "Please check the communication settings.", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            End If
            GoTo Ausgang
        End Try
        ' Only SMCI21-1 writes the synchronous mode to the device; if SynchronModus returns False,
        ' neither the mode nor the controller is stored and the form stays open.
        If cmbSteuerung.Text = "SMCI21-1" Then
            If chkSynchronbetrieb.Checked Then
                If Not SynchronModus(Motornummer, "1") Then GoTo Ausgang
                Motor(Motornummer, 0).Synchronbetrieb = True
            Else
                If Not SynchronModus(Motornummer, "0") Then GoTo Ausgang
                Motor(Motornummer, 0).Synchronbetrieb = False
            End If
        End If
        Motor(Motornummer, 0).Steuerung = cmbSteuerung.Text
        ' DMCI62 also enables the controller settings menu and forces the speed unit to "U/min";
        ' for any other controller the menu is disabled and the speed unit is left as it was.
        If Motor(Motornummer, 0).Steuerung = "DMCI62" Then
            frmHauptmenue.DefInstance.mnuReglereinstellungen.Enabled = True
            Motor(Motornummer, 0).EinheitGeschwindigkeit = "U/min"
        Else
            frmHauptmenue.DefInstance.mnuReglereinstellungen.Enabled = False
        End If
        frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
        ' Me.Close raises the Closed handler, which shows the main form again; execution then
        ' falls through to Ausgang so the port is still closed.
        frmHauptmenue.DefInstance.Motorwechsel()
        Me.Close()
Ausgang:
        If Com.IsOpen Then Com.Close()
    End Sub

    Private Sub frmSteuerung_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        frmHauptmenue.DefInstance.Visible = True
    End Sub

    Private Sub frmSteuerung_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Load sets the checkbox from the stored value, which must not show the power-on notice.
        SynchronMessage = False
        If Language = "D" Then
            cmdAbbrechen.Text = "Abbrechen"
            cmdAuslesen.Text = "Auslesen"
            lblSteuerung.Text = "Steuerung:"
            chkSynchronbetrieb.Text = "Synchronbetrieb"
        Else
            cmdAbbrechen.Text = "Cancel"
            cmdAuslesen.Text = "Readout"
            lblSteuerung.Text = "Control:"
            chkSynchronbetrieb.Text = "Synchronous processing"
        End If
        ' Assigning Text may raise SelectedIndexChanged; that handler restores the flag to its
        ' saved value, so it is still False here.
        cmbSteuerung.Text = Motor(Motornummer, 0).Steuerung
        If Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
            chkSynchronbetrieb.Visible = True
            If Motor(Motornummer, 0).Synchronbetrieb Then
                chkSynchronbetrieb.Checked = True
            Else
                chkSynchronbetrieb.Checked = False
            End If
        Else
            chkSynchronbetrieb.Visible = False
        End If
        SynchronMessage = True
    End Sub

    Private Sub cmdAbbrechen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAbbrechen.Click
        Me.Close()
    End Sub

    Private Sub cmdAuslesen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAuslesen.Click
        Dim Version As String
        Dim zahl As String

        Try
            Com.Timeout = 2000
            Com.Open(Com.Port, 19200, 8, Rs232.DataParity.Parity_None, Rs232.DataStopBit.StopBit_1, 4096)
        Catch ex As Exception

            If Language = "D" Then
                MessageBox.Show("Die angegebene Schnittstelle ist nicht verfügbar!" & vbCr & "Bitte überprüfen Sie die Kommunikationseinstellungen.", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            Else
                MessageBox.Show("The specified COM port is not available!" & vbCr & "Please check the communication settings.", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            End If

            GoTo Ausgang
        End Try

        ' The status query must succeed before the version is read; if either fails, the stored
        ' controller stays unchanged.
        If Not Statusabfrage(Motornummer) Then GoTo Ausgang

        Version = Version_Auslesen(Motornummer)

        If Version = "Fehler" Then GoTo Ausgang

        ' For example "C2" maps to DMCI62, and any code not listed here maps to PD4-I-V2.
        Select Case Version
            Case "4I"
                Motor(Motornummer, 0).Steuerung = "PD4-I-V1"
            Case "1I"
                Motor(Motornummer, 0).Steuerung = "SMCI21-1"
            Case "6J"
                Motor(Motornummer, 0).Steuerung = "PD6-I"
            Case "C2"
                Motor(Motornummer, 0).Steuerung = "DMCI62"
            Case Else
                Motor(Motornummer, 0).Steuerung = "PD4-I-V2"
        End Select
        ' A readout stores the controller at once, without the main form's menu and label updates
        ' that OK performs.
        cmbSteuerung.Text = Motor(Motornummer, 0).Steuerung

        If Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
            ' The checkbox now mirrors the device state, so no power-on notice applies.
            SynchronMessage = False
            zahl = Adresse_Auslesen(Motornummer, "014")

            ' A reply of "000" means off, and any other reply means on; for example "001" checks
            ' the box.
            If zahl = "000" Then
                chkSynchronbetrieb.Checked = False
                Motor(Motornummer, 0).Synchronbetrieb = False
            Else
                chkSynchronbetrieb.Checked = True
                Motor(Motornummer, 0).Synchronbetrieb = True
            End If
            SynchronMessage = True
        End If
Ausgang:
        If Com.IsOpen Then Com.Close()
    End Sub

    Private Sub cmbSteuerung_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSteuerung.SelectedIndexChanged
        ' The previous value is saved and restored instead of setting True, because this handler
        ' can also run during Load, where the flag must stay False.
        Dim MeldungVorher As Boolean = SynchronMessage
        SynchronMessage = False
        If cmbSteuerung.Text = "SMCI21-1" Then
            chkSynchronbetrieb.Visible = True
            ' The box shows the motor's stored setting, so switching to another controller and
            ' back discards an unsaved toggle.
            If Motor(Motornummer, 0).Synchronbetrieb Then
                chkSynchronbetrieb.Checked = True
            Else
                chkSynchronbetrieb.Checked = False
            End If
        Else
            chkSynchronbetrieb.Visible = False
        End If
        SynchronMessage = MeldungVorher
    End Sub

    Private Sub chkSynchronbetrieb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSynchronbetrieb.CheckedChanged
        ' This only informs the user; the setting is written to the device in cmdOK_Click.
        If SynchronMessage Then
            If Language = "D" Then
                MessageBox.Show("Änderung ist erst nach einem Power On" & ControlChars.CrLf & "(Unterbrechung der Betriebsspannung) wirksam", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("Changes are valid after a new power on", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub

End Class
