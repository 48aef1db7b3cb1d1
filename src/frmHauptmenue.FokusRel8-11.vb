' Handles focus arriving on the relative-positioning option buttons of records 8 to 11, and makes
' that record the current one for the whole form. Each of the four handlers runs the same
' sequence. It resets and highlights the record's distance box, stores the record number in the
' shared Satznummer, sets German or English captions and marks the record's Positionierart as "R".
' It then adjusts which loop, pause and reversal controls are shown, and colour-checks the
' distance text by converting it to steps with the motor-wide settings at index 0 of Motor. Each
' handler ends with the display and graph refresh calls, which run after all the shared state has
' been updated.
Imports System.ComponentModel
Imports System.Math
Imports System.IO.Ports.SerialPort
Imports System.IO.Ports
Partial Public Class frmHauptmenue
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Fires when the record 8 relative option gains focus, and writes the shared state Satznummer,
    ''' the record's Positionierart and GrafikNeu before the refresh calls at its end.
    ''' </summary>
    Private Sub optSatz8Rel_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSatz8Rel.GotFocus
        ' Called before the highlight lines, so the aqua background and black text of txtStrecke8
        ' are the last colours applied.
        Strecke_Hintergrund_weiß()
        txtStrecke8.BackColor = Color.Aqua
        txtStrecke8.ForeColor = Color.Black
        ' Satznummer is assigned before the captions use it and before it serves as the record
        ' index into Motor below.
        Satznummer = 8
        ' Any Language value other than "D" falls through to the English captions.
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
        ' Only record 8 of the current motor is marked, and the other records keep their own
        ' Positionierart.
        Motor(Motornummer, Satznummer).Positionierart = "R"
        lblRichtung.Visible = True
        cmbRichtung.Visible = True
        ' VB And and Or evaluate both operands. The reference-run test comes first, so a record
        ' with ReferenzfahrtExt or ReferenzfahrtInt set hides all six controls whatever the
        ' controller is. When Betriebsmodus is not "P", none of the three branches runs and the
        ' controls keep the visibility they already had.
        If Motor(Motornummer, 0).Betriebsmodus = "P" And (Motor(Motornummer, Satznummer).ReferenzfahrtExt Or Motor(Motornummer, Satznummer).ReferenzfahrtInt) Then
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = False
        ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, 0).Steuerung <> "SMCI21-1" Then
            lblSatzdurchgänge.Visible = True
            txtSatzdurchgänge.Visible = True
            lblSatzpause.Visible = True
            txtSatzpause.Visible = True
            lblEinheitSatzpause.Visible = True
            chkRichtungsumkehr.Visible = True
        ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = True
        End If
        ' A numeric distance is converted to steps and turns red when the step count leaves the
        ' range 0 to 16777215, the largest unsigned 24-bit value. For example, a conversion result
        ' of 20000000 turns the text red, while 4000 keeps the black set above.
        Try
            Dim Richtige_Zahl As Double = CDbl(txtStrecke8.Text)
            Richtige_Zahl = Strecke_in_Schritte(Richtige_Zahl, Motor(Motornummer, 0).EinheitSchritte, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante)
            If Richtige_Zahl > 16777215 Or Richtige_Zahl < 0 Then
                txtStrecke8.ForeColor = Color.Red
                Exit Try
            End If
        Catch ex As Exception
            If UCase(txtStrecke8.Text) = "R" Or UCase(txtStrecke8.Text) = "I" Then
                txtStrecke8.ForeColor = Color.Black
            Else
                txtStrecke8.ForeColor = Color.Red
            End If
        End Try
        ' The refresh calls run last, after Satznummer, Positionierart and the text colours have
        ' been set.
        Streckendaten_anzeigen()
        Motordaten_anzeigen()
        ' GrafikNeu is raised immediately before the redraw call.
        GrafikNeu = True
        Streckengrafik_zeichnen()
    End Sub

    ''' <summary>
    ''' Runs the same sequence as the record 8 handler, bound to txtStrecke9 and record index 9.
    ''' </summary>
    Private Sub optSatz9Rel_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSatz9Rel.GotFocus
        Strecke_Hintergrund_weiß()
        txtStrecke9.BackColor = Color.Aqua
        txtStrecke9.ForeColor = Color.Black
        ' Assigned before any use as a record index, as in the record 8 handler.
        Satznummer = 9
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
        Motor(Motornummer, Satznummer).Positionierart = "R"
        lblRichtung.Visible = True
        cmbRichtung.Visible = True
        ' Records with a reference run hide all six controls. Otherwise mode "P" splits on whether
        ' the controller is "SMCI21-1", and other modes leave visibility unchanged.
        If Motor(Motornummer, 0).Betriebsmodus = "P" And (Motor(Motornummer, Satznummer).ReferenzfahrtExt Or Motor(Motornummer, Satznummer).ReferenzfahrtInt) Then
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = False
        ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, 0).Steuerung <> "SMCI21-1" Then
            lblSatzdurchgänge.Visible = True
            txtSatzdurchgänge.Visible = True
            lblSatzpause.Visible = True
            txtSatzpause.Visible = True
            lblEinheitSatzpause.Visible = True
            chkRichtungsumkehr.Visible = True
        ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = True
        End If
        Try
            ' The same 0 to 16777215 step range check applies to txtStrecke9, and "R" or "I" are
            ' the only non-numeric entries left black.
            Dim Richtige_Zahl As Double = CDbl(txtStrecke9.Text)
            Richtige_Zahl = Strecke_in_Schritte(Richtige_Zahl, Motor(Motornummer, 0).EinheitSchritte, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante)
            If Richtige_Zahl > 16777215 Or Richtige_Zahl < 0 Then
                txtStrecke9.ForeColor = Color.Red
                Exit Try
            End If
        Catch ex As Exception
            If UCase(txtStrecke9.Text) = "R" Or UCase(txtStrecke9.Text) = "I" Then
                txtStrecke9.ForeColor = Color.Black
            Else
                txtStrecke9.ForeColor = Color.Red
            End If
        End Try
        ' The refresh follows the update of Satznummer to 9 and of record 9's Positionierart.
        Streckendaten_anzeigen()
        Motordaten_anzeigen()
        GrafikNeu = True
        Streckengrafik_zeichnen()
    End Sub

    ''' <summary>
    ''' Runs the same sequence for record 10, using txtStrecke10 and record index 10.
    ''' </summary>
    Private Sub optSatz10Rel_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSatz10Rel.GotFocus
        Strecke_Hintergrund_weiß()
        txtStrecke10.BackColor = Color.Aqua
        txtStrecke10.ForeColor = Color.Black
        ' Set before the captions and before the Motor lookups that index by record.
        Satznummer = 10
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
        ' Marks only record 10 of the current motor as relative.
        Motor(Motornummer, Satznummer).Positionierart = "R"
        lblRichtung.Visible = True
        cmbRichtung.Visible = True
        ' The reference-run branch wins over the controller branches, because it is tested first.
        If Motor(Motornummer, 0).Betriebsmodus = "P" And (Motor(Motornummer, Satznummer).ReferenzfahrtExt Or Motor(Motornummer, Satznummer).ReferenzfahrtInt) Then
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = False
        ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, 0).Steuerung <> "SMCI21-1" Then
            lblSatzdurchgänge.Visible = True
            txtSatzdurchgänge.Visible = True
            lblSatzpause.Visible = True
            txtSatzpause.Visible = True
            lblEinheitSatzpause.Visible = True
            chkRichtungsumkehr.Visible = True
        ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = True
        End If
        Try
            ' Parsing or conversion failures go to the Catch block, where only "R" or "I" avoid
            ' the red colour.
            Dim Richtige_Zahl As Double = CDbl(txtStrecke10.Text)
            Richtige_Zahl = Strecke_in_Schritte(Richtige_Zahl, Motor(Motornummer, 0).EinheitSchritte, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante)
            If Richtige_Zahl > 16777215 Or Richtige_Zahl < 0 Then
                txtStrecke10.ForeColor = Color.Red
                Exit Try
            End If
        Catch ex As Exception
            If UCase(txtStrecke10.Text) = "R" Or UCase(txtStrecke10.Text) = "I" Then
                txtStrecke10.ForeColor = Color.Black
            Else
                txtStrecke10.ForeColor = Color.Red
            End If
        End Try
        ' The refresh runs after the state for record 10 is in place.
        Streckendaten_anzeigen()
        Motordaten_anzeigen()
        GrafikNeu = True
        Streckengrafik_zeichnen()
    End Sub

    ''' <summary>
    ''' Runs the same sequence for record 11, using txtStrecke11 and record index 11.
    ''' </summary>
    Private Sub optSatz11Rel_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSatz11Rel.GotFocus
        Strecke_Hintergrund_weiß()
        txtStrecke11.BackColor = Color.Aqua
        txtStrecke11.ForeColor = Color.Black
        ' Set before its use as the record index in the Positionierart and reference-run lines.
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
        Motor(Motornummer, Satznummer).Positionierart = "R"
        lblRichtung.Visible = True
        cmbRichtung.Visible = True
        ' With a reference run set on record 11, the reversal box is hidden as well, unlike the
        ' "SMCI21-1" branch, which keeps it visible.
        If Motor(Motornummer, 0).Betriebsmodus = "P" And (Motor(Motornummer, Satznummer).ReferenzfahrtExt Or Motor(Motornummer, Satznummer).ReferenzfahrtInt) Then
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = False
        ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, 0).Steuerung <> "SMCI21-1" Then
            lblSatzdurchgänge.Visible = True
            txtSatzdurchgänge.Visible = True
            lblSatzpause.Visible = True
            txtSatzpause.Visible = True
            lblEinheitSatzpause.Visible = True
            chkRichtungsumkehr.Visible = True
        ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = True
        End If
        Try
            ' The step count is range-checked as in the other handlers. A result below 0 or above
            ' 16777215 colours the text red.
            Dim Richtige_Zahl As Double = CDbl(txtStrecke11.Text)
            Richtige_Zahl = Strecke_in_Schritte(Richtige_Zahl, Motor(Motornummer, 0).EinheitSchritte, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante)
            If Richtige_Zahl > 16777215 Or Richtige_Zahl < 0 Then
                txtStrecke11.ForeColor = Color.Red
                Exit Try
            End If
        Catch ex As Exception
            If UCase(txtStrecke11.Text) = "R" Or UCase(txtStrecke11.Text) = "I" Then
                txtStrecke11.ForeColor = Color.Black
            Else
                txtStrecke11.ForeColor = Color.Red
            End If
        End Try
        ' The refresh calls follow the same order as in the other handlers, with GrafikNeu raised
        ' just before the graph is drawn.
        Streckendaten_anzeigen()
        Motordaten_anzeigen()
        GrafikNeu = True
        Streckengrafik_zeichnen()
    End Sub

End Class
