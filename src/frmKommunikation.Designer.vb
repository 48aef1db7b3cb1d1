<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmKommunikation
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
		Me.lblPort = New System.Windows.Forms.Label
		Me.cmbPort = New System.Windows.Forms.ComboBox
		Me.cmdAbbrechen = New System.Windows.Forms.Button
		Me.cmdOK = New System.Windows.Forms.Button
		Me.SuspendLayout()
		'
		'lblPort
		'
		Me.lblPort.Location = New System.Drawing.Point(26, 30)
		Me.lblPort.Name = "lblPort"
		Me.lblPort.Size = New System.Drawing.Size(100, 18)
		Me.lblPort.TabIndex = 0
		Me.lblPort.Text = "Schnittstelle:"
		Me.lblPort.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'cmbPort
		'
		Me.cmbPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbPort.Location = New System.Drawing.Point(130, 28)
		Me.cmbPort.Name = "cmbPort"
		Me.cmbPort.Size = New System.Drawing.Size(90, 22)
		Me.cmbPort.TabIndex = 1
		'
		'cmdAbbrechen
		'
		Me.cmdAbbrechen.Location = New System.Drawing.Point(36, 84)
		Me.cmdAbbrechen.Name = "cmdAbbrechen"
		Me.cmdAbbrechen.Size = New System.Drawing.Size(98, 20)
		Me.cmdAbbrechen.TabIndex = 3
		Me.cmdAbbrechen.Text = "Abbrechen"
		'
		'cmdOK
		'
		Me.cmdOK.Location = New System.Drawing.Point(156, 84)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.Size = New System.Drawing.Size(98, 20)
		Me.cmdOK.TabIndex = 2
		Me.cmdOK.Text = "OK"
		'
		'frmKommunikation
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(290, 123)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.cmdAbbrechen)
		Me.Controls.Add(Me.cmbPort)
		Me.Controls.Add(Me.lblPort)
		Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmKommunikation"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Lanbenia-Munich"
		Me.ResumeLayout(False)
	End Sub
	Friend WithEvents lblPort As System.Windows.Forms.Label
	Friend WithEvents cmbPort As System.Windows.Forms.ComboBox
	Friend WithEvents cmdAbbrechen As System.Windows.Forms.Button
	Friend WithEvents cmdOK As System.Windows.Forms.Button
#End Region
End Class
