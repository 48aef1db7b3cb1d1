Option Strict Off
Option Explicit On 

Partial Public Class frmHauptmenue
	Inherits System.Windows.Forms.Form
	
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmHauptmenue))
		Me.MainMenu1 = New System.Windows.Forms.MainMenu
		Me.mnuDatei = New System.Windows.Forms.MenuItem
		Me.mnuDateiNeu = New System.Windows.Forms.MenuItem
		Me.mnuDateiOeffnen = New System.Windows.Forms.MenuItem
		Me.mnuSpeichern = New System.Windows.Forms.MenuItem
		Me.mnuSpeichernUnter = New System.Windows.Forms.MenuItem
		Me.mnuBeenden = New System.Windows.Forms.MenuItem
		Me.mnuMotor = New System.Windows.Forms.MenuItem
		Me.mnuMotor1 = New System.Windows.Forms.MenuItem
		Me.mnuMotor2 = New System.Windows.Forms.MenuItem
		Me.mnuMotor3 = New System.Windows.Forms.MenuItem
		Me.mnuMotor4 = New System.Windows.Forms.MenuItem
		Me.mnuMotor5 = New System.Windows.Forms.MenuItem
		Me.mnuMotor6 = New System.Windows.Forms.MenuItem
		Me.mnuMotor7 = New System.Windows.Forms.MenuItem
		Me.mnuMotor8 = New System.Windows.Forms.MenuItem
		Me.mnuMotor9 = New System.Windows.Forms.MenuItem
		Me.mnuMotor10 = New System.Windows.Forms.MenuItem
		Me.mnuMotor11 = New System.Windows.Forms.MenuItem
		Me.mnuMotor12 = New System.Windows.Forms.MenuItem
		Me.mnuMotor13 = New System.Windows.Forms.MenuItem
		Me.mnuMotor14 = New System.Windows.Forms.MenuItem
		Me.mnuMotor15 = New System.Windows.Forms.MenuItem
		Me.mnuMotor16 = New System.Windows.Forms.MenuItem
		Me.mnuModus = New System.Windows.Forms.MenuItem
		Me.mnuPosition = New System.Windows.Forms.MenuItem
		Me.mnuDrehzahl = New System.Windows.Forms.MenuItem
		Me.mnuFlagposition = New System.Windows.Forms.MenuItem
		Me.mnuTaktRichtung = New System.Windows.Forms.MenuItem
		Me.mnuReferenzfahrt = New System.Windows.Forms.MenuItem
		Me.mnuEinstellungenReferenzfahrt = New System.Windows.Forms.MenuItem
		Me.mnuKommunikation = New System.Windows.Forms.MenuItem
		Me.mnuCommPort = New System.Windows.Forms.MenuItem
		Me.mnuEinstellungen = New System.Windows.Forms.MenuItem
		Me.mnuMaschineneinstellungen = New System.Windows.Forms.MenuItem
		Me.mnuInbetriebnahme = New System.Windows.Forms.MenuItem
		Me.mnuModuladresse = New System.Windows.Forms.MenuItem
		Me.mnuSteuerung = New System.Windows.Forms.MenuItem
		Me.mnuReglereinstellungen = New System.Windows.Forms.MenuItem
		Me.mnuHilfe = New System.Windows.Forms.MenuItem
		Me.mnuHilfeIndex = New System.Windows.Forms.MenuItem
		Me.mnuHilfeInhalt = New System.Windows.Forms.MenuItem
		Me.mnuInfo = New System.Windows.Forms.MenuItem
		Me.mnuSprache = New System.Windows.Forms.MenuItem
		Me.mnuSpracheDeutsch = New System.Windows.Forms.MenuItem
		Me.mnuSpracheEnglisch = New System.Windows.Forms.MenuItem
		Me.lblSatz1 = New System.Windows.Forms.Label
		Me.fraSatz1 = New System.Windows.Forms.GroupBox
		Me.lblEinheitStrecke1 = New System.Windows.Forms.Label
		Me.txtStrecke1 = New System.Windows.Forms.TextBox
		Me.optSatz1Rel = New System.Windows.Forms.RadioButton
		Me.optSatz1Abs = New System.Windows.Forms.RadioButton
		Me.fraSatz2 = New System.Windows.Forms.GroupBox
		Me.lblEinheitStrecke2 = New System.Windows.Forms.Label
		Me.txtStrecke2 = New System.Windows.Forms.TextBox
		Me.optSatz2Rel = New System.Windows.Forms.RadioButton
		Me.optSatz2Abs = New System.Windows.Forms.RadioButton
		Me.lblSatz2 = New System.Windows.Forms.Label
		Me.fraSatz3 = New System.Windows.Forms.GroupBox
		Me.lblEinheitStrecke3 = New System.Windows.Forms.Label
		Me.txtStrecke3 = New System.Windows.Forms.TextBox
		Me.optSatz3Rel = New System.Windows.Forms.RadioButton
		Me.optSatz3Abs = New System.Windows.Forms.RadioButton
		Me.lblSatz3 = New System.Windows.Forms.Label
		Me.fraSatz4 = New System.Windows.Forms.GroupBox
		Me.lblEinheitStrecke4 = New System.Windows.Forms.Label
		Me.txtStrecke4 = New System.Windows.Forms.TextBox
		Me.optSatz4Rel = New System.Windows.Forms.RadioButton
		Me.optSatz4Abs = New System.Windows.Forms.RadioButton
		Me.lblSatz4 = New System.Windows.Forms.Label
		Me.fraSatz8 = New System.Windows.Forms.GroupBox
		Me.lblEinheitStrecke8 = New System.Windows.Forms.Label
		Me.txtStrecke8 = New System.Windows.Forms.TextBox
		Me.optSatz8Rel = New System.Windows.Forms.RadioButton
		Me.optSatz8Abs = New System.Windows.Forms.RadioButton
		Me.lblSatz8 = New System.Windows.Forms.Label
		Me.fraSatz7 = New System.Windows.Forms.GroupBox
		Me.lblEinheitStrecke7 = New System.Windows.Forms.Label
		Me.txtStrecke7 = New System.Windows.Forms.TextBox
		Me.optSatz7Rel = New System.Windows.Forms.RadioButton
		Me.optSatz7Abs = New System.Windows.Forms.RadioButton
		Me.lblSatz7 = New System.Windows.Forms.Label
		Me.fraSatz6 = New System.Windows.Forms.GroupBox
		Me.lblEinheitStrecke6 = New System.Windows.Forms.Label
		Me.txtStrecke6 = New System.Windows.Forms.TextBox
		Me.optSatz6Rel = New System.Windows.Forms.RadioButton
		Me.optSatz6Abs = New System.Windows.Forms.RadioButton
		Me.lblSatz6 = New System.Windows.Forms.Label
		Me.fraSatz5 = New System.Windows.Forms.GroupBox
		Me.lblEinheitStrecke5 = New System.Windows.Forms.Label
		Me.txtStrecke5 = New System.Windows.Forms.TextBox
		Me.optSatz5Rel = New System.Windows.Forms.RadioButton
		Me.optSatz5Abs = New System.Windows.Forms.RadioButton
		Me.lblSatz5 = New System.Windows.Forms.Label
		Me.fraSatz12 = New System.Windows.Forms.GroupBox
		Me.lblEinheitStrecke12 = New System.Windows.Forms.Label
		Me.txtStrecke12 = New System.Windows.Forms.TextBox
		Me.optSatz12Rel = New System.Windows.Forms.RadioButton
		Me.optSatz12Abs = New System.Windows.Forms.RadioButton
		Me.lblSatz12 = New System.Windows.Forms.Label
		Me.fraSatz11 = New System.Windows.Forms.GroupBox
		Me.lblEinheitStrecke11 = New System.Windows.Forms.Label
		Me.txtStrecke11 = New System.Windows.Forms.TextBox
		Me.optSatz11Rel = New System.Windows.Forms.RadioButton
		Me.optSatz11Abs = New System.Windows.Forms.RadioButton
		Me.lblSatz11 = New System.Windows.Forms.Label
		Me.fraSatz10 = New System.Windows.Forms.GroupBox
		Me.lblEinheitStrecke10 = New System.Windows.Forms.Label
		Me.txtStrecke10 = New System.Windows.Forms.TextBox
		Me.optSatz10Rel = New System.Windows.Forms.RadioButton
		Me.optSatz10Abs = New System.Windows.Forms.RadioButton
		Me.lblSatz10 = New System.Windows.Forms.Label
		Me.fraSatz9 = New System.Windows.Forms.GroupBox
		Me.lblEinheitStrecke9 = New System.Windows.Forms.Label
		Me.txtStrecke9 = New System.Windows.Forms.TextBox
		Me.optSatz9Rel = New System.Windows.Forms.RadioButton
		Me.optSatz9Abs = New System.Windows.Forms.RadioButton
		Me.lblSatz9 = New System.Windows.Forms.Label
		Me.fraSatz16 = New System.Windows.Forms.GroupBox
		Me.lblEinheitStrecke16 = New System.Windows.Forms.Label
		Me.txtStrecke16 = New System.Windows.Forms.TextBox
		Me.optSatz16Rel = New System.Windows.Forms.RadioButton
		Me.optSatz16Abs = New System.Windows.Forms.RadioButton
		Me.lblSatz16 = New System.Windows.Forms.Label
		Me.fraSatz15 = New System.Windows.Forms.GroupBox
		Me.lblEinheitStrecke15 = New System.Windows.Forms.Label
		Me.txtStrecke15 = New System.Windows.Forms.TextBox
		Me.optSatz15Rel = New System.Windows.Forms.RadioButton
		Me.optSatz15Abs = New System.Windows.Forms.RadioButton
		Me.lblSatz15 = New System.Windows.Forms.Label
		Me.fraSatz14 = New System.Windows.Forms.GroupBox
		Me.lblEinheitStrecke14 = New System.Windows.Forms.Label
		Me.txtStrecke14 = New System.Windows.Forms.TextBox
		Me.optSatz14Rel = New System.Windows.Forms.RadioButton
		Me.optSatz14Abs = New System.Windows.Forms.RadioButton
		Me.lblSatz14 = New System.Windows.Forms.Label
		Me.fraSatz13 = New System.Windows.Forms.GroupBox
		Me.lblEinheitStrecke13 = New System.Windows.Forms.Label
		Me.txtStrecke13 = New System.Windows.Forms.TextBox
		Me.optSatz13Rel = New System.Windows.Forms.RadioButton
		Me.optSatz13Abs = New System.Windows.Forms.RadioButton
		Me.lblSatz13 = New System.Windows.Forms.Label
		Me.txtStartfrequenz = New System.Windows.Forms.TextBox
		Me.lblStartfrequenz = New System.Windows.Forms.Label
		Me.lblEinheitStartfrequenz = New System.Windows.Forms.Label
		Me.lblEinheitMaximalfrequenz = New System.Windows.Forms.Label
		Me.Label34 = New System.Windows.Forms.Label
		Me.txtMaximalfrequenz1 = New System.Windows.Forms.TextBox
		Me.txtRampe = New System.Windows.Forms.TextBox
		Me.lblRampe = New System.Windows.Forms.Label
		Me.lblRichtung = New System.Windows.Forms.Label
		Me.cmbRichtung = New System.Windows.Forms.ComboBox
		Me.lblSatzdurchgänge = New System.Windows.Forms.Label
		Me.txtSatzdurchgänge = New System.Windows.Forms.TextBox
		Me.lblSatzpause = New System.Windows.Forms.Label
		Me.txtSatzpause = New System.Windows.Forms.TextBox
		Me.chkRichtungsumkehr = New System.Windows.Forms.CheckBox
		Me.lblSatznummer = New System.Windows.Forms.Label
		Me.lblKommunikation = New System.Windows.Forms.Label
		Me.lblMotornummer = New System.Windows.Forms.Label
		Me.lblMotordrehzahlSatz = New System.Windows.Forms.Label
		Me.lblBeschleunigungSatz = New System.Windows.Forms.Label
		Me.lblBeschleunigungszeitText = New System.Windows.Forms.Label
		Me.lblGetriebeuntersetzungText = New System.Windows.Forms.Label
		Me.lblPhasenstromText = New System.Windows.Forms.Label
		Me.lblSchrittmodusText = New System.Windows.Forms.Label
		Me.lblSchrittauflösungText = New System.Windows.Forms.Label
		Me.lblAusgangsdrehzahlText = New System.Windows.Forms.Label
		Me.lblMaxdrehzahl = New System.Windows.Forms.Label
		Me.lblBeschleunigung = New System.Windows.Forms.Label
		Me.lblSchrittmodus = New System.Windows.Forms.Label
		Me.lblBeschleunigungszeit = New System.Windows.Forms.Label
		Me.lblGetriebeuntersetzung = New System.Windows.Forms.Label
		Me.lblPhasenstrom = New System.Windows.Forms.Label
		Me.lblSchrittauflösung = New System.Windows.Forms.Label
		Me.lblAusgangsdrehzahl = New System.Windows.Forms.Label
		Me.lblEinheitSatzpause = New System.Windows.Forms.Label
		Me.cmdSatztest = New System.Windows.Forms.Button
		Me.cmdDatenSpeichern = New System.Windows.Forms.Button
		Me.cmdDatenAuslesen = New System.Windows.Forms.Button
		Me.Label59 = New System.Windows.Forms.Label
		Me.lblEinheitPosition = New System.Windows.Forms.Label
		Me.txtPosition = New System.Windows.Forms.TextBox
		Me.cmdZählerReset = New System.Windows.Forms.Button
		Me.cmdZählerstand = New System.Windows.Forms.Button
		Me.lblStreckengrafik = New System.Windows.Forms.Label
		Me.Line1 = New System.Windows.Forms.Label
		Me.Label62 = New System.Windows.Forms.Label
		Me.Label63 = New System.Windows.Forms.Label
		Me.Label64 = New System.Windows.Forms.Label
		Me.Label65 = New System.Windows.Forms.Label
		Me.Label66 = New System.Windows.Forms.Label
		Me.Label67 = New System.Windows.Forms.Label
		Me.Label68 = New System.Windows.Forms.Label
		Me.txtMaximalfrequenz2 = New System.Windows.Forms.TextBox
		Me.lblBeschreibungStreckengrafik = New System.Windows.Forms.Label
		Me.lblFrequenz1 = New System.Windows.Forms.Label
		Me.lblFrequenz2 = New System.Windows.Forms.Label
		Me.lblFrequenz3 = New System.Windows.Forms.Label
		Me.lblBeschleunigungsschritte1 = New System.Windows.Forms.Label
		Me.lblBeschleunigungszeitGrafik1 = New System.Windows.Forms.Label
		Me.lblGesamtzeit = New System.Windows.Forms.Label
		Me.lblGesamtstrecke = New System.Windows.Forms.Label
		Me.lblBeschleunigungszeitGrafik2 = New System.Windows.Forms.Label
		Me.lblBeschleunigungsschritte2 = New System.Windows.Forms.Label
		Me.lblTrigger = New System.Windows.Forms.Label
		Me.lblTriggerText = New System.Windows.Forms.Label
		Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
		Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
		Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
		Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
		Me.fraSatz1.SuspendLayout()
		Me.fraSatz2.SuspendLayout()
		Me.fraSatz3.SuspendLayout()
		Me.fraSatz4.SuspendLayout()
		Me.fraSatz8.SuspendLayout()
		Me.fraSatz7.SuspendLayout()
		Me.fraSatz6.SuspendLayout()
		Me.fraSatz5.SuspendLayout()
		Me.fraSatz12.SuspendLayout()
		Me.fraSatz11.SuspendLayout()
		Me.fraSatz10.SuspendLayout()
		Me.fraSatz9.SuspendLayout()
		Me.fraSatz16.SuspendLayout()
		Me.fraSatz15.SuspendLayout()
		Me.fraSatz14.SuspendLayout()
		Me.fraSatz13.SuspendLayout()
		Me.SuspendLayout()
		'
		'MainMenu1
		'
		Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuDatei, Me.mnuMotor, Me.mnuModus, Me.mnuReferenzfahrt, Me.mnuKommunikation, Me.mnuEinstellungen, Me.mnuHilfe, Me.mnuSprache})
		'
		'mnuDatei
		'
		Me.mnuDatei.Index = 0
		Me.mnuDatei.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuDateiNeu, Me.mnuDateiOeffnen, Me.mnuSpeichern, Me.mnuSpeichernUnter, Me.mnuBeenden})
		Me.mnuDatei.Text = "&Datei"
		Me.mnuDateiNeu.Index = 0
		Me.mnuDateiNeu.Text = "&Neu"
		Me.mnuDateiOeffnen.Index = 1
		Me.mnuDateiOeffnen.Text = "Ö&ffnen"
		Me.mnuSpeichern.Index = 2
		Me.mnuSpeichern.Text = "&Speichern"
		Me.mnuSpeichernUnter.Index = 3
		Me.mnuSpeichernUnter.Text = "Speichern &unter"
		Me.mnuBeenden.Index = 4
		Me.mnuBeenden.Text = "&Beenden"
		'
		'mnuMotor
		'
		Me.mnuMotor.Index = 1
		Me.mnuMotor.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuMotor1, Me.mnuMotor2, Me.mnuMotor3, Me.mnuMotor4, Me.mnuMotor5, Me.mnuMotor6, Me.mnuMotor7, Me.mnuMotor8, Me.mnuMotor9, Me.mnuMotor10, Me.mnuMotor11, Me.mnuMotor12, Me.mnuMotor13, Me.mnuMotor14, Me.mnuMotor15, Me.mnuMotor16})
		Me.mnuMotor.Text = "&Motor"
		Me.mnuMotor1.Checked = True
		Me.mnuMotor1.Index = 0
		Me.mnuMotor1.Text = "Motor 1"
		Me.mnuMotor2.Index = 1
		Me.mnuMotor2.Text = "Motor 2"
		Me.mnuMotor3.Index = 2
		Me.mnuMotor3.Text = "Motor 3"
		Me.mnuMotor4.Index = 3
		Me.mnuMotor4.Text = "Motor 4"
		Me.mnuMotor5.Index = 4
		Me.mnuMotor5.Text = "Motor 5"
		Me.mnuMotor6.Index = 5
		Me.mnuMotor6.Text = "Motor 6"
		Me.mnuMotor7.Index = 6
		Me.mnuMotor7.Text = "Motor 7"
		Me.mnuMotor8.Index = 7
		Me.mnuMotor8.Text = "Motor 8"
		Me.mnuMotor9.Index = 8
		Me.mnuMotor9.Text = "Motor 9"
		Me.mnuMotor10.Index = 9
		Me.mnuMotor10.Text = "Motor 10"
		Me.mnuMotor11.Index = 10
		Me.mnuMotor11.Text = "Motor 11"
		Me.mnuMotor12.Index = 11
		Me.mnuMotor12.Text = "Motor 12"
		Me.mnuMotor13.Index = 12
		Me.mnuMotor13.Text = "Motor 13"
		Me.mnuMotor14.Index = 13
		Me.mnuMotor14.Text = "Motor 14"
		Me.mnuMotor15.Index = 14
		Me.mnuMotor15.Text = "Motor 15"
		Me.mnuMotor16.Index = 15
		Me.mnuMotor16.Text = "Motor 16"
		'
		'mnuModus
		'
		Me.mnuModus.Index = 2
		Me.mnuModus.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuPosition, Me.mnuDrehzahl, Me.mnuFlagposition, Me.mnuTaktRichtung})
		Me.mnuModus.Text = "Mod&us"
		Me.mnuPosition.Checked = True
		Me.mnuPosition.Index = 0
		Me.mnuPosition.Text = "&Position"
		Me.mnuDrehzahl.Index = 1
		Me.mnuDrehzahl.Text = "Dre&hzahl"
		Me.mnuFlagposition.Index = 2
		Me.mnuFlagposition.Text = "&Flagposition"
		Me.mnuTaktRichtung.Index = 3
		Me.mnuTaktRichtung.Text = "&Takt-Richtung"
		'
		'mnuReferenzfahrt
		'
		Me.mnuReferenzfahrt.Index = 3
		Me.mnuReferenzfahrt.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuEinstellungenReferenzfahrt})
		Me.mnuReferenzfahrt.Text = "Re&ferenzfahrt"
		Me.mnuEinstellungenReferenzfahrt.Index = 0
		Me.mnuEinstellungenReferenzfahrt.Text = "E&instellungen"
		'
		'mnuKommunikation
		'
		Me.mnuKommunikation.Index = 4
		Me.mnuKommunikation.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuCommPort})
		Me.mnuKommunikation.Text = "&Kommunikation"
		Me.mnuCommPort.Index = 0
		Me.mnuCommPort.Text = "&CommPort"
		'
		'mnuEinstellungen
		'
		Me.mnuEinstellungen.Index = 5
		Me.mnuEinstellungen.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuMaschineneinstellungen, Me.mnuInbetriebnahme, Me.mnuModuladresse, Me.mnuSteuerung, Me.mnuReglereinstellungen})
		Me.mnuEinstellungen.Text = "&Einstellungen"
		Me.mnuMaschineneinstellungen.Index = 0
		Me.mnuMaschineneinstellungen.Text = "&Programm-/Maschineneinstellungen"
		Me.mnuInbetriebnahme.Index = 1
		Me.mnuInbetriebnahme.Text = "&Inbetriebnahme"
		Me.mnuModuladresse.Index = 2
		Me.mnuModuladresse.Text = "Modul&adresse"
		Me.mnuSteuerung.Index = 3
		Me.mnuSteuerung.Text = "&Steuerung"
		Me.mnuReglereinstellungen.Index = 4
		Me.mnuReglereinstellungen.Text = "&Reglereinstellungen"
		'
		'mnuHilfe
		'
		Me.mnuHilfe.Index = 6
		Me.mnuHilfe.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuHilfeIndex, Me.mnuHilfeInhalt, Me.mnuInfo})
		Me.mnuHilfe.Text = "&Hilfe"
		Me.mnuHilfeIndex.Index = 0
		Me.mnuHilfeIndex.Text = "&Index"
		Me.mnuHilfeInhalt.Index = 1
		Me.mnuHilfeInhalt.Text = "Inhalts&verzeichnis"
		Me.mnuInfo.Index = 2
		Me.mnuInfo.Text = "In&fo"
		'
		'mnuSprache
		'
		Me.mnuSprache.Index = 7
		Me.mnuSprache.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSpracheDeutsch, Me.mnuSpracheEnglisch})
		Me.mnuSprache.Text = "&Sprache"
		Me.mnuSpracheDeutsch.Index = 0
		Me.mnuSpracheDeutsch.Text = "Deutsch"
		Me.mnuSpracheEnglisch.Index = 1
		Me.mnuSpracheEnglisch.Text = "Englisch"
		'
		'lblSatz1
		'
		Me.lblSatz1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSatz1.Location = New System.Drawing.Point(12, 34)
		Me.lblSatz1.Name = "lblSatz1"
		Me.lblSatz1.Size = New System.Drawing.Size(48, 16)
		Me.lblSatz1.TabIndex = 0
		Me.lblSatz1.Text = "Satz 1:"
		Me.lblSatz1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'fraSatz1
		'
		Me.fraSatz1.Controls.Add(Me.lblEinheitStrecke1)
		Me.fraSatz1.Controls.Add(Me.txtStrecke1)
		Me.fraSatz1.Controls.Add(Me.optSatz1Rel)
		Me.fraSatz1.Controls.Add(Me.optSatz1Abs)
		Me.fraSatz1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraSatz1.Location = New System.Drawing.Point(64, 24)
		Me.fraSatz1.Name = "fraSatz1"
		Me.fraSatz1.Size = New System.Drawing.Size(174, 30)
		Me.fraSatz1.TabIndex = 16
		Me.fraSatz1.TabStop = False
		Me.lblEinheitStrecke1.Location = New System.Drawing.Point(134, 12)
		Me.lblEinheitStrecke1.Name = "lblEinheitStrecke1"
		Me.lblEinheitStrecke1.Size = New System.Drawing.Size(38, 16)
		Me.lblEinheitStrecke1.TabIndex = 3
		Me.lblEinheitStrecke1.Text = "Schr."
		Me.txtStrecke1.BackColor = System.Drawing.Color.Aqua
		Me.txtStrecke1.Location = New System.Drawing.Point(68, 8)
		Me.txtStrecke1.Name = "txtStrecke1"
		Me.txtStrecke1.Size = New System.Drawing.Size(64, 20)
		Me.txtStrecke1.TabIndex = 2
		Me.txtStrecke1.Text = "400"
		Me.optSatz1Rel.Checked = True
		Me.optSatz1Rel.Location = New System.Drawing.Point(37, 10)
		Me.optSatz1Rel.Name = "optSatz1Rel"
		Me.optSatz1Rel.Size = New System.Drawing.Size(28, 16)
		Me.optSatz1Rel.TabIndex = 1
		Me.optSatz1Rel.TabStop = True
		Me.optSatz1Rel.Text = "R"
		Me.optSatz1Abs.Location = New System.Drawing.Point(7, 10)
		Me.optSatz1Abs.Name = "optSatz1Abs"
		Me.optSatz1Abs.Size = New System.Drawing.Size(28, 16)
		Me.optSatz1Abs.TabIndex = 0
		Me.optSatz1Abs.Text = "A"
		'
		'fraSatz2
		'
		Me.fraSatz2.Controls.Add(Me.lblEinheitStrecke2)
		Me.fraSatz2.Controls.Add(Me.txtStrecke2)
		Me.fraSatz2.Controls.Add(Me.optSatz2Rel)
		Me.fraSatz2.Controls.Add(Me.optSatz2Abs)
		Me.fraSatz2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraSatz2.Location = New System.Drawing.Point(64, 54)
		Me.fraSatz2.Name = "fraSatz2"
		Me.fraSatz2.Size = New System.Drawing.Size(174, 30)
		Me.fraSatz2.TabIndex = 18
		Me.fraSatz2.TabStop = False
		Me.lblEinheitStrecke2.Location = New System.Drawing.Point(134, 12)
		Me.lblEinheitStrecke2.Name = "lblEinheitStrecke2"
		Me.lblEinheitStrecke2.Size = New System.Drawing.Size(38, 16)
		Me.lblEinheitStrecke2.TabIndex = 3
		Me.lblEinheitStrecke2.Text = "Schr."
		Me.txtStrecke2.Location = New System.Drawing.Point(68, 8)
		Me.txtStrecke2.Name = "txtStrecke2"
		Me.txtStrecke2.Size = New System.Drawing.Size(64, 20)
		Me.txtStrecke2.TabIndex = 2
		Me.txtStrecke2.Text = "400"
		Me.optSatz2Rel.Checked = True
		Me.optSatz2Rel.Location = New System.Drawing.Point(37, 10)
		Me.optSatz2Rel.Name = "optSatz2Rel"
		Me.optSatz2Rel.Size = New System.Drawing.Size(28, 16)
		Me.optSatz2Rel.TabIndex = 1
		Me.optSatz2Rel.TabStop = True
		Me.optSatz2Rel.Text = "R"
		Me.optSatz2Abs.Location = New System.Drawing.Point(7, 10)
		Me.optSatz2Abs.Name = "optSatz2Abs"
		Me.optSatz2Abs.Size = New System.Drawing.Size(28, 16)
		Me.optSatz2Abs.TabIndex = 0
		Me.optSatz2Abs.Text = "A"
		Me.lblSatz2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSatz2.Location = New System.Drawing.Point(12, 64)
		Me.lblSatz2.Name = "lblSatz2"
		Me.lblSatz2.Size = New System.Drawing.Size(48, 16)
		Me.lblSatz2.TabIndex = 17
		Me.lblSatz2.Text = "Satz 2:"
		Me.lblSatz2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'fraSatz3
		'
		Me.fraSatz3.Controls.Add(Me.lblEinheitStrecke3)
		Me.fraSatz3.Controls.Add(Me.txtStrecke3)
		Me.fraSatz3.Controls.Add(Me.optSatz3Rel)
		Me.fraSatz3.Controls.Add(Me.optSatz3Abs)
		Me.fraSatz3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraSatz3.Location = New System.Drawing.Point(64, 84)
		Me.fraSatz3.Name = "fraSatz3"
		Me.fraSatz3.Size = New System.Drawing.Size(174, 30)
		Me.fraSatz3.TabIndex = 20
		Me.fraSatz3.TabStop = False
		Me.lblEinheitStrecke3.Location = New System.Drawing.Point(134, 12)
		Me.lblEinheitStrecke3.Name = "lblEinheitStrecke3"
		Me.lblEinheitStrecke3.Size = New System.Drawing.Size(38, 16)
		Me.lblEinheitStrecke3.TabIndex = 3
		Me.lblEinheitStrecke3.Text = "Schr."
		Me.txtStrecke3.Location = New System.Drawing.Point(68, 8)
		Me.txtStrecke3.Name = "txtStrecke3"
		Me.txtStrecke3.Size = New System.Drawing.Size(64, 20)
		Me.txtStrecke3.TabIndex = 2
		Me.txtStrecke3.Text = "400"
		Me.optSatz3Rel.Checked = True
		Me.optSatz3Rel.Location = New System.Drawing.Point(37, 10)
		Me.optSatz3Rel.Name = "optSatz3Rel"
		Me.optSatz3Rel.Size = New System.Drawing.Size(28, 16)
		Me.optSatz3Rel.TabIndex = 1
		Me.optSatz3Rel.TabStop = True
		Me.optSatz3Rel.Text = "R"
		Me.optSatz3Abs.Location = New System.Drawing.Point(7, 10)
		Me.optSatz3Abs.Name = "optSatz3Abs"
		Me.optSatz3Abs.Size = New System.Drawing.Size(28, 16)
		Me.optSatz3Abs.TabIndex = 0
		Me.optSatz3Abs.Text = "A"
		Me.lblSatz3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSatz3.Location = New System.Drawing.Point(12, 94)
		Me.lblSatz3.Name = "lblSatz3"
		Me.lblSatz3.Size = New System.Drawing.Size(48, 16)
		Me.lblSatz3.TabIndex = 19
		Me.lblSatz3.Text = "Satz 3:"
		Me.lblSatz3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'fraSatz4
		'
		Me.fraSatz4.Controls.Add(Me.lblEinheitStrecke4)
		Me.fraSatz4.Controls.Add(Me.txtStrecke4)
		Me.fraSatz4.Controls.Add(Me.optSatz4Rel)
		Me.fraSatz4.Controls.Add(Me.optSatz4Abs)
		Me.fraSatz4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraSatz4.Location = New System.Drawing.Point(64, 114)
		Me.fraSatz4.Name = "fraSatz4"
		Me.fraSatz4.Size = New System.Drawing.Size(174, 30)
		Me.fraSatz4.TabIndex = 22
		Me.fraSatz4.TabStop = False
		Me.lblEinheitStrecke4.Location = New System.Drawing.Point(134, 12)
		Me.lblEinheitStrecke4.Name = "lblEinheitStrecke4"
		Me.lblEinheitStrecke4.Size = New System.Drawing.Size(38, 16)
		Me.lblEinheitStrecke4.TabIndex = 3
		Me.lblEinheitStrecke4.Text = "Schr."
		Me.txtStrecke4.Location = New System.Drawing.Point(68, 8)
		Me.txtStrecke4.Name = "txtStrecke4"
		Me.txtStrecke4.Size = New System.Drawing.Size(64, 20)
		Me.txtStrecke4.TabIndex = 2
		Me.txtStrecke4.Text = "400"
		Me.optSatz4Rel.Checked = True
		Me.optSatz4Rel.Location = New System.Drawing.Point(37, 10)
		Me.optSatz4Rel.Name = "optSatz4Rel"
		Me.optSatz4Rel.Size = New System.Drawing.Size(28, 16)
		Me.optSatz4Rel.TabIndex = 1
		Me.optSatz4Rel.TabStop = True
		Me.optSatz4Rel.Text = "R"
		Me.optSatz4Abs.Location = New System.Drawing.Point(7, 10)
		Me.optSatz4Abs.Name = "optSatz4Abs"
		Me.optSatz4Abs.Size = New System.Drawing.Size(28, 16)
		Me.optSatz4Abs.TabIndex = 0
		Me.optSatz4Abs.Text = "A"
		Me.lblSatz4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSatz4.Location = New System.Drawing.Point(12, 124)
		Me.lblSatz4.Name = "lblSatz4"
		Me.lblSatz4.Size = New System.Drawing.Size(48, 16)
		Me.lblSatz4.TabIndex = 21
		Me.lblSatz4.Text = "Satz 4:"
		Me.lblSatz4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'fraSatz8
		'
		Me.fraSatz8.Controls.Add(Me.lblEinheitStrecke8)
		Me.fraSatz8.Controls.Add(Me.txtStrecke8)
		Me.fraSatz8.Controls.Add(Me.optSatz8Rel)
		Me.fraSatz8.Controls.Add(Me.optSatz8Abs)
		Me.fraSatz8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraSatz8.Location = New System.Drawing.Point(64, 234)
		Me.fraSatz8.Name = "fraSatz8"
		Me.fraSatz8.Size = New System.Drawing.Size(174, 30)
		Me.fraSatz8.TabIndex = 30
		Me.fraSatz8.TabStop = False
		Me.lblEinheitStrecke8.Location = New System.Drawing.Point(134, 12)
		Me.lblEinheitStrecke8.Name = "lblEinheitStrecke8"
		Me.lblEinheitStrecke8.Size = New System.Drawing.Size(38, 16)
		Me.lblEinheitStrecke8.TabIndex = 3
		Me.lblEinheitStrecke8.Text = "Schr."
		Me.txtStrecke8.Location = New System.Drawing.Point(68, 8)
		Me.txtStrecke8.Name = "txtStrecke8"
		Me.txtStrecke8.Size = New System.Drawing.Size(64, 20)
		Me.txtStrecke8.TabIndex = 2
		Me.txtStrecke8.Text = "400"
		Me.optSatz8Rel.Checked = True
		Me.optSatz8Rel.Location = New System.Drawing.Point(37, 10)
		Me.optSatz8Rel.Name = "optSatz8Rel"
		Me.optSatz8Rel.Size = New System.Drawing.Size(28, 16)
		Me.optSatz8Rel.TabIndex = 1
		Me.optSatz8Rel.TabStop = True
		Me.optSatz8Rel.Text = "R"
		Me.optSatz8Abs.Location = New System.Drawing.Point(7, 10)
		Me.optSatz8Abs.Name = "optSatz8Abs"
		Me.optSatz8Abs.Size = New System.Drawing.Size(28, 16)
		Me.optSatz8Abs.TabIndex = 0
		Me.optSatz8Abs.Text = "A"
		Me.lblSatz8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSatz8.Location = New System.Drawing.Point(12, 244)
		Me.lblSatz8.Name = "lblSatz8"
		Me.lblSatz8.Size = New System.Drawing.Size(48, 16)
		Me.lblSatz8.TabIndex = 29
		Me.lblSatz8.Text = "Satz 8:"
		Me.lblSatz8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'fraSatz7
		'
		Me.fraSatz7.Controls.Add(Me.lblEinheitStrecke7)
		Me.fraSatz7.Controls.Add(Me.txtStrecke7)
		Me.fraSatz7.Controls.Add(Me.optSatz7Rel)
		Me.fraSatz7.Controls.Add(Me.optSatz7Abs)
		Me.fraSatz7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraSatz7.Location = New System.Drawing.Point(64, 204)
		Me.fraSatz7.Name = "fraSatz7"
		Me.fraSatz7.Size = New System.Drawing.Size(174, 30)
		Me.fraSatz7.TabIndex = 28
		Me.fraSatz7.TabStop = False
		Me.lblEinheitStrecke7.Location = New System.Drawing.Point(134, 12)
		Me.lblEinheitStrecke7.Name = "lblEinheitStrecke7"
		Me.lblEinheitStrecke7.Size = New System.Drawing.Size(38, 16)
		Me.lblEinheitStrecke7.TabIndex = 3
		Me.lblEinheitStrecke7.Text = "Schr."
		Me.txtStrecke7.Location = New System.Drawing.Point(68, 8)
		Me.txtStrecke7.Name = "txtStrecke7"
		Me.txtStrecke7.Size = New System.Drawing.Size(64, 20)
		Me.txtStrecke7.TabIndex = 2
		Me.txtStrecke7.Text = "400"
		Me.optSatz7Rel.Checked = True
		Me.optSatz7Rel.Location = New System.Drawing.Point(37, 10)
		Me.optSatz7Rel.Name = "optSatz7Rel"
		Me.optSatz7Rel.Size = New System.Drawing.Size(28, 16)
		Me.optSatz7Rel.TabIndex = 1
		Me.optSatz7Rel.TabStop = True
		Me.optSatz7Rel.Text = "R"
		Me.optSatz7Abs.Location = New System.Drawing.Point(7, 10)
		Me.optSatz7Abs.Name = "optSatz7Abs"
		Me.optSatz7Abs.Size = New System.Drawing.Size(28, 16)
		Me.optSatz7Abs.TabIndex = 0
		Me.optSatz7Abs.Text = "A"
		Me.lblSatz7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSatz7.Location = New System.Drawing.Point(12, 214)
		Me.lblSatz7.Name = "lblSatz7"
		Me.lblSatz7.Size = New System.Drawing.Size(48, 16)
		Me.lblSatz7.TabIndex = 27
		Me.lblSatz7.Text = "Satz 7:"
		Me.lblSatz7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'fraSatz6
		'
		Me.fraSatz6.Controls.Add(Me.lblEinheitStrecke6)
		Me.fraSatz6.Controls.Add(Me.txtStrecke6)
		Me.fraSatz6.Controls.Add(Me.optSatz6Rel)
		Me.fraSatz6.Controls.Add(Me.optSatz6Abs)
		Me.fraSatz6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraSatz6.Location = New System.Drawing.Point(64, 174)
		Me.fraSatz6.Name = "fraSatz6"
		Me.fraSatz6.Size = New System.Drawing.Size(174, 30)
		Me.fraSatz6.TabIndex = 26
		Me.fraSatz6.TabStop = False
		Me.lblEinheitStrecke6.Location = New System.Drawing.Point(134, 12)
		Me.lblEinheitStrecke6.Name = "lblEinheitStrecke6"
		Me.lblEinheitStrecke6.Size = New System.Drawing.Size(38, 16)
		Me.lblEinheitStrecke6.TabIndex = 3
		Me.lblEinheitStrecke6.Text = "Schr."
		Me.txtStrecke6.Location = New System.Drawing.Point(68, 8)
		Me.txtStrecke6.Name = "txtStrecke6"
		Me.txtStrecke6.Size = New System.Drawing.Size(64, 20)
		Me.txtStrecke6.TabIndex = 2
		Me.txtStrecke6.Text = "400"
		Me.optSatz6Rel.Checked = True
		Me.optSatz6Rel.Location = New System.Drawing.Point(37, 10)
		Me.optSatz6Rel.Name = "optSatz6Rel"
		Me.optSatz6Rel.Size = New System.Drawing.Size(28, 16)
		Me.optSatz6Rel.TabIndex = 1
		Me.optSatz6Rel.TabStop = True
		Me.optSatz6Rel.Text = "R"
		Me.optSatz6Abs.Location = New System.Drawing.Point(7, 10)
		Me.optSatz6Abs.Name = "optSatz6Abs"
		Me.optSatz6Abs.Size = New System.Drawing.Size(28, 16)
		Me.optSatz6Abs.TabIndex = 0
		Me.optSatz6Abs.Text = "A"
		Me.lblSatz6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSatz6.Location = New System.Drawing.Point(12, 184)
		Me.lblSatz6.Name = "lblSatz6"
		Me.lblSatz6.Size = New System.Drawing.Size(48, 16)
		Me.lblSatz6.TabIndex = 25
		Me.lblSatz6.Text = "Satz 6:"
		Me.lblSatz6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'fraSatz5
		'
		Me.fraSatz5.Controls.Add(Me.lblEinheitStrecke5)
		Me.fraSatz5.Controls.Add(Me.txtStrecke5)
		Me.fraSatz5.Controls.Add(Me.optSatz5Rel)
		Me.fraSatz5.Controls.Add(Me.optSatz5Abs)
		Me.fraSatz5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraSatz5.Location = New System.Drawing.Point(64, 144)
		Me.fraSatz5.Name = "fraSatz5"
		Me.fraSatz5.Size = New System.Drawing.Size(174, 30)
		Me.fraSatz5.TabIndex = 24
		Me.fraSatz5.TabStop = False
		Me.lblEinheitStrecke5.Location = New System.Drawing.Point(134, 12)
		Me.lblEinheitStrecke5.Name = "lblEinheitStrecke5"
		Me.lblEinheitStrecke5.Size = New System.Drawing.Size(38, 16)
		Me.lblEinheitStrecke5.TabIndex = 3
		Me.lblEinheitStrecke5.Text = "Schr."
		Me.txtStrecke5.Location = New System.Drawing.Point(68, 8)
		Me.txtStrecke5.Name = "txtStrecke5"
		Me.txtStrecke5.Size = New System.Drawing.Size(64, 20)
		Me.txtStrecke5.TabIndex = 2
		Me.txtStrecke5.Text = "400"
		Me.optSatz5Rel.Checked = True
		Me.optSatz5Rel.Location = New System.Drawing.Point(37, 10)
		Me.optSatz5Rel.Name = "optSatz5Rel"
		Me.optSatz5Rel.Size = New System.Drawing.Size(28, 16)
		Me.optSatz5Rel.TabIndex = 1
		Me.optSatz5Rel.TabStop = True
		Me.optSatz5Rel.Text = "R"
		Me.optSatz5Abs.Location = New System.Drawing.Point(7, 10)
		Me.optSatz5Abs.Name = "optSatz5Abs"
		Me.optSatz5Abs.Size = New System.Drawing.Size(28, 16)
		Me.optSatz5Abs.TabIndex = 0
		Me.optSatz5Abs.Text = "A"
		Me.lblSatz5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSatz5.Location = New System.Drawing.Point(12, 154)
		Me.lblSatz5.Name = "lblSatz5"
		Me.lblSatz5.Size = New System.Drawing.Size(48, 16)
		Me.lblSatz5.TabIndex = 23
		Me.lblSatz5.Text = "Satz 5:"
		Me.lblSatz5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'fraSatz12
		'
		Me.fraSatz12.Controls.Add(Me.lblEinheitStrecke12)
		Me.fraSatz12.Controls.Add(Me.txtStrecke12)
		Me.fraSatz12.Controls.Add(Me.optSatz12Rel)
		Me.fraSatz12.Controls.Add(Me.optSatz12Abs)
		Me.fraSatz12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraSatz12.Location = New System.Drawing.Point(64, 354)
		Me.fraSatz12.Name = "fraSatz12"
		Me.fraSatz12.Size = New System.Drawing.Size(174, 30)
		Me.fraSatz12.TabIndex = 38
		Me.fraSatz12.TabStop = False
		Me.lblEinheitStrecke12.Location = New System.Drawing.Point(134, 12)
		Me.lblEinheitStrecke12.Name = "lblEinheitStrecke12"
		Me.lblEinheitStrecke12.Size = New System.Drawing.Size(38, 16)
		Me.lblEinheitStrecke12.TabIndex = 3
		Me.lblEinheitStrecke12.Text = "Schr."
		Me.txtStrecke12.Location = New System.Drawing.Point(68, 8)
		Me.txtStrecke12.Name = "txtStrecke12"
		Me.txtStrecke12.Size = New System.Drawing.Size(64, 20)
		Me.txtStrecke12.TabIndex = 2
		Me.txtStrecke12.Text = "400"
		Me.optSatz12Rel.Checked = True
		Me.optSatz12Rel.Location = New System.Drawing.Point(37, 10)
		Me.optSatz12Rel.Name = "optSatz12Rel"
		Me.optSatz12Rel.Size = New System.Drawing.Size(28, 16)
		Me.optSatz12Rel.TabIndex = 1
		Me.optSatz12Rel.TabStop = True
		Me.optSatz12Rel.Text = "R"
		Me.optSatz12Abs.Location = New System.Drawing.Point(7, 10)
		Me.optSatz12Abs.Name = "optSatz12Abs"
		Me.optSatz12Abs.Size = New System.Drawing.Size(28, 16)
		Me.optSatz12Abs.TabIndex = 0
		Me.optSatz12Abs.Text = "A"
		Me.lblSatz12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSatz12.Location = New System.Drawing.Point(12, 364)
		Me.lblSatz12.Name = "lblSatz12"
		Me.lblSatz12.Size = New System.Drawing.Size(48, 16)
		Me.lblSatz12.TabIndex = 37
		Me.lblSatz12.Text = "Satz 12:"
		Me.lblSatz12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'fraSatz11
		'
		Me.fraSatz11.Controls.Add(Me.lblEinheitStrecke11)
		Me.fraSatz11.Controls.Add(Me.txtStrecke11)
		Me.fraSatz11.Controls.Add(Me.optSatz11Rel)
		Me.fraSatz11.Controls.Add(Me.optSatz11Abs)
		Me.fraSatz11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraSatz11.Location = New System.Drawing.Point(64, 324)
		Me.fraSatz11.Name = "fraSatz11"
		Me.fraSatz11.Size = New System.Drawing.Size(174, 30)
		Me.fraSatz11.TabIndex = 36
		Me.fraSatz11.TabStop = False
		Me.lblEinheitStrecke11.Location = New System.Drawing.Point(134, 12)
		Me.lblEinheitStrecke11.Name = "lblEinheitStrecke11"
		Me.lblEinheitStrecke11.Size = New System.Drawing.Size(38, 16)
		Me.lblEinheitStrecke11.TabIndex = 3
		Me.lblEinheitStrecke11.Text = "Schr."
		Me.txtStrecke11.Location = New System.Drawing.Point(68, 8)
		Me.txtStrecke11.Name = "txtStrecke11"
		Me.txtStrecke11.Size = New System.Drawing.Size(64, 20)
		Me.txtStrecke11.TabIndex = 2
		Me.txtStrecke11.Text = "400"
		Me.optSatz11Rel.Checked = True
		Me.optSatz11Rel.Location = New System.Drawing.Point(37, 10)
		Me.optSatz11Rel.Name = "optSatz11Rel"
		Me.optSatz11Rel.Size = New System.Drawing.Size(28, 16)
		Me.optSatz11Rel.TabIndex = 1
		Me.optSatz11Rel.TabStop = True
		Me.optSatz11Rel.Text = "R"
		Me.optSatz11Abs.Location = New System.Drawing.Point(7, 10)
		Me.optSatz11Abs.Name = "optSatz11Abs"
		Me.optSatz11Abs.Size = New System.Drawing.Size(28, 16)
		Me.optSatz11Abs.TabIndex = 0
		Me.optSatz11Abs.Text = "A"
		Me.lblSatz11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSatz11.Location = New System.Drawing.Point(12, 334)
		Me.lblSatz11.Name = "lblSatz11"
		Me.lblSatz11.Size = New System.Drawing.Size(48, 16)
		Me.lblSatz11.TabIndex = 35
		Me.lblSatz11.Text = "Satz 11:"
		Me.lblSatz11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'fraSatz10
		'
		Me.fraSatz10.Controls.Add(Me.lblEinheitStrecke10)
		Me.fraSatz10.Controls.Add(Me.txtStrecke10)
		Me.fraSatz10.Controls.Add(Me.optSatz10Rel)
		Me.fraSatz10.Controls.Add(Me.optSatz10Abs)
		Me.fraSatz10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraSatz10.Location = New System.Drawing.Point(64, 294)
		Me.fraSatz10.Name = "fraSatz10"
		Me.fraSatz10.Size = New System.Drawing.Size(174, 30)
		Me.fraSatz10.TabIndex = 34
		Me.fraSatz10.TabStop = False
		Me.lblEinheitStrecke10.Location = New System.Drawing.Point(134, 12)
		Me.lblEinheitStrecke10.Name = "lblEinheitStrecke10"
		Me.lblEinheitStrecke10.Size = New System.Drawing.Size(38, 16)
		Me.lblEinheitStrecke10.TabIndex = 3
		Me.lblEinheitStrecke10.Text = "Schr."
		Me.txtStrecke10.Location = New System.Drawing.Point(68, 8)
		Me.txtStrecke10.Name = "txtStrecke10"
		Me.txtStrecke10.Size = New System.Drawing.Size(64, 20)
		Me.txtStrecke10.TabIndex = 2
		Me.txtStrecke10.Text = "400"
		Me.optSatz10Rel.Checked = True
		Me.optSatz10Rel.Location = New System.Drawing.Point(37, 10)
		Me.optSatz10Rel.Name = "optSatz10Rel"
		Me.optSatz10Rel.Size = New System.Drawing.Size(28, 16)
		Me.optSatz10Rel.TabIndex = 1
		Me.optSatz10Rel.TabStop = True
		Me.optSatz10Rel.Text = "R"
		Me.optSatz10Abs.Location = New System.Drawing.Point(7, 10)
		Me.optSatz10Abs.Name = "optSatz10Abs"
		Me.optSatz10Abs.Size = New System.Drawing.Size(28, 16)
		Me.optSatz10Abs.TabIndex = 0
		Me.optSatz10Abs.Text = "A"
		Me.lblSatz10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSatz10.Location = New System.Drawing.Point(12, 304)
		Me.lblSatz10.Name = "lblSatz10"
		Me.lblSatz10.Size = New System.Drawing.Size(48, 16)
		Me.lblSatz10.TabIndex = 33
		Me.lblSatz10.Text = "Satz 10:"
		Me.lblSatz10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'fraSatz9
		'
		Me.fraSatz9.Controls.Add(Me.lblEinheitStrecke9)
		Me.fraSatz9.Controls.Add(Me.txtStrecke9)
		Me.fraSatz9.Controls.Add(Me.optSatz9Rel)
		Me.fraSatz9.Controls.Add(Me.optSatz9Abs)
		Me.fraSatz9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraSatz9.Location = New System.Drawing.Point(64, 264)
		Me.fraSatz9.Name = "fraSatz9"
		Me.fraSatz9.Size = New System.Drawing.Size(174, 30)
		Me.fraSatz9.TabIndex = 32
		Me.fraSatz9.TabStop = False
		Me.lblEinheitStrecke9.Location = New System.Drawing.Point(134, 12)
		Me.lblEinheitStrecke9.Name = "lblEinheitStrecke9"
		Me.lblEinheitStrecke9.Size = New System.Drawing.Size(38, 16)
		Me.lblEinheitStrecke9.TabIndex = 3
		Me.lblEinheitStrecke9.Text = "Schr."
		Me.txtStrecke9.Location = New System.Drawing.Point(68, 8)
		Me.txtStrecke9.Name = "txtStrecke9"
		Me.txtStrecke9.Size = New System.Drawing.Size(64, 20)
		Me.txtStrecke9.TabIndex = 2
		Me.txtStrecke9.Text = "400"
		Me.optSatz9Rel.Checked = True
		Me.optSatz9Rel.Location = New System.Drawing.Point(37, 10)
		Me.optSatz9Rel.Name = "optSatz9Rel"
		Me.optSatz9Rel.Size = New System.Drawing.Size(28, 16)
		Me.optSatz9Rel.TabIndex = 1
		Me.optSatz9Rel.TabStop = True
		Me.optSatz9Rel.Text = "R"
		Me.optSatz9Abs.Location = New System.Drawing.Point(7, 10)
		Me.optSatz9Abs.Name = "optSatz9Abs"
		Me.optSatz9Abs.Size = New System.Drawing.Size(28, 16)
		Me.optSatz9Abs.TabIndex = 0
		Me.optSatz9Abs.Text = "A"
		Me.lblSatz9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSatz9.Location = New System.Drawing.Point(12, 274)
		Me.lblSatz9.Name = "lblSatz9"
		Me.lblSatz9.Size = New System.Drawing.Size(48, 16)
		Me.lblSatz9.TabIndex = 31
		Me.lblSatz9.Text = "Satz 9:"
		Me.lblSatz9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'fraSatz16
		'
		Me.fraSatz16.Controls.Add(Me.lblEinheitStrecke16)
		Me.fraSatz16.Controls.Add(Me.txtStrecke16)
		Me.fraSatz16.Controls.Add(Me.optSatz16Rel)
		Me.fraSatz16.Controls.Add(Me.optSatz16Abs)
		Me.fraSatz16.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraSatz16.Location = New System.Drawing.Point(64, 474)
		Me.fraSatz16.Name = "fraSatz16"
		Me.fraSatz16.Size = New System.Drawing.Size(174, 30)
		Me.fraSatz16.TabIndex = 46
		Me.fraSatz16.TabStop = False
		Me.lblEinheitStrecke16.Location = New System.Drawing.Point(134, 12)
		Me.lblEinheitStrecke16.Name = "lblEinheitStrecke16"
		Me.lblEinheitStrecke16.Size = New System.Drawing.Size(38, 16)
		Me.lblEinheitStrecke16.TabIndex = 3
		Me.lblEinheitStrecke16.Text = "Schr."
		Me.txtStrecke16.Location = New System.Drawing.Point(68, 8)
		Me.txtStrecke16.Name = "txtStrecke16"
		Me.txtStrecke16.Size = New System.Drawing.Size(64, 20)
		Me.txtStrecke16.TabIndex = 2
		Me.txtStrecke16.Text = "400"
		Me.optSatz16Rel.Checked = True
		Me.optSatz16Rel.Location = New System.Drawing.Point(37, 10)
		Me.optSatz16Rel.Name = "optSatz16Rel"
		Me.optSatz16Rel.Size = New System.Drawing.Size(28, 16)
		Me.optSatz16Rel.TabIndex = 1
		Me.optSatz16Rel.TabStop = True
		Me.optSatz16Rel.Text = "R"
		Me.optSatz16Abs.Location = New System.Drawing.Point(7, 10)
		Me.optSatz16Abs.Name = "optSatz16Abs"
		Me.optSatz16Abs.Size = New System.Drawing.Size(28, 16)
		Me.optSatz16Abs.TabIndex = 0
		Me.optSatz16Abs.Text = "A"
		Me.lblSatz16.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSatz16.Location = New System.Drawing.Point(12, 484)
		Me.lblSatz16.Name = "lblSatz16"
		Me.lblSatz16.Size = New System.Drawing.Size(48, 16)
		Me.lblSatz16.TabIndex = 45
		Me.lblSatz16.Text = "Satz 16:"
		Me.lblSatz16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'fraSatz15
		'
		Me.fraSatz15.Controls.Add(Me.lblEinheitStrecke15)
		Me.fraSatz15.Controls.Add(Me.txtStrecke15)
		Me.fraSatz15.Controls.Add(Me.optSatz15Rel)
		Me.fraSatz15.Controls.Add(Me.optSatz15Abs)
		Me.fraSatz15.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraSatz15.Location = New System.Drawing.Point(64, 444)
		Me.fraSatz15.Name = "fraSatz15"
		Me.fraSatz15.Size = New System.Drawing.Size(174, 30)
		Me.fraSatz15.TabIndex = 44
		Me.fraSatz15.TabStop = False
		Me.lblEinheitStrecke15.Location = New System.Drawing.Point(134, 12)
		Me.lblEinheitStrecke15.Name = "lblEinheitStrecke15"
		Me.lblEinheitStrecke15.Size = New System.Drawing.Size(38, 16)
		Me.lblEinheitStrecke15.TabIndex = 3
		Me.lblEinheitStrecke15.Text = "Schr."
		Me.txtStrecke15.Location = New System.Drawing.Point(68, 8)
		Me.txtStrecke15.Name = "txtStrecke15"
		Me.txtStrecke15.Size = New System.Drawing.Size(64, 20)
		Me.txtStrecke15.TabIndex = 2
		Me.txtStrecke15.Text = "400"
		Me.optSatz15Rel.Checked = True
		Me.optSatz15Rel.Location = New System.Drawing.Point(37, 10)
		Me.optSatz15Rel.Name = "optSatz15Rel"
		Me.optSatz15Rel.Size = New System.Drawing.Size(28, 16)
		Me.optSatz15Rel.TabIndex = 1
		Me.optSatz15Rel.TabStop = True
		Me.optSatz15Rel.Text = "R"
		Me.optSatz15Abs.Location = New System.Drawing.Point(7, 10)
		Me.optSatz15Abs.Name = "optSatz15Abs"
		Me.optSatz15Abs.Size = New System.Drawing.Size(28, 16)
		Me.optSatz15Abs.TabIndex = 0
		Me.optSatz15Abs.Text = "A"
		Me.lblSatz15.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSatz15.Location = New System.Drawing.Point(12, 454)
		Me.lblSatz15.Name = "lblSatz15"
		Me.lblSatz15.Size = New System.Drawing.Size(48, 16)
		Me.lblSatz15.TabIndex = 43
		Me.lblSatz15.Text = "Satz 15:"
		Me.lblSatz15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'fraSatz14
		'
		Me.fraSatz14.Controls.Add(Me.lblEinheitStrecke14)
		Me.fraSatz14.Controls.Add(Me.txtStrecke14)
		Me.fraSatz14.Controls.Add(Me.optSatz14Rel)
		Me.fraSatz14.Controls.Add(Me.optSatz14Abs)
		Me.fraSatz14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraSatz14.Location = New System.Drawing.Point(64, 414)
		Me.fraSatz14.Name = "fraSatz14"
		Me.fraSatz14.Size = New System.Drawing.Size(174, 30)
		Me.fraSatz14.TabIndex = 42
		Me.fraSatz14.TabStop = False
		Me.lblEinheitStrecke14.Location = New System.Drawing.Point(134, 12)
		Me.lblEinheitStrecke14.Name = "lblEinheitStrecke14"
		Me.lblEinheitStrecke14.Size = New System.Drawing.Size(38, 16)
		Me.lblEinheitStrecke14.TabIndex = 3
		Me.lblEinheitStrecke14.Text = "Schr."
		Me.txtStrecke14.Location = New System.Drawing.Point(68, 8)
		Me.txtStrecke14.Name = "txtStrecke14"
		Me.txtStrecke14.Size = New System.Drawing.Size(64, 20)
		Me.txtStrecke14.TabIndex = 2
		Me.txtStrecke14.Text = "400"
		Me.optSatz14Rel.Checked = True
		Me.optSatz14Rel.Location = New System.Drawing.Point(37, 10)
		Me.optSatz14Rel.Name = "optSatz14Rel"
		Me.optSatz14Rel.Size = New System.Drawing.Size(28, 16)
		Me.optSatz14Rel.TabIndex = 1
		Me.optSatz14Rel.TabStop = True
		Me.optSatz14Rel.Text = "R"
		Me.optSatz14Abs.Location = New System.Drawing.Point(7, 10)
		Me.optSatz14Abs.Name = "optSatz14Abs"
		Me.optSatz14Abs.Size = New System.Drawing.Size(28, 16)
		Me.optSatz14Abs.TabIndex = 0
		Me.optSatz14Abs.Text = "A"
		Me.lblSatz14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSatz14.Location = New System.Drawing.Point(12, 424)
		Me.lblSatz14.Name = "lblSatz14"
		Me.lblSatz14.Size = New System.Drawing.Size(48, 16)
		Me.lblSatz14.TabIndex = 41
		Me.lblSatz14.Text = "Satz 14:"
		Me.lblSatz14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'fraSatz13
		'
		Me.fraSatz13.Controls.Add(Me.lblEinheitStrecke13)
		Me.fraSatz13.Controls.Add(Me.txtStrecke13)
		Me.fraSatz13.Controls.Add(Me.optSatz13Rel)
		Me.fraSatz13.Controls.Add(Me.optSatz13Abs)
		Me.fraSatz13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.fraSatz13.Location = New System.Drawing.Point(64, 384)
		Me.fraSatz13.Name = "fraSatz13"
		Me.fraSatz13.Size = New System.Drawing.Size(174, 30)
		Me.fraSatz13.TabIndex = 40
		Me.fraSatz13.TabStop = False
		Me.lblEinheitStrecke13.Location = New System.Drawing.Point(134, 12)
		Me.lblEinheitStrecke13.Name = "lblEinheitStrecke13"
		Me.lblEinheitStrecke13.Size = New System.Drawing.Size(38, 16)
		Me.lblEinheitStrecke13.TabIndex = 3
		Me.lblEinheitStrecke13.Text = "Schr."
		Me.txtStrecke13.Location = New System.Drawing.Point(68, 8)
		Me.txtStrecke13.Name = "txtStrecke13"
		Me.txtStrecke13.Size = New System.Drawing.Size(64, 20)
		Me.txtStrecke13.TabIndex = 2
		Me.txtStrecke13.Text = "400"
		Me.optSatz13Rel.Checked = True
		Me.optSatz13Rel.Location = New System.Drawing.Point(37, 10)
		Me.optSatz13Rel.Name = "optSatz13Rel"
		Me.optSatz13Rel.Size = New System.Drawing.Size(28, 16)
		Me.optSatz13Rel.TabIndex = 1
		Me.optSatz13Rel.TabStop = True
		Me.optSatz13Rel.Text = "R"
		Me.optSatz13Abs.Location = New System.Drawing.Point(7, 10)
		Me.optSatz13Abs.Name = "optSatz13Abs"
		Me.optSatz13Abs.Size = New System.Drawing.Size(28, 16)
		Me.optSatz13Abs.TabIndex = 0
		Me.optSatz13Abs.Text = "A"
		Me.lblSatz13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSatz13.Location = New System.Drawing.Point(12, 394)
		Me.lblSatz13.Name = "lblSatz13"
		Me.lblSatz13.Size = New System.Drawing.Size(48, 16)
		Me.lblSatz13.TabIndex = 39
		Me.lblSatz13.Text = "Satz 13:"
		Me.lblSatz13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'txtStartfrequenz
		'
		Me.txtStartfrequenz.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtStartfrequenz.Location = New System.Drawing.Point(336, 42)
		Me.txtStartfrequenz.Name = "txtStartfrequenz"
		Me.txtStartfrequenz.Size = New System.Drawing.Size(64, 20)
		Me.txtStartfrequenz.TabIndex = 47
		Me.txtStartfrequenz.Text = "400"
		'
		'lblStartfrequenz
		'
		Me.lblStartfrequenz.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblStartfrequenz.Location = New System.Drawing.Point(286, 44)
		Me.lblStartfrequenz.Name = "lblStartfrequenz"
		Me.lblStartfrequenz.Size = New System.Drawing.Size(46, 16)
		Me.lblStartfrequenz.TabIndex = 48
		Me.lblStartfrequenz.Text = "V Start:"
		Me.lblStartfrequenz.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblEinheitStartfrequenz
		'
		Me.lblEinheitStartfrequenz.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblEinheitStartfrequenz.Location = New System.Drawing.Point(404, 44)
		Me.lblEinheitStartfrequenz.Name = "lblEinheitStartfrequenz"
		Me.lblEinheitStartfrequenz.Size = New System.Drawing.Size(38, 16)
		Me.lblEinheitStartfrequenz.TabIndex = 49
		Me.lblEinheitStartfrequenz.Text = "Hz"
		'
		'lblEinheitMaximalfrequenz
		'
		Me.lblEinheitMaximalfrequenz.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblEinheitMaximalfrequenz.Location = New System.Drawing.Point(404, 72)
		Me.lblEinheitMaximalfrequenz.Name = "lblEinheitMaximalfrequenz"
		Me.lblEinheitMaximalfrequenz.Size = New System.Drawing.Size(38, 16)
		Me.lblEinheitMaximalfrequenz.TabIndex = 52
		Me.lblEinheitMaximalfrequenz.Text = "Hz"
		'
		'Label34
		'
		Me.Label34.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label34.Location = New System.Drawing.Point(286, 72)
		Me.Label34.Name = "Label34"
		Me.Label34.Size = New System.Drawing.Size(46, 16)
		Me.Label34.TabIndex = 51
		Me.Label34.Text = "V Max:"
		Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'txtMaximalfrequenz1
		'
		Me.txtMaximalfrequenz1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtMaximalfrequenz1.Location = New System.Drawing.Point(336, 70)
		Me.txtMaximalfrequenz1.Name = "txtMaximalfrequenz1"
		Me.txtMaximalfrequenz1.Size = New System.Drawing.Size(64, 20)
		Me.txtMaximalfrequenz1.TabIndex = 50
		Me.txtMaximalfrequenz1.Text = "1000"
		'
		'txtRampe
		'
		Me.txtRampe.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtRampe.Location = New System.Drawing.Point(336, 98)
		Me.txtRampe.Name = "txtRampe"
		Me.txtRampe.Size = New System.Drawing.Size(64, 20)
		Me.txtRampe.TabIndex = 53
		Me.txtRampe.Text = "1"
		'
		'lblRampe
		'
		Me.lblRampe.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblRampe.Location = New System.Drawing.Point(286, 100)
		Me.lblRampe.Name = "lblRampe"
		Me.lblRampe.Size = New System.Drawing.Size(46, 16)
		Me.lblRampe.TabIndex = 54
		Me.lblRampe.Text = "Rampe:"
		Me.lblRampe.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblRichtung
		'
		Me.lblRichtung.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblRichtung.Location = New System.Drawing.Point(268, 128)
		Me.lblRichtung.Name = "lblRichtung"
		Me.lblRichtung.Size = New System.Drawing.Size(64, 16)
		Me.lblRichtung.TabIndex = 55
		Me.lblRichtung.Text = "Richtung:"
		Me.lblRichtung.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'cmbRichtung
		'
		Me.cmbRichtung.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbRichtung.Items.AddRange(New Object() {"rechts", "links"})
		Me.cmbRichtung.Location = New System.Drawing.Point(336, 126)
		Me.cmbRichtung.Name = "cmbRichtung"
		Me.cmbRichtung.Size = New System.Drawing.Size(82, 22)
		Me.cmbRichtung.TabIndex = 56
		'
		'lblSatzdurchgänge
		'
		Me.lblSatzdurchgänge.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSatzdurchgänge.Location = New System.Drawing.Point(260, 156)
		Me.lblSatzdurchgänge.Name = "lblSatzdurchgänge"
		Me.lblSatzdurchgänge.Size = New System.Drawing.Size(72, 16)
		Me.lblSatzdurchgänge.TabIndex = 58
		Me.lblSatzdurchgänge.Text = "Durchgänge:"
		Me.lblSatzdurchgänge.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'txtSatzdurchgänge
		'
		Me.txtSatzdurchgänge.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtSatzdurchgänge.Location = New System.Drawing.Point(336, 154)
		Me.txtSatzdurchgänge.Name = "txtSatzdurchgänge"
		Me.txtSatzdurchgänge.Size = New System.Drawing.Size(64, 20)
		Me.txtSatzdurchgänge.TabIndex = 57
		Me.txtSatzdurchgänge.Text = "1"
		'
		'lblSatzpause
		'
		Me.lblSatzpause.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSatzpause.Location = New System.Drawing.Point(260, 186)
		Me.lblSatzpause.Name = "lblSatzpause"
		Me.lblSatzpause.Size = New System.Drawing.Size(72, 16)
		Me.lblSatzpause.TabIndex = 60
		Me.lblSatzpause.Text = "Pause:"
		Me.lblSatzpause.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'txtSatzpause
		'
		Me.txtSatzpause.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtSatzpause.Location = New System.Drawing.Point(336, 184)
		Me.txtSatzpause.Name = "txtSatzpause"
		Me.txtSatzpause.Size = New System.Drawing.Size(64, 20)
		Me.txtSatzpause.TabIndex = 59
		Me.txtSatzpause.Text = "1"
		'
		'chkRichtungsumkehr
		'
		Me.chkRichtungsumkehr.Location = New System.Drawing.Point(262, 214)
		Me.chkRichtungsumkehr.Name = "chkRichtungsumkehr"
		Me.chkRichtungsumkehr.RightToLeft = System.Windows.Forms.RightToLeft.Yes
		Me.chkRichtungsumkehr.Size = New System.Drawing.Size(138, 16)
		Me.chkRichtungsumkehr.TabIndex = 61
		Me.chkRichtungsumkehr.Text = "Richtungsumkehr"
		Me.chkRichtungsumkehr.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblSatznummer
		'
		Me.lblSatznummer.Font = New System.Drawing.Font("Arial", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSatznummer.ForeColor = System.Drawing.SystemColors.Highlight
		Me.lblSatznummer.Location = New System.Drawing.Point(268, 12)
		Me.lblSatznummer.Name = "lblSatznummer"
		Me.lblSatznummer.Size = New System.Drawing.Size(192, 24)
		Me.lblSatznummer.TabIndex = 62
		Me.lblSatznummer.Text = "Satzparameter Satz 1"
		Me.lblSatznummer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblKommunikation
		'
		Me.lblKommunikation.Font = New System.Drawing.Font("Arial", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblKommunikation.ForeColor = System.Drawing.SystemColors.Highlight
		Me.lblKommunikation.Location = New System.Drawing.Point(268, 238)
		Me.lblKommunikation.Name = "lblKommunikation"
		Me.lblKommunikation.Size = New System.Drawing.Size(192, 24)
		Me.lblKommunikation.TabIndex = 63
		Me.lblKommunikation.Text = "Kommunikation"
		Me.lblKommunikation.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblMotornummer
		'
		Me.lblMotornummer.Font = New System.Drawing.Font("Arial", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblMotornummer.ForeColor = System.Drawing.SystemColors.Highlight
		Me.lblMotornummer.Location = New System.Drawing.Point(480, 12)
		Me.lblMotornummer.Name = "lblMotornummer"
		Me.lblMotornummer.Size = New System.Drawing.Size(206, 24)
		Me.lblMotornummer.TabIndex = 64
		Me.lblMotornummer.Text = "Motor 1 PD4-I-V2"
		Me.lblMotornummer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblMotordrehzahlSatz
		'
		Me.lblMotordrehzahlSatz.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblMotordrehzahlSatz.Location = New System.Drawing.Point(480, 54)
		Me.lblMotordrehzahlSatz.Name = "lblMotordrehzahlSatz"
		Me.lblMotordrehzahlSatz.Size = New System.Drawing.Size(122, 16)
		Me.lblMotordrehzahlSatz.TabIndex = 65
		Me.lblMotordrehzahlSatz.Text = "Motordrehzahl Satz 1:"
		Me.lblMotordrehzahlSatz.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblBeschleunigungSatz
		'
		Me.lblBeschleunigungSatz.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblBeschleunigungSatz.Location = New System.Drawing.Point(480, 76)
		Me.lblBeschleunigungSatz.Name = "lblBeschleunigungSatz"
		Me.lblBeschleunigungSatz.Size = New System.Drawing.Size(122, 16)
		Me.lblBeschleunigungSatz.TabIndex = 66
		Me.lblBeschleunigungSatz.Text = "Beschleunigung:"
		Me.lblBeschleunigungSatz.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblBeschleunigungszeitText
		'
		Me.lblBeschleunigungszeitText.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblBeschleunigungszeitText.Location = New System.Drawing.Point(480, 98)
		Me.lblBeschleunigungszeitText.Name = "lblBeschleunigungszeitText"
		Me.lblBeschleunigungszeitText.Size = New System.Drawing.Size(122, 16)
		Me.lblBeschleunigungszeitText.TabIndex = 67
		Me.lblBeschleunigungszeitText.Text = "Beschleunigungszeit:"
		Me.lblBeschleunigungszeitText.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblGetriebeuntersetzungText
		'
		Me.lblGetriebeuntersetzungText.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblGetriebeuntersetzungText.Location = New System.Drawing.Point(480, 164)
		Me.lblGetriebeuntersetzungText.Name = "lblGetriebeuntersetzungText"
		Me.lblGetriebeuntersetzungText.Size = New System.Drawing.Size(122, 16)
		Me.lblGetriebeuntersetzungText.TabIndex = 70
		Me.lblGetriebeuntersetzungText.Text = "Getriebeuntersetzung:"
		Me.lblGetriebeuntersetzungText.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblPhasenstromText
		'
		Me.lblPhasenstromText.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblPhasenstromText.Location = New System.Drawing.Point(480, 142)
		Me.lblPhasenstromText.Name = "lblPhasenstromText"
		Me.lblPhasenstromText.Size = New System.Drawing.Size(122, 16)
		Me.lblPhasenstromText.TabIndex = 69
		Me.lblPhasenstromText.Text = "Phasenstrom:"
		Me.lblPhasenstromText.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblSchrittmodusText
		'
		Me.lblSchrittmodusText.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSchrittmodusText.Location = New System.Drawing.Point(480, 120)
		Me.lblSchrittmodusText.Name = "lblSchrittmodusText"
		Me.lblSchrittmodusText.Size = New System.Drawing.Size(122, 16)
		Me.lblSchrittmodusText.TabIndex = 68
		Me.lblSchrittmodusText.Text = "Schrittmodus:"
		Me.lblSchrittmodusText.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblSchrittauflösungText
		'
		Me.lblSchrittauflösungText.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSchrittauflösungText.Location = New System.Drawing.Point(480, 208)
		Me.lblSchrittauflösungText.Name = "lblSchrittauflösungText"
		Me.lblSchrittauflösungText.Size = New System.Drawing.Size(122, 16)
		Me.lblSchrittauflösungText.TabIndex = 72
		Me.lblSchrittauflösungText.Text = "Schrittauflösung:"
		Me.lblSchrittauflösungText.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblAusgangsdrehzahlText
		'
		Me.lblAusgangsdrehzahlText.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblAusgangsdrehzahlText.Location = New System.Drawing.Point(480, 186)
		Me.lblAusgangsdrehzahlText.Name = "lblAusgangsdrehzahlText"
		Me.lblAusgangsdrehzahlText.Size = New System.Drawing.Size(122, 16)
		Me.lblAusgangsdrehzahlText.TabIndex = 71
		Me.lblAusgangsdrehzahlText.Text = "Ausgangsdrehzahl:"
		Me.lblAusgangsdrehzahlText.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblMaxdrehzahl
		'
		Me.lblMaxdrehzahl.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblMaxdrehzahl.Location = New System.Drawing.Point(604, 54)
		Me.lblMaxdrehzahl.Name = "lblMaxdrehzahl"
		Me.lblMaxdrehzahl.Size = New System.Drawing.Size(98, 16)
		Me.lblMaxdrehzahl.TabIndex = 73
		Me.lblMaxdrehzahl.Text = "150 U/min"
		Me.lblMaxdrehzahl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblBeschleunigung
		'
		Me.lblBeschleunigung.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblBeschleunigung.Location = New System.Drawing.Point(604, 76)
		Me.lblBeschleunigung.Name = "lblBeschleunigung"
		Me.lblBeschleunigung.Size = New System.Drawing.Size(98, 16)
		Me.lblBeschleunigung.TabIndex = 74
		Me.lblBeschleunigung.Text = "100,0 Hz/ms"
		Me.lblBeschleunigung.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblSchrittmodus
		'
		Me.lblSchrittmodus.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSchrittmodus.Location = New System.Drawing.Point(604, 120)
		Me.lblSchrittmodus.Name = "lblSchrittmodus"
		Me.lblSchrittmodus.Size = New System.Drawing.Size(98, 16)
		Me.lblSchrittmodus.TabIndex = 76
		Me.lblSchrittmodus.Text = "Halbschritt"
		Me.lblSchrittmodus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblBeschleunigungszeit
		'
		Me.lblBeschleunigungszeit.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblBeschleunigungszeit.Location = New System.Drawing.Point(604, 98)
		Me.lblBeschleunigungszeit.Name = "lblBeschleunigungszeit"
		Me.lblBeschleunigungszeit.Size = New System.Drawing.Size(98, 16)
		Me.lblBeschleunigungszeit.TabIndex = 75
		Me.lblBeschleunigungszeit.Text = "11,0 ms"
		Me.lblBeschleunigungszeit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblGetriebeuntersetzung
		'
		Me.lblGetriebeuntersetzung.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblGetriebeuntersetzung.Location = New System.Drawing.Point(604, 164)
		Me.lblGetriebeuntersetzung.Name = "lblGetriebeuntersetzung"
		Me.lblGetriebeuntersetzung.Size = New System.Drawing.Size(98, 16)
		Me.lblGetriebeuntersetzung.TabIndex = 78
		Me.lblGetriebeuntersetzung.Text = "5:1"
		Me.lblGetriebeuntersetzung.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblPhasenstrom
		'
		Me.lblPhasenstrom.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblPhasenstrom.Location = New System.Drawing.Point(604, 142)
		Me.lblPhasenstrom.Name = "lblPhasenstrom"
		Me.lblPhasenstrom.Size = New System.Drawing.Size(98, 16)
		Me.lblPhasenstrom.TabIndex = 77
		Me.lblPhasenstrom.Text = "100%"
		Me.lblPhasenstrom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblSchrittauflösung
		'
		Me.lblSchrittauflösung.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblSchrittauflösung.Location = New System.Drawing.Point(604, 208)
		Me.lblSchrittauflösung.Name = "lblSchrittauflösung"
		Me.lblSchrittauflösung.Size = New System.Drawing.Size(98, 16)
		Me.lblSchrittauflösung.TabIndex = 80
		Me.lblSchrittauflösung.Text = "0,9°/Schritt"
		Me.lblSchrittauflösung.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblAusgangsdrehzahl
		'
		Me.lblAusgangsdrehzahl.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblAusgangsdrehzahl.Location = New System.Drawing.Point(604, 186)
		Me.lblAusgangsdrehzahl.Name = "lblAusgangsdrehzahl"
		Me.lblAusgangsdrehzahl.Size = New System.Drawing.Size(98, 16)
		Me.lblAusgangsdrehzahl.TabIndex = 79
		Me.lblAusgangsdrehzahl.Text = "30,0 U/min"
		Me.lblAusgangsdrehzahl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblEinheitSatzpause
		'
		Me.lblEinheitSatzpause.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblEinheitSatzpause.Location = New System.Drawing.Point(406, 188)
		Me.lblEinheitSatzpause.Name = "lblEinheitSatzpause"
		Me.lblEinheitSatzpause.Size = New System.Drawing.Size(38, 16)
		Me.lblEinheitSatzpause.TabIndex = 81
		Me.lblEinheitSatzpause.Text = "s"
		'
		'cmdSatztest
		'
		Me.cmdSatztest.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSatztest.Location = New System.Drawing.Point(268, 268)
		Me.cmdSatztest.Name = "cmdSatztest"
		Me.cmdSatztest.Size = New System.Drawing.Size(192, 20)
		Me.cmdSatztest.TabIndex = 82
		Me.cmdSatztest.Text = "Test Satz 1"
		'
		'cmdDatenSpeichern
		'
		Me.cmdDatenSpeichern.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdDatenSpeichern.Location = New System.Drawing.Point(268, 294)
		Me.cmdDatenSpeichern.Name = "cmdDatenSpeichern"
		Me.cmdDatenSpeichern.Size = New System.Drawing.Size(192, 20)
		Me.cmdDatenSpeichern.TabIndex = 83
		Me.cmdDatenSpeichern.Text = "Daten speichern"
		'
		'cmdDatenAuslesen
		'
		Me.cmdDatenAuslesen.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdDatenAuslesen.Location = New System.Drawing.Point(268, 320)
		Me.cmdDatenAuslesen.Name = "cmdDatenAuslesen"
		Me.cmdDatenAuslesen.Size = New System.Drawing.Size(192, 20)
		Me.cmdDatenAuslesen.TabIndex = 84
		Me.cmdDatenAuslesen.Text = "Daten auslesen"
		'
		'Label59
		'
		Me.Label59.Font = New System.Drawing.Font("Arial", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label59.ForeColor = System.Drawing.SystemColors.Highlight
		Me.Label59.Location = New System.Drawing.Point(488, 238)
		Me.Label59.Name = "Label59"
		Me.Label59.Size = New System.Drawing.Size(192, 24)
		Me.Label59.TabIndex = 85
		Me.Label59.Text = "Position"
		Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblEinheitPosition
		'
		Me.lblEinheitPosition.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblEinheitPosition.Location = New System.Drawing.Point(566, 270)
		Me.lblEinheitPosition.Name = "lblEinheitPosition"
		Me.lblEinheitPosition.Size = New System.Drawing.Size(88, 18)
		Me.lblEinheitPosition.TabIndex = 87
		Me.lblEinheitPosition.Text = "Schritte"
		Me.lblEinheitPosition.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'txtPosition
		'
		Me.txtPosition.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtPosition.Location = New System.Drawing.Point(488, 268)
		Me.txtPosition.Name = "txtPosition"
		Me.txtPosition.Size = New System.Drawing.Size(74, 20)
		Me.txtPosition.TabIndex = 86
		Me.txtPosition.Text = "0"
		Me.txtPosition.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'cmdZählerReset
		'
		Me.cmdZählerReset.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdZählerReset.Location = New System.Drawing.Point(488, 320)
		Me.cmdZählerReset.Name = "cmdZählerReset"
		Me.cmdZählerReset.Size = New System.Drawing.Size(192, 20)
		Me.cmdZählerReset.TabIndex = 89
		Me.cmdZählerReset.Text = "Reset"
		'
		'cmdZählerstand
		'
		Me.cmdZählerstand.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdZählerstand.Location = New System.Drawing.Point(488, 294)
		Me.cmdZählerstand.Name = "cmdZählerstand"
		Me.cmdZählerstand.Size = New System.Drawing.Size(192, 20)
		Me.cmdZählerstand.TabIndex = 88
		Me.cmdZählerstand.Text = "Zählerstand"
		'
		'lblStreckengrafik
		'
		Me.lblStreckengrafik.Font = New System.Drawing.Font("Arial", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblStreckengrafik.ForeColor = System.Drawing.SystemColors.Highlight
		Me.lblStreckengrafik.Location = New System.Drawing.Point(404, 356)
		Me.lblStreckengrafik.Name = "lblStreckengrafik"
		Me.lblStreckengrafik.Size = New System.Drawing.Size(196, 24)
		Me.lblStreckengrafik.TabIndex = 90
		Me.lblStreckengrafik.Text = "Streckengrafik Satz 1"
		Me.lblStreckengrafik.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'Line1
		'
		Me.Line1.BackColor = System.Drawing.SystemColors.WindowText
		Me.Line1.Location = New System.Drawing.Point(9, 6)
		Me.Line1.Name = "Line1"
		Me.Line1.Size = New System.Drawing.Size(695, 2)
		Me.Line1.TabIndex = 91
		'
		'Label62
		'
		Me.Label62.BackColor = System.Drawing.SystemColors.WindowText
		Me.Label62.Location = New System.Drawing.Point(9, 6)
		Me.Label62.Name = "Label62"
		Me.Label62.Size = New System.Drawing.Size(2, 510)
		Me.Label62.TabIndex = 92
		'
		'Label63
		'
		Me.Label63.BackColor = System.Drawing.SystemColors.WindowText
		Me.Label63.Location = New System.Drawing.Point(9, 516)
		Me.Label63.Name = "Label63"
		Me.Label63.Size = New System.Drawing.Size(697, 2)
		Me.Label63.TabIndex = 93
		'
		'Label64
		'
		Me.Label64.BackColor = System.Drawing.SystemColors.WindowText
		Me.Label64.Location = New System.Drawing.Point(704, 6)
		Me.Label64.Name = "Label64"
		Me.Label64.Size = New System.Drawing.Size(2, 510)
		Me.Label64.TabIndex = 94
		'
		'Label65
		'
		Me.Label65.BackColor = System.Drawing.SystemColors.WindowText
		Me.Label65.Location = New System.Drawing.Point(250, 8)
		Me.Label65.Name = "Label65"
		Me.Label65.Size = New System.Drawing.Size(2, 510)
		Me.Label65.TabIndex = 95
		'
		'Label66
		'
		Me.Label66.BackColor = System.Drawing.SystemColors.WindowText
		Me.Label66.Location = New System.Drawing.Point(252, 234)
		Me.Label66.Name = "Label66"
		Me.Label66.Size = New System.Drawing.Size(452, 2)
		Me.Label66.TabIndex = 96
		'
		'Label67
		'
		Me.Label67.BackColor = System.Drawing.SystemColors.WindowText
		Me.Label67.Location = New System.Drawing.Point(252, 346)
		Me.Label67.Name = "Label67"
		Me.Label67.Size = New System.Drawing.Size(452, 2)
		Me.Label67.TabIndex = 97
		'
		'Label68
		'
		Me.Label68.BackColor = System.Drawing.SystemColors.WindowText
		Me.Label68.Location = New System.Drawing.Point(474, 6)
		Me.Label68.Name = "Label68"
		Me.Label68.Size = New System.Drawing.Size(2, 342)
		Me.Label68.TabIndex = 98
		'
		'txtMaximalfrequenz2
		'
		Me.txtMaximalfrequenz2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtMaximalfrequenz2.Location = New System.Drawing.Point(386, 70)
		Me.txtMaximalfrequenz2.Name = "txtMaximalfrequenz2"
		Me.txtMaximalfrequenz2.Size = New System.Drawing.Size(46, 20)
		Me.txtMaximalfrequenz2.TabIndex = 99
		Me.txtMaximalfrequenz2.Text = "2000"
		Me.txtMaximalfrequenz2.Visible = False
		'
		'lblBeschreibungStreckengrafik
		'
		Me.lblBeschreibungStreckengrafik.Font = New System.Drawing.Font("Arial", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblBeschreibungStreckengrafik.ForeColor = System.Drawing.Color.Red
		Me.lblBeschreibungStreckengrafik.Location = New System.Drawing.Point(394, 418)
		Me.lblBeschreibungStreckengrafik.Name = "lblBeschreibungStreckengrafik"
		Me.lblBeschreibungStreckengrafik.Size = New System.Drawing.Size(198, 24)
		Me.lblBeschreibungStreckengrafik.TabIndex = 100
		Me.lblBeschreibungStreckengrafik.Text = "Modus Takt-Richtung"
		Me.lblBeschreibungStreckengrafik.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblFrequenz1
		'
		Me.lblFrequenz1.Location = New System.Drawing.Point(254, 454)
		Me.lblFrequenz1.Name = "lblFrequenz1"
		Me.lblFrequenz1.Size = New System.Drawing.Size(78, 14)
		Me.lblFrequenz1.TabIndex = 101
		Me.lblFrequenz1.Text = "400 Hz"
		Me.lblFrequenz1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblFrequenz2
		'
		Me.lblFrequenz2.Location = New System.Drawing.Point(254, 424)
		Me.lblFrequenz2.Name = "lblFrequenz2"
		Me.lblFrequenz2.Size = New System.Drawing.Size(78, 14)
		Me.lblFrequenz2.TabIndex = 102
		Me.lblFrequenz2.Text = "400 Hz"
		Me.lblFrequenz2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblFrequenz3
		'
		Me.lblFrequenz3.Location = New System.Drawing.Point(254, 396)
		Me.lblFrequenz3.Name = "lblFrequenz3"
		Me.lblFrequenz3.Size = New System.Drawing.Size(78, 14)
		Me.lblFrequenz3.TabIndex = 103
		Me.lblFrequenz3.Text = "400 Hz"
		Me.lblFrequenz3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblBeschleunigungsschritte1
		'
		Me.lblBeschleunigungsschritte1.Location = New System.Drawing.Point(318, 484)
		Me.lblBeschleunigungsschritte1.Name = "lblBeschleunigungsschritte1"
		Me.lblBeschleunigungsschritte1.Size = New System.Drawing.Size(94, 14)
		Me.lblBeschleunigungsschritte1.TabIndex = 104
		Me.lblBeschleunigungsschritte1.Text = "400 Hz"
		Me.lblBeschleunigungsschritte1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblBeschleunigungszeitGrafik1
		'
		Me.lblBeschleunigungszeitGrafik1.Location = New System.Drawing.Point(318, 500)
		Me.lblBeschleunigungszeitGrafik1.Name = "lblBeschleunigungszeitGrafik1"
		Me.lblBeschleunigungszeitGrafik1.Size = New System.Drawing.Size(94, 14)
		Me.lblBeschleunigungszeitGrafik1.TabIndex = 105
		Me.lblBeschleunigungszeitGrafik1.Text = "400 Hz"
		Me.lblBeschleunigungszeitGrafik1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblGesamtzeit
		'
		Me.lblGesamtzeit.Location = New System.Drawing.Point(580, 500)
		Me.lblGesamtzeit.Name = "lblGesamtzeit"
		Me.lblGesamtzeit.Size = New System.Drawing.Size(104, 14)
		Me.lblGesamtzeit.TabIndex = 107
		Me.lblGesamtzeit.Text = "400 Hz"
		Me.lblGesamtzeit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblGesamtstrecke
		'
		Me.lblGesamtstrecke.Location = New System.Drawing.Point(580, 484)
		Me.lblGesamtstrecke.Name = "lblGesamtstrecke"
		Me.lblGesamtstrecke.Size = New System.Drawing.Size(104, 14)
		Me.lblGesamtstrecke.TabIndex = 106
		Me.lblGesamtstrecke.Text = "400 Hz"
		Me.lblGesamtstrecke.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblBeschleunigungszeitGrafik2
		'
		Me.lblBeschleunigungszeitGrafik2.Location = New System.Drawing.Point(482, 500)
		Me.lblBeschleunigungszeitGrafik2.Name = "lblBeschleunigungszeitGrafik2"
		Me.lblBeschleunigungszeitGrafik2.Size = New System.Drawing.Size(94, 14)
		Me.lblBeschleunigungszeitGrafik2.TabIndex = 110
		Me.lblBeschleunigungszeitGrafik2.Text = "400 Hz"
		Me.lblBeschleunigungszeitGrafik2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblBeschleunigungsschritte2
		'
		Me.lblBeschleunigungsschritte2.Location = New System.Drawing.Point(482, 484)
		Me.lblBeschleunigungsschritte2.Name = "lblBeschleunigungsschritte2"
		Me.lblBeschleunigungsschritte2.Size = New System.Drawing.Size(94, 14)
		Me.lblBeschleunigungsschritte2.TabIndex = 109
		Me.lblBeschleunigungsschritte2.Text = "400 Hz"
		Me.lblBeschleunigungsschritte2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblTrigger
		'
		Me.lblTrigger.Location = New System.Drawing.Point(430, 484)
		Me.lblTrigger.Name = "lblTrigger"
		Me.lblTrigger.Size = New System.Drawing.Size(10, 14)
		Me.lblTrigger.TabIndex = 111
		Me.lblTrigger.Text = "0"
		Me.lblTrigger.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblTriggerText
		'
		Me.lblTriggerText.Location = New System.Drawing.Point(420, 396)
		Me.lblTriggerText.Name = "lblTriggerText"
		Me.lblTriggerText.Size = New System.Drawing.Size(40, 14)
		Me.lblTriggerText.TabIndex = 112
		Me.lblTriggerText.Text = "Trigger"
		Me.lblTriggerText.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'SaveFileDialog1
		'
		Me.SaveFileDialog1.DefaultExt = "pdi"
		Me.SaveFileDialog1.FileName = "Unbenannt.pdi"
		Me.SaveFileDialog1.Title = "Lanbenia-Munich"
		'
		'frmHauptmenue
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(712, 531)
		Me.Controls.Add(Me.lblTriggerText)
		Me.Controls.Add(Me.lblTrigger)
		Me.Controls.Add(Me.lblBeschleunigungszeitGrafik2)
		Me.Controls.Add(Me.lblBeschleunigungsschritte2)
		Me.Controls.Add(Me.lblGesamtzeit)
		Me.Controls.Add(Me.lblGesamtstrecke)
		Me.Controls.Add(Me.lblBeschleunigungszeitGrafik1)
		Me.Controls.Add(Me.lblBeschleunigungsschritte1)
		Me.Controls.Add(Me.lblFrequenz3)
		Me.Controls.Add(Me.lblFrequenz2)
		Me.Controls.Add(Me.lblFrequenz1)
		Me.Controls.Add(Me.lblBeschreibungStreckengrafik)
		Me.Controls.Add(Me.txtMaximalfrequenz2)
		Me.Controls.Add(Me.Label68)
		Me.Controls.Add(Me.Label67)
		Me.Controls.Add(Me.Label66)
		Me.Controls.Add(Me.Label65)
		Me.Controls.Add(Me.Label64)
		Me.Controls.Add(Me.Label63)
		Me.Controls.Add(Me.Label62)
		Me.Controls.Add(Me.Line1)
		Me.Controls.Add(Me.lblStreckengrafik)
		Me.Controls.Add(Me.cmdZählerReset)
		Me.Controls.Add(Me.cmdZählerstand)
		Me.Controls.Add(Me.lblEinheitPosition)
		Me.Controls.Add(Me.txtPosition)
		Me.Controls.Add(Me.Label59)
		Me.Controls.Add(Me.cmdDatenAuslesen)
		Me.Controls.Add(Me.cmdDatenSpeichern)
		Me.Controls.Add(Me.cmdSatztest)
		Me.Controls.Add(Me.lblEinheitSatzpause)
		Me.Controls.Add(Me.lblSchrittauflösung)
		Me.Controls.Add(Me.lblAusgangsdrehzahl)
		Me.Controls.Add(Me.lblGetriebeuntersetzung)
		Me.Controls.Add(Me.lblPhasenstrom)
		Me.Controls.Add(Me.lblSchrittmodus)
		Me.Controls.Add(Me.lblBeschleunigungszeit)
		Me.Controls.Add(Me.lblBeschleunigung)
		Me.Controls.Add(Me.lblMaxdrehzahl)
		Me.Controls.Add(Me.lblSchrittauflösungText)
		Me.Controls.Add(Me.lblAusgangsdrehzahlText)
		Me.Controls.Add(Me.lblGetriebeuntersetzungText)
		Me.Controls.Add(Me.lblPhasenstromText)
		Me.Controls.Add(Me.lblSchrittmodusText)
		Me.Controls.Add(Me.lblBeschleunigungszeitText)
		Me.Controls.Add(Me.lblBeschleunigungSatz)
		Me.Controls.Add(Me.lblMotordrehzahlSatz)
		Me.Controls.Add(Me.lblMotornummer)
		Me.Controls.Add(Me.lblKommunikation)
		Me.Controls.Add(Me.lblSatznummer)
		Me.Controls.Add(Me.chkRichtungsumkehr)
		Me.Controls.Add(Me.lblSatzpause)
		Me.Controls.Add(Me.txtSatzpause)
		Me.Controls.Add(Me.lblSatzdurchgänge)
		Me.Controls.Add(Me.txtSatzdurchgänge)
		Me.Controls.Add(Me.cmbRichtung)
		Me.Controls.Add(Me.lblRichtung)
		Me.Controls.Add(Me.lblRampe)
		Me.Controls.Add(Me.txtRampe)
		Me.Controls.Add(Me.lblEinheitMaximalfrequenz)
		Me.Controls.Add(Me.Label34)
		Me.Controls.Add(Me.txtMaximalfrequenz1)
		Me.Controls.Add(Me.lblEinheitStartfrequenz)
		Me.Controls.Add(Me.lblStartfrequenz)
		Me.Controls.Add(Me.txtStartfrequenz)
		Me.Controls.Add(Me.fraSatz16)
		Me.Controls.Add(Me.lblSatz16)
		Me.Controls.Add(Me.fraSatz15)
		Me.Controls.Add(Me.lblSatz15)
		Me.Controls.Add(Me.fraSatz14)
		Me.Controls.Add(Me.lblSatz14)
		Me.Controls.Add(Me.fraSatz13)
		Me.Controls.Add(Me.lblSatz13)
		Me.Controls.Add(Me.fraSatz12)
		Me.Controls.Add(Me.lblSatz12)
		Me.Controls.Add(Me.fraSatz11)
		Me.Controls.Add(Me.lblSatz11)
		Me.Controls.Add(Me.fraSatz10)
		Me.Controls.Add(Me.lblSatz10)
		Me.Controls.Add(Me.fraSatz9)
		Me.Controls.Add(Me.lblSatz9)
		Me.Controls.Add(Me.fraSatz8)
		Me.Controls.Add(Me.lblSatz8)
		Me.Controls.Add(Me.fraSatz7)
		Me.Controls.Add(Me.lblSatz7)
		Me.Controls.Add(Me.fraSatz6)
		Me.Controls.Add(Me.lblSatz6)
		Me.Controls.Add(Me.fraSatz5)
		Me.Controls.Add(Me.lblSatz5)
		Me.Controls.Add(Me.fraSatz4)
		Me.Controls.Add(Me.lblSatz4)
		Me.Controls.Add(Me.fraSatz3)
		Me.Controls.Add(Me.lblSatz3)
		Me.Controls.Add(Me.fraSatz2)
		Me.Controls.Add(Me.lblSatz2)
		Me.Controls.Add(Me.fraSatz1)
		Me.Controls.Add(Me.lblSatz1)
		Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Menu = Me.MainMenu1
		Me.Name = "frmHauptmenue"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Lanbenia-Munich      Unbenannt.pdi"
		Me.fraSatz1.ResumeLayout(False)
		Me.fraSatz2.ResumeLayout(False)
		Me.fraSatz3.ResumeLayout(False)
		Me.fraSatz4.ResumeLayout(False)
		Me.fraSatz8.ResumeLayout(False)
		Me.fraSatz7.ResumeLayout(False)
		Me.fraSatz6.ResumeLayout(False)
		Me.fraSatz5.ResumeLayout(False)
		Me.fraSatz12.ResumeLayout(False)
		Me.fraSatz11.ResumeLayout(False)
		Me.fraSatz10.ResumeLayout(False)
		Me.fraSatz9.ResumeLayout(False)
		Me.fraSatz16.ResumeLayout(False)
		Me.fraSatz15.ResumeLayout(False)
		Me.fraSatz14.ResumeLayout(False)
		Me.fraSatz13.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	
	''' <summary>
	''' The eight top menus take Index 0 to 7 in the order they are added. A new menu needs its
	''' AddRange slot and its Index kept in step.
	''' </summary>
	Public WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    ''' <summary>
    ''' Each "Satz n:" label is right-aligned in a 48-pixel box at x 12, so it ends at x 60, 4
    ''' pixels left of its group box at x 64. Its y is 34 + 30 × (n − 1), which is 10 pixels below
    ''' the top of its group.
    ''' </summary>
    Public WithEvents lblSatz1 As System.Windows.Forms.Label
    ''' <summary>
    ''' The record groups are declared out of order (1-4, 8-5, 12-9, 16-13). Each one still sits at
    ''' y = 24 + 30 × (n − 1) with TabIndex 16 + 2 × (n − 1), so screen order and tab order follow
    ''' the record number. Record 16 lands at y = 474.
    ''' </summary>
    Public WithEvents fraSatz1 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The unit labels and the other controls of a record are added to the group box, not to the
    ''' form. Their coordinates are therefore relative to the box, and all sixteen records reuse the
    ''' same inner positions.
    ''' </summary>
    Public WithEvents lblEinheitStrecke1 As System.Windows.Forms.Label
    ''' <summary>
    ''' Only this box starts with an aqua background. The captions on lblSatznummer, cmdSatztest and
    ''' lblStreckengrafik also name record 1 at start.
    ''' </summary>
    Public WithEvents txtStrecke1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Rel and Abs share one group box, so they exclude each other only within their own record.
    ''' Rel starts checked in all sixteen. Abs sits left of Rel (x 7 against 37) and comes first in
    ''' tab order.
    ''' </summary>
    Public WithEvents optSatz1Rel As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Checking this button clears optSatz1Rel through the shared group box. Code that reads the
    ''' mode of a record can test either button alone.
    ''' </summary>
    Public WithEvents optSatz1Abs As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' Every group box has TabStop False, so Tab passes through the box to its children. The
    ''' children's TabIndex values 0 to 3 count only inside their own box.
    ''' </summary>
    Public WithEvents fraSatz2 As System.Windows.Forms.GroupBox
    Public WithEvents lblEinheitStrecke2 As System.Windows.Forms.Label
    ''' <summary>
    ''' Like all sixteen distance boxes, this one starts with the text "400". The unit is given by
    ''' the "Schr." label beside it.
    ''' </summary>
    Public WithEvents txtStrecke2 As System.Windows.Forms.TextBox
    Public WithEvents optSatz2Rel As System.Windows.Forms.RadioButton
    Public WithEvents optSatz2Abs As System.Windows.Forms.RadioButton
    Public WithEvents lblSatz2 As System.Windows.Forms.Label
    Public WithEvents fraSatz3 As System.Windows.Forms.GroupBox
    Public WithEvents lblEinheitStrecke3 As System.Windows.Forms.Label
    Public WithEvents txtStrecke3 As System.Windows.Forms.TextBox
    Public WithEvents optSatz3Rel As System.Windows.Forms.RadioButton
    Public WithEvents optSatz3Abs As System.Windows.Forms.RadioButton
    Public WithEvents lblSatz3 As System.Windows.Forms.Label
    Public WithEvents fraSatz4 As System.Windows.Forms.GroupBox
    Public WithEvents lblEinheitStrecke4 As System.Windows.Forms.Label
    Public WithEvents txtStrecke4 As System.Windows.Forms.TextBox
    Public WithEvents optSatz4Rel As System.Windows.Forms.RadioButton
    Public WithEvents optSatz4Abs As System.Windows.Forms.RadioButton
    Public WithEvents lblSatz4 As System.Windows.Forms.Label
    Public WithEvents fraSatz8 As System.Windows.Forms.GroupBox
    Public WithEvents lblEinheitStrecke8 As System.Windows.Forms.Label
    Public WithEvents txtStrecke8 As System.Windows.Forms.TextBox
    Public WithEvents optSatz8Rel As System.Windows.Forms.RadioButton
    Public WithEvents optSatz8Abs As System.Windows.Forms.RadioButton
    Public WithEvents lblSatz8 As System.Windows.Forms.Label
    Public WithEvents fraSatz7 As System.Windows.Forms.GroupBox
    Public WithEvents lblEinheitStrecke7 As System.Windows.Forms.Label
    Public WithEvents txtStrecke7 As System.Windows.Forms.TextBox
    Public WithEvents optSatz7Rel As System.Windows.Forms.RadioButton
    Public WithEvents optSatz7Abs As System.Windows.Forms.RadioButton
    Public WithEvents lblSatz7 As System.Windows.Forms.Label
    Public WithEvents fraSatz6 As System.Windows.Forms.GroupBox
    Public WithEvents lblEinheitStrecke6 As System.Windows.Forms.Label
    Public WithEvents txtStrecke6 As System.Windows.Forms.TextBox
    Public WithEvents optSatz6Rel As System.Windows.Forms.RadioButton
    Public WithEvents optSatz6Abs As System.Windows.Forms.RadioButton
    Public WithEvents lblSatz6 As System.Windows.Forms.Label
    Public WithEvents fraSatz5 As System.Windows.Forms.GroupBox
    Public WithEvents lblEinheitStrecke5 As System.Windows.Forms.Label
    Public WithEvents txtStrecke5 As System.Windows.Forms.TextBox
    Public WithEvents optSatz5Rel As System.Windows.Forms.RadioButton
    Public WithEvents optSatz5Abs As System.Windows.Forms.RadioButton
    Public WithEvents lblSatz5 As System.Windows.Forms.Label
    Public WithEvents fraSatz12 As System.Windows.Forms.GroupBox
    Public WithEvents lblEinheitStrecke12 As System.Windows.Forms.Label
    Public WithEvents txtStrecke12 As System.Windows.Forms.TextBox
    Public WithEvents optSatz12Rel As System.Windows.Forms.RadioButton
    Public WithEvents optSatz12Abs As System.Windows.Forms.RadioButton
    Public WithEvents lblSatz12 As System.Windows.Forms.Label
    Public WithEvents fraSatz11 As System.Windows.Forms.GroupBox
    Public WithEvents lblEinheitStrecke11 As System.Windows.Forms.Label
    Public WithEvents txtStrecke11 As System.Windows.Forms.TextBox
    Public WithEvents optSatz11Rel As System.Windows.Forms.RadioButton
    Public WithEvents optSatz11Abs As System.Windows.Forms.RadioButton
    Public WithEvents lblSatz11 As System.Windows.Forms.Label
    Public WithEvents fraSatz10 As System.Windows.Forms.GroupBox
    Public WithEvents lblEinheitStrecke10 As System.Windows.Forms.Label
    Public WithEvents txtStrecke10 As System.Windows.Forms.TextBox
    Public WithEvents optSatz10Rel As System.Windows.Forms.RadioButton
    Public WithEvents optSatz10Abs As System.Windows.Forms.RadioButton
    Public WithEvents lblSatz10 As System.Windows.Forms.Label
    Public WithEvents fraSatz9 As System.Windows.Forms.GroupBox
    Public WithEvents lblEinheitStrecke9 As System.Windows.Forms.Label
    Public WithEvents txtStrecke9 As System.Windows.Forms.TextBox
    Public WithEvents optSatz9Rel As System.Windows.Forms.RadioButton
    Public WithEvents optSatz9Abs As System.Windows.Forms.RadioButton
    Public WithEvents lblSatz9 As System.Windows.Forms.Label
    ''' <summary>
    ''' Record 16 spans y 474 to 504, which keeps it above the bottom frame line at y 516.
    ''' </summary>
    Public WithEvents fraSatz16 As System.Windows.Forms.GroupBox
    Public WithEvents lblEinheitStrecke16 As System.Windows.Forms.Label
    Public WithEvents txtStrecke16 As System.Windows.Forms.TextBox
    Public WithEvents optSatz16Rel As System.Windows.Forms.RadioButton
    Public WithEvents optSatz16Abs As System.Windows.Forms.RadioButton
    Public WithEvents lblSatz16 As System.Windows.Forms.Label
    Public WithEvents fraSatz15 As System.Windows.Forms.GroupBox
    Public WithEvents lblEinheitStrecke15 As System.Windows.Forms.Label
    Public WithEvents txtStrecke15 As System.Windows.Forms.TextBox
    Public WithEvents optSatz15Rel As System.Windows.Forms.RadioButton
    Public WithEvents optSatz15Abs As System.Windows.Forms.RadioButton
    Public WithEvents lblSatz15 As System.Windows.Forms.Label
    Public WithEvents fraSatz14 As System.Windows.Forms.GroupBox
    Public WithEvents lblEinheitStrecke14 As System.Windows.Forms.Label
    Public WithEvents txtStrecke14 As System.Windows.Forms.TextBox
    Public WithEvents optSatz14Rel As System.Windows.Forms.RadioButton
    Public WithEvents optSatz14Abs As System.Windows.Forms.RadioButton
    Public WithEvents lblSatz14 As System.Windows.Forms.Label
    Public WithEvents fraSatz13 As System.Windows.Forms.GroupBox
    Public WithEvents lblEinheitStrecke13 As System.Windows.Forms.Label
    Public WithEvents txtStrecke13 As System.Windows.Forms.TextBox
    Public WithEvents optSatz13Rel As System.Windows.Forms.RadioButton
    Public WithEvents optSatz13Abs As System.Windows.Forms.RadioButton
    Public WithEvents lblSatz13 As System.Windows.Forms.Label
    ''' <summary>
    ''' The record parameters start at 400 Hz start frequency, 1000 Hz top frequency, ramp 1, one
    ''' pass and a 1 s pause.
    ''' </summary>
    Public WithEvents txtStartfrequenz As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The parameter captions are right-aligned and all end at x 332, 4 pixels before the input
    ''' boxes at x 336. For example, this label gives 286 + 46 and lblRichtung gives 268 + 64.
    ''' </summary>
    Public WithEvents lblStartfrequenz As System.Windows.Forms.Label
    ''' <summary>
    ''' The unit labels start at x 404, 4 pixels right of the input boxes, which end at 336 + 64 =
    ''' 400.
    ''' </summary>
    Public WithEvents lblEinheitStartfrequenz As System.Windows.Forms.Label
    Public WithEvents lblEinheitMaximalfrequenz As System.Windows.Forms.Label
    ''' <summary>
    ''' This label carries the "V Max:" caption for txtMaximalfrequenz1 on the row at y 70 to 72.
    ''' </summary>
    Public WithEvents Label34 As System.Windows.Forms.Label
    Public WithEvents txtMaximalfrequenz1 As System.Windows.Forms.TextBox
    Public WithEvents txtRampe As System.Windows.Forms.TextBox
    Public WithEvents lblRampe As System.Windows.Forms.Label
    Public WithEvents lblRichtung As System.Windows.Forms.Label
    ''' <summary>
    ''' The list holds only "rechts" and "links" and no index is set. Nothing is selected at start,
    ''' so SelectedIndex is -1 until code or the user picks an entry.
    ''' </summary>
    Public WithEvents cmbRichtung As System.Windows.Forms.ComboBox
    Public WithEvents lblSatzdurchgänge As System.Windows.Forms.Label
    Public WithEvents txtSatzdurchgänge As System.Windows.Forms.TextBox
    Public WithEvents lblSatzpause As System.Windows.Forms.Label
    Public WithEvents txtSatzpause As System.Windows.Forms.TextBox
    ''' <summary>
    ''' RightToLeft puts the check box on the right. It ends at x = 400, in line with the right edge
    ''' of the text boxes above.
    ''' </summary>
    Public WithEvents chkRichtungsumkehr As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' The five headings share one style: Arial 9.75 bold and underlined, the Highlight system
    ''' colour, and centred text. The headings are this label, lblKommunikation, lblMotornummer,
    ''' Label59 and lblStreckengrafik.
    ''' </summary>
    Public WithEvents lblSatznummer As System.Windows.Forms.Label
    Public WithEvents lblKommunikation As System.Windows.Forms.Label
    ''' <summary>
    ''' The caption names Motor 1, which matches mnuMotor1, the only motor entry checked at start.
    ''' </summary>
    Public WithEvents lblMotornummer As System.Windows.Forms.Label
    ''' <summary>
    ''' The motor data uses two columns. The captions sit at x 480 to 602 and the values at x 604 to
    ''' 702, in rows 22 pixels apart from y 54 to 208. Each value label shares its row with its
    ''' "Text" caption.
    ''' </summary>
    Public WithEvents lblMotordrehzahlSatz As System.Windows.Forms.Label
    Public WithEvents lblBeschleunigungSatz As System.Windows.Forms.Label
    Public WithEvents lblBeschleunigungszeitText As System.Windows.Forms.Label
    Public WithEvents lblGetriebeuntersetzungText As System.Windows.Forms.Label
    Public WithEvents lblPhasenstromText As System.Windows.Forms.Label
    Public WithEvents lblSchrittmodusText As System.Windows.Forms.Label
    Public WithEvents lblSchrittauflösungText As System.Windows.Forms.Label
    Public WithEvents lblAusgangsdrehzahlText As System.Windows.Forms.Label
    ''' <summary>
    ''' The start captions agree with each other. 1000 Hz × 0.9° per step is 900° per second, which
    ''' is 2.5 turns per second, or 150 U/min. Through the 5:1 gear that gives the 30,0 U/min on
    ''' lblAusgangsdrehzahl.
    ''' </summary>
    Public WithEvents lblMaxdrehzahl As System.Windows.Forms.Label
    ''' <summary>
    ''' The decimal values here and in the other value labels are written with a comma, as in "100,0
    ''' Hz/ms" and "11,0 ms".
    ''' </summary>
    Public WithEvents lblBeschleunigung As System.Windows.Forms.Label
    Public WithEvents lblSchrittmodus As System.Windows.Forms.Label
    Public WithEvents lblBeschleunigungszeit As System.Windows.Forms.Label
    Public WithEvents lblGetriebeuntersetzung As System.Windows.Forms.Label
    Public WithEvents lblPhasenstrom As System.Windows.Forms.Label
    Public WithEvents lblSchrittauflösung As System.Windows.Forms.Label
    Public WithEvents lblAusgangsdrehzahl As System.Windows.Forms.Label
    ''' <summary>
    ''' This unit label sits at x 406, y 188, which is 2 pixels right of and 2 pixels below the
    ''' other unit labels' column.
    ''' </summary>
    Public WithEvents lblEinheitSatzpause As System.Windows.Forms.Label
    ''' <summary>
    ''' The three command buttons sit at x 268 with a width of 192, at y 268, 294 and 320, so they
    ''' are 26 pixels apart. This caption names record 1 at start.
    ''' </summary>
    Public WithEvents cmdSatztest As System.Windows.Forms.Button
    Public WithEvents cmdDatenSpeichern As System.Windows.Forms.Button
    Public WithEvents cmdDatenAuslesen As System.Windows.Forms.Button
    ''' <summary>
    ''' The "Position" heading shares x 488 and width 192 with the two counter buttons below it.
    ''' </summary>
    Public WithEvents Label59 As System.Windows.Forms.Label
    Public WithEvents lblEinheitPosition As System.Windows.Forms.Label
    ''' <summary>
    ''' The box starts at "0" with centred text. Its unit label begins at x 566, 4 pixels past the
    ''' box's right edge at 488 + 74 = 562.
    ''' </summary>
    Public WithEvents txtPosition As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Reset is declared before cmdZählerstand but sits below it (y 320 against 294). It has the
    ''' higher TabIndex (89 against 88), so Tab reaches Zählerstand first.
    ''' </summary>
    Public WithEvents cmdZählerReset As System.Windows.Forms.Button
    Public WithEvents cmdZählerstand As System.Windows.Forms.Button
    ''' <summary>
    ''' This heading sits at y 356, just under the divider at y 346 that runs from x 252 to 704 and
    ''' closes the upper right area.
    ''' </summary>
    Public WithEvents lblStreckengrafik As System.Windows.Forms.Label
    ''' <summary>
    ''' This field is hidden. At x 386 to 432 on the same row it overlaps txtMaximalfrequenz1 (x 336
    ''' to 400), so showing it covers part of that field.
    ''' </summary>
    Public WithEvents txtMaximalfrequenz2 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Red sets this caption apart from the Highlight-coloured headings. At start it reads "Modus
    ''' Takt-Richtung".
    ''' </summary>
    Public WithEvents lblBeschreibungStreckengrafik As System.Windows.Forms.Label
    ''' <summary>
    ''' The three frequency labels rise up the graph at y 454, 424 and 396.
    ''' </summary>
    Public WithEvents lblFrequenz1 As System.Windows.Forms.Label
    Public WithEvents lblFrequenz2 As System.Windows.Forms.Label
    Public WithEvents lblFrequenz3 As System.Windows.Forms.Label
    ''' <summary>
    ''' The graph's bottom captions come in pairs: steps at y 484 over time at y 500, in columns at
    ''' x 318 and 482, with the totals at x 580. All of them start with the text "400 Hz", whatever
    ''' their name.
    ''' </summary>
    Public WithEvents lblBeschleunigungsschritte1 As System.Windows.Forms.Label
    Public WithEvents lblBeschleunigungszeitGrafik1 As System.Windows.Forms.Label
    ''' <summary>
    ''' This label is declared before lblGesamtstrecke but sits under it (y 500 against 484). That
    ''' follows the same steps-over-time pattern as the two acceleration columns.
    ''' </summary>
    Public WithEvents lblGesamtzeit As System.Windows.Forms.Label
    Public WithEvents lblGesamtstrecke As System.Windows.Forms.Label
    Public WithEvents lblBeschleunigungszeitGrafik2 As System.Windows.Forms.Label
    Public WithEvents lblBeschleunigungsschritte2 As System.Windows.Forms.Label
    ''' <summary>
    ''' The label is only 10 pixels wide, so any text longer than one character is clipped.
    ''' </summary>
    Public WithEvents lblTrigger As System.Windows.Forms.Label
    ''' <summary>
    ''' "Trigger" sits at y 396, level with lblFrequenz3, and spans x 420 to 460. lblTrigger, at x
    ''' 430 to 440, lies in the same column lower down, at y 484.
    ''' </summary>
    Public WithEvents lblTriggerText As System.Windows.Forms.Label
    ''' <summary>
    ''' The default extension and the file name "Unbenannt.pdi" match the name shown in the form
    ''' title at start.
    ''' </summary>
    Public WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' No property of this dialog is set here. Unlike SaveFileDialog1, it has no default extension,
    ''' file name or title.
    ''' </summary>
    Public WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    ''' <summary>
    ''' No help namespace or per-control help string is set on this provider in this setup.
    ''' </summary>
    Public WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    ''' <summary>
    ''' This timer is created with the components container, unlike the dialogs. No Interval or
    ''' Enabled is set, so it starts stopped at the default 100 ms.
    ''' </summary>
    Public WithEvents Timer1 As System.Windows.Forms.Timer
End Class
