' Declares a Windows Forms dialog's controls and state: ten text boxes with labels, four apply
' buttons, a read-out button and an OK button. It also holds an Integer field named after each
' text box plus two more, three Boolean flags, a 5001-element Double array with a counter and a
' maximum, and a Graphics and a Bitmap. The constructor and Dispose are the only code that runs
' here, and nothing shown links the fields to the controls.
Partial Public Class frmReglereinstellungen
    Inherits System.Windows.Forms.Form
    Friend WithEvents cmdÜbernehmen As System.Windows.Forms.Button
    Friend WithEvents txtPolpaarzahl As System.Windows.Forms.TextBox
    Friend WithEvents txtEncoderstrichzahl As System.Windows.Forms.TextBox
    Friend WithEvents lblStromregler As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtStromgrenze As System.Windows.Forms.TextBox
    Friend WithEvents txt_I_P As System.Windows.Forms.TextBox
    Friend WithEvents txt_I_I As System.Windows.Forms.TextBox
    Friend WithEvents txt_D_I As System.Windows.Forms.TextBox
    Friend WithEvents txt_D_P As System.Windows.Forms.TextBox
    Friend WithEvents txtIstwertglättung As System.Windows.Forms.TextBox
    Friend WithEvents txt_P_P As System.Windows.Forms.TextBox
    Friend WithEvents txt_P_V As System.Windows.Forms.TextBox
    Public WithEvents Label66 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents Label68 As System.Windows.Forms.Label
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents cmdStromreglerÜbernehmen As System.Windows.Forms.Button
    Friend WithEvents cmdDrehzahlreglerÜbernehmen As System.Windows.Forms.Button
    Friend WithEvents cmdPositionsreglerÜbernehmen As System.Windows.Forms.Button
    Friend WithEvents cmdAuslesen As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents lblPolpaarzahl As System.Windows.Forms.Label
    Friend WithEvents lblEncoderstrichzahl As System.Windows.Forms.Label
    Friend WithEvents lblDrehzahlregler As System.Windows.Forms.Label
    Friend WithEvents lblPositionsregler As System.Windows.Forms.Label
    Friend WithEvents lblStromgrenze As System.Windows.Forms.Label
    Friend WithEvents lbl_I_P As System.Windows.Forms.Label
    Friend WithEvents lbl_I_I As System.Windows.Forms.Label
    Friend WithEvents lbl_D_I As System.Windows.Forms.Label
    Friend WithEvents lbl_D_P As System.Windows.Forms.Label
    Friend WithEvents lblIstwertglättung As System.Windows.Forms.Label
#Region " Vom Windows Form-Designer generierter Code "
    ''' <summary>
    ''' MyBase.New runs the Form constructor before InitializeComponent is called, and every
    ''' WithEvents control field stays Nothing until something assigns it.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()
        'Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    'Die Form überschreibt den Löschvorgang der Basisklasse.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only on an explicit Dispose call. On the finalizer path it is False,
        ' and managed objects such as the container must not be touched then.
        If disposing Then
            ' The container can be Nothing when no component was ever added to it, so checking
            ' first avoids a null reference.
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' This call runs in both paths so the base Form always releases its own window handle and
        ' child controls.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

#End Region

    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label

    Dim gr As Graphics
    Dim GrafikNeuZeichnen As Boolean
    Dim ErsteWerte As Boolean
    Dim iPolpaarzahl As Integer
    Dim iStromgrenze As Integer
    Dim iEncoderstrichzahl As Integer
    Dim iIstwertglättung As Integer
    Dim Time As Boolean
    Dim i_I_P As Integer
    Dim i_I_I As Integer
    Dim i_D_P As Integer
    Dim i_D_I As Integer
    Dim i_P_P As Integer
    Dim i_P_V As Integer
    ''' <summary>
    ''' In Visual Basic the bound is the highest index, so this array holds 5001 Doubles, indexes 0
    ''' through 5000.
    ''' </summary>
    Dim Drehzahl(5000) As Double
    Dim Grafikzähler As Integer
    Dim Höchstwert As Double
    Dim iUeberlastgrenze As Integer
    Dim iUeberlastdauer As Integer

    Dim b As Bitmap

End Class
