Partial Class frmSteuerung
#Region "Vom Windows Form-Designer generierter Code "
	Inherits System.Windows.Forms.Form

	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	'Das Formular überschreibt den Löschvorgang der Basisklasse und reinigt die Komponentenliste.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Wird vom Windows Form-Designer benötigt.
	Private components As System.ComponentModel.IContainer

	Friend WithEvents cmdOK As System.Windows.Forms.Button
	Friend WithEvents cmdAbbrechen As System.Windows.Forms.Button
	Friend WithEvents cmbSteuerung As System.Windows.Forms.ComboBox
	Friend WithEvents lblSteuerung As System.Windows.Forms.Label
	'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
	'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
	'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSteuerung))
        Me.cmdOK = New System.Windows.Forms.Button
        Me.cmdAbbrechen = New System.Windows.Forms.Button
        Me.cmbSteuerung = New System.Windows.Forms.ComboBox
        Me.lblSteuerung = New System.Windows.Forms.Label
        Me.cmdAuslesen = New System.Windows.Forms.Button
        Me.chkSynchronbetrieb = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(279, 48)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(96, 20)
        Me.cmdOK.TabIndex = 7
        Me.cmdOK.Text = "OK"
        '
        'cmdAbbrechen
        '
        Me.cmdAbbrechen.Location = New System.Drawing.Point(39, 48)
        Me.cmdAbbrechen.Name = "cmdAbbrechen"
        Me.cmdAbbrechen.Size = New System.Drawing.Size(96, 20)
        Me.cmdAbbrechen.TabIndex = 6
        Me.cmdAbbrechen.Text = "Abbrechen"
        '
        'cmbSteuerung
        '
        Me.cmbSteuerung.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSteuerung.Items.AddRange(New Object() {"PD4-I-V1", "PD4-I-V2", "SMCI21-1", "PD6-I", "DMCI62"})
        Me.cmbSteuerung.Location = New System.Drawing.Point(148, 11)
        Me.cmbSteuerung.Name = "cmbSteuerung"
        Me.cmbSteuerung.Size = New System.Drawing.Size(86, 21)
        Me.cmbSteuerung.TabIndex = 5
        '
        'lblSteuerung
        '
        Me.lblSteuerung.Location = New System.Drawing.Point(42, 11)
        Me.lblSteuerung.Name = "lblSteuerung"
        Me.lblSteuerung.Size = New System.Drawing.Size(102, 18)
        Me.lblSteuerung.TabIndex = 4
        Me.lblSteuerung.Text = "Steuerung:"
        Me.lblSteuerung.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmdAuslesen
        '
        Me.cmdAuslesen.Location = New System.Drawing.Point(159, 48)
        Me.cmdAuslesen.Name = "cmdAuslesen"
        Me.cmdAuslesen.Size = New System.Drawing.Size(96, 20)
        Me.cmdAuslesen.TabIndex = 8
        Me.cmdAuslesen.Text = "Auslesen"
        '
        'chkSynchronbetrieb
        '
        Me.chkSynchronbetrieb.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSynchronbetrieb.Location = New System.Drawing.Point(248, 12)
        Me.chkSynchronbetrieb.Name = "chkSynchronbetrieb"
        Me.chkSynchronbetrieb.Size = New System.Drawing.Size(148, 20)
        Me.chkSynchronbetrieb.TabIndex = 9
        Me.chkSynchronbetrieb.Text = "Synchronbetrieb"
        '
        'frmSteuerung
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(414, 77)
        Me.Controls.Add(Me.chkSynchronbetrieb)
        Me.Controls.Add(Me.cmdAuslesen)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdAbbrechen)
        Me.Controls.Add(Me.cmbSteuerung)
        Me.Controls.Add(Me.lblSteuerung)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSteuerung"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Lanbenia-Munich"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdAuslesen As System.Windows.Forms.Button
    Friend WithEvents chkSynchronbetrieb As System.Windows.Forms.CheckBox
#End Region
End Class
