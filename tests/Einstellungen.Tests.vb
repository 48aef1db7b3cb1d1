Imports System.Linq
Imports System.Threading.Thread

''' <summary>The settings windows, each opened by its menu item as the main window does.</summary>
<Collection("Programm")>
Public Class EinstellungenTests
    Private Shared Function Fenster(Of T As Form)(ByVal Menü As MenuItem) As T
        Menü.PerformClick()
        ' A settings window is expected to hide the main window while it is open; the tests later
        ' check f.Visible again to see that closing it with OK brings the main window back. Single
        ' fails the test if no open form of type T, or more than one, exists after the click.
        Assert.False(frmHauptmenue.DefInstance.Visible)
        Return Application.OpenForms.OfType(Of T).Single
    End Function

    ''' <summary>File › New, then Read data: what the controller holds comes back into Motor(…).</summary>
    Private Shared Sub Neu_und_auslesen(ByVal f As frmHauptmenue)
        f.mnuDateiNeu.PerformClick()
        f.cmdDatenAuslesen.PerformClick()
        ' Only messages containing "fehler!" fail here, so a readout that reports an error breaks
        ' every test that calls this, while other collected messages are left to the caller's own
        ' checks.
        Assert.DoesNotContain(Meldungen, Function(m) m.Contains("fehler!"))
    End Sub

    <Fact>
    Public Sub Referenzfahrt_speichert_und_sendet_Schalter_und_Verhalten()
        Dim f As frmHauptmenue = Hauptfenster()
        Steuerung_starten()
        Ui(Sub()
               Dim r As frmReferenzfahrt = Fenster(Of frmReferenzfahrt)(f.mnuEinstellungenReferenzfahrt)
               r.btnSchließer.Checked = True
               r.btnextRefFreiVor.Checked = True
               r.btnextNormStop.Checked = True
               r.btnintRefFreiVor.Checked = True
               r.btnintNormFreiRück.Checked = True
               r.cmdOK.PerformClick()
               Assert.True(f.Visible)
               ' The order matches the property list in the two asserts below. The first check
               ' sees only what OK stored in Motor(1, 0); the second runs after File › New and a
               ' readout, so it passes only if the switch settings reached the controller and were
               ' decoded back.
               Dim Erwartet As String() = {"Schließer", "FreiVor", "Stop", "FreiVor", "FreiRück"}
               With Motor(1, 0)
                   Assert.Equal(Erwartet, { .Endschaltertyp, .EndschalterverhaltenExt, .EndschalterverhaltenBetrExt, .EndschalterverhaltenInt, .EndschalterverhaltenBetrInt})
                   Neu_und_auslesen(f)
                   Assert.Equal(Erwartet, { .Endschaltertyp, .EndschalterverhaltenExt, .EndschalterverhaltenBetrExt, .EndschalterverhaltenInt, .EndschalterverhaltenBetrInt})
               End With
           End Sub)
    End Sub

    <Fact>
    Public Sub Maschineneinstellungen_rechnen_das_Hauptfenster_um_und_senden_das_Umkehrspiel()
        Dim f As frmHauptmenue = Hauptfenster()
        Steuerung_starten()
        Ui(Sub()
               Dim m As frmMaschineneinstellungen = Fenster(Of frmMaschineneinstellungen)(f.mnuMaschineneinstellungen)
               m.cmbEinheitStrecke.Text = "Grad"
               m.cmbMotorSchrittwinkel.Text = "0,9°/Schritt"
               m.txtUmkehrspiel.Text = "300"
               ' eine abgelehnte Vorschubkonstante oder Untersetzung lässt den Port nicht offen: das nächste OK sendet
               m.cmbEinheitZähler.Text = "mm"
               ' With the counter unit in mm, a feed constant of 0 gives the first message.
               ' Switching the unit to degrees and entering "abc" as the reduction gives the
               ' second.
               m.txtVorschubkonstante.Text = "0"
               m.cmdOK.PerformClick()
               m.cmbEinheitZähler.Text = "Grad"
               m.chkGetriebeuntersetzung.Checked = True
               m.txtGetriebeuntersetzung.Text = "abc"
               m.cmdOK.PerformClick()
               ' The exact list shows that each rejected OK produced one message and nothing else.
               Assert.Equal({"Vorschubkonstante muss größer 0 sein!", "Ungültige Getriebeuntersetzung!"}, Meldungen)
               m.txtGetriebeuntersetzung.Text = "2"
               m.cmdOK.PerformClick()
               Assert.True(f.Visible)
               ' The count stays at 2, so the accepted OK added no message.
               Assert.Equal(2, Meldungen.Count)
               Assert.Equal({"Grad", "0,9", "300"}, {Motor(1, 0).EinheitSchritte, CStr(Motor(1, 0).Schrittwinkel), CStr(Motor(1, 0).Umkehrspiel)})
               ' The main window's distance must equal exactly this conversion of 400 steps with
               ' half steps, 0.9° per step and a reduction of 2.
               Assert.Equal(Schritte_in_Grad(400, "Halbschritt", 0.9, True, 2, 4000), CDbl(f.txtStrecke1.Text))
               Neu_und_auslesen(f)
               Assert.Equal(300, Motor(1, 0).Umkehrspiel)
           End Sub)
        ' DMCI62: vier Zählschritte je Encoderstrich, wie das Hauptfenster sie umrechnet
        Steuerung_starten("--typ C2")
        Ui(Sub()
               Motor(1, 0).Steuerung = "DMCI62"
               Motor(1, 0).EinheitSchritte = "Grad"
               Fenster(Of frmMaschineneinstellungen)(f.mnuMaschineneinstellungen).cmdOK.PerformClick()
               Assert.Equal("DMCI62", Motor(1, 0).Steuerung)
               ' The last argument, 6, compares to six decimal places, because the field holds a
               ' rounded text and not the full double.
               Assert.Equal(Schritte_in_Grad(Motor(1, 1).Schritte, "", 0, Motor(1, 0).Getriebe, Motor(1, 0).Untersetzung, Motor(1, 0).Encoderstrichzahl * 4), CDbl(f.txtStrecke1.Text), 6)
           End Sub)
    End Sub

    <Fact>
    Public Sub Inbetriebnahme_sendet_Schrittmodus_Phasenstrom_und_Absenkung()
        Dim f As frmHauptmenue = Hauptfenster()
        Steuerung_starten()
        Ui(Sub()
               Dim i As frmInbetriebnahme = Fenster(Of frmInbetriebnahme)(f.mnuInbetriebnahme)
               i.cmbSchrittmodus.Text = "Viertelschritt"
               i.cmdSchrittmodus.PerformClick()
               i.cmbPhasenstrom.Text = "50%"
               i.cmdPhasenstrom.PerformClick()
               i.cmbStromabsenkung.Text = "25%"
               i.cmdStromabsenkung.PerformClick()
               Assert.Empty(Meldungen)
               ' CStr turns the numeric properties into strings so that all three values fit one
               ' String array.
               Assert.Equal({"Viertelschritt", "50", "25"}, {Motor(1, 0).Schrittmodus, CStr(Motor(1, 0).Phasenstrom), CStr(Motor(1, 0).Stromabsenkung)})
               i.Close()
               Neu_und_auslesen(f)
               Assert.Equal({"Viertelschritt", "50", "25"}, {Motor(1, 0).Schrittmodus, CStr(Motor(1, 0).Phasenstrom), CStr(Motor(1, 0).Stromabsenkung)})
               ' nach dem Versionswechsel stehen deutsche Schrittmodi in der Liste, auch auf Englisch
               f.mnuSpracheEnglisch.PerformClick()
               Motor(1, 0).Steuerung = "PD4-I-V1"
               i = Fenster(Of frmInbetriebnahme)(f.mnuInbetriebnahme)
               ' The first click sends whatever the reopened window shows. Only the second, with
               ' the German name typed in while English is active, is checked.
               i.cmdSchrittmodus.PerformClick()
               i.cmbSchrittmodus.Text = "Achtelschritt"
               i.cmdSchrittmodus.PerformClick()
               Assert.Equal("Achtelschritt", Motor(1, 0).Schrittmodus)
               i.Close()
               ' The tests share one xUnit collection and run one after another on shared program
               ' state, so the language is reset to German for the tests that compare German
               ' message texts.
               f.mnuSpracheDeutsch.PerformClick()
           End Sub)
    End Sub

    <Fact>
    Public Sub Inbetriebnahme_Testlauf_wiederholt_bis_Stopp()
        Dim f As frmHauptmenue = Hauptfenster()
        Steuerung_starten()
        Ui(Sub()
               Dim i As frmInbetriebnahme = Fenster(Of frmInbetriebnahme)(f.mnuInbetriebnahme)
               i.txtStreckeInb.Text = "200"
               i.txtStartfrequenzInb.Text = "400"
               i.txtMaximalfrequenzInb.Text = "1000"
               i.txtRampeInb.Text = "1"
               i.txtPauseInb.Text = "0,1"
               ' This Windows Forms timer fires on the UI thread. The Start click below returns
               ' only when the run loop ends, so the stop click can come only from this tick,
               ' while the Start handler is still running.
               Dim Stopp As New Timer With {.Interval = 2500}
               AddHandler Stopp.Tick, Sub()
                                          Stopp.Stop()
                                          i.cmdInbetriebnahmeStop.PerformClick()
                                      End Sub
               Dim Uhr As Stopwatch = Stopwatch.StartNew
               Stopp.Start()
               i.cmdInbetriebnahmeStart.PerformClick()
               ' With the simulated controller's model, one run of 200 steps at 400–1000 Hz and
               ' ramp 1 lasts about 204 ms (6 ms ramp up, 6 ms down, 191.6 steps at 1000 Hz). A
               ' return after at least 2.4 s therefore means the run repeated until the stop; the
               ' 6 s upper bound catches a stop that does not end the loop.
               Assert.InRange(Uhr.ElapsedMilliseconds, 2400, 6000)
               Assert.True(i.cmdInbetriebnahmeStart.Enabled)
               Assert.Empty(Meldungen)
               i.Close()
           End Sub)
        ' The counter query after half a second must answer without any message once the test run
        ' has been stopped.
        Sleep(500)
        Ui(Sub()
               f.cmdZählerstand.PerformClick()
               Assert.Empty(Meldungen)
           End Sub)
    End Sub

    <Fact>
    Public Sub Inbetriebnahme_übernimmt_die_Testwerte_in_den_aktuellen_Satz()
        Dim f As frmHauptmenue = Hauptfenster()
        Ui(Sub()
               ' No simulated controller is started for this test; it checks only the form, set 4
               ' in Motor(1, 4) and the main window's field for that set.
               Satz_wählen(f, 4)
               Dim i As frmInbetriebnahme = Fenster(Of frmInbetriebnahme)(f.mnuInbetriebnahme)
               i.txtStreckeInb.Text = "1234"
               i.txtStartfrequenzInb.Text = "600"
               i.txtMaximalfrequenzInb.Text = "3000"
               i.txtRampeInb.Text = "9"
               i.cmbStartrichtungInb.Text = "rechts"
               i.cmdInbetriebnahmeEinstellungenÜbernhemen.PerformClick()
               Assert.True(i.IsDisposed)
               Assert.True(f.Visible)
               With Motor(1, 4)
                   ' The array literal is inferred as Double because of 1234.0, so the integer
                   ' properties are compared as doubles.
                   Assert.Equal({1234.0, 600, 3000, 9}, { .Schritte, .Startfrequenz, .Maximalfrequenz1, .Rampe})
                   Assert.Equal("rechts", .Richtung)
               End With
               Assert.Equal("1234", f.txtStrecke4.Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub Moduladresse_wird_ausgelesen_und_neu_gesetzt()
        Dim f As frmHauptmenue = Hauptfenster()
        Steuerung_starten()
        Ui(Sub()
               Dim m As frmModuladresse = Fenster(Of frmModuladresse)(f.mnuModuladresse)
               ' Opening the window gives exactly this one warning. Clearing the list lets the
               ' later Empty checks see only new messages.
               Assert.Equal({"Achtung, es darf nur ein Modul angeschlossen sein!"}, Meldungen)
               Meldungen.Clear()
               m.cmbMotoradresse.Text = "5"
               m.cmdMotoradresseAuslesen.PerformClick()
               ' The typed 5 is replaced by 1, the address the simulated controller starts with,
               ' so the field shows the reply and not the input.
               Assert.Equal("1", m.cmbMotoradresse.Text)
               m.cmbMotoradresse.Text = "3"
               m.cmdMotoradresseOK.PerformClick()
               Assert.Equal(3, Motornummer)
               Assert.True(f.mnuMotor3.Checked)
               ' The simulated controller takes the new address from the "m" command, so this
               ' counter query to motor 3 is answered. Its position is still 0.
               f.cmdZählerstand.PerformClick()
               Assert.Empty(Meldungen)
               Assert.Equal("0", f.txtPosition.Text)
               ' This switches back to motor 1 for the tests that follow in the shared collection.
               f.mnuMotor1.PerformClick()
           End Sub)
    End Sub

    <Fact>
    Public Sub Steuerungstyp_folgt_dem_Versionscode_und_sendet_den_Synchronbetrieb()
        Dim f As frmHauptmenue = Hauptfenster()
        Steuerung_starten("--typ 1I")
        Ui(Sub()
               Dim s As frmSteuerung = Fenster(Of frmSteuerung)(f.mnuSteuerung)
               s.cmdAuslesen.PerformClick()
               ' The version code 1I must map to this controller name.
               Assert.Equal("SMCI21-1", s.cmbSteuerung.Text)
               Assert.False(s.chkSynchronbetrieb.Checked)
               s.chkSynchronbetrieb.Checked = True
               s.cmdOK.PerformClick()
               Assert.True(Motor(1, 0).Synchronbetrieb)
               Assert.Equal("Motor 1 SMCI21-1", f.lblMotornummer.Text)
               ' The in-memory flag is cleared before the window is reopened, so the box can be
               ' checked after the readout only because the controller holds what OK sent.
               Motor(1, 0).Synchronbetrieb = False
               s = Fenster(Of frmSteuerung)(f.mnuSteuerung)
               s.cmdAuslesen.PerformClick()
               Assert.True(s.chkSynchronbetrieb.Checked)
               s.Close()
           End Sub)
    End Sub

    Private Shared Function Reglerwerte() As Integer()
        With Motor(1, 0)
            ' The order is fixed and matches the expected arrays in both controller-settings
            ' tests. The smoothing value entered in one test is not part of the list, so it is not
            ' checked.
            Return { .Polpaarzahl, .Encoderstrichzahl, .Stromgrenze, .I_P, .I_I, .D_P, .D_I, .P_P, .P_V, .Ueberlastgrenze, .Ueberlastdauer}
        End With
    End Function

    Private Shared Function Regler(ByVal f As frmHauptmenue) As frmReglereinstellungen
        ' The controller type is set directly and the menu item enabled by hand, instead of
        ' getting them through a type query.
        Motor(1, 0).Steuerung = "DMCI62"
        f.mnuReglereinstellungen.Enabled = True
        Return Fenster(Of frmReglereinstellungen)(f.mnuReglereinstellungen)
    End Function

    <Fact>
    Public Sub Reglereinstellungen_senden_und_speichern_die_DMCI62_Werte()
        Dim f As frmHauptmenue = Hauptfenster()
        Steuerung_starten("--typ C2")
        Ui(Sub()
               Dim r As frmReglereinstellungen = Regler(f)
               r.txtPolpaarzahl.Text = "5" : r.txtEncoderstrichzahl.Text = "2000"
               r.cmdÜbernehmen.PerformClick()
               r.txtStromgrenze.Text = "60" : r.txt_I_P.Text = "3" : r.txt_I_I.Text = "4"
               r.cmdStromreglerÜbernehmen.PerformClick()
               r.txtIstwertglättung.Text = "6" : r.txt_D_P.Text = "40" : r.txt_D_I.Text = "30"
               r.cmdDrehzahlreglerÜbernehmen.PerformClick()
               r.txt_P_P.Text = "9" : r.txt_P_V.Text = "90"
               r.cmdPositionsreglerÜbernehmen.PerformClick()
               r.txtUeberlastgrenze.Text = "120" : r.txtUeberlastdauer.Text = "1000"
               r.cmdUeberlastÜbernehmen.PerformClick()
               Assert.Empty(Meldungen)
               ' The values in the order Reglerwerte returns them. They are checked once after the
               ' five separate send buttons and again after File › New and a readout, which shows
               ' they were stored in the controller.
               Dim Gesendet As Integer() = {5, 2000, 60, 3, 4, 40, 30, 9, 90, 120, 1000}
               Assert.Equal(Gesendet, Reglerwerte())
               r.Close()
               Neu_und_auslesen(f)
               Assert.Equal(Gesendet, Reglerwerte())
           End Sub)
    End Sub

    <Fact>
    Public Sub Reglereinstellungen_auslesen_füllt_die_Felder()
        Dim f As frmHauptmenue = Hauptfenster()
        Steuerung_starten("--typ C2")
        Ui(Sub()
               Dim r As frmReglereinstellungen = Regler(f)
               ' The fields are first filled with other values, so the check below passes only if
               ' the readout overwrites them.
               r.txtStromgrenze.Text = "1" : r.txtEncoderstrichzahl.Text = "100" : r.txtUeberlastdauer.Text = "7"
               r.cmdAuslesen.PerformClick()
               Assert.Empty(Meldungen)
               Assert.Equal({"100", "1000", "0"}, {r.txtStromgrenze.Text, r.txtEncoderstrichzahl.Text, r.txtUeberlastdauer.Text})
               ' The encoder line count 1000 comes from two bytes, as the "N" command splits it:
               ' low byte 232 plus high byte 3 × 256 = 1000.
               Assert.Equal({4, 1000, 100, 2, 2, 32, 25, 8, 100, 100, 0}, Reglerwerte())
               r.Close()
           End Sub)
    End Sub

    <Fact>
    Public Sub Sprungantwort_wird_gezeichnet_und_gelöscht()
        Dim f As frmHauptmenue = Hauptfenster()
        Steuerung_starten("--typ C2")
        Ui(Sub()
               Dim r As frmReglereinstellungen = Regler(f)
               r.txtSchritte.Text = "2000" : r.txtMaximalfrequenz.Text = "2000" : r.txtRampe.Text = "2"
               r.cmdTest.PerformClick()
               Assert.Empty(Meldungen)
               ' At least 200 pure red pixels show that the test run drew a step response; 100000
               ' is only an upper bound for the check.
               Assert.InRange(Rote_Punkte(r.PictureBox1.Image), 200, 100000)
               r.cmdLöschen.PerformClick()
               ' After clearing, the image must still be a Bitmap, or the cast in Rote_Punkte
               ' fails, and it must hold no red pixel.
               Assert.Equal(0, Rote_Punkte(r.PictureBox1.Image))
               r.Close()
           End Sub)
    End Sub

    Private Shared Function Rote_Punkte(ByVal Bild As Image) As Integer
        Dim b As Bitmap = CType(Bild, Bitmap)
        ' Each linear index i is mapped to x = i Mod Width and y = i \ Width; with a width of 300,
        ' i = 650 gives the pixel (50, 2). ToArgb equality counts only exact opaque red, not
        ' blended shades.
        Return Enumerable.Range(0, b.Width * b.Height).Count(Function(i) b.GetPixel(i Mod b.Width, i \ b.Width).ToArgb = Color.Red.ToArgb)
    End Function
End Class
