' Saves and loads the settings of 16 motors as a .pdi text file, and rebuilds the main form for
' the mode of the selected motor. The Motor table is indexed by motor number 1 to 16 and record
' number, where record 0 holds motor-wide settings and records 1 to 16 hold per-record values.
' Save and load walk that table in the same nested order, one value per line, so the file has no
' field names and depends on position alone. The current file path lives in the window title: each
' save or load writes it there, and DateiSpeichern reads it back. After a load, Motornummer and
' Satznummer are reset to 1 and Motorwechsel redraws the form for motor 1.
Partial Public Class frmHauptmenue
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the form for the motor in Motornummer, reading its mode from record 0. All four
    ''' mode menu items are cleared first, so only the one matching Betriebsmodus ends up checked.
    ''' If Betriebsmodus is none of "P", "D", "F" or "T", every item stays unchecked and no mode
    ''' surface is set up.
    ''' </summary>
    Public Sub Motorwechsel()
        mnuPosition.Checked = False
        mnuDrehzahl.Checked = False
        mnuFlagposition.Checked = False
        mnuTaktRichtung.Checked = False
        ' The controller settings menu is enabled only when the controller string equals "DMCI62"
        ' exactly; any other value, empty included, disables it.
        If Motor(Motornummer, 0).Steuerung = "DMCI62" Then
            mnuReglereinstellungen.Enabled = True
        Else : mnuReglereinstellungen.Enabled = False
        End If

        ' Each branch runs its own surface setup first and then sets Satznummer to 1 before the
        ' display calls, so record 1 is the one shown and highlighted after every motor or mode
        ' change. Only the "P" and "F" branches call StreckenAnzeigen.
        Select Case Motor(Motornummer, 0).Betriebsmodus
            Case "P"
                mnuPosition.Checked = True
                OberflächePosition()
                Satznummer = 1
                StreckenAnzeigen()
                Streckendaten_anzeigen()
                Motordaten_anzeigen()
                Strecke_Hintergrund_weiß()
                txtStrecke1.BackColor = Color.Aqua
                ' Only record 1 is checked here, because Satznummer was just set to 1. When that
                ' record uses an external or internal reference run, the repeat count, pause and
                ' direction-reversal controls are hidden and only the direction selector stays
                ' visible. Otherwise all of them are shown.
                If Motor(Motornummer, Satznummer).ReferenzfahrtExt = True Or Motor(Motornummer, Satznummer).ReferenzfahrtInt = True Then
                    lblRichtung.Visible = True
                    cmbRichtung.Visible = True
                    lblSatzdurchgänge.Visible = False
                    txtSatzdurchgänge.Visible = False
                    lblSatzpause.Visible = False
                    txtSatzpause.Visible = False
                    lblEinheitSatzpause.Visible = False
                    chkRichtungsumkehr.Visible = False
                Else : lblRichtung.Visible = True
                    cmbRichtung.Visible = True
                    lblSatzdurchgänge.Visible = True
                    txtSatzdurchgänge.Visible = True
                    lblSatzpause.Visible = True
                    txtSatzpause.Visible = True
                    lblEinheitSatzpause.Visible = True
                    chkRichtungsumkehr.Visible = True
                End If
                If Language = "D" Then
                    cmdSatztest.Text = "Test Satz 1"
                Else : cmdSatztest.Text = "Test Record 1"
                End If
                cmdSatztest.Focus()
                ' The flag is set just before the drawing call in all four branches, and a new
                ' mode branch should keep that order.
                GrafikNeu = True
                Streckengrafik_zeichnen()
            Case "D"
                mnuDrehzahl.Checked = True
                OberflächeDrehzahl()
                Satznummer = 1
                Streckendaten_anzeigen()
                Motordaten_anzeigen()
                Strecke_Hintergrund_weiß()
                txtStrecke1.BackColor = Color.Aqua
                If Language = "D" Then
                    cmdSatztest.Text = "Test Satz 1"
                Else : cmdSatztest.Text = "Test Record 1"
                End If
                cmdSatztest.Focus()
                GrafikNeu = True
                Streckengrafik_zeichnen()
            Case "F"
                mnuFlagposition.Checked = True
                OberflächeFlagPosition()
                Satznummer = 1
                StreckenAnzeigen()
                Streckendaten_anzeigen()
                Motordaten_anzeigen()
                Strecke_Hintergrund_weiß()
                txtStrecke1.BackColor = Color.Aqua
                If Language = "D" Then
                    cmdSatztest.Text = "Test Satz 1"
                Else : cmdSatztest.Text = "Test Record 1"
                End If
                cmdSatztest.Focus()
                GrafikNeu = True
                Streckengrafik_zeichnen()
            ' This branch leaves the text of cmdSatztest unchanged, so it keeps whatever label the
            ' previous mode set.
            Case "T"
                mnuTaktRichtung.Checked = True
                OberflächeTaktRichtung()
                Satznummer = 1
                Streckendaten_anzeigen()
                Motordaten_anzeigen()
                Strecke_Hintergrund_weiß()
                txtStrecke1.BackColor = Color.Aqua
                cmdSatztest.Focus()
                GrafikNeu = True
                Streckengrafik_zeichnen()
        End Select
    End Sub

    ''' <summary>
    ''' Writes into the record chosen by Satznummer of the current motor, so the record has to be
    ''' selected before the box changes. The value is written back to the file as True or False
    ''' text.
    ''' </summary>
    Private Sub chkRichtungsumkehr_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRichtungsumkehr.CheckedChanged
        Motor(Motornummer, Satznummer).Richtungsumkehr = chkRichtungsumkehr.Checked
    End Sub

    ''' <summary>
    ''' The direction is always stored in German as "links" or "rechts", whatever the interface
    ''' language. In German mode the combo text is stored as it stands, so those entries must read
    ''' exactly "links" and "rechts". In English mode, any text other than "Left", empty text
    ''' included, becomes "rechts".
    ''' </summary>
    Private Sub cmbRichtung_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRichtung.SelectedIndexChanged
        If Language = "D" Then
            Motor(Motornummer, Satznummer).Richtung = cmbRichtung.Text
        Else
            If cmbRichtung.Text = "Left" Then
                Motor(Motornummer, Satznummer).Richtung = "links"
            Else : Motor(Motornummer, Satznummer).Richtung = "rechts"
            End If
        End If
    End Sub

    ''' <summary>
    ''' The main form is hidden rather than closed, so the Motor table and its other state stay in
    ''' memory while the controller form is open.
    ''' </summary>
    Private Sub mnusteuerung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSteuerung.Click
        Dim NeuAufruf As New frmSteuerung
        NeuAufruf.Show()
        Me.Visible = False
    End Sub
    Private Sub mnuSpeichernUnter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSpeichernUnter.Click
        DateiSpeichernUnter()
    End Sub
    ''' <summary>
    ''' The whole window title is compared against the two untitled titles, one for each language.
    ''' Any other title is taken to carry a real path, which DateiSpeichern then cuts out of the
    ''' title.
    ''' </summary>
    Private Sub mnuSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSpeichern.Click
        If Me.Text = "Lanbenia-Munich      Unbenannt.pdi" Or Me.Text = "Lanbenia-Munich      unknown.pdi" Then
            DateiSpeichernUnter()
        Else : DateiSpeichern()
        End If
    End Sub

    ''' <summary>
    ''' Pfad is preset to "Unbenannt.pdi", and the title is set after the If block. So cancelling
    ''' the dialog leaves the title as the German untitled title, and the next plain Save opens this
    ''' dialog again.
    ''' </summary>
    Private Sub DateiSpeichernUnter()
        Pfad = "Unbenannt.pdi"
        SaveFileDialog1.InitialDirectory = Application.ExecutablePath
        If Language = "E" Then
            SaveFileDialog1.Filter = "PDI-Files (*.pdi)|*.pdi"
        Else : SaveFileDialog1.Filter = "PDI-Dateien (*.pdi)|*.pdi"
        End If
        If SaveFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Pfad = SaveFileDialog1.FileName
            Dim Schreibrichtung As System.IO.StreamWriter
            Dim Zeilencounter1 As Integer
            Dim Zeilencounter2 As Integer
            ' CreateText creates the file or overwrites an existing one. Each motor takes 31 lines
            ' of record-0 settings plus 16 records × 12 lines = 192, which is 223 lines per motor
            ' and 3568 lines for all 16 motors.
            Schreibrichtung = System.IO.File.CreateText(Pfad)
            For Zeilencounter1 = 1 To 16
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).Steuerung)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).Betriebsmodus)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).Schrittmodus)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).Phasenstrom)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).Stromabsenkung)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).EinheitSchritte)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).Vorschubkonstante)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).Untersetzung)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).Getriebe)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).EinheitGeschwindigkeit)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).EinheitPosition)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).IstPosition)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).Endschaltertyp)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).EndschalterverhaltenExt)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).EndschalterverhaltenInt)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).EndschalterverhaltenBetrExt)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).EndschalterverhaltenBetrInt)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).Umkehrspiel)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).Schrittwinkel)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).Stromgrenze)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).Polpaarzahl)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).Encoderstrichzahl)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).Istwertglättung)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).I_P)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).I_I)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).D_P)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).D_I)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).P_P)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).P_V)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).Ueberlastgrenze)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).Ueberlastdauer)


                ' A motor's records follow straight after its own settings, so the file is grouped
                ' motor by motor. DateiOeffnen reads in exactly this order, so a field added or
                ' moved here must change the same way there and in DateiSpeichern.
                For Zeilencounter2 = 1 To 16
                    Schreibrichtung.WriteLine(Motor(Zeilencounter1, Zeilencounter2).Positionierart)
                    Schreibrichtung.WriteLine(Motor(Zeilencounter1, Zeilencounter2).Schritte)
                    Schreibrichtung.WriteLine(Motor(Zeilencounter1, Zeilencounter2).Startfrequenz)
                    Schreibrichtung.WriteLine(Motor(Zeilencounter1, Zeilencounter2).Maximalfrequenz1)
                    Schreibrichtung.WriteLine(Motor(Zeilencounter1, Zeilencounter2).Maximalfrequenz2)
                    Schreibrichtung.WriteLine(Motor(Zeilencounter1, Zeilencounter2).Rampe)
                    Schreibrichtung.WriteLine(Motor(Zeilencounter1, Zeilencounter2).Richtung)
                    Schreibrichtung.WriteLine(Motor(Zeilencounter1, Zeilencounter2).Richtungsumkehr)
                    Schreibrichtung.WriteLine(Motor(Zeilencounter1, Zeilencounter2).ReferenzfahrtExt)
                    Schreibrichtung.WriteLine(Motor(Zeilencounter1, Zeilencounter2).ReferenzfahrtInt)
                    Schreibrichtung.WriteLine(Motor(Zeilencounter1, Zeilencounter2).Satzdurchgänge)
                    Schreibrichtung.WriteLine(Motor(Zeilencounter1, Zeilencounter2).Satzpause)
                Next
            Next
            ' Closing flushes the buffered lines into the file.
            Schreibrichtung.Close()
        End If
        Me.Text = "Lanbenia-Munich      " & Pfad
    End Sub

    ''' <summary>
    ''' Writes the same layout as DateiSpeichernUnter, but without a dialog, to the path held in the
    ''' title. The two write loops must stay line-for-line identical, or files from one cannot be
    ''' read back by DateiOeffnen.
    ''' </summary>
    Private Sub DateiSpeichern()
        ' The path is taken back out of the window title. Start position 22 follows the 21
        ' characters of the "Lanbenia-Munich      " prefix that is set after each save and load,
        ' and it must change together with that prefix.
        Pfad = Mid(Me.Text, 22, Len(Me.Text))
        Dim Schreibrichtung As System.IO.StreamWriter
        Dim Zeilencounter1 As Integer
        Dim Zeilencounter2 As Integer
        ' Overwrites the file named in the title without asking. For the title "Lanbenia-Munich
        ' D:\a.pdi", Pfad is "D:\a.pdi".
        Schreibrichtung = System.IO.File.CreateText(Pfad)
        For Zeilencounter1 = 1 To 16
            Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).Steuerung)
            Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).Betriebsmodus)
            Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).Schrittmodus)
            Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).Phasenstrom)
            Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).Stromabsenkung)
            Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).EinheitSchritte)
            Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).Vorschubkonstante)
            Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).Untersetzung)
            Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).Getriebe)
            Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).EinheitGeschwindigkeit)
            Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).EinheitPosition)
            Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).IstPosition)
            Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).Endschaltertyp)
            Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).EndschalterverhaltenExt)
            Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).EndschalterverhaltenInt)
            Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).EndschalterverhaltenBetrExt)
            Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).EndschalterverhaltenBetrInt)
            Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).Umkehrspiel)
            Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).Schrittwinkel)
            Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).Stromgrenze)
            Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).Polpaarzahl)
            Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).Encoderstrichzahl)
            Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).Istwertglättung)
            Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).I_P)
            Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).I_I)
            Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).D_P)
            Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).D_I)
            Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).P_P)
            Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).P_V)
            Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).Ueberlastgrenze)
            Schreibrichtung.WriteLine(Motor(Zeilencounter1, 0).Ueberlastdauer)


            For Zeilencounter2 = 1 To 16
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, Zeilencounter2).Positionierart)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, Zeilencounter2).Schritte)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, Zeilencounter2).Startfrequenz)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, Zeilencounter2).Maximalfrequenz1)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, Zeilencounter2).Maximalfrequenz2)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, Zeilencounter2).Rampe)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, Zeilencounter2).Richtung)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, Zeilencounter2).Richtungsumkehr)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, Zeilencounter2).ReferenzfahrtExt)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, Zeilencounter2).ReferenzfahrtInt)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, Zeilencounter2).Satzdurchgänge)
                Schreibrichtung.WriteLine(Motor(Zeilencounter1, Zeilencounter2).Satzpause)
            Next
        Next
        Schreibrichtung.Close()

        ' Setting the title again with the same prefix keeps the fixed start position used above
        ' correct for the next save.
        Me.Text = "Lanbenia-Munich      " & Pfad
    End Sub

    ''' <summary>
    ''' Loads a .pdi file into the Motor table. The filter text is German in both languages, and the
    ''' dialog accepts only files that exist.
    ''' </summary>
    Private Sub DateiOeffnen()
        With OpenFileDialog1
            .DefaultExt = "pdi"
            .Filter = "PDI-Dateien (*.pdi)|*.pdi"
            .CheckFileExists = True
            .InitialDirectory = Application.ExecutablePath
            If Language = "D" Then
                .Title = "Lanbenia-Munich   Datei öffnen"
            Else : .Title = "Lanbenia-Munich   Open File"
            End If
        End With
        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Pfad = OpenFileDialog1.FileName
            Dim Leserichtung As System.IO.StreamReader
            Dim Zeilencounter1 As Integer
            Dim Zeilencounter2 As Integer
            ' Lines are read in the exact order the save routines write them, and each string is
            ' converted into the type of its field on assignment. Past the end of the file,
            ' ReadLine returns Nothing, so a short file does not stop the loops; the remaining
            ' fields are assigned from Nothing.
            Leserichtung = System.IO.File.OpenText(Pfad)
            For Zeilencounter1 = 1 To 16
                Motor(Zeilencounter1, 0).Steuerung = Leserichtung.ReadLine
                Motor(Zeilencounter1, 0).Betriebsmodus = Leserichtung.ReadLine
                Motor(Zeilencounter1, 0).Schrittmodus = Leserichtung.ReadLine
                Motor(Zeilencounter1, 0).Phasenstrom = Leserichtung.ReadLine
                Motor(Zeilencounter1, 0).Stromabsenkung = Leserichtung.ReadLine
                Motor(Zeilencounter1, 0).EinheitSchritte = Leserichtung.ReadLine
                Motor(Zeilencounter1, 0).Vorschubkonstante = Leserichtung.ReadLine
                Motor(Zeilencounter1, 0).Untersetzung = Leserichtung.ReadLine
                Motor(Zeilencounter1, 0).Getriebe = Leserichtung.ReadLine
                Motor(Zeilencounter1, 0).EinheitGeschwindigkeit = Leserichtung.ReadLine
                Motor(Zeilencounter1, 0).EinheitPosition = Leserichtung.ReadLine
                Motor(Zeilencounter1, 0).IstPosition = Leserichtung.ReadLine
                Motor(Zeilencounter1, 0).Endschaltertyp = Leserichtung.ReadLine
                Motor(Zeilencounter1, 0).EndschalterverhaltenExt = Leserichtung.ReadLine
                Motor(Zeilencounter1, 0).EndschalterverhaltenInt = Leserichtung.ReadLine
                Motor(Zeilencounter1, 0).EndschalterverhaltenBetrExt = Leserichtung.ReadLine
                Motor(Zeilencounter1, 0).EndschalterverhaltenBetrInt = Leserichtung.ReadLine
                Motor(Zeilencounter1, 0).Umkehrspiel = Leserichtung.ReadLine
                Motor(Zeilencounter1, 0).Schrittwinkel = Leserichtung.ReadLine
                Motor(Zeilencounter1, 0).Stromgrenze = Leserichtung.ReadLine
                Motor(Zeilencounter1, 0).Polpaarzahl = Leserichtung.ReadLine
                Motor(Zeilencounter1, 0).Encoderstrichzahl = Leserichtung.ReadLine
                Motor(Zeilencounter1, 0).Istwertglättung = Leserichtung.ReadLine
                Motor(Zeilencounter1, 0).I_P = Leserichtung.ReadLine
                Motor(Zeilencounter1, 0).I_I = Leserichtung.ReadLine
                Motor(Zeilencounter1, 0).D_P = Leserichtung.ReadLine
                Motor(Zeilencounter1, 0).D_I = Leserichtung.ReadLine
                Motor(Zeilencounter1, 0).P_P = Leserichtung.ReadLine
                Motor(Zeilencounter1, 0).P_V = Leserichtung.ReadLine
                Motor(Zeilencounter1, 0).Ueberlastgrenze = Leserichtung.ReadLine
                Motor(Zeilencounter1, 0).Ueberlastdauer = Leserichtung.ReadLine

                ' The 12 record fields per record must match the 12 written per record, or every
                ' later motor is read out of step.
                For Zeilencounter2 = 1 To 16
                    Motor(Zeilencounter1, Zeilencounter2).Positionierart = Leserichtung.ReadLine
                    Motor(Zeilencounter1, Zeilencounter2).Schritte = Leserichtung.ReadLine
                    Motor(Zeilencounter1, Zeilencounter2).Startfrequenz = Leserichtung.ReadLine
                    Motor(Zeilencounter1, Zeilencounter2).Maximalfrequenz1 = Leserichtung.ReadLine
                    Motor(Zeilencounter1, Zeilencounter2).Maximalfrequenz2 = Leserichtung.ReadLine
                    Motor(Zeilencounter1, Zeilencounter2).Rampe = Leserichtung.ReadLine
                    Motor(Zeilencounter1, Zeilencounter2).Richtung = Leserichtung.ReadLine
                    Motor(Zeilencounter1, Zeilencounter2).Richtungsumkehr = Leserichtung.ReadLine
                    Motor(Zeilencounter1, Zeilencounter2).ReferenzfahrtExt = Leserichtung.ReadLine
                    Motor(Zeilencounter1, Zeilencounter2).ReferenzfahrtInt = Leserichtung.ReadLine
                    Motor(Zeilencounter1, Zeilencounter2).Satzdurchgänge = Leserichtung.ReadLine
                    Motor(Zeilencounter1, Zeilencounter2).Satzpause = Leserichtung.ReadLine
                Next
            Next
            Leserichtung.Close()

            ' The prefix matches the one DateiSpeichern strips off, and the untitled check in
            ' mnuSpeichern_Click no longer matches. So a later Save writes straight back to this
            ' file.
            Me.Text = "Lanbenia-Munich      " & Pfad
            ' Both indexes must be set before the label and Motorwechsel run, because those read
            ' Motor(Motornummer, ...) and Motorwechsel works from Satznummer 1.
            Motornummer = 1
            Satznummer = 1
            lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
            ' MotorcheckAus runs before motor 1 is checked, so the motor 1 menu check is the last
            ' one set.
            MotorcheckAus()
            mnuMotor1.Checked = True
            ' Rebuilds the form from the mode just loaded for motor 1. If that mode string is not
            ' one of the four known letters, all mode menu items stay unchecked.
            Motorwechsel()
        End If
    End Sub

    Private Sub mnuDateiOeffnen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDateiOeffnen.Click
        DateiOeffnen()
    End Sub
End Class
