Partial Class frmMaschineneinstellungen
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmdAbbrechen As System.Windows.Forms.Button
    Friend WithEvents cmbEinheitStrecke As System.Windows.Forms.ComboBox
    Friend WithEvents cmbEinheitGeschwindigkeit As System.Windows.Forms.ComboBox
    Friend WithEvents cmbEinheitZähler As System.Windows.Forms.ComboBox
    Friend WithEvents txtUmkehrspiel As System.Windows.Forms.TextBox
    Friend WithEvents txtVorschubkonstante As System.Windows.Forms.TextBox
    Friend WithEvents chkGetriebeuntersetzung As System.Windows.Forms.CheckBox
    Friend WithEvents txtGetriebeuntersetzung As System.Windows.Forms.TextBox
    Friend WithEvents cmbMotorSchrittwinkel As System.Windows.Forms.ComboBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lblMotornummer As System.Windows.Forms.Label
    Friend WithEvents lblVorschubkonstanteEinheit As System.Windows.Forms.Label
    Friend WithEvents lblVorschubkonstante As System.Windows.Forms.Label
    Friend WithEvents lblgetriebeuntersetzungZu As System.Windows.Forms.Label
    Friend WithEvents lblMotorschrittwinkel As System.Windows.Forms.Label
    Friend WithEvents lblAnzeigeStrecke As System.Windows.Forms.Label
    Friend WithEvents lblAnzeigeGeschwindigkeit As System.Windows.Forms.Label
    Friend WithEvents lblAnzeigeZählerstand As System.Windows.Forms.Label
    Friend WithEvents lblUmkehrspiel As System.Windows.Forms.Label
    Friend WithEvents lblEinheitUmkehrspiel As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmMaschineneinstellungen))
        Me.lblAnzeigeStrecke = New System.Windows.Forms.Label
        Me.lblMotornummer = New System.Windows.Forms.Label
        Me.cmbEinheitStrecke = New System.Windows.Forms.ComboBox
        Me.cmbEinheitGeschwindigkeit = New System.Windows.Forms.ComboBox
        Me.lblAnzeigeGeschwindigkeit = New System.Windows.Forms.Label
        Me.cmbEinheitZähler = New System.Windows.Forms.ComboBox
        Me.lblAnzeigeZählerstand = New System.Windows.Forms.Label
        Me.lblUmkehrspiel = New System.Windows.Forms.Label
        Me.txtUmkehrspiel = New System.Windows.Forms.TextBox
        Me.lblEinheitUmkehrspiel = New System.Windows.Forms.Label
        Me.lblVorschubkonstanteEinheit = New System.Windows.Forms.Label
        Me.txtVorschubkonstante = New System.Windows.Forms.TextBox
        Me.lblVorschubkonstante = New System.Windows.Forms.Label
        Me.chkGetriebeuntersetzung = New System.Windows.Forms.CheckBox
        Me.txtGetriebeuntersetzung = New System.Windows.Forms.TextBox
        Me.lblgetriebeuntersetzungZu = New System.Windows.Forms.Label
        Me.cmbMotorSchrittwinkel = New System.Windows.Forms.ComboBox
        Me.lblMotorschrittwinkel = New System.Windows.Forms.Label
        Me.cmdAbbrechen = New System.Windows.Forms.Button
        Me.cmdOK = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblAnzeigeStrecke
        '
        Me.lblAnzeigeStrecke.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAnzeigeStrecke.Location = New System.Drawing.Point(16, 32)
        Me.lblAnzeigeStrecke.Name = "lblAnzeigeStrecke"
        Me.lblAnzeigeStrecke.Size = New System.Drawing.Size(168, 18)
        Me.lblAnzeigeStrecke.TabIndex = 0
        Me.lblAnzeigeStrecke.Text = "Anzeige der Wegstrecke in:"
        Me.lblAnzeigeStrecke.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMotornummer
        '
        Me.lblMotornummer.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMotornummer.Location = New System.Drawing.Point(90, 6)
        Me.lblMotornummer.Name = "lblMotornummer"
        Me.lblMotornummer.Size = New System.Drawing.Size(112, 20)
        Me.lblMotornummer.TabIndex = 1
        Me.lblMotornummer.Text = "Motor 1"
        Me.lblMotornummer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbEinheitStrecke
        '
        Me.cmbEinheitStrecke.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEinheitStrecke.Items.AddRange(New Object() {"Schritten", "Grad", "mm"})
        Me.cmbEinheitStrecke.Location = New System.Drawing.Point(186, 32)
        Me.cmbEinheitStrecke.Name = "cmbEinheitStrecke"
        Me.cmbEinheitStrecke.Size = New System.Drawing.Size(90, 22)
        Me.cmbEinheitStrecke.TabIndex = 2
        '
        'cmbEinheitGeschwindigkeit
        '
        Me.cmbEinheitGeschwindigkeit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEinheitGeschwindigkeit.Items.AddRange(New Object() {"Hz", "U/min", "mm/s"})
        Me.cmbEinheitGeschwindigkeit.Location = New System.Drawing.Point(186, 58)
        Me.cmbEinheitGeschwindigkeit.Name = "cmbEinheitGeschwindigkeit"
        Me.cmbEinheitGeschwindigkeit.Size = New System.Drawing.Size(90, 22)
        Me.cmbEinheitGeschwindigkeit.TabIndex = 4
        '
        'lblAnzeigeGeschwindigkeit
        '
        Me.lblAnzeigeGeschwindigkeit.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAnzeigeGeschwindigkeit.Location = New System.Drawing.Point(16, 58)
        Me.lblAnzeigeGeschwindigkeit.Name = "lblAnzeigeGeschwindigkeit"
        Me.lblAnzeigeGeschwindigkeit.Size = New System.Drawing.Size(168, 18)
        Me.lblAnzeigeGeschwindigkeit.TabIndex = 3
        Me.lblAnzeigeGeschwindigkeit.Text = "Anzeige der Geschwindigkeit in:"
        Me.lblAnzeigeGeschwindigkeit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbEinheitZähler
        '
        Me.cmbEinheitZähler.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEinheitZähler.Items.AddRange(New Object() {"Schritten", "Grad", "mm"})
        Me.cmbEinheitZähler.Location = New System.Drawing.Point(186, 84)
        Me.cmbEinheitZähler.Name = "cmbEinheitZähler"
        Me.cmbEinheitZähler.Size = New System.Drawing.Size(90, 22)
        Me.cmbEinheitZähler.TabIndex = 6
        '
        'lblAnzeigeZählerstand
        '
        Me.lblAnzeigeZählerstand.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAnzeigeZählerstand.Location = New System.Drawing.Point(16, 84)
        Me.lblAnzeigeZählerstand.Name = "lblAnzeigeZählerstand"
        Me.lblAnzeigeZählerstand.Size = New System.Drawing.Size(168, 18)
        Me.lblAnzeigeZählerstand.TabIndex = 5
        Me.lblAnzeigeZählerstand.Text = "Anzeige des Zählerstandes in:"
        Me.lblAnzeigeZählerstand.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblUmkehrspiel
        '
        Me.lblUmkehrspiel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUmkehrspiel.Location = New System.Drawing.Point(16, 112)
        Me.lblUmkehrspiel.Name = "lblUmkehrspiel"
        Me.lblUmkehrspiel.Size = New System.Drawing.Size(168, 18)
        Me.lblUmkehrspiel.TabIndex = 7
        Me.lblUmkehrspiel.Text = "Umkehrspiel:"
        Me.lblUmkehrspiel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtUmkehrspiel
        '
        Me.txtUmkehrspiel.Location = New System.Drawing.Point(186, 110)
        Me.txtUmkehrspiel.Name = "txtUmkehrspiel"
        Me.txtUmkehrspiel.Size = New System.Drawing.Size(52, 20)
        Me.txtUmkehrspiel.TabIndex = 8
        Me.txtUmkehrspiel.Text = "0"
        '
        'lblEinheitUmkehrspiel
        '
        Me.lblEinheitUmkehrspiel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEinheitUmkehrspiel.Location = New System.Drawing.Point(242, 112)
        Me.lblEinheitUmkehrspiel.Name = "lblEinheitUmkehrspiel"
        Me.lblEinheitUmkehrspiel.Size = New System.Drawing.Size(36, 18)
        Me.lblEinheitUmkehrspiel.TabIndex = 9
        Me.lblEinheitUmkehrspiel.Text = "Schr."
        Me.lblEinheitUmkehrspiel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblVorschubkonstanteEinheit
        '
        Me.lblVorschubkonstanteEinheit.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVorschubkonstanteEinheit.Location = New System.Drawing.Point(242, 136)
        Me.lblVorschubkonstanteEinheit.Name = "lblVorschubkonstanteEinheit"
        Me.lblVorschubkonstanteEinheit.Size = New System.Drawing.Size(46, 18)
        Me.lblVorschubkonstanteEinheit.TabIndex = 12
        Me.lblVorschubkonstanteEinheit.Text = "mm/U"
        Me.lblVorschubkonstanteEinheit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtVorschubkonstante
        '
        Me.txtVorschubkonstante.Location = New System.Drawing.Point(186, 134)
        Me.txtVorschubkonstante.Name = "txtVorschubkonstante"
        Me.txtVorschubkonstante.Size = New System.Drawing.Size(52, 20)
        Me.txtVorschubkonstante.TabIndex = 11
        Me.txtVorschubkonstante.Text = "0"
        '
        'lblVorschubkonstante
        '
        Me.lblVorschubkonstante.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVorschubkonstante.Location = New System.Drawing.Point(16, 136)
        Me.lblVorschubkonstante.Name = "lblVorschubkonstante"
        Me.lblVorschubkonstante.Size = New System.Drawing.Size(168, 18)
        Me.lblVorschubkonstante.TabIndex = 10
        Me.lblVorschubkonstante.Text = "Vorschubkonstante:"
        Me.lblVorschubkonstante.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkGetriebeuntersetzung
        '
        Me.chkGetriebeuntersetzung.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkGetriebeuntersetzung.Location = New System.Drawing.Point(38, 160)
        Me.chkGetriebeuntersetzung.Name = "chkGetriebeuntersetzung"
        Me.chkGetriebeuntersetzung.Size = New System.Drawing.Size(148, 16)
        Me.chkGetriebeuntersetzung.TabIndex = 13
        Me.chkGetriebeuntersetzung.Text = "  Getriebeuntersetzung:"
        Me.chkGetriebeuntersetzung.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtGetriebeuntersetzung
        '
        Me.txtGetriebeuntersetzung.Location = New System.Drawing.Point(186, 158)
        Me.txtGetriebeuntersetzung.Name = "txtGetriebeuntersetzung"
        Me.txtGetriebeuntersetzung.Size = New System.Drawing.Size(52, 20)
        Me.txtGetriebeuntersetzung.TabIndex = 14
        Me.txtGetriebeuntersetzung.Text = "1"
        '
        'lblgetriebeuntersetzungZu
        '
        Me.lblgetriebeuntersetzungZu.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblgetriebeuntersetzungZu.Location = New System.Drawing.Point(242, 160)
        Me.lblgetriebeuntersetzungZu.Name = "lblgetriebeuntersetzungZu"
        Me.lblgetriebeuntersetzungZu.Size = New System.Drawing.Size(36, 18)
        Me.lblgetriebeuntersetzungZu.TabIndex = 15
        Me.lblgetriebeuntersetzungZu.Text = ":1"
        Me.lblgetriebeuntersetzungZu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbMotorSchrittwinkel
        '
        Me.cmbMotorSchrittwinkel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMotorSchrittwinkel.Items.AddRange(New Object() {"0,9°/Schritt", "1,8°/Schritt", "3,75°/Schritt", "7,5°/Schritt", "15°/Schritt", "18°/Schritt"})
        Me.cmbMotorSchrittwinkel.Location = New System.Drawing.Point(186, 182)
        Me.cmbMotorSchrittwinkel.Name = "cmbMotorSchrittwinkel"
        Me.cmbMotorSchrittwinkel.Size = New System.Drawing.Size(90, 22)
        Me.cmbMotorSchrittwinkel.TabIndex = 17
        '
        'lblMotorschrittwinkel
        '
        Me.lblMotorschrittwinkel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMotorschrittwinkel.Location = New System.Drawing.Point(16, 182)
        Me.lblMotorschrittwinkel.Name = "lblMotorschrittwinkel"
        Me.lblMotorschrittwinkel.Size = New System.Drawing.Size(168, 18)
        Me.lblMotorschrittwinkel.TabIndex = 16
        Me.lblMotorschrittwinkel.Text = "Motorschrittwinkel:"
        Me.lblMotorschrittwinkel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdAbbrechen
        '
        Me.cmdAbbrechen.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAbbrechen.Location = New System.Drawing.Point(22, 232)
        Me.cmdAbbrechen.Name = "cmdAbbrechen"
        Me.cmdAbbrechen.Size = New System.Drawing.Size(114, 22)
        Me.cmdAbbrechen.TabIndex = 18
        Me.cmdAbbrechen.Text = "Abbrechen"
        '
        'cmdOK
        '
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.Location = New System.Drawing.Point(156, 232)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(114, 22)
        Me.cmdOK.TabIndex = 19
        Me.cmdOK.Text = "OK"
        '
        'frmMaschineneinstellungen
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(292, 273)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdAbbrechen)
        Me.Controls.Add(Me.cmbMotorSchrittwinkel)
        Me.Controls.Add(Me.lblMotorschrittwinkel)
        Me.Controls.Add(Me.lblgetriebeuntersetzungZu)
        Me.Controls.Add(Me.txtGetriebeuntersetzung)
        Me.Controls.Add(Me.chkGetriebeuntersetzung)
        Me.Controls.Add(Me.lblVorschubkonstanteEinheit)
        Me.Controls.Add(Me.txtVorschubkonstante)
        Me.Controls.Add(Me.lblVorschubkonstante)
        Me.Controls.Add(Me.lblEinheitUmkehrspiel)
        Me.Controls.Add(Me.txtUmkehrspiel)
        Me.Controls.Add(Me.lblUmkehrspiel)
        Me.Controls.Add(Me.cmbEinheitZähler)
        Me.Controls.Add(Me.lblAnzeigeZählerstand)
        Me.Controls.Add(Me.cmbEinheitGeschwindigkeit)
        Me.Controls.Add(Me.lblAnzeigeGeschwindigkeit)
        Me.Controls.Add(Me.cmbEinheitStrecke)
        Me.Controls.Add(Me.lblMotornummer)
        Me.Controls.Add(Me.lblAnzeigeStrecke)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMaschineneinstellungen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Lanbenia-Munich"
        Me.ResumeLayout(False)

    End Sub
End Class
