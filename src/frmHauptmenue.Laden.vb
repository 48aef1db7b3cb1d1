' Main menu form of a motor-control program that holds motor parameter sets and a travel graphic.
' On load it fills the shared Motor array with defaults, draws the graphic, and reads the stored
' serial port and language, or opens the communication form if no port is stored. Each menu
' handler opens another form and hides this one. Load, OnPaint and MotorInit share the flags
' GrafikNeu and NeuBerechnen, and MotorInit only does work while NeuBerechnen is True.
Option Explicit On
Option Strict On



Partial Public Class frmHauptmenue
    Inherits System.Windows.Forms.Form

#Region "Vom Windows Form Designer generierter Code "
    ''' <summary>
    ''' Creates the form on first access, and again after the previous one was disposed.
    ''' InitializingInstance is True only while the constructor runs.
    ''' </summary>
    Public Shared Property DefInstance() As frmHauptmenue
        Get

            ' A disposed form cannot be shown again, so a new instance replaces it.
            If FormDefInstance Is Nothing OrElse FormDefInstance.IsDisposed Then
                InitializingInstance = True
                FormDefInstance = New frmHauptmenue()
                InitializingInstance = False
            End If
            Return FormDefInstance
        End Get
        Set(ByVal Value As frmHauptmenue)
            ' Stores the value without checks; assigning Nothing makes the next Get build a new
            ' form.
            FormDefInstance = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' GrafikNeu is set before drawing so every repaint, such as after moving the window, redraws
    ''' the graphic; the base call comes afterwards, so Paint handlers run after it.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        '----------------------------------------------------------------------------
        'Dient Zum Zeichnen der Grafik beim Start und Verschieben des Hauptmenüs
        '----------------------------------------------------------------------------
        GrafikNeu = True
        Streckengrafik_zeichnen()
        MyBase.OnPaint(e)
    End Sub


    Private Sub mnuModuladresse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuModuladresse.Click
        '------------------------------------------------------------------------------------------
        'Falls Hauptmenü angezeigt wird dann wird als nächstes das Frormular frmModuladresse
        'angezeigt
        '------------------------------------------------------------------------------------------
        If (Language = "D") Then
            ' German prompt; Cancel leaves the menu as it is.
            Select Case MessageBox.Show("Achtung, es darf nur ein Modul angeschlossen sein!", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)
                Case DialogResult.Cancel
                    Return
                Case DialogResult.OK
                    Dim frmModuladresse As New frmModuladresse
                    frmModuladresse.Show()
                    ' The menu is hidden rather than closed, so this form instance and its state
                    ' stay alive.
                    Visible = False
            End Select
        Else
            ' English prompt; the empty Cancel case ends the Sub with the same effect as the
            ' Return in the German branch.
            Select Case MessageBox.Show("Attention, only one module may be connected!", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation)
                Case DialogResult.Cancel
                Case DialogResult.OK
                    Dim frmModuladresse As New frmModuladresse
                    frmModuladresse.Show()
                    Visible = False
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Like the other menu handlers, this makes a new form on every click and hides the menu;
    ''' nothing in this file shows the menu again.
    ''' </summary>
    Private Sub mnuInbetriebnahme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuInbetriebnahme.Click
        '---------------------------------------------------------------------------------------------------------------------------
        'zeigt das Formular frmInbetriebnahme an, Es dient als Einstieg um mit der Pdx-I Karte zu arbeiten
        '---------------------------------------------------------------------------------------------------------------------------

        Dim frmInbetriebnahme As New frmInbetriebnahme
        frmInbetriebnahme.Show()
        Visible = False
    End Sub

    Private Sub mnuMaschineneinstellungen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMaschineneinstellungen.Click
        '--------------------------------------------------------------------------------------------------
        'Es wird das Formular frmMaschineneinstellungen angezeigt, in dem es möglich ist, alle
        'Maschineneigenschaften einzugeben und zu verändern
        '--------------------------------------------------------------------------------------------------
        Dim frmMaschineneinstellungen As New frmMaschineneinstellungen
        frmMaschineneinstellungen.Show()
        Visible = False
    End Sub
    Private Sub mnuCommPort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCommPort.Click
        '--------------------------------------------------------------------------------------------------
        'Es wird das Formular frmKommunikation angezeigt, in dem es möglich ist, die
        'Kommunikationseinstellungen vorzunehmen
        '--------------------------------------------------------------------------------------------------
        Dim frmKommunikation As New frmKommunikation
        frmKommunikation.Show()
        Visible = False
    End Sub

    Private Sub mnuEinstellungenReferenzfahrt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEinstellungenReferenzfahrt.Click
        '--------------------------------------------------------------------------------------------------------------
        'Weiterleitung an ein neues Formular über das die Referenzfahrteinstellungen vorgenommen werden können
        '---------------------------------------------------------------------------------------------------------------
        Dim frmReferenzfahrt As New frmReferenzfahrt
        frmReferenzfahrt.Show()
        Visible = False
    End Sub
    ''' <summary>
    ''' Order matters: motor data must exist before the first drawing, and port and language are
    ''' settled before Oberfläche_anzeigen builds the display.
    ''' </summary>
    Private Sub frmHauptmenue_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '---------------------------------------------------------------------------------------------
        'Nach der Initialisierung wird geprüft, ob schon ein Port definiert wurde; Falls ja, wird 
        'dieser Port übernommen. Dann wird das Formular gestartet.
        '---------------------------------------------------------------------------------------------

        Dim sPort As String
        Dim frmKommunikation As frmKommunikation

        ' GrafikNeu stays False while the motor data is built and becomes True just before the
        ' first drawing.
        GrafikNeu = False
        Motornummer = 1
        Satznummer = 1
        ' MotorInit returns at once unless NeuBerechnen is True, so the flag is raised around the
        ' call and cleared after it.
        NeuBerechnen = True
        MotorInit()
        NeuBerechnen = False
        ' Selects motor 1, record 1 for the first drawing.
        Motornummer = 1
        Satznummer = 1
        cmbRichtung.Text = "rechts"
        GrafikNeu = True

        Streckengrafik_zeichnen()

        NeuBerechnen = True

        ' With no stored port, the menu is hidden and the communication form opens modally, so
        ' Load waits until it closes; the language is not read on this path.
        If Not Portnummer_Vorhanden() Then
            'Formular zur Komm. anzeigen
            frmKommunikation = New frmKommunikation
            Visible = False
            frmKommunikation.ShowDialog()
        Else
            sPort = Portnummer_lesen()
            ' CInt throws if the stored port text is not numeric.
            Com.Port = CInt(sPort)

            'Language holen
            Language = Language_lesen()
            ' "-" counts as no saved language; German is stored and used as the default.
            If (Language = "-") Then
                Language_speichern("D")
                Language = "D"
            End If
        End If
        cmbRichtung.Text = "links"
        Text = "Lanbenia-Munich      " & "Unbenannt.pdi"
        Oberfläche_anzeigen()


        mnuReglereinstellungen.Enabled = False
    End Sub

    ''' <summary>
    ''' Motor is indexed by motor 1 to 16 and by 0 to 16 in the second index. Index 0 holds the
    ''' motor-wide settings and 1 to 16 hold the per-record motion values. All entries are created
    ''' before either pass sets properties. Nothing runs unless NeuBerechnen is True.
    ''' </summary>
    Private Sub MotorInit()
        If NeuBerechnen = False Then Return
        Dim imot As Integer
        Dim isatz As Integer
        For imot = 1 To 16
            For isatz = 0 To 16
                Motor(imot, isatz) = New clsMotor
            Next
        Next
        For imot = 1 To 16
            With Motor(imot, 0)
                .Steuerung = "PD4-I-V2"
                .Betriebsmodus = "P"

                .Schrittmodus = "Halbschritt"

                .Phasenstrom = 100
                .Stromabsenkung = 50

                .EinheitSchritte = "Schritte"
                .Vorschubkonstante = 0
                .Untersetzung = 1
                .Getriebe = False

                .EinheitGeschwindigkeit = "Hz"

                .EinheitPosition = "Schritte"
                .IstPosition = 0

                .Endschaltertyp = "Öffner"
                .EndschalterverhaltenExt = "FreiRück"
                .EndschalterverhaltenInt = "FreiRück"
                .EndschalterverhaltenBetrExt = "Disable"
                .EndschalterverhaltenBetrInt = "Disable"
                .Umkehrspiel = 0
                ' If the step angle is in degrees, 1.8 gives 200 full steps per turn, or 400 half
                ' steps in the half-step mode set above.
                .Schrittwinkel = 1.8
                .Synchronbetrieb = False
                .Stromgrenze = 100
                .Polpaarzahl = 4
                .Encoderstrichzahl = 1000
                .Istwertglättung = 4
                .I_P = 2
                .I_I = 2
                .D_P = 32
                .D_I = 25
                .P_P = 8
                .P_V = 100
                .Ueberlastgrenze = 100
                .Ueberlastdauer = 0

            End With
            For isatz = 1 To 16
                ' Every record of every motor gets the same motion defaults.
                With Motor(imot, isatz)
                    .Positionierart = "R"
                    ' With half steps of 0.9 degrees, 400 steps make one full turn: 400 × 0.9 =
                    ' 360.
                    .Schritte = 400

                    .Startfrequenz = 400
                    .Maximalfrequenz1 = 1000
                    .Maximalfrequenz2 = 2000
                    ' At 1 Hz/ms, a linear climb from the 400 Hz start frequency to 1000 Hz takes
                    ' 600 ms.
                    .Rampe = 1   'Hz/ms
                    .Richtung = "links"
                    .Richtungsumkehr = False
                    .ReferenzfahrtExt = False
                    .ReferenzfahrtInt = False
                    .Satzdurchgänge = 1
                    .Satzpause = 1
                End With
            Next
        Next
    End Sub
End Class
