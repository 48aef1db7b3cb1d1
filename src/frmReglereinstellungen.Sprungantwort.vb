' Runs a step-response test on a motor over a serial port and plots the recorded speed curve, and
' also colors input fields by range and sends overload limits. cmdTest_Click opens the port,
' checks status and controller version, sends the motion parameters and starts recording. It then
' waits for Timer1_Tick to set the shared Time flag and reads 500 samples into Drehzahl, tracking
' Höchstwert, before calling Grafik_Zeichnen. Grafik_Zeichnen overlays up to five runs in
' different colors on the shared bitmap b, selected by Grafikzähler, and cmdLöschen_Click resets b
' and that counter. The overload TextChanged handlers store the values that
' cmdUeberlastÜbernehmen_Click later sends.
Partial Public Class frmReglereinstellungen
    Inherits System.Windows.Forms.Form


    Private Sub cmdTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTest.Click
        Dim Meldung As Integer
        Dim Grafikdaten, altGrafikdaten As String
        Dim iGeschwindigkeit As Integer
        Dim lowByte, highByte As Integer
        Dim Zähler As Integer
        Dim Version As String
        ' The buttons stay disabled until Schritt_Ende because the DoEvents loop below keeps
        ' handling clicks. Otherwise a second click could re-enter this handler, reset the graph
        ' or reopen the port while it is open.
        cmdTest.Enabled = False
        cmdLöschen.Enabled = False
        cmdUeberlastÜbernehmen.Enabled = False
        cmdÜbernehmen.Enabled = False
        cmdStromreglerÜbernehmen.Enabled = False
        cmdDrehzahlreglerÜbernehmen.Enabled = False
        cmdPositionsreglerÜbernehmen.Enabled = False
        cmdAuslesen.Enabled = False
        'Datenübertragung zum Schrittmotor starten
        Try
            Com.Timeout = 3000
            ' The port is opened per test and closed again at Schritt_Ende, so it is held only
            ' while one test runs; the overload handler opens it the same way with a shorter
            ' timeout.
            Com.Open(Com.Port, 19200, 8, Rs232.DataParity.Parity_None, Rs232.DataStopBit.StopBit_1, 4096)
        Catch excp As Exception
            If Language = "D" Then
                MessageBox.Show("Die angegebene Schnittstelle ist nicht verfügbar!" & Chr(13) & "Bitte überprüfen Sie die Kommunikationseinstellungen.", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            Else
                MessageBox.Show("The specified COM port is not available!" & Chr(13) & "Please check the communication settings.", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            End If
            GoTo Schritt_Ende
        End Try
        ' Statusabfrage must succeed before any further command; a False result ends the test
        ' without moving the motor.
        If Not Statusabfrage(Motornummer) Then GoTo Schritt_Ende
        'Versionsabfrage
        Version = Version_Auslesen(Motornummer)
        ' Switching to PD4-I-V1 shows the start-frequency fields, disables the controller-settings
        ' menu and hides the Satzdurchgänge/Satzpause fields. Either answer ends this test.
        If Version = "4I" And Not Motor(Motornummer, 0).Steuerung = "PD4-I-V1" Then
            If Language = "D" Then
                Meldung = MessageBox.Show("Aktuelle Motorversion PD4-I-V1" & vbNewLine & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                Meldung = MessageBox.Show("Current controller version is PD4-I-V1" & vbNewLine & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If
            If Meldung = vbYes Then
                Motor(Motornummer, 0).Steuerung = "PD4-I-V1"
                frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                frmHauptmenue.DefInstance.lblStartfrequenz.Visible = True
                frmHauptmenue.DefInstance.lblEinheitStartfrequenz.Visible = True
                frmHauptmenue.DefInstance.txtStartfrequenz.Visible = True
                frmHauptmenue.DefInstance.mnuReglereinstellungen.Enabled = False
                frmHauptmenue.DefInstance.lblSatzdurchgänge.Visible = False
                frmHauptmenue.DefInstance.txtSatzdurchgänge.Visible = False
                frmHauptmenue.DefInstance.lblSatzpause.Visible = False
                frmHauptmenue.DefInstance.txtSatzpause.Visible = False
                frmHauptmenue.DefInstance.lblEinheitSatzpause.Visible = False
                frmHauptmenue.DefInstance.Motordaten_anzeigen()
                GoTo Schritt_Ende
            Else
                GoTo Schritt_Ende
            End If
        ElseIf Version = "4J" And Not Motor(Motornummer, 0).Steuerung = "PD4-I-V2" Then
            If Language = "D" Then
                Meldung = MessageBox.Show("Aktuelle Motorversion PD4-I-V2" & vbNewLine & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                Meldung = MessageBox.Show("Current controller version is PD4-I-V2" & vbNewLine & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If
            If Meldung = vbYes Then
                Motor(Motornummer, 0).Steuerung = "PD4-I-V2"
                frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                frmHauptmenue.DefInstance.lblStartfrequenz.Visible = True
                frmHauptmenue.DefInstance.lblEinheitStartfrequenz.Visible = True
                frmHauptmenue.DefInstance.txtStartfrequenz.Visible = True
                frmHauptmenue.DefInstance.mnuReglereinstellungen.Enabled = False
                frmHauptmenue.DefInstance.lblSatzdurchgänge.Visible = True
                frmHauptmenue.DefInstance.txtSatzdurchgänge.Visible = True
                frmHauptmenue.DefInstance.lblSatzpause.Visible = True
                frmHauptmenue.DefInstance.txtSatzpause.Visible = True
                frmHauptmenue.DefInstance.lblEinheitSatzpause.Visible = True
                frmHauptmenue.DefInstance.Motordaten_anzeigen()
                GoTo Schritt_Ende
            Else
                GoTo Schritt_Ende
            End If
        ElseIf Version = "6J" And Not Motor(Motornummer, 0).Steuerung = "PD6-I" Then
            If Language = "D" Then
                Meldung = MessageBox.Show("Aktuelle Motorversion PD6-I" & vbNewLine & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                Meldung = MessageBox.Show("Current controller version is PD6-I" & vbNewLine & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If
            If Meldung = vbYes Then
                Motor(Motornummer, 0).Steuerung = "PD6-I"
                frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                frmHauptmenue.DefInstance.lblStartfrequenz.Visible = True
                frmHauptmenue.DefInstance.lblEinheitStartfrequenz.Visible = True
                frmHauptmenue.DefInstance.txtStartfrequenz.Visible = True
                frmHauptmenue.DefInstance.mnuReglereinstellungen.Enabled = False
                frmHauptmenue.DefInstance.lblSatzdurchgänge.Visible = True
                frmHauptmenue.DefInstance.txtSatzdurchgänge.Visible = True
                frmHauptmenue.DefInstance.lblSatzpause.Visible = True
                frmHauptmenue.DefInstance.txtSatzpause.Visible = True
                frmHauptmenue.DefInstance.lblEinheitSatzpause.Visible = True
                frmHauptmenue.DefInstance.Motordaten_anzeigen()
                GoTo Schritt_Ende
            Else
                GoTo Schritt_Ende
            End If
        ElseIf Version = "C2" And Not Motor(Motornummer, 0).Steuerung = "DMCI62" Then
            If Language = "D" Then
                Meldung = MessageBox.Show("Aktuelle Motorversion DMCI62" & vbNewLine & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                Meldung = MessageBox.Show("Current controller version is DMCI62" & vbNewLine & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If
            ' On Yes this branch does not jump to Schritt_Ende, so the test continues with the
            ' newly set DMCI62 type; only No ends it.
            If Meldung = vbYes Then
                Motor(Motornummer, 0).Steuerung = "DMCI62"
                Motor(Motornummer, 0).EinheitGeschwindigkeit = "U/min"
                frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                frmHauptmenue.DefInstance.lblStartfrequenz.Visible = False
                frmHauptmenue.DefInstance.lblEinheitStartfrequenz.Visible = False
                frmHauptmenue.DefInstance.txtStartfrequenz.Visible = False
                frmHauptmenue.DefInstance.mnuReglereinstellungen.Enabled = True
                frmHauptmenue.DefInstance.lblSatzdurchgänge.Visible = True
                frmHauptmenue.DefInstance.txtSatzdurchgänge.Visible = True
                frmHauptmenue.DefInstance.lblSatzpause.Visible = True
                frmHauptmenue.DefInstance.txtSatzpause.Visible = True
                frmHauptmenue.DefInstance.lblEinheitSatzpause.Visible = True
                frmHauptmenue.DefInstance.Motordaten_anzeigen()
            Else
                GoTo Schritt_Ende
            End If
        ElseIf Version = "1I" And Not Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
            If Language = "D" Then
                Meldung = MessageBox.Show("Aktuelle Motorversion SMCI21-1" & vbNewLine & "Version ändern?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            Else
                Meldung = MessageBox.Show("Current controller version is SMCI21-1" & vbNewLine & "Change version?", "Lanbenia-Munich", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            End If
            If Meldung = vbYes Then
                Motor(Motornummer, 0).Steuerung = "SMCI21-1"
                frmHauptmenue.DefInstance.lblMotornummer.Text = "Motor " & Motornummer & " " & Motor(Motornummer, 0).Steuerung
                frmHauptmenue.DefInstance.lblStartfrequenz.Visible = True
                frmHauptmenue.DefInstance.lblEinheitStartfrequenz.Visible = True
                frmHauptmenue.DefInstance.txtStartfrequenz.Visible = True
                frmHauptmenue.DefInstance.mnuReglereinstellungen.Enabled = False
                frmHauptmenue.DefInstance.lblSatzdurchgänge.Visible = False
                frmHauptmenue.DefInstance.txtSatzdurchgänge.Visible = False
                frmHauptmenue.DefInstance.lblSatzpause.Visible = False
                frmHauptmenue.DefInstance.txtSatzpause.Visible = False
                frmHauptmenue.DefInstance.lblEinheitSatzpause.Visible = False
                frmHauptmenue.DefInstance.Motordaten_anzeigen()
                GoTo Schritt_Ende
            Else
                GoTo Schritt_Ende
            End If

        End If
        'Übergabeparameter für Fahrbetrieb(Betriebsmodus, Positionierart, Schritte, Geschwindigkeit, Anschlüsse)

        'Betriebsmodus setzen
        If Not Betriebsmodus_setzen(Motornummer, "1") Then GoTo Schritt_Ende
        If Not Positionierart_setzen(Motornummer, "1") Then GoTo Schritt_Ende
        ' The raw text is sent even if txtSchritte_TextChanged has colored it red; range checking
        ' here is left to Schritte_setzen.
        If Not Schritte_setzen(Motornummer, txtSchritte.Text) Then GoTo Schritt_Ende

        ' The maximum frequency is parsed before it is sent because it is the divisor that scales
        ' every sample below. A non-integer text ends the test before any frequency is sent.
        Try
            iGeschwindigkeit = CInt(txtMaximalfrequenz.Text)
        Catch Exep As Exception
            GoTo Schritt_Ende
        End Try
        If Not Maximalfrequenz_setzen(Motornummer, txtMaximalfrequenz.Text) Then GoTo Schritt_Ende
        If Not Rampe_setzen(Motornummer, txtRampe.Text) Then GoTo Schritt_Ende

        ' Direction "1" is sent only for the exact texts "rechts" or "Right". Any other text,
        ' including an empty box, sends "0".
        If cmbRichtung.Text = "rechts" Or cmbRichtung.Text = "Right" Then
            If Not Richtung_setzen(Motornummer, "1") Then GoTo Schritt_Ende
        Else
            If Not Richtung_setzen(Motornummer, "0") Then GoTo Schritt_Ende
        End If
        If Not Richtungsumkehr_setzen(Motornummer, "0") Then GoTo Schritt_Ende
        ' Recording starts before the wait, so the samples read afterwards cover the movement that
        ' started with it.
        If Not Aufzeichnung_starten(Motornummer) Then GoTo Schritt_Ende
        ' Time is shared with Timer1_Tick. It is cleared first so that a Tick left over from an
        ' earlier run cannot end this wait at once. DoEvents lets that Tick run while the loop
        ' spins, and it keeps the form responsive.
        Time = False
        Timer1.Interval = 1000
        Timer1.Enabled = True
        Timer1.Start()
        Do
            Application.DoEvents()
        Loop Until Time = True
        ' The timer is stopped so it does not keep setting Time after the wait.
        Timer1.Stop()
        Timer1.Enabled = False
        ' The peak is reset so that Höchstwert reflects only this run; its sign later decides
        ' which way the curve is drawn.
        Höchstwert = 0
        ' Exactly 500 samples fill Drehzahl(1) to Drehzahl(500), which Grafik_Zeichnen plots as
        ' 499 segments.
        For Zähler = 1 To 500
            altGrafikdaten = Grafikdaten
            Grafikdaten = Reglergrafik_auslesen(Motornummer)
            ' An empty reply reuses the previous sample. On the first pass there is no previous
            ' sample, so Grafikdaten stays empty, the parse below throws and the test ends.
            If Grafikdaten = "" Then
                Debug.WriteLine("Fehler")
                Grafikdaten = altGrafikdaten
            End If
            'Umrechnung in U/min
            Try
                ' Each reply carries two three-digit decimal fields: characters 1–3 give the high
                ' byte and 4–6 the low byte. For example, "001044" gives high 1 and low 44, so the
                ' raw value is 1*256+44 = 300.
                highByte = CInt(Mid(Grafikdaten, 1, 3))
                lowByte = CInt(Mid(Grafikdaten, 4, 3))
            Catch Exep As Exception
                GoTo Schritt_Ende
            End Try
            ' A high byte above 128 is read as a negative 16-bit two's-complement value. For
            ' example, high 255 and low 206 give ((0)*256 + 49 + 1) * -1 = -50. A high byte of
            ' exactly 128 takes the positive branch. The result is then scaled to percent of the
            ' maximum frequency: -50 with iGeschwindigkeit 1000 gives -5, and 300 gives 30.
            If highByte > 128 Then
                Drehzahl(Zähler) = (((255 - highByte) * 256 + (255 - lowByte) + 1) * -1) / iGeschwindigkeit * 100
            Else
                Drehzahl(Zähler) = (highByte * 256 + lowByte) / iGeschwindigkeit * 100
            End If
            ' Höchstwert keeps the signed sample with the largest magnitude, so a run peaking at
            ' -40 stores -40 even if +35 also occurs.
            If Math.Abs(Drehzahl(Zähler)) > Math.Abs(Höchstwert) Then
                Höchstwert = Drehzahl(Zähler)
            End If

        Next
        ' Both flags must be True, or Grafik_Zeichnen returns without drawing.
        ErsteWerte = True
        GrafikNeuZeichnen = True
        Grafik_Zeichnen()
Schritt_Ende:
        ' Every exit path, including a failed open, ends here. It closes the port if open and
        ' re-enables the buttons.
        If Com.IsOpen Then Com.Close()
        cmdTest.Enabled = True
        cmdLöschen.Enabled = True
        cmdUeberlastÜbernehmen.Enabled = True
        cmdÜbernehmen.Enabled = True
        cmdStromreglerÜbernehmen.Enabled = True
        cmdDrehzahlreglerÜbernehmen.Enabled = True
        cmdPositionsreglerÜbernehmen.Enabled = True
        cmdAuslesen.Enabled = True
    End Sub

    ''' <summary>
    ''' b is reassigned on every paint, so the picture box shows the current bitmap even after b has
    ''' been replaced by a new object.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        PictureBox1.Image = b
        MyBase.OnPaint(e)
    End Sub
    ''' <summary>
    ''' Drawing happens only once per completed test. GrafikNeuZeichnen is cleared at the end, so a
    ''' repeated call without a new test draws nothing.
    ''' </summary>
    Private Sub Grafik_Zeichnen()
        Dim Zeichenstift, stift As Pen
        Dim i As Integer
        If ErsteWerte = False Then Exit Sub
        If GrafikNeuZeichnen = False Then Exit Sub
        lblYAchse.Visible = True
        lbl100ms.Visible = True
        lbl200ms.Visible = True
        lbl300ms.Visible = True
        lbl400ms.Visible = True
        lbl500ms.Visible = True

        ' Grafikzähler selects the curve color for runs 1 to 5, all drawn on the same bitmap. On
        ' the sixth run the bitmap is replaced by a blank one and the counter restarts at 1. After
        ' cmdLöschen_Click sets it to 0, the next run is 1 (red) on the fresh bitmap.
        Grafikzähler += 1
        If Grafikzähler = 6 Then
            Grafikzähler = 1
            b.Dispose()
            b = New Bitmap(504, 167, Imaging.PixelFormat.Format32bppArgb)
        End If

        ' gr draws into b and is disposed at the end of this method.
        gr = Graphics.FromImage(b)
        '- Achsenbeschriftung --------------------------------------------------------------
        Zeichenstift = New Pen(Color.Black, 2) 'Farbe u. Dicke d. Stiftes
        ' In the 504x167 bitmap the x axis runs along y=166 from x=2 to x=502, and the y axis runs
        ' along x=2.
        gr.DrawLine(Zeichenstift, 2, 166, 502, 166)
        gr.DrawLine(Zeichenstift, 2, 166, 2, 2)

        ' Ticks fall at x=102, 202, 302, 402 and 502, 100 pixels apart, lining up with the
        ' lbl100ms to lbl500ms labels. One sample maps to one pixel horizontally.
        For i = 1 To 5
            gr.DrawLine(Zeichenstift, i * 100 + 2, 166, i * 100 + 2, 160)
        Next i

        Zeichenstift.Dispose()
        'Mittellinie
        stift = New Pen(Color.Black, 1)
        ' The line at y=66 is 100 pixels above the baseline, so a sample of 100 (speed equal to
        ' the maximum frequency) plots on it.
        gr.DrawLine(stift, 2, 66, 502, 66)
        stift.Dispose()
        ' The five cases differ only in pen color.
        Select Case Grafikzähler
            Case 1
                'Rot
                stift = New Pen(Color.Red, 1)
                ' Each segment joins sample i at x=i+1 to sample i+1 at x=i+2, with y = 166 minus
                ' the value, so positive values rise. For example, 30 plots at y=136. When the
                ' peak is negative the curve is mirrored (166 plus the value), so a reverse run
                ' also rises: -30 also plots at y=136.
                For i = 1 To 499
                    If Höchstwert < 0 Then
                        gr.DrawLine(stift, i + 1, CInt(166 + Drehzahl(i)), 2 + i, CInt(166 + Drehzahl(i + 1)))
                    Else
                        gr.DrawLine(stift, i + 1, CInt(166 - Drehzahl(i)), 2 + i, CInt(166 - Drehzahl(i + 1)))
                    End If
                Next i
                stift.Dispose()
            Case 2
                'Blau
                stift = New Pen(Color.Blue, 1)
                For i = 1 To 499
                    If Höchstwert < 0 Then
                        gr.DrawLine(stift, i + 1, CInt(166 + Drehzahl(i)), 2 + i, CInt(166 + Drehzahl(i + 1)))
                    Else
                        gr.DrawLine(stift, i + 1, CInt(166 - Drehzahl(i)), 2 + i, CInt(166 - Drehzahl(i + 1)))
                    End If
                Next i
                stift.Dispose()
            Case 3
                'Grün
                stift = New Pen(Color.Green, 1)
                For i = 1 To 499
                    If Höchstwert < 0 Then
                        gr.DrawLine(stift, i + 1, CInt(166 + Drehzahl(i)), 2 + i, CInt(166 + Drehzahl(i + 1)))
                    Else
                        gr.DrawLine(stift, i + 1, CInt(166 - Drehzahl(i)), 2 + i, CInt(166 - Drehzahl(i + 1)))
                    End If
                Next i
                stift.Dispose()
            Case 4
                'Orange
                stift = New Pen(Color.Orange, 1)
                For i = 1 To 499
                    If Höchstwert < 0 Then
                        gr.DrawLine(stift, i + 1, CInt(166 + Drehzahl(i)), 2 + i, CInt(166 + Drehzahl(i + 1)))
                    Else
                        gr.DrawLine(stift, i + 1, CInt(166 - Drehzahl(i)), 2 + i, CInt(166 - Drehzahl(i + 1)))
                    End If
                Next i
                stift.Dispose()
            Case 5
                'Gelb
                stift = New Pen(Color.Yellow, 1)
                For i = 1 To 499
                    If Höchstwert < 0 Then
                        gr.DrawLine(stift, i + 1, CInt(166 + Drehzahl(i)), 2 + i, CInt(166 + Drehzahl(i + 1)))
                    Else
                        gr.DrawLine(stift, i + 1, CInt(166 - Drehzahl(i)), 2 + i, CInt(166 - Drehzahl(i + 1)))
                    End If
                Next i
                stift.Dispose()
        End Select
        PictureBox1.Image = b

        gr.Dispose()
        GrafikNeuZeichnen = False
    End Sub

    ''' <summary>
    ''' Sets the flag that ends the wait loop in cmdTest_Click.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Time = True
    End Sub

    ''' <summary>
    ''' Clears the plot: it hides the axis labels and installs a blank bitmap. Resetting
    ''' Grafikzähler to 0 makes the next run red, and clearing ErsteWerte keeps Grafik_Zeichnen idle
    ''' until a new test sets it.
    ''' </summary>
    Private Sub cmdLöschen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLöschen.Click
        lblYAchse.Visible = False
        lbl100ms.Visible = False
        lbl200ms.Visible = False
        lbl300ms.Visible = False
        lbl400ms.Visible = False
        lbl500ms.Visible = False
        ' Disposed only now: hiding a label repaints the form (OnPaint shows b) at once under Mono.
        Me.b.Dispose()
        b = New Bitmap(504, 167, Imaging.PixelFormat.Format32bppArgb)
        PictureBox1.Image = b
        Grafikzähler = 0
        ErsteWerte = False
    End Sub

    ''' <summary>
    ''' Only the text color changes. Red marks a non-integer or a value outside 1..16777215, the
    ''' largest 24-bit value. cmdTest_Click still sends whatever text is present.
    ''' </summary>
    Private Sub txtSchritte_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSchritte.TextChanged
        Dim i As Integer
        Try
            i = CInt(txtSchritte.Text)
            If i < 1 Or i > 16777215 Then
                txtSchritte.ForeColor = Color.Red
            Else
                txtSchritte.ForeColor = Color.Black
            End If
        Catch Exep As Exception
            txtSchritte.ForeColor = Color.Red
        End Try
    End Sub


    ''' <summary>
    ''' Red outside 100..10000. This value is also the divisor for sample scaling in cmdTest_Click.
    ''' </summary>
    Private Sub txtMaximalfrequenz_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMaximalfrequenz.TextChanged
        Dim i As Integer
        Try
            i = CInt(txtMaximalfrequenz.Text)
            If i < 100 Or i > 10000 Then
                txtMaximalfrequenz.ForeColor = Color.Red
            Else
                txtMaximalfrequenz.ForeColor = Color.Black
            End If
        Catch Exep As Exception
            txtMaximalfrequenz.ForeColor = Color.Red
        End Try
    End Sub

    ''' <summary>
    ''' Red outside 1..255, the range of one byte; the text is still sent as typed.
    ''' </summary>
    Private Sub txtRampe_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRampe.TextChanged
        Dim i As Integer
        Try
            i = CInt(txtRampe.Text)
            If i < 1 Or i > 255 Then
                txtRampe.ForeColor = Color.Red
            Else
                txtRampe.ForeColor = Color.Black
            End If
        Catch Exep As Exception
            txtRampe.ForeColor = Color.Red
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the step, frequency and ramp handlers, this one also stores the value, but only when
    ''' it is in range. Invalid input keeps the last valid value, which is what
    ''' cmdUeberlastÜbernehmen_Click sends. For example, typing "300" passes through "30", so 30
    ''' remains stored while the box shows red.
    ''' </summary>
    Private Sub txtUeberlastgrenze_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUeberlastgrenze.TextChanged
        Dim i As Integer
        Try
            i = CInt(txtUeberlastgrenze.Text)
            If i < 1 Or i > 255 Then
                txtUeberlastgrenze.ForeColor = Color.Red
            Else
                txtUeberlastgrenze.ForeColor = Color.Black
                iUeberlastgrenze = i
            End If
        Catch Exep As Exception
            txtUeberlastgrenze.ForeColor = Color.Red
        End Try
    End Sub

    ''' <summary>
    ''' Accepts 0..65535, the unsigned 16-bit range. As with the limit, an out-of-range or
    ''' non-numeric entry keeps the last valid iUeberlastdauer.
    ''' </summary>
    Private Sub txtUeberlastdauer_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUeberlastdauer.TextChanged
        Dim i As Integer
        Try
            i = CInt(txtUeberlastdauer.Text)
            If i < 0 Or i > 65535 Then
                txtUeberlastdauer.ForeColor = Color.Red
            Else
                txtUeberlastdauer.ForeColor = Color.Black
                iUeberlastdauer = i
            End If
        Catch Exep As Exception
            txtUeberlastdauer.ForeColor = Color.Red
        End Try
    End Sub

    ''' <summary>
    ''' Sends the stored overload values rather than the textbox contents. Unlike cmdTest_Click, it
    ''' leaves the buttons enabled while it runs.
    ''' </summary>
    Private Sub cmdUeberlastÜbernehmen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUeberlastÜbernehmen.Click
        Try
            Com.Timeout = 2000
            Com.Open(Com.Port, 19200, 8, Rs232.DataParity.Parity_None, Rs232.DataStopBit.StopBit_1, 4096)
        Catch excp As Exception
            If Language = "D" Then
                MessageBox.Show("Die angegebene Schnittstelle ist nicht verfügbar!" & Chr(13) & "Bitte überprüfen Sie die Kommunikationseinstellungen.", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            Else
                MessageBox.Show("The specified COM port is not available!" & Chr(13) & "Please check the communication settings.", "Lanbenia-Munich", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
            End If
            GoTo Schritt_Ende
        End Try
        If Not Statusabfrage(Motornummer) Then GoTo Schritt_Ende

        If Not Ueberlastgrenze_setzen(Motornummer, iUeberlastgrenze.ToString()) Then GoTo Schritt_Ende
        If Not Ueberlastdauer_setzen(Motornummer, iUeberlastdauer.ToString()) Then GoTo Schritt_Ende
        ' The Motor record is updated only after both setters succeed. If the second one fails,
        ' the record keeps its old values even though the limit has already been sent.
        Motor(Motornummer, 0).Ueberlastgrenze = iUeberlastgrenze
        Motor(Motornummer, 0).Ueberlastdauer = iUeberlastdauer

        ' The success path closes the port here and leaves, and failures close it at Schritt_Ende,
        ' so every path that opened the port closes it.
        If Com.IsOpen Then Com.Close()
        Exit Sub
Schritt_Ende:
        If Com.IsOpen Then Com.Close()
    End Sub


End Class
