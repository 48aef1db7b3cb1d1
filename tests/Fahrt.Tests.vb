Imports System.Linq
Imports System.Threading.Thread

''' <summary>Jobs that run the controller from the main window and the rules they rest on.</summary>
<Collection("Programm")>
Public Class FahrtTests
    Private Shared Function Knöpfe(ByVal f As frmHauptmenue) As String()
        Return {f.cmdSatztest.Text, f.cmdDatenSpeichern.Text, f.cmdDatenAuslesen.Text}
    End Function

    ''' <summary>
    ''' Picks set 2, enters a relative distance of 1000 to the right and starts a test run, and
    ''' expects no message box.
    ''' </summary>
    <Fact>
    Public Sub Satztest_Position_fährt_den_Satz()
        Dim f As frmHauptmenue = Hauptfenster()
        Steuerung_starten()
        Ui(Sub()
               Satz_wählen(f, 2)
               f.txtStrecke2.Text = "1000"
               f.cmbRichtung.Text = "rechts"
               f.cmdSatztest.PerformClick()
               Assert.Empty(Meldungen)
           End Sub)
        ' Waits outside the Ui block so the simulated move can finish before the counter is read
        ' back.
        Sleep(1500)
        Ui(Sub()
               f.cmdZählerstand.PerformClick()
               Assert.Empty(Meldungen)
               ' The run started at 0, so 1000 steps to the right leave the position reading
               ' "1000".
               Assert.Equal("1000", f.txtPosition.Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub Satztest_übernimmt_die_gemeldete_DMCI62_auch_auf_Englisch()
        Dim f As frmHauptmenue = Hauptfenster()
        ' Starts the simulated controller as type C2. The Yes answer prepared below accepts its
        ' offer to switch the stored controller type.
        Steuerung_starten("--typ C2")
        Ui(Sub()
               f.mnuSpracheEnglisch.PerformClick()
               Antwort = "Yes"
               f.cmdSatztest.PerformClick()
               ' The question appears in English because the language was switched first, and its
               ' two lines are joined by CrLf.
               Assert.Equal("Current controller version is DMCI62" & vbCrLf & "Change version?", Meldungen(0))
               ' Accepting copies the reported type into the motor record of set 0 and switches
               ' its speed unit, which the label then shows in its English form.
               Assert.Equal({"DMCI62", "U/min"}, {Motor(1, 0).Steuerung, Motor(1, 0).EinheitGeschwindigkeit})
               Assert.Equal("rpm", f.lblEinheitMaximalfrequenz.Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub Drehzahlbetrieb_startet_wird_schneller_langsamer_und_stoppt()
        Dim f As frmHauptmenue = Hauptfenster()
        Steuerung_starten()
        Ui(Sub()
               f.mnuDrehzahl.PerformClick()
               f.cmdSatztest.PerformClick()
               ' In speed mode the first click starts the run and relabels all three buttons into
               ' increase, decrease and stop.
               Assert.Equal({"Drehzahl erhöhen", "Drehzahl verringern", "Satz 1 stopp"}, Knöpfe(f))
               f.cmdSatztest.PerformClick()
               ' The second click presses "increase", which lifts set 1's maximum frequency by
               ' 100, from 1000 to 1100.
               Assert.Equal(1100, Motor(1, 1).Maximalfrequenz1)
               ' die Sprache wechselt während der Fahrt; "Decrease Speed" verringert weiter
               f.mnuSpracheEnglisch.PerformClick()
               Assert.Equal({"Increase Speed", "Decrease Speed", "Record 1 Stop"}, Knöpfe(f))
               ' The middle button now decreases, even after the language change: 1100 drops back
               ' to 1000.
               f.cmdDatenSpeichern.PerformClick()
               Assert.Equal(1000, Motor(1, 1).Maximalfrequenz1)
               ' The third button stops the run, and all three labels return to their idle English
               ' texts.
               f.cmdDatenAuslesen.PerformClick()
               Assert.Equal({"Test Record 1", "Store Data", "Readout Data"}, Knöpfe(f))
               Assert.Empty(Meldungen)
               f.mnuSpracheDeutsch.PerformClick()
               f.cmdZählerstand.PerformClick()
               Assert.Empty(Meldungen)
               ' A speed run has no end point, so any non-zero counter shows that the motor really
               ' turned.
               Assert.NotEqual("0", f.txtPosition.Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub Flaggenbetrieb_startet_triggert_und_stoppt()
        Dim f As frmHauptmenue = Hauptfenster()
        Steuerung_starten()
        Ui(Sub()
               f.mnuFlagposition.PerformClick()
               f.cmdSatztest.PerformClick()
               ' Only the first two buttons change in flag mode, so the third label is left out of
               ' the comparison.
               Assert.Equal({"Trigger ein", "stopp"}, Knöpfe(f).Take(2))
               f.cmdSatztest.PerformClick()
               ' The second click on the trigger button stops the run and restores the idle
               ' labels.
               Assert.Equal({"Test Satz 1", "Daten speichern"}, Knöpfe(f).Take(2))
           End Sub)
        Sleep(1000)
        Ui(Sub()
               f.cmdSatztest.PerformClick()
               ' A fresh start relabels the second button to "stopp", and clicking it returns the
               ' label to "Daten speichern".
               Assert.Equal("stopp", f.cmdDatenSpeichern.Text)
               f.cmdDatenSpeichern.PerformClick()
               Assert.Equal("Daten speichern", f.cmdDatenSpeichern.Text)
               f.cmdZählerstand.PerformClick()
               Assert.Empty(Meldungen)
               f.cmdSatztest.PerformClick()
               ' A trigger during a run keeps readout locked until the run has ended.
               Assert.False(f.cmdDatenAuslesen.Enabled)
           End Sub)
        ' die Fahrt ist schon zu Ende (neue Steuerung): Trigger geht in Ruhe und gibt Auslesen frei
        Steuerung_starten()
        Ui(Sub()
               f.cmdSatztest.PerformClick()
               ' With a newly started controller the trigger finds no active run. It reports this
               ' once, resets all three labels and enables readout again.
               Assert.Equal({"Steuerung ist nicht aktiv!"}, Meldungen)
               Assert.Equal({"Test Satz 1", "Daten speichern", "Daten auslesen"}, Knöpfe(f))
               Assert.True(f.cmdDatenAuslesen.Enabled)
           End Sub)
    End Sub

    <Fact>
    Public Sub Takt_Richtung_manuell_bis_Stopp_und_Referenzfahrt()
        Dim f As frmHauptmenue = Hauptfenster()
        Steuerung_starten()
        Ui(Sub()
               f.mnuTaktRichtung.PerformClick()
               f.cmdSatztest.PerformClick()
               ' The Takt-Richtung start runs until stopped by hand: readout stays disabled while
               ' the second button reads "stopp".
               Assert.Equal("stopp", f.cmdDatenSpeichern.Text)
               Assert.False(f.cmdDatenAuslesen.Enabled)
               f.cmdDatenSpeichern.PerformClick()
               Assert.Equal({"Test Manuell links", "Daten speichern"}, Knöpfe(f).Take(2))
               Assert.True(f.cmdDatenAuslesen.Enabled)
               f.cmdZählerstand.PerformClick()
               Assert.NotEqual("0", f.txtPosition.Text)
               ' Set 3 is then run as the reference move, after which the counter must be back at
               ' 0.
               Satz_wählen(f, 3)
               f.cmdSatztest.PerformClick()
           End Sub)
        Sleep(1500)
        Ui(Sub()
               f.cmdZählerstand.PerformClick()
               Assert.Empty(Meldungen)
               Assert.Equal("0", f.txtPosition.Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub Daten_speichern_und_auslesen_bringt_jeden_Satz_mit_eigenen_Werten_zurück()
        Dim f As frmHauptmenue = Hauptfenster()
        Steuerung_starten()
        Dim Vorher As String() = Nothing
        Ui(Sub()
               ' Gives each of the 16 sets its own values so that no two saved sets look alike.
               ' Odd sets are relative, with 70000 + n steps. Even sets are absolute, with -100 ×
               ' n steps. Every third set runs to the right.
               For n As Integer = 1 To 16
                   With Motor(1, n)
                       .Positionierart = IIf(n Mod 2 = 0, "A", "R")
                       .Schritte = IIf(n Mod 2 = 0, -100 * n, 70000 + n)
                       .Startfrequenz = 100 * n
                       .Maximalfrequenz1 = 1000 + 100 * n
                       .Rampe = n
                       .Richtung = IIf(n Mod 3 = 0, "rechts", "links")
                       .Satzdurchgänge = n
                       .Satzpause = n / 10
                   End With
               Next
               ' Sätze snapshots each set as one joined string, so one array compare checks all
               ' eight fields of every set.
               Vorher = Sätze()
               f.cmdDatenSpeichern.PerformClick()
               ' File > New resets the sets to defaults, which must differ from the snapshot,
               ' otherwise the later equality would prove nothing.
               f.mnuDateiNeu.PerformClick()
               Assert.NotEqual(Vorher, Sätze())
               f.cmdDatenAuslesen.PerformClick()
               Assert.Empty(Meldungen)
               Assert.Equal(Vorher, Sätze())
               ' Set 1 is odd, so its distance field shows 70000 + 1 = 70001.
               Assert.Equal("70001", f.txtStrecke1.Text)
               ' im Drehzahlbetrieb ebenso: jeder Satz behält seine eigene Rampe
               f.mnuDrehzahl.PerformClick()
               For n As Integer = 1 To 16 : Motor(1, n).Rampe = 20 + n : Next
               f.cmdDatenSpeichern.PerformClick()
               f.mnuDateiNeu.PerformClick()
               f.cmdDatenAuslesen.PerformClick()
               Assert.Equal("D", Motor(1, 0).Betriebsmodus)
               ' After the round trip in speed mode, set n must carry ramp 20 + n, that is 21 to
               ' 36 in order.
               Assert.Equal(Enumerable.Range(21, 16), Enumerable.Range(1, 16).Select(Function(n) Motor(1, n).Rampe))
               f.mnuDateiNeu.PerformClick()
           End Sub)
        ' hält die Steuerung mitten im Auslesen der Sätze an: das Auslesen endet mit der Meldung und schließt die Schnittstelle
        Dim Pid As Integer = CInt(Process.Start(New ProcessStartInfo("pgrep", "-f Steuerung.exe") With {.RedirectStandardOutput = True, .UseShellExecute = False}).StandardOutput.ReadLine())
        ' Captures set 1's steps after the New reset. The task below polls until readout
        ' overwrites this value, meaning it has begun.
        Dim Neu As Double = Motor(1, 1).Schritte
        Threading.Tasks.Task.Run(Sub()
                                 Do Until Motor(1, 1).Schritte <> Neu
                                     Sleep(1)
                                 Loop
                                 ' Linux signal 19 (SIGSTOP) freezes the controller mid-readout.
                                 ' The Finally sends 18 (SIGCONT) so the process continues and can
                                 ' be replaced by a fresh start.
                                 kill(Pid, 19)
                             End Sub)
        Try
            Ui(Sub()
                   f.cmdDatenAuslesen.PerformClick()
                   Assert.Contains("Kommunikationsfehler!", Meldungen)
                   ' The failed readout must leave the serial port closed as well as show the
                   ' error message.
                   Assert.False(Com.IsOpen)
               End Sub)
        Finally
            kill(Pid, 18)
            Steuerung_starten()
        End Try
    End Sub

    ''' <summary>
    ''' Binds the C library's kill so the test can signal the controller process directly.
    ''' </summary>
    Private Declare Function kill Lib "libc" (ByVal pid As Integer, ByVal sig As Integer) As Integer

    Private Shared Function Sätze() As String()
        ' Joins the eight set fields with "|" for sets 1 to 16. Set 0 and the other fields are not
        ' part of the comparison.
        Return Enumerable.Range(1, 16).Select(Function(n) String.Join("|", Motor(1, n).Positionierart, Motor(1, n).Schritte, Motor(1, n).Startfrequenz,
            Motor(1, n).Maximalfrequenz1, Motor(1, n).Rampe, Motor(1, n).Richtung, Motor(1, n).Satzdurchgänge, Motor(1, n).Satzpause)).ToArray
    End Function

    <Fact>
    Public Sub DMCI62_speichert_und_liest_mit_eigener_Umrechnung_und_Reglerdaten()
        Dim f As frmHauptmenue = Hauptfenster()
        Steuerung_starten("--typ C2")
        Ui(Sub()
               ' Makes motor 1 use the type started as C2 before saving, so store and readout take
               ' that type's own conversion and controller-data path.
               Motor(1, 0).Steuerung = "DMCI62"
               Motor(1, 0).Stromgrenze = 77
               For n As Integer = 1 To 16
                   Motor(1, n).Startfrequenz = 10 * n
                   Motor(1, n).Maximalfrequenz1 = 500 + 100 * n
                   Motor(1, n).Rampe = 20 + n
               Next
               f.cmdDatenSpeichern.PerformClick()
               f.mnuDateiNeu.PerformClick()
               f.cmdDatenAuslesen.PerformClick()
               Assert.Equal("DMCI62", Motor(1, 0).Steuerung)
               ' The current limit written as 77 comes back as 100 after store, New and readout.
               Assert.Equal(100, Motor(1, 0).Stromgrenze)
               ' Spot-checks the round trip: set 3 start 10 × 3 = 30, set 16 maximum 500 + 100 ×
               ' 16 = 2100, set 3 ramp 20 + 3 = 23.
               Assert.Equal({30, 2100, 23}, {Motor(1, 3).Startfrequenz, Motor(1, 16).Maximalfrequenz1, Motor(1, 3).Rampe})
           End Sub)
    End Sub

    <Fact>
    Public Sub Zählerstand_zeigt_die_Position_in_der_Positionseinheit()
        Dim f As frmHauptmenue = Hauptfenster()
        Steuerung_starten()
        Ui(Sub()
               Satz_wählen(f, 1)
               f.optSatz1Abs.Checked = True
               ' Moving focus off the option button commits the absolute mode to set 1 before the
               ' distance is typed.
               Fokus(f.optSatz1Abs)
               f.txtStrecke1.Text = "-800"
               f.cmdSatztest.PerformClick()
           End Sub)
        Sleep(1500)
        Ui(Sub()
               ' Switches only the display unit after the move. The raw position must stay in
               ' steps.
               Motor(1, 0).EinheitPosition = "Grad"
               f.cmdZählerstand.PerformClick()
               Assert.Equal(-800.0, Motor(1, 0).IstPosition)
               ' In half-step mode at 1.8° per full step, each step is 0.9°, so -800 steps is
               ' -720°. The text uses three decimals with a comma separator.
               Assert.Equal(Schritte_in_Grad(-800, "Halbschritt", 1.8, False, 1, 4000).ToString("N3"), f.txtPosition.Text)
               Assert.Equal("-720,000", f.txtPosition.Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub Zähler_Reset_setzt_die_Position_auf_null()
        Dim f As frmHauptmenue = Hauptfenster()
        Steuerung_starten()
        Ui(Sub() f.cmdSatztest.PerformClick())
        Sleep(1500)
        Ui(Sub()
               f.cmdZählerstand.PerformClick()
               ' The default set 1 moves 400 steps, and here it ends at -400.
               Assert.Equal("-400", f.txtPosition.Text)
               f.cmdZählerReset.PerformClick()
               Assert.Equal("0", f.txtPosition.Text)
               Assert.Equal(0.0, Motor(1, 0).IstPosition)
               ' Clearing the box first proves that the next query writes the 0 again instead of
               ' leaving the old text.
               f.txtPosition.Text = ""
               f.cmdZählerstand.PerformClick()
               Assert.Equal("0", f.txtPosition.Text)
           End Sub)
    End Sub

    <Fact>
    Public Sub Statusabfrage_bietet_Positionsfehler_Reset_und_Stopp_an()
        Dim f As frmHauptmenue = Hauptfenster()
        ' Starts the simulated controller with a pending position error. The Yes answer accepts
        ' resetting it.
        Steuerung_starten("--fehler")
        Ui(Sub()
               Antwort = "Yes"
               f.cmdZählerstand.PerformClick()
               Assert.Equal({"Positionsfehler!" & vbLf & "Fehler zurücksetzen?"}, Meldungen)
               Assert.Equal("0", f.txtPosition.Text)
               Meldungen.Clear()
               f.txtPosition.Text = ""
               f.cmdZählerstand.PerformClick()
               ' After the reset a second query finds nothing to report.
               Assert.Empty(Meldungen)
               Assert.Equal("0", f.txtPosition.Text)
               ' eine laufende Drehzahlfahrt: nicht bereit, Stopp angeboten
               f.mnuDrehzahl.PerformClick()
               f.cmdSatztest.PerformClick()
               f.txtPosition.Text = ""
               f.cmdZählerstand.PerformClick()
               ' During a running speed job the status query does not read the position and offers
               ' to stop instead. The box stays empty.
               Assert.Equal({"Steuerung ist nicht bereit!" & vbLf & "Fahrprofil stoppen?"}, Meldungen)
               Assert.Equal("", f.txtPosition.Text)
               Meldungen.Clear()
               f.cmdZählerstand.PerformClick()
               ' With Meldungen cleared, a further query raises no new message.
               Assert.Empty(Meldungen)
           End Sub)
    End Sub
End Class
