Imports System.Math
Imports System.IO.Ports

Partial Public Class frmHauptmenue
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when the record 16 option (absolute positioning) gets focus. Satznummer must be set
    ''' before the labels and the Motor(Motornummer, Satznummer) writes, because both read it. The
    ''' motor-wide settings are read from record 0 of the same motor.
    ''' </summary>
    Private Sub optSatz16Abs_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSatz16Abs.GotFocus
        Dim Wert As Double

        'Setzt den Streckenhintergrund zurück
        Strecke_Hintergrund_weiß()
        'Färbt Textfeld 'Satz 16' türkis ein und setzt Schriftfarbe schwarz
        txtStrecke16.BackColor = Color.Aqua
        ' The check below only ever sets red and its Else branch does nothing. This reset is
        ' therefore what turns a corrected value black again.
        txtStrecke16.ForeColor = Color.Black
        'Speichert die Nummer des aktuellen Satzes global ab
        Satznummer = 16

        'Anpassung des Überschriftstexts
        If Language = "D" Then
            'Beschriftungen anpassen
            lblSatznummer.Text = "Satzparameter Satz " & Satznummer
            cmdSatztest.Text = "Test Satz " & Satznummer
            cmdDatenSpeichern.Text = "Daten speichern"
            cmdDatenAuslesen.Text = "Daten auslesen"
        Else
            'Beschriftungen anpassen
            lblSatznummer.Text = "Parameter Record " & Satznummer
            cmdSatztest.Text = "Test Record " & Satznummer
            cmdDatenSpeichern.Text = "Store Data"
            cmdDatenAuslesen.Text = "Readout Data"
        End If

        'Speichert die Positionierungsart im Satzarray ab
        Motor(Motornummer, Satznummer).Positionierart = "A"
        'Blendet Drehrichtungsoption ein, falls Referenzfahrt mit diesem Satz durchgeführt werden soll
        If Motor(Motornummer, Satznummer).ReferenzfahrtInt = True Or Motor(Motornummer, Satznummer).ReferenzfahrtExt = True Then
            ' For the absolute record, the direction box appears only when an internal or external
            ' reference run is set for this record.
            lblRichtung.Visible = True 'Überschrift 'Richtung'
            cmbRichtung.Visible = True 'Combobox für Auswahl der Richtung
        Else
            lblRichtung.Visible = False 'Überschrift 'Richtung'
            cmbRichtung.Visible = False 'Combobox für Auswahl der Richtung
        End If

        ' Repeat count, pause and direction reversal are always hidden for the absolute record,
        ' whatever the controller or mode.
        lblSatzdurchgänge.Visible = False 'Überschrift 'Satzdurchgänge' 
        txtSatzdurchgänge.Visible = False 'Satzdurchganganzahl
        lblSatzpause.Visible = False 'Wartezeit zwischen Satzdurchgängen
        txtSatzpause.Visible = False 'Textbox für Eingabe Wartezeit zwischen Satzdurchgängen in Sekunden
        lblEinheitSatzpause.Visible = False 'Anzeige der Sekundeneinheit neben Satzpause
        chkRichtungsumkehr.Visible = False 'Checkbox um Richtungsumkehr zu aktivieren

        'Pruefen ob Betrag des Werts hoechstens &H7FFFFF (8.388.607 in Dezimal) ist (Wert entspricht Positionsdatenwort-Inhalt)          
        Try
            ' CDbl throws on an empty or non-numeric text, which sends control to the Catch
            ' branch. The decimal separator follows the current culture.
            Wert = CDbl(txtStrecke16.Text)
            ' The conversion uses the step, gear and feed settings stored in record 0 of the
            ' current motor. The range check therefore applies to the step count, not to the typed
            ' value.
            Wert = Strecke_in_Schritte(Wert, Motor(Motornummer, 0).EinheitSchritte, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, _
                                        Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante)
            ' Absolute targets can be negative, so only the magnitude is checked against &H7FFFFF.
            ' For example, 8,388,608 steps turns red, while -8,388,607 steps stays black.
            If Abs(Wert) > &H7FFFFF Then   'Wert konnte in gewünschter Einheit eingegeben werden, liegt aber nicht im Darstellungsbereich des Positionierdatenworts 8.388.607 Dezimal
                txtStrecke16.ForeColor = Color.Red    'Schriftfarbe rot, da Eingabe nicht als korrekt eingestuft wird.
            Else                           'Betrag des Werts liegt zwischen 0 und &H7FFFFF
                ' nichts machen
            End If
        Catch ex As Exception
            ' "R" and "I" are accepted in either case and shown black. Any other text that fails
            ' conversion, including an empty field, is shown red.
            If UCase(txtStrecke16.Text) = "R" Or UCase(txtStrecke16.Text) = "I" Then
                txtStrecke16.ForeColor = Color.Black
            Else
                txtStrecke16.ForeColor = Color.Red
            End If
        End Try

        'Streckendatenanzeige updaten
        Streckendaten_anzeigen()
        'Motordatenanzeige updaten
        Motordaten_anzeigen()

        'Grafik neu zeichnen
        GrafikNeu = True
        ' GrafikNeu is set just before the redraw so the drawing routine sees it.
        Streckengrafik_zeichnen()

    End Sub

    ''' <summary>
    ''' Runs when the record 1 option (relative positioning) gets focus. Records 1, 2 and 3 use the
    ''' same logic with only the field and record number changed, so any change must be repeated in
    ''' each handler.
    ''' </summary>
    Private Sub optSatz1Rel_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSatz1Rel.GotFocus
        Dim Wert As Double

        'Setzt den Streckenhintergrund zurück
        Strecke_Hintergrund_weiß()
        'Färbt Textfeld 'Satz 1' türkis ein und setzt Schriftfarbe schwarz
        txtStrecke1.BackColor = Color.Aqua
        txtStrecke1.ForeColor = Color.Black
        'Speichert die Nummer des aktuellen Satzes global ab
        Satznummer = 1

        'Anpassung des Überschriftstexts
        If Language = "D" Then
            'Beschriftungen anpassen
            lblSatznummer.Text = "Satzparameter Satz " & Satznummer
            cmdSatztest.Text = "Test Satz " & Satznummer
            cmdDatenSpeichern.Text = "Daten speichern"
            cmdDatenAuslesen.Text = "Daten auslesen"
        Else
            'Beschriftungen anpassen
            lblSatznummer.Text = "Parameter Record " & Satznummer
            cmdSatztest.Text = "Test Record " & Satznummer
            cmdDatenSpeichern.Text = "Store Data"
            cmdDatenAuslesen.Text = "Readout Data"
        End If

        'Speichert die Positionierungsart im Satzarray ab
        Motor(Motornummer, Satznummer).Positionierart = "R"

        ' Relative records always show the direction box, unlike the absolute record.
        lblRichtung.Visible = True 'Überschrift 'Richtung'
        cmbRichtung.Visible = True 'Combobox für Auswahl der Richtung
        'Falls Positioniermodus eingestellt 
        If Motor(Motornummer, 0).Betriebsmodus = "P" And (Motor(Motornummer, Satznummer).ReferenzfahrtExt = True Or Motor(Motornummer, Satznummer).ReferenzfahrtInt = True) Then
            lblSatzdurchgänge.Visible = False 'Überschrift 'Satzdurchgänge' 
            txtSatzdurchgänge.Visible = False 'Satzdurchganganzahl
            lblSatzpause.Visible = False 'Wartezeit zwischen Satzdurchgängen
            txtSatzpause.Visible = False 'Textbox für Eingabe Wartezeit zwischen Satzdurchgängen in Sekunden
            lblEinheitSatzpause.Visible = False 'Anzeige der Sekundeneinheit neben Satzpause
            chkRichtungsumkehr.Visible = False 'Checkbox um Richtungsumkehr zu aktivieren
            'Falls Positioniermodus eingestellt und man nicht die Steuerung SMCI21-1 verwendet
        ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, 0).Steuerung <> "SMCI21-1" Then
            lblSatzdurchgänge.Visible = True 'Überschrift 'Satzdurchgänge' 
            txtSatzdurchgänge.Visible = True 'Satzdurchganganzahl
            lblSatzpause.Visible = True 'Wartezeit zwischen Satzdurchgängen
            txtSatzpause.Visible = True 'Textbox für Eingabe Wartezeit zwischen Satzdurchgängen in Sekunden
            lblEinheitSatzpause.Visible = True 'Anzeige der Sekundeneinheit neben Satzpause
            chkRichtungsumkehr.Visible = True 'Checkbox um Richtungsumkehr zu aktivieren

        ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
            lblSatzdurchgänge.Visible = False 'Überschrift 'Satzdurchgänge' 
            txtSatzdurchgänge.Visible = False 'Satzdurchganganzahl
            lblSatzpause.Visible = False 'Wartezeit zwischen Satzdurchgängen
            txtSatzpause.Visible = False 'Textbox für Eingabe Wartezeit zwischen Satzdurchgängen in Sekunden
            lblEinheitSatzpause.Visible = False 'Anzeige der Sekundeneinheit neben Satzpause
            chkRichtungsumkehr.Visible = True 'Checkbox um Richtungsumkehr zu aktivieren

        End If

        'Pruefen ob Wert zwischen 0 und &HFFFFFF (16.777.215 in Dezimal) liegt (Wert entspricht Positionsdatenwort-Inhalt)          
        Try
            Wert = CDbl(txtStrecke1.Text)
            Wert = Strecke_in_Schritte(Wert, Motor(Motornummer, 0).EinheitSchritte, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, _
                                        Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante)
            ' Relative records accept 0 to &HFFFFFF steps. A negative step count is flagged red
            ' here even though the absolute record allows negative values. For example, 16,777,216
            ' steps turns red, while 16,777,215 steps stays black.
            If Wert > &HFFFFFF Or Wert < 0 Then   'Wert konnte in gewünschter Einheit eingegeben werden, liegt aber nicht im Darstellungsbereich des Positionierdatenworts 16.777.215 Dezimal
                txtStrecke1.ForeColor = Color.Red    'Schriftfarbe rot, da Eingabe nicht als korrekt eingestuft wird.
            Else                           'Wert liegt zwischen 0 und 16.777.215
                ' nichts machen
            End If
        Catch ex As Exception
            ' Same rule as the other records: "R" or "I" in any case is black, and any other
            ' unconvertible text is red.
            If UCase(txtStrecke1.Text) = "R" Or UCase(txtStrecke1.Text) = "I" Then
                txtStrecke1.ForeColor = Color.Black
            Else
                txtStrecke1.ForeColor = Color.Red
            End If
        End Try

        'Streckendatenanzeige updaten
        Streckendaten_anzeigen()
        'Motordatenanzeige updaten
        Motordaten_anzeigen()

        'Grafik neu zeichnen
        GrafikNeu = True
        ' The redraw follows the data and motor display updates, so it comes after both.
        Streckengrafik_zeichnen()

    End Sub

    ''' <summary>
    ''' Runs when the record 2 option (relative positioning) gets focus. It uses the same logic as
    ''' the record 1 handler.
    ''' </summary>
    Private Sub optSatz2Rel_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSatz2Rel.GotFocus
        Dim Wert As Double

        'Setzt den Streckenhintergrund zurück
        Strecke_Hintergrund_weiß()
        'Färbt Textfeld 'Satz 2' türkis ein und setzt Schriftfarbe schwarz
        txtStrecke2.BackColor = Color.Aqua
        txtStrecke2.ForeColor = Color.Black
        'Speichert die Nummer des aktuellen Satzes global ab
        Satznummer = 2

        'Anpassung des Überschriftstexts
        If Language = "D" Then
            'Beschriftungen anpassen
            lblSatznummer.Text = "Satzparameter Satz " & Satznummer
            cmdSatztest.Text = "Test Satz " & Satznummer
            cmdDatenSpeichern.Text = "Daten speichern"
            cmdDatenAuslesen.Text = "Daten auslesen"
        Else
            'Beschriftungen anpassen
            lblSatznummer.Text = "Parameter Record " & Satznummer
            cmdSatztest.Text = "Test Record " & Satznummer
            cmdDatenSpeichern.Text = "Store Data"
            cmdDatenAuslesen.Text = "Readout Data"
        End If

        'Speichert die Positionierungsart im Satzarray ab
        Motor(Motornummer, Satznummer).Positionierart = "R"

        lblRichtung.Visible = True 'Überschrift 'Richtung'
        cmbRichtung.Visible = True 'Combobox für Auswahl der Richtung
        'Falls Positioniermodus eingestellt 
        If Motor(Motornummer, 0).Betriebsmodus = "P" And (Motor(Motornummer, Satznummer).ReferenzfahrtExt = True Or Motor(Motornummer, Satznummer).ReferenzfahrtInt = True) Then
            lblSatzdurchgänge.Visible = False 'Überschrift 'Satzdurchgänge' 
            txtSatzdurchgänge.Visible = False 'Satzdurchganganzahl
            lblSatzpause.Visible = False 'Wartezeit zwischen Satzdurchgängen
            txtSatzpause.Visible = False 'Textbox für Eingabe Wartezeit zwischen Satzdurchgängen in Sekunden
            lblEinheitSatzpause.Visible = False 'Anzeige der Sekundeneinheit neben Satzpause
            chkRichtungsumkehr.Visible = False 'Checkbox um Richtungsumkehr zu aktivieren

            'Falls Positioniermodus eingestellt und man nicht die Steuerung SMCI21-1 verwendet
        ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, 0).Steuerung <> "SMCI21-1" Then
            lblSatzdurchgänge.Visible = True 'Überschrift 'Satzdurchgänge' 
            txtSatzdurchgänge.Visible = True 'Satzdurchganganzahl
            lblSatzpause.Visible = True 'Wartezeit zwischen Satzdurchgängen
            txtSatzpause.Visible = True 'Textbox für Eingabe Wartezeit zwischen Satzdurchgängen in Sekunden
            lblEinheitSatzpause.Visible = True 'Anzeige der Sekundeneinheit neben Satzpause
            chkRichtungsumkehr.Visible = True 'Checkbox um Richtungsumkehr zu aktivieren

        ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
            lblSatzdurchgänge.Visible = False 'Überschrift 'Satzdurchgänge' 
            txtSatzdurchgänge.Visible = False 'Satzdurchganganzahl
            lblSatzpause.Visible = False 'Wartezeit zwischen Satzdurchgängen
            txtSatzpause.Visible = False 'Textbox für Eingabe Wartezeit zwischen Satzdurchgängen in Sekunden
            lblEinheitSatzpause.Visible = False 'Anzeige der Sekundeneinheit neben Satzpause
            chkRichtungsumkehr.Visible = True 'Checkbox um Richtungsumkehr zu aktivieren

        End If


        'Pruefen ob Wert zwischen 0 und &HFFFFFF (16.777.215 in Dezimal) liegt (Wert entspricht Positionsdatenwort-Inhalt)          
        Try
            Wert = CDbl(txtStrecke2.Text)
            Wert = Strecke_in_Schritte(Wert, Motor(Motornummer, 0).EinheitSchritte, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, _
                                        Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante)
            ' The step count must lie between 0 and &HFFFFFF. A negative value is red.
            If Wert > &HFFFFFF Or Wert < 0 Then   'Wert konnte in gewünschter Einheit eingegeben werden, liegt aber nicht im Darstellungsbereich des Positionierdatenworts 16.777.215 Dezimal
                txtStrecke2.ForeColor = Color.Red    'Schriftfarbe rot, da Eingabe nicht als korrekt eingestuft wird.
            Else                           'Wert liegt zwischen 0 und 16.777.215
                ' nichts machen
            End If
        Catch ex As Exception
            ' "R" or "I" in any case is black, and any other unconvertible text, including an
            ' empty field, is red.
            If UCase(txtStrecke2.Text) = "R" Or UCase(txtStrecke2.Text) = "I" Then
                txtStrecke2.ForeColor = Color.Black
            Else
                txtStrecke2.ForeColor = Color.Red
            End If
        End Try

        'Streckendatenanzeige updaten
        Streckendaten_anzeigen()
        'Motordatenanzeige updaten
        Motordaten_anzeigen()

        'Grafik neu zeichnen
        GrafikNeu = True
        Streckengrafik_zeichnen()

    End Sub


    ''' <summary>
    ''' Runs when the record 3 option (relative positioning) gets focus. It uses the same logic as
    ''' the record 1 handler.
    ''' </summary>
    Private Sub optSatz3Rel_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSatz3Rel.GotFocus
        Dim Wert As Double

        'Setzt den Streckenhintergrund zurück
        Strecke_Hintergrund_weiß()
        'Färbt Textfeld 'Satz 3' türkis ein und setzt Schriftfarbe schwarz
        txtStrecke3.BackColor = Color.Aqua
        txtStrecke3.ForeColor = Color.Black
        'Speichert die Nummer des aktuellen Satzes global ab
        Satznummer = 3

        'Anpassung des Überschriftstexts
        If Language = "D" Then
            'Beschriftungen anpassen
            lblSatznummer.Text = "Satzparameter Satz " & Satznummer
            cmdSatztest.Text = "Test Satz " & Satznummer
            cmdDatenSpeichern.Text = "Daten speichern"
            cmdDatenAuslesen.Text = "Daten auslesen"
        Else
            'Beschriftungen anpassen
            lblSatznummer.Text = "Parameter Record " & Satznummer
            cmdSatztest.Text = "Test Record " & Satznummer
            cmdDatenSpeichern.Text = "Store Data"
            cmdDatenAuslesen.Text = "Readout Data"
        End If

        'Speichert die Positionierungsart im Satzarray ab
        Motor(Motornummer, Satznummer).Positionierart = "R"

        lblRichtung.Visible = True 'Überschrift 'Richtung'
        cmbRichtung.Visible = True 'Combobox für Auswahl der Richtung
        'Falls Positioniermodus eingestellt 
        If Motor(Motornummer, 0).Betriebsmodus = "P" And (Motor(Motornummer, Satznummer).ReferenzfahrtExt = True Or Motor(Motornummer, Satznummer).ReferenzfahrtInt = True) Then
            lblSatzdurchgänge.Visible = False 'Überschrift 'Satzdurchgänge' 
            txtSatzdurchgänge.Visible = False 'Satzdurchganganzahl
            lblSatzpause.Visible = False 'Wartezeit zwischen Satzdurchgängen
            txtSatzpause.Visible = False 'Textbox für Eingabe Wartezeit zwischen Satzdurchgängen in Sekunden
            lblEinheitSatzpause.Visible = False 'Anzeige der Sekundeneinheit neben Satzpause
            chkRichtungsumkehr.Visible = False 'Checkbox um Richtungsumkehr zu aktivieren
            'Falls Positioniermodus eingestellt und man nicht die Steuerung SMCI21-1 verwendet
        ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, 0).Steuerung <> "SMCI21-1" Then
            lblSatzdurchgänge.Visible = True 'Überschrift 'Satzdurchgänge' 
            txtSatzdurchgänge.Visible = True 'Satzdurchganganzahl
            lblSatzpause.Visible = True 'Wartezeit zwischen Satzdurchgängen
            txtSatzpause.Visible = True 'Textbox für Eingabe Wartezeit zwischen Satzdurchgängen in Sekunden
            lblEinheitSatzpause.Visible = True 'Anzeige der Sekundeneinheit neben Satzpause
            chkRichtungsumkehr.Visible = True 'Checkbox um Richtungsumkehr zu aktivieren
        ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
            lblSatzdurchgänge.Visible = False 'Überschrift 'Satzdurchgänge' 
            txtSatzdurchgänge.Visible = False 'Satzdurchganganzahl
            lblSatzpause.Visible = False 'Wartezeit zwischen Satzdurchgängen
            txtSatzpause.Visible = False 'Textbox für Eingabe Wartezeit zwischen Satzdurchgängen in Sekunden
            lblEinheitSatzpause.Visible = False 'Anzeige der Sekundeneinheit neben Satzpause
            chkRichtungsumkehr.Visible = True 'Checkbox um Richtungsumkehr zu aktivieren
        End If


        'Pruefen ob Wert zwischen 0 und &HFFFFFF (16.777.215 in Dezimal) liegt (Wert entspricht Positionsdatenwort-Inhalt)          
        Try
            Wert = CDbl(txtStrecke3.Text)
            Wert = Strecke_in_Schritte(Wert, Motor(Motornummer, 0).EinheitSchritte, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, _
                                        Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante)
            ' The step count must lie between 0 and &HFFFFFF. A negative value is red.
            If Wert > &HFFFFFF Or Wert < 0 Then   'Wert konnte in gewünschter Einheit eingegeben werden, liegt aber nicht im Darstellungsbereich des Positionierdatenworts 16.777.215 Dezimal
                txtStrecke3.ForeColor = Color.Red    'Schriftfarbe rot, da Eingabe nicht als korrekt eingestuft wird.
            Else                           'Wert liegt zwischen 0 und 16.777.215
                ' nichts machen
            End If
        Catch ex As Exception
            ' "R" or "I" in any case is black, and any other unconvertible text, including an
            ' empty field, is red.
            If UCase(txtStrecke3.Text) = "R" Or UCase(txtStrecke3.Text) = "I" Then
                txtStrecke3.ForeColor = Color.Black
            Else
                txtStrecke3.ForeColor = Color.Red
            End If
        End Try

        'Streckendatenanzeige updaten
        Streckendaten_anzeigen()
        'Motordatenanzeige updaten
        Motordaten_anzeigen()

        'Grafik neu zeichnen
        GrafikNeu = True
        Streckengrafik_zeichnen()

    End Sub

End Class
