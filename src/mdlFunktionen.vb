''' <summary>
''' Converts motor quantities between user units (rpm, degrees, millimetres, mm/s) and step or
''' frequency values, and estimates the steps and time a stepped acceleration ramp takes. Each
''' conversion maps the Schrittmodus text to a step fraction and applies step angle and Vorschub.
''' When Getriebe is set, it then multiplies or divides by Untersetzung. Most conversions take no
''' motor index but read Motor(Motornummer, 0).Steuerung from the shared array, so Motornummer must
''' point at a filled entry first. One compared controller string switches them to encoder-count
''' formulas. The two ramp functions walk the same 100 Hz levels and must stay in step.
''' </summary>
Module mdlFunktionen

    'Wichtigste Routinen

#Region "eine Bibliothek mit Funktionen, die am häufigsten benutzt werden"

#Region "Grundbefehle für die Steuerung"
    'Grundbefehle für die Motorsteuerung

    Public Motor(16, 16) As clsMotor 'Motor(Section, Axis)
    ''' <summary>
    ''' Motornummer is the first index into Motor (declared 16,16, so indices 0 to 16); the
    ''' conversions below read Motor(Motornummer, 0) through it instead of taking a parameter.
    ''' </summary>
    Public Satznummer As Integer, Motornummer As Integer
    Public NeuBerechnen As Boolean, GrafikNeu As Boolean
    Public ErsterSatzstart As Boolean
    ''' <summary>
    ''' This declaration makes both InputBuffer and letzteRichtung String fields, each starting as
    ''' Nothing.
    ''' </summary>
    Public InputBuffer, letzteRichtung As String
    ''' <summary>
    ''' The registry routines in mdlOpenSave show German messages when this equals "D" and English
    ''' ones otherwise.
    ''' </summary>
    Public Language As String
#End Region

#Region "Umrechnungfunktionen"

    'Geschwindigkeit Umrechnung von Umin in Hz
    Public Function Umin_in_Hz(ByVal Frequenz As Double, ByVal Schrittmodus As String, ByVal Schrittwinkel As Double, ByVal Getriebe As Boolean, ByVal Untersetzung As Double) As Double
        ' Schrittmod is the fraction of a full step per pulse; an unlisted Schrittmodus leaves it
        ' at 0, so the division yields infinity and the later CInt throws an OverflowException.
        Dim Schrittmod As Double
        Dim ergebnis As Double

        'Schrittmodus
        Select Case Schrittmodus
            Case "Vollschritt"
                Schrittmod = 1.0
            Case "Halbschritt"
                Schrittmod = 0.5
            Case "Viertelschritt"
                Schrittmod = 0.25
            Case "Fünftelschritt"
                Schrittmod = 0.2
            Case "Achtelschritt"
                Schrittmod = 0.125
            Case "Zehntelschritt"
                Schrittmod = 0.1
            Case "Sechzehntelschritt"
                Schrittmod = 0.0625
        End Select

        ' Example: 60 rpm, 1.8° step angle, Halbschritt: 60 / 60 = 1 rev/s, × 360 = 360°/s, / 1.8
        ' = 200, / 0.5 = 400 Hz before gearing.
        ergebnis = (Frequenz / 60) * 360 / Schrittwinkel / Schrittmod

        'Getriebe
        If Getriebe = True Then
            ergebnis = ergebnis * Untersetzung
        End If

        'In Hz wandeln
        ergebnis = ergebnis / 100
        ' Dividing by 100, rounding with CInt and multiplying back snaps the result to a multiple
        ' of 100 Hz; CInt rounds halves to even, so 450 becomes 400 and 550 becomes 600.
        ergebnis = CInt(ergebnis)
        ergebnis = ergebnis * 100

        'Funktionsergebnis 
        Umin_in_Hz = ergebnis
    End Function

    'Strecke in Schritte umrechnen
    Function Strecke_in_Schritte(ByVal Strecke As Double, ByVal Einheit As String, ByVal Schrittwinkel As Double, ByVal Schrittmodus As String, ByVal Getriebe As Boolean, ByVal Untersetzung As Double, ByVal Vorschub As Double) As Integer
        Dim Berechnung As Double
        Dim Schrittmod As Double
        'Schrittmodus
        Select Case Schrittmodus
            Case "Vollschritt"
                Schrittmod = 1.0
            Case "Halbschritt"
                Schrittmod = 0.5
            Case "Viertelschritt"
                Schrittmod = 0.25
            Case "Fünftelschritt"
                Schrittmod = 0.2
            Case "Achtelschritt"
                Schrittmod = 0.125
            Case "Zehntelschritt"
                Schrittmod = 0.1
            Case "Sechzehntelschritt"
                Schrittmod = 0.0625
        End Select

        ' An Einheit other than the three listed leaves the Integer result at its default 0.
        Select Case Einheit
            Case "Schritte"
                Strecke_in_Schritte = CInt(Strecke)
            Case "Grad"
                ' Example: 90° at 1.8° in Halbschritt gives 90 / 1.8 / 0.5 = 100 steps, or 300
                ' with Untersetzung 3.
                Berechnung = Strecke / Schrittwinkel / Schrittmod
                'Getriebe
                If Getriebe = True Then
                    Berechnung = Berechnung * Untersetzung
                End If
                Strecke_in_Schritte = CInt(Berechnung)
            Case "mm"
                ' Only this unit reads the shared Motor array, through the global Motornummer, so
                ' that entry must exist or the property access fails.
                If Motor(Motornummer, 0).Steuerung <> "DMCI62" Then
                    ' Vorschub is travel per motor revolution: 10 mm with Vorschub 5 is 2
                    ' revolutions, × 360 / 1.8 / 0.5 = 800 steps.
                    Berechnung = Strecke / Vorschub * 360 / Schrittwinkel / Schrittmod
                    'Getriebe
                    If Getriebe = True Then
                        Berechnung = Berechnung * Untersetzung
                    End If
                    Strecke_in_Schritte = CInt(Berechnung)
                Else
                    ' For the encoder controller the target is in encoder counts: revolutions ×
                    ' Encoderstrichzahl × 4, so 10 mm at Vorschub 5 with 500 lines gives 4000.
                    Berechnung = Strecke / Vorschub * Motor(Motornummer, 0).Encoderstrichzahl * 4
                    'Getriebe
                    If Getriebe = True Then
                        Berechnung = Berechnung * Untersetzung
                    End If
                    Strecke_in_Schritte = CInt(Berechnung)
                End If
        End Select
    End Function

    'Strecke in Grad umrechnen
    Function Schritte_in_Grad(ByVal Strecke As Double, ByVal Schrittmodus As String, ByVal Schrittwinkel As Double, ByVal Getriebe As Boolean, ByVal Untersetzung As Double, ByVal Encoderstriche As Integer) As Double
        Dim Ergebnis As Double
        Dim Schrittmod As Double

        'Schrittmodus
        Select Case Schrittmodus
            Case "Vollschritt"
                Schrittmod = 1.0
            Case "Halbschritt"
                Schrittmod = 0.5
            Case "Viertelschritt"
                Schrittmod = 0.25
            Case "Fünftelschritt"
                Schrittmod = 0.2
            Case "Achtelschritt"
                Schrittmod = 0.125
            Case "Zehntelschritt"
                Schrittmod = 0.1
            Case "Sechzehntelschritt"
                Schrittmod = 0.0625
        End Select

        'Berechnung
        If Not Motor(Motornummer, 0).Steuerung = "DMCI62" Then
            ' Reverses the Grad case of Strecke_in_Schritte: 100 steps × 1.8 × 0.5 = 90°;
            ' Untersetzung is then divided out rather than multiplied in.
            Ergebnis = Strecke * Schrittwinkel * Schrittmod
        Else
            ' The encoder branch ignores step angle and mode and divides by Encoderstriche alone,
            ' whereas Strecke_in_Schritte multiplies by Encoderstrichzahl × 4.
            Ergebnis = (Strecke / Encoderstriche) * 360
        End If

        'Getriebe
        If Getriebe = True Then
            Ergebnis = Ergebnis / Untersetzung
        End If

        Return Ergebnis
    End Function

    'Strecke in Millimeter umrechnen
    Function Schritte_in_mm(ByVal Strecke As Double, ByVal Schrittmodus As String, ByVal Schrittwinkel As Double, ByVal Vorschub As Double, ByVal Getriebe As Boolean, ByVal Untersetzung As Double, ByVal Encoderstrichzahl As Integer) As Double
        Dim Ergebnis As Double
        Dim Schrittmod As Double

        'Schrittmodus
        Select Case Schrittmodus
            Case "Vollschritt"
                Schrittmod = 1.0
            Case "Halbschritt"
                Schrittmod = 0.5
            Case "Viertelschritt"
                Schrittmod = 0.25
            Case "Fünftelschritt"
                Schrittmod = 0.2
            Case "Achtelschritt"
                Schrittmod = 0.125
            Case "Zehntelschritt"
                Schrittmod = 0.1
            Case "Sechzehntelschritt"
                Schrittmod = 0.0625
        End Select

        'Berechnung
        If Motor(Motornummer, 0).Steuerung = "DMCI62" Then
            ' Counts divided by Encoderstrichzahl give revolutions, times Vorschub gives
            ' millimetres.
            Ergebnis = Strecke / Encoderstrichzahl * Vorschub
        Else
            ' Example: 800 steps × 1.8 × 0.5 = 720°, / 360 = 2 revolutions, × Vorschub 5 = 10 mm.
            Ergebnis = Strecke * Schrittwinkel * Schrittmod / 360 * Vorschub
        End If

        'Getriebe
        If Getriebe = True Then
            Ergebnis = Ergebnis / Untersetzung
        End If

        Return Ergebnis
    End Function

    'Geschwindigkeit Umrechnung von Hz in Umin
    Public Function Hz_in_Umin(ByVal Frequenz As Double, ByVal Schrittmodus As String, ByVal Schrittwinkel As Double, ByVal Getriebe As Boolean, ByVal Untersetzung As Double) As Double
        Dim shm As Double

        Dim ergebnis As Double

        'Schrittmodus
        Select Case Schrittmodus
            Case "Vollschritt"
                shm = 1.0
            Case "Halbschritt"
                shm = 0.5
            Case "Viertelschritt"
                shm = 0.25
            Case "Fünftelschritt"
                shm = 0.2
            Case "Achtelschritt"
                shm = 0.125
            Case "Zehntelschritt"
                shm = 0.1
            Case "Sechzehntelschritt"
                shm = 0.0625
        End Select

        'Turnaround
        If Not Motor(Motornummer, 0).Steuerung = "DMCI62" Then
            ' 360 / Schrittwinkel / shm is steps per revolution, 400 for 1.8° in Halbschritt, so
            ' 400 Hz / 400 × 60 = 60 rpm; unlike Umin_in_Hz nothing is rounded.
            ergebnis = Frequenz / (360 / Schrittwinkel / shm) * 60
        Else
            ' For the encoder controller the input is taken as the speed itself and only the gear
            ' division follows.
            ergebnis = Frequenz
        End If


        'Getriebe
        If Getriebe = True Then
            ergebnis = ergebnis / Untersetzung
        End If

        'Functionserte
        Hz_in_Umin = ergebnis
    End Function

    'Geschwindigkeit Umrechnung von Hz in mm/s
    Public Function Hz_in_mms(ByVal Frequenz As Double, ByVal Schrittmodus As String, ByVal Schrittwinkel As Double, ByVal Vorschub As Double, ByVal Getriebe As Boolean, ByVal Untersetzung As Double) As Double
        Dim shm As Double

        Dim ergebnis As Double

        'Schrittmodus
        Select Case Schrittmodus
            Case "Vollschritt"
                shm = 1.0
            Case "Halbschritt"
                shm = 0.5
            Case "Viertelschritt"
                shm = 0.25
            Case "Fünftelschritt"
                shm = 0.2
            Case "Achtelschritt"
                shm = 0.125
            Case "Zehntelschritt"
                shm = 0.1
            Case "Sechzehntelschritt"
                shm = 0.0625
        End Select

        'Turnaround
        If Not Motor(Motornummer, 0).Steuerung = "DMCI62" Then
            ' Pulses per second over steps per revolution gives revolutions per second, times
            ' Vorschub gives mm/s: 400 Hz / 400 × 5 = 5 mm/s.
            ergebnis = Frequenz / (360 / Schrittwinkel / shm) * Vorschub
        Else
            ' This branch divides by 60 first, so 600 with Vorschub 5 gives 50.
            ergebnis = (Frequenz / 60) * Vorschub
        End If

        'Getriebe
        If Getriebe = True Then
            ergebnis = ergebnis / Untersetzung
        End If

        'Functionserte
        Hz_in_mms = ergebnis
    End Function

    'Geschwindigkeit Umrechnung von mm/s in Hz
    Public Function mms_in_Hz(ByVal Frequenz As Double, ByVal Schrittmodus As String, ByVal Schrittwinkel As Double, ByVal Vorschub As Double, ByVal Getriebe As Boolean, ByVal Untersetzung As Double) As Double
        Dim shm As Double

        Dim ergebnis As Double

        'Schrittmodus
        Select Case Schrittmodus
            Case "Vollschritt"
                shm = 1.0
            Case "Halbschritt"
                shm = 0.5
            Case "Viertelschritt"
                shm = 0.25
            Case "Fünftelschritt"
                shm = 0.2
            Case "Achtelschritt"
                shm = 0.125
            Case "Zehntelschritt"
                shm = 0.1
            Case "Sechzehntelschritt"
                shm = 0.0625
        End Select

        'Turnaround
        If Not Motor(Motornummer, 0).Steuerung = "DMCI62" Then
            ' Here Frequenz carries a speed in mm/s: 5 / Vorschub 5 = 1 rev/s, × 360 / 1.8 / 0.5 =
            ' 400 Hz; Untersetzung is multiplied in, reversing Hz_in_mms.
            ergebnis = Frequenz / Vorschub * 360 / Schrittwinkel / shm
        Else
            ' Reverses the encoder branch of Hz_in_mms: 50 / 5 × 60 = 600.
            ergebnis = Frequenz / Vorschub * 60
        End If

        'Getriebe
        If Getriebe = True Then
            ergebnis = ergebnis * Untersetzung
        End If

        'Functionserte
        mms_in_Hz = ergebnis
    End Function
    ''' <summary>
    ''' Sums steps over a ramp climbing in 100 Hz levels from Startfrequenz to Maximalfrequenz; each
    ''' level adds the steps made in 1 ms at that frequency (at least one) times Rampe.
    ''' </summary>
    Public Function Beschleunigungs_Schritte(ByVal Startfrequenz As Double, ByVal Maximalfrequenz As Double, ByVal Rampe As Integer) As Integer
        Dim erg As Integer

        Dim Intervall As Integer
        Dim Schrittzahl As Integer
        Dim timer As Integer
        ' Both limits are rounded to whole 100 Hz levels; if the maximum level is below the start
        ' level the loop does not run and 0 is returned.
        timer = CInt(Startfrequenz / 100)

        Intervall = CInt(Maximalfrequenz / 100)

        For i As Integer = timer To Intervall
            ' 0.001 / (1 / f) is f × 1 ms, i.e. 0.1 × i steps; at i = 0 the inner division gives
            ' infinity, the result is 0 and is raised to 1 below.
            Schrittzahl = CInt(0.001 / (1 / (i * 100)))
            If Schrittzahl = 0 Then
                Schrittzahl = 1
            End If
            ' Example: Start 400, Max 1000, Rampe 2 covers levels 4 to 10, each giving 1 step (0.4
            ' to 1.0 rounded, then the minimum), so 7 × 2 = 14.
            erg = erg + (Schrittzahl * Rampe)
        Next

        Return erg
    End Function

    ''' <summary>
    ''' Uses the same levels and step counts as Beschleunigungs_Schritte but adds each level's time
    ''' in seconds, so a change to one loop must be copied to the other.
    ''' </summary>
    Public Function Beschleunigungs_Zeit(ByVal Startfrequenz As Double, ByVal Maximalfrequenz As Double, ByVal Rampe As Integer) As Double
        Dim erg As Double

        Dim Intervall As Integer
        Dim Schrittzahl As Integer
        Dim timer As Integer
        timer = CInt(Startfrequenz / 100)

        Intervall = CInt(Maximalfrequenz / 100)

        For i As Integer = timer To Intervall
            Schrittzahl = CInt(0.001 / (1 / (i * 100)))
            If Schrittzahl = 0 Then
                Schrittzahl = 1
            End If
            ' Steps at a level divided by its frequency: Start 400, Max 1000, Rampe 2 gives 2/400
            ' + 2/500 + … + 2/1000 ≈ 0.0219 s; a level of 0 divides by zero, giving infinity.
            erg = erg + (CDbl(Schrittzahl * Rampe) / CDbl(i * 100))
        Next

        Return erg
    End Function


#End Region

#End Region

End Module
