' Handles the main menu's Exit and File-New commands. File-New writes defaults into the shared
' Motor array, where column 0 of each motor row holds motor-wide settings and columns 1 to 16 hold
' that motor's per-set values. It then resets the title and the selection to motor 1, set 1, and
' refreshes the form through MotorcheckAus and Motorwechsel.
Partial Public Class frmHauptmenue
    Inherits System.Windows.Forms.Form

#Region " Vom Windows Form Designer generierter Code "

#End Region

    Private Sub mnuBeenden_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBeenden.Click
        ' Close raises the form's closing events, so any closing handling still runs before the
        ' menu exits.
        Me.Close()
    End Sub

    Private Sub mnuDateiNeu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDateiNeu.Click
        Dim m As Integer, se As Integer

        ' Only motors 1 to 16 are reset and row 0 of the first index is left as is; Motor must
        ' reach index 16 in both dimensions or this loop throws.
        For m = 1 To 16
            Motor(m, 0).Steuerung = "PD4-I-V2"
            Motor(m, 0).Betriebsmodus = "P"
            Motor(m, 0).Schrittmodus = "Halbschritt"
            Motor(m, 0).Phasenstrom = 100
            Motor(m, 0).Stromabsenkung = 50
            Motor(m, 0).EinheitSchritte = "Schritte"
            Motor(m, 0).Vorschubkonstante = 0.0#
            Motor(m, 0).Untersetzung = 1.0#
            Motor(m, 0).Getriebe = False
            Motor(m, 0).EinheitGeschwindigkeit = "Hz"
            Motor(m, 0).EinheitPosition = "Schritte"
            Motor(m, 0).IstPosition = 0.0#
            Motor(m, 0).Endschaltertyp = "Öffner"
            Motor(m, 0).EndschalterverhaltenExt = "FreiRück"
            Motor(m, 0).EndschalterverhaltenInt = "FreiRück"
            Motor(m, 0).EndschalterverhaltenBetrExt = "Disable"
            Motor(m, 0).EndschalterverhaltenBetrInt = "Disable"
            Motor(m, 0).Umkehrspiel = 0
            Motor(m, 0).Schrittwinkel = 1.8
            Motor(m, 0).Synchronbetrieb = False
            Motor(m, 0).Stromgrenze = 100
            Motor(m, 0).Polpaarzahl = 4
            Motor(m, 0).Encoderstrichzahl = 1000
            Motor(m, 0).Istwertglättung = 4
            Motor(m, 0).I_P = 2
            Motor(m, 0).I_I = 2
            Motor(m, 0).D_P = 32
            Motor(m, 0).D_I = 25
            Motor(m, 0).P_P = 8
            Motor(m, 0).P_V = 100
            Motor(m, 0).Ueberlastgrenze = 100
            Motor(m, 0).Ueberlastdauer = 0
            ' Every set of every motor gets the same values, e.g. 400 steps, start frequency 400
            ' and maximum frequencies 1000 and 2000.
            For se = 1 To 16
                Motor(m, se).Positionierart = "R"
                Motor(m, se).Schritte = 400.0#
                Motor(m, se).Startfrequenz = 400
                Motor(m, se).Maximalfrequenz1 = 1000
                Motor(m, se).Maximalfrequenz2 = 2000
                Motor(m, se).Rampe = 1
                Motor(m, se).Richtung = "links"
                Motor(m, se).Richtungsumkehr = False
                Motor(m, se).ReferenzfahrtExt = False
                Motor(m, se).ReferenzfahrtInt = False
                Motor(m, se).Satzdurchgänge = 1
                Motor(m, se).Satzpause = 1.0#
            Next se
        Next m

        ' Any Language value other than "D" gets the English title.
        If Language = "D" Then Me.Text = "Lanbenia-Munich      Unbenannt.pdi" Else _
           Me.Text = "Lanbenia-Munich      unknown.pdi"
        ' The motor number is set before the label reads Motor with it, so the label shows motor
        ' 1's freshly reset controller.
        Motornummer = 1
        Satznummer = 1
        lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
        MotorcheckAus()
        ' Checked after MotorcheckAus, so motor 1's menu item ends up marked.
        mnuMotor1.Checked = True
        Motorwechsel()
    End Sub

End Class
