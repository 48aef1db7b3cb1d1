' Declares the main menu form's menu items with event wiring, plus private state: a path string,
' two Graphics drawing surfaces, a Boolean flag, a class-wide reference to a form of this type and
' a class-wide flag.
Option Strict Off
Option Explicit On
Partial Public Class frmHauptmenue
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	''' <summary>
	''' WithEvents lets methods attach to each menu item's events through Handles clauses, and
	''' assigning a new item to the field moves those handlers to it.
	''' </summary>
	Friend WithEvents mnuInbetriebnahme As System.Windows.Forms.MenuItem
	Friend WithEvents mnuMaschineneinstellungen As System.Windows.Forms.MenuItem
	Friend WithEvents mnuCommPort As System.Windows.Forms.MenuItem
	Friend WithEvents mnuEinstellungenReferenzfahrt As System.Windows.Forms.MenuItem
	Friend WithEvents mnuPosition As System.Windows.Forms.MenuItem
	Friend WithEvents mnuDrehzahl As System.Windows.Forms.MenuItem
	Friend WithEvents mnuFlagposition As System.Windows.Forms.MenuItem
	Friend WithEvents mnuTaktRichtung As System.Windows.Forms.MenuItem
	Friend WithEvents mnuMotor16 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuMotor15 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuMotor14 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuMotor13 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuMotor12 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuMotor11 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuMotor10 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuMotor9 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuMotor8 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuMotor7 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuMotor6 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuMotor5 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuMotor4 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuMotor As System.Windows.Forms.MenuItem
	Friend WithEvents mnuMotor1 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuMotor2 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuMotor3 As System.Windows.Forms.MenuItem
#End Region

	Private Pfad As String
	''' <summary>
	''' Graphics wraps an unmanaged GDI+ handle, so each one kept here should be disposed once the
	''' form stops drawing with it.
	''' </summary>
	Private Grafik As System.Drawing.Graphics
	Private gStrecke As System.Drawing.Graphics
	Private Time As Boolean
	''' <summary>
	''' Shared, so one value is held for the whole class and seen by every form instance.
	''' </summary>
	Private Shared FormDefInstance As frmHauptmenue
	Private Shared InitializingInstance As Boolean
	'Für den Windows Form-Designer erforderlich
	Private components As System.ComponentModel.IContainer
End Class
