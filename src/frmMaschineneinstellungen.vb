''' <summary>
''' Settings dialog for motor Motornummer. Load copies Motor(Motornummer, 0) into the controls. OK
''' validates and stores the values back, refreshes the main form and, when the port opened, sends
''' backlash and step angle to the controller.
''' </summary>
Public Class frmMaschineneinstellungen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Cancel stores nothing, because Motor(Motornummer, 0) is changed only in cmdOK_Click.
    ''' </summary>
    Private Sub cmdAbbrechen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAbbrechen.Click
        ' Closing raises the Closed event, so frmMaschineneinstellungen_Closed makes the main menu
        ' visible again. This path never opens the port. Only cmdOK_Click opens Com, and it closes
        ' the port itself before each of its Exit Sub returns and at its Ende label.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs on every path that closes the dialog, so the main menu becomes visible again whichever
    ''' way the dialog ends. The Exit Sub paths in cmdOK_Click leave the dialog open and do not
    ''' reach this.
    ''' </summary>
    Private Sub frmMaschineneinstellungen_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        ' The handler changes visibility only and refreshes no values. The main form's fields are
        ' rewritten earlier in cmdOK_Click, and only on the storing path. After Cancel, or after
        ' No on an accept prompt, the main form shows what it showed before the dialog opened.
        frmHauptmenue.DefInstance.Visible = True
    End Sub

    ''' <summary>
    ''' The handler also runs when Load assigns the stored backlash to txtUmkehrspiel.Text. A stored
    ''' value outside 0 to 65535 therefore shows red as soon as the dialog opens, not only after the
    ''' user types.
    ''' </summary>
    Private Sub txtUmkehrspiel_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUmkehrspiel.TextChanged
        Try
            ' The colour is reset to black before parsing, so correcting a bad entry clears the
            ' red. Each keystroke re-evaluates the whole text, and only the range test or the
            ' Catch below can make it red again.
            txtUmkehrspiel.ForeColor = Color.Black
            ' Checkdouble is used only for the range test and is then discarded. The value that
            ' gets stored comes from a separate Integer conversion in cmdOK_Click, so an entry
            ' with a fraction can stay black here but is stored rounded to a whole step.
            Dim Checkdouble As Double
            ' The parse uses the current culture. Empty text or letters throw, and the Catch turns
            ' the field red.
            Checkdouble = CType(txtUmkehrspiel.Text, Double)
            ' This changes the colour only; OK is not blocked. The accepted range is 0 to 65535
            ' inclusive. An entry such as 70000 turns red, but cmdOK_Click still stores it as an
            ' Integer.
            If Checkdouble < 0 Or Checkdouble > 65535 Then ' Bereich prüfen
                ' Both limits are inclusive. For example, 0 and 65535 stay black, while -1 and
                ' 65536 turn red.
                txtUmkehrspiel.ForeColor = Color.Red
            End If
        Catch ex As Exception
            ' Every exception type is caught here, so a failed parse never leaves this TextChanged
            ' handler. The text stays as typed and only its colour changes.
            txtUmkehrspiel.ForeColor = Color.Red
        End Try
    End Sub

    ''' <summary>
    ''' Like the backlash handler, this runs whenever the text changes. That includes Load and the
    ''' three unit handlers writing the stored feed constant into the box, so the colour always
    ''' reflects the current text, typed or loaded.
    ''' </summary>
    Private Sub txtVorschubkonstante_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtVorschubkonstante.TextChanged
        Try
            ' The colour is set to black first, so after this event only a negative value or
            ' unparsable text leaves the field red.
            txtVorschubkonstante.ForeColor = Color.Black
            Dim Checkdouble As Double
            ' This is the same current-culture CType conversion that cmdOK_Click uses on this
            ' text, so any text that parses here also parses there. Under a German culture, for
            ' example, "12,5" gives 12.5 in both places.
            Checkdouble = CType(txtVorschubkonstante.Text, Double)
            ' Zero stays black here, yet cmdOK_Click requires a feed constant greater than 0.
            If Checkdouble < 0 Then ' Bereich prüfen
                ' There is no upper bound. For example, 100000 stays black and -1 turns red.
                txtVorschubkonstante.ForeColor = Color.Red
            End If
        Catch ex As Exception
            ' Unparsable text turns red here. On OK, the same text makes cmdOK_Click show the
            ' invalid-feed-rate warning and return, but only when at least one of the three units
            ' uses mm, because only those cases read this box.
            txtVorschubkonstante.ForeColor = Color.Red
        End Try
    End Sub

    ''' <summary>
    ''' The handler runs both when the user types and when Load or
    ''' chkGetriebeuntersetzung_CheckedChanged writes the stored reduction into the box.
    ''' </summary>
    Private Sub txtGetriebeuntersetzung_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGetriebeuntersetzung.TextChanged
        Try
            ' The colour is set to black first, as in the other two validators. Whether the box is
            ' visible makes no difference here, because cmdOK_Click reads it only while
            ' chkGetriebeuntersetzung is ticked.
            txtGetriebeuntersetzung.ForeColor = Color.Black
            Dim Checkdouble As Double
            Checkdouble = CType(txtGetriebeuntersetzung.Text, Double)
            ' Zero stays black here; cmdOK_Click treats zero or less as no gearbox rather than as
            ' an error.
            If Checkdouble < 0 Then ' Bereich prüfen
                ' For example, "-1" turns red, while "0" and "3" stay black. Of these, only "3" is
                ' stored as a reduction by cmdOK_Click.
                txtGetriebeuntersetzung.ForeColor = Color.Red
            End If
        Catch ex As Exception
            ' Unparsable text turns red here. cmdOK_Click rejects it with the
            ' invalid-gear-reduction warning only while the check box is ticked, and ignores it
            ' otherwise.
            txtGetriebeuntersetzung.ForeColor = Color.Red
        End Try
    End Sub

    ''' <summary>
    ''' Load rebuilds every item list in the current language, replacing the designer's German
    ''' lists. The item texts are the exact strings cmdOK_Click matches in its Select Case
    ''' statements, so both must change together.
    ''' </summary>
    Private Sub frmMaschineneinstellungen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Language:
        If Language = "D" Then
            ' The German branch sets the label and button captions to fixed literals. The OK
            ' button's caption is not set in either language branch, so it keeps its designer
            ' text.
            lblAnzeigeStrecke.Text = "Anzeige der Wegstrecke in:"
            lblAnzeigeGeschwindigkeit.Text = "Anzeige der Geschwindigkeit in:"
            lblAnzeigeZählerstand.Text = "Anzeige des Zählerstandes in:"
            lblUmkehrspiel.Text = "Umkehrspiel:"
            ' "Schr." is the unit beside the backlash box. The backlash is always entered in
            ' steps, whatever the display units chosen below.
            lblEinheitUmkehrspiel.Text = "Schr."
            lblVorschubkonstante.Text = "Vorschubkonstante:"
            lblVorschubkonstanteEinheit.Text = "mm/U"
            chkGetriebeuntersetzung.Text = "Getriebeuntersetzung:"
            lblMotorschrittwinkel.Text = "Motorschrittwinkel:"
            ' The cancel button is the only button whose caption is translated.
            cmdAbbrechen.Text = "Abbrechen"

            ' These German items must stay identical to the cases in cmdOK_Click, for example
            ' "Schritten" and "0,9°/Schritt".
            cmbEinheitStrecke.Items.Clear()
            cmbEinheitStrecke.Items.Add("Schritten")
            cmbEinheitStrecke.Items.Add("Grad")
            cmbEinheitStrecke.Items.Add("mm")
            cmbEinheitGeschwindigkeit.Items.Clear()
            ' "Hz" and "mm/s" are identical in both languages. cmdOK_Click and the three unit
            ' handlers can therefore test these two texts without checking Language.
            cmbEinheitGeschwindigkeit.Items.Add("Hz")
            cmbEinheitGeschwindigkeit.Items.Add("U/min")
            cmbEinheitGeschwindigkeit.Items.Add("mm/s")
            cmbEinheitZähler.Items.Clear()
            cmbEinheitZähler.Items.Add("Schritten")
            cmbEinheitZähler.Items.Add("Grad")
            cmbEinheitZähler.Items.Add("mm")
            cmbMotorSchrittwinkel.Items.Clear()
            ' The item order is for display only. Load, cmdOK_Click and the unit handlers all work
            ' through Text and never through SelectedIndex, so reordering the items changes
            ' nothing else.
            cmbMotorSchrittwinkel.Items.Add("0,9°/Schritt")
            cmbMotorSchrittwinkel.Items.Add("1,8°/Schritt")
            cmbMotorSchrittwinkel.Items.Add("3,75°/Schritt")
            cmbMotorSchrittwinkel.Items.Add("7,5°/Schritt")
            cmbMotorSchrittwinkel.Items.Add("15°/Schritt")
            cmbMotorSchrittwinkel.Items.Add("18°/Schritt")
        Else
            ' The English branch mirrors the German one caption for caption, so a new caption has
            ' to be set in both branches.
            lblAnzeigeStrecke.Text = "Display of the distance in:"
            lblAnzeigeGeschwindigkeit.Text = "Display of the speed in:"
            lblAnzeigeZählerstand.Text = "Display of the counterreading in:"
            lblUmkehrspiel.Text = "reverse clearance:"
            lblEinheitUmkehrspiel.Text = "steps"
            lblVorschubkonstante.Text = "feed rate:"
            lblVorschubkonstanteEinheit.Text = "mm/rev"
            chkGetriebeuntersetzung.Text = "gear reduction:"
            lblMotorschrittwinkel.Text = "step angle:"
            ' This is the English cancel caption. The English lists below replace the German items
            ' just as the German branch replaces the designer's items.
            cmdAbbrechen.Text = "Cancel"

            ' These English items must stay identical to the cases in cmdOK_Click, for example
            ' "steps" and "0.9°/step".
            cmbEinheitStrecke.Items.Clear()
            cmbEinheitStrecke.Items.Add("steps")
            cmbEinheitStrecke.Items.Add("degree")
            cmbEinheitStrecke.Items.Add("mm")
            cmbEinheitGeschwindigkeit.Items.Clear()
            cmbEinheitGeschwindigkeit.Items.Add("Hz")
            cmbEinheitGeschwindigkeit.Items.Add("rpm")
            cmbEinheitGeschwindigkeit.Items.Add("mm/s")
            cmbEinheitZähler.Items.Clear()
            cmbEinheitZähler.Items.Add("steps")
            cmbEinheitZähler.Items.Add("degree")
            cmbEinheitZähler.Items.Add("mm")
            cmbMotorSchrittwinkel.Items.Clear()
            cmbMotorSchrittwinkel.Items.Add("0.9°/step")
            cmbMotorSchrittwinkel.Items.Add("1.8°/step")
            cmbMotorSchrittwinkel.Items.Add("3.75°/step")
            cmbMotorSchrittwinkel.Items.Add("7.5°/step")
            cmbMotorSchrittwinkel.Items.Add("15°/step")
            ' The six English angles come in the same order as the German list. cmdOK_Click
            ' handles the twelve texts in ten cases, because "15" and "18" need no decimal
            ' separator and share one case across both languages.
            cmbMotorSchrittwinkel.Items.Add("18°/step")
        End If
        ' Motornummer ausgeben:

        lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung

        ' Einheiten:
        Select Case Motor(Motornummer, 0).EinheitSchritte
            ' The stored unit strings "Schritte", "Grad" and "mm" are the same in both languages;
            ' the combo gets the display text of the current language. Setting Text selects the
            ' matching item and raises cmbEinheitStrecke_SelectedIndexChanged.
            Case "Schritte"
                If Language = "D" Then
                    cmbEinheitStrecke.Text = "Schritten"
                Else
                    cmbEinheitStrecke.Text = "steps"
                End If
                ' Only the distance unit is known at this point. The speed and counter checks
                ' below can show these controls again. Setting the other combos' Text also raises
                ' their SelectedIndexChanged handlers, which recompute the visibility from all
                ' three units.
                lblVorschubkonstante.Visible = False
                txtVorschubkonstante.Visible = False
                lblVorschubkonstanteEinheit.Visible = False
            Case "Grad"
                If Language = "D" Then
                    cmbEinheitStrecke.Text = "Grad"
                Else
                    cmbEinheitStrecke.Text = "degree"
                End If
                lblVorschubkonstante.Visible = False
                txtVorschubkonstante.Visible = False
                lblVorschubkonstanteEinheit.Visible = False
            Case "mm"
                ' "mm" needs no language branch, because the item text is the same in both lists.
                cmbEinheitStrecke.Text = "mm"
                ' An EinheitSchritte other than the three strings matches no case. The distance
                ' combo then stays without a selection, and the feed-constant controls keep their
                ' previous visibility until a unit handler runs.
                lblVorschubkonstante.Visible = True
                txtVorschubkonstante.Visible = True
                ' Double.ToString uses the current culture. That is the same culture CType uses
                ' when cmdOK_Click parses the box again, so the text shown here converts back on
                ' OK.
                txtVorschubkonstante.Text = Motor(Motornummer, 0).Vorschubkonstante.ToString
                lblVorschubkonstanteEinheit.Visible = True

        End Select

        ' A speed unit of mm/s also needs the feed constant, so it is shown even when the distance
        ' unit is steps or degrees.
        If Motor(Motornummer, 0).EinheitGeschwindigkeit = "mm/s" Then
            ' This tests the stored speed unit, not the combo, so it works before
            ' cmbEinheitGeschwindigkeit has been given a selection further down.
            lblVorschubkonstante.Visible = True
            txtVorschubkonstante.Visible = True
            txtVorschubkonstante.Text = Motor(Motornummer, 0).Vorschubkonstante.ToString
            ' When the distance is "mm" and the speed is "mm/s", the stored feed constant is
            ' written into the box twice, with the same value both times.
            lblVorschubkonstanteEinheit.Visible = True
        End If

        ' The speed list is cleared and rebuilt here, before its Text is set below, because
        ' Items.Clear drops the selection. DMCI62 gets no "Hz" entry.
        If Motor(Motornummer, 0).Steuerung = "DMCI62" Then
            cmbEinheitGeschwindigkeit.Items.Clear()
            If Language = "D" Then
                ' For this controller the list gets two items, rpm in the current language and
                ' "mm/s".
                cmbEinheitGeschwindigkeit.Items.Add("U/min")
            Else
                cmbEinheitGeschwindigkeit.Items.Add("rpm")
            End If
            cmbEinheitGeschwindigkeit.Items.Add("mm/s")
        Else
            cmbEinheitGeschwindigkeit.Items.Clear()
            ' Every other controller gets all three speed units, in the same order as the list
            ' built at the top of Load.
            cmbEinheitGeschwindigkeit.Items.Add("Hz")
            If Language = "D" Then
                cmbEinheitGeschwindigkeit.Items.Add("U/min")
            Else
                cmbEinheitGeschwindigkeit.Items.Add("rpm")
            End If
            cmbEinheitGeschwindigkeit.Items.Add("mm/s")
        End If

        If Language = "D" Then
            ' German uses the stored value directly, because "Hz", "U/min" and "mm/s" are also the
            ' German item texts. English only has to turn "U/min" into "rpm".
            cmbEinheitGeschwindigkeit.Text = Motor(Motornummer, 0).EinheitGeschwindigkeit
        Else
            If Motor(Motornummer, 0).EinheitGeschwindigkeit = "U/min" Then
                cmbEinheitGeschwindigkeit.Text = "rpm"
            Else
                cmbEinheitGeschwindigkeit.Text = Motor(Motornummer, 0).EinheitGeschwindigkeit
            End If
        End If

        ' The counter unit uses the same stored strings as the distance unit. The German display
        ' text "Schritten" is shared by both combos.
        Select Case Motor(Motornummer, 0).EinheitPosition
            Case "Schritte"
                If Language = "D" Then
                    cmbEinheitZähler.Text = "Schritten"
                Else
                    cmbEinheitZähler.Text = "steps"
                End If
            Case "Grad"
                If Language = "D" Then
                    cmbEinheitZähler.Text = "Grad"
                Else
                    cmbEinheitZähler.Text = "degree"
                End If
            Case "mm"
                ' There is no explicit visibility step for a counter unit of "mm". Setting Text
                ' here raises cmbEinheitZähler_SelectedIndexChanged, and that handler shows the
                ' feed-constant field.
                cmbEinheitZähler.Text = "mm"
        End Select

        ' Untersetzung:
        If Motor(Motornummer, 0).Getriebe = True Then
            ' Setting Checked raises chkGetriebeuntersetzung_CheckedChanged when the state
            ' changes, and that handler also fills the text from Untersetzung.
            chkGetriebeuntersetzung.Checked = True
            ' These steps repeat what the CheckedChanged handler does when Checked actually
            ' changes. They still take effect when the box was already ticked and no event fires.
            txtGetriebeuntersetzung.Visible = True
            ' The stored reduction is written as text, for example 3 becomes "3".
            ' txtGetriebeuntersetzung_TextChanged then colours it at once.
            txtGetriebeuntersetzung.Text = Motor(Motornummer, 0).Untersetzung.ToString
            lblgetriebeuntersetzungZu.Visible = True
        Else
            chkGetriebeuntersetzung.Checked = False
            ' The box and label are hidden explicitly for the same reason. Setting Checked to
            ' False on a box that is already cleared raises no event.
            txtGetriebeuntersetzung.Visible = False
            lblgetriebeuntersetzungZu.Visible = False
        End If

        ' Umkehrspiel:
        txtUmkehrspiel.Text = Motor(Motornummer, 0).Umkehrspiel.ToString

        ' For DMCI62 the step angle controls are hidden and the combo gets no selection. Its Text
        ' then matches no case in cmdOK_Click, so Schrittwinkel keeps its stored value.
        If Motor(Motornummer, 0).Steuerung = "DMCI62" Then
            cmbMotorSchrittwinkel.Visible = False
            lblMotorschrittwinkel.Visible = False
        Else
            cmbMotorSchrittwinkel.Visible = True
            lblMotorschrittwinkel.Visible = True
            If Language = "D" Then
                ' The text must equal an item exactly. Concatenating a Double uses the current
                ' culture; for example 1.8 gives "1,8°/Schritt" under a German culture, which
                ' matches the list.
                cmbMotorSchrittwinkel.Text = Motor(Motornummer, 0).Schrittwinkel & "°/Schritt"
            Else
                ' English items use a decimal point, so a comma from a German culture is replaced:
                ' 3.75 becomes "3,75" and then "3.75°/step".
                cmbMotorSchrittwinkel.Text = Replace(Motor(Motornummer, 0).Schrittwinkel.ToString, ",", ".") & "°/step"
            End If
        End If

    End Sub

    ''' <summary>
    ''' The steps run in order: open the port, query status, check the version, store the settings,
    ''' refresh the main form, then send backlash and step angle. Sending comes last, so the device
    ''' is written only after every dialog value has passed validation.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' Umkehrspiel auslesen und ggf. übernehmen:
        Dim mboxantwort As Integer
        ' kommunikation starts as False by Visual Basic default and becomes True only after
        ' Com.Open succeeds. Every later decision on whether to write to the device reads this one
        ' flag.
        Dim kommunikation As Boolean
        ' This holds the reply of Version_Auslesen. Only the five codes tested further down can
        ' lead to a prompt.
        Dim VersionAnzeige As String

        ' Com öffnen:
        Try
            ' The value is set on the shared Com object before it is opened. From the Open onward
            ' the port stays open until it is closed at Ende or in one of the Exit Sub branches.
            Com.Timeout = 2000
            ' The port opens at 19200 baud, 8 data bits, no parity and one stop bit. kommunikation
            ' becomes True only when this call returns without an exception. Every later "accept
            ' data?" branch sets it back to False, so a reply of Yes there stores the settings and
            ' refreshes the main form but skips Umkehrspiel_setzen and Schrittwinkel_setzen.
            Com.Open(Com.Port, 19200, 8, Rs232.DataParity.Parity_None, Rs232.DataStopBit.StopBit_1, 4096)
            kommunikation = True
        Catch ex As Exception

            ' Any exception from Open leads to this warning, whatever its cause. The exception
            ' itself is not shown or logged.
            If Language = "D" Then
                ' Chr(13) puts the advice to check the settings on a second line. The version
                ' prompts further down use Chr(13) & Chr(10) instead.
                mboxantwort = MessageBox.Show("Die angegebene Schnittstelle ist nicht verfügbar!" & Chr(13) & "Bitte überprüfen Sie die Kommunikationseinstellungen.", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            Else
                mboxantwort = MessageBox.Show("The specified COM port is not available!" & Chr(13) & "Please check the communication settings.", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            End If
            kommunikation = False

            ' DialogResult values are OK = 1, Cancel = 2, Yes = 6 and No = 7. This box offers only
            ' OK and Cancel. OK therefore lands in Case Else and goes on to the status query at
            ' es_soll_weitergehen with kommunikation False. Cancel closes the port and returns,
            ' leaving this dialog open with nothing stored.
            Select Case mboxantwort
                Case 2 ' Abbrechen
                    ' The IsOpen test keeps Close from being called on a port that is not open.
                    If Com.IsOpen Then Com.Close()
                    Exit Sub
                Case 6 ' Ja
                    GoTo es_soll_weitergehen_check
                Case 7 ' Nein
                    GoTo Ende
                Case Else
                    GoTo es_soll_weitergehen

            End Select

        End Try

' Reached directly after a successful open, or after OK on the port warning. If Statusabfrage
' returns False, the user chooses between storing without sending, closing without storing, or
' staying in the dialog.
es_soll_weitergehen:
        ' ===============================================================
        ' Statusabfrage durchführen:
        If Statusabfrage(Motornummer) = False Then
            If Language = "D" Then
                ' This accept prompt text appears again unchanged in each version branch below,
                ' each time with three buttons and a warning icon.
                mboxantwort = MessageBox.Show("Daten übernehmen?", "Lanbenia-Munich", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
            Else
                mboxantwort = MessageBox.Show("Accept data?", "Lanbenia-Munich", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
            End If
            ' kommunikation is set after the prompt but before the Select, so it is False on all
            ' three outcomes. It matters only for Yes, because Cancel and No never reach the send
            ' step.
            kommunikation = False
            ' Every "accept data?" prompt in this method is handled the same way. Cancel (2, also
            ' returned when the box is closed) closes the port and returns with the dialog still
            ' open and nothing stored. Yes (6) jumps to es_soll_weitergehen_check and stores the
            ' values without sending them. No (7) jumps to Ende, which closes the port and the
            ' dialog without storing anything.
            Select Case mboxantwort
                Case 2 ' Abbrechen
                    If Com.IsOpen Then Com.Close()
                    Exit Sub
                Case 6 ' Ja
                    GoTo es_soll_weitergehen_check
                Case 7 ' Nein
                    GoTo Ende
            End Select
        End If

        ' ===============================================================
        ' Versionsabfrage:
        VersionAnzeige = Version_Auslesen(Motornummer)
        ' The reply from Version_Auslesen is compared with one fixed code per controller name. A
        ' prompt appears only when the reply names a controller other than the stored Steuerung. A
        ' matching or unlisted reply skips all branches and reaches es_soll_weitergehen_check with
        ' kommunikation unchanged, so the values are also sent to the device.
        If VersionAnzeige = "4I" And Motor(Motornummer, 0).Steuerung <> "PD4-I-V1" Then
            If Language = "D" Then
                mboxantwort = MessageBox.Show("Aktuelle Motorversion PD4-I-V1" & Chr(13) & Chr(10) & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                mboxantwort = MessageBox.Show("Current controller version is PD4-I-V1" & Chr(13) & Chr(10) & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If

            ' Accepting rewrites Steuerung and adjusts the main form. PD4-I-V1 shows the start
            ' frequency, hides set repeats and set pause, and keeps the controller-settings menu
            ' disabled. The combos of this dialog keep the lists Load built for the previous
            ' controller, and the values below are read from them.
            If mboxantwort = vbYes Then
                ' The controller is rewritten at once, before any dialog value is validated. If a
                ' later check returns through Exit Sub, this new controller stays stored while the
                ' dialog remains open.
                Motor(Motornummer, 0).Steuerung = "PD4-I-V1"
                ' This uses the same label format as Load, for example "Motor 1 PD4-I-V1".
                frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung

                frmHauptmenue.DefInstance.lblStartfrequenz.Visible = True
                frmHauptmenue.DefInstance.lblEinheitStartfrequenz.Visible = True
                frmHauptmenue.DefInstance.txtStartfrequenz.Visible = True
                frmHauptmenue.DefInstance.lblSatzdurchgänge.Visible = False
                frmHauptmenue.DefInstance.txtSatzdurchgänge.Visible = False
                frmHauptmenue.DefInstance.lblSatzpause.Visible = False
                frmHauptmenue.DefInstance.txtSatzpause.Visible = False
                frmHauptmenue.DefInstance.lblEinheitSatzpause.Visible = False

                ' Switching away from a controller that had the menu enabled turns the menu off
                ' again here.
                frmHauptmenue.DefInstance.mnuReglereinstellungen.Enabled = False
            Else
                ' Declining the reported controller leads to another choice: store without
                ' sending, close without storing, or stay in the dialog.
                If Language = "D" Then
                    mboxantwort = MessageBox.Show("Daten übernehmen?", "Lanbenia-Munich", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
                Else
                    mboxantwort = MessageBox.Show("Accept data?", "Lanbenia-Munich", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
                End If

                ' Once the reported controller is declined, sending is always disabled, even if
                ' the user then chooses to store the values.
                kommunikation = False
                Select Case mboxantwort
                    Case 2 ' Abbrechen
                        If Com.IsOpen Then Com.Close()
                        Exit Sub
                    Case 6 ' Ja
                        GoTo es_soll_weitergehen_check
                    Case 7 ' Nein
                        GoTo Ende
                End Select
            End If

        ElseIf VersionAnzeige = "4J" And Motor(Motornummer, 0).Steuerung <> "PD4-I-V2" Then

            ' This branch has the same structure as the "4I" branch. Only the controller string
            ' and the main-form layout differ.
            If Language = "D" Then
                mboxantwort = MessageBox.Show("Aktuelle Motorversion PD4-I-V2" & Chr(13) & Chr(10) & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                mboxantwort = MessageBox.Show("Current controller version is PD4-I-V2" & Chr(13) & Chr(10) & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If

            If mboxantwort = vbYes Then
                ' PD4-I-V2 shows the start frequency as well as set repeats and set pause; the
                ' controller-settings menu stays disabled.
                Motor(Motornummer, 0).Steuerung = "PD4-I-V2"
                frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung

                frmHauptmenue.DefInstance.lblStartfrequenz.Visible = True
                frmHauptmenue.DefInstance.lblEinheitStartfrequenz.Visible = True
                frmHauptmenue.DefInstance.txtStartfrequenz.Visible = True
                ' Unlike the first branch, set repeats and set pause are shown for this
                ' controller.
                frmHauptmenue.DefInstance.lblSatzdurchgänge.Visible = True
                frmHauptmenue.DefInstance.txtSatzdurchgänge.Visible = True
                frmHauptmenue.DefInstance.lblSatzpause.Visible = True
                frmHauptmenue.DefInstance.txtSatzpause.Visible = True
                frmHauptmenue.DefInstance.lblEinheitSatzpause.Visible = True

                ' The controller-settings menu stays disabled, as in the first branch.
                frmHauptmenue.DefInstance.mnuReglereinstellungen.Enabled = False
            Else
                If Language = "D" Then
                    mboxantwort = MessageBox.Show("Daten übernehmen?", "Lanbenia-Munich", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
                Else
                    mboxantwort = MessageBox.Show("Accept data?", "Lanbenia-Munich", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
                End If

                ' kommunikation is set to False before the Select for the same reason as in the
                ' other branches.
                kommunikation = False
                Select Case mboxantwort
                    Case 2 ' Abbrechen
                        If Com.IsOpen Then Com.Close()
                        Exit Sub
                    Case 6 ' Ja
                        GoTo es_soll_weitergehen_check
                    Case 7 ' Nein
                        GoTo Ende
                End Select
            End If

        ElseIf VersionAnzeige = "C2" And Motor(Motornummer, 0).Steuerung <> "DMCI62" Then
            If Language = "D" Then
                ' The reply "C2" is the one tested against the DMCI62 controller string. Both
                ' prompt texts follow the same pattern as the other branches.
                mboxantwort = MessageBox.Show("Aktuelle Motorversion DMCI62" & Chr(13) & Chr(10) & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                mboxantwort = MessageBox.Show("Current controller version is DMCI62" & Chr(13) & Chr(10) & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If

            ' Switching to DMCI62 also moves a stored "Hz" speed unit to "U/min", because Load
            ' never offers Hz for that controller.
            If mboxantwort = vbYes Then
                Motor(Motornummer, 0).Steuerung = "DMCI62"
                If Motor(Motornummer, 0).EinheitGeschwindigkeit = "Hz" Then
                    ' For example, a stored "Hz" becomes "U/min", while a stored "mm/s" or "U/min"
                    ' is left as it is.
                    Motor(Motornummer, 0).EinheitGeschwindigkeit = "U/min"
                    If cmbEinheitGeschwindigkeit.Text = "Hz" Then
                        ' The combo is changed as well because the Select on
                        ' cmbEinheitGeschwindigkeit.Text below copies the combo text back into
                        ' EinheitGeschwindigkeit. Without this it would restore "Hz".
                        cmbEinheitGeschwindigkeit.Text = "U/min"
                    End If
                End If
                frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung

                frmHauptmenue.DefInstance.lblStartfrequenz.Visible = False
                frmHauptmenue.DefInstance.lblEinheitStartfrequenz.Visible = False
                frmHauptmenue.DefInstance.txtStartfrequenz.Visible = False
                ' Geschwindigkeit_umrechnen, which runs later in this method, rewrites this label
                ' by language for the "U/min" and "mm/s" units. The value set here lasts only
                ' until then, unless a validation check returns first.
                frmHauptmenue.DefInstance.lblEinheitMaximalfrequenz.Text = "U/min"
                frmHauptmenue.DefInstance.lblSatzdurchgänge.Visible = True
                frmHauptmenue.DefInstance.txtSatzdurchgänge.Visible = True
                frmHauptmenue.DefInstance.lblSatzpause.Visible = True
                frmHauptmenue.DefInstance.txtSatzpause.Visible = True
                ' Set repeats and set pause are shown, as for the two other controllers that use
                ' them.
                frmHauptmenue.DefInstance.lblEinheitSatzpause.Visible = True

                ' DMCI62 is the only controller for which this dialog enables the
                ' controller-settings menu; every other branch disables it. For DMCI62 the start
                ' frequency fields are hidden and the maximum-frequency label is set to "U/min"
                ' directly.
                frmHauptmenue.DefInstance.mnuReglereinstellungen.Enabled = True
            Else
                If Language = "D" Then
                    mboxantwort = MessageBox.Show("Daten übernehmen?", "Lanbenia-Munich", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
                Else
                    mboxantwort = MessageBox.Show("Accept data?", "Lanbenia-Munich", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
                End If

                ' Declining DMCI62 leaves the stored speed unit and the main form as they were
                ' before this prompt.
                kommunikation = False
                Select Case mboxantwort
                    Case 2 ' Abbrechen
                        If Com.IsOpen Then Com.Close()
                        Exit Sub
                    Case 6 ' Ja
                        GoTo es_soll_weitergehen_check
                    Case 7 ' Nein
                        GoTo Ende
                End Select
            End If

        ElseIf VersionAnzeige = "6J" And Motor(Motornummer, 0).Steuerung <> "PD6-I" Then
            ' The reply "6J" is the one tested against the PD6-I controller string.
            If Language = "D" Then
                mboxantwort = MessageBox.Show("Aktuelle Motorversion PD6-I" & Chr(13) & Chr(10) & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                mboxantwort = MessageBox.Show("Current controller version is PD6-I" & Chr(13) & Chr(10) & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If

            If mboxantwort = vbYes Then
                ' PD6-I gets the same main-form layout as PD4-I-V2.
                Motor(Motornummer, 0).Steuerung = "PD6-I"
                frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung

                ' The start frequency, set repeats and set pause are all made visible, matching
                ' the PD4-I-V2 branch control for control.
                frmHauptmenue.DefInstance.lblStartfrequenz.Visible = True
                frmHauptmenue.DefInstance.lblEinheitStartfrequenz.Visible = True
                frmHauptmenue.DefInstance.txtStartfrequenz.Visible = True
                frmHauptmenue.DefInstance.lblSatzdurchgänge.Visible = True
                frmHauptmenue.DefInstance.txtSatzdurchgänge.Visible = True
                frmHauptmenue.DefInstance.lblSatzpause.Visible = True
                frmHauptmenue.DefInstance.txtSatzpause.Visible = True
                frmHauptmenue.DefInstance.lblEinheitSatzpause.Visible = True

                ' The controller-settings menu stays disabled, as in every branch except DMCI62.
                frmHauptmenue.DefInstance.mnuReglereinstellungen.Enabled = False
            Else
                If Language = "D" Then
                    mboxantwort = MessageBox.Show("Daten übernehmen?", "Lanbenia-Munich", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
                Else
                    mboxantwort = MessageBox.Show("Accept data?", "Lanbenia-Munich", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
                End If
                ' This branch uses the same three-way accept prompt as the others.
                kommunikation = False
                Select Case mboxantwort
                    Case 2 ' Abbrechen
                        If Com.IsOpen Then Com.Close()
                        Exit Sub
                    Case 6 ' Ja
                        GoTo es_soll_weitergehen_check
                    Case 7 ' Nein
                        GoTo Ende
                End Select
            End If

        ElseIf VersionAnzeige = "1I" And Motor(Motornummer, 0).Steuerung <> "SMCI21-1" Then
            ' The reply "1I" is the one tested against the SMCI21-1 controller string. This is the
            ' last code in the chain; any other reply goes on without a prompt.
            If Language = "D" Then
                mboxantwort = MessageBox.Show("Aktuelle Motorversion SMCI21-1" & Chr(13) & Chr(10) & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                mboxantwort = MessageBox.Show("Current controller version is SMCI21-1" & Chr(13) & Chr(10) & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If

            If mboxantwort = vbYes Then
                ' SMCI21-1 gets the same main-form layout as PD4-I-V1 and is the only controller
                ' that later receives the step angle.
                Motor(Motornummer, 0).Steuerung = "SMCI21-1"
                frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung

                frmHauptmenue.DefInstance.lblStartfrequenz.Visible = True
                frmHauptmenue.DefInstance.lblEinheitStartfrequenz.Visible = True
                frmHauptmenue.DefInstance.txtStartfrequenz.Visible = True
                ' Set repeats and set pause are hidden, as in the PD4-I-V1 branch.
                frmHauptmenue.DefInstance.lblSatzdurchgänge.Visible = False
                frmHauptmenue.DefInstance.txtSatzdurchgänge.Visible = False
                frmHauptmenue.DefInstance.lblSatzpause.Visible = False
                frmHauptmenue.DefInstance.txtSatzpause.Visible = False
                frmHauptmenue.DefInstance.lblEinheitSatzpause.Visible = False

                ' The controller-settings menu stays disabled for this controller too.
                frmHauptmenue.DefInstance.mnuReglereinstellungen.Enabled = False
            Else
                If Language = "D" Then
                    mboxantwort = MessageBox.Show("Daten übernehmen?", "Lanbenia-Munich", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
                Else
                    mboxantwort = MessageBox.Show("Accept data?", "Lanbenia-Munich", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning)
                End If

                ' kommunikation is set to False before the last accept Select. After Yes here,
                ' nothing is sent, including the step angle.
                kommunikation = False
                Select Case mboxantwort
                    Case 2 ' Abbrechen
                        If Com.IsOpen Then Com.Close()
                        Exit Sub
                    Case 6 ' Ja
                        GoTo es_soll_weitergehen_check
                    Case 7 ' Nein
                        GoTo Ende
                End Select
            End If
        End If

' Reached on the normal path, after a matching or unlisted version, or after Yes on an accept
' prompt. From here the dialog values are written into Motor(Motornummer, 0). An invalid feed
' constant or gear reduction returns early, but the units already assigned above that point stay
' changed.
es_soll_weitergehen_check:
        ' Daten übernehmen:
        Dim Steppergehäuse As String
        ' Einheiten:
        Select Case cmbEinheitStrecke.Text
            ' The combo shows "Schritten" in German or "steps" in English, but the stored unit is
            ' always "Schritte". Load maps it back the same way, so adding a unit means changing
            ' both lists and these cases together.
            Case "steps", "Schritten"
                ' "steps" in the English dialog and "Schritten" in the German one both store
                ' "Schritte". Load can therefore find the unit again after the language changes.
                Motor(Motornummer, 0).EinheitSchritte = "Schritte"
            Case "degree", "Grad"
                ' "degree" and "Grad" both store "Grad".
                Motor(Motornummer, 0).EinheitSchritte = "Grad"
            Case "mm"
                Motor(Motornummer, 0).EinheitSchritte = "mm"
                ' The Try covers both the comparison and the assignment. Any conversion exception
                ' lands in the Catch and ends the method with the dialog still open.
                Try
                    ' The feed constant must be strictly greater than 0. A value of 0 stays black
                    ' in txtVorschubkonstante_TextChanged but is rejected here. The text is parsed
                    ' with the current culture. The same test repeats for each unit that uses mm,
                    ' on the same text, so the first failure decides.
                    If CType(txtVorschubkonstante.Text, Double) > 0 Then
                        ' The text is parsed a second time for the assignment. It has not changed,
                        ' so the stored value equals the one just tested; under a German culture,
                        ' for example, "2,5" stores 2.5.
                        Motor(Motornummer, 0).Vorschubkonstante = CType(txtVorschubkonstante.Text, Double)
                    Else
                        If Language = "D" Then
                            ' A feed constant of zero or less shows this warning. The port is then
                            ' closed and the method returns with the dialog open, so the value can
                            ' be corrected.
                            MessageBox.Show("Vorschubkonstante muss größer 0 sein!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Else
                            MessageBox.Show("feed rate must be greater then 0!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                        ' This Exit Sub bypasses Ende, so the port is closed here. Any controller
                        ' change made by a version prompt stays stored.
                        If Com.IsOpen Then Com.Close()
                        Exit Sub
                    End If
                Catch ex As Exception
                    If Language = "D" Then
                        ' This warning is for text that cannot be converted at all, as opposed to
                        ' the zero-or-negative warning above.
                        MessageBox.Show("Ungültige Vorschubkonstante!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Else
                        MessageBox.Show("invalid feed rate!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                    If Com.IsOpen Then Com.Close()
                    Exit Sub
                End Try
        End Select

        ' A speed combo whose Text matches none of the cases leaves EinheitGeschwindigkeit
        ' unchanged.
        Select Case cmbEinheitGeschwindigkeit.Text
            Case "Hz"
                Motor(Motornummer, 0).EinheitGeschwindigkeit = "Hz"
            ' "U/min" and "rpm" both store "U/min"; the English text is only for display.
            Case "U/min", "rpm"
                ' Both display texts store "U/min", so the English "rpm" is never written to
                ' Motor.
                Motor(Motornummer, 0).EinheitGeschwindigkeit = "U/min"
            Case "mm/s"
                Motor(Motornummer, 0).EinheitGeschwindigkeit = "mm/s"
                Try
                    ' This is the same test on the same text. It can fail here only when the
                    ' distance unit was not "mm", because otherwise the text already passed above.
                    If CType(txtVorschubkonstante.Text, Double) > 0 Then
                        Motor(Motornummer, 0).Vorschubkonstante = CType(txtVorschubkonstante.Text, Double)
                    Else
                        If Language = "D" Then
                            MessageBox.Show("Vorschubkonstante muss größer 0 sein!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Else
                            MessageBox.Show("feed rate must be greater then 0!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                        ' The port is closed before the early return, as in the distance case.
                        If Com.IsOpen Then Com.Close()
                        Exit Sub
                    End If
                Catch ex As Exception
                    If Language = "D" Then
                        MessageBox.Show("Ungültige Vorschubkonstante!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Else
                        MessageBox.Show("invalid feed rate!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                    If Com.IsOpen Then Com.Close()
                    Exit Sub
                End Try

        End Select

        ' The counter unit maps the same display texts as the distance unit.
        Select Case cmbEinheitZähler.Text
            ' The counter unit uses the same display-to-stored mapping as the distance unit.
            Case "Schritten", "steps"
                ' "Schritten" and "steps" both store "Schritte".
                Motor(Motornummer, 0).EinheitPosition = "Schritte"
            Case "Grad", "degree"
                Motor(Motornummer, 0).EinheitPosition = "Grad"
            Case "mm"
                Motor(Motornummer, 0).EinheitPosition = "mm"
                Try
                    ' This is the third copy of the feed-constant check. If the distance or speed
                    ' unit already passed it, it passes again. It decides only when the counter is
                    ' the only unit using mm.
                    If CType(txtVorschubkonstante.Text, Double) > 0 Then
                        Motor(Motornummer, 0).Vorschubkonstante = CType(txtVorschubkonstante.Text, Double)
                    Else
                        If Language = "D" Then
                            MessageBox.Show("Vorschubkonstante muss größer 0 sein!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Else
                            MessageBox.Show("feed rate must be greater then 0!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                        If Com.IsOpen Then Com.Close()
                        Exit Sub
                    End If
                Catch ex As Exception
                    If Language = "D" Then
                        MessageBox.Show("Ungültige Vorschubkonstante!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Else
                        MessageBox.Show("invalid feed rate!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                    If Com.IsOpen Then Com.Close()
                    Exit Sub
                End Try
        End Select

        ' Getriebeuntersetzung
        If chkGetriebeuntersetzung.Checked = True Then
            Try
                ' A reduction of zero or less clears Getriebe without a message and keeps the
                ' previous Untersetzung. Only unparsable text shows a warning and returns.
                If CType(txtGetriebeuntersetzung.Text, Double) > 0 Then
                    ' For example, "3" stores Getriebe True and Untersetzung 3.
                    Motor(Motornummer, 0).Getriebe = True
                    Motor(Motornummer, 0).Untersetzung = CType(txtGetriebeuntersetzung.Text, Double)
                Else
                    ' Getriebe is cleared, but Untersetzung keeps its earlier value.
                    Motor(Motornummer, 0).Getriebe = False
                End If
            Catch ex As Exception
                If Language = "D" Then
                    ' This warning is the only early return in the gear step. The units and feed
                    ' constant assigned above stay stored.
                    MessageBox.Show("Ungültige Getriebeuntersetzung!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    MessageBox.Show("invalid gear reduction!", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                If Com.IsOpen Then Com.Close()
                Exit Sub
            End Try
        Else
            ' An unticked box always stores Getriebe False. Untersetzung keeps its value, so
            ' ticking the box next time shows it again through
            ' chkGetriebeuntersetzung_CheckedChanged.
            Motor(Motornummer, 0).Getriebe = False
        End If

        ' Umkehrspiel:
        Try
            ' The backlash is stored in whole steps only. CType to Integer rounds a fractional
            ' entry to the nearest whole number, with halves going to the even neighbour (2.5
            ' gives 2, 3.5 gives 4). Empty, unparsable or out-of-Integer-range text stores 0
            ' without a message.
            Motor(Motornummer, 0).Umkehrspiel = CType(txtUmkehrspiel.Text, Integer)
        Catch ex As Exception
            ' The backlash is stored as 0 instead of returning early, so an unusable backlash
            ' entry never stops the remaining steps.
            Motor(Motornummer, 0).Umkehrspiel = 0
        End Try

        ' The case labels must match the item texts built in Load character for character. That
        ' includes the decimal comma in the German list and the point in the English list. 18 and
        ' 15 have no separator, so one case serves both languages. Steppergehäuse stays Nothing
        ' when no case matches. It is sent only for SMCI21-1.
        Select Case cmbMotorSchrittwinkel.Text
            Case "18°/Schritt", "18°/step"
                ' Each case stores the angle as a number and sets a one-character code string.
                ' That string is later passed unchanged to Schrittwinkel_setzen.
                Motor(Motornummer, 0).Schrittwinkel = 18
                Steppergehäuse = "8"
            Case "15°/Schritt", "15°/step"
                Motor(Motornummer, 0).Schrittwinkel = 15
                Steppergehäuse = "5"
            ' This is the German text with a decimal comma. The English "7.5°/step" case further
            ' down stores the same angle and code.
            Case "7,5°/Schritt"
                Motor(Motornummer, 0).Schrittwinkel = 7.5
                Steppergehäuse = "7"
            Case "3,75°/Schritt"
                Motor(Motornummer, 0).Schrittwinkel = 3.75
                Steppergehäuse = "4"
            Case "1,8°/Schritt"
                Motor(Motornummer, 0).Schrittwinkel = 1.8
                Steppergehäuse = "1"
            Case "0,9°/Schritt"
                Motor(Motornummer, 0).Schrittwinkel = 0.9
                Steppergehäuse = "0"
            ' The English cases repeat the German pairs with a decimal point instead of a comma.
            Case "7.5°/step"
                Motor(Motornummer, 0).Schrittwinkel = 7.5
                Steppergehäuse = "7"
            Case "3.75°/step"
                Motor(Motornummer, 0).Schrittwinkel = 3.75
                Steppergehäuse = "4"
            Case "1.8°/step"
                Motor(Motornummer, 0).Schrittwinkel = 1.8
                Steppergehäuse = "1"
            Case "0.9°/step"
                Motor(Motornummer, 0).Schrittwinkel = 0.9
                Steppergehäuse = "0"
        End Select

        ' This must come after every Motor(Motornummer, 0) field above is written, because these
        ' routines read the stored units, step angle, gear and feed constant to rebuild the main
        ' form's texts. The device is written only afterwards, so a failed send still leaves the
        ' main form showing the new settings.
        StreckeUmrechnen()
        ' Geschwindigkeit_umrechnen writes only the frequency fields of the current set.
        ' StreckeUmrechnen wrote the distance and position fields, so neither overwrites the
        ' other.
        Geschwindigkeit_umrechnen()
        frmHauptmenue.DefInstance.Motordaten_anzeigen()

        ' StreckeUmrechnen already leaves NeuBerechnen True. This assignment keeps it True after
        ' Motordaten_anzeigen as well.
        NeuBerechnen = True

        ' =========================================================================================
        If kommunikation = False Then GoTo Ende
        ' ===============================================================
        ' Umkehrspiel übernehmen:
        ' =========================================================================================
        If Umkehrspiel_setzen(Motornummer, Motor(Motornummer, 0).Umkehrspiel.ToString) = False Then GoTo Ende
        ' ===============================================================
        ' Schrittwinkel übernehmen:
        ' =========================================================================================
        If Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
            ' Only an SMCI21-1 receives the step angle; every other controller gets the backlash
            ' alone. A False return from either setter jumps to Ende. The port and the dialog then
            ' close, and the local values stay as already stored.
            If Schrittwinkel_setzen(Motornummer, Steppergehäuse) = False Then GoTo Ende

        End If

        'zuletzt wird noch die Kommunikation beendet (die Daten zum Schluß übertragen)

Ende:
        ' ===============================================================
        ' Comport schliessen:
        If Com.IsOpen Then Com.Close()
        ' Closing here raises Closed, which shows the main menu again.
        Me.Close()
    End Sub


    ''' <summary>
    ''' Rewrites the 16 distance fields and the position field of the main form in the stored
    ''' distance and counter units. NeuBerechnen stays False while the texts are rewritten and is
    ''' set True at the end.
    ''' </summary>
    Private Sub StreckeUmrechnen()
        NeuBerechnen = False
        ' Die angezeigte Streckeneinheit wird abgespeichert!
        If Motor(Motornummer, 0).Betriebsmodus = "D" Or Motor(Motornummer, 0).Betriebsmodus = "T" Then
            GoTo Ende
        End If

        ' An EinheitSchritte outside the three cases leaves every set field as it was. The
        ' position field below is still rewritten.
        Select Case Motor(Motornummer, 0).EinheitSchritte
            Case "Schritte"
                If Language = "D" Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke1.Text = "Schr."
                    frmHauptmenue.DefInstance.lblEinheitStrecke2.Text = "Schr."
                    frmHauptmenue.DefInstance.lblEinheitStrecke3.Text = "Schr."
                    frmHauptmenue.DefInstance.lblEinheitStrecke4.Text = "Schr."
                    frmHauptmenue.DefInstance.lblEinheitStrecke5.Text = "Schr."
                    frmHauptmenue.DefInstance.lblEinheitStrecke6.Text = "Schr."
                    frmHauptmenue.DefInstance.lblEinheitStrecke7.Text = "Schr."
                    frmHauptmenue.DefInstance.lblEinheitStrecke8.Text = "Schr."
                    frmHauptmenue.DefInstance.lblEinheitStrecke9.Text = "Schr."
                    frmHauptmenue.DefInstance.lblEinheitStrecke10.Text = "Schr."
                    frmHauptmenue.DefInstance.lblEinheitStrecke11.Text = "Schr."
                    frmHauptmenue.DefInstance.lblEinheitStrecke12.Text = "Schr."
                    frmHauptmenue.DefInstance.lblEinheitStrecke13.Text = "Schr."
                    frmHauptmenue.DefInstance.lblEinheitStrecke14.Text = "Schr."
                    frmHauptmenue.DefInstance.lblEinheitStrecke15.Text = "Schr."
                    frmHauptmenue.DefInstance.lblEinheitStrecke16.Text = "Schr."
                Else
                    ' English uses "Steps" here. These labels are display text only.
                    frmHauptmenue.DefInstance.lblEinheitStrecke1.Text = "Steps"
                    frmHauptmenue.DefInstance.lblEinheitStrecke2.Text = "Steps"
                    frmHauptmenue.DefInstance.lblEinheitStrecke3.Text = "Steps"
                    frmHauptmenue.DefInstance.lblEinheitStrecke4.Text = "Steps"
                    frmHauptmenue.DefInstance.lblEinheitStrecke5.Text = "Steps"
                    frmHauptmenue.DefInstance.lblEinheitStrecke6.Text = "Steps"
                    frmHauptmenue.DefInstance.lblEinheitStrecke7.Text = "Steps"
                    frmHauptmenue.DefInstance.lblEinheitStrecke8.Text = "Steps"
                    frmHauptmenue.DefInstance.lblEinheitStrecke9.Text = "Steps"
                    frmHauptmenue.DefInstance.lblEinheitStrecke10.Text = "Steps"
                    frmHauptmenue.DefInstance.lblEinheitStrecke11.Text = "Steps"
                    frmHauptmenue.DefInstance.lblEinheitStrecke12.Text = "Steps"
                    frmHauptmenue.DefInstance.lblEinheitStrecke13.Text = "Steps"
                    frmHauptmenue.DefInstance.lblEinheitStrecke14.Text = "Steps"
                    frmHauptmenue.DefInstance.lblEinheitStrecke15.Text = "Steps"
                    frmHauptmenue.DefInstance.lblEinheitStrecke16.Text = "Steps"
                End If
                ' Only this steps branch resets the set fields to black. The degree and mm
                ' branches leave each field's colour as it was.
                frmHauptmenue.DefInstance.txtStrecke1.ForeColor = Color.Black
                frmHauptmenue.DefInstance.txtStrecke2.ForeColor = Color.Black
                frmHauptmenue.DefInstance.txtStrecke3.ForeColor = Color.Black
                frmHauptmenue.DefInstance.txtStrecke4.ForeColor = Color.Black
                frmHauptmenue.DefInstance.txtStrecke5.ForeColor = Color.Black
                frmHauptmenue.DefInstance.txtStrecke6.ForeColor = Color.Black
                frmHauptmenue.DefInstance.txtStrecke7.ForeColor = Color.Black
                frmHauptmenue.DefInstance.txtStrecke8.ForeColor = Color.Black
                frmHauptmenue.DefInstance.txtStrecke9.ForeColor = Color.Black
                frmHauptmenue.DefInstance.txtStrecke10.ForeColor = Color.Black
                frmHauptmenue.DefInstance.txtStrecke11.ForeColor = Color.Black
                frmHauptmenue.DefInstance.txtStrecke12.ForeColor = Color.Black
                frmHauptmenue.DefInstance.txtStrecke13.ForeColor = Color.Black
                frmHauptmenue.DefInstance.txtStrecke14.ForeColor = Color.Black
                frmHauptmenue.DefInstance.txtStrecke15.ForeColor = Color.Black
                frmHauptmenue.DefInstance.txtStrecke16.ForeColor = Color.Black
                ' Satz 1:
                If Motor(Motornummer, 1).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke1.Visible = False
                    ' "R" replaces only the displayed text. Motor(Motornummer, 1).Schritte itself
                    ' is left unchanged.
                    frmHauptmenue.DefInstance.txtStrecke1.Text = "R"
                ElseIf Motor(Motornummer, 1).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke1.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke1.Text = "I"
                Else
                    ' The label is shown again explicitly, because an earlier refresh may have
                    ' hidden it while this set was a reference run.
                    frmHauptmenue.DefInstance.lblEinheitStrecke1.Visible = True
                    ' In steps the raw count is shown without formatting.
                    frmHauptmenue.DefInstance.txtStrecke1.Text = Motor(Motornummer, 1).Schritte.ToString
                End If
                ' Satz 2:
                If Motor(Motornummer, 2).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke2.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke2.Text = "R"
                ElseIf Motor(Motornummer, 2).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke2.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke2.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke2.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke2.Text = Motor(Motornummer, 2).Schritte.ToString
                End If
                ' Satz 3:
                If Motor(Motornummer, 3).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke3.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke3.Text = "R"
                ElseIf Motor(Motornummer, 3).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke3.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke3.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke3.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke3.Text = Motor(Motornummer, 3).Schritte.ToString
                End If
                ' Satz 4:
                If Motor(Motornummer, 4).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke4.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke4.Text = "R"
                ElseIf Motor(Motornummer, 4).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke4.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke4.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke4.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke4.Text = Motor(Motornummer, 4).Schritte.ToString
                End If
                ' Satz 5:
                If Motor(Motornummer, 5).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke5.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke5.Text = "R"
                ElseIf Motor(Motornummer, 5).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke5.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke5.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke5.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke5.Text = Motor(Motornummer, 5).Schritte.ToString
                End If
                ' Satz 6:
                If Motor(Motornummer, 6).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke6.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke6.Text = "R"
                ElseIf Motor(Motornummer, 6).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke6.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke6.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke6.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke6.Text = Motor(Motornummer, 6).Schritte.ToString
                End If
                ' Satz 7:
                If Motor(Motornummer, 7).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke7.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke7.Text = "R"
                ElseIf Motor(Motornummer, 7).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke7.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke7.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke7.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke7.Text = Motor(Motornummer, 7).Schritte.ToString
                End If
                ' Satz 8:
                If Motor(Motornummer, 8).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke8.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke8.Text = "R"
                ElseIf Motor(Motornummer, 8).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke8.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke8.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke8.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke8.Text = Motor(Motornummer, 8).Schritte.ToString
                End If
                ' Satz 9:
                If Motor(Motornummer, 9).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke9.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke9.Text = "R"
                ElseIf Motor(Motornummer, 9).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke9.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke9.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke9.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke9.Text = Motor(Motornummer, 9).Schritte.ToString
                End If
                ' Satz 10:
                If Motor(Motornummer, 10).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke10.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke10.Text = "R"
                ElseIf Motor(Motornummer, 10).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke10.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke10.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke10.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke10.Text = Motor(Motornummer, 10).Schritte.ToString
                End If
                ' Satz 11:
                If Motor(Motornummer, 11).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke11.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke11.Text = "R"
                ElseIf Motor(Motornummer, 11).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke11.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke11.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke11.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke11.Text = Motor(Motornummer, 11).Schritte.ToString
                End If
                ' Satz 12:
                If Motor(Motornummer, 12).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke12.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke12.Text = "R"
                ElseIf Motor(Motornummer, 12).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke12.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke12.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke12.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke12.Text = Motor(Motornummer, 12).Schritte.ToString
                End If
                ' Satz 13:
                If Motor(Motornummer, 13).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke13.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke13.Text = "R"
                ElseIf Motor(Motornummer, 13).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke13.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke13.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke13.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke13.Text = Motor(Motornummer, 13).Schritte.ToString
                End If
                ' Satz 14:
                If Motor(Motornummer, 14).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke14.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke14.Text = "R"
                ElseIf Motor(Motornummer, 14).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke14.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke14.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke14.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke14.Text = Motor(Motornummer, 14).Schritte.ToString
                End If
                ' Satz 15:
                If Motor(Motornummer, 15).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke15.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke15.Text = "R"
                ElseIf Motor(Motornummer, 15).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke15.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke15.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke15.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke15.Text = Motor(Motornummer, 15).Schritte.ToString
                End If
                ' Satz 16:
                If Motor(Motornummer, 16).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke16.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke16.Text = "R"
                ElseIf Motor(Motornummer, 16).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke16.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke16.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke16.Visible = True
                    ' This is the last set of the steps branch. The degree and mm branches below
                    ' repeat the same 16-set structure, with a converted value in place of the raw
                    ' count.
                    frmHauptmenue.DefInstance.txtStrecke16.Text = Motor(Motornummer, 16).Schritte.ToString
                End If

            ' This branch does not reset the colours, and it uses no feed constant, because
            ' Schritte_in_Grad is given none.
            Case "Grad"

                If Language = "D" Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke1.Text = "Grad"
                    frmHauptmenue.DefInstance.lblEinheitStrecke2.Text = "Grad"
                    frmHauptmenue.DefInstance.lblEinheitStrecke3.Text = "Grad"
                    frmHauptmenue.DefInstance.lblEinheitStrecke4.Text = "Grad"
                    frmHauptmenue.DefInstance.lblEinheitStrecke5.Text = "Grad"
                    frmHauptmenue.DefInstance.lblEinheitStrecke6.Text = "Grad"
                    frmHauptmenue.DefInstance.lblEinheitStrecke7.Text = "Grad"
                    frmHauptmenue.DefInstance.lblEinheitStrecke8.Text = "Grad"
                    frmHauptmenue.DefInstance.lblEinheitStrecke9.Text = "Grad"
                    frmHauptmenue.DefInstance.lblEinheitStrecke10.Text = "Grad"
                    frmHauptmenue.DefInstance.lblEinheitStrecke11.Text = "Grad"
                    frmHauptmenue.DefInstance.lblEinheitStrecke12.Text = "Grad"
                    frmHauptmenue.DefInstance.lblEinheitStrecke13.Text = "Grad"
                    frmHauptmenue.DefInstance.lblEinheitStrecke14.Text = "Grad"
                    frmHauptmenue.DefInstance.lblEinheitStrecke15.Text = "Grad"
                    frmHauptmenue.DefInstance.lblEinheitStrecke16.Text = "Grad"
                Else
                    ' "Deg." is also the English position label below, so set and position units
                    ' read alike in English.
                    frmHauptmenue.DefInstance.lblEinheitStrecke1.Text = "Deg."
                    frmHauptmenue.DefInstance.lblEinheitStrecke2.Text = "Deg."
                    frmHauptmenue.DefInstance.lblEinheitStrecke3.Text = "Deg."
                    frmHauptmenue.DefInstance.lblEinheitStrecke4.Text = "Deg."
                    frmHauptmenue.DefInstance.lblEinheitStrecke5.Text = "Deg."
                    frmHauptmenue.DefInstance.lblEinheitStrecke6.Text = "Deg."
                    frmHauptmenue.DefInstance.lblEinheitStrecke7.Text = "Deg."
                    frmHauptmenue.DefInstance.lblEinheitStrecke8.Text = "Deg."
                    frmHauptmenue.DefInstance.lblEinheitStrecke9.Text = "Deg."
                    frmHauptmenue.DefInstance.lblEinheitStrecke10.Text = "Deg."
                    frmHauptmenue.DefInstance.lblEinheitStrecke11.Text = "Deg."
                    frmHauptmenue.DefInstance.lblEinheitStrecke12.Text = "Deg."
                    frmHauptmenue.DefInstance.lblEinheitStrecke13.Text = "Deg."
                    frmHauptmenue.DefInstance.lblEinheitStrecke14.Text = "Deg."
                    frmHauptmenue.DefInstance.lblEinheitStrecke15.Text = "Deg."
                    frmHauptmenue.DefInstance.lblEinheitStrecke16.Text = "Deg."
                End If

                ' Satz 1:
                If Motor(Motornummer, 1).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke1.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke1.Text = "R"
                ElseIf Motor(Motornummer, 1).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke1.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke1.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke1.Visible = True
                    ' The conversion parameters always come from row 0; only the step count comes
                    ' from the set row. "N2" adds the current culture's group separator and two
                    ' decimals. For example, 1234.5 becomes "1,234.50" under an English culture
                    ' and "1.234,50" under a German one.
                    frmHauptmenue.DefInstance.txtStrecke1.Text = Schritte_in_Grad(Motor(Motornummer, 1).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
                End If
                ' Satz 2:
                If Motor(Motornummer, 2).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke2.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke2.Text = "R"
                ElseIf Motor(Motornummer, 2).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke2.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke2.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke2.Visible = True
                    ' The last argument is four times the stored encoder count, computed on each
                    ' call. For example, an Encoderstrichzahl of 500 passes 2000.
                    frmHauptmenue.DefInstance.txtStrecke2.Text = Schritte_in_Grad(Motor(Motornummer, 2).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
                End If
                ' Satz 3:
                If Motor(Motornummer, 3).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke3.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke3.Text = "R"
                ElseIf Motor(Motornummer, 3).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke3.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke3.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke3.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke3.Text = Schritte_in_Grad(Motor(Motornummer, 3).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
                End If
                ' Satz 4:
                If Motor(Motornummer, 4).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke4.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke4.Text = "R"
                ElseIf Motor(Motornummer, 4).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke4.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke4.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke4.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke4.Text = Schritte_in_Grad(Motor(Motornummer, 4).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
                End If
                ' Satz 5:
                If Motor(Motornummer, 5).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke5.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke5.Text = "R"
                ElseIf Motor(Motornummer, 5).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke5.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke5.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke5.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke5.Text = Schritte_in_Grad(Motor(Motornummer, 5).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
                End If
                ' Satz 6:
                If Motor(Motornummer, 6).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke6.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke6.Text = "R"
                ElseIf Motor(Motornummer, 6).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke6.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke6.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke6.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke6.Text = Schritte_in_Grad(Motor(Motornummer, 6).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
                End If
                ' Satz 7:
                If Motor(Motornummer, 7).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke7.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke7.Text = "R"
                ElseIf Motor(Motornummer, 7).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke7.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke7.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke7.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke7.Text = Schritte_in_Grad(Motor(Motornummer, 7).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
                End If
                ' Satz 8:
                If Motor(Motornummer, 8).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke8.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke8.Text = "R"
                ElseIf Motor(Motornummer, 8).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke8.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke8.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke8.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke8.Text = Schritte_in_Grad(Motor(Motornummer, 8).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
                End If
                ' Satz 9:
                If Motor(Motornummer, 9).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke9.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke9.Text = "R"
                ElseIf Motor(Motornummer, 9).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke9.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke9.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke9.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke9.Text = Schritte_in_Grad(Motor(Motornummer, 9).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
                End If
                ' Satz 10:
                If Motor(Motornummer, 10).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke10.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke10.Text = "R"
                ElseIf Motor(Motornummer, 10).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke10.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke10.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke10.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke10.Text = Schritte_in_Grad(Motor(Motornummer, 10).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
                End If
                ' Satz 11:
                If Motor(Motornummer, 11).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke11.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke11.Text = "R"
                ElseIf Motor(Motornummer, 11).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke11.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke11.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke11.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke11.Text = Schritte_in_Grad(Motor(Motornummer, 11).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
                End If
                ' Satz 12:
                If Motor(Motornummer, 12).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke12.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke12.Text = "R"
                ElseIf Motor(Motornummer, 12).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke12.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke12.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke12.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke12.Text = Schritte_in_Grad(Motor(Motornummer, 12).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
                End If
                ' Satz 13:
                If Motor(Motornummer, 13).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke13.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke13.Text = "R"
                ElseIf Motor(Motornummer, 13).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke13.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke13.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke13.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke13.Text = Schritte_in_Grad(Motor(Motornummer, 13).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
                End If
                ' Satz 14:
                If Motor(Motornummer, 14).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke14.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke14.Text = "R"
                ElseIf Motor(Motornummer, 14).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke14.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke14.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke14.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke14.Text = Schritte_in_Grad(Motor(Motornummer, 14).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
                End If
                ' Satz 15:
                If Motor(Motornummer, 15).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke15.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke15.Text = "R"
                ElseIf Motor(Motornummer, 15).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke15.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke15.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke15.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke15.Text = Schritte_in_Grad(Motor(Motornummer, 15).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
                End If
                ' Satz 16:
                If Motor(Motornummer, 16).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke16.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke16.Text = "R"
                ElseIf Motor(Motornummer, 16).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke16.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke16.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke16.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke16.Text = Schritte_in_Grad(Motor(Motornummer, 16).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N2")
                End If

            ' "mm" is written without a language branch, because the unit text is the same in both
            ' languages.
            Case "mm"
                frmHauptmenue.DefInstance.lblEinheitStrecke1.Text = "mm"
                frmHauptmenue.DefInstance.lblEinheitStrecke2.Text = "mm"
                frmHauptmenue.DefInstance.lblEinheitStrecke3.Text = "mm"
                frmHauptmenue.DefInstance.lblEinheitStrecke4.Text = "mm"
                frmHauptmenue.DefInstance.lblEinheitStrecke5.Text = "mm"
                frmHauptmenue.DefInstance.lblEinheitStrecke6.Text = "mm"
                frmHauptmenue.DefInstance.lblEinheitStrecke7.Text = "mm"
                frmHauptmenue.DefInstance.lblEinheitStrecke8.Text = "mm"
                frmHauptmenue.DefInstance.lblEinheitStrecke9.Text = "mm"
                frmHauptmenue.DefInstance.lblEinheitStrecke10.Text = "mm"
                frmHauptmenue.DefInstance.lblEinheitStrecke11.Text = "mm"
                frmHauptmenue.DefInstance.lblEinheitStrecke12.Text = "mm"
                frmHauptmenue.DefInstance.lblEinheitStrecke13.Text = "mm"
                frmHauptmenue.DefInstance.lblEinheitStrecke14.Text = "mm"
                frmHauptmenue.DefInstance.lblEinheitStrecke15.Text = "mm"
                ' All 16 labels get "mm" before the sets are examined. A reference-run set then
                ' hides its label again.
                frmHauptmenue.DefInstance.lblEinheitStrecke16.Text = "mm"

                ' Satz 1:
                If Motor(Motornummer, 1).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke1.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke1.Text = "R"
                ElseIf Motor(Motornummer, 1).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke1.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke1.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke1.Visible = True
                    ' "N3" gives three decimals, for example 12.3456 becomes "12.346". This path
                    ' runs only when EinheitSchritte is "mm", and cmdOK_Click then has required a
                    ' feed constant greater than 0.
                    frmHauptmenue.DefInstance.txtStrecke1.Text = Schritte_in_mm(Motor(Motornummer, 1).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
                End If
                ' Satz 2:
                If Motor(Motornummer, 2).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke2.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke2.Text = "R"
                ElseIf Motor(Motornummer, 2).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke2.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke2.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke2.Visible = True
                    ' This is the same call pattern as set 1. Unlike the degree conversion,
                    ' Schritte_in_mm also receives Vorschubkonstante as its fourth argument.
                    frmHauptmenue.DefInstance.txtStrecke2.Text = Schritte_in_mm(Motor(Motornummer, 2).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
                End If
                ' Satz 3:
                If Motor(Motornummer, 3).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke3.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke3.Text = "R"
                ElseIf Motor(Motornummer, 3).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke3.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke3.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke3.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke3.Text = Schritte_in_mm(Motor(Motornummer, 3).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
                End If
                ' Satz 4:
                If Motor(Motornummer, 4).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke4.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke4.Text = "R"
                ElseIf Motor(Motornummer, 4).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke4.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke4.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke4.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke4.Text = Schritte_in_mm(Motor(Motornummer, 4).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
                End If
                ' Satz 5:
                If Motor(Motornummer, 5).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke5.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke5.Text = "R"
                ElseIf Motor(Motornummer, 5).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke5.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke5.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke5.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke5.Text = Schritte_in_mm(Motor(Motornummer, 5).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
                End If
                ' Satz 6:
                If Motor(Motornummer, 6).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke6.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke6.Text = "R"
                ElseIf Motor(Motornummer, 6).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke6.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke6.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke6.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke6.Text = Schritte_in_mm(Motor(Motornummer, 6).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
                End If
                ' Satz 7:
                If Motor(Motornummer, 7).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke7.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke7.Text = "R"
                ElseIf Motor(Motornummer, 7).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke7.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke7.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke7.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke7.Text = Schritte_in_mm(Motor(Motornummer, 7).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
                End If
                ' Satz 8:
                If Motor(Motornummer, 8).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke8.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke8.Text = "R"
                ElseIf Motor(Motornummer, 8).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke8.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke8.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke8.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke8.Text = Schritte_in_mm(Motor(Motornummer, 8).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
                End If
                ' Satz 9:
                If Motor(Motornummer, 9).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke9.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke9.Text = "R"
                ElseIf Motor(Motornummer, 9).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke9.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke9.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke9.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke9.Text = Schritte_in_mm(Motor(Motornummer, 9).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
                End If
                ' Satz 10:
                If Motor(Motornummer, 10).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke10.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke10.Text = "R"
                ElseIf Motor(Motornummer, 10).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke10.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke10.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke10.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke10.Text = Schritte_in_mm(Motor(Motornummer, 10).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
                End If
                ' Satz 11:
                If Motor(Motornummer, 11).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke11.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke11.Text = "R"
                ElseIf Motor(Motornummer, 11).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke11.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke11.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke11.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke11.Text = Schritte_in_mm(Motor(Motornummer, 11).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
                End If
                ' Satz 12:
                If Motor(Motornummer, 12).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke12.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke12.Text = "R"
                ElseIf Motor(Motornummer, 12).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke12.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke12.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke12.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke12.Text = Schritte_in_mm(Motor(Motornummer, 12).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
                End If
                ' Satz 13:
                If Motor(Motornummer, 13).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke13.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke13.Text = "R"
                ElseIf Motor(Motornummer, 13).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke13.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke13.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke13.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke13.Text = Schritte_in_mm(Motor(Motornummer, 13).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
                End If
                ' Satz 14:
                If Motor(Motornummer, 14).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke14.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke14.Text = "R"
                ElseIf Motor(Motornummer, 14).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke14.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke14.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke14.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke14.Text = Schritte_in_mm(Motor(Motornummer, 14).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
                End If
                ' Satz 15:
                If Motor(Motornummer, 15).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke15.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke15.Text = "R"
                ElseIf Motor(Motornummer, 15).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke15.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke15.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke15.Visible = True
                    frmHauptmenue.DefInstance.txtStrecke15.Text = Schritte_in_mm(Motor(Motornummer, 15).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
                End If
                ' Satz 16:
                If Motor(Motornummer, 16).ReferenzfahrtExt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke16.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke16.Text = "R"
                ElseIf Motor(Motornummer, 16).ReferenzfahrtInt = True Then
                    frmHauptmenue.DefInstance.lblEinheitStrecke16.Visible = False
                    frmHauptmenue.DefInstance.txtStrecke16.Text = "I"
                Else
                    frmHauptmenue.DefInstance.lblEinheitStrecke16.Visible = True
                    ' This is the last set of the mm branch. The position field is handled after
                    ' the Ende label for all three distance units.
                    frmHauptmenue.DefInstance.txtStrecke16.Text = Schritte_in_mm(Motor(Motornummer, 16).Schritte, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
                End If
        End Select

' The "D"/"T" skip also lands here, so the position field always follows EinheitPosition. An
' EinheitPosition outside the three cases leaves the field unchanged.
Ende:
        Select Case Motor(Motornummer, 0).EinheitPosition
            Case "Schritte"
                If Language = "D" Then
                    ' The German position label uses the full word "Schritte", while the set
                    ' labels above use the abbreviation "Schr.".
                    frmHauptmenue.DefInstance.lblEinheitPosition.Text = "Schritte"
                Else
                    frmHauptmenue.DefInstance.lblEinheitPosition.Text = "Steps"
                End If
                ' The position in steps is shown raw, like the set fields; for example, an
                ' IstPosition of -200 shows "-200".
                frmHauptmenue.DefInstance.txtPosition.Text = Motor(Motornummer, 0).IstPosition.ToString
            Case "Grad"
                If Language = "D" Then
                    frmHauptmenue.DefInstance.lblEinheitPosition.Text = "Grad"
                Else
                    frmHauptmenue.DefInstance.lblEinheitPosition.Text = "Deg."
                End If
                ' The position in degrees uses three decimals, one more than the set fields above.
                frmHauptmenue.DefInstance.txtPosition.Text = Schritte_in_Grad(Motor(Motornummer, 0).IstPosition, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
            Case "mm"
                frmHauptmenue.DefInstance.lblEinheitPosition.Text = "mm"
                ' The position in mm takes both the step value and the conversion parameters from
                ' row 0. It uses "N3" like the mm set fields, so 0.5 shows "0.500" under an
                ' English culture.
                frmHauptmenue.DefInstance.txtPosition.Text = Schritte_in_mm(Motor(Motornummer, 0).IstPosition, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Encoderstrichzahl * 4).ToString("N3")
        End Select
        ' NeuBerechnen becomes True only after the position field is written. It is therefore
        ' False for the whole rewrite, on the normal path and on the "D"/"T" skip alike.
        NeuBerechnen = True
    End Sub

    ''' <summary>
    ''' This handler is also raised when Load sets Checked and the state changes, so it can run
    ''' before the dialog is shown.
    ''' </summary>
    Private Sub chkGetriebeuntersetzung_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkGetriebeuntersetzung.CheckedChanged
        If chkGetriebeuntersetzung.Checked = True Then
            txtGetriebeuntersetzung.Visible = True
            ' Checking the box reloads the stored reduction, discarding whatever was typed before
            ' the box was cleared.
            txtGetriebeuntersetzung.Text = Motor(Motornummer, 0).Untersetzung.ToString
            lblgetriebeuntersetzungZu.Visible = True
        Else
            ' Hiding keeps the typed text in the box. cmdOK_Click ignores that text while the box
            ' is unchecked, and re-checking replaces it with the stored value.
            txtGetriebeuntersetzung.Visible = False
            lblgetriebeuntersetzungZu.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Refreshes the start and maximum frequency fields of the current set (Satznummer) in the
    ''' stored speed unit. The conversion parameters come from row 0.
    ''' </summary>
    Private Sub Geschwindigkeit_umrechnen()
        ' Die angezeigte Geschwindigkeitseinheit wird abgespeichert!
        If Motor(Motornummer, 0).Steuerung <> "DMCI62" Then
            ' For controllers other than DMCI62 the values are held in Hz and converted only for
            ' display.
            Select Case Motor(Motornummer, 0).EinheitGeschwindigkeit
                Case "Hz"
                    frmHauptmenue.DefInstance.lblEinheitStartfrequenz.Text = "Hz"
                    ' "Hz" is the same in both languages, so no language branch is needed.
                    frmHauptmenue.DefInstance.lblEinheitMaximalfrequenz.Text = "Hz"
                    ' In Hz the stored values are shown as they are, without formatting.
                    frmHauptmenue.DefInstance.txtStartfrequenz.Text = Motor(Motornummer, Satznummer).Startfrequenz.ToString
                    ' Satznummer selects the set row for the frequency values. Only that set's
                    ' three fields are refreshed here.
                    frmHauptmenue.DefInstance.txtMaximalfrequenz1.Text = Motor(Motornummer, Satznummer).Maximalfrequenz1.ToString
                    frmHauptmenue.DefInstance.txtMaximalfrequenz2.Text = Motor(Motornummer, Satznummer).Maximalfrequenz2.ToString
                Case "U/min"
                    If Language = "D" Then
                        frmHauptmenue.DefInstance.lblEinheitStartfrequenz.Text = "U/min"
                        frmHauptmenue.DefInstance.lblEinheitMaximalfrequenz.Text = "U/min"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitStartfrequenz.Text = "rpm"
                        ' English uses "rpm" for both labels. The stored unit stays "U/min".
                        frmHauptmenue.DefInstance.lblEinheitMaximalfrequenz.Text = "rpm"
                    End If
                    ' "N1" rounds to one decimal, for example 150.26 becomes "150.3".
                    frmHauptmenue.DefInstance.txtStartfrequenz.Text = Hz_in_Umin(Motor(Motornummer, Satznummer).Startfrequenz, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung).ToString("N1")
                    frmHauptmenue.DefInstance.txtMaximalfrequenz1.Text = Hz_in_Umin(Motor(Motornummer, Satznummer).Maximalfrequenz1, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung).ToString("N1")
                    frmHauptmenue.DefInstance.txtMaximalfrequenz2.Text = Hz_in_Umin(Motor(Motornummer, Satznummer).Maximalfrequenz2, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung).ToString("N1")
                Case "mm/s"
                    frmHauptmenue.DefInstance.lblEinheitStartfrequenz.Text = "mm/s"
                    frmHauptmenue.DefInstance.lblEinheitMaximalfrequenz.Text = "mm/s"
                    frmHauptmenue.DefInstance.txtStartfrequenz.Text = Hz_in_mms(Motor(Motornummer, Satznummer).Startfrequenz, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung).ToString("N3")
                    frmHauptmenue.DefInstance.txtMaximalfrequenz1.Text = Hz_in_mms(Motor(Motornummer, Satznummer).Maximalfrequenz1, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung).ToString("N3")
                    ' In mm/s the values get three decimals; for example, 1.5 shows "1.500" under
                    ' an English culture.
                    frmHauptmenue.DefInstance.txtMaximalfrequenz2.Text = Hz_in_mms(Motor(Motornummer, Satznummer).Maximalfrequenz2, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung).ToString("N3")
            End Select
        Else
            ' For DMCI62 the start frequency is always labelled Hz. The stored maximum values are
            ' shown unconverted under "U/min". In the mm/s case the start frequency text is not
            ' rewritten.
            frmHauptmenue.DefInstance.lblEinheitStartfrequenz.Text = "Hz"
            ' Maximalgeschwindigkeit:
            Select Case Motor(Motornummer, 0).EinheitGeschwindigkeit
                ' A stored "Hz" matches neither case, so for this controller only the start label
                ' above is written.
                Case "U/min"
                    If Language = "D" Then
                        frmHauptmenue.DefInstance.lblEinheitMaximalfrequenz.Text = "U/min"
                    Else
                        frmHauptmenue.DefInstance.lblEinheitMaximalfrequenz.Text = "rpm"
                    End If
                    ' The start frequency is shown raw under the "Hz" label set above.
                    frmHauptmenue.DefInstance.txtStartfrequenz.Text = Motor(Motornummer, Satznummer).Startfrequenz.ToString
                    ' Both maximum values are shown exactly as stored, without a conversion call.
                    frmHauptmenue.DefInstance.txtMaximalfrequenz1.Text = Motor(Motornummer, Satznummer).Maximalfrequenz1.ToString
                    frmHauptmenue.DefInstance.txtMaximalfrequenz2.Text = Motor(Motornummer, Satznummer).Maximalfrequenz2.ToString
                Case "mm/s"
                    frmHauptmenue.DefInstance.lblEinheitMaximalfrequenz.Text = "mm/s"
                    ' Only the two maxima pass through Hz_in_mms here, with the same row-0
                    ' parameters as for the other controllers.
                    frmHauptmenue.DefInstance.txtMaximalfrequenz1.Text = Hz_in_mms(Motor(Motornummer, Satznummer).Maximalfrequenz1, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung).ToString("N3")
                    frmHauptmenue.DefInstance.txtMaximalfrequenz2.Text = Hz_in_mms(Motor(Motornummer, Satznummer).Maximalfrequenz2, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung).ToString("N3")

            End Select
        End If
    End Sub

    ''' <summary>
    ''' All three unit handlers use the same three-way test, because the feed constant is needed as
    ''' soon as any display uses mm. Whenever the field is shown, its text is reloaded from
    ''' Motor(Motornummer, 0). An unsaved edit is therefore replaced when any unit combo changes.
    ''' </summary>
    Private Sub cmbEinheitStrecke_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbEinheitStrecke.SelectedIndexChanged
        ' Or evaluates all three comparisons. "mm" and "mm/s" are the same in both languages, so
        ' no Language test is needed. For example, distance "steps", speed "mm/s" and counter
        ' "degree" show the field.
        If cmbEinheitStrecke.Text = "mm" Or cmbEinheitGeschwindigkeit.Text = "mm/s" Or cmbEinheitZähler.Text = "mm" Then
            txtVorschubkonstante.Visible = True
            txtVorschubkonstante.Text = Motor(Motornummer, 0).Vorschubkonstante.ToString
            lblVorschubkonstante.Visible = True
            lblVorschubkonstanteEinheit.Visible = True
        Else
            ' Hiding leaves the text in the box. cmdOK_Click does not read it unless one of the
            ' units is mm.
            txtVorschubkonstante.Visible = False
            lblVorschubkonstante.Visible = False
            lblVorschubkonstanteEinheit.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Same test as in cmbEinheitStrecke_SelectedIndexChanged. It also runs during Load when the
    ''' speed combo's Text is set.
    ''' </summary>
    Private Sub cmbEinheitGeschwindigkeit_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbEinheitGeschwindigkeit.SelectedIndexChanged
        ' The operands come in a different order than in the other two handlers. With Or, all
        ' three are evaluated, so the result is the same.
        If cmbEinheitGeschwindigkeit.Text = "mm/s" Or cmbEinheitStrecke.Text = "mm" Or cmbEinheitZähler.Text = "mm" Then
            txtVorschubkonstante.Visible = True
            txtVorschubkonstante.Text = Motor(Motornummer, 0).Vorschubkonstante.ToString
            lblVorschubkonstante.Visible = True
            lblVorschubkonstanteEinheit.Visible = True
        Else
            ' When no unit uses mm, all three feed-constant controls are hidden together.
            txtVorschubkonstante.Visible = False
            lblVorschubkonstante.Visible = False
            lblVorschubkonstanteEinheit.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Same test as the other two unit handlers. During Load this combo is set last, so its result
    ''' decides the final visibility.
    ''' </summary>
    Private Sub cmbEinheitZähler_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbEinheitZähler.SelectedIndexChanged
        ' For example, counter "mm" with distance "degree" and speed "Hz" shows the field. Any
        ' single mm unit is enough.
        If cmbEinheitZähler.Text = "mm" Or cmbEinheitGeschwindigkeit.Text = "mm/s" Or cmbEinheitStrecke.Text = "mm" Then
            txtVorschubkonstante.Visible = True
            txtVorschubkonstante.Text = Motor(Motornummer, 0).Vorschubkonstante.ToString
            lblVorschubkonstante.Visible = True
            lblVorschubkonstanteEinheit.Visible = True
        Else
            txtVorschubkonstante.Visible = False
            lblVorschubkonstante.Visible = False
            ' The label and unit label are hidden together with the box, exactly as in the other
            ' two handlers.
            lblVorschubkonstanteEinheit.Visible = False
        End If
    End Sub


End Class
