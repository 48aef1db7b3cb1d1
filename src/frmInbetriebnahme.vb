' Declares a Windows Forms form with its constructor, its disposal logic and fields for its
' labels, text boxes, combo boxes, buttons and timer, plus private fields for graphics, counters,
' frequencies and a stop flag. The constructor must run InitializeComponent before any control
' field is used, because that call is what assigns them. Dispose releases the component container
' only on explicit disposal and then hands over to the base form.
Imports VB = Microsoft.VisualBasic

Partial Public Class frmInbetriebnahme
    Inherits System.Windows.Forms.Form

#Region "Windows-Form-Designer-generierter Code "

    ''' <summary>
    ''' The base Form constructor runs first, then InitializeComponent fills the control fields;
    ''' until then each WithEvents field holds Nothing.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Dies ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

    End Sub

    'Das Formular überschreibt den Löschvorgang der Basisklasse Dispose.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The component container is released only when disposing is True; when called from a
        ' finalizer it is skipped.
        If disposing Then
            ' components can be Nothing, so this check keeps Dispose from throwing a
            ' NullReferenceException.
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' The base call runs in every case, after the container has been handled.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new object moves
    ''' those handlers to it.
    ''' </summary>
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cmdZurück As System.Windows.Forms.Button
    ''' <summary>
    ''' These labels are Public rather than Friend, so code outside the assembly can also reach
    ''' them.
    ''' </summary>
    Public WithEvents Label68 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtStreckeInb As System.Windows.Forms.TextBox
    Friend WithEvents txtStartfrequenzInb As System.Windows.Forms.TextBox
    Friend WithEvents txtMaximalfrequenzInb As System.Windows.Forms.TextBox
    Friend WithEvents txtRampeInb As System.Windows.Forms.TextBox
    Friend WithEvents txtPauseInb As System.Windows.Forms.TextBox
    Friend WithEvents cmdSchrittmodus As System.Windows.Forms.Button
    Friend WithEvents cmbSchrittmodus As System.Windows.Forms.ComboBox
    Friend WithEvents cmdPhasenstrom As System.Windows.Forms.Button
    Friend WithEvents cmbPhasenstrom As System.Windows.Forms.ComboBox
    Friend WithEvents cmdStromabsenkung As System.Windows.Forms.Button
    Friend WithEvents cmbStromabsenkung As System.Windows.Forms.ComboBox
    Friend WithEvents cmdInbetriebnahmeParameterÜbernehmen As System.Windows.Forms.Button
    Friend WithEvents cmdInbetriebnahmeStart As System.Windows.Forms.Button
    Friend WithEvents cmdInbetriebnahmeStop As System.Windows.Forms.Button
    Friend WithEvents cmdInbetriebnahmeEinstellungenÜbernhemen As System.Windows.Forms.Button
    ''' <summary>
    ''' Only Timer1 among the fields from here on is a WithEvents control; the rest start at zero,
    ''' False or Nothing until assigned.
    ''' </summary>
    Private Grafik As Graphics
    Private TimerCounter As Integer
    Private TestStop As Boolean
    Private Schritte As Double
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Private Pause As Integer
    Private Startfrequenz As Integer
    Private Maximalfrequenz As Integer
    Private Rampe As Integer
    Private Richtung As Integer
    Friend WithEvents cmbStartrichtungInb As System.Windows.Forms.ComboBox
    Friend WithEvents lblSchrittmodus As System.Windows.Forms.Label
    Friend WithEvents lblPhasenstrom As System.Windows.Forms.Label
    Friend WithEvents lblAbsenkung As System.Windows.Forms.Label
    Friend WithEvents lblMotornummer As System.Windows.Forms.Label
    Friend WithEvents lblEinheitVMin As System.Windows.Forms.Label
    Friend WithEvents lblEinheitVMax As System.Windows.Forms.Label
    Friend WithEvents lblProfilparameter As System.Windows.Forms.Label
    Friend WithEvents lblStrecke As System.Windows.Forms.Label
    Friend WithEvents lblEinheitStrecke As System.Windows.Forms.Label
    Friend WithEvents lblRampe As System.Windows.Forms.Label
    Friend WithEvents lblRichtung As System.Windows.Forms.Label
    Friend WithEvents lblPause As System.Windows.Forms.Label
#End Region
End Class
