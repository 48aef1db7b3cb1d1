' Sends the current reduction chosen in the form to the selected motor over the serial port and
' keeps the stored controller type in line with the version the device reports. The click handler
' first turns the combo box text into a percent string. It then opens Com, checks the motor with
' Statusabfrage and reads its version code with Version_Auslesen, and only after that calls
' Stromabsenkung_senden. When one of four known codes disagrees with Motor(Motornummer,
' 0).Steuerung, it offers to switch the stored type, refills the step mode, phase current and
' reduction lists for that controller and asks for a resend, without sending in that pass. All
' paths end at the label Fehler, which closes the port if it is open.
Imports System.IO.Ports
Imports VB = Microsoft.VisualBasic

Partial Public Class frmInbetriebnahme
    Inherits System.Windows.Forms.Form

#Region "Global Declarations"
    '*****************************************************************
    'Lbl Motornummer des MDI kann das Label nicht ansprechen,deshalb hier
#End Region

#Region "Stromabsenkung"
    '*********************************************************************
    'cmdStromabsenkung_Click
    '*********************************************************************
    'Sendet die Stromabsenkung an den Motor
    '*********************************************************************
    Private Sub cmdStromabsenkung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStromabsenkung.Click
        ' Despite the int prefix this holds the percent as text; it is converted to a number only
        ' after a successful send.
        Dim intStromabsenkung As String
        ' Matches the exact display text of the combo box, so each label must match a Case here,
        ' e.g. "70%" gives "70". Both "keine" and "Off" map to "100", so no reduction is sent as
        ' full current.
        Select Case cmbStromabsenkung.Text
            Case "keine"
                intStromabsenkung = "100"
            Case "Off"
                intStromabsenkung = "100"
            Case "85%"
                intStromabsenkung = "85"
            Case "75%"
                intStromabsenkung = "75"
            Case "70%"
                intStromabsenkung = "70"
            Case "50%"
                intStromabsenkung = "50"
            Case "35%"
                intStromabsenkung = "35"
            Case "25%"
                intStromabsenkung = "25"
        End Select


        Try
            ' The timeout is set before the port is opened.
            Com.Timeout = 2000
            ' Opens the port stored in Com.Port at 19200 baud, 8 data bits, no parity and one stop
            ' bit.
            Com.Open(Com.Port, 19200, 8, Rs232.DataParity.Parity_None, Rs232.DataStopBit.StopBit_1, 4096)
        Catch CException As System.Exception
            ' Language "D" selects the German text; any other value shows English. The same choice
            ' is repeated for every message in this handler.
            If Language = "D" Then
                System.Windows.Forms.MessageBox.Show("Die angegebene Schnittstelle ist nicht verfügbar!" + Chr(13) + "Bitte überprüfen Sie die Kommunikationseinstellungen.", _
                         "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            Else
                System.Windows.Forms.MessageBox.Show("The specified COM port is not available!" + Chr(13) + "Please check the communication settings.", _
                         "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            End If
            ' Leaves through Fehler whichever button is pressed, because the dialog result is not
            ' read.
            GoTo Fehler
        End Try
        ' A failed status query ends the click before the version is read or anything is sent.
        If Statusabfrage(Motornummer) = False Then GoTo Fehler
        Dim Version As String
        Dim Antwort As Integer
        ' Version is a short code from the device; only "4I", "4J", "6J" and "1I" are compared
        ' below.
        Version = Version_Auslesen(Motornummer)
        ' Each branch fires only when the reported code names a different controller than the
        ' stored one. For example, a reply "4J" with a stored "PD4-I-V1" takes the "4J" branch. A
        ' matching or unknown code skips all four branches and goes on to send.
        If Version = "4I" And Motor(Motornummer, 0).Steuerung <> "PD4-I-V1" Then
            If Language = "D" Then
                Antwort = System.Windows.Forms.MessageBox.Show("Aktuelle Motorversion PD4-I-V1" + Chr(13) + Chr(10) + "Version ändern?", _
                         "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                Antwort = System.Windows.Forms.MessageBox.Show("Current controller version is PD4-I-V1" + Chr(13) + Chr(10) + "Change version?", _
                         "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If
            ' The Yes/No result is compared with vbYes; any other answer takes the Else branch.
            If Antwort = vbYes Then
                ' Changes the shared motor record, so other code reading Steuerung sees the new
                ' type. The main menu label is rewritten to match.
                Motor(Motornummer, 0).Steuerung = "PD4-I-V1"
                'Label "Motornummer"
                frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                'ComboBox "Schrittmodus"
                cmbSchrittmodus.Items.Clear()
                ' The PD4-I-V1 step modes are six entries. Index 1 selects "Halbschritt".
                cmbSchrittmodus.Items.Add("Vollschritt")
                cmbSchrittmodus.Items.Add("Halbschritt")
                cmbSchrittmodus.Items.Add("Viertelschritt")
                cmbSchrittmodus.Items.Add("Fünftelschritt")
                cmbSchrittmodus.Items.Add("Achtelschritt")
                cmbSchrittmodus.Items.Add("Zehntelschritt")
                cmbSchrittmodus.SelectedIndex = 1
                'ComboBox Phasenstrom
                cmbPhasenstrom.Items.Clear()
                ' Five phase currents from 125% down to 25%. Index 1 selects "100%".
                cmbPhasenstrom.Items.Add("125%")
                cmbPhasenstrom.Items.Add("100%")
                cmbPhasenstrom.Items.Add("75%")
                cmbPhasenstrom.Items.Add("50%")
                cmbPhasenstrom.Items.Add("25%")
                cmbPhasenstrom.SelectedIndex = 1
                'ComboBox Stromabsenkung
                cmbStromabsenkung.Items.Clear()
                ' The reduction list is rebuilt here, so the user's previous choice is lost.
                cmbStromabsenkung.Items.Add("keine")
                cmbStromabsenkung.Items.Add("75%")
                cmbStromabsenkung.Items.Add("50%")
                cmbStromabsenkung.Items.Add("25%")
                ' Index 3 selects "25%" in this four-entry list.
                cmbStromabsenkung.SelectedIndex = 3
                'Text am Bildschirm
                If Language = "D" Then
                    ' Only an information prompt; nothing is sent, and the user must click again
                    ' with the refilled list.
                    Antwort = System.Windows.Forms.MessageBox.Show("Bitte die Stromabsenkung erneut senden!", _
                             "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    Antwort = System.Windows.Forms.MessageBox.Show("Please send the Current Reduction again!", _
                             "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            Else
                ' Declining leaves the stored type and all lists unchanged and sends nothing.
                If Language = "D" Then
                    Antwort = System.Windows.Forms.MessageBox.Show("Stromabsenkung nicht übernommen!", _
                             "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    Antwort = System.Windows.Forms.MessageBox.Show("Current Reduction not accepted!", _
                             "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
            ' Every mismatch path, Yes or No, leaves without sending.
            GoTo Fehler
        ElseIf Version = "4J" And Motor(Motornummer, 0).Steuerung <> "PD4-I-V2" Then
            If Language = "D" Then
                Antwort = System.Windows.Forms.MessageBox.Show("Aktuelle Motorversion PD4-I-V2" + Chr(13) + Chr(10) + "Version ändern?", _
                         "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                Antwort = System.Windows.Forms.MessageBox.Show("Current controller version is PD4-I-V2" + Chr(13) + Chr(10) + "Change version?", _
                         "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If
            If Antwort = vbYes Then
                Motor(Motornummer, 0).Steuerung = "PD4-I-V2"
                'Label "Motornummer"
                frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                'ComboBox "Schrittmodus"
                cmbSchrittmodus.Items.Clear()
                ' Same six step modes as for PD4-I-V1. Index 1 selects "Halbschritt".
                cmbSchrittmodus.Items.Add("Vollschritt")
                cmbSchrittmodus.Items.Add("Halbschritt")
                cmbSchrittmodus.Items.Add("Viertelschritt")
                cmbSchrittmodus.Items.Add("Fünftelschritt")
                cmbSchrittmodus.Items.Add("Achtelschritt")
                cmbSchrittmodus.Items.Add("Zehntelschritt")
                cmbSchrittmodus.SelectedIndex = 1
                'ComboBox Phasenstrom
                cmbPhasenstrom.Items.Clear()
                ' Same five phase currents. Index 1 selects "100%".
                cmbPhasenstrom.Items.Add("125%")
                cmbPhasenstrom.Items.Add("100%")
                cmbPhasenstrom.Items.Add("75%")
                cmbPhasenstrom.Items.Add("50%")
                cmbPhasenstrom.Items.Add("25%")
                cmbPhasenstrom.SelectedIndex = 1
                'ComboBox Stromabsenkung
                cmbStromabsenkung.Items.Clear()
                cmbStromabsenkung.Items.Add("keine")
                cmbStromabsenkung.Items.Add("75%")
                cmbStromabsenkung.Items.Add("50%")
                cmbStromabsenkung.Items.Add("25%")
                ' Index 3 selects "25%" from the four reduction entries.
                cmbStromabsenkung.SelectedIndex = 3
                'Text am Bildschirm
                If Language = "D" Then
                    Antwort = System.Windows.Forms.MessageBox.Show("Bitte die Stromabsenkung erneut senden!", _
                             "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    Antwort = System.Windows.Forms.MessageBox.Show("Please send the Current Reduction again!", _
                             "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            Else
                If Language = "D" Then
                    Antwort = System.Windows.Forms.MessageBox.Show("Stromabsenkung nicht übernommen!", _
                             "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    Antwort = System.Windows.Forms.MessageBox.Show("Current Reduction not accepted!", _
                             "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
            ' Leaves without sending, as in the other mismatch branches.
            GoTo Fehler
        ElseIf Version = "6J" And Motor(Motornummer, 0).Steuerung <> "PD6-I" Then
            If Language = "D" Then
                Antwort = System.Windows.Forms.MessageBox.Show("Aktuelle Motorversion PD6-I" + Chr(13) + Chr(10) + "Version ändern?", _
                         "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                Antwort = System.Windows.Forms.MessageBox.Show("Current controller version is PD6-I" + Chr(13) + Chr(10) + "Change version?", _
                         "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If
            If Antwort = vbYes Then
                Motor(Motornummer, 0).Steuerung = "PD6-I"
                'Label "Motornummer"
                frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                'ComboBox "Schrittmodus"
                cmbSchrittmodus.Items.Clear()
                ' Six step modes, identical to the PD4 lists.
                cmbSchrittmodus.Items.Add("Vollschritt")
                cmbSchrittmodus.Items.Add("Halbschritt")
                cmbSchrittmodus.Items.Add("Viertelschritt")
                cmbSchrittmodus.Items.Add("Fünftelschritt")
                cmbSchrittmodus.Items.Add("Achtelschritt")
                cmbSchrittmodus.Items.Add("Zehntelschritt")
                cmbSchrittmodus.SelectedIndex = 1
                'ComboBox Phasenstrom
                cmbPhasenstrom.Items.Clear()
                cmbPhasenstrom.Items.Add("125%")
                cmbPhasenstrom.Items.Add("100%")
                cmbPhasenstrom.Items.Add("75%")
                cmbPhasenstrom.Items.Add("50%")
                cmbPhasenstrom.Items.Add("25%")
                cmbPhasenstrom.SelectedIndex = 1
                'ComboBox Stromabsenkung
                cmbStromabsenkung.Items.Clear()
                cmbStromabsenkung.Items.Add("keine")
                cmbStromabsenkung.Items.Add("75%")
                cmbStromabsenkung.Items.Add("50%")
                cmbStromabsenkung.Items.Add("25%")
                ' Index 3 again selects "25%".
                cmbStromabsenkung.SelectedIndex = 3
                'Text am Bildschirm
                If Language = "D" Then
                    Antwort = System.Windows.Forms.MessageBox.Show("Bitte die Stromabsenkung erneut senden!", _
                             "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    Antwort = System.Windows.Forms.MessageBox.Show("Please send the Current Reduction again!", _
                             "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            Else
                If Language = "D" Then
                    Antwort = System.Windows.Forms.MessageBox.Show("Stromabsenkung nicht übernommen!", _
                             "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    Antwort = System.Windows.Forms.MessageBox.Show("Current Reduction not accepted!", _
                             "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
            ' No send in this pass.
            GoTo Fehler
        ElseIf Version = "1I" And Motor(Motornummer, 0).Steuerung <> "SMCI21-1" Then
            If Language = "D" Then
                Antwort = System.Windows.Forms.MessageBox.Show("Aktuelle Motorversion SMCI21-1" + Chr(13) + Chr(10) + "Version ändern?", _
                         "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                Antwort = System.Windows.Forms.MessageBox.Show("Current controller version is SMCI21-1" + Chr(13) + Chr(10) + "Change version?", _
                         "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If
            If Antwort = vbYes Then
                Motor(Motornummer, 0).Steuerung = "SMCI21-1"
                'Label "Motornummer"
                frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                'ComboBox "Schrittmodus"
                cmbSchrittmodus.Items.Clear()
                ' Only five step modes: no fifth or tenth step, plus a sixteenth step. Index 1
                ' still selects "Halbschritt".
                cmbSchrittmodus.Items.Add("Vollschritt")
                cmbSchrittmodus.Items.Add("Halbschritt")
                cmbSchrittmodus.Items.Add("Viertelschritt")
                cmbSchrittmodus.Items.Add("Achtelschritt")
                cmbSchrittmodus.Items.Add("Sechzehntelschritt")
                cmbSchrittmodus.SelectedIndex = 1
                'ComboBox Phasenstrom
                cmbPhasenstrom.Items.Clear()
                ' Six phase currents starting at 100%, so index 1 selects "85%" here instead of
                ' "100%".
                cmbPhasenstrom.Items.Add("100%")
                cmbPhasenstrom.Items.Add("85%")
                cmbPhasenstrom.Items.Add("70%")
                cmbPhasenstrom.Items.Add("50%")
                cmbPhasenstrom.Items.Add("35%")
                cmbPhasenstrom.Items.Add("25%")
                cmbPhasenstrom.SelectedIndex = 1
                'ComboBox Stromabsenkung
                cmbStromabsenkung.Items.Clear()
                ' Six reduction entries. Each label ("85%", "70%", "35%" and so on) has a Case in
                ' the mapping above.
                cmbStromabsenkung.Items.Add("keine")
                cmbStromabsenkung.Items.Add("85%")
                cmbStromabsenkung.Items.Add("70%")
                cmbStromabsenkung.Items.Add("50%")
                cmbStromabsenkung.Items.Add("35%")
                cmbStromabsenkung.Items.Add("25%")
                ' In this list index 3 selects "50%", not "25%" as in the other branches.
                cmbStromabsenkung.SelectedIndex = 3
                'Text am Bildschirm
                If Language = "D" Then
                    Antwort = System.Windows.Forms.MessageBox.Show("Bitte die Stromabsenkung erneut senden!", _
                             "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    Antwort = System.Windows.Forms.MessageBox.Show("Please send the Current Reduction again!", _
                             "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            Else
                If Language = "D" Then
                    Antwort = System.Windows.Forms.MessageBox.Show("Stromabsenkung nicht übernommen!", _
                             "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    Antwort = System.Windows.Forms.MessageBox.Show("Current Reduction not accepted!", _
                             "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
            ' Leaves without sending, like the other three branches.
            GoTo Fehler
        End If

        ' Reached only when no mismatch branch ran. A False result skips storing the value, so the
        ' motor record keeps its previous reduction.
        If Stromabsenkung_senden(Motornummer, intStromabsenkung) = False Then
            GoTo Fehler
        End If
        ' Stores the numeric value only after a successful send, e.g. "85%" becomes "85", then 85.
        Motor(Motornummer, 0).Stromabsenkung = CInt(intStromabsenkung)

' Common exit for success, errors and version mismatches alike.
Fehler:
        ' Close is called only when IsOpen reports the port open, e.g. not after Open itself
        ' failed.
        If Com.IsOpen Then
            Com.Close()
        End If
    End Sub
#End Region


End Class
