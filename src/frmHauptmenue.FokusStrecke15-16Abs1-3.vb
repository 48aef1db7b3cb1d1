' Handles focus arriving on the distance boxes of records 15 and 16 and on the
' absolute-positioning option buttons of records 1 to 3. Each handler whitens all sixteen distance
' boxes, tints its own box aqua, stores its record number in the shared Satznummer, relabels the
' record caption and the test, store and read buttons in German when Language is "D" and in
' English otherwise, and shows or hides the direction, pass-count, pause and reversal controls. It
' then calls Streckendaten_anzeigen and Motordaten_anzeigen, sets GrafikNeu and calls
' Streckengrafik_zeichnen, in that order, so all of them work on the newly chosen record.
Option Strict Off
Option Explicit On 
Imports VB = Microsoft.VisualBasic
Partial Public Class frmHauptmenue
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Selects record 15 when its distance box gets focus. Control visibility depends on the
    ''' motor-wide settings in Motor(Motornummer, 0) and on this record's own entry.
    ''' </summary>
    Private Sub txtStrecke15_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStrecke15.GotFocus
        Strecke_Hintergrund_weiß()
        txtStrecke15.BackColor = Color.Aqua
        ' Satznummer must be set before the captions and the Motor lookups below, because both
        ' read it as the record index.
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
        ' The branches are tested in order and the first match wins. Mode "P" or "F" with either
        ' reference flag set always takes this branch. With mode "P", controller "SMCI21-1",
        ' Positionierart "A" and no reference flag, the second branch is taken and every control
        ' is hidden. The SMCI21-1 branch is never reached for that record.
        If (Motor(Motornummer, 0).Betriebsmodus = "P" Or Motor(Motornummer, 0).Betriebsmodus = "F") And (Motor(Motornummer, Satznummer).ReferenzfahrtExt Or Motor(Motornummer, Satznummer).ReferenzfahrtInt) Then
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = False
        ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, Satznummer).Positionierart = "A" Then
            lblRichtung.Visible = False
            cmbRichtung.Visible = False
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = False
        ElseIf Motor(Motornummer, 0).Steuerung = "SMCI21-1" And Motor(Motornummer, 0).Betriebsmodus = "P" Then
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = True
        ElseIf Motor(Motornummer, 0).Betriebsmodus = "D" Or Motor(Motornummer, 0).Betriebsmodus = "F" Then
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = False
        Else
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
            lblSatzdurchgänge.Visible = True
            txtSatzdurchgänge.Visible = True
            lblSatzpause.Visible = True
            txtSatzpause.Visible = True
            lblEinheitSatzpause.Visible = True
            chkRichtungsumkehr.Visible = True
        End If
        ' The refresh runs after Satznummer and the visibility have been set, so it works on
        ' record 15.
        Streckendaten_anzeigen()
        Motordaten_anzeigen()
        ' GrafikNeu is raised before Streckengrafik_zeichnen is called, so that call finds the
        ' flag already set.
        GrafikNeu = True
        Streckengrafik_zeichnen()
    End Sub
    ''' <summary>
    ''' Same steps as the record 15 handler but for record 16. Unlike the option-button handlers, it
    ''' neither resets the text colour nor checks the entered distance.
    ''' </summary>
    Private Sub txtStrecke16_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtStrecke16.GotFocus
        Strecke_Hintergrund_weiß()
        txtStrecke16.BackColor = Color.Aqua
        Satznummer = 16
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
        If (Motor(Motornummer, 0).Betriebsmodus = "P" Or Motor(Motornummer, 0).Betriebsmodus = "F") And (Motor(Motornummer, Satznummer).ReferenzfahrtExt Or Motor(Motornummer, Satznummer).ReferenzfahrtInt) Then
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = False
        ElseIf Motor(Motornummer, 0).Betriebsmodus = "P" And Motor(Motornummer, Satznummer).Positionierart = "A" Then
            lblRichtung.Visible = False
            cmbRichtung.Visible = False
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = False
        ElseIf Motor(Motornummer, 0).Steuerung = "SMCI21-1" And Motor(Motornummer, 0).Betriebsmodus = "P" Then
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = True
        ElseIf Motor(Motornummer, 0).Betriebsmodus = "D" Or Motor(Motornummer, 0).Betriebsmodus = "F" Then
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = False
        Else
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
            lblSatzdurchgänge.Visible = True
            txtSatzdurchgänge.Visible = True
            lblSatzpause.Visible = True
            txtSatzpause.Visible = True
            lblEinheitSatzpause.Visible = True
            chkRichtungsumkehr.Visible = True
        End If
        Streckendaten_anzeigen()
        Motordaten_anzeigen()
        GrafikNeu = True
        Streckengrafik_zeichnen()
    End Sub
    ''' <summary>
    ''' Resets the background of all sixteen distance boxes to white, so only the box a handler
    ''' tints afterwards stays highlighted. Text colour is left unchanged.
    ''' </summary>
    Private Sub Strecke_Hintergrund_weiß()
        txtStrecke1.BackColor = Color.White
        txtStrecke2.BackColor = Color.White
        txtStrecke3.BackColor = Color.White
        txtStrecke4.BackColor = Color.White
        txtStrecke5.BackColor = Color.White
        txtStrecke6.BackColor = Color.White
        txtStrecke7.BackColor = Color.White
        txtStrecke8.BackColor = Color.White
        txtStrecke9.BackColor = Color.White
        txtStrecke10.BackColor = Color.White
        txtStrecke11.BackColor = Color.White
        txtStrecke12.BackColor = Color.White
        txtStrecke13.BackColor = Color.White
        txtStrecke14.BackColor = Color.White
        txtStrecke15.BackColor = Color.White
        txtStrecke16.BackColor = Color.White
    End Sub
    ''' <summary>
    ''' Selects record 1 when its absolute option button gets focus. It marks the record as
    ''' absolute, checks the distance text in box 1 and colours it red if the text is invalid or out
    ''' of range.
    ''' </summary>
    Private Sub optSatz1Abs_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSatz1Abs.GotFocus
        Strecke_Hintergrund_weiß()
        txtStrecke1.BackColor = Color.Aqua
        ' The colour is reset to black first, so the checks below are the only way the box can end
        ' up red.
        txtStrecke1.ForeColor = Color.Black
        Satznummer = 1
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
        ' Writes "A" into the record's shared state. It stays there after the handler ends and is
        ' what the Positionierart test in the record 15 and 16 handlers compares against.
        Motor(Motornummer, Satznummer).Positionierart = "A"
        ' In absolute mode, the direction selector is shown only when the record has internal or
        ' external reference travel.
        If Motor(Motornummer, Satznummer).ReferenzfahrtInt Or Motor(Motornummer, Satznummer).ReferenzfahrtExt Then
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
        Else
            lblRichtung.Visible = False
            cmbRichtung.Visible = False
        End If
        ' Pass count, pause and direction reversal are hidden in absolute mode whatever the
        ' reference flags are.
        lblSatzdurchgänge.Visible = False
        txtSatzdurchgänge.Visible = False
        lblSatzpause.Visible = False
        txtSatzpause.Visible = False
        lblEinheitSatzpause.Visible = False
        chkRichtungsumkehr.Visible = False
        Try
            ' With Option Strict Off, the text is converted to Double implicitly. Empty or
            ' non-numeric text throws, and the Catch block handles it.
            Dim Strecke As Double = txtStrecke1.Text
            ' The distance is converted using the motor-wide settings in row 0 of Motor for this
            ' motor. Any exception from the conversion also ends in the Catch block.
            Strecke = Strecke_in_Schritte(Strecke, Motor(Motornummer, 0).EinheitSchritte, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante)
            ' Only the magnitude is checked. A result of -9000000 turns the text red, while
            ' exactly 8388607 leaves it black.
            If Math.Abs(Strecke) > 8388607 Then txtStrecke1.ForeColor = Color.Red
        Catch ex As Exception
            ' UCase makes the test case-insensitive, so "r", "R", "i" and "I" stay black. Any
            ' other text that cannot be converted turns red.
            If UCase(txtStrecke1.Text) = "R" Or UCase(txtStrecke1.Text) = "I" Then
                txtStrecke1.ForeColor = Color.Black
            Else
                txtStrecke1.ForeColor = Color.Red
            End If
        End Try
        ' The refresh runs after the colour check, so the red or black state is already set when
        ' the data and graphic are redrawn.
        Streckendaten_anzeigen()
        Motordaten_anzeigen()
        GrafikNeu = True
        Streckengrafik_zeichnen()
    End Sub

    ''' <summary>
    ''' Same steps as the record 1 handler, applied to record 2 and distance box 2.
    ''' </summary>
    Private Sub optSatz2Abs_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSatz2Abs.GotFocus
        Strecke_Hintergrund_weiß()
        txtStrecke2.BackColor = Color.Aqua
        txtStrecke2.ForeColor = Color.Black
        Satznummer = 2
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
            Dim Strecke As Double = txtStrecke2.Text
            Strecke = Strecke_in_Schritte(Strecke, Motor(Motornummer, 0).EinheitSchritte, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante)
            If Math.Abs(Strecke) > 8388607 Then txtStrecke2.ForeColor = Color.Red
        Catch ex As Exception
            If UCase(txtStrecke2.Text) = "R" Or UCase(txtStrecke2.Text) = "I" Then
                txtStrecke2.ForeColor = Color.Black
            Else
                txtStrecke2.ForeColor = Color.Red
            End If
        End Try
        Streckendaten_anzeigen()
        Motordaten_anzeigen()
        GrafikNeu = True
        Streckengrafik_zeichnen()
    End Sub

    ''' <summary>
    ''' Same steps as the record 1 handler, applied to record 3 and distance box 3.
    ''' </summary>
    Private Sub optSatz3Abs_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles optSatz3Abs.GotFocus
        Strecke_Hintergrund_weiß()
        txtStrecke3.BackColor = Color.Aqua
        txtStrecke3.ForeColor = Color.Black
        Satznummer = 3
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
            Dim Strecke As Double = txtStrecke3.Text
            Strecke = Strecke_in_Schritte(Strecke, Motor(Motornummer, 0).EinheitSchritte, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung, Motor(Motornummer, 0).Vorschubkonstante)
            If Math.Abs(Strecke) > 8388607 Then txtStrecke3.ForeColor = Color.Red
        Catch ex As Exception
            If UCase(txtStrecke3.Text) = "R" Or UCase(txtStrecke3.Text) = "I" Then
                txtStrecke3.ForeColor = Color.Black
            Else
                txtStrecke3.ForeColor = Color.Red
            End If
        End Try
        Streckendaten_anzeigen()
        Motordaten_anzeigen()
        GrafikNeu = True
        Streckengrafik_zeichnen()
    End Sub
End Class
