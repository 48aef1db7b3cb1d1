' Switches the main form's visible texts between German and English according to the shared
' Language value, taking unit and mode words from row Motornummer, column 0 of Motor. Fixed
' captions are overwritten outright. Captions whose current text varies, such as speed values,
' step resolution and button captions, are translated in place with Replace, so the parts that are
' not words survive. The direction combo box is rebuilt with localized items and keeps the side
' chosen before. The placeholder file name in the window title is swapped, then GrafikNeu is set
' and Streckengrafik_zeichnen is called so the drawing follows.
Partial Public Class frmHauptmenue
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Reads Language, Motornummer, Satznummer and Motor, none of which is declared here, and
    ''' assigns nothing in Motor itself. Because variable captions are translated by Replace, a
    ''' second call in the same language finds no source words in them and leaves those captions
    ''' unchanged.
    ''' </summary>
    Private Sub Oberfläche_anzeigen()


        ' Holds a unit word from the motor entry; it is reused first for the distance unit and
        ' later for the position unit.
        Dim Einheit As String
        ' Holds one setting word at a time: the operating mode, then the speed unit, then the step
        ' mode.
        Dim Zeichen As String
        ' Keeps the direction combo box text from before its items are cleared, so the chosen side
        ' can be restored.
        Dim Bezeichnung As String

        ' Only the exact value "D" selects German; any other value falls through to the English
        ' branch.
        If Language = "D" Then
            mnuDatei.Text = "&Datei"
            mnuDateiNeu.Text = "&Neu"
            mnuDateiOeffnen.Text = "Ö&ffnen"
            mnuSpeichern.Text = "&Speichern"
            mnuSpeichernUnter.Text = "Speichern &unter"
            mnuBeenden.Text = "&Beenden"
            mnuModus.Text = "Mod&us"
            mnuDrehzahl.Text = "&Drehzahl"
            mnuFlagposition.Text = "&Flagposition"
            mnuTaktRichtung.Text = "&Takt-Richtung"
            mnuReferenzfahrt.Text = "Re&ferenzfahrt"
            mnuEinstellungenReferenzfahrt.Text = "&Einstellungen"
            mnuKommunikation.Text = "&Kommunikation"
            mnuEinstellungen.Text = "&Einstellungen"
            mnuMaschineneinstellungen.Text = "&Motor-/Maschineneinstellungen"
            mnuInbetriebnahme.Text = "&Inbetriebnahme"
            mnuModuladresse.Text = "Modul&adresse"
            mnuSteuerung.Text = "&Steuerung"
            mnuReglereinstellungen.Text = "&Reglereinstellungen"
            mnuHilfe.Text = "&Hilfe"
            mnuHilfeInhalt.Text = "&Inhalt"
            mnuInfo.Text = "In&fo"
            mnuSprache.Text = "&Sprache"
            mnuSpracheDeutsch.Text = "&Deutsch"
            mnuSpracheEnglisch.Text = "&Englisch"

            lblKommunikation.Text = "Kommunikation"
            lblSatz1.Text = "Satz 1:"
            lblSatz2.Text = "Satz 2:"
            lblSatz3.Text = "Satz 3:"
            lblSatz4.Text = "Satz 4:"
            lblSatz5.Text = "Satz 5:"
            lblSatz6.Text = "Satz 6:"
            lblSatz7.Text = "Satz 7:"
            lblSatz8.Text = "Satz 8:"
            lblSatz9.Text = "Satz 9:"
            lblSatz10.Text = "Satz 10:"
            lblSatz11.Text = "Satz 11:"
            lblSatz12.Text = "Satz 12:"
            lblSatz13.Text = "Satz 13:"
            lblSatz14.Text = "Satz 14:"
            lblSatz15.Text = "Satz 15:"
            lblSatz16.Text = "Satz 16:"

            ' The stored unit words stay German ("Schritte", "Grad") in both branches; only the
            ' displayed captions differ.
            Einheit = Motor(Motornummer, 0).EinheitSchritte
            ' There is no Case Else, so a unit other than these two leaves all sixteen unit labels
            ' with their previous text.
            Select Case Einheit
                Case "Schritte"
                    lblEinheitStrecke1.Text = "Schr."
                    lblEinheitStrecke2.Text = "Schr."
                    lblEinheitStrecke3.Text = "Schr."
                    lblEinheitStrecke4.Text = "Schr."
                    lblEinheitStrecke5.Text = "Schr."
                    lblEinheitStrecke6.Text = "Schr."
                    lblEinheitStrecke7.Text = "Schr."
                    lblEinheitStrecke8.Text = "Schr."
                    lblEinheitStrecke9.Text = "Schr."
                    lblEinheitStrecke10.Text = "Schr."
                    lblEinheitStrecke11.Text = "Schr."
                    lblEinheitStrecke12.Text = "Schr."
                    lblEinheitStrecke13.Text = "Schr."
                    lblEinheitStrecke14.Text = "Schr."
                    lblEinheitStrecke15.Text = "Schr."
                    lblEinheitStrecke16.Text = "Schr."

                Case "Grad"
                    lblEinheitStrecke1.Text = "Grad"
                    lblEinheitStrecke2.Text = "Grad"
                    lblEinheitStrecke3.Text = "Grad"
                    lblEinheitStrecke4.Text = "Grad"
                    lblEinheitStrecke5.Text = "Grad"
                    lblEinheitStrecke6.Text = "Grad"
                    lblEinheitStrecke7.Text = "Grad"
                    lblEinheitStrecke8.Text = "Grad"
                    lblEinheitStrecke9.Text = "Grad"
                    lblEinheitStrecke10.Text = "Grad"
                    lblEinheitStrecke11.Text = "Grad"
                    lblEinheitStrecke12.Text = "Grad"
                    lblEinheitStrecke13.Text = "Grad"
                    lblEinheitStrecke14.Text = "Grad"
                    lblEinheitStrecke15.Text = "Grad"
                    lblEinheitStrecke16.Text = "Grad"

            End Select

            ' Mode "D" fills all sixteen distance text boxes with speed captions. Mode "T" fills
            ' only the first two with manual left and right captions, and boxes 3 to 16 keep what
            ' they showed. Any other mode changes none of them.
            Zeichen = Motor(Motornummer, 0).Betriebsmodus
            Select Case Zeichen
                Case "D"
                    txtStrecke1.Text = "Drehzahl 1"
                    txtStrecke2.Text = "Drehzahl 2"
                    txtStrecke3.Text = "Drehzahl 3"
                    txtStrecke4.Text = "Drehzahl 4"
                    txtStrecke5.Text = "Drehzahl 5"
                    txtStrecke6.Text = "Drehzahl 6"
                    txtStrecke7.Text = "Drehzahl 7"
                    txtStrecke8.Text = "Drehzahl 8"
                    txtStrecke9.Text = "Drehzahl 9"
                    txtStrecke10.Text = "Drehzahl 10"
                    txtStrecke11.Text = "Drehzahl 11"
                    txtStrecke12.Text = "Drehzahl 12"
                    txtStrecke13.Text = "Drehzahl 13"
                    txtStrecke14.Text = "Drehzahl 14"
                    txtStrecke15.Text = "Drehzahl 15"
                    txtStrecke16.Text = "Drehzahl 16"

                Case "T"
                    txtStrecke1.Text = "Man. li."
                    txtStrecke2.Text = "Man. re."
            End Select

            ' Only the speed unit "U/min" touches the two frequency unit labels; for any other
            ' unit they keep whatever they showed before.
            Zeichen = Motor(Motornummer, 0).EinheitGeschwindigkeit
            If Zeichen = "U/min" Then
                lblEinheitStartfrequenz.Text = "U/min"
                lblEinheitMaximalfrequenz.Text = "U/min"
            End If

            ' These captions are fixed and assigned outright, unlike the Replace-based captions
            ' further down.
            lblRampe.Text = "Rampe:"
            lblRichtung.Text = "Richtung:"
            lblSatzdurchgänge.Text = "Durchgänge:"
            lblSatzpause.Text = "Pause:"
            chkRichtungsumkehr.Text = "Richtungsumkehr"

            ' CStr turns the record number into text, so Satznummer 3 gives "Satzparameter 3" and
            ' "Motordrehzahl Satz 3:".
            lblSatznummer.Text = "Satzparameter " + CStr(Satznummer)
            lblMotordrehzahlSatz.Text = "Motordrehzahl Satz " + CStr(Satznummer) + ":"
            ' Only the unit token is swapped, so the rest of the current text, such as a number,
            ' survives: "1200 rpm" becomes "1200 U/min". A text without the token stays unchanged.
            lblMaxdrehzahl.Text = Replace(lblMaxdrehzahl.Text, "rpm", "U/min")
            lblBeschleunigungSatz.Text = "Beschleunigung:"
            lblBeschleunigungszeitText.Text = "Beschleunigungszeit:"
            lblSchrittmodusText.Text = "Schrittmodus:"
            ' The stored step mode is a German word, and each of the seven recognised words is
            ' shown as itself; an unrecognised word leaves the label unchanged.
            Zeichen = Motor(Motornummer, 0).Schrittmodus
            Select Case Zeichen
                Case "Vollschritt"
                    lblSchrittmodus.Text = "Vollschritt"

                Case "Halbschritt"
                    lblSchrittmodus.Text = "Halbschritt"

                Case "Viertelschritt"
                    lblSchrittmodus.Text = "Viertelschritt"

                Case "Fünftelschritt"
                    lblSchrittmodus.Text = "Fünftelschritt"

                Case "Achtelschritt"
                    lblSchrittmodus.Text = "Achtelschritt"

                Case "Zehntelschritt"
                    lblSchrittmodus.Text = "Zehntelschritt"

                Case "Sechzehntelschritt"
                    lblSchrittmodus.Text = "Sechzehntelschritt"

            End Select
            lblPhasenstromText.Text = "Phasenstrom:"
            lblGetriebeuntersetzungText.Text = "Getriebeuntersetzung:"
            lblAusgangsdrehzahlText.Text = "Ausgangsdrehzahl:"
            ' Same in-place unit swap as for the maximum speed label.
            lblAusgangsdrehzahl.Text = Replace(lblAusgangsdrehzahl.Text, "rpm", "U/min")
            lblSchrittauflösungText.Text = "Schrittauflösung:"
            ' Replace is case-sensitive here, so only lower-case "step" is translated: "400 step"
            ' becomes "400 Schritt", which the English branch turns back.
            lblSchrittauflösung.Text = Replace(lblSchrittauflösung.Text, "step", "Schritt")
            ' The position unit is read from its own field, separate from the distance unit, so
            ' the two captions can differ.
            Einheit = Motor(Motornummer, 0).EinheitPosition
            Select Case Einheit
                Case "Schritte"
                    lblEinheitPosition.Text = "Schritte"

                Case "Grad"
                    lblEinheitPosition.Text = "Grad"
            End Select

            cmdZählerstand.Text = "Zählerstand"
            ' Each known English caption is tried in turn. Only the one currently shown matches
            ' and the rest leave the text as it is, so a suffix such as in "Test Record 5"
            ' survives as "Test Satz 5".
            cmdSatztest.Text = Replace(cmdSatztest.Text, "Test Record", "Test Satz")
            cmdSatztest.Text = Replace(cmdSatztest.Text, "Test Manual Left", "Test Manuell links")
            cmdSatztest.Text = Replace(cmdSatztest.Text, "Test Manual Right", "Test Manuell rechts")
            cmdSatztest.Text = Replace(cmdSatztest.Text, "Test Internal Reference", "Test Referenz intern")
            cmdSatztest.Text = Replace(cmdSatztest.Text, "Test External Reference", "Test Referenz extern")
            cmdSatztest.Text = Replace(cmdSatztest.Text, "Increase Speed", "Drehzahl erhöhen")
            cmdSatztest.Text = Replace(cmdSatztest.Text, "Trigger On", "Trigger ein")
            cmdDatenSpeichern.Text = Replace(cmdDatenSpeichern.Text, "Store Data", "Daten speichern")
            ' This Replace compares text case-insensitively (all occurrences, from position 1);
            ' the other Replace calls here use the default case-sensitive comparison.
            cmdDatenSpeichern.Text = Replace(cmdDatenSpeichern.Text, "Decrease Speed", "Drehzahl verringern", 1, -1, CompareMethod.Text)
            ' Case-sensitive: "Stop" becomes "stopp", which the English branch turns back with its
            ' search for "stopp".
            cmdDatenSpeichern.Text = Replace(cmdDatenSpeichern.Text, "Stop", "stopp")
            cmdDatenAuslesen.Text = Replace(cmdDatenAuslesen.Text, "Readout Data", "Daten auslesen")
            ' Every occurrence of "Record" in the caption is replaced, wherever it stands.
            cmdDatenAuslesen.Text = Replace(cmdDatenAuslesen.Text, "Record", "Satz")
            cmdDatenAuslesen.Text = Replace(cmdDatenAuslesen.Text, "Stop", "stopp")


            ' The shown text is read before Items.Clear, which drops the old entries. Only "Right"
            ' or "rechts" becomes "rechts"; every other previous text, including an empty one,
            ' becomes "links".
            Bezeichnung = cmbRichtung.Text
            ' Clearing first keeps the localized items from being appended next to the old
            ' language's items on every call.
            cmbRichtung.Items.Clear()
            ' Items are added in the order left, right in both languages.
            cmbRichtung.Items.Add("links")
            cmbRichtung.Items.Add("rechts")
            If Bezeichnung = "Right" OrElse Bezeichnung = "rechts" Then
                cmbRichtung.Text = "rechts"
            Else
                cmbRichtung.Text = "links"
            End If
        Else
            ' English branch, also taken for any Language value other than "D". Its captions
            ' mirror the German branch item for item, and its Replace calls reverse the German
            ' ones, so switching back and forth restores the texts.
            mnuDatei.Text = "&File"
            mnuDateiNeu.Text = "&New"
            mnuDateiOeffnen.Text = "&Open"
            mnuSpeichern.Text = "&Save"
            mnuSpeichernUnter.Text = "Save &as"
            mnuBeenden.Text = "&Exit"
            mnuModus.Text = "Mo&de"
            mnuDrehzahl.Text = "&Speed"
            mnuFlagposition.Text = "&Flag Position"
            mnuTaktRichtung.Text = "Step-&Direction"
            mnuReferenzfahrt.Text = "&Reference Run"
            mnuEinstellungenReferenzfahrt.Text = "&Settings"
            mnuKommunikation.Text = "&Communication"
            mnuEinstellungen.Text = "&Settings"
            mnuMaschineneinstellungen.Text = "&Motor-/Machinesettings"
            mnuInbetriebnahme.Text = "&Commissioning"
            mnuModuladresse.Text = "Module &Address"
            mnuSteuerung.Text = "C&ontrol"
            mnuReglereinstellungen.Text = "Controller &Settings"
            mnuHilfe.Text = "&Help"
            mnuHilfeInhalt.Text = "&Topics"
            mnuInfo.Text = "&About..."
            mnuSprache.Text = "&Language"
            mnuSpracheDeutsch.Text = "&German"
            mnuSpracheEnglisch.Text = "&English"

            lblKommunikation.Text = "Communication"
            lblSatz1.Text = "Rec. 1:"
            lblSatz2.Text = "Rec. 2:"
            lblSatz3.Text = "Rec. 3:"
            lblSatz4.Text = "Rec. 4:"
            lblSatz5.Text = "Rec. 5:"
            lblSatz6.Text = "Rec. 6:"
            lblSatz7.Text = "Rec. 7:"
            lblSatz8.Text = "Rec. 8:"
            lblSatz9.Text = "Rec. 9:"
            lblSatz10.Text = "Rec. 10:"
            lblSatz11.Text = "Rec. 11:"
            lblSatz12.Text = "Rec. 12:"
            lblSatz13.Text = "Rec. 13:"
            lblSatz14.Text = "Rec. 14:"
            lblSatz15.Text = "Rec. 15:"
            lblSatz16.Text = "Rec. 16:"

            ' The unit words compared here are the same German stored words as in the German
            ' branch; only the shown captions are English.
            Einheit = Motor(Motornummer, 0).EinheitSchritte
            Select Case Einheit
                Case "Schritte"
                    lblEinheitStrecke1.Text = "Steps"
                    lblEinheitStrecke2.Text = "Steps"
                    lblEinheitStrecke3.Text = "Steps"
                    lblEinheitStrecke4.Text = "Steps"
                    lblEinheitStrecke5.Text = "Steps"
                    lblEinheitStrecke6.Text = "Steps"
                    lblEinheitStrecke7.Text = "Steps"
                    lblEinheitStrecke8.Text = "Steps"
                    lblEinheitStrecke9.Text = "Steps"
                    lblEinheitStrecke10.Text = "Steps"
                    lblEinheitStrecke11.Text = "Steps"
                    lblEinheitStrecke12.Text = "Steps"
                    lblEinheitStrecke13.Text = "Steps"
                    lblEinheitStrecke14.Text = "Steps"
                    lblEinheitStrecke15.Text = "Steps"
                    lblEinheitStrecke16.Text = "Steps"

                Case "Grad"
                    lblEinheitStrecke1.Text = "Deg."
                    lblEinheitStrecke2.Text = "Deg."
                    lblEinheitStrecke3.Text = "Deg."
                    lblEinheitStrecke4.Text = "Deg."
                    lblEinheitStrecke5.Text = "Deg."
                    lblEinheitStrecke6.Text = "Deg."
                    lblEinheitStrecke7.Text = "Deg."
                    lblEinheitStrecke8.Text = "Deg."
                    lblEinheitStrecke9.Text = "Deg."
                    lblEinheitStrecke10.Text = "Deg."
                    lblEinheitStrecke11.Text = "Deg."
                    lblEinheitStrecke12.Text = "Deg."
                    lblEinheitStrecke13.Text = "Deg."
                    lblEinheitStrecke14.Text = "Deg."
                    lblEinheitStrecke15.Text = "Deg."
                    lblEinheitStrecke16.Text = "Deg."

            End Select

            ' As in German, mode "D" sets all sixteen boxes and any unlisted mode sets none.
            Zeichen = Motor(Motornummer, 0).Betriebsmodus
            Select Case Zeichen
                Case "D"
                    txtStrecke1.Text = "Speed 1"
                    txtStrecke2.Text = "Speed 2"
                    txtStrecke3.Text = "Speed 3"
                    txtStrecke4.Text = "Speed 4"
                    txtStrecke5.Text = "Speed 5"
                    txtStrecke6.Text = "Speed 6"
                    txtStrecke7.Text = "Speed 7"
                    txtStrecke8.Text = "Speed 8"
                    txtStrecke9.Text = "Speed 9"
                    txtStrecke10.Text = "Speed 10"
                    txtStrecke11.Text = "Speed 11"
                    txtStrecke12.Text = "Speed 12"
                    txtStrecke13.Text = "Speed 13"
                    txtStrecke14.Text = "Speed 14"
                    txtStrecke15.Text = "Speed 15"
                    txtStrecke16.Text = "Speed 16"

                ' As in German, only boxes 1 and 2 are set for mode "T".
                Case "T"
                    txtStrecke1.Text = "Man. le."
                    txtStrecke2.Text = "Man. ri."
            End Select

            ' The stored unit is still compared as "U/min" but shown as "rpm".
            Zeichen = Motor(Motornummer, 0).EinheitGeschwindigkeit
            If Zeichen = "U/min" Then
                lblEinheitStartfrequenz.Text = "rpm"
                lblEinheitMaximalfrequenz.Text = "rpm"
            End If

            lblRampe.Text = "Ramp:"
            lblRichtung.Text = "Direction:"
            lblSatzdurchgänge.Text = "Operations:"
            lblSatzpause.Text = "Break:"
            chkRichtungsumkehr.Text = "Change of direction"

            lblSatznummer.Text = "Parameter Record " + CStr(Satznummer)
            lblMotordrehzahlSatz.Text = "Motor Speed Rec. " + CStr(Satznummer) + ":"
            ' Reverse of the German swap: "1200 U/min" becomes "1200 rpm".
            lblMaxdrehzahl.Text = Replace(lblMaxdrehzahl.Text, "U/min", "rpm")
            lblBeschleunigungSatz.Text = "Acceleration:"
            lblBeschleunigungszeitText.Text = "Acceleration Time:"
            lblSchrittmodusText.Text = "Step Mode:"

            ' Each German stored step-mode word maps to an English caption; an unmatched word
            ' leaves the label as it was.
            Zeichen = Motor(Motornummer, 0).Schrittmodus
            Select Case Zeichen
                Case "Vollschritt"
                    lblSchrittmodus.Text = "Full Step"

                Case "Halbschritt"
                    lblSchrittmodus.Text = "Half Step"

                Case "Viertelschritt"
                    lblSchrittmodus.Text = "Quarter Step"

                Case "Fünftelschritt"
                    lblSchrittmodus.Text = "Fifth Step"

                Case "Achtelschritt"
                    lblSchrittmodus.Text = "Eigth Step"

                Case "Zehntelschritt"
                    lblSchrittmodus.Text = "Tenth Step"

                Case "Sechzehntelschritt"
                    lblSchrittmodus.Text = "Sixteenth Step"

            End Select
            lblPhasenstromText.Text = "Phase Current:"
            lblGetriebeuntersetzungText.Text = "Gear Reduction:"
            lblAusgangsdrehzahlText.Text = "Output Speed:"
            lblAusgangsdrehzahl.Text = Replace(lblAusgangsdrehzahl.Text, "U/min", "rpm")
            lblSchrittauflösungText.Text = "Step Precision:"
            ' Reverses the German swap: "400 Schritt" becomes "400 step".
            lblSchrittauflösung.Text = Replace(lblSchrittauflösung.Text, "Schritt", "step")

            Einheit = Motor(Motornummer, 0).EinheitPosition
            Select Case Einheit
                Case "Schritte"
                    lblEinheitPosition.Text = "Steps"

                Case "Grad"
                    lblEinheitPosition.Text = "Degree"

            End Select

            cmdZählerstand.Text = "Counter Reading"
            ' Each Replace undoes its German counterpart; only the caption currently shown
            ' matches, and the others leave the text unchanged.
            cmdSatztest.Text = Replace(cmdSatztest.Text, "Test Satz", "Test Record")
            cmdSatztest.Text = Replace(cmdSatztest.Text, "Test Manuell links", "Test Manual Left")
            cmdSatztest.Text = Replace(cmdSatztest.Text, "Test Manuell rechts", "Test Manual Right")
            cmdSatztest.Text = Replace(cmdSatztest.Text, "Test Referenz intern", "Test Internal Reference")
            cmdSatztest.Text = Replace(cmdSatztest.Text, "Test Referenz extern", "Test External Reference")
            cmdSatztest.Text = Replace(cmdSatztest.Text, "Drehzahl erhöhen", "Increase Speed")
            cmdSatztest.Text = Replace(cmdSatztest.Text, "Trigger ein", "Trigger On")
            cmdDatenSpeichern.Text = Replace(cmdDatenSpeichern.Text, "Daten speichern", "Store Data")
            cmdDatenSpeichern.Text = Replace(cmdDatenSpeichern.Text, "Drehzahl verringern", "Decrease Speed")
            ' Turns the German "stopp" back into "Stop", completing the round trip started in the
            ' German branch.
            cmdDatenSpeichern.Text = Replace(cmdDatenSpeichern.Text, "stopp", "Stop")
            cmdDatenAuslesen.Text = Replace(cmdDatenAuslesen.Text, "Daten auslesen", "Readout Data")
            ' Every "Satz" becomes "Record". "Daten auslesen" is handled first and contains no
            ' "Satz", so both swaps can apply to the same caption independently.
            cmdDatenAuslesen.Text = Replace(cmdDatenAuslesen.Text, "Satz", "Record")
            cmdDatenAuslesen.Text = Replace(cmdDatenAuslesen.Text, "stopp", "Stop")


            ' Mirror of the German branch: only "rechts" or "Right" becomes "Right"; every other
            ' previous text becomes "Left".
            Bezeichnung = cmbRichtung.Text
            ' Same clearing step as in German; without it every language switch would add two more
            ' entries.
            cmbRichtung.Items.Clear()
            cmbRichtung.Items.Add("Left")
            cmbRichtung.Items.Add("Right")
            If Bezeichnung = "rechts" OrElse Bezeichnung = "Right" Then
                cmbRichtung.Text = "Right"
            Else
                cmbRichtung.Text = "Left"
            End If
        End If

        ' The whole title must equal the default title with the placeholder file name, so a title
        ' that carries a real file name is not changed. Language is compared with "E" explicitly,
        ' so a value that is neither "D" nor "E" gets English captions but keeps its title. And
        ' evaluates both comparisons, which gives the same result as AndAlso here.
        If (Language = "D") And (Me.Text = "Lanbenia-Munich      unknown.pdi") Then
            Me.Text = "Lanbenia-Munich      Unbenannt.pdi"
        ElseIf (Language = "E") And (Me.Text = "Lanbenia-Munich      Unbenannt.pdi") Then
            Me.Text = "Lanbenia-Munich      unknown.pdi"
        End If


        'Grafische Oberfläche neu zeichnen
        GrafikNeu = True
        ' GrafikNeu is set to True before the call so Streckengrafik_zeichnen sees it set. The
        ' drawing is redone after every caption change, in either language.
        Streckengrafik_zeichnen()


    End Sub

End Class
