' Builds the main menu form, recording the first qualifying instance as the shared default
' instance before the designer controls are created, and releases its designer components when
' disposed.
Partial Public Class frmHauptmenue
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        ' Only the first qualifying instance is stored; any later instance leaves FormDefInstance
        ' unchanged.
        If FormDefInstance Is Nothing Then
            If InitializingInstance Then
                FormDefInstance = Me
            Else
                Try
                    ' Without the InitializingInstance flag, the form still becomes the default
                    ' when its own type declares the program entry point; if the assembly has no
                    ' entry point, the lookup throws and the empty Catch lets construction
                    ' continue.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If

        'Dieser Aufruf ist f? den Windows Form-Designer erforderlich.
        InitializeComponent()

        'F?gen Sie alle Initialisierungen nach dem Aufruf InitializeComponent() hinzu.

    End Sub

    'Das Formular überschreibt den Löschvorgang der Basisklasse, um Komponenten zu bereinigen.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are released only on explicit disposal, not during finalization; the base
        ' call runs in both cases.
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region "COM-Schnittstelle"

#End Region

    Public WithEvents Line1 As System.Windows.Forms.Label
    Public WithEvents Label62 As System.Windows.Forms.Label
    Public WithEvents Label63 As System.Windows.Forms.Label
    Public WithEvents Label64 As System.Windows.Forms.Label
    Public WithEvents Label65 As System.Windows.Forms.Label
    Public WithEvents Label66 As System.Windows.Forms.Label
    Public WithEvents Label67 As System.Windows.Forms.Label
    Public WithEvents Label68 As System.Windows.Forms.Label

End Class
