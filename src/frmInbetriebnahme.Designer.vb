Partial Class frmInbetriebnahme
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmInbetriebnahme))
        Me.lblProfilparameter = New System.Windows.Forms.Label
        Me.lblMotornummer = New System.Windows.Forms.Label
        Me.lblStrecke = New System.Windows.Forms.Label
        Me.txtStreckeInb = New System.Windows.Forms.TextBox
        Me.lblEinheitStrecke = New System.Windows.Forms.Label
        Me.lblEinheitVMin = New System.Windows.Forms.Label
        Me.txtStartfrequenzInb = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblEinheitVMax = New System.Windows.Forms.Label
        Me.txtMaximalfrequenzInb = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtRampeInb = New System.Windows.Forms.TextBox
        Me.lblRampe = New System.Windows.Forms.Label
        Me.lblRichtung = New System.Windows.Forms.Label
        Me.cmbStartrichtungInb = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtPauseInb = New System.Windows.Forms.TextBox
        Me.lblPause = New System.Windows.Forms.Label
        Me.lblSchrittmodus = New System.Windows.Forms.Label
        Me.cmbSchrittmodus = New System.Windows.Forms.ComboBox
        Me.cmdSchrittmodus = New System.Windows.Forms.Button
        Me.cmdPhasenstrom = New System.Windows.Forms.Button
        Me.cmbPhasenstrom = New System.Windows.Forms.ComboBox
        Me.lblPhasenstrom = New System.Windows.Forms.Label
        Me.cmdStromabsenkung = New System.Windows.Forms.Button
        Me.cmbStromabsenkung = New System.Windows.Forms.ComboBox
        Me.lblAbsenkung = New System.Windows.Forms.Label
        Me.cmdZurück = New System.Windows.Forms.Button
        Me.cmdInbetriebnahmeParameterÜbernehmen = New System.Windows.Forms.Button
        Me.cmdInbetriebnahmeStart = New System.Windows.Forms.Button
        Me.cmdInbetriebnahmeStop = New System.Windows.Forms.Button
        Me.cmdInbetriebnahmeEinstellungenÜbernhemen = New System.Windows.Forms.Button
        Me.Label68 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'lblProfilparameter
        '
        Me.lblProfilparameter.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Italic Or System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProfilparameter.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblProfilparameter.Location = New System.Drawing.Point(30, 20)
        Me.lblProfilparameter.Name = "lblProfilparameter"
        Me.lblProfilparameter.Size = New System.Drawing.Size(182, 20)
        Me.lblProfilparameter.TabIndex = 0
        Me.lblProfilparameter.Text = "Profilparameter Satz 1"
        Me.lblProfilparameter.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMotornummer
        '
        Me.lblMotornummer.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Italic Or System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMotornummer.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblMotornummer.Location = New System.Drawing.Point(234, 20)
        Me.lblMotornummer.Name = "lblMotornummer"
        Me.lblMotornummer.Size = New System.Drawing.Size(200, 20)
        Me.lblMotornummer.TabIndex = 1
        Me.lblMotornummer.Text = "Motor 1"
        Me.lblMotornummer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStrecke
        '
        Me.lblStrecke.Location = New System.Drawing.Point(18, 50)
        Me.lblStrecke.Name = "lblStrecke"
        Me.lblStrecke.Size = New System.Drawing.Size(86, 16)
        Me.lblStrecke.TabIndex = 2
        Me.lblStrecke.Text = "Strecke:"
        Me.lblStrecke.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtStreckeInb
        '
        Me.txtStreckeInb.Location = New System.Drawing.Point(106, 48)
        Me.txtStreckeInb.Name = "txtStreckeInb"
        Me.txtStreckeInb.Size = New System.Drawing.Size(66, 20)
        Me.txtStreckeInb.TabIndex = 3
        Me.txtStreckeInb.Text = "400"
        '
        'lblEinheitStrecke
        '
        Me.lblEinheitStrecke.Location = New System.Drawing.Point(176, 50)
        Me.lblEinheitStrecke.Name = "lblEinheitStrecke"
        Me.lblEinheitStrecke.Size = New System.Drawing.Size(36, 16)
        Me.lblEinheitStrecke.TabIndex = 4
        Me.lblEinheitStrecke.Text = "Schr."
        Me.lblEinheitStrecke.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblEinheitVMin
        '
        Me.lblEinheitVMin.Location = New System.Drawing.Point(176, 74)
        Me.lblEinheitVMin.Name = "lblEinheitVMin"
        Me.lblEinheitVMin.Size = New System.Drawing.Size(36, 16)
        Me.lblEinheitVMin.TabIndex = 7
        Me.lblEinheitVMin.Text = "Hz"
        Me.lblEinheitVMin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtStartfrequenzInb
        '
        Me.txtStartfrequenzInb.Location = New System.Drawing.Point(106, 72)
        Me.txtStartfrequenzInb.Name = "txtStartfrequenzInb"
        Me.txtStartfrequenzInb.Size = New System.Drawing.Size(66, 20)
        Me.txtStartfrequenzInb.TabIndex = 6
        Me.txtStartfrequenzInb.Text = "400"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(18, 74)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(86, 16)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "V Start:"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblEinheitVMax
        '
        Me.lblEinheitVMax.Location = New System.Drawing.Point(176, 98)
        Me.lblEinheitVMax.Name = "lblEinheitVMax"
        Me.lblEinheitVMax.Size = New System.Drawing.Size(36, 16)
        Me.lblEinheitVMax.TabIndex = 10
        Me.lblEinheitVMax.Text = "Hz"
        Me.lblEinheitVMax.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMaximalfrequenzInb
        '
        Me.txtMaximalfrequenzInb.Location = New System.Drawing.Point(106, 96)
        Me.txtMaximalfrequenzInb.Name = "txtMaximalfrequenzInb"
        Me.txtMaximalfrequenzInb.Size = New System.Drawing.Size(66, 20)
        Me.txtMaximalfrequenzInb.TabIndex = 9
        Me.txtMaximalfrequenzInb.Text = "1000"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(18, 98)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(86, 16)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "V Max:"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtRampeInb
        '
        Me.txtRampeInb.Location = New System.Drawing.Point(106, 120)
        Me.txtRampeInb.Name = "txtRampeInb"
        Me.txtRampeInb.Size = New System.Drawing.Size(66, 20)
        Me.txtRampeInb.TabIndex = 12
        Me.txtRampeInb.Text = "1"
        '
        'lblRampe
        '
        Me.lblRampe.Location = New System.Drawing.Point(18, 122)
        Me.lblRampe.Name = "lblRampe"
        Me.lblRampe.Size = New System.Drawing.Size(86, 16)
        Me.lblRampe.TabIndex = 11
        Me.lblRampe.Text = "Rampe:"
        Me.lblRampe.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRichtung
        '
        Me.lblRichtung.Location = New System.Drawing.Point(18, 146)
        Me.lblRichtung.Name = "lblRichtung"
        Me.lblRichtung.Size = New System.Drawing.Size(86, 16)
        Me.lblRichtung.TabIndex = 14
        Me.lblRichtung.Text = "Startrichtung:"
        Me.lblRichtung.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbStartrichtungInb
        '
        Me.cmbStartrichtungInb.Items.AddRange(New Object() {"rechts", "links"})
        Me.cmbStartrichtungInb.Location = New System.Drawing.Point(106, 144)
        Me.cmbStartrichtungInb.Name = "cmbStartrichtungInb"
        Me.cmbStartrichtungInb.Size = New System.Drawing.Size(66, 22)
        Me.cmbStartrichtungInb.TabIndex = 17
        Me.cmbStartrichtungInb.Text = "rechts"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(174, 172)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(36, 16)
        Me.Label13.TabIndex = 20
        Me.Label13.Text = "s"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPauseInb
        '
        Me.txtPauseInb.Location = New System.Drawing.Point(106, 170)
        Me.txtPauseInb.Name = "txtPauseInb"
        Me.txtPauseInb.Size = New System.Drawing.Size(66, 20)
        Me.txtPauseInb.TabIndex = 19
        Me.txtPauseInb.Text = "1,0"
        '
        'lblPause
        '
        Me.lblPause.Location = New System.Drawing.Point(18, 172)
        Me.lblPause.Name = "lblPause"
        Me.lblPause.Size = New System.Drawing.Size(86, 16)
        Me.lblPause.TabIndex = 18
        Me.lblPause.Text = "Pause:"
        Me.lblPause.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSchrittmodus
        '
        Me.lblSchrittmodus.Location = New System.Drawing.Point(234, 52)
        Me.lblSchrittmodus.Name = "lblSchrittmodus"
        Me.lblSchrittmodus.Size = New System.Drawing.Size(86, 16)
        Me.lblSchrittmodus.TabIndex = 21
        Me.lblSchrittmodus.Text = "Schrittmodus:"
        Me.lblSchrittmodus.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbSchrittmodus
        '
        Me.cmbSchrittmodus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSchrittmodus.Items.AddRange(New Object() {"Vollschritt", "Halbschritt", "Viertelschritt", "Fünftelschritt", "Achtelschritt", "Zehntelschritt"})
        Me.cmbSchrittmodus.Location = New System.Drawing.Point(322, 50)
        Me.cmbSchrittmodus.Name = "cmbSchrittmodus"
        Me.cmbSchrittmodus.Size = New System.Drawing.Size(114, 22)
        Me.cmbSchrittmodus.TabIndex = 22
        '
        'cmdSchrittmodus
        '
        Me.cmdSchrittmodus.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSchrittmodus.Location = New System.Drawing.Point(232, 78)
        Me.cmdSchrittmodus.Name = "cmdSchrittmodus"
        Me.cmdSchrittmodus.Size = New System.Drawing.Size(204, 22)
        Me.cmdSchrittmodus.TabIndex = 23
        Me.cmdSchrittmodus.Text = "Schrittmodus übernehmen"
        '
        'cmdPhasenstrom
        '
        Me.cmdPhasenstrom.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdPhasenstrom.Location = New System.Drawing.Point(232, 136)
        Me.cmdPhasenstrom.Name = "cmdPhasenstrom"
        Me.cmdPhasenstrom.Size = New System.Drawing.Size(204, 22)
        Me.cmdPhasenstrom.TabIndex = 26
        Me.cmdPhasenstrom.Text = "Phasenstrom übernehmen"
        '
        'cmbPhasenstrom
        '
        Me.cmbPhasenstrom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPhasenstrom.Items.AddRange(New Object() {"25%", "50%", "75%", "100%", "125%"})
        Me.cmbPhasenstrom.Location = New System.Drawing.Point(322, 108)
        Me.cmbPhasenstrom.Name = "cmbPhasenstrom"
        Me.cmbPhasenstrom.Size = New System.Drawing.Size(114, 22)
        Me.cmbPhasenstrom.TabIndex = 25
        '
        'lblPhasenstrom
        '
        Me.lblPhasenstrom.Location = New System.Drawing.Point(234, 110)
        Me.lblPhasenstrom.Name = "lblPhasenstrom"
        Me.lblPhasenstrom.Size = New System.Drawing.Size(86, 16)
        Me.lblPhasenstrom.TabIndex = 24
        Me.lblPhasenstrom.Text = "Phasenstrom:"
        Me.lblPhasenstrom.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdStromabsenkung
        '
        Me.cmdStromabsenkung.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdStromabsenkung.Location = New System.Drawing.Point(232, 194)
        Me.cmdStromabsenkung.Name = "cmdStromabsenkung"
        Me.cmdStromabsenkung.Size = New System.Drawing.Size(204, 22)
        Me.cmdStromabsenkung.TabIndex = 29
        Me.cmdStromabsenkung.Text = "Absenkung übernehmen"
        '
        'cmbStromabsenkung
        '
        Me.cmbStromabsenkung.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStromabsenkung.Items.AddRange(New Object() {"keine", "75%", "50%", "25%"})
        Me.cmbStromabsenkung.Location = New System.Drawing.Point(322, 166)
        Me.cmbStromabsenkung.Name = "cmbStromabsenkung"
        Me.cmbStromabsenkung.Size = New System.Drawing.Size(114, 22)
        Me.cmbStromabsenkung.TabIndex = 28
        '
        'lblAbsenkung
        '
        Me.lblAbsenkung.Location = New System.Drawing.Point(234, 168)
        Me.lblAbsenkung.Name = "lblAbsenkung"
        Me.lblAbsenkung.Size = New System.Drawing.Size(86, 16)
        Me.lblAbsenkung.TabIndex = 27
        Me.lblAbsenkung.Text = "Absenkung:"
        Me.lblAbsenkung.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdZurück
        '
        Me.cmdZurück.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdZurück.Location = New System.Drawing.Point(232, 244)
        Me.cmdZurück.Name = "cmdZurück"
        Me.cmdZurück.Size = New System.Drawing.Size(204, 50)
        Me.cmdZurück.TabIndex = 30
        Me.cmdZurück.Text = "Zurück"
        '
        'cmdInbetriebnahmeParameterÜbernehmen
        '
        Me.cmdInbetriebnahmeParameterÜbernehmen.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdInbetriebnahmeParameterÜbernehmen.Location = New System.Drawing.Point(18, 214)
        Me.cmdInbetriebnahmeParameterÜbernehmen.Name = "cmdInbetriebnahmeParameterÜbernehmen"
        Me.cmdInbetriebnahmeParameterÜbernehmen.Size = New System.Drawing.Size(192, 22)
        Me.cmdInbetriebnahmeParameterÜbernehmen.TabIndex = 31
        Me.cmdInbetriebnahmeParameterÜbernehmen.Text = "Parameter übernehmen"
        '
        'cmdInbetriebnahmeStart
        '
        Me.cmdInbetriebnahmeStart.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdInbetriebnahmeStart.Location = New System.Drawing.Point(18, 246)
        Me.cmdInbetriebnahmeStart.Name = "cmdInbetriebnahmeStart"
        Me.cmdInbetriebnahmeStart.Size = New System.Drawing.Size(88, 22)
        Me.cmdInbetriebnahmeStart.TabIndex = 32
        Me.cmdInbetriebnahmeStart.Text = "Start"
        '
        'cmdInbetriebnahmeStop
        '
        Me.cmdInbetriebnahmeStop.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdInbetriebnahmeStop.Location = New System.Drawing.Point(122, 246)
        Me.cmdInbetriebnahmeStop.Name = "cmdInbetriebnahmeStop"
        Me.cmdInbetriebnahmeStop.Size = New System.Drawing.Size(88, 22)
        Me.cmdInbetriebnahmeStop.TabIndex = 33
        Me.cmdInbetriebnahmeStop.Text = "Stop"
        '
        'cmdInbetriebnahmeEinstellungenÜbernhemen
        '
        Me.cmdInbetriebnahmeEinstellungenÜbernhemen.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdInbetriebnahmeEinstellungenÜbernhemen.Location = New System.Drawing.Point(18, 278)
        Me.cmdInbetriebnahmeEinstellungenÜbernhemen.Name = "cmdInbetriebnahmeEinstellungenÜbernhemen"
        Me.cmdInbetriebnahmeEinstellungenÜbernhemen.Size = New System.Drawing.Size(192, 22)
        Me.cmdInbetriebnahmeEinstellungenÜbernhemen.TabIndex = 34
        Me.cmdInbetriebnahmeEinstellungenÜbernhemen.Text = "Einstellungen übernehmen"
        '
        'Label68
        '
        Me.Label68.BackColor = System.Drawing.SystemColors.WindowText
        Me.Label68.Location = New System.Drawing.Point(10, 10)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(440, 2)
        Me.Label68.TabIndex = 99
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.SystemColors.WindowText
        Me.Label16.Location = New System.Drawing.Point(10, 12)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(2, 298)
        Me.Label16.TabIndex = 100
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.SystemColors.WindowText
        Me.Label17.Location = New System.Drawing.Point(448, 12)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(2, 298)
        Me.Label17.TabIndex = 101
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.SystemColors.WindowText
        Me.Label18.Location = New System.Drawing.Point(220, 12)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(2, 298)
        Me.Label18.TabIndex = 102
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.SystemColors.WindowText
        Me.Label19.Location = New System.Drawing.Point(10, 308)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(440, 2)
        Me.Label19.TabIndex = 103
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.SystemColors.WindowText
        Me.Label20.Location = New System.Drawing.Point(222, 228)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(226, 2)
        Me.Label20.TabIndex = 104
        '
        'frmInbetriebnahme
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(460, 318)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label68)
        Me.Controls.Add(Me.cmdInbetriebnahmeEinstellungenÜbernhemen)
        Me.Controls.Add(Me.cmdInbetriebnahmeStop)
        Me.Controls.Add(Me.cmdInbetriebnahmeStart)
        Me.Controls.Add(Me.cmdInbetriebnahmeParameterÜbernehmen)
        Me.Controls.Add(Me.cmdZurück)
        Me.Controls.Add(Me.cmdStromabsenkung)
        Me.Controls.Add(Me.cmbStromabsenkung)
        Me.Controls.Add(Me.lblAbsenkung)
        Me.Controls.Add(Me.cmdPhasenstrom)
        Me.Controls.Add(Me.cmbPhasenstrom)
        Me.Controls.Add(Me.lblPhasenstrom)
        Me.Controls.Add(Me.cmdSchrittmodus)
        Me.Controls.Add(Me.cmbSchrittmodus)
        Me.Controls.Add(Me.lblSchrittmodus)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtPauseInb)
        Me.Controls.Add(Me.lblPause)
        Me.Controls.Add(Me.cmbStartrichtungInb)
        Me.Controls.Add(Me.lblRichtung)
        Me.Controls.Add(Me.txtRampeInb)
        Me.Controls.Add(Me.lblRampe)
        Me.Controls.Add(Me.lblEinheitVMax)
        Me.Controls.Add(Me.txtMaximalfrequenzInb)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lblEinheitVMin)
        Me.Controls.Add(Me.txtStartfrequenzInb)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblEinheitStrecke)
        Me.Controls.Add(Me.txtStreckeInb)
        Me.Controls.Add(Me.lblStrecke)
        Me.Controls.Add(Me.lblMotornummer)
        Me.Controls.Add(Me.lblProfilparameter)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmInbetriebnahme"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Lanbenia-Munich                     Inbetriebnahme"
        Me.ResumeLayout(False)

    End Sub
End Class
