Imports System.Linq

''' <summary>The main window's jobs that do not talk to the controller.</summary>
<Collection("Programm")>
Public Class HauptfensterTests
    ''' <summary>Answers a file dialog of Mono's with the given path.</summary>
    Private Shared Function Datei(ByVal Pfad As String) As Func(Of Form, Boolean)
        ' Mono's file dialog is recognised by its type name. Any other form returns False so that
        ' other handlers can take it.
        Return Function(d As Form)
                   If d.GetType.Name <> "DialogForm" Then Return False
                   ' The editable combo box is the file name field. The first Save or Open button
                   ' then confirms the typed path.
                   d.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = Pfad
                   d.Controls.OfType(Of Button).First(Function(b) b.Text = "Save" Or b.Text = "Open").PerformClick()
                   Return True
               End Function
    End Function

    <Fact>
    Public Sub Start_mit_gespeichertem_Port_zeigt_Sätze_Motordaten_und_Grafik()
        Dim f As frmHauptmenue = Hauptfenster()
        Ui(Sub()
               Assert.True(f.Visible)
               ' With no file loaded, the title ends in the default name "Unbenannt.pdi".
               Assert.Equal("Lanbenia-Munich      Unbenannt.pdi", f.Text)
               Assert.Equal("400", f.txtStrecke1.Text)
               Assert.Equal("Satzparameter Satz 1", f.lblSatznummer.Text)
               Assert.Equal("Streckengrafik Satz 1", f.lblStreckengrafik.Text)
               Assert.Equal("Motor 1 PD4-I-V2", f.lblMotornummer.Text)
               ' Set 1's defaults and motor 1's data are shown as soon as the window opens,
               ' including the maximum speed with one decimal and a comma.
               Assert.Equal("150,0 U/min", f.lblMaxdrehzahl.Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub Erster_Start_fragt_zuerst_modal_nach_dem_Port()
        Hauptfenster()
        Dim HauptfensterSichtbar As Boolean = True
        Ui(Sub()
               ' Closes the main window and clears the stored port and language values so that the
               ' next Show behaves like a first start.
               frmHauptmenue.DefInstance.Close()
               Registrierung_schreiben(Nothing, Nothing)
               Com.Port = 7
               Dialog = Function(d As Form)
                            Dim k As frmKommunikation = TryCast(d, frmKommunikation)
                            If k Is Nothing Then Return False
                            ' Records whether the main window was already visible while the port
                            ' dialog was open. It must still be hidden, because the dialog comes
                            ' first and modally.
                            HauptfensterSichtbar = frmHauptmenue.DefInstance.Visible
                            k.cmbPort.Text = "COM1"
                            k.cmdOK.PerformClick()
                            Return True
                        End Function
               frmHauptmenue.DefInstance.Show()
               Assert.False(HauptfensterSichtbar)
               Assert.True(frmHauptmenue.DefInstance.Visible)
               ' Choosing COM1 replaces the preset port 7 and writes "1" into the stored settings.
               Assert.Equal(1, Com.Port)
               Assert.Equal("1", Registrierung_lesen()("Portnummer"))
           End Sub)
    End Sub

    <Fact>
    Public Sub Neu_setzt_alles_zurück_und_Speichern_fragt_danach_nach_dem_Namen()
        Dim f As frmHauptmenue = Hauptfenster()
        Dim Gefragt As Boolean
        Ui(Sub()
               ' Changes a value far from set 1 (motor 3 mode, motor 5 set 7) to show that New
               ' resets every motor and every set.
               Motor(3, 0).Betriebsmodus = "D"
               Motor(5, 7).Schritte = 1234
               f.Text = "Lanbenia-Munich      /tmp/alt.pdi"
               f.mnuDateiNeu.PerformClick()
               Assert.Equal("P", Motor(3, 0).Betriebsmodus)
               Assert.Equal(400.0, Motor(5, 7).Schritte)
               Assert.Equal("Lanbenia-Munich      Unbenannt.pdi", f.Text)
               ' After New there is no file name, so Save must open the Save dialog. The handler
               ' closes the dialog at once to cancel the write.
               Dialog = Function(d As Form)
                            Gefragt = d.GetType.Name = "DialogForm"
                            d.Close()
                            Return Gefragt
                        End Function
               f.mnuSpeichern.PerformClick()
               Assert.True(Gefragt)
           End Sub)
    End Sub

    <Fact>
    Public Sub Speichern_unter_und_Speichern_schreiben_dieselbe_Datei()
        Dim f As frmHauptmenue = Hauptfenster()
        ' GetTempFileName creates an empty file; the ".pdi" name is a separate, new path that the
        ' Save As dialog receives.
        Dim Pfad As String = IO.Path.GetTempFileName & ".pdi"
        Ui(Sub()
               Dialog = Datei(Pfad)
               f.mnuSpeichernUnter.PerformClick()
               ' A saved file always has this fixed number of lines.
               Assert.Equal(3568, IO.File.ReadAllLines(Pfad).Length)
               Assert.Equal("Lanbenia-Munich      " & Pfad, f.Text)
               Motor(1, 1).Schritte = 4711
               f.mnuSpeichern.PerformClick()
               ' Plain Save writes to the path chosen by Save As, and set 1's steps of motor 1 sit
               ' at index 32 of the file.
               Assert.Equal("4711", IO.File.ReadAllLines(Pfad)(32))
           End Sub)
        IO.File.Delete(Pfad)
    End Sub

    <Fact>
    Public Sub Öffnen_bringt_jeden_gespeicherten_Wert_zurück()
        Dim f As frmHauptmenue = Hauptfenster()
        Dim Pfad As String = IO.Path.GetTempFileName & ".pdi"
        Ui(Sub()
               ' jedes Feld eines Motors und eines Satzes anders als die Vorgabe
               With Motor(16, 0)
                   .Steuerung = "PD6-I" : .Betriebsmodus = "F" : .Schrittmodus = "Viertelschritt" : .Phasenstrom = 75
                   .Stromabsenkung = 25 : .EinheitSchritte = "mm" : .Vorschubkonstante = 2.5 : .Untersetzung = 3
                   .Getriebe = True : .EinheitGeschwindigkeit = "mm/s" : .EinheitPosition = "Grad" : .IstPosition = -12
                   .Endschaltertyp = "Schließer" : .EndschalterverhaltenExt = "FreiVor" : .EndschalterverhaltenInt = "FreiVor"
                   .EndschalterverhaltenBetrExt = "Stop" : .EndschalterverhaltenBetrInt = "FreiRück" : .Umkehrspiel = 9
                   .Schrittwinkel = 0.9 : .Stromgrenze = 50 : .Polpaarzahl = 5 : .Encoderstrichzahl = 500
                   .Istwertglättung = 8 : .I_P = 3 : .I_I = 4 : .D_P = 5 : .D_I = 6 : .P_P = 7 : .P_V = 8
                   .Ueberlastgrenze = 90 : .Ueberlastdauer = 300
               End With
               With Motor(16, 16)
                   .Positionierart = "A" : .Schritte = -800 : .Startfrequenz = 500 : .Maximalfrequenz1 = 3000
                   .Maximalfrequenz2 = 4000 : .Rampe = 7 : .Richtung = "rechts" : .Richtungsumkehr = True
                   .ReferenzfahrtExt = True : .ReferenzfahrtInt = True : .Satzdurchgänge = 3 : .Satzpause = 2.5
               End With
               Dim Vorher As String() = {Werte(Motor(16, 0)), Werte(Motor(16, 16))}
               Dialog = Datei(Pfad)
               f.mnuSpeichernUnter.PerformClick()
               f.mnuDateiNeu.PerformClick()
               ' Only motor data are compared after New. Set 16 is checked after reopening.
               Assert.NotEqual(Vorher(0), Werte(Motor(16, 0)))
               Dialog = Datei(Pfad)
               f.mnuDateiOeffnen.PerformClick()
               Assert.Equal(Vorher(0), Werte(Motor(16, 0)))
               Assert.Equal(Vorher(1), Werte(Motor(16, 16)))
               Assert.Equal("Lanbenia-Munich      " & Pfad, f.Text)
           End Sub)
        IO.File.Delete(Pfad)
    End Sub

    Private Shared Function Werte(ByVal m As clsMotor) As String
        ' Reflection joins every public property of clsMotor as name=value, so a property that the
        ' file does not keep would break the equality.
        Return String.Join("|", GetType(clsMotor).GetProperties.Select(Function(p) p.Name & "=" & CStr(p.GetValue(m))))
    End Function

    <Fact>
    Public Sub Beenden_schließt_das_Programm()
        Dim f As frmHauptmenue = Hauptfenster()
        Ui(Sub()
               f.mnuBeenden.PerformClick()
               ' Exit must dispose the main window, not just hide it.
               Assert.True(f.IsDisposed)
           End Sub)
    End Sub

    <Fact>
    Public Sub Motor_7_zeigt_Modus_Sätze_und_Daten_von_Motor_7()
        Dim f As frmHauptmenue = Hauptfenster()
        Ui(Sub()
               Motor(7, 0).Betriebsmodus = "F"
               Motor(7, 0).Steuerung = "PD6-I"
               Motor(7, 1).Schritte = 1234
               Motor(7, 1).Maximalfrequenz1 = 3000
               f.mnuMotor7.PerformClick()
               ' Selecting motor 7 switches the current motor number and loads that motor's mode
               ' into the menu check, its type into the label and its set 1 into the fields.
               Assert.Equal(7, Motornummer)
               Assert.True(f.mnuFlagposition.Checked)
               Assert.Equal("Motor 7 PD6-I", f.lblMotornummer.Text)
               Assert.Equal("1234", f.txtStrecke1.Text)
               Assert.Equal("3000", f.txtMaximalfrequenz1.Text)
               f.mnuMotor1.PerformClick()
               ' Going back to motor 1 shows its own default distance again, so motor 7's values
               ' were not copied over.
               Assert.Equal("400", f.txtStrecke1.Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub Modus_folgt_dem_Menü_und_wird_abgelehnt_wo_die_Steuerung_ihn_nicht_hat()
        Dim f As frmHauptmenue = Hauptfenster()
        Ui(Sub()
               f.mnuDrehzahl.PerformClick()
               Assert.Equal("D", Motor(1, 0).Betriebsmodus)
               ' And evaluates both sides. The assertion holds if at least one of the ramp box and
               ' the total-distance label is hidden in speed mode.
               Assert.False(f.txtRampe.Visible And f.lblGesamtstrecke.Visible)
               f.mnuPosition.PerformClick()
               Assert.Equal("P", Motor(1, 0).Betriebsmodus)
               Motor(1, 0).Steuerung = "DMCI62"
               f.mnuTaktRichtung.PerformClick()
               ' For a controller type without Takt-Richtung the menu choice is refused: the mode
               ' stays "P" and a message explains why.
               Assert.Equal("P", Motor(1, 0).Betriebsmodus)
               Assert.Contains("Modus Takt-Richtung ist bei dieser Steuerung nicht verfügbar!", Meldungen)
           End Sub)
    End Sub

    <Fact>
    Public Sub Satz_bearbeiten_speichert_gültige_Werte_und_färbt_ungültige_rot()
        Dim f As frmHauptmenue = Hauptfenster()
        Ui(Sub()
               Satz_wählen(f, 2)
               f.txtStrecke2.Text = "800"
               f.txtStartfrequenz.Text = "500"
               f.txtMaximalfrequenz1.Text = "2000"
               f.txtRampe.Text = "5"
               f.cmbRichtung.Text = "rechts"
               f.optSatz2Abs.Checked = True
               ' Leaving the option button commits absolute mode. The text boxes are committed as
               ' they change, without a focus move.
               Fokus(f.optSatz2Abs)
               With Motor(1, 2)
                   Assert.Equal({800.0, 500, 2000, 5}, {.Schritte, .Startfrequenz, .Maximalfrequenz1, .Rampe})
                   Assert.Equal("rechts", .Richtung)
                   Assert.Equal("A", .Positionierart)
               End With
               ' Editing set 2 must leave set 1's start frequency at its default of 400.
               Assert.Equal(400, Motor(1, 1).Startfrequenz)
               ' Eingaben außerhalb des Bereichs: rot, der Satz behält den letzten Wert
               f.txtStrecke2.Text = "9000000"
               f.txtMaximalfrequenz1.Text = "50"
               f.txtRampe.Text = "300"
               Assert.Equal({800.0, 2000, 5}, {Motor(1, 2).Schritte, Motor(1, 2).Maximalfrequenz1, Motor(1, 2).Rampe})
               ' Each out-of-range entry is painted red while the set keeps its last valid value.
               Assert.Equal({Color.Red, Color.Red, Color.Red}, {f.txtStrecke2.ForeColor, f.txtMaximalfrequenz1.ForeColor, f.txtRampe.ForeColor})
               f.optSatz2Rel.Checked = True
               Fokus(f.optSatz2Rel)
               f.txtStrecke2.Text = "-5"
               ' In relative mode a negative distance is invalid, unlike in absolute mode.
               Assert.Equal(Color.Red, f.txtStrecke2.ForeColor)
               ' R: Referenzfahrt extern
               f.txtStrecke2.Text = "R"
               ' Typing "R" as the distance marks the set for an external reference move.
               Assert.True(Motor(1, 2).ReferenzfahrtExt)
           End Sub)
    End Sub

    <Fact>
    Public Sub Streckengrafik_zeigt_Rampen_des_Satzes_und_in_Takt_Richtung_nur_die_Beschreibung()
        Dim f As frmHauptmenue = Hauptfenster()
        Ui(Sub()
               Satz_wählen(f, 3)
               f.txtStrecke3.Text = "20000"
               f.txtStartfrequenz.Text = "300"
               f.txtMaximalfrequenz1.Text = "2500"
               f.txtRampe.Text = "4"
               Assert.Equal("Streckengrafik Satz 3", f.lblStreckengrafik.Text)
               ' The labels must match the same acceleration helpers. The time is converted from
               ' seconds to milliseconds with two decimals.
               Assert.Equal(Beschleunigungs_Schritte(300, 2500, 4) & " Schr.", f.lblBeschleunigungsschritte1.Text)
               Assert.Equal((Beschleunigungs_Zeit(300, 2500, 4) * 1000).ToString("N2") & " ms", f.lblBeschleunigungszeitGrafik2.Text)
               Assert.Equal("20000 Schr.", f.lblGesamtstrecke.Text)
               Assert.Equal("2500 Hz", f.lblFrequenz3.Text)
               ' zu kurze Strecke: V Max wird nicht erreicht
               f.txtStrecke3.Text = "100"
               ' 100 steps are too short to reach 2500 Hz, so the peak label shows a lower
               ' frequency.
               Assert.NotEqual("2500 Hz", f.lblFrequenz3.Text)
               f.mnuTaktRichtung.PerformClick()
               Assert.True(f.lblBeschreibungStreckengrafik.Visible)
               ' In Takt-Richtung mode the graph shows only its description text. Or requires all
               ' three labels to be hidden.
               Assert.False(f.lblFrequenz1.Visible Or f.lblBeschleunigungsschritte1.Visible Or f.lblGesamtzeit.Visible)
           End Sub)
    End Sub

    <Fact>
    Public Sub Sprache_schaltet_die_Beschriftung_um_und_wird_gespeichert()
        Dim f As frmHauptmenue = Hauptfenster()
        Ui(Sub()
               ' die gewählte Richtung bleibt, auch wenn dieselbe Sprache noch einmal gewählt wird
               f.cmbRichtung.Text = "rechts"
               f.mnuSpracheDeutsch.PerformClick()
               Assert.Equal({"rechts", "rechts"}, {f.cmbRichtung.Text, Motor(1, 1).Richtung})
               f.mnuSpracheEnglisch.PerformClick()
               Assert.Equal("Store Data", f.cmdDatenSpeichern.Text)
               Assert.Equal("Route Graph Record 1", f.lblStreckengrafik.Text)
               ' Each language change is written into the stored settings at once as "E" or "D".
               Assert.Equal("E", Registrierung_lesen()("Language"))
               f.mnuSpracheDeutsch.PerformClick()
               Assert.Equal("Daten speichern", f.cmdDatenSpeichern.Text)
               Assert.Equal("D", Registrierung_lesen()("Language"))
           End Sub)
    End Sub

    <Fact>
    Public Sub Hilfedatei_neben_dem_Programm_hat_Inhalt_und_Index()
        ' Expects the help file beside the Debug build output under the repository root.
        Dim Hilfe As String = IO.Path.Combine(Wurzel, "src/bin/Debug/net48/PDx-I V5 Hilfe.chm")
        For Each Teil As String In {"toc", "index"}
            Dim Ziel As String = IO.Path.GetTempFileName
            ' Lists the table of contents and then the index into a temp file each, and waits for
            ' the tool to finish before reading.
            Process.Start(New ProcessStartInfo("chmls", "extract" & Teil & " """ & Hilfe & """ " & Ziel) With {.UseShellExecute = False, .RedirectStandardOutput = True}).WaitForExit()
            Dim Liste As String = IO.File.ReadAllText(Ziel)
            IO.File.Delete(Ziel)
            For Each Seite As String In {"datei", "modus", "referenzfahrt", "inbetriebnahme", "reglereinstellungen"}
                ' Each of the five topic pages must be named in quotes in both lists.
                Assert.Contains("""" & Seite & ".htm""", Liste)
            Next
        Next
    End Sub

    <Fact>
    Public Sub Info_zeigt_sich_und_bringt_das_Hauptfenster_zurück()
        Dim f As frmHauptmenue = Hauptfenster()
        Ui(Sub()
               f.mnuInfo.PerformClick()
               ' Single also checks that exactly one info window is open.
               Dim Info As frmInfo = Application.OpenForms.OfType(Of frmInfo).Single
               Assert.False(f.Visible)
               ' The info text must contain the running assembly's product version.
               Assert.Contains(Application.ProductVersion, Info.lblInfo.Text)
               Info.cmdOK.PerformClick()
               Assert.True(f.Visible)
           End Sub)
    End Sub

    <Fact>
    Public Sub Portfenster_bietet_offene_Ports_an_und_speichert_die_Wahl()
        Dim f As frmHauptmenue = Hauptfenster()
        Ui(Sub()
               ' Stores port 9 in the settings so that the later "1" proves the dialog overwrote
               ' it.
               Registrierung_schreiben("9", "D")
               Com.Port = 9
               f.mnuCommPort.PerformClick()
               Dim k As frmKommunikation = Application.OpenForms.OfType(Of frmKommunikation).Single
               Assert.False(f.Visible)
               ' The port list must include COM1, since the selection below assumes it exists.
               Assert.Contains("COM1", k.cmbPort.Items.Cast(Of String))
               k.cmbPort.Text = "COM1"
               k.cmdOK.PerformClick()
               Assert.True(f.Visible)
               Assert.Equal(1, Com.Port)
               Assert.Equal("1", Registrierung_lesen()("Portnummer"))
           End Sub)
    End Sub
End Class
