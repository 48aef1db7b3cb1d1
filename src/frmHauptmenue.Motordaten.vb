' Fills the main menu's motor-data labels for the selected motor and record, in German when
' Language is "D" and in English otherwise. Motor is read as a two-dimensional table: column 0 of
' row Motornummer gives the motor-wide settings (controller, operating mode, step mode, step
' angle, units, gearbox), and column Satznummer gives the record's start frequency, maximum
' frequencies and ramp value, so both indices must be set before the call. The method runs
' separate blocks in a fixed order: top speed, acceleration, acceleration time, step mode or
' encoder count, current, gearbox output speed and step resolution. Most blocks branch on whether
' the controller is "DMCI62", and frequencies become speeds through Hz_in_Umin and Hz_in_mms. A
' label is only rewritten when a branch matches, so a mode or step-mode string that no branch
' matches leaves the label's earlier text in place.
Partial Public Class frmHauptmenue
    Inherits System.Windows.Forms.Form

#Region "Motordaten"

    ''' <summary>
    ''' Only reads Motor and the selection indices and writes nothing back, so it can be called
    ''' again whenever Motornummer, Satznummer or Language changes.
    ''' </summary>
    Public Sub Motordaten_anzeigen()
        ' dblWert holds the acceleration in the second block and is then reused for the step
        ' resolution at the end; dblBeschleunigungszeit is summed in the loop branch and relies on
        ' starting at zero.
        Dim dblWert, dblBeschleunigungszeit As Double
        Dim BeschleunigungshochV As Integer
        ' As Integers, startfrequenz and zielfrequenz round the frequency / 100 results assigned
        ' to them to whole numbers, so the loop below runs over whole 100 Hz steps; Verzögerung is
        ' rounded the same way.
        Dim intV, Verzögerung, startfrequenz, zielfrequenz As Integer
        Dim strSchrittmodus As String
        Dim intSchrittauflösung As Integer
        Dim Schrittmodus As String

        If Language = "D" Then
            lblMotordrehzahlSatz.Text = "Motordrehzahl Satz " & Satznummer & ":"
        Else
            lblMotordrehzahlSatz.Text = "Motor Speed Rec. " & Satznummer & ":"
        End If

        ' In modes P, D and T the label shows the larger of Startfrequenz and Maximalfrequenz1,
        ' but a DMCI62 always uses Maximalfrequenz1. Example: Start 4000 Hz and Max1 3000 Hz on
        ' another controller shows the speed for 4000 Hz. Mode letters other than these and F
        ' leave lblMaxdrehzahl untouched.
        If Motor(Motornummer, 0).Betriebsmodus = "P" Or Motor(Motornummer, 0).Betriebsmodus = "D" Or Motor(Motornummer, 0).Betriebsmodus = "T" Then
            If Language = "D" Then
                If (Motor(Motornummer, Satznummer).Startfrequenz < Motor(Motornummer, Satznummer).Maximalfrequenz1) Or Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                    lblMaxdrehzahl.Text = Format(Hz_in_Umin(Motor(Motornummer, Satznummer).Maximalfrequenz1, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, False, 1), "###0.0") & " U/min"
                Else
                    lblMaxdrehzahl.Text = Format(Hz_in_Umin(Motor(Motornummer, Satznummer).Startfrequenz, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, False, 1), "###0.0") & " U/min"
                End If
            Else
                If (Motor(Motornummer, Satznummer).Startfrequenz < Motor(Motornummer, Satznummer).Maximalfrequenz1) Or Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                    lblMaxdrehzahl.Text = Format(Hz_in_Umin(Motor(Motornummer, Satznummer).Maximalfrequenz1, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, False, 1), "###0.0") & " rpm"
                Else
                    lblMaxdrehzahl.Text = Format(Hz_in_Umin(Motor(Motornummer, Satznummer).Startfrequenz, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, False, 1), "###0.0") & " rpm"
                End If
            End If
        ElseIf Motor(Motornummer, 0).Betriebsmodus = "F" Then
            ' Mode F brings in Maximalfrequenz2. On other controllers the nested tests pick the
            ' largest of the three frequencies; on a DMCI62 they pick the larger maximum frequency
            ' and ignore Startfrequenz. Example: Start 500, Max1 2000 and Max2 3500 shows the
            ' speed for 3500 Hz.
            If Language = "D" Then
                If (Motor(Motornummer, Satznummer).Startfrequenz < Motor(Motornummer, Satznummer).Maximalfrequenz1) Or Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                    If (Motor(Motornummer, Satznummer).Maximalfrequenz1 < Motor(Motornummer, Satznummer).Maximalfrequenz2) Then
                        lblMaxdrehzahl.Text = Format(Hz_in_Umin(Motor(Motornummer, Satznummer).Maximalfrequenz2, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, False, 1), "###0.0") & " U/min"
                    Else
                        lblMaxdrehzahl.Text = Format(Hz_in_Umin(Motor(Motornummer, Satznummer).Maximalfrequenz1, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, False, 1), "###0.0") & " U/min"
                    End If
                ElseIf (Motor(Motornummer, Satznummer).Startfrequenz < Motor(Motornummer, Satznummer).Maximalfrequenz2) Then
                    ' This branch is reached only when Startfrequenz is at least Maximalfrequenz1,
                    ' so Maximalfrequenz2 is shown only if it also exceeds the start frequency.
                    lblMaxdrehzahl.Text = Format(Hz_in_Umin(Motor(Motornummer, Satznummer).Maximalfrequenz2, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, False, 1), "###0.0") & " U/min"
                Else
                    lblMaxdrehzahl.Text = Format(Hz_in_Umin(Motor(Motornummer, Satznummer).Startfrequenz, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, False, 1), "###0.0") & " U/min"
                End If
            Else
                If (Motor(Motornummer, Satznummer).Startfrequenz < Motor(Motornummer, Satznummer).Maximalfrequenz1) Or Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                    If (Motor(Motornummer, Satznummer).Maximalfrequenz1 < Motor(Motornummer, Satznummer).Maximalfrequenz2) Then
                        lblMaxdrehzahl.Text = Format(Hz_in_Umin(Motor(Motornummer, Satznummer).Maximalfrequenz2, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, False, 1), "###0.0") & " rpm"
                    Else
                        lblMaxdrehzahl.Text = Format(Hz_in_Umin(Motor(Motornummer, Satznummer).Maximalfrequenz1, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, False, 1), "###0.0") & " rpm"
                    End If
                ElseIf (Motor(Motornummer, Satznummer).Startfrequenz < Motor(Motornummer, Satznummer).Maximalfrequenz2) Then
                    lblMaxdrehzahl.Text = Format(Hz_in_Umin(Motor(Motornummer, Satznummer).Maximalfrequenz2, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, False, 1), "###0.0") & " rpm"
                Else
                    lblMaxdrehzahl.Text = Format(Hz_in_Umin(Motor(Motornummer, Satznummer).Startfrequenz, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, False, 1), "###0.0") & " rpm"
                End If
            End If
        End If

        ' Acceleration in Hz per ms from the record's ramp value. SMCI21-1 counts the ramp down
        ' from 256, so a larger Rampe means slower acceleration: Rampe 206 gives (256 - 206) / 10
        ' = 5.00. Other controllers use 100 / Rampe, so Rampe 50 gives 2.00.
        If Motor(Motornummer, 0).Steuerung <> "DMCI62" Then
            If Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
                dblWert = (256 - Motor(Motornummer, Satznummer).Rampe) / 10
            Else
                dblWert = 100 / Motor(Motornummer, Satznummer).Rampe
            End If
            ' With mm/s speeds the Hz/ms figure goes through the same conversion as a frequency,
            ' using step mode, step angle, feed constant and the gearbox settings.
            If Motor(Motornummer, 0).EinheitGeschwindigkeit = "mm/s" Then
                dblWert = Hz_in_mms(dblWert, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung)
                lblBeschleunigung.Text = Format(dblWert, "###0.00") & " mm/s2"
            Else
                lblBeschleunigung.Text = Format(dblWert, "###0.00") & " Hz/ms"
            End If
        Else
            ' DMCI62 uses the same 100 / Rampe formula but labels the plain result per ms in U/min
            ' or rpm rather than Hz.
            dblWert = 100 / Motor(Motornummer, Satznummer).Rampe
            If Motor(Motornummer, 0).EinheitGeschwindigkeit = "mm/s" Then
                dblWert = Hz_in_mms(dblWert, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, Motor(Motornummer, 0).Vorschubkonstante, Motor(Motornummer, 0).Getriebe, Motor(Motornummer, 0).Untersetzung)
                lblBeschleunigung.Text = Format(dblWert, "###0.00") & " mm/s2"
            Else
                If Language = "D" Then
                    lblBeschleunigung.Text = Format(dblWert, "###0.00") & " U/min/ms"
                Else
                    lblBeschleunigung.Text = Format(dblWert, "###0.00") & " rpm/ms"
                End If
            End If
        End If

        ' SMCI21-1 takes the time to move between Startfrequenz and Maximalfrequenz1 at the
        ' acceleration above, (256 - Rampe) * 100 Hz per second. The absolute value means the
        ' direction does not matter. Example: 1000 to 3000 Hz with Rampe 56 gives 2000 / 20000 =
        ' 0.1 s, shown as 100.00 ms. Maximalfrequenz2 is not used here.
        If Motor(Motornummer, 0).Steuerung = "SMCI21-1" Then
            Schrittmodus = Motor(Motornummer, 0).Schrittmodus
            Select Case Schrittmodus
                Case "Vollschritt"
                    intSchrittauflösung = 1
                Case "Halbschritt"
                    intSchrittauflösung = 2
                Case "Viertelschritt"
                    intSchrittauflösung = 4
                Case "Achtelschritt"
                    intSchrittauflösung = 8
                Case "Sechzehntelschritt"
                    intSchrittauflösung = 16
            End Select

            ' The start frequency goes into zielfrequenz and the maximum into startfrequenz; only
            ' their difference is used.
            zielfrequenz = Motor(Motornummer, Satznummer).Startfrequenz
            startfrequenz = Motor(Motornummer, Satznummer).Maximalfrequenz1
            BeschleunigungshochV = 256 - Motor(Motornummer, Satznummer).Rampe
            dblBeschleunigungszeit = (startfrequenz - zielfrequenz) / ((BeschleunigungshochV) * 100)
            If dblBeschleunigungszeit < 0 Then dblBeschleunigungszeit *= -1
            lblBeschleunigungszeit.Text = (dblBeschleunigungszeit * 1000).ToString("N2") & " ms"
        Else
            ' DMCI62 uses time = frequency / acceleration with an acceleration of 100 / Rampe per
            ' ms, which gives Rampe * frequency / 100 directly in ms, counted from zero up to the
            ' highest maximum frequency. Example: Rampe 20 and 3000 gives 600.00 ms.
            If Motor(Motornummer, 0).Steuerung = "DMCI62" Then
                If Motor(Motornummer, 0).Betriebsmodus = "F" Then
                    If Motor(Motornummer, Satznummer).Maximalfrequenz1 < Motor(Motornummer, Satznummer).Maximalfrequenz2 Then
                        startfrequenz = Motor(Motornummer, Satznummer).Maximalfrequenz2
                    Else
                        startfrequenz = Motor(Motornummer, Satznummer).Maximalfrequenz1
                    End If
                Else
                    startfrequenz = Motor(Motornummer, Satznummer).Maximalfrequenz1
                End If
                BeschleunigungshochV = Motor(Motornummer, Satznummer).Rampe
                dblBeschleunigungszeit = (BeschleunigungshochV * startfrequenz) / 100
                lblBeschleunigungszeit.Text = dblBeschleunigungszeit.ToString("N2") & " ms"
            Else
                ' Other controllers add up the ramp in 100 Hz steps between the lower and the
                ' higher frequency, so this code sorts the pair first. In mode F the two maximum
                ' frequencies are used and Startfrequenz is ignored. Dividing by 100 turns hertz
                ' into step indices, for example 1000 Hz into 10.
                If Motor(Motornummer, 0).Betriebsmodus = "F" Then
                    If Motor(Motornummer, Satznummer).Maximalfrequenz1 < Motor(Motornummer, Satznummer).Maximalfrequenz2 Then
                        zielfrequenz = Motor(Motornummer, Satznummer).Maximalfrequenz1 / 100
                        startfrequenz = Motor(Motornummer, Satznummer).Maximalfrequenz2 / 100
                    Else
                        zielfrequenz = Motor(Motornummer, Satznummer).Maximalfrequenz2 / 100
                        startfrequenz = Motor(Motornummer, Satznummer).Maximalfrequenz1 / 100
                    End If
                Else
                    ' Outside mode F the span runs between Startfrequenz and Maximalfrequenz1,
                    ' with the lower value put in zielfrequenz.
                    If Motor(Motornummer, Satznummer).Startfrequenz < Motor(Motornummer, Satznummer).Maximalfrequenz1 Then
                        zielfrequenz = Motor(Motornummer, Satznummer).Startfrequenz / 100
                        startfrequenz = Motor(Motornummer, Satznummer).Maximalfrequenz1 / 100
                    Else
                        zielfrequenz = Motor(Motornummer, Satznummer).Maximalfrequenz1 / 100
                        startfrequenz = Motor(Motornummer, Satznummer).Startfrequenz / 100
                    End If
                End If
                BeschleunigungshochV = Motor(Motornummer, Satznummer).Rampe
                ' Sums one term per 100 Hz step, both ends included; a zero step is skipped, as it
                ' would divide by zero. Each term is Verzögerung /
                ' (intV * 100) * Rampe seconds. Verzögerung is intV / 10 rounded to a whole
                ' number, so a term is about Rampe / 1000 s. Example: 1000 to 3000 Hz with Rampe
                ' 10 runs intV 10 to 30, giving 21 terms of roughly 10 ms, about 210 ms in total.
                ' The loop only counts upward, so zielfrequenz must hold the lower value or the
                ' sum stays zero.
                For intV = Math.Max(zielfrequenz, 1) To startfrequenz
                    Verzögerung = 0.001 / (1 / (intV * 100))
                    ' For the lowest steps, up to about 500 Hz, the rounded delay comes out as
                    ' zero; setting it to 1 keeps those steps adding time. Example: intV 3 gives
                    ' 0.3, which rounds to 0 and becomes 1, so the term is 1 / 300 * Rampe
                    ' seconds.
                    If Verzögerung = 0 Then Verzögerung = 1
                    dblBeschleunigungszeit += ((Verzögerung * 1) / (intV * 100)) * BeschleunigungshochV
                Next intV
                ' The sum is in seconds, so multiplying by 1000 shows milliseconds.
                lblBeschleunigungszeit.Text = (dblBeschleunigungszeit * 1000).ToString("N2") & " ms"
            End If
        End If

        ' Stepper controllers show the step mode. German shows the stored string as it is; English
        ' maps the known German names and leaves the label unchanged for any other value. A DMCI62
        ' shows the encoder line count in the same label pair.
        If Motor(Motornummer, 0).Steuerung <> "DMCI62" Then
            If Language = "D" Then
                lblSchrittmodus.Text = Motor(Motornummer, 0).Schrittmodus
                lblSchrittmodusText.Text = "Schrittmodus:"
            Else
                strSchrittmodus = Motor(Motornummer, 0).Schrittmodus
                Select Case strSchrittmodus
                    Case "Vollschritt"
                        lblSchrittmodus.Text = "Full Step"
                    Case "Halbschritt"
                        lblSchrittmodus.Text = "Half Step"
                    Case "Viertelschritt"
                        lblSchrittmodus.Text = "Quarter Step"
                    Case "Fünftelschritt"
                        lblSchrittmodus.Text = "Fifth Step"
                    Case "Achtelschritt"
                        lblSchrittmodus.Text = "Eigth Step"
                    Case "Zehntelschritt"
                        lblSchrittmodus.Text = "Tenth Step"
                    Case "Sechzehntelschritt"
                        lblSchrittmodus.Text = "Sixteenth Step"
                End Select
                lblSchrittmodusText.Text = "Step Mode:"
            End If
        Else
            lblSchrittmodus.Text = Motor(Motornummer, 0).Encoderstrichzahl.ToString
            If Language = "D" Then
                lblSchrittmodusText.Text = "Encoderstrichzahl:"
            Else
                lblSchrittmodusText.Text = "Number of Enc.-Bars:"
            End If
        End If

        ' The stored current is shown with a percent sign, Phasenstrom for stepper controllers and
        ' Stromgrenze for the DMCI62, and the caption changes to match.
        If Motor(Motornummer, 0).Steuerung <> "DMCI62" Then
            lblPhasenstrom.Text = Motor(Motornummer, 0).Phasenstrom.ToString & "%"
            If Language = "D" Then
                lblPhasenstromText.Text = "Phasenstrom:"
            Else
                lblPhasenstromText.Text = "Phase Current:"
            End If
        Else
            lblPhasenstrom.Text = Motor(Motornummer, 0).Stromgrenze.ToString & "%"
            If Language = "D" Then
                lblPhasenstromText.Text = "Stromgrenze:"
            Else
                lblPhasenstromText.Text = "Current Limit:"
            End If
        End If

        ' With a gearbox the ratio and the output speed are shown; without one all four labels are
        ' hidden. The output speed passes True and Untersetzung to Hz_in_Umin, where the top-speed
        ' label passes False and 1.
        If Motor(Motornummer, 0).Getriebe Then
            lblGetriebeuntersetzungText.Visible = True
            lblGetriebeuntersetzung.Visible = True
            lblGetriebeuntersetzung.Text = Motor(Motornummer, 0).Untersetzung.ToString & ":1"
            lblAusgangsdrehzahlText.Visible = True
            lblAusgangsdrehzahl.Visible = True
            ' On other controllers mode F picks the largest of Startfrequenz and both maximum
            ' frequencies, and every other mode picks the larger of Startfrequenz and
            ' Maximalfrequenz1. Unlike the top-speed block, this covers all modes, not just P, D
            ' and T. Equal values fall through to the later branch, which shows the same number.
            If Motor(Motornummer, 0).Steuerung <> "DMCI62" Then
                If Motor(Motornummer, 0).Betriebsmodus = "F" Then
                    If Motor(Motornummer, Satznummer).Maximalfrequenz2 > Motor(Motornummer, Satznummer).Maximalfrequenz1 Then
                        If Motor(Motornummer, Satznummer).Maximalfrequenz2 > Motor(Motornummer, Satznummer).Startfrequenz Then
                            If Language = "D" Then
                                lblAusgangsdrehzahl.Text = Hz_in_Umin(Motor(Motornummer, Satznummer).Maximalfrequenz2, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, True, Motor(Motornummer, 0).Untersetzung).ToString("N1") & " U/min"
                            Else
                                lblAusgangsdrehzahl.Text = Hz_in_Umin(Motor(Motornummer, Satznummer).Maximalfrequenz2, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, True, Motor(Motornummer, 0).Untersetzung).ToString("N1") & " rpm"
                            End If
                        Else
                            If Language = "D" Then
                                lblAusgangsdrehzahl.Text = Hz_in_Umin(Motor(Motornummer, Satznummer).Startfrequenz, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, True, Motor(Motornummer, 0).Untersetzung).ToString("N1") & " U/min"
                            Else
                                lblAusgangsdrehzahl.Text = Hz_in_Umin(Motor(Motornummer, Satznummer).Startfrequenz, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, True, Motor(Motornummer, 0).Untersetzung).ToString("N1") & " rpm"
                            End If
                        End If
                    Else
                        If Motor(Motornummer, Satznummer).Maximalfrequenz1 > Motor(Motornummer, Satznummer).Startfrequenz Then
                            If Language = "D" Then
                                lblAusgangsdrehzahl.Text = Hz_in_Umin(Motor(Motornummer, Satznummer).Maximalfrequenz1, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, True, Motor(Motornummer, 0).Untersetzung).ToString("N1") & " U/min"
                            Else
                                lblAusgangsdrehzahl.Text = Hz_in_Umin(Motor(Motornummer, Satznummer).Maximalfrequenz1, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, True, Motor(Motornummer, 0).Untersetzung).ToString("N1") & " rpm"
                            End If
                        Else
                            If Language = "D" Then
                                lblAusgangsdrehzahl.Text = Hz_in_Umin(Motor(Motornummer, Satznummer).Startfrequenz, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, True, Motor(Motornummer, 0).Untersetzung).ToString("N1") & " U/min"
                            Else
                                lblAusgangsdrehzahl.Text = Hz_in_Umin(Motor(Motornummer, Satznummer).Startfrequenz, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, True, Motor(Motornummer, 0).Untersetzung).ToString("N1") & " rpm"
                            End If
                        End If
                    End If
                Else
                    If Motor(Motornummer, Satznummer).Maximalfrequenz1 > Motor(Motornummer, Satznummer).Startfrequenz Then
                        If Language = "D" Then
                            lblAusgangsdrehzahl.Text = Hz_in_Umin(Motor(Motornummer, Satznummer).Maximalfrequenz1, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, True, Motor(Motornummer, 0).Untersetzung).ToString("N1") & " U/min"
                        Else
                            lblAusgangsdrehzahl.Text = Hz_in_Umin(Motor(Motornummer, Satznummer).Maximalfrequenz1, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, True, Motor(Motornummer, 0).Untersetzung).ToString("N1") & " rpm"
                        End If
                    Else
                        If Language = "D" Then
                            lblAusgangsdrehzahl.Text = Hz_in_Umin(Motor(Motornummer, Satznummer).Startfrequenz, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, True, Motor(Motornummer, 0).Untersetzung).ToString("N1") & " U/min"
                        Else
                            lblAusgangsdrehzahl.Text = Hz_in_Umin(Motor(Motornummer, Satznummer).Startfrequenz, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, True, Motor(Motornummer, 0).Untersetzung).ToString("N1") & " rpm"
                        End If
                    End If
                End If
            Else
                ' DMCI62 ignores Startfrequenz here: it uses the larger maximum frequency in mode
                ' F and Maximalfrequenz1 in any other mode.
                If Motor(Motornummer, 0).Betriebsmodus = "F" Then
                    If Motor(Motornummer, Satznummer).Maximalfrequenz2 > Motor(Motornummer, Satznummer).Maximalfrequenz1 Then
                        If Language = "D" Then
                            lblAusgangsdrehzahl.Text = Hz_in_Umin(Motor(Motornummer, Satznummer).Maximalfrequenz2, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, True, Motor(Motornummer, 0).Untersetzung).ToString("N1") & " U/min"
                        Else
                            lblAusgangsdrehzahl.Text = Hz_in_Umin(Motor(Motornummer, Satznummer).Maximalfrequenz2, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, True, Motor(Motornummer, 0).Untersetzung).ToString("N1") & " rpm"
                        End If
                    Else
                        If Language = "D" Then
                            lblAusgangsdrehzahl.Text = Hz_in_Umin(Motor(Motornummer, Satznummer).Maximalfrequenz1, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, True, Motor(Motornummer, 0).Untersetzung).ToString("N1") & " U/min"
                        Else
                            lblAusgangsdrehzahl.Text = Hz_in_Umin(Motor(Motornummer, Satznummer).Maximalfrequenz1, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, True, Motor(Motornummer, 0).Untersetzung).ToString("N1") & " rpm"
                        End If
                    End If
                Else
                    If Language = "D" Then
                        lblAusgangsdrehzahl.Text = Hz_in_Umin(Motor(Motornummer, Satznummer).Maximalfrequenz1, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, True, Motor(Motornummer, 0).Untersetzung).ToString("N1") & " U/min"
                    Else
                        lblAusgangsdrehzahl.Text = Hz_in_Umin(Motor(Motornummer, Satznummer).Maximalfrequenz1, Motor(Motornummer, 0).Schrittmodus, Motor(Motornummer, 0).Schrittwinkel, True, Motor(Motornummer, 0).Untersetzung).ToString("N1") & " rpm"
                    End If
                End If
            End If
        Else
            lblGetriebeuntersetzungText.Visible = False
            lblGetriebeuntersetzung.Visible = False
            lblAusgangsdrehzahlText.Visible = False
            lblAusgangsdrehzahl.Visible = False
        End If

        ' Step resolution for stepper controllers: the step angle divided by the microstep factor
        ' and, with a gearbox, by Untersetzung, giving degrees per step. Example: 1.8° in
        ' Halbschritt gives 0.900 °/Step.
        If Motor(Motornummer, 0).Steuerung <> "DMCI62" Then
            Schrittmodus = Motor(Motornummer, 0).Schrittmodus
            Select Case Schrittmodus
                Case "Vollschritt"
                    dblWert = 1
                Case "Halbschritt"
                    dblWert = 2
                Case "Viertelschritt"
                    dblWert = 4
                Case "Fünftelschritt"
                    dblWert = 5
                Case "Achtelschritt"
                    dblWert = 8
                Case "Zehntelschritt"
                    dblWert = 10
                Case "Sechzehntelschritt"
                    dblWert = 16
            End Select

            dblWert = Motor(Motornummer, 0).Schrittwinkel / dblWert
            If Motor(Motornummer, 0).Getriebe Then dblWert = dblWert / Motor(Motornummer, 0).Untersetzung

            ' For linear units the fraction of a revolution is multiplied by the feed per
            ' revolution. Values below 0.01 mm are shown in µm with two decimals. Example: 0.9°
            ' with a feed constant of 2 gives 0.9 / 360 * 2 = 0.005 mm, shown as 5.00 µm.
            If Motor(Motornummer, 0).EinheitSchritte = "mm" Then
                dblWert = (dblWert / 360) * Motor(Motornummer, 0).Vorschubkonstante
                If dblWert < 0.01 Then
                    dblWert *= 1000
                    If Language = "D" Then
                        lblSchrittauflösung.Text = dblWert.ToString("N2") & " µm/Schritt"
                    Else
                        lblSchrittauflösung.Text = dblWert.ToString("N2") & " µm/Step"
                    End If
                Else
                    If Language = "D" Then
                        lblSchrittauflösung.Text = dblWert.ToString("N3") & " mm/Schritt"
                    Else
                        lblSchrittauflösung.Text = dblWert.ToString("N3") & " mm/Step"
                    End If
                End If
            Else
                If Language = "D" Then
                    lblSchrittauflösung.Text = dblWert.ToString("N3") & " °/Schritt"
                Else
                    lblSchrittauflösung.Text = dblWert.ToString("N3") & " °/Step"
                End If
            End If
        Else
            ' DMCI62 takes its resolution from the encoder at four counts per line, so 500 lines
            ' give 2000 counts per revolution.
            dblWert = Motor(Motornummer, 0).Encoderstrichzahl * 4
            If Motor(Motornummer, 0).EinheitSchritte = "mm" Then
                ' Untersetzung is applied here whether or not Getriebe is set, unlike the stepper
                ' branch. Example: 2000 counts, ratio 1 and feed constant 4 give 0.002 mm, shown
                ' as 2.00 µm.
                dblWert = (1 / dblWert) / Motor(Motornummer, 0).Untersetzung * Motor(Motornummer, 0).Vorschubkonstante
                If dblWert < 0.01 Then
                    dblWert *= 1000
                    If Language = "D" Then
                        lblSchrittauflösung.Text = dblWert.ToString("N2") & " µm/Schritt"
                    Else
                        lblSchrittauflösung.Text = dblWert.ToString("N2") & " µm/Step"
                    End If
                Else
                    If Language = "D" Then
                        lblSchrittauflösung.Text = dblWert.ToString("N3") & " mm/Schritt"
                    Else
                        lblSchrittauflösung.Text = dblWert.ToString("N3") & " mm/Step"
                    End If
                End If
            Else
                ' The angular resolution leaves the gearbox out: 2000 counts give 360 / 2000 =
                ' 0.180 °/Step.
                dblWert = 360 / dblWert
                If Language = "D" Then
                    lblSchrittauflösung.Text = dblWert.ToString("N3") & " °/Schritt"
                Else
                    lblSchrittauflösung.Text = dblWert.ToString("N3") & " °/Step"
                End If
            End If
        End If
    End Sub

#End Region

End Class
