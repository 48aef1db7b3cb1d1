' Switches the main form between its operating modes and rebuilds the record area to match. The
' speed, flag and step-direction handlers first check the selected motor's controller type. They
' then tick one mode menu item, store a one-letter mode code in the motor's row 0, call an
' Oberfläche layout routine, reset the current record to 1 and relabel the caption and buttons in
' German or English. Each then whitens the distance boxes, tints box 1, sets GrafikNeu and redraws
' the distance graphic. OberflächePosition reads the positioning type of the record at the current
' Satznummer, so that index must already be set when it is called.
Option Strict Off

Partial Public Class frmHauptmenue
	Inherits System.Windows.Forms.Form

#Region "Menübefehle"
    ''' <summary>
    ''' Position mode is entered entirely through Position_ein, while the other three handlers do
    ''' their switching inline.
    ''' </summary>
    Private Sub mnuPosition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPosition.Click
        Position_ein()
    End Sub

    Private Sub mnuDrehzahl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDrehzahl.Click
        ' Only the speed item stays ticked; the mode items form a radio group that each handler
        ' keeps consistent by hand.
        mnuPosition.Checked = False
        mnuDrehzahl.Checked = True
        mnuFlagposition.Checked = False
        mnuTaktRichtung.Checked = False
        ' Row 0 of Motor holds settings for the whole motor, such as mode and controller, while
        ' other rows are indexed by record number. The mode code is stored before the layout
        ' rebuild and the redraw, so anything that reads it during those calls already sees "D".
        Motor(Motornummer, 0).Betriebsmodus = "D"
        OberflächeDrehzahl()
        ' The record is reset to 1 so that the caption, the test button and the highlighted box
        ' below all refer to the same record.
        Satznummer = 1
        ' Any Language value other than "D" falls through to English text.
        If Language = "D" Then
            lblSatznummer.Text = "Satzparameter Satz 1"
            cmdSatztest.Text = "Test Satz 1"
            cmdDatenSpeichern.Text = "Daten speichern"
            cmdDatenAuslesen.Text = "Daten auslesen"
        Else
            lblSatznummer.Text = "Parameter Record 1"
            cmdSatztest.Text = "Test Record 1"
            cmdDatenSpeichern.Text = "Store Data"
            cmdDatenAuslesen.Text = "Readout Data"
        End If
        ' All distance boxes are whitened first and box 1 is tinted aqua afterwards, which marks
        ' record 1 as selected; swapping these two steps would erase the highlight.
        Strecke_Hintergrund_weiß()
        txtStrecke1.BackColor = Color.Aqua
        cmdSatztest.Focus()
        ' GrafikNeu is set to True immediately before Streckengrafik_zeichnen in every mode
        ' handler shown here.
        GrafikNeu = True
        Streckengrafik_zeichnen()
    End Sub

    Private Sub mnuFlagposition_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFlagposition.Click
        ' Flag positioning is refused for this controller type. The handler leaves before touching
        ' the menu ticks or the stored mode, so the previous mode stays fully in effect.
        If Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
            If Language = "D" Then
                MessageBox.Show("Flagpositioniermodus ist bei der SMCI21-1 nicht verfügbar!", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
            Else
                MessageBox.Show("Flagposition Mode is not available with SMCI21-1!", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
            End If
            Exit Sub
        End If
        mnuPosition.Checked = False
        mnuDrehzahl.Checked = False
        mnuFlagposition.Checked = True
        mnuTaktRichtung.Checked = False
        ' F is the flag-mode code, alongside D for speed and T for step-direction.
        Motor(Motornummer, 0).Betriebsmodus = "F"
        OberflächeFlagPosition()
        Satznummer = 1
        If Language = "D" Then
            lblSatznummer.Text = "Satzparameter Satz 1"
            cmdSatztest.Text = "Test Satz 1"
            cmdDatenSpeichern.Text = "Daten speichern"
            cmdDatenAuslesen.Text = "Daten auslesen"
        Else
            lblSatznummer.Text = "Parameter Record 1"
            cmdSatztest.Text = "Test Record 1"
            cmdDatenSpeichern.Text = "Store Data"
            cmdDatenAuslesen.Text = "Readout Data"
        End If
        Strecke_Hintergrund_weiß()
        txtStrecke1.BackColor = Color.Aqua
        ' Unlike the speed and step-direction handlers, flag mode also refreshes the distance
        ' boxes and their data before setting focus and redrawing.
        StreckenAnzeigen()
        Streckendaten_anzeigen()
        cmdSatztest.Focus()
        GrafikNeu = True
        Streckengrafik_zeichnen()
    End Sub

    Private Sub mnuTaktRichtung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTaktRichtung.Click
        ' Step-direction mode is refused for two controller types, and either match exits with the
        ' current mode untouched.
        If Motor(Motornummer, 0).Steuerung = "SMCI21-1" Or Motor(Motornummer, 0).Steuerung = "DMCI62" Then
            If Language = "D" Then
                MessageBox.Show("Modus Takt-Richtung ist bei dieser Steuerung nicht verfügbar!", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
            Else
                MessageBox.Show("Step-Direction Mode is not available with this controller!", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
            End If
            Exit Sub
        End If
        mnuPosition.Checked = False
        mnuDrehzahl.Checked = False
        mnuFlagposition.Checked = False
        mnuTaktRichtung.Checked = True
        Motor(Motornummer, 0).Betriebsmodus = "T"
        OberflächeTaktRichtung()
        ' Satznummer is still set to 1, even though the captions name the manual-left parameters
        ' rather than a numbered record.
        Satznummer = 1
        If Language = "D" Then
            lblSatznummer.Text = "Parameter Manuell links"
            cmdSatztest.Text = "Test Manuell links"
            cmdDatenSpeichern.Text = "Daten speichern"
            cmdDatenAuslesen.Text = "Daten auslesen"
        Else
            lblSatznummer.Text = "Parameter Manual Left"
            cmdSatztest.Text = "Test Manual Left"
            cmdDatenSpeichern.Text = "Store Data"
            cmdDatenAuslesen.Text = "Readout Data"
        End If
        Strecke_Hintergrund_weiß()
        txtStrecke1.BackColor = Color.Aqua
        cmdSatztest.Focus()
        GrafikNeu = True
        Streckengrafik_zeichnen()
    End Sub
#End Region

#Region "Subs zur Oberflächengestaltung"
    ''' <summary>
    ''' Rebuilds the record area for speed mode. Absolute/relative choices and distance units are
    ''' hidden, and the distance boxes become read-only captions. Only labels and frames 5 to 16 and
    ''' boxes 4 to 16 are made visible here, so the lower ones keep whatever visibility they already
    ''' had.
    ''' </summary>
    Public Sub OberflächeDrehzahl()
        'Subroutine zur Sichtbarmachung des Drehzahlmodus (wird von Sub mnuDrehzahl_Click aufgerufen)
        lblSatz5.Visible = True
        lblSatz6.Visible = True
        lblSatz7.Visible = True
        lblSatz8.Visible = True
        lblSatz9.Visible = True
        lblSatz10.Visible = True
        lblSatz11.Visible = True
        lblSatz12.Visible = True
        lblSatz13.Visible = True
        lblSatz14.Visible = True
        lblSatz15.Visible = True
        lblSatz16.Visible = True
        fraSatz5.Visible = True
        fraSatz6.Visible = True
        fraSatz7.Visible = True
        fraSatz8.Visible = True
        fraSatz9.Visible = True
        fraSatz10.Visible = True
        fraSatz11.Visible = True
        fraSatz12.Visible = True
        fraSatz13.Visible = True
        fraSatz14.Visible = True
        fraSatz15.Visible = True
        fraSatz16.Visible = True
        ' Speed records have no absolute or relative target, so both option buttons of every
        ' record are hidden.
        optSatz1Abs.Visible = False
        optSatz2Abs.Visible = False
        optSatz3Abs.Visible = False
        optSatz4Abs.Visible = False
        optSatz5Abs.Visible = False
        optSatz6Abs.Visible = False
        optSatz7Abs.Visible = False
        optSatz8Abs.Visible = False
        optSatz9Abs.Visible = False
        optSatz10Abs.Visible = False
        optSatz11Abs.Visible = False
        optSatz12Abs.Visible = False
        optSatz13Abs.Visible = False
        optSatz14Abs.Visible = False
        optSatz15Abs.Visible = False
        optSatz16Abs.Visible = False
        optSatz1Rel.Visible = False
        optSatz2Rel.Visible = False
        optSatz3Rel.Visible = False
        optSatz4Rel.Visible = False
        optSatz5Rel.Visible = False
        optSatz6Rel.Visible = False
        optSatz7Rel.Visible = False
        optSatz8Rel.Visible = False
        optSatz9Rel.Visible = False
        optSatz10Rel.Visible = False
        optSatz11Rel.Visible = False
        optSatz12Rel.Visible = False
        optSatz13Rel.Visible = False
        optSatz14Rel.Visible = False
        optSatz15Rel.Visible = False
        optSatz16Rel.Visible = False
        txtStrecke4.Visible = True
        txtStrecke5.Visible = True
        txtStrecke6.Visible = True
        txtStrecke7.Visible = True
        txtStrecke8.Visible = True
        txtStrecke9.Visible = True
        txtStrecke10.Visible = True
        txtStrecke11.Visible = True
        txtStrecke12.Visible = True
        txtStrecke13.Visible = True
        txtStrecke14.Visible = True
        txtStrecke15.Visible = True
        txtStrecke16.Visible = True
        ' These captions overwrite whatever the boxes held before; in this mode the boxes only
        ' name the record.
        If Language = "D" Then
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
        Else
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
        End If
        ' Read-only stops the captions from being edited while the boxes serve as record labels.
        txtStrecke1.ReadOnly = True
        txtStrecke2.ReadOnly = True
        txtStrecke3.ReadOnly = True
        txtStrecke4.ReadOnly = True
        txtStrecke5.ReadOnly = True
        txtStrecke6.ReadOnly = True
        txtStrecke7.ReadOnly = True
        txtStrecke8.ReadOnly = True
        txtStrecke9.ReadOnly = True
        txtStrecke10.ReadOnly = True
        txtStrecke11.ReadOnly = True
        txtStrecke12.ReadOnly = True
        txtStrecke13.ReadOnly = True
        txtStrecke14.ReadOnly = True
        txtStrecke15.ReadOnly = True
        txtStrecke16.ReadOnly = True
        lblEinheitStrecke1.Visible = False
        lblEinheitStrecke2.Visible = False
        lblEinheitStrecke3.Visible = False
        lblEinheitStrecke4.Visible = False
        lblEinheitStrecke5.Visible = False
        lblEinheitStrecke6.Visible = False
        lblEinheitStrecke7.Visible = False
        lblEinheitStrecke8.Visible = False
        lblEinheitStrecke9.Visible = False
        lblEinheitStrecke10.Visible = False
        lblEinheitStrecke11.Visible = False
        lblEinheitStrecke12.Visible = False
        lblEinheitStrecke13.Visible = False
        lblEinheitStrecke14.Visible = False
        lblEinheitStrecke15.Visible = False
        lblEinheitStrecke16.Visible = False
        ' Direction reversal, pass count and the pause between records are hidden in speed mode,
        ' while the direction combo and its label stay visible below.
        chkRichtungsumkehr.Visible = False
        lblSatzdurchgänge.Visible = False
        txtSatzdurchgänge.Visible = False
        lblEinheitSatzpause.Visible = False
        lblSatzpause.Visible = False
        txtSatzpause.Visible = False
        ' Hiding the second maximum-frequency box, setting the first to width 64 and placing the
        ' unit label at x 404 gives the single-box layout. OberflächePosition sets the same three
        ' values, so change them together.
        txtMaximalfrequenz2.Visible = False
        txtMaximalfrequenz1.Width = 64
        lblEinheitMaximalfrequenz.Left = 404
        cmbRichtung.Visible = True
        lblRichtung.Visible = True
    End Sub

    ''' <summary>
    ''' Rebuilds the record area for position mode by undoing the speed layout. It shows the
    ''' absolute/relative choices and units and makes the distance boxes editable. It then picks the
    ''' direction, pass, pause and reversal controls from the current record's positioning type and
    ''' the controller. It does not rewrite the box texts.
    ''' </summary>
    Public Sub OberflächePosition()
        'Subroutine zur Sichtbarmachung des Positioniermodus
        lblSatz5.Visible = True
        lblSatz6.Visible = True
        lblSatz7.Visible = True
        lblSatz8.Visible = True
        lblSatz9.Visible = True
        lblSatz10.Visible = True
        lblSatz11.Visible = True
        lblSatz12.Visible = True
        lblSatz13.Visible = True
        lblSatz14.Visible = True
        lblSatz15.Visible = True
        lblSatz16.Visible = True
        fraSatz5.Visible = True
        fraSatz6.Visible = True
        fraSatz7.Visible = True
        fraSatz8.Visible = True
        fraSatz9.Visible = True
        fraSatz10.Visible = True
        fraSatz11.Visible = True
        fraSatz12.Visible = True
        fraSatz13.Visible = True
        fraSatz14.Visible = True
        fraSatz15.Visible = True
        fraSatz16.Visible = True
        txtStrecke4.Visible = True
        txtStrecke5.Visible = True
        txtStrecke6.Visible = True
        txtStrecke7.Visible = True
        txtStrecke8.Visible = True
        txtStrecke9.Visible = True
        txtStrecke10.Visible = True
        txtStrecke11.Visible = True
        txtStrecke12.Visible = True
        txtStrecke13.Visible = True
        txtStrecke14.Visible = True
        txtStrecke15.Visible = True
        txtStrecke16.Visible = True
        optSatz1Abs.Visible = True
        optSatz2Abs.Visible = True
        optSatz3Abs.Visible = True
        optSatz4Abs.Visible = True
        optSatz5Abs.Visible = True
        optSatz6Abs.Visible = True
        optSatz7Abs.Visible = True
        optSatz8Abs.Visible = True
        optSatz9Abs.Visible = True
        optSatz10Abs.Visible = True
        optSatz11Abs.Visible = True
        optSatz12Abs.Visible = True
        optSatz13Abs.Visible = True
        optSatz14Abs.Visible = True
        optSatz15Abs.Visible = True
        optSatz16Abs.Visible = True
        optSatz1Rel.Visible = True
        optSatz2Rel.Visible = True
        optSatz3Rel.Visible = True
        optSatz4Rel.Visible = True
        optSatz5Rel.Visible = True
        optSatz6Rel.Visible = True
        optSatz7Rel.Visible = True
        optSatz8Rel.Visible = True
        optSatz9Rel.Visible = True
        optSatz10Rel.Visible = True
        optSatz11Rel.Visible = True
        optSatz12Rel.Visible = True
        optSatz13Rel.Visible = True
        optSatz14Rel.Visible = True
        optSatz15Rel.Visible = True
        optSatz16Rel.Visible = True
        ' The boxes become editable again, in contrast to speed mode, where the same boxes are
        ' locked.
        txtStrecke1.ReadOnly = False
        txtStrecke2.ReadOnly = False
        txtStrecke3.ReadOnly = False
        txtStrecke4.ReadOnly = False
        txtStrecke5.ReadOnly = False
        txtStrecke6.ReadOnly = False
        txtStrecke7.ReadOnly = False
        txtStrecke8.ReadOnly = False
        txtStrecke9.ReadOnly = False
        txtStrecke10.ReadOnly = False
        txtStrecke11.ReadOnly = False
        txtStrecke12.ReadOnly = False
        txtStrecke13.ReadOnly = False
        txtStrecke14.ReadOnly = False
        txtStrecke15.ReadOnly = False
        txtStrecke16.ReadOnly = False
        lblEinheitStrecke1.Visible = True
        lblEinheitStrecke2.Visible = True
        lblEinheitStrecke3.Visible = True
        lblEinheitStrecke4.Visible = True
        lblEinheitStrecke5.Visible = True
        lblEinheitStrecke6.Visible = True
        lblEinheitStrecke7.Visible = True
        lblEinheitStrecke8.Visible = True
        lblEinheitStrecke9.Visible = True
        lblEinheitStrecke10.Visible = True
        lblEinheitStrecke11.Visible = True
        lblEinheitStrecke12.Visible = True
        lblEinheitStrecke13.Visible = True
        lblEinheitStrecke14.Visible = True
        lblEinheitStrecke15.Visible = True
        lblEinheitStrecke16.Visible = True
        txtMaximalfrequenz2.Visible = False
        txtMaximalfrequenz1.Width = 64
        lblEinheitMaximalfrequenz.Left = 404
        ' The lookup uses Motor(Motornummer, Satznummer), so the result depends on which record is
        ' current. Any Positionierart other than "A" counts as incremental. Example: record 2 with
        ' type "I" on a controller other than the tested one shows all eight controls, but on that
        ' controller it shows only the direction and reversal controls.
        If Motor(Motornummer, Satznummer).Positionierart = "A" Then
            'Absolute Positionierung
            lblRichtung.Visible = False
            cmbRichtung.Visible = False
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = False
        ElseIf Motor(Motornummer, 0).Steuerung <> "SMCI21-1" Then
            'Inkrementell
            '   Steuerung mit eigenem Definitionsprogramm
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
            lblSatzdurchgänge.Visible = True
            txtSatzdurchgänge.Visible = True
            lblSatzpause.Visible = True
            txtSatzpause.Visible = True
            lblEinheitSatzpause.Visible = True
            chkRichtungsumkehr.Visible = True
        Else
            'Inkrementell
            '   Steuerung ohne eigenes Definitionsprogramm: SMCI21-1
            lblRichtung.Visible = True
            cmbRichtung.Visible = True
            ' On this controller, incremental records keep only direction and direction reversal;
            ' pass count and pause stay hidden.
            lblSatzdurchgänge.Visible = False
            txtSatzdurchgänge.Visible = False
            lblSatzpause.Visible = False
            txtSatzpause.Visible = False
            lblEinheitSatzpause.Visible = False
            chkRichtungsumkehr.Visible = True
        End If
    End Sub

#End Region

End Class
