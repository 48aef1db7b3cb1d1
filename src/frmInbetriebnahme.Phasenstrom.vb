' Sends a chosen phase current, as a percentage, to the currently selected motor over a serial
' port. Before anything is sent, it checks that the controller still answers and that the version
' it reports matches the one stored for this motor. On a mismatch the user can adopt the reported
' version, which rebuilds the option lists on this form and sends nothing. The current goes out
' and is stored only when the versions agree. The reported version code also reaches the send step
' if it is none of the four codes tested. The port is opened at the start of each click and closed
' at the shared exit label on every path.
Option Strict Off
Option Explicit On
Partial Public Class frmInbetriebnahme
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads cmbPhasenstrom, opens the port, runs the status and version checks, and then either
    ''' reconciles the controller type or sends the value; every path ends at the Ende label.
    ''' </summary>
    Private Sub cmdPhasenstrom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPhasenstrom.Click
		Dim Strom As String
        Dim Ergebnis As Integer
        Dim Steuerung As String
        ' Strips the percent sign from the combo text. The cases cover both list layouts built
        ' below: 125 and 75 appear only in the four-entry step lists, and 85, 70 and 35 only in
        ' the six-entry one. Text matching no case leaves Strom at Nothing.
        Select Case cmbPhasenstrom.Text
            Case "125%"
                Strom = "125"
            Case "100%"
                Strom = "100"
            Case "85%"
                Strom = "85"
            Case "75%"
                Strom = "75"
            Case "70%"
                Strom = "70"
            Case "50%"
                Strom = "50"
            Case "35%"
                Strom = "35"
            Case "25%"
                Strom = "25"
        End Select

        Try
            'Port öffnen und Schnittstellenparameter einstellen
            Com.Timeout = 2000
            ' Fixed line settings: 19200 baud, 8 data bits, no parity, 1 stop bit, 4096 buffer
            ' size. Any exception here means nothing further is tried.
            Com.Open(Com.Port, 19200, 8, Rs232.DataParity.Parity_None, Rs232.DataStopBit.StopBit_1, 4096)
        Catch ex As Exception
            ' Language "D" selects the German text and any other value selects the English text.
            ' Chr(13) splits the message over two lines. The OK/Cancel result is not read.
            If Language = "D" Then
                MessageBox.Show("Die angegebene Schnittstelle ist nicht verfügbar!" & Chr(13) & "Bitte überprüfen Sie die Kommunikationseinstellungen.", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            Else
                MessageBox.Show("The specified COM port is not available!" & Chr(13) & "Please check the communication settings.", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            End If
            ' Skips all motor communication; Ende still runs, and its IsOpen check covers the case
            ' where Open failed before the port was opened.
            GoTo Ende
        End Try

        ' A False status leaves the empty Then branch to run, so nothing is sent and control falls
        ' through to Ende.
        If Statusabfrage(Motornummer) = False Then
        Else
            ' The returned code is compared with the type stored in Motor(Motornummer, 0). Each
            ' branch below fires only when the code is recognised and differs from the stored
            ' type. A matching or unrecognised code falls through to the send branch.
            Steuerung = Version_Auslesen(Motornummer)
            ' VB's And evaluates both comparisons, which is harmless here because neither has side
            ' effects.
            If Steuerung = "4I" And Motor(Motornummer, 0).Steuerung <> "PD4-I-V1" Then
                If Language = "D" Then
                    Ergebnis = MessageBox.Show("Aktuelle Motorversion PD4-I-V1" & vbCrLf & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Else
                    Ergebnis = MessageBox.Show("Current controller version is PD4-I-V1" & vbCrLf & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                End If
                ' MessageBox.Show returns a DialogResult. With Option Strict Off it is stored in
                ' an Integer and compared with vbYes, and both "Yes" values are 6.
                If Ergebnis = vbYes Then
                    ' The stored type is updated before the label and the lists are rebuilt, so
                    ' both reflect the new type.
                    Motor(Motornummer, 0).Steuerung = "PD4-I-V1"
                    ' Keeps the main form's motor caption in step with the type just adopted.
                    frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & CStr(Motornummer) & " " & Motor(Motornummer, 0).Steuerung
                    ' Rebuilds the three selection lists to fit the adopted controller. Index 1
                    ' selects the second entry, so the phase current list shows "100%" here, and
                    ' index 3 in the current reduction list (none, 75, 50, 25) selects "25%".
                    cmbSchrittmodus.Items.Clear()
                    cmbSchrittmodus.Items.Add("Vollschritt")
                    cmbSchrittmodus.Items.Add("Halbschritt")
                    cmbSchrittmodus.Items.Add("Viertelschritt")
                    cmbSchrittmodus.Items.Add("Fünftelschritt")
                    cmbSchrittmodus.Items.Add("Achtelschritt")
                    cmbSchrittmodus.Items.Add("Zehntelschritt")
                    cmbSchrittmodus.SelectedIndex = 1
                    cmbPhasenstrom.Items.Clear()
                    cmbPhasenstrom.Items.Add("125%")
                    cmbPhasenstrom.Items.Add("100%")
                    cmbPhasenstrom.Items.Add("75%")
                    cmbPhasenstrom.Items.Add("50%")
                    cmbPhasenstrom.Items.Add("25%")
                    cmbPhasenstrom.SelectedIndex = 1
                    cmbStromabsenkung.Items.Clear()
                    cmbStromabsenkung.Items.Add("keine")
                    cmbStromabsenkung.Items.Add("75%")
                    cmbStromabsenkung.Items.Add("50%")
                    cmbStromabsenkung.Items.Add("25%")
                    cmbStromabsenkung.SelectedIndex = 3
                    ' The phase current is not sent in this branch. The user is asked to press the
                    ' button again, and the next click then passes the version check and reaches
                    ' the send.
                    If Language = "D" Then
                        Ergebnis = MessageBox.Show("Bitte den Phasenstrom erneut senden!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        Ergebnis = MessageBox.Show("Please send the Phase Current again!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Else
                    ' When the user declines, the stored type is kept, nothing is transmitted, and
                    ' the phase current value is left unchanged.
                    If Language = "D" Then
                        Ergebnis = MessageBox.Show("Phasenstrom nicht übernommen!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        Ergebnis = MessageBox.Show("Phase Current not accepted!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            ElseIf Steuerung = "4J" And Motor(Motornummer, 0).Steuerung <> "PD4-I-V2" Then
                If Language = "D" Then
                    Ergebnis = MessageBox.Show("Aktuelle Motorversion PD4-I-V2" & vbCrLf & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Else
                    Ergebnis = MessageBox.Show("Current controller version is PD4-I-V2" & vbCrLf & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                End If
                ' This branch does the same as the first one, for the second code. It uses
                ' identical lists and default selections, and likewise ends without sending.
                If Ergebnis = vbYes Then
                    Motor(Motornummer, 0).Steuerung = "PD4-I-V2"
                    frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & CStr(Motornummer) & " " & Motor(Motornummer, 0).Steuerung
                    cmbSchrittmodus.Items.Clear()
                    cmbSchrittmodus.Items.Add("Vollschritt")
                    cmbSchrittmodus.Items.Add("Halbschritt")
                    cmbSchrittmodus.Items.Add("Viertelschritt")
                    cmbSchrittmodus.Items.Add("Fünftelschritt")
                    cmbSchrittmodus.Items.Add("Achtelschritt")
                    cmbSchrittmodus.Items.Add("Zehntelschritt")
                    cmbSchrittmodus.SelectedIndex = 1
                    cmbPhasenstrom.Items.Clear()
                    cmbPhasenstrom.Items.Add("125%")
                    cmbPhasenstrom.Items.Add("100%")
                    cmbPhasenstrom.Items.Add("75%")
                    cmbPhasenstrom.Items.Add("50%")
                    cmbPhasenstrom.Items.Add("25%")
                    cmbPhasenstrom.SelectedIndex = 1
                    cmbStromabsenkung.Items.Clear()
                    cmbStromabsenkung.Items.Add("keine")
                    cmbStromabsenkung.Items.Add("75%")
                    cmbStromabsenkung.Items.Add("50%")
                    cmbStromabsenkung.Items.Add("25%")
                    cmbStromabsenkung.SelectedIndex = 3
                    If Language = "D" Then
                        Ergebnis = MessageBox.Show("Bitte den Phasenstrom erneut senden!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        Ergebnis = MessageBox.Show("Please send the Phase Current again!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Else
                    If Language = "D" Then
                        Ergebnis = MessageBox.Show("Phasenstrom nicht übernommen!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        Ergebnis = MessageBox.Show("Phase Current not accepted!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            ElseIf Steuerung = "6J" And Motor(Motornummer, 0).Steuerung <> "PD6-I" Then
                If Language = "D" Then
                    Ergebnis = MessageBox.Show("Aktuelle Motorversion PD6-I" & vbCrLf & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Else
                    Ergebnis = MessageBox.Show("Current controller version is PD6-I" & vbCrLf & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                End If
                ' This branch does the same as the first one, for the third code. It uses
                ' identical lists and default selections, and likewise ends without sending.
                If Ergebnis = vbYes Then
                    Motor(Motornummer, 0).Steuerung = "PD6-I"
                    frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & CStr(Motornummer) & " " & Motor(Motornummer, 0).Steuerung
                    cmbSchrittmodus.Items.Clear()
                    cmbSchrittmodus.Items.Add("Vollschritt")
                    cmbSchrittmodus.Items.Add("Halbschritt")
                    cmbSchrittmodus.Items.Add("Viertelschritt")
                    cmbSchrittmodus.Items.Add("Fünftelschritt")
                    cmbSchrittmodus.Items.Add("Achtelschritt")
                    cmbSchrittmodus.Items.Add("Zehntelschritt")
                    cmbSchrittmodus.SelectedIndex = 1
                    cmbPhasenstrom.Items.Clear()
                    cmbPhasenstrom.Items.Add("125%")
                    cmbPhasenstrom.Items.Add("100%")
                    cmbPhasenstrom.Items.Add("75%")
                    cmbPhasenstrom.Items.Add("50%")
                    cmbPhasenstrom.Items.Add("25%")
                    cmbPhasenstrom.SelectedIndex = 1
                    cmbStromabsenkung.Items.Clear()
                    cmbStromabsenkung.Items.Add("keine")
                    cmbStromabsenkung.Items.Add("75%")
                    cmbStromabsenkung.Items.Add("50%")
                    cmbStromabsenkung.Items.Add("25%")
                    cmbStromabsenkung.SelectedIndex = 3
                    If Language = "D" Then
                        Ergebnis = MessageBox.Show("Bitte den Phasenstrom erneut senden!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        Ergebnis = MessageBox.Show("Please send the Phase Current again!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Else
                    If Language = "D" Then
                        Ergebnis = MessageBox.Show("Phasenstrom nicht übernommen!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        Ergebnis = MessageBox.Show("Phase Current not accepted!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            ElseIf Steuerung = "1I" And Motor(Motornummer, 0).Steuerung <> "SMCI21-1" Then
                If Language = "D" Then
                    Ergebnis = MessageBox.Show("Aktuelle Motorversion SMCI21-1" & vbCrLf & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Else
                    Ergebnis = MessageBox.Show("Current controller version is SMCI21-1" & vbCrLf & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                End If
                ' This branch handles the fourth code. Its lists differ from the others, so the
                ' value mapping above must cover their entries as well.
                If Ergebnis = vbYes Then
                    Motor(Motornummer, 0).Steuerung = "SMCI21-1"
                    frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & CStr(Motornummer) & " " & Motor(Motornummer, 0).Steuerung
                    ' This step mode list has five entries, with a sixteenth step in place of the
                    ' fifth and tenth steps. Index 1 still selects the second entry.
                    cmbSchrittmodus.Items.Clear()
                    cmbSchrittmodus.Items.Add("Vollschritt")
                    cmbSchrittmodus.Items.Add("Halbschritt")
                    cmbSchrittmodus.Items.Add("Viertelschritt")
                    cmbSchrittmodus.Items.Add("Achtelschritt")
                    cmbSchrittmodus.Items.Add("Sechzehntelschritt")
                    cmbSchrittmodus.SelectedIndex = 1
                    cmbPhasenstrom.Items.Clear()
                    ' These are six current levels in 15/20/15 steps. With SelectedIndex = 1
                    ' below, the default becomes "85%", not "100%" as in the other branches.
                    cmbPhasenstrom.Items.Add("100%")
                    cmbPhasenstrom.Items.Add("85%")
                    cmbPhasenstrom.Items.Add("70%")
                    cmbPhasenstrom.Items.Add("50%")
                    cmbPhasenstrom.Items.Add("35%")
                    cmbPhasenstrom.Items.Add("25%")
                    cmbPhasenstrom.SelectedIndex = 1
                    cmbStromabsenkung.Items.Clear()
                    cmbStromabsenkung.Items.Add("keine")
                    cmbStromabsenkung.Items.Add("85%")
                    cmbStromabsenkung.Items.Add("70%")
                    cmbStromabsenkung.Items.Add("50%")
                    cmbStromabsenkung.Items.Add("35%")
                    cmbStromabsenkung.Items.Add("25%")
                    ' In this six-entry reduction list (none, 85, 70, 50, 35, 25), index 3 selects
                    ' "50%", whereas the same index gives "25%" in the other lists.
                    cmbStromabsenkung.SelectedIndex = 3
                    If Language = "D" Then
                        Ergebnis = MessageBox.Show("Bitte den Phasenstrom erneut senden!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        Ergebnis = MessageBox.Show("Please send the Phase Current again!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Else
                    If Language = "D" Then
                        Ergebnis = MessageBox.Show("Phasenstrom nicht übernommen!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        Ergebnis = MessageBox.Show("Phase Current not accepted!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            ElseIf Phasenstrom_senden(Motornummer, Strom) = True Then
                ' This runs only when the send reported success. CInt turns the stripped text into
                ' a number: "85%" was mapped to "85" and is stored as 85, so the motor record
                ' never holds a value the controller rejected.
                Motor(Motornummer, 0).Phasenstrom = CInt(Strom)
                ' Refreshes the main form so it shows the phase current just stored.
                frmHauptmenue.DefInstance.Motordaten_anzeigen()
            End If
        End If
' Shared exit for all paths: a failed open, a failed status query, version reconciliation and the
' normal send.
Ende:
        ' The port can be closed here whether or not Open succeeded, because IsOpen is checked
        ' first; leaving it open would make the next click's Open fail.
        If Com.IsOpen = True Then
            Com.Close()
        End If
    End Sub
End Class
