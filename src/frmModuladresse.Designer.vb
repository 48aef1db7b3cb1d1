<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmModuladresse
#Region "Windows Form Designer generated code "
	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Private components As System.ComponentModel.IContainer
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmModuladresse))
		Me.lblÜberschrift1 = New System.Windows.Forms.Label
		Me.lblÜberschrift2 = New System.Windows.Forms.Label
		Me.lblModulnummer = New System.Windows.Forms.Label
		Me.cmbMotoradresse = New System.Windows.Forms.ComboBox
		Me.cmdMotoradresseAuslesen = New System.Windows.Forms.Button
		Me.cmdAbbrechen = New System.Windows.Forms.Button
		Me.cmdMotoradresseOK = New System.Windows.Forms.Button
		Me.SuspendLayout()
		'
		'lblÜberschrift1
		'
		Me.lblÜberschrift1.Font = New System.Drawing.Font("Arial", 9.75!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblÜberschrift1.ForeColor = System.Drawing.Color.Blue
		Me.lblÜberschrift1.Location = New System.Drawing.Point(26, 16)
		Me.lblÜberschrift1.Name = "lblÜberschrift1"
		Me.lblÜberschrift1.Size = New System.Drawing.Size(236, 22)
		Me.lblÜberschrift1.TabIndex = 0
		Me.lblÜberschrift1.Text = "Einstellung der Moduladresse"
		Me.lblÜberschrift1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblÜberschrift2
		'
		Me.lblÜberschrift2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblÜberschrift2.ForeColor = System.Drawing.Color.Blue
		Me.lblÜberschrift2.Location = New System.Drawing.Point(28, 40)
		Me.lblÜberschrift2.Name = "lblÜberschrift2"
		Me.lblÜberschrift2.Size = New System.Drawing.Size(232, 20)
		Me.lblÜberschrift2.TabIndex = 1
		Me.lblÜberschrift2.Text = "(nur ein Modul anschließen!)"
		Me.lblÜberschrift2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblModulnummer
		'
		Me.lblModulnummer.Location = New System.Drawing.Point(26, 74)
		Me.lblModulnummer.Name = "lblModulnummer"
		Me.lblModulnummer.Size = New System.Drawing.Size(82, 18)
		Me.lblModulnummer.TabIndex = 2
		Me.lblModulnummer.Text = "Modul Nr.:"
		Me.lblModulnummer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'cmbMotoradresse
		'
		Me.cmbMotoradresse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbMotoradresse.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7", "8", "9", "10", "11", "12", "13", "14", "15", "16"})
		Me.cmbMotoradresse.Location = New System.Drawing.Point(110, 72)
		Me.cmbMotoradresse.Name = "cmbMotoradresse"
		Me.cmbMotoradresse.Size = New System.Drawing.Size(56, 22)
		Me.cmbMotoradresse.TabIndex = 3
		'
		'cmdMotoradresseAuslesen
		'
		Me.cmdMotoradresseAuslesen.Location = New System.Drawing.Point(176, 74)
		Me.cmdMotoradresseAuslesen.Name = "cmdMotoradresseAuslesen"
		Me.cmdMotoradresseAuslesen.Size = New System.Drawing.Size(88, 20)
		Me.cmdMotoradresseAuslesen.TabIndex = 4
		Me.cmdMotoradresseAuslesen.Text = "Auslesen"
		'
		'cmdAbbrechen
		'
		Me.cmdAbbrechen.Location = New System.Drawing.Point(36, 134)
		Me.cmdAbbrechen.Name = "cmdAbbrechen"
		Me.cmdAbbrechen.Size = New System.Drawing.Size(98, 20)
		Me.cmdAbbrechen.TabIndex = 5
		Me.cmdAbbrechen.Text = "Abbrechen"
		'
		'cmdMotoradresseOK
		'
		Me.cmdMotoradresseOK.Location = New System.Drawing.Point(156, 134)
		Me.cmdMotoradresseOK.Name = "cmdMotoradresseOK"
		Me.cmdMotoradresseOK.Size = New System.Drawing.Size(98, 20)
		Me.cmdMotoradresseOK.TabIndex = 6
		Me.cmdMotoradresseOK.Text = "OK"
		'
		'frmModuladresse
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(290, 173)
		Me.Controls.Add(Me.cmdMotoradresseOK)
		Me.Controls.Add(Me.cmdAbbrechen)
		Me.Controls.Add(Me.cmdMotoradresseAuslesen)
		Me.Controls.Add(Me.cmbMotoradresse)
		Me.Controls.Add(Me.lblModulnummer)
		Me.Controls.Add(Me.lblÜberschrift2)
		Me.Controls.Add(Me.lblÜberschrift1)
		Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmModuladresse"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Lanbenia-Munich"
		Me.ResumeLayout(False)
	End Sub
	Friend WithEvents cmdAbbrechen As System.Windows.Forms.Button
	Friend WithEvents cmbMotoradresse As System.Windows.Forms.ComboBox
	Friend WithEvents cmdMotoradresseAuslesen As System.Windows.Forms.Button
	Friend WithEvents cmdMotoradresseOK As System.Windows.Forms.Button
	Friend WithEvents lblModulnummer As System.Windows.Forms.Label
	Friend WithEvents lblÜberschrift1 As System.Windows.Forms.Label
	Friend WithEvents lblÜberschrift2 As System.Windows.Forms.Label
#End Region
End Class
