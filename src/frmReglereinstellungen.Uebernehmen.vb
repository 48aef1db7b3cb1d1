' A settings dialog for one motor, chosen by Motornummer. On load it sets every caption in German
' or English and fills the text boxes from the cached Motor entries, and each box's TextChanged
' handler range-checks its text and keeps the last accepted value in a matching i-field. Four
' Transmit buttons each open the serial port, check the drive with Statusabfrage, send one group
' of those i-fields through the *_setzen calls, and copy each accepted value into
' Motor(Motornummer, 0). The Fehler label closes the port on every exit. Closing the form disposes
' the bitmap made in Load and shows the main menu again.
Partial Public Class frmReglereinstellungen
    Inherits System.Windows.Forms.Form

#Region "Vom Windows Form-Designer generierter Code "
#End Region

    Private Sub frmReglereinstellungen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Any Language value other than "D" gets the English captions, so "D" is the only key that
        ' selects German.
        If Language = "D" Then
            lblPolpaarzahl.Text = "Polpaarzahl:"
            lblEncoderstrichzahl.Text = "Encoderstrichzahl"
            lblStromregler.Text = "Stromregler"
            lblStromgrenze.Text = "Stromgrenze:"
            lbl_I_P.Text = "P-Verstärkung:"
            lbl_I_I.Text = "I-Nachstellzeit:"
            lblDrehzahlregler.Text = "Drehzahlregler"
            lblIstwertglättung.Text = "Istwertglättung:"
            lbl_D_P.Text = "P-Verstärkung:"
            lbl_D_I.Text = "I-Nachstellzeit:"
            lblPositionsregler.Text = "Positionsregler"
            lbl_P_P.Text = "P-Verstärkung:"
            lblVorsteuerung.Text = "Vorsteuerung:"
            cmdÜbernehmen.Text = "Übernehmen"
            cmdStromreglerÜbernehmen.Text = "Übernehmen"
            cmdDrehzahlreglerÜbernehmen.Text = "Übernehmen"
            cmdPositionsreglerÜbernehmen.Text = "Übernehmen"

            cmdAuslesen.Text = "Auslesen"
            cmdLöschen.Text = "Löschen"
            lblSchritte.Text = "Schritte:"
            lblEinheitMaximalfrequenz.Text = "U/min"

            lblYAchse.Text = "U/min"

            lblRampe.Text = "Rampe:"
            lblRichtung.Text = "Richtung:"
            ' Clearing first means the combo box holds exactly these two entries, whatever items
            ' it had before Load ran.
            cmbRichtung.Items.Clear()
            cmbRichtung.Items.Add("rechts")
            cmbRichtung.Items.Add("links")
            lblUeberlastgrenze.Text = "Überlastgrenze"
            lblUeberlastdauer.Text = "Überlastdauer"
            cmdUeberlastÜbernehmen.Text = "Übernehmen"
        Else
            lblPolpaarzahl.Text = "Number of pole pairs:"
            lblEncoderstrichzahl.Text = "Number of Enc.-Bars:"
            lblStromregler.Text = "Current Control"
            lblStromgrenze.Text = "Current Limit:"
            lbl_I_P.Text = "Proportional Gain:"
            lbl_I_I.Text = "Integral Gain:"
            lblDrehzahlregler.Text = "Speed Control"
            lblIstwertglättung.Text = "Actual Value Smoothing:"
            lbl_D_P.Text = "Proportional Gain:"
            lbl_D_I.Text = "Integral Gain:"
            lblPositionsregler.Text = "Position Control"
            lbl_P_P.Text = "Proportional Gain:"
            lblVorsteuerung.Text = "Anticipatory Control:"
            cmdÜbernehmen.Text = "Transmit"
            cmdStromreglerÜbernehmen.Text = "Transmit"
            cmdDrehzahlreglerÜbernehmen.Text = "Transmit"
            cmdPositionsreglerÜbernehmen.Text = "Transmit"

            cmdAuslesen.Text = "Readout"
            cmdLöschen.Text = "Clear"
            lblSchritte.Text = "Steps:"
            lblEinheitMaximalfrequenz.Text = "rpm"

            lblYAchse.Text = "rpm"

            lblRampe.Text = "Ramp:"
            lblRichtung.Text = "Direction:"
            cmbRichtung.Items.Clear()
            cmbRichtung.Items.Add("Right")
            cmbRichtung.Items.Add("Left")
            lblUeberlastgrenze.Text = "Overload Limit:"
            lblUeberlastdauer.Text = "Overload Duration:"
            cmdUeberlastÜbernehmen.Text = "Transmit"
        End If

        lblYAchse.Visible = False
        lbl100ms.Visible = False
        lbl200ms.Visible = False
        lbl300ms.Visible = False
        lbl400ms.Visible = False
        lbl500ms.Visible = False



        '*** Textfelder mit den aktuellen Einstellungen belegen ***

        txtStromgrenze.Text = Motor(Motornummer, 0).Stromgrenze.ToString
        ' Setting Text raises TextChanged whenever the new text differs from the old. The handlers
        ' below then check the stored value and copy it into its i-field, so the Transmit buttons
        ' start from the cached settings and not from zero.
        txtPolpaarzahl.Text = Motor(Motornummer, 0).Polpaarzahl.ToString
        txtEncoderstrichzahl.Text = Motor(Motornummer, 0).Encoderstrichzahl.ToString
        txtIstwertglättung.Text = Motor(Motornummer, 0).Istwertglättung.ToString
        txt_I_P.Text = Motor(Motornummer, 0).I_P.ToString
        txt_I_I.Text = Motor(Motornummer, 0).I_I.ToString
        txt_D_P.Text = Motor(Motornummer, 0).D_P.ToString
        txt_D_I.Text = Motor(Motornummer, 0).D_I.ToString
        txt_P_P.Text = Motor(Motornummer, 0).P_P.ToString
        txt_P_V.Text = Motor(Motornummer, 0).P_V.ToString

        ' The motion values come from record Satznummer, while the controller and overload
        ' settings come from record 0, the configuration record.
        txtSchritte.Text = Motor(Motornummer, Satznummer).Schritte.ToString
        txtMaximalfrequenz.Text = Motor(Motornummer, Satznummer).Maximalfrequenz1.ToString
        txtRampe.Text = Motor(Motornummer, Satznummer).Rampe.ToString
        ' Richtung is stored with its German word. The German list can show it directly, but the
        ' English list needs it translated.
        If Language = "D" Then
            cmbRichtung.Text = Motor(Motornummer, Satznummer).Richtung
        Else
            ' Every stored value other than "rechts" is shown as "Left", including an empty
            ' string.
            If Motor(Motornummer, Satznummer).Richtung = "rechts" Then
                cmbRichtung.Text = "Right"
            Else
                cmbRichtung.Text = "Left"
            End If
        End If

        txtUeberlastgrenze.Text = Motor(Motornummer, 0).Ueberlastgrenze.ToString
        txtUeberlastdauer.Text = Motor(Motornummer, 0).Ueberlastdauer.ToString

        ' This resets the plot state. The bitmap is a 504 by 167 pixel, 32-bit ARGB surface, and
        ' the Closed handler must dispose it.
        ErsteWerte = False
        Grafikzähler = 0
        b = New Bitmap(504, 167, Imaging.PixelFormat.Format32bppArgb)
    End Sub

    Private Sub frmReglereinstellungen_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed

        ' This frees the bitmap made in Load. Load and Closed must stay paired, or each open of
        ' the form holds on to one more bitmap.
        b.Dispose()

        ' The main menu is made visible again, so returning to it works however the dialog was
        ' closed.
        frmHauptmenue.DefInstance.Visible = True
    End Sub


    ''' <summary>
    ''' This sends the pole pair count and then the encoder line count. Both values are sent before
    ''' either is cached, so a failure on the encoder line count leaves Motor unchanged even after
    ''' the pole pair count has gone to the drive.
    ''' </summary>
    Private Sub cmdÜbernehmen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdÜbernehmen.Click

        '*** COM-Port öffnen, ... ***

        Try
            ' Every Transmit handler opens the port with the same settings: 19200 baud, 8 data
            ' bits, no parity, 1 stop bit and a 4096-byte buffer.
            Com.Timeout = 2000
            Com.Open(Com.Port, 19200, 8, Rs232.DataParity.Parity_None, Rs232.DataStopBit.StopBit_1, 4096)
        Catch exc As Exception

            If Language = "D" Then
                MessageBox.Show("Die angegebene Schnittstelle ist nicht verfügbar!" & vbCr & "Bitte überprüfen Sie die Kommunikationseinstellungen.", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            Else
                MessageBox.Show("The specified COM port is not available!" & vbCr & "Please check the communication settings.", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            End If

            ' The jump skips every send. At Fehler, Com.IsOpen is checked before closing, so a
            ' port that never opened is not closed.
            GoTo Fehler
        End Try

        '*** Überprüfen, ob Schrittmotoren installiert sind ***

        If Statusabfrage(Motornummer) = False Then
            ' If Statusabfrage returns False, nothing is sent and the cache is left alone.
            GoTo Fehler
        End If

        '*** Daten an den Schrittmotor senden ***

        'Polpaarzahl
        If Polpaarzahl_setzen(Motornummer, iPolpaarzahl.ToString) = False Then
            ' The value sent is the last one the TextChanged handler accepted. If the box is red,
            ' that is the value accepted before the rejected text, not the text on screen.
            GoTo Fehler
        End If

        'Encoderstrichzahl
        If Encoderstrichzahl_setzen(Motornummer, iEncoderstrichzahl.ToString) = False Then
            GoTo Fehler
        End If

        '*** Motor (Satz 0 [Konfiguration]) konfigurieren ***

        Motor(Motornummer, 0).Polpaarzahl = iPolpaarzahl
        ' The cache is written only after both sends have returned True, so Motor records only
        ' values the drive accepted.
        Motor(Motornummer, 0).Encoderstrichzahl = iEncoderstrichzahl

        'COM-Port schließen

        If Com.IsOpen Then Com.Close()

        ' A normal exit closes the port itself and returns here, so the Fehler block runs only
        ' after a failure.
        Exit Sub

Fehler:
        'COM-Port schließen

        If Com.IsOpen Then Com.Close()
    End Sub

    ''' <summary>
    ''' Each TextChanged handler follows one pattern. Text that cannot be converted, or that lies
    ''' outside the allowed range, turns red and leaves the i-field unchanged. Text that is in range
    ''' turns black and is stored. For example, with iPolpaarzahl at 4, typing "12" turns the box
    ''' red and iPolpaarzahl stays 4.
    ''' </summary>
    Private Sub txtPolpaarzahl_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPolpaarzahl.TextChanged
        Try
            ' CInt throws on empty or non-numeric text, and the Catch turns the box red. It rounds
            ' fractions to the nearest whole number, with halves going to the even one, so "2.5"
            ' becomes 2 and is accepted.
            Dim z As Integer = CInt(txtPolpaarzahl.Text)
            If z < 1 Or z > 10 Then
                txtPolpaarzahl.ForeColor = Color.Red
            Else
                txtPolpaarzahl.ForeColor = Color.Black
                ' Only values inside the range reach iPolpaarzahl, so it always holds a number
                ' from 1 to 10.
                iPolpaarzahl = z
            End If
        Catch exc As Exception
            txtPolpaarzahl.ForeColor = Color.Red
        End Try
    End Sub
    Private Sub txtEncoderstrichzahl_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEncoderstrichzahl.TextChanged
        Try
            Dim z As Integer = CInt(txtEncoderstrichzahl.Text)
            ' The encoder line count is accepted from 100 to 10000, both ends included.
            If z < 100 Or z > 10000 Then
                txtEncoderstrichzahl.ForeColor = Color.Red
            Else
                txtEncoderstrichzahl.ForeColor = Color.Black
                iEncoderstrichzahl = z
            End If
        Catch exc As Exception
            txtEncoderstrichzahl.ForeColor = Color.Red
        End Try
    End Sub
    Private Sub txtStromgrenze_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStromgrenze.TextChanged
        Try
            Dim z As Integer = CInt(txtStromgrenze.Text)
            ' The current limit is accepted from 1 to 100. The same value goes to
            ' Stromgrenze_setzen and into the cache.
            If z < 1 Or z > 100 Then
                txtStromgrenze.ForeColor = Color.Red
            Else
                txtStromgrenze.ForeColor = Color.Black
                iStromgrenze = z
            End If
        Catch exc As Exception
            txtStromgrenze.ForeColor = Color.Red
        End Try
    End Sub
    Private Sub txt_I_P_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_I_P.TextChanged
        Try
            Dim z As Integer = CInt(txt_I_P.Text)
            If z < 1 Or z > 255 Then
                txt_I_P.ForeColor = Color.Red
            Else
                txt_I_P.ForeColor = Color.Black
                i_I_P = z
            End If
        Catch exc As Exception
            txt_I_P.ForeColor = Color.Red
        End Try
    End Sub
    Private Sub txt_I_I_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_I_I.TextChanged
        Try
            Dim z As Integer = CInt(txt_I_I.Text)
            If z < 0 Or z > 255 Then
                txt_I_I.ForeColor = Color.Red
            Else
                txt_I_I.ForeColor = Color.Black
                i_I_I = z
            End If
        Catch exc As Exception
            txt_I_I.ForeColor = Color.Red
        End Try
    End Sub
    Private Sub txtIstwertglättung_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIstwertglättung.TextChanged
        Try
            Dim z As Integer = CInt(txtIstwertglättung.Text)
            ' The actual-value smoothing is accepted only from 1 to 16.
            If z < 1 Or z > 16 Then
                txtIstwertglättung.ForeColor = Color.Red
            Else
                txtIstwertglättung.ForeColor = Color.Black
                iIstwertglättung = z
            End If
        Catch exc As Exception
            txtIstwertglättung.ForeColor = Color.Red
        End Try
    End Sub
    Private Sub txt_D_P_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_D_P.TextChanged
        Try
            Dim z As Integer = CInt(txt_D_P.Text)
            ' The speed controller P gain has the same 1 to 255 range as the other P gains.
            If z < 1 Or z > 255 Then
                txt_D_P.ForeColor = Color.Red
            Else
                txt_D_P.ForeColor = Color.Black
                i_D_P = z
            End If
        Catch exc As Exception
            txt_D_P.ForeColor = Color.Red
        End Try
    End Sub
    Private Sub txt_D_I_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_D_I.TextChanged
        Try
            Dim z As Integer = CInt(txt_D_I.Text)
            If z < 0 Or z > 255 Then
                txt_D_I.ForeColor = Color.Red
            Else
                txt_D_I.ForeColor = Color.Black
                i_D_I = z
            End If
        Catch exc As Exception
            txt_D_I.ForeColor = Color.Red
        End Try
    End Sub
    Private Sub txt_P_P_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_P_P.TextChanged
        Try
            Dim z As Integer = CInt(txt_P_P.Text)
            ' The position controller P gain is accepted from 1 to 255.
            If z < 1 Or z > 255 Then
                txt_P_P.ForeColor = Color.Red
            Else
                txt_P_P.ForeColor = Color.Black
                i_P_P = z
            End If
        Catch exc As Exception
            txt_P_P.ForeColor = Color.Red
        End Try
    End Sub
    Private Sub txt_P_V_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_P_V.TextChanged
        Try
            Dim z As Integer = CInt(txt_P_V.Text)
            ' The feed-forward value is accepted from 0 to 100, the only 0 to 100 range among the
            ' gains.
            If z < 0 Or z > 100 Then
                txt_P_V.ForeColor = Color.Red
            Else
                txt_P_V.ForeColor = Color.Black
                i_P_V = z
            End If
        Catch exc As Exception
            txt_P_V.ForeColor = Color.Red
        End Try
    End Sub

    Private Sub cmdStromreglerÜbernehmen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStromreglerÜbernehmen.Click

        '*** COM-Port öffnen, ... ***

        Try
            Com.Timeout = 2000
            Com.Open(Com.Port, 19200, 8, Rs232.DataParity.Parity_None, Rs232.DataStopBit.StopBit_1, 4096)
        Catch exc As Exception

            If Language = "D" Then
                MessageBox.Show("Die angegebene Schnittstelle ist nicht verfügbar!" & vbCr & "Bitte überprüfen Sie die Kommunikationseinstellungen.", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            Else
                MessageBox.Show("The specified COM port is not available!" & vbCr & "Please check the communication settings.", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            End If

            GoTo Fehler
        End Try

        '*** Überprüfen, ob Schrittmotoren installiert sind ***

        If Statusabfrage(Motornummer) = False Then
            GoTo Fehler
        End If

        '*** Daten an den Schrittmotor senden ***

        'Stromgrenze
        If Stromgrenze_setzen(Motornummer, iStromgrenze.ToString) = False Then
            ' A failed current limit send jumps out before either gain is sent.
            GoTo Fehler
        End If

        '*** Motor (Satz 0 [Konfiguration]) konfigurieren ***
        Motor(Motornummer, 0).Stromgrenze = iStromgrenze

        'I-P
        If I_P_setzen(Motornummer, i_I_P.ToString) = False Then
            GoTo Fehler
        End If
        ' A successful send updates only this field, so the cache matches what the drive has
        ' accepted up to this point.
        Motor(Motornummer, 0).I_P = i_I_P

        'I-I
        If I_I_setzen(Motornummer, i_I_I.ToString) = False Then
            GoTo Fehler
        End If
        Motor(Motornummer, 0).I_I = i_I_I

        'COM-Port schließen

        If Com.IsOpen Then Com.Close()

        Exit Sub

Fehler:
        'COM-Port schließen

        If Com.IsOpen Then Com.Close()
    End Sub

    Private Sub cmdDrehzahlreglerÜbernehmen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDrehzahlreglerÜbernehmen.Click

        '*** COM-Port öffnen, ... ***

        Try
            Com.Timeout = 2000
            Com.Open(Com.Port, 19200, 8, Rs232.DataParity.Parity_None, Rs232.DataStopBit.StopBit_1, 4096)
        Catch exc As Exception

            If Language = "D" Then
                MessageBox.Show("Die angegebene Schnittstelle ist nicht verfügbar!" & vbCr & "Bitte überprüfen Sie die Kommunikationseinstellungen.", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            Else
                MessageBox.Show("The specified COM port is not available!" & vbCr & "Please check the communication settings.", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            End If

            GoTo Fehler
        End Try

        '*** Überprüfen, ob Schrittmotoren installiert sind ***

        If Statusabfrage(Motornummer) = False Then
            GoTo Fehler
        End If

        '*** Daten an den Schrittmotor senden ***

        'Istwertglättung
        If Istwertglättung_setzen(Motornummer, iIstwertglättung.ToString) = False Then
            GoTo Fehler
        End If

        '*** Motor (Satz 0 [Konfiguration]) konfigurieren ***
        Motor(Motornummer, 0).Istwertglättung = iIstwertglättung

        'D-P
        If D_P_setzen(Motornummer, i_D_P.ToString) = False Then
            ' If this send fails, the smoothing value is already sent and cached, but neither gain
            ' of this group changes.
            GoTo Fehler
        End If
        Motor(Motornummer, 0).D_P = i_D_P

        'D-I
        If D_I_setzen(Motornummer, i_D_I.ToString) = False Then
            GoTo Fehler
        End If
        Motor(Motornummer, 0).D_I = i_D_I

        'COM-Port schließen

        If Com.IsOpen Then Com.Close()

        Exit Sub

Fehler:
        'COM-Port schließen

        If Com.IsOpen Then Com.Close()
    End Sub

    ''' <summary>
    ''' This sends the position controller P gain and then the feed-forward value, caching each
    ''' after its own send succeeds. If the feed-forward send fails, the new P gain stays sent and
    ''' cached.
    ''' </summary>
    Private Sub cmdPositionsreglerÜbernehmen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPositionsreglerÜbernehmen.Click

        '*** COM-Port öffnen, ... ***

        Try
            Com.Timeout = 2000
            Com.Open(Com.Port, 19200, 8, Rs232.DataParity.Parity_None, Rs232.DataStopBit.StopBit_1, 4096)
        Catch exc As Exception

            If Language = "D" Then
                MessageBox.Show("Die angegebene Schnittstelle ist nicht verfügbar!" & vbCr & "Bitte überprüfen Sie die Kommunikationseinstellungen.", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            Else
                MessageBox.Show("The specified COM port is not available!" & vbCr & "Please check the communication settings.", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            End If

            GoTo Fehler
        End Try

        '*** Überprüfen, ob Schrittmotoren installiert sind ***

        If Statusabfrage(Motornummer) = False Then
            GoTo Fehler
        End If

        '*** Daten an den Schrittmotor senden ***

        'P-P
        If P_P_setzen(Motornummer, i_P_P.ToString) = False Then
            GoTo Fehler
        End If
        '*** Motor (Satz 0 [Konfiguration]) konfigurieren ***
        Motor(Motornummer, 0).P_P = i_P_P

        'P-V
        If P_V_setzen(Motornummer, i_P_V.ToString) = False Then
            GoTo Fehler
        End If

        '*** Motor (Satz 0 [Konfiguration]) konfigurieren ***
        Motor(Motornummer, 0).P_V = i_P_V

        'COM-Port schließen

        If Com.IsOpen Then Com.Close()

        Exit Sub

Fehler:
        'COM-Port schließen

        If Com.IsOpen Then Com.Close()
    End Sub

    ''' <summary>
    ''' The main menu's motor data display is refreshed before the form closes, so it shows the
    ''' cached values changed here. Me.Close then raises Closed, which disposes the bitmap and shows
    ''' the main menu.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        frmHauptmenue.DefInstance.Motordaten_anzeigen()
        Me.Close()
    End Sub

End Class
