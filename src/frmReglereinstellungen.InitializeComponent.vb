Partial Public Class frmReglereinstellungen


    Inherits System.Windows.Forms.Form

#Region " Vom Windows Form Designer generierter Code "

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmReglereinstellungen))
        Me.lblPolpaarzahl = New System.Windows.Forms.Label
        Me.txtPolpaarzahl = New System.Windows.Forms.TextBox
        Me.cmdÜbernehmen = New System.Windows.Forms.Button
        Me.lblEncoderstrichzahl = New System.Windows.Forms.Label
        Me.txtEncoderstrichzahl = New System.Windows.Forms.TextBox
        Me.lblStromregler = New System.Windows.Forms.Label
        Me.lblDrehzahlregler = New System.Windows.Forms.Label
        Me.lblPositionsregler = New System.Windows.Forms.Label
        Me.lblStromgrenze = New System.Windows.Forms.Label
        Me.txtStromgrenze = New System.Windows.Forms.TextBox
        Me.lbl_I_P = New System.Windows.Forms.Label
        Me.txt_I_P = New System.Windows.Forms.TextBox
        Me.lbl_I_I = New System.Windows.Forms.Label
        Me.txt_I_I = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.lbl_D_I = New System.Windows.Forms.Label
        Me.txt_D_I = New System.Windows.Forms.TextBox
        Me.lbl_D_P = New System.Windows.Forms.Label
        Me.txt_D_P = New System.Windows.Forms.TextBox
        Me.lblIstwertglättung = New System.Windows.Forms.Label
        Me.txtIstwertglättung = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.lblVorsteuerung = New System.Windows.Forms.Label
        Me.txt_P_V = New System.Windows.Forms.TextBox
        Me.lbl_P_P = New System.Windows.Forms.Label
        Me.txt_P_P = New System.Windows.Forms.TextBox
        Me.cmdStromreglerÜbernehmen = New System.Windows.Forms.Button
        Me.cmdDrehzahlreglerÜbernehmen = New System.Windows.Forms.Button
        Me.cmdPositionsreglerÜbernehmen = New System.Windows.Forms.Button
        Me.Label66 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label68 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.cmdAuslesen = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmdTest = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.cmdLöschen = New System.Windows.Forms.Button
        Me.lblSchritte = New System.Windows.Forms.Label
        Me.txtSchritte = New System.Windows.Forms.TextBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.txtMaximalfrequenz = New System.Windows.Forms.TextBox
        Me.lblEinheitMaximalfrequenz = New System.Windows.Forms.Label
        Me.cmbRichtung = New System.Windows.Forms.ComboBox
        Me.lblRichtung = New System.Windows.Forms.Label
        Me.lblRampe = New System.Windows.Forms.Label
        Me.txtRampe = New System.Windows.Forms.TextBox
        Me.lbl100ms = New System.Windows.Forms.Label
        Me.lbl200ms = New System.Windows.Forms.Label
        Me.lbl300ms = New System.Windows.Forms.Label
        Me.lbl400ms = New System.Windows.Forms.Label
        Me.lbl500ms = New System.Windows.Forms.Label
        Me.lblYAchse = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.lblUeberlastdauer = New System.Windows.Forms.Label
        Me.txtUeberlastdauer = New System.Windows.Forms.TextBox
        Me.cmdUeberlastÜbernehmen = New System.Windows.Forms.Button
        Me.lblUeberlastgrenze = New System.Windows.Forms.Label
        Me.txtUeberlastgrenze = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblPolpaarzahl
        '
        Me.lblPolpaarzahl.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPolpaarzahl.Location = New System.Drawing.Point(60, 12)
        Me.lblPolpaarzahl.Name = "lblPolpaarzahl"
        Me.lblPolpaarzahl.Size = New System.Drawing.Size(97, 16)
        Me.lblPolpaarzahl.TabIndex = 60
        Me.lblPolpaarzahl.Text = "Polpaarzahl:"
        Me.lblPolpaarzahl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPolpaarzahl
        '
        Me.txtPolpaarzahl.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPolpaarzahl.Location = New System.Drawing.Point(161, 10)
        Me.txtPolpaarzahl.Name = "txtPolpaarzahl"
        Me.txtPolpaarzahl.Size = New System.Drawing.Size(50, 20)
        Me.txtPolpaarzahl.TabIndex = 59
        Me.txtPolpaarzahl.Text = "4"
        Me.txtPolpaarzahl.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdÜbernehmen
        '
        Me.cmdÜbernehmen.Location = New System.Drawing.Point(224, 24)
        Me.cmdÜbernehmen.Name = "cmdÜbernehmen"
        Me.cmdÜbernehmen.Size = New System.Drawing.Size(104, 22)
        Me.cmdÜbernehmen.TabIndex = 61
        Me.cmdÜbernehmen.Text = "Übernehmen"
        '
        'lblEncoderstrichzahl
        '
        Me.lblEncoderstrichzahl.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEncoderstrichzahl.Location = New System.Drawing.Point(60, 38)
        Me.lblEncoderstrichzahl.Name = "lblEncoderstrichzahl"
        Me.lblEncoderstrichzahl.Size = New System.Drawing.Size(99, 16)
        Me.lblEncoderstrichzahl.TabIndex = 63
        Me.lblEncoderstrichzahl.Text = "Encoderstrichzahl:"
        Me.lblEncoderstrichzahl.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtEncoderstrichzahl
        '
        Me.txtEncoderstrichzahl.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEncoderstrichzahl.Location = New System.Drawing.Point(161, 36)
        Me.txtEncoderstrichzahl.Name = "txtEncoderstrichzahl"
        Me.txtEncoderstrichzahl.Size = New System.Drawing.Size(50, 20)
        Me.txtEncoderstrichzahl.TabIndex = 62
        Me.txtEncoderstrichzahl.Text = "1000"
        Me.txtEncoderstrichzahl.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblStromregler
        '
        Me.lblStromregler.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStromregler.Location = New System.Drawing.Point(52, 68)
        Me.lblStromregler.Name = "lblStromregler"
        Me.lblStromregler.Size = New System.Drawing.Size(181, 16)
        Me.lblStromregler.TabIndex = 64
        Me.lblStromregler.Text = "Stromregler"
        Me.lblStromregler.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDrehzahlregler
        '
        Me.lblDrehzahlregler.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDrehzahlregler.Location = New System.Drawing.Point(256, 68)
        Me.lblDrehzahlregler.Name = "lblDrehzahlregler"
        Me.lblDrehzahlregler.Size = New System.Drawing.Size(178, 16)
        Me.lblDrehzahlregler.TabIndex = 65
        Me.lblDrehzahlregler.Text = "Drehzahlregler"
        Me.lblDrehzahlregler.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblPositionsregler
        '
        Me.lblPositionsregler.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPositionsregler.Location = New System.Drawing.Point(458, 70)
        Me.lblPositionsregler.Name = "lblPositionsregler"
        Me.lblPositionsregler.Size = New System.Drawing.Size(176, 16)
        Me.lblPositionsregler.TabIndex = 66
        Me.lblPositionsregler.Text = "Positionsregler"
        Me.lblPositionsregler.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblStromgrenze
        '
        Me.lblStromgrenze.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStromgrenze.Location = New System.Drawing.Point(62, 96)
        Me.lblStromgrenze.Name = "lblStromgrenze"
        Me.lblStromgrenze.Size = New System.Drawing.Size(104, 16)
        Me.lblStromgrenze.TabIndex = 68
        Me.lblStromgrenze.Text = "Stromgrenze:"
        Me.lblStromgrenze.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtStromgrenze
        '
        Me.txtStromgrenze.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStromgrenze.Location = New System.Drawing.Point(168, 94)
        Me.txtStromgrenze.Name = "txtStromgrenze"
        Me.txtStromgrenze.Size = New System.Drawing.Size(36, 20)
        Me.txtStromgrenze.TabIndex = 67
        Me.txtStromgrenze.Text = "100"
        Me.txtStromgrenze.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_I_P
        '
        Me.lbl_I_P.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_I_P.Location = New System.Drawing.Point(62, 120)
        Me.lbl_I_P.Name = "lbl_I_P"
        Me.lbl_I_P.Size = New System.Drawing.Size(104, 16)
        Me.lbl_I_P.TabIndex = 70
        Me.lbl_I_P.Text = "P-Verstärkung:"
        Me.lbl_I_P.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_I_P
        '
        Me.txt_I_P.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_I_P.Location = New System.Drawing.Point(168, 118)
        Me.txt_I_P.Name = "txt_I_P"
        Me.txt_I_P.Size = New System.Drawing.Size(36, 20)
        Me.txt_I_P.TabIndex = 69
        Me.txt_I_P.Text = "2"
        Me.txt_I_P.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_I_I
        '
        Me.lbl_I_I.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_I_I.Location = New System.Drawing.Point(62, 144)
        Me.lbl_I_I.Name = "lbl_I_I"
        Me.lbl_I_I.Size = New System.Drawing.Size(104, 16)
        Me.lbl_I_I.TabIndex = 72
        Me.lbl_I_I.Text = "I-Nachstellzeit:"
        Me.lbl_I_I.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_I_I
        '
        Me.txt_I_I.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_I_I.Location = New System.Drawing.Point(168, 142)
        Me.txt_I_I.Name = "txt_I_I"
        Me.txt_I_I.Size = New System.Drawing.Size(36, 20)
        Me.txt_I_I.TabIndex = 71
        Me.txt_I_I.Text = "2"
        Me.txt_I_I.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(208, 96)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(22, 16)
        Me.Label7.TabIndex = 73
        Me.Label7.Text = "%"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(208, 146)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(22, 16)
        Me.Label8.TabIndex = 74
        Me.Label8.Text = "ms"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.Location = New System.Drawing.Point(412, 146)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(36, 16)
        Me.Label9.TabIndex = 82
        Me.Label9.Text = "10 ms"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.Location = New System.Drawing.Point(412, 96)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(22, 16)
        Me.Label10.TabIndex = 81
        Me.Label10.Text = "ms"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbl_D_I
        '
        Me.lbl_D_I.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_D_I.Location = New System.Drawing.Point(268, 144)
        Me.lbl_D_I.Name = "lbl_D_I"
        Me.lbl_D_I.Size = New System.Drawing.Size(104, 16)
        Me.lbl_D_I.TabIndex = 80
        Me.lbl_D_I.Text = "I-Nachstellzeit:"
        Me.lbl_D_I.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_D_I
        '
        Me.txt_D_I.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_D_I.Location = New System.Drawing.Point(374, 142)
        Me.txt_D_I.Name = "txt_D_I"
        Me.txt_D_I.Size = New System.Drawing.Size(36, 20)
        Me.txt_D_I.TabIndex = 79
        Me.txt_D_I.Text = "2"
        Me.txt_D_I.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_D_P
        '
        Me.lbl_D_P.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_D_P.Location = New System.Drawing.Point(268, 120)
        Me.lbl_D_P.Name = "lbl_D_P"
        Me.lbl_D_P.Size = New System.Drawing.Size(104, 16)
        Me.lbl_D_P.TabIndex = 78
        Me.lbl_D_P.Text = "P-Verstärkung:"
        Me.lbl_D_P.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_D_P
        '
        Me.txt_D_P.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_D_P.Location = New System.Drawing.Point(374, 118)
        Me.txt_D_P.Name = "txt_D_P"
        Me.txt_D_P.Size = New System.Drawing.Size(36, 20)
        Me.txt_D_P.TabIndex = 77
        Me.txt_D_P.Text = "2"
        Me.txt_D_P.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblIstwertglättung
        '
        Me.lblIstwertglättung.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIstwertglättung.Location = New System.Drawing.Point(244, 96)
        Me.lblIstwertglättung.Name = "lblIstwertglättung"
        Me.lblIstwertglättung.Size = New System.Drawing.Size(128, 16)
        Me.lblIstwertglättung.TabIndex = 76
        Me.lblIstwertglättung.Text = "Istwertglättung:"
        Me.lblIstwertglättung.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtIstwertglättung
        '
        Me.txtIstwertglättung.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIstwertglättung.Location = New System.Drawing.Point(374, 94)
        Me.txtIstwertglättung.Name = "txtIstwertglättung"
        Me.txtIstwertglättung.Size = New System.Drawing.Size(36, 20)
        Me.txtIstwertglättung.TabIndex = 75
        Me.txtIstwertglättung.Text = "4"
        Me.txtIstwertglättung.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label14
        '
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(628, 122)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(20, 16)
        Me.Label14.TabIndex = 90
        Me.Label14.Text = "%"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblVorsteuerung
        '
        Me.lblVorsteuerung.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVorsteuerung.Location = New System.Drawing.Point(456, 120)
        Me.lblVorsteuerung.Name = "lblVorsteuerung"
        Me.lblVorsteuerung.Size = New System.Drawing.Size(120, 16)
        Me.lblVorsteuerung.TabIndex = 88
        Me.lblVorsteuerung.Text = "Vorsteuerung:"
        Me.lblVorsteuerung.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_P_V
        '
        Me.txt_P_V.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_P_V.Location = New System.Drawing.Point(578, 118)
        Me.txt_P_V.Name = "txt_P_V"
        Me.txt_P_V.Size = New System.Drawing.Size(36, 20)
        Me.txt_P_V.TabIndex = 87
        Me.txt_P_V.Text = "100"
        Me.txt_P_V.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lbl_P_P
        '
        Me.lbl_P_P.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_P_P.Location = New System.Drawing.Point(458, 96)
        Me.lbl_P_P.Name = "lbl_P_P"
        Me.lbl_P_P.Size = New System.Drawing.Size(118, 16)
        Me.lbl_P_P.TabIndex = 86
        Me.lbl_P_P.Text = "P-Verstärkung:"
        Me.lbl_P_P.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txt_P_P
        '
        Me.txt_P_P.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txt_P_P.Location = New System.Drawing.Point(578, 94)
        Me.txt_P_P.Name = "txt_P_P"
        Me.txt_P_P.Size = New System.Drawing.Size(36, 20)
        Me.txt_P_P.TabIndex = 85
        Me.txt_P_P.Text = "8"
        Me.txt_P_P.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdStromreglerÜbernehmen
        '
        Me.cmdStromreglerÜbernehmen.Location = New System.Drawing.Point(62, 174)
        Me.cmdStromreglerÜbernehmen.Name = "cmdStromreglerÜbernehmen"
        Me.cmdStromreglerÜbernehmen.Size = New System.Drawing.Size(154, 22)
        Me.cmdStromreglerÜbernehmen.TabIndex = 91
        Me.cmdStromreglerÜbernehmen.Text = "Übernehmen"
        '
        'cmdDrehzahlreglerÜbernehmen
        '
        Me.cmdDrehzahlreglerÜbernehmen.Location = New System.Drawing.Point(268, 174)
        Me.cmdDrehzahlreglerÜbernehmen.Name = "cmdDrehzahlreglerÜbernehmen"
        Me.cmdDrehzahlreglerÜbernehmen.Size = New System.Drawing.Size(154, 22)
        Me.cmdDrehzahlreglerÜbernehmen.TabIndex = 92
        Me.cmdDrehzahlreglerÜbernehmen.Text = "Übernehmen"
        '
        'cmdPositionsreglerÜbernehmen
        '
        Me.cmdPositionsreglerÜbernehmen.Location = New System.Drawing.Point(472, 174)
        Me.cmdPositionsreglerÜbernehmen.Name = "cmdPositionsreglerÜbernehmen"
        Me.cmdPositionsreglerÜbernehmen.Size = New System.Drawing.Size(154, 22)
        Me.cmdPositionsreglerÜbernehmen.TabIndex = 93
        Me.cmdPositionsreglerÜbernehmen.Text = "Übernehmen"
        '
        'Label66
        '
        Me.Label66.BackColor = System.Drawing.SystemColors.WindowText
        Me.Label66.Location = New System.Drawing.Point(48, 58)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(602, 2)
        Me.Label66.TabIndex = 97
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.SystemColors.WindowText
        Me.Label15.Location = New System.Drawing.Point(48, 210)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(602, 2)
        Me.Label15.TabIndex = 98
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.SystemColors.WindowText
        Me.Label18.Location = New System.Drawing.Point(48, 6)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(602, 2)
        Me.Label18.TabIndex = 99
        '
        'Label68
        '
        Me.Label68.BackColor = System.Drawing.SystemColors.WindowText
        Me.Label68.Location = New System.Drawing.Point(240, 60)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(2, 150)
        Me.Label68.TabIndex = 100
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.SystemColors.WindowText
        Me.Label19.Location = New System.Drawing.Point(48, 8)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(2, 202)
        Me.Label19.TabIndex = 101
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.SystemColors.WindowText
        Me.Label20.Location = New System.Drawing.Point(648, 8)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(2, 204)
        Me.Label20.TabIndex = 102
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.SystemColors.WindowText
        Me.Label21.Location = New System.Drawing.Point(450, 60)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(2, 150)
        Me.Label21.TabIndex = 103
        '
        'cmdAuslesen
        '
        Me.cmdAuslesen.Location = New System.Drawing.Point(268, 226)
        Me.cmdAuslesen.Name = "cmdAuslesen"
        Me.cmdAuslesen.Size = New System.Drawing.Size(154, 22)
        Me.cmdAuslesen.TabIndex = 105
        Me.cmdAuslesen.Text = "Auslesen"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(474, 226)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(154, 22)
        Me.cmdOK.TabIndex = 106
        Me.cmdOK.Text = "OK"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.WindowText
        Me.Label1.Location = New System.Drawing.Point(4, 269)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(692, 2)
        Me.Label1.TabIndex = 107
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.WindowText
        Me.Label2.Location = New System.Drawing.Point(4, 269)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(2, 216)
        Me.Label2.TabIndex = 108
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.WindowText
        Me.Label3.Location = New System.Drawing.Point(696, 269)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(2, 217)
        Me.Label3.TabIndex = 109
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.WindowText
        Me.Label4.Location = New System.Drawing.Point(4, 484)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(692, 2)
        Me.Label4.TabIndex = 110
        '
        'cmdTest
        '
        Me.cmdTest.Location = New System.Drawing.Point(20, 412)
        Me.cmdTest.Name = "cmdTest"
        Me.cmdTest.Size = New System.Drawing.Size(92, 22)
        Me.cmdTest.TabIndex = 111
        Me.cmdTest.Text = "Test"
        '
        'Timer1
        '
        '
        'cmdLöschen
        '
        Me.cmdLöschen.Location = New System.Drawing.Point(20, 439)
        Me.cmdLöschen.Name = "cmdLöschen"
        Me.cmdLöschen.Size = New System.Drawing.Size(92, 22)
        Me.cmdLöschen.TabIndex = 112
        Me.cmdLöschen.Text = "Löschen"
        '
        'lblSchritte
        '
        Me.lblSchritte.Location = New System.Drawing.Point(8, 295)
        Me.lblSchritte.Name = "lblSchritte"
        Me.lblSchritte.Size = New System.Drawing.Size(51, 16)
        Me.lblSchritte.TabIndex = 114
        Me.lblSchritte.Text = "Schritte:"
        Me.lblSchritte.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSchritte
        '
        Me.txtSchritte.BackColor = System.Drawing.Color.White
        Me.txtSchritte.Location = New System.Drawing.Point(63, 292)
        Me.txtSchritte.Name = "txtSchritte"
        Me.txtSchritte.Size = New System.Drawing.Size(53, 20)
        Me.txtSchritte.TabIndex = 113
        Me.txtSchritte.Text = "4000"
        '
        'Label34
        '
        Me.Label34.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.Location = New System.Drawing.Point(9, 320)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(50, 16)
        Me.Label34.TabIndex = 116
        Me.Label34.Text = "V Max:"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtMaximalfrequenz
        '
        Me.txtMaximalfrequenz.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMaximalfrequenz.Location = New System.Drawing.Point(63, 318)
        Me.txtMaximalfrequenz.Name = "txtMaximalfrequenz"
        Me.txtMaximalfrequenz.Size = New System.Drawing.Size(53, 20)
        Me.txtMaximalfrequenz.TabIndex = 115
        Me.txtMaximalfrequenz.Text = "1000"
        '
        'lblEinheitMaximalfrequenz
        '
        Me.lblEinheitMaximalfrequenz.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEinheitMaximalfrequenz.Location = New System.Drawing.Point(120, 322)
        Me.lblEinheitMaximalfrequenz.Name = "lblEinheitMaximalfrequenz"
        Me.lblEinheitMaximalfrequenz.Size = New System.Drawing.Size(34, 16)
        Me.lblEinheitMaximalfrequenz.TabIndex = 117
        Me.lblEinheitMaximalfrequenz.Text = "U/min"
        '
        'cmbRichtung
        '
        Me.cmbRichtung.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRichtung.Items.AddRange(New Object() {"rechts", "links"})
        Me.cmbRichtung.Location = New System.Drawing.Point(63, 370)
        Me.cmbRichtung.Name = "cmbRichtung"
        Me.cmbRichtung.Size = New System.Drawing.Size(70, 21)
        Me.cmbRichtung.TabIndex = 121
        '
        'lblRichtung
        '
        Me.lblRichtung.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRichtung.Location = New System.Drawing.Point(8, 374)
        Me.lblRichtung.Name = "lblRichtung"
        Me.lblRichtung.Size = New System.Drawing.Size(52, 16)
        Me.lblRichtung.TabIndex = 120
        Me.lblRichtung.Text = "Richtung:"
        Me.lblRichtung.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblRampe
        '
        Me.lblRampe.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRampe.Location = New System.Drawing.Point(9, 346)
        Me.lblRampe.Name = "lblRampe"
        Me.lblRampe.Size = New System.Drawing.Size(50, 16)
        Me.lblRampe.TabIndex = 119
        Me.lblRampe.Text = "Rampe:"
        Me.lblRampe.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtRampe
        '
        Me.txtRampe.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRampe.Location = New System.Drawing.Point(63, 344)
        Me.txtRampe.Name = "txtRampe"
        Me.txtRampe.Size = New System.Drawing.Size(53, 20)
        Me.txtRampe.TabIndex = 118
        Me.txtRampe.Text = "1"
        '
        'lbl100ms
        '
        Me.lbl100ms.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl100ms.Location = New System.Drawing.Point(252, 465)
        Me.lbl100ms.Name = "lbl100ms"
        Me.lbl100ms.Size = New System.Drawing.Size(42, 16)
        Me.lbl100ms.TabIndex = 130
        Me.lbl100ms.Text = "100 ms"
        '
        'lbl200ms
        '
        Me.lbl200ms.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl200ms.Location = New System.Drawing.Point(352, 465)
        Me.lbl200ms.Name = "lbl200ms"
        Me.lbl200ms.Size = New System.Drawing.Size(42, 16)
        Me.lbl200ms.TabIndex = 131
        Me.lbl200ms.Text = "200 ms"
        '
        'lbl300ms
        '
        Me.lbl300ms.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl300ms.Location = New System.Drawing.Point(452, 465)
        Me.lbl300ms.Name = "lbl300ms"
        Me.lbl300ms.Size = New System.Drawing.Size(42, 16)
        Me.lbl300ms.TabIndex = 132
        Me.lbl300ms.Text = "300 ms"
        '
        'lbl400ms
        '
        Me.lbl400ms.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl400ms.Location = New System.Drawing.Point(552, 466)
        Me.lbl400ms.Name = "lbl400ms"
        Me.lbl400ms.Size = New System.Drawing.Size(42, 16)
        Me.lbl400ms.TabIndex = 133
        Me.lbl400ms.Text = "400 ms"
        '
        'lbl500ms
        '
        Me.lbl500ms.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl500ms.Location = New System.Drawing.Point(652, 466)
        Me.lbl500ms.Name = "lbl500ms"
        Me.lbl500ms.Size = New System.Drawing.Size(42, 16)
        Me.lbl500ms.TabIndex = 134
        Me.lbl500ms.Text = "500 ms"
        '
        'lblYAchse
        '
        Me.lblYAchse.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblYAchse.Location = New System.Drawing.Point(159, 273)
        Me.lblYAchse.Name = "lblYAchse"
        Me.lblYAchse.Size = New System.Drawing.Size(34, 16)
        Me.lblYAchse.TabIndex = 135
        Me.lblYAchse.Text = "U/min"
        '
        'PictureBox1
        '
        Me.PictureBox1.Location = New System.Drawing.Point(169, 294)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(504, 167)
        Me.PictureBox1.TabIndex = 136
        Me.PictureBox1.TabStop = False
        '
        'lblUeberlastdauer
        '
        Me.lblUeberlastdauer.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUeberlastdauer.Location = New System.Drawing.Point(348, 38)
        Me.lblUeberlastdauer.Name = "lblUeberlastdauer"
        Me.lblUeberlastdauer.Size = New System.Drawing.Size(99, 16)
        Me.lblUeberlastdauer.TabIndex = 141
        Me.lblUeberlastdauer.Text = "Überlastdauer:"
        Me.lblUeberlastdauer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtUeberlastdauer
        '
        Me.txtUeberlastdauer.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUeberlastdauer.Location = New System.Drawing.Point(449, 36)
        Me.txtUeberlastdauer.Name = "txtUeberlastdauer"
        Me.txtUeberlastdauer.Size = New System.Drawing.Size(50, 20)
        Me.txtUeberlastdauer.TabIndex = 140
        Me.txtUeberlastdauer.Text = "1000"
        Me.txtUeberlastdauer.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cmdUeberlastÜbernehmen
        '
        Me.cmdUeberlastÜbernehmen.Location = New System.Drawing.Point(536, 26)
        Me.cmdUeberlastÜbernehmen.Name = "cmdUeberlastÜbernehmen"
        Me.cmdUeberlastÜbernehmen.Size = New System.Drawing.Size(104, 22)
        Me.cmdUeberlastÜbernehmen.TabIndex = 139
        Me.cmdUeberlastÜbernehmen.Text = "Übernehmen"
        '
        'lblUeberlastgrenze
        '
        Me.lblUeberlastgrenze.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUeberlastgrenze.Location = New System.Drawing.Point(348, 12)
        Me.lblUeberlastgrenze.Name = "lblUeberlastgrenze"
        Me.lblUeberlastgrenze.Size = New System.Drawing.Size(97, 16)
        Me.lblUeberlastgrenze.TabIndex = 138
        Me.lblUeberlastgrenze.Text = "Überlastgrenze:"
        Me.lblUeberlastgrenze.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtUeberlastgrenze
        '
        Me.txtUeberlastgrenze.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUeberlastgrenze.Location = New System.Drawing.Point(449, 10)
        Me.txtUeberlastgrenze.Name = "txtUeberlastgrenze"
        Me.txtUeberlastgrenze.Size = New System.Drawing.Size(50, 20)
        Me.txtUeberlastgrenze.TabIndex = 137
        Me.txtUeberlastgrenze.Text = "4"
        Me.txtUeberlastgrenze.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(502, 38)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(20, 16)
        Me.Label11.TabIndex = 142
        Me.Label11.Text = "s"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.WindowText
        Me.Label12.Location = New System.Drawing.Point(335, 9)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(2, 50)
        Me.Label12.TabIndex = 143
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(502, 12)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(20, 16)
        Me.Label5.TabIndex = 144
        Me.Label5.Text = "%"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmReglereinstellungen
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(712, 497)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.lblUeberlastdauer)
        Me.Controls.Add(Me.txtUeberlastdauer)
        Me.Controls.Add(Me.cmdUeberlastÜbernehmen)
        Me.Controls.Add(Me.lblUeberlastgrenze)
        Me.Controls.Add(Me.txtUeberlastgrenze)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblYAchse)
        Me.Controls.Add(Me.lbl500ms)
        Me.Controls.Add(Me.lbl400ms)
        Me.Controls.Add(Me.lbl300ms)
        Me.Controls.Add(Me.lbl200ms)
        Me.Controls.Add(Me.lbl100ms)
        Me.Controls.Add(Me.cmbRichtung)
        Me.Controls.Add(Me.lblRichtung)
        Me.Controls.Add(Me.lblRampe)
        Me.Controls.Add(Me.txtRampe)
        Me.Controls.Add(Me.lblEinheitMaximalfrequenz)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.txtMaximalfrequenz)
        Me.Controls.Add(Me.lblSchritte)
        Me.Controls.Add(Me.txtSchritte)
        Me.Controls.Add(Me.cmdLöschen)
        Me.Controls.Add(Me.cmdTest)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdAuslesen)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label68)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label66)
        Me.Controls.Add(Me.cmdPositionsreglerÜbernehmen)
        Me.Controls.Add(Me.cmdDrehzahlreglerÜbernehmen)
        Me.Controls.Add(Me.cmdStromreglerÜbernehmen)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.lblVorsteuerung)
        Me.Controls.Add(Me.txt_P_V)
        Me.Controls.Add(Me.lbl_P_P)
        Me.Controls.Add(Me.txt_P_P)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.lbl_D_I)
        Me.Controls.Add(Me.txt_D_I)
        Me.Controls.Add(Me.lbl_D_P)
        Me.Controls.Add(Me.txt_D_P)
        Me.Controls.Add(Me.lblIstwertglättung)
        Me.Controls.Add(Me.txtIstwertglättung)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lbl_I_I)
        Me.Controls.Add(Me.txt_I_I)
        Me.Controls.Add(Me.lbl_I_P)
        Me.Controls.Add(Me.txt_I_P)
        Me.Controls.Add(Me.lblStromgrenze)
        Me.Controls.Add(Me.txtStromgrenze)
        Me.Controls.Add(Me.lblPositionsregler)
        Me.Controls.Add(Me.lblDrehzahlregler)
        Me.Controls.Add(Me.lblStromregler)
        Me.Controls.Add(Me.lblEncoderstrichzahl)
        Me.Controls.Add(Me.txtEncoderstrichzahl)
        Me.Controls.Add(Me.cmdÜbernehmen)
        Me.Controls.Add(Me.lblPolpaarzahl)
        Me.Controls.Add(Me.txtPolpaarzahl)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmReglereinstellungen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Example-Drives"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
