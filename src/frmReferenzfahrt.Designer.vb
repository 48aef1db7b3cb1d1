Partial Class frmReferenzfahrt
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

	'Note: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmReferenzfahrt))
        Me.lblTitel = New System.Windows.Forms.Label()
        Me.lblExtRef = New System.Windows.Forms.Label()
        Me.lblIntRef = New System.Windows.Forms.Label()
        Me.fraEndschaltertyp = New System.Windows.Forms.GroupBox()
        Me.btnSchließer = New System.Windows.Forms.RadioButton()
        Me.btnÖffner = New System.Windows.Forms.RadioButton()
        Me.fraExtRef = New System.Windows.Forms.GroupBox()
        Me.btnextRefFreiVor = New System.Windows.Forms.RadioButton()
        Me.btnextRefFreiRück = New System.Windows.Forms.RadioButton()
        Me.fraExtNorm = New System.Windows.Forms.GroupBox()
        Me.btnextNormStop = New System.Windows.Forms.RadioButton()
        Me.btnextNormFreiVor = New System.Windows.Forms.RadioButton()
        Me.btnextNormFreiRück = New System.Windows.Forms.RadioButton()
        Me.btnextNormdis = New System.Windows.Forms.RadioButton()
        Me.fraIntNorm = New System.Windows.Forms.GroupBox()
        Me.btnintNormStop = New System.Windows.Forms.RadioButton()
        Me.btnintNormFreiVor = New System.Windows.Forms.RadioButton()
        Me.btnintNormFreiRück = New System.Windows.Forms.RadioButton()
        Me.btnintNormDis = New System.Windows.Forms.RadioButton()
        Me.fraIntRef = New System.Windows.Forms.GroupBox()
        Me.btnintRefFreiVor = New System.Windows.Forms.RadioButton()
        Me.btnintRefFreiRück = New System.Windows.Forms.RadioButton()
        Me.cmdAbbrechen = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.fraEndschaltertyp.SuspendLayout()
        Me.fraExtRef.SuspendLayout()
        Me.fraExtNorm.SuspendLayout()
        Me.fraIntNorm.SuspendLayout()
        Me.fraIntRef.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTitel
        '
        Me.lblTitel.Font = New System.Drawing.Font("Arial", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitel.Location = New System.Drawing.Point(14, 4)
        Me.lblTitel.Name = "lblTitel"
        Me.lblTitel.Size = New System.Drawing.Size(426, 32)
        Me.lblTitel.TabIndex = 0
        Me.lblTitel.Text = "Einstellung der Referenzschalter für Motor 1"
        Me.lblTitel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblExtRef
        '
        Me.lblExtRef.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblExtRef.Location = New System.Drawing.Point(14, 44)
        Me.lblExtRef.Name = "lblExtRef"
        Me.lblExtRef.Size = New System.Drawing.Size(204, 32)
        Me.lblExtRef.TabIndex = 1
        Me.lblExtRef.Text = "externer Referenzschalter"
        Me.lblExtRef.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblIntRef
        '
        Me.lblIntRef.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIntRef.Location = New System.Drawing.Point(236, 44)
        Me.lblIntRef.Name = "lblIntRef"
        Me.lblIntRef.Size = New System.Drawing.Size(204, 32)
        Me.lblIntRef.TabIndex = 2
        Me.lblIntRef.Text = "interner Referenzschalter"
        Me.lblIntRef.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'fraEndschaltertyp
        '
        Me.fraEndschaltertyp.Controls.Add(Me.btnSchließer)
        Me.fraEndschaltertyp.Controls.Add(Me.btnÖffner)
        Me.fraEndschaltertyp.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraEndschaltertyp.Location = New System.Drawing.Point(14, 88)
        Me.fraEndschaltertyp.Name = "fraEndschaltertyp"
        Me.fraEndschaltertyp.Size = New System.Drawing.Size(204, 64)
        Me.fraEndschaltertyp.TabIndex = 3
        Me.fraEndschaltertyp.TabStop = False
        Me.fraEndschaltertyp.Text = "Typ"
        '
        'btnSchließer
        '
        Me.btnSchließer.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSchließer.Location = New System.Drawing.Point(16, 42)
        Me.btnSchließer.Name = "btnSchließer"
        Me.btnSchließer.Size = New System.Drawing.Size(172, 16)
        Me.btnSchließer.TabIndex = 1
        Me.btnSchließer.Text = "Schließer"
        '
        'btnÖffner
        '
        Me.btnÖffner.Checked = True
        Me.btnÖffner.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnÖffner.Location = New System.Drawing.Point(16, 22)
        Me.btnÖffner.Name = "btnÖffner"
        Me.btnÖffner.Size = New System.Drawing.Size(172, 16)
        Me.btnÖffner.TabIndex = 0
        Me.btnÖffner.TabStop = True
        Me.btnÖffner.Text = "Öffner"
        '
        'fraExtRef
        '
        Me.fraExtRef.Controls.Add(Me.btnextRefFreiVor)
        Me.fraExtRef.Controls.Add(Me.btnextRefFreiRück)
        Me.fraExtRef.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraExtRef.Location = New System.Drawing.Point(14, 160)
        Me.fraExtRef.Name = "fraExtRef"
        Me.fraExtRef.Size = New System.Drawing.Size(204, 64)
        Me.fraExtRef.TabIndex = 4
        Me.fraExtRef.TabStop = False
        Me.fraExtRef.Text = "Verhalten bei Referenzfahrt"
        '
        'btnextRefFreiVor
        '
        Me.btnextRefFreiVor.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnextRefFreiVor.Location = New System.Drawing.Point(16, 42)
        Me.btnextRefFreiVor.Name = "btnextRefFreiVor"
        Me.btnextRefFreiVor.Size = New System.Drawing.Size(172, 16)
        Me.btnextRefFreiVor.TabIndex = 1
        Me.btnextRefFreiVor.Text = "Freifahren Vorwärts"
        '
        'btnextRefFreiRück
        '
        Me.btnextRefFreiRück.Checked = True
        Me.btnextRefFreiRück.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnextRefFreiRück.Location = New System.Drawing.Point(16, 22)
        Me.btnextRefFreiRück.Name = "btnextRefFreiRück"
        Me.btnextRefFreiRück.Size = New System.Drawing.Size(172, 16)
        Me.btnextRefFreiRück.TabIndex = 0
        Me.btnextRefFreiRück.TabStop = True
        Me.btnextRefFreiRück.Text = "Freifahren Rückwärts"
        '
        'fraExtNorm
        '
        Me.fraExtNorm.Controls.Add(Me.btnextNormStop)
        Me.fraExtNorm.Controls.Add(Me.btnextNormFreiVor)
        Me.fraExtNorm.Controls.Add(Me.btnextNormFreiRück)
        Me.fraExtNorm.Controls.Add(Me.btnextNormdis)
        Me.fraExtNorm.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraExtNorm.Location = New System.Drawing.Point(14, 232)
        Me.fraExtNorm.Name = "fraExtNorm"
        Me.fraExtNorm.Size = New System.Drawing.Size(204, 106)
        Me.fraExtNorm.TabIndex = 5
        Me.fraExtNorm.TabStop = False
        Me.fraExtNorm.Text = "Verhalten im Normalbetrieb"
        '
        'btnextNormStop
        '
        Me.btnextNormStop.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnextNormStop.Location = New System.Drawing.Point(16, 82)
        Me.btnextNormStop.Name = "btnextNormStop"
        Me.btnextNormStop.Size = New System.Drawing.Size(172, 16)
        Me.btnextNormStop.TabIndex = 3
        Me.btnextNormStop.Text = "Stop"
        '
        'btnextNormFreiVor
        '
        Me.btnextNormFreiVor.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnextNormFreiVor.Location = New System.Drawing.Point(16, 62)
        Me.btnextNormFreiVor.Name = "btnextNormFreiVor"
        Me.btnextNormFreiVor.Size = New System.Drawing.Size(172, 16)
        Me.btnextNormFreiVor.TabIndex = 2
        Me.btnextNormFreiVor.Text = "Freifahren Vorwärts"
        '
        'btnextNormFreiRück
        '
        Me.btnextNormFreiRück.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnextNormFreiRück.Location = New System.Drawing.Point(16, 42)
        Me.btnextNormFreiRück.Name = "btnextNormFreiRück"
        Me.btnextNormFreiRück.Size = New System.Drawing.Size(172, 16)
        Me.btnextNormFreiRück.TabIndex = 1
        Me.btnextNormFreiRück.Text = "Freifahren Rückwärts"
        '
        'btnextNormdis
        '
        Me.btnextNormdis.Checked = True
        Me.btnextNormdis.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnextNormdis.Location = New System.Drawing.Point(16, 22)
        Me.btnextNormdis.Name = "btnextNormdis"
        Me.btnextNormdis.Size = New System.Drawing.Size(172, 16)
        Me.btnextNormdis.TabIndex = 0
        Me.btnextNormdis.TabStop = True
        Me.btnextNormdis.Text = "Disable"
        '
        'fraIntNorm
        '
        Me.fraIntNorm.Controls.Add(Me.btnintNormStop)
        Me.fraIntNorm.Controls.Add(Me.btnintNormFreiVor)
        Me.fraIntNorm.Controls.Add(Me.btnintNormFreiRück)
        Me.fraIntNorm.Controls.Add(Me.btnintNormDis)
        Me.fraIntNorm.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraIntNorm.Location = New System.Drawing.Point(236, 232)
        Me.fraIntNorm.Name = "fraIntNorm"
        Me.fraIntNorm.Size = New System.Drawing.Size(204, 106)
        Me.fraIntNorm.TabIndex = 7
        Me.fraIntNorm.TabStop = False
        Me.fraIntNorm.Text = "Verhalten im Normalbetrieb"
        '
        'btnintNormStop
        '
        Me.btnintNormStop.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnintNormStop.Location = New System.Drawing.Point(16, 82)
        Me.btnintNormStop.Name = "btnintNormStop"
        Me.btnintNormStop.Size = New System.Drawing.Size(172, 16)
        Me.btnintNormStop.TabIndex = 3
        Me.btnintNormStop.Text = "Stop"
        '
        'btnintNormFreiVor
        '
        Me.btnintNormFreiVor.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnintNormFreiVor.Location = New System.Drawing.Point(16, 62)
        Me.btnintNormFreiVor.Name = "btnintNormFreiVor"
        Me.btnintNormFreiVor.Size = New System.Drawing.Size(172, 16)
        Me.btnintNormFreiVor.TabIndex = 2
        Me.btnintNormFreiVor.Text = "Freifahren Vorwärts"
        '
        'btnintNormFreiRück
        '
        Me.btnintNormFreiRück.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnintNormFreiRück.Location = New System.Drawing.Point(16, 42)
        Me.btnintNormFreiRück.Name = "btnintNormFreiRück"
        Me.btnintNormFreiRück.Size = New System.Drawing.Size(172, 16)
        Me.btnintNormFreiRück.TabIndex = 1
        Me.btnintNormFreiRück.Text = "Freifahren Rückwärts"
        '
        'btnintNormDis
        '
        Me.btnintNormDis.Checked = True
        Me.btnintNormDis.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnintNormDis.Location = New System.Drawing.Point(16, 22)
        Me.btnintNormDis.Name = "btnintNormDis"
        Me.btnintNormDis.Size = New System.Drawing.Size(172, 16)
        Me.btnintNormDis.TabIndex = 0
        Me.btnintNormDis.TabStop = True
        Me.btnintNormDis.Text = "Disable"
        '
        'fraIntRef
        '
        Me.fraIntRef.Controls.Add(Me.btnintRefFreiVor)
        Me.fraIntRef.Controls.Add(Me.btnintRefFreiRück)
        Me.fraIntRef.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraIntRef.Location = New System.Drawing.Point(236, 160)
        Me.fraIntRef.Name = "fraIntRef"
        Me.fraIntRef.Size = New System.Drawing.Size(204, 64)
        Me.fraIntRef.TabIndex = 6
        Me.fraIntRef.TabStop = False
        Me.fraIntRef.Text = "Verhalten bei Referenzfahrt"
        '
        'btnintRefFreiVor
        '
        Me.btnintRefFreiVor.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnintRefFreiVor.Location = New System.Drawing.Point(16, 42)
        Me.btnintRefFreiVor.Name = "btnintRefFreiVor"
        Me.btnintRefFreiVor.Size = New System.Drawing.Size(172, 16)
        Me.btnintRefFreiVor.TabIndex = 1
        Me.btnintRefFreiVor.Text = "Freifahren Vorwärts"
        '
        'btnintRefFreiRück
        '
        Me.btnintRefFreiRück.Checked = True
        Me.btnintRefFreiRück.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnintRefFreiRück.Location = New System.Drawing.Point(16, 22)
        Me.btnintRefFreiRück.Name = "btnintRefFreiRück"
        Me.btnintRefFreiRück.Size = New System.Drawing.Size(172, 16)
        Me.btnintRefFreiRück.TabIndex = 0
        Me.btnintRefFreiRück.TabStop = True
        Me.btnintRefFreiRück.Text = "Freifahren Rückwärts"
        '
        'cmdAbbrechen
        '
        Me.cmdAbbrechen.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdAbbrechen.Location = New System.Drawing.Point(51, 350)
        Me.cmdAbbrechen.Name = "cmdAbbrechen"
        Me.cmdAbbrechen.Size = New System.Drawing.Size(130, 20)
        Me.cmdAbbrechen.TabIndex = 8
        Me.cmdAbbrechen.Text = "Abbrechen"
        '
        'cmdOK
        '
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.Location = New System.Drawing.Point(273, 350)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(130, 20)
        Me.cmdOK.TabIndex = 9
        Me.cmdOK.Text = "OK"
        '
        'frmReferenzfahrt
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(454, 385)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdAbbrechen)
        Me.Controls.Add(Me.fraIntNorm)
        Me.Controls.Add(Me.fraIntRef)
        Me.Controls.Add(Me.fraExtNorm)
        Me.Controls.Add(Me.fraExtRef)
        Me.Controls.Add(Me.fraEndschaltertyp)
        Me.Controls.Add(Me.lblIntRef)
        Me.Controls.Add(Me.lblExtRef)
        Me.Controls.Add(Me.lblTitel)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmReferenzfahrt"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Lanbenia-Munich"
        Me.fraEndschaltertyp.ResumeLayout(False)
        Me.fraExtRef.ResumeLayout(False)
        Me.fraExtNorm.ResumeLayout(False)
        Me.fraIntNorm.ResumeLayout(False)
        Me.fraIntRef.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
	Friend WithEvents cmdAbbrechen As System.Windows.Forms.Button
	Friend WithEvents lblTitel As System.Windows.Forms.Label
	Friend WithEvents btnSchließer As System.Windows.Forms.RadioButton
	Friend WithEvents btnÖffner As System.Windows.Forms.RadioButton
	Friend WithEvents btnextRefFreiVor As System.Windows.Forms.RadioButton
	Friend WithEvents btnextRefFreiRück As System.Windows.Forms.RadioButton
	Friend WithEvents btnextNormStop As System.Windows.Forms.RadioButton
	Friend WithEvents btnextNormFreiVor As System.Windows.Forms.RadioButton
	Friend WithEvents btnextNormFreiRück As System.Windows.Forms.RadioButton
	Friend WithEvents btnextNormdis As System.Windows.Forms.RadioButton
	Friend WithEvents btnintNormStop As System.Windows.Forms.RadioButton
	Friend WithEvents btnintNormFreiVor As System.Windows.Forms.RadioButton
	Friend WithEvents btnintNormFreiRück As System.Windows.Forms.RadioButton
	Friend WithEvents btnintNormDis As System.Windows.Forms.RadioButton
	Friend WithEvents btnintRefFreiVor As System.Windows.Forms.RadioButton
	Friend WithEvents btnintRefFreiRück As System.Windows.Forms.RadioButton
	Friend WithEvents cmdOK As System.Windows.Forms.Button
	Friend WithEvents fraEndschaltertyp As System.Windows.Forms.GroupBox
	Friend WithEvents fraIntNorm As System.Windows.Forms.GroupBox
	Friend WithEvents fraIntRef As System.Windows.Forms.GroupBox
	Friend WithEvents lblIntRef As System.Windows.Forms.Label
	Friend WithEvents Timer1 As System.Windows.Forms.Timer
	Friend WithEvents lblExtRef As System.Windows.Forms.Label
	Friend WithEvents fraExtRef As System.Windows.Forms.GroupBox
	Friend WithEvents fraExtNorm As System.Windows.Forms.GroupBox
End Class
