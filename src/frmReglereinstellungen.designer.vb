Partial Class frmReglereinstellungen
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblVorsteuerung As System.Windows.Forms.Label
    Friend WithEvents lbl_P_P As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmdTest As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents cmdLöschen As System.Windows.Forms.Button
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents lblEinheitMaximalfrequenz As System.Windows.Forms.Label
    Friend WithEvents lblSchritte As System.Windows.Forms.Label
    Friend WithEvents txtSchritte As System.Windows.Forms.TextBox
    Friend WithEvents txtMaximalfrequenz As System.Windows.Forms.TextBox
    Friend WithEvents cmbRichtung As System.Windows.Forms.ComboBox
    Friend WithEvents lblRichtung As System.Windows.Forms.Label
    Friend WithEvents lblRampe As System.Windows.Forms.Label
    Friend WithEvents txtRampe As System.Windows.Forms.TextBox
    Friend WithEvents lblYAchse As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lbl100ms As System.Windows.Forms.Label
    Friend WithEvents lbl200ms As System.Windows.Forms.Label
    Friend WithEvents lbl300ms As System.Windows.Forms.Label
    Friend WithEvents lbl400ms As System.Windows.Forms.Label
    Friend WithEvents lbl500ms As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblUeberlastdauer As System.Windows.Forms.Label
    Friend WithEvents lblUeberlastgrenze As System.Windows.Forms.Label
    Friend WithEvents txtUeberlastdauer As System.Windows.Forms.TextBox
    Friend WithEvents txtUeberlastgrenze As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmdUeberlastÜbernehmen As System.Windows.Forms.Button
End Class
