Option Strict Off
Option Explicit On
Public Class frmInfo
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Builds the dialog in code rather than through a designer method, so lblInfo and cmdOK must
	''' be created before their properties are set below.
	''' </summary>
	Public Sub New()
		MyBase.New()
		Me.lblInfo = New System.Windows.Forms.Label
		Me.cmdOK = New System.Windows.Forms.Button
		Me.lblInfo.Location = New System.Drawing.Point(20, 20)
		Me.lblInfo.Size = New System.Drawing.Size(250, 40)
		' The second line comes from Application.ProductVersion, so it follows the assembly's
		' version without any edit to this form.
		Me.lblInfo.Text = "Lanbenia-Munich" & vbCrLf & "Version " & Application.ProductVersion
		Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.cmdOK.Location = New System.Drawing.Point(96, 76)
		Me.cmdOK.Size = New System.Drawing.Size(98, 20)
		Me.cmdOK.Text = "OK"
		Me.ClientSize = New System.Drawing.Size(290, 113)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.lblInfo)
		Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Lanbenia-Munich"
	End Sub
	Friend WithEvents lblInfo As System.Windows.Forms.Label
	Friend WithEvents cmdOK As System.Windows.Forms.Button

	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		Me.Close()
	End Sub

	''' <summary>
	''' Runs on every close, whether by OK or the title bar, so the main menu form becomes visible
	''' again either way.
	''' </summary>
	Private Sub frmInfo_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
		'Hauptmenü einblenden
		frmHauptmenue.DefInstance.Visible = True
	End Sub
End Class
