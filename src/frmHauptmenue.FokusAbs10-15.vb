' Handles focus arriving on the absolute-mode option buttons for records 10 to 15 of the currently
' selected motor, with one near-identical handler per record. Each handler highlights the record's
' distance box and stores the record number in the shared Satznummer field. It then relabels the
' record caption and the test, store and readout buttons in German or English, and forces the
' record's Positionierart to "A". Next it shows or hides the direction controls based on the
' record's reference-run flags, hides the pass, pause and reversal controls, and colours the
' distance text black or red after a range check. Every path ends by refreshing the distance and
' motor displays and redrawing the distance graphic.
Partial Public Class frmHauptmenue
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
#End Region 

    ''' <summary>
    ''' Record 10 handler. The handlers for 11 to 15 differ only in the record number and the
    ''' txtStrecke box they touch, so a change here normally has to be repeated in all six.
    ''' </summary>
    Private Sub optSatz10Abs_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSatz10Abs.GotFocus
        ' Holds the parsed text first, then, reusing the same variable, the converted value that
        ' is range-checked.
        Dim Strecke As Double

        ' Called before this record's box is coloured, so the Aqua highlight and black text set
        ' next are the last colour changes made before the range check may turn the text red.
        Strecke_Hintergrund_weiß()
        txtStrecke10.BackColor = System.Drawing.Color.Aqua
        txtStrecke10.ForeColor = System.Drawing.Color.Black
        ' Assigned before the captions are built and before Motor(Motornummer, Satznummer) is
        ' indexed below, so both refer to record 10 rather than the previously focused record.
        Satznummer = 10
        ' Only the exact value "D" selects German captions; any other Language value, including an
        ' empty one, falls through to English.
        If Language = "D" Then
            lblSatznummer.Text = "Satzparameter Satz " & Satznummer
            cmdSatztest.Text = "Test Satz " & Satznummer
            cmdDatenSpeichern.Text = "Daten speichern"
            cmdDatenAuslesen.Text = "Daten auslesen"
        Else
            lblSatznummer.Text = "Parameter Record " & Satznummer
            cmdSatztest.Text = "Test Record " & Satznummer
            cmdDatenSpeichern.Text = "Store Data"
            cmdDatenAuslesen.Text = "Readout Data"
        End If

        'Positionierart vorab festgelegt:
        Motor(Motornummer, Satznummer).Positionierart = "A"

        ' Or is the non-short-circuit Boolean operator here, so both flags are read. The direction
        ' controls appear when either reference-run flag of this record is set and are hidden only
        ' when both are false.
        If Motor(Motornummer, Satznummer).ReferenzfahrtInt Or Motor(Motornummer, Satznummer).ReferenzfahrtExt Then
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
        Else
            lblRichtung.Visible = False
            cmbRichtung.Visible = False
        End If
        ' These six handlers hide the pass count, pause and reversal controls every time one of
        ' them gets focus, regardless of the record's settings.
        lblSatzdurchgänge.Visible = False
        txtSatzdurchgänge.Visible = False
        lblSatzpause.Visible = False
        txtSatzpause.Visible = False
        lblEinheitSatzpause.Visible = False
        chkRichtungsumkehr.Visible = False

        ' The Try covers both parsing and conversion, so an exception from either CDbl or
        ' Strecke_in_Schritte lands in the same Catch.
        Try
            Strecke = CDbl(txtStrecke10.Text)
            ' The conversion parameters come from row 0 of the motor's array, not from the focused
            ' record, so every record is checked with the same unit, step angle, step mode, gear
            ' and feed settings.
            Strecke = Strecke_in_Schritte(Strecke, Motor(Motornummer, 0).EinheitSchritte, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante)
            ' 2 ^ 23 - 1 is 8388607, the largest magnitude a signed 24-bit integer can hold. A
            ' converted value of 8388607 or -8388607 stays black, while 8388608 turns the text
            ' red.
            If Math.Abs(Strecke) > 2 ^ 23 - 1 Then
                txtStrecke10.ForeColor = System.Drawing.Color.Red
                ' Jumps to the same label that normal completion of the Try reaches, so the
                ' displays are refreshed whether or not the value was out of range.
                GoTo Anzeige
            End If
        Catch excep As System.Exception
            ' Text that cannot be parsed, such as an empty box or "abc", ends up here. UCase makes
            ' "r" and "R" compare equal, so only the single letters R or I, in either case, are
            ' shown black; everything else is red.
            If (UCase(txtStrecke10.Text) = "R") Or (UCase(txtStrecke10.Text) = "I") Then
                txtStrecke10.ForeColor = System.Drawing.Color.Black
            Else
                txtStrecke10.ForeColor = System.Drawing.Color.Red
            End If
        End Try
Anzeige:
        ' Reached on every path, including after a caught exception or the range jump, so both
        ' display routines run each time a record gets focus.
        Streckendaten_anzeigen()
        Motordaten_anzeigen()

        ' Grafikdarstellung anpassen (Liniensegment einfügen):
        GrafikNeu = True
        ' GrafikNeu is raised on the line above, immediately before this call, so the drawing
        ' routine runs with the flag set on every focus change.
        Streckengrafik_zeichnen()
    End Sub 'optSatz10Abs_GotFocus

    ''' <summary>
    ''' Same sequence as the record 10 handler, bound to optSatz11Abs and operating on txtStrecke11
    ''' with Satznummer 11.
    ''' </summary>
    Private Sub optSatz11Abs_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSatz11Abs.GotFocus
        Dim Strecke As Double

        Strecke_Hintergrund_weiß()
        txtStrecke11.BackColor = System.Drawing.Color.Aqua
        txtStrecke11.ForeColor = System.Drawing.Color.Black
        Satznummer = 11
        If Language = "D" Then
            lblSatznummer.Text = "Satzparameter Satz " & Satznummer
            cmdSatztest.Text = "Test Satz " & Satznummer
            cmdDatenSpeichern.Text = "Daten speichern"
            cmdDatenAuslesen.Text = "Daten auslesen"
        Else
            lblSatznummer.Text = "Parameter Record " & Satznummer
            cmdSatztest.Text = "Test Record " & Satznummer
            cmdDatenSpeichern.Text = "Store Data"
            cmdDatenAuslesen.Text = "Readout Data"
        End If

        'Positionierart vorab festgelegt:
        Motor(Motornummer, Satznummer).Positionierart = "A"

        ' Record 11's Positionierart has just been overwritten with "A", whatever was stored
        ' before. The direction check reads the flags of that same record entry.
        If Motor(Motornummer, Satznummer).ReferenzfahrtInt Or Motor(Motornummer, Satznummer).ReferenzfahrtExt Then
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
        Else
            lblRichtung.Visible = False
            cmbRichtung.Visible = False
        End If
        lblSatzdurchgänge.Visible = False
        txtSatzdurchgänge.Visible = False
        lblSatzpause.Visible = False
        txtSatzpause.Visible = False
        lblEinheitSatzpause.Visible = False
        chkRichtungsumkehr.Visible = False

        Try
            ' CDbl parses according to the current culture, so whether "1,5" or "1.5" is accepted
            ' in txtStrecke11 depends on the system's regional settings.
            Strecke = CDbl(txtStrecke11.Text)
            Strecke = Strecke_in_Schritte(Strecke, Motor(Motornummer, 0).EinheitSchritte, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante)
            If Math.Abs(Strecke) > 2 ^ 23 - 1 Then
                txtStrecke11.ForeColor = System.Drawing.Color.Red
                GoTo Anzeige
            End If
        Catch excep As System.Exception
            ' A value that parses but then fails during conversion is also judged here by its
            ' text. Because such text cannot be R or I, it turns red.
            If (UCase(txtStrecke11.Text) = "R") Or (UCase(txtStrecke11.Text) = "I") Then
                txtStrecke11.ForeColor = System.Drawing.Color.Black
            Else
                txtStrecke11.ForeColor = System.Drawing.Color.Red
            End If
        End Try
Anzeige:
        Streckendaten_anzeigen()
        Motordaten_anzeigen()

        ' Grafikdarstellung anpassen (Liniensegment einfügen):
        GrafikNeu = True
        Streckengrafik_zeichnen()
    End Sub 'optSatz11Abs_GotFocus

    ''' <summary>
    ''' Record 12 handler. Like the others it writes the shared Satznummer, so any code reading
    ''' Satznummer after this button gains focus sees 12.
    ''' </summary>
    Private Sub optSatz12Abs_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSatz12Abs.GotFocus
        Dim Strecke As Double

        Strecke_Hintergrund_weiß()
        txtStrecke12.BackColor = System.Drawing.Color.Aqua
        txtStrecke12.ForeColor = System.Drawing.Color.Black
        Satznummer = 12
        If Language = "D" Then
            lblSatznummer.Text = "Satzparameter Satz " & Satznummer
            cmdSatztest.Text = "Test Satz " & Satznummer
            cmdDatenSpeichern.Text = "Daten speichern"
            cmdDatenAuslesen.Text = "Daten auslesen"
        Else
            lblSatznummer.Text = "Parameter Record " & Satznummer
            cmdSatztest.Text = "Test Record " & Satznummer
            cmdDatenSpeichern.Text = "Store Data"
            cmdDatenAuslesen.Text = "Readout Data"
        End If

        'Positionierart vorab festgelegt:
        Motor(Motornummer, Satznummer).Positionierart = "A"

        If Motor(Motornummer, Satznummer).ReferenzfahrtInt Or Motor(Motornummer, Satznummer).ReferenzfahrtExt Then
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
        Else
            lblRichtung.Visible = False
            cmbRichtung.Visible = False
        End If
        lblSatzdurchgänge.Visible = False
        txtSatzdurchgänge.Visible = False
        lblSatzpause.Visible = False
        txtSatzpause.Visible = False
        lblEinheitSatzpause.Visible = False
        chkRichtungsumkehr.Visible = False

        Try
            Strecke = CDbl(txtStrecke12.Text)
            Strecke = Strecke_in_Schritte(Strecke, Motor(Motornummer, 0).EinheitSchritte, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante)
            ' The check compares the absolute value, so a converted distance of -9000000 is
            ' flagged red just like +9000000.
            If Math.Abs(Strecke) > 2 ^ 23 - 1 Then
                txtStrecke12.ForeColor = System.Drawing.Color.Red
                GoTo Anzeige
            End If
        Catch excep As System.Exception
            If (UCase(txtStrecke12.Text) = "R") Or (UCase(txtStrecke12.Text) = "I") Then
                txtStrecke12.ForeColor = System.Drawing.Color.Black
            Else
                txtStrecke12.ForeColor = System.Drawing.Color.Red
            End If
        End Try
Anzeige:
        Streckendaten_anzeigen()
        Motordaten_anzeigen()

        ' Grafikdarstellung anpassen (Liniensegment einfügen):
        GrafikNeu = True
        Streckengrafik_zeichnen()
    End Sub 'optSatz12Abs_GotFocus

    ''' <summary>
    ''' Record 13 handler, identical in flow to record 10 except for txtStrecke13 and the number 13.
    ''' </summary>
    Private Sub optSatz13Abs_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSatz13Abs.GotFocus
        Dim Strecke As Double

        Strecke_Hintergrund_weiß()
        txtStrecke13.BackColor = System.Drawing.Color.Aqua
        txtStrecke13.ForeColor = System.Drawing.Color.Black
        Satznummer = 13
        If Language = "D" Then
            lblSatznummer.Text = "Satzparameter Satz " & Satznummer
            cmdSatztest.Text = "Test Satz " & Satznummer
            cmdDatenSpeichern.Text = "Daten speichern"
            cmdDatenAuslesen.Text = "Daten auslesen"
        Else
            lblSatznummer.Text = "Parameter Record " & Satznummer
            cmdSatztest.Text = "Test Record " & Satznummer
            cmdDatenSpeichern.Text = "Store Data"
            cmdDatenAuslesen.Text = "Readout Data"
        End If

        'Positionierart vorab festgelegt:
        Motor(Motornummer, Satznummer).Positionierart = "A"

        ' Visibility here depends on record 13's own flags, while the conversion below uses row 0,
        ' so the two steps draw on different entries of Motor.
        If Motor(Motornummer, Satznummer).ReferenzfahrtInt Or Motor(Motornummer, Satznummer).ReferenzfahrtExt Then
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
        Else
            lblRichtung.Visible = False
            cmbRichtung.Visible = False
        End If
        lblSatzdurchgänge.Visible = False
        txtSatzdurchgänge.Visible = False
        lblSatzpause.Visible = False
        txtSatzpause.Visible = False
        lblEinheitSatzpause.Visible = False
        chkRichtungsumkehr.Visible = False

        Try
            Strecke = CDbl(txtStrecke13.Text)
            Strecke = Strecke_in_Schritte(Strecke, Motor(Motornummer, 0).EinheitSchritte, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante)
            If Math.Abs(Strecke) > 2 ^ 23 - 1 Then
                txtStrecke13.ForeColor = System.Drawing.Color.Red
                GoTo Anzeige
            End If
        Catch excep As System.Exception
            If (UCase(txtStrecke13.Text) = "R") Or (UCase(txtStrecke13.Text) = "I") Then
                txtStrecke13.ForeColor = System.Drawing.Color.Black
            Else
                txtStrecke13.ForeColor = System.Drawing.Color.Red
            End If
        End Try
Anzeige:
        Streckendaten_anzeigen()
        Motordaten_anzeigen()

        ' Grafikdarstellung anpassen (Liniensegment einfügen):
        GrafikNeu = True
        Streckengrafik_zeichnen()
    End Sub 'optSatz13Abs_GotFocus

    ''' <summary>
    ''' Record 14 handler, following the same highlight, caption, visibility, range-check and redraw
    ''' steps as the other handlers.
    ''' </summary>
    Private Sub optSatz14Abs_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSatz14Abs.GotFocus
        Dim Strecke As Double

        Strecke_Hintergrund_weiß()
        txtStrecke14.BackColor = System.Drawing.Color.Aqua
        txtStrecke14.ForeColor = System.Drawing.Color.Black
        Satznummer = 14
        If Language = "D" Then
            lblSatznummer.Text = "Satzparameter Satz " & Satznummer
            cmdSatztest.Text = "Test Satz " & Satznummer
            cmdDatenSpeichern.Text = "Daten speichern"
            cmdDatenAuslesen.Text = "Daten auslesen"
        Else
            lblSatznummer.Text = "Parameter Record " & Satznummer
            cmdSatztest.Text = "Test Record " & Satznummer
            cmdDatenSpeichern.Text = "Store Data"
            cmdDatenAuslesen.Text = "Readout Data"
        End If

        'Positionierart vorab festgelegt:
        Motor(Motornummer, Satznummer).Positionierart = "A"

        If Motor(Motornummer, Satznummer).ReferenzfahrtInt Or Motor(Motornummer, Satznummer).ReferenzfahrtExt Then
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
        Else
            lblRichtung.Visible = False
            cmbRichtung.Visible = False
        End If
        lblSatzdurchgänge.Visible = False
        txtSatzdurchgänge.Visible = False
        lblSatzpause.Visible = False
        txtSatzpause.Visible = False
        lblEinheitSatzpause.Visible = False
        chkRichtungsumkehr.Visible = False

        Try
            Strecke = CDbl(txtStrecke14.Text)
            Strecke = Strecke_in_Schritte(Strecke, Motor(Motornummer, 0).EinheitSchritte, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante)
            ' Converted values at or below the limit skip this branch and keep the black text set
            ' at the top of the handler.
            If Math.Abs(Strecke) > 2 ^ 23 - 1 Then
                txtStrecke14.ForeColor = System.Drawing.Color.Red
                GoTo Anzeige
            End If
        Catch excep As System.Exception
            ' The comparison is on the whole trimmed-free text, so "R " with a trailing space or
            ' "Ri" does not match and is shown red.
            If (UCase(txtStrecke14.Text) = "R") Or (UCase(txtStrecke14.Text) = "I") Then
                txtStrecke14.ForeColor = System.Drawing.Color.Black
            Else
                txtStrecke14.ForeColor = System.Drawing.Color.Red
            End If
        End Try
Anzeige:
        Streckendaten_anzeigen()
        Motordaten_anzeigen()

        ' Grafikdarstellung anpassen (Liniensegment einfügen):
        GrafikNeu = True
        Streckengrafik_zeichnen()
    End Sub 'optSatz14Abs_GotFocus

    ''' <summary>
    ''' Record 15 is the last handler in this group; it follows the same steps and ends with the
    ''' same refresh and redraw.
    ''' </summary>
    Private Sub optSatz15Abs_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSatz15Abs.GotFocus
        Dim Strecke As Double

        Strecke_Hintergrund_weiß()
        txtStrecke15.BackColor = System.Drawing.Color.Aqua
        txtStrecke15.ForeColor = System.Drawing.Color.Black
        Satznummer = 15
        If Language = "D" Then
            lblSatznummer.Text = "Satzparameter Satz " & Satznummer
            cmdSatztest.Text = "Test Satz " & Satznummer
            cmdDatenSpeichern.Text = "Daten speichern"
            cmdDatenAuslesen.Text = "Daten auslesen"
        Else
            lblSatznummer.Text = "Parameter Record " & Satznummer
            cmdSatztest.Text = "Test Record " & Satznummer
            cmdDatenSpeichern.Text = "Store Data"
            cmdDatenAuslesen.Text = "Readout Data"
        End If

        'Positionierart vorab festgelegt:
        Motor(Motornummer, Satznummer).Positionierart = "A"

        If Motor(Motornummer, Satznummer).ReferenzfahrtInt Or Motor(Motornummer, Satznummer).ReferenzfahrtExt Then
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
        Else
            lblRichtung.Visible = False
            cmbRichtung.Visible = False
        End If
        lblSatzdurchgänge.Visible = False
        txtSatzdurchgänge.Visible = False
        lblSatzpause.Visible = False
        txtSatzpause.Visible = False
        lblEinheitSatzpause.Visible = False
        chkRichtungsumkehr.Visible = False

        Try
            ' An empty txtStrecke15 makes CDbl throw, which sends control to the Catch, where the
            ' text is shown red.
            Strecke = CDbl(txtStrecke15.Text)
            Strecke = Strecke_in_Schritte(Strecke, Motor(Motornummer, 0).EinheitSchritte, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante)
            If Math.Abs(Strecke) > 2 ^ 23 - 1 Then
                txtStrecke15.ForeColor = System.Drawing.Color.Red
                GoTo Anzeige
            End If
        Catch excep As System.Exception
            If (UCase(txtStrecke15.Text) = "R") Or (UCase(txtStrecke15.Text) = "I") Then
                txtStrecke15.ForeColor = System.Drawing.Color.Black
            Else
                txtStrecke15.ForeColor = System.Drawing.Color.Red
            End If
        End Try
Anzeige:
        Streckendaten_anzeigen()
        Motordaten_anzeigen()

        ' Grafikdarstellung anpassen (Liniensegment einfügen):
        GrafikNeu = True
        ' The redraw comes last, after the distance and motor displays above have been refreshed
        ' for record 15.
        Streckengrafik_zeichnen()
    End Sub 'optSatz15Abs_GotFocus

End Class
