' Stand-in for the stepper-motor controller (a device, not rebuilt here): a simulated module that answers the
' program's serial frames on its end of a pseudo-terminal pair, as ../shared/controller-protocol.md describes them.
' Start: mono Steuerung.exe <device> [--typ 4I|4J|6J|C2|1I] [--fehler]
'   --typ    the type code of the version query (default 4J, PD4-I-V2)
'   --fehler starts with a position error (status bit 2) that "D" clears
Module Steuerung
    Private Adresse As Integer = 1
    Private Typ As String = "4J"
    Private Speicher(255) As Integer            ' what "Z aaa" reads back
    Private Modus, Art, Start, Max1, Max2, Rampe, Richtung, Umkehr, Durchgänge, Pause As Integer
    Private Schritte As Long
    Private Position As Long                      ' Zählerstand, 24 Bit
    Private Positionsfehler As Boolean
    Private Abtastwert As Integer                 ' X/Y: Nummer der gelesenen Drehzahl (je ms) ab X
    Private Läuft As Boolean, Endlos As Boolean, Geschwindigkeit As Integer
    Private Beginn As Date, Ende As Date, Zielposition As Long

    Sub Main(ByVal Argumente As String())
        For i As Integer = 1 To Argumente.Length - 1
            If Argumente(i) = "--typ" Then Typ = Argumente(i + 1)
            If Argumente(i) = "--fehler" Then Positionsfehler = True
        Next
        Grundwerte()
        ' getrennt zum Lesen und Schreiben, damit kein gelesenes Byte zurückgeschrieben wird
        Dim Leitung As New IO.FileStream(Argumente(0), IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite, 1)
        Dim Sender As New IO.FileStream(Argumente(0), IO.FileMode.Open, IO.FileAccess.Write, IO.FileShare.ReadWrite, 1)
        Dim Rahmen As New List(Of Byte)
        Do
            Dim b As Integer = Leitung.ReadByte()
            If b < 0 Then Threading.Thread.Sleep(10) : Continue Do
            ' positionell: "#", Adressbyte, Befehlsbyte, Parameter bis CR (Adresse 10 und 13 sind LF und CR)
            If Rahmen.Count = 0 And b <> Asc("#") Then Continue Do
            Rahmen.Add(CByte(b))
            If Rahmen.Count > 3 And b = 13 Then
                Dim Antwort As Byte() = Beantworten(Rahmen(1), Chr(Rahmen(2)), Text.Encoding.ASCII.GetString(Rahmen.ToArray, 3, Rahmen.Count - 4))
                If Antwort IsNot Nothing Then Sender.Write(Antwort, 0, Antwort.Length) : Sender.Flush()
                Rahmen.Clear()
            End If
        Loop
    End Sub

    Private Sub Grundwerte()
        Dim Werte As Integer() = {2, 0, 1, 100, 50, 1, 1, 0, 0, 0, 0, 0, 49, 0, 0}
        Werte.CopyTo(Speicher, 0)
        If Typ = "1I" Then Speicher(12) = 1
        Modus = 1 : Art = 1 : Schritte = 400 : Start = 400 : Max1 = 1000 : Max2 = 2000 : Rampe = 1 : Durchgänge = 1 : Pause = 10
        For n As Integer = 1 To 16
            Satz_speichern(n)
        Next
        Dim Regler As Integer() = {100, 4, 232, 3, 4, 2, 2, 32, 25, 8, 100, 100, 0, 0}
        Regler.CopyTo(Speicher, 226)
    End Sub

    Private Function Satzlänge() As Integer
        Return IIf(Typ = "4J" Or Typ = "6J" Or Typ = "C2", 13, 11)
    End Function

    Private Sub Satz_speichern(ByVal n As Integer)
        Dim a As Integer = 16 + (n - 1) * Satzlänge()
        Dim s As Long = Schritte And &HFFFFFF
        Dim Werte As Integer() = {Art, s And 255, (s >> 8) And 255, s >> 16, Start \ IIf(Typ = "C2", 10, 100), Max1 \ 100, Max2 \ 100, Rampe, Richtung, Umkehr, Pause, Durchgänge}
        Array.Copy(Werte, 0, Speicher, a, Satzlänge() - 1)
    End Sub

    ' Dauer einer Positionierfahrt in ms: Rampe 100/Rampe Hz je ms hoch bis Max1, fahren, Rampe runter
    Private Function Drehzahl(ByVal t As Double, ByRef Dauer As Double) As Double
        Dim Steigung As Double = 100 / Math.Max(Rampe, 1)
        Dim Spitze As Double = Math.Max(Max1, Start)
        Dim Rampenschritte As Double = (Spitze * Spitze - Start * Start) / (2 * Steigung * 1000)
        If 2 * Rampenschritte > Math.Abs(Schritte) Then
            Spitze = Math.Sqrt(Start * Start + Steigung * 1000 * Math.Abs(Schritte))
            Rampenschritte = Math.Abs(Schritte) / 2
        End If
        Dim Rampenzeit As Double = (Spitze - Start) / Steigung
        Dauer = 2 * Rampenzeit + (Math.Abs(Schritte) - 2 * Rampenschritte) / Spitze * 1000
        If t < 0 Or t >= Dauer Then Return 0
        Return Math.Min(Spitze, Start + Steigung * Math.Min(t, Dauer - t))
    End Function

    Private Sub Fahrt_starten(ByVal Bis_Stopp As Boolean)
        Dim Dauer As Double
        Läuft = True : Endlos = Bis_Stopp : Beginn = Now : Geschwindigkeit = Max1
        Drehzahl(0, Dauer)
        Dim Vorzeichen As Integer = IIf(Richtung = 1, 1, -1)
        If Art = 2 And Modus = 1 Then
            Zielposition = Schritte
        ElseIf Art >= 3 Then
            Zielposition = 0
        Else
            Zielposition = Position + Vorzeichen * Math.Abs(Schritte)
        End If
        Ende = Beginn.AddMilliseconds(Math.Max(Durchgänge, 1) * Dauer + (Math.Max(Durchgänge, 1) - 1) * Pause * 100)
    End Sub

    Private Sub Fahrt_beenden()
        If Endlos Then
            Position += IIf(Richtung = 1, 1, -1) * CLng(Geschwindigkeit * (Now - Beginn).TotalSeconds)
        Else
            Position = Zielposition
        End If
        Position = Position And &HFFFFFF
        If Position > 8388607 Then Position -= 16777216
        Läuft = False
    End Sub

    Private Function Status() As Integer
        If Läuft And Not Endlos And Now >= Ende Then Fahrt_beenden()
        If Positionsfehler Then Return 4
        Return IIf(Läuft, 0, 1)
    End Function

    Private Function Zahl(ByVal Text As String) As Long
        Dim Wert As Double
        Double.TryParse(Text.Replace(",", "."), Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, Wert)
        Return CLng(Wert)
    End Function

    Private Function Beantworten(ByVal Ziel As Integer, ByVal Befehl As Char, ByVal Parameter As String) As Byte()
        If Ziel <> Adresse And Ziel <> 255 Then Return Nothing
        Dim Nutzdaten As String = Parameter
        Dim Wert As Long = Zahl(Parameter)
        Select Case Befehl
            Case "$"c : Nutzdaten = Chr(Status())
            Case " "c : Nutzdaten = Typ
            Case "M"c : Nutzdaten = Adresse.ToString("000")
            Case "m"c : Adresse = CInt(Wert)
            Case "C"c
                Status()
                Dim v As Long = Position And &HFFFFFF
                Nutzdaten = (v >> 16).ToString("000") & ((v >> 8) And 255).ToString("000") & (v And 255).ToString("000")
            Case "c"c : Position = 0
            Case "Z"c : Nutzdaten = Parameter & Speicher(CInt(Wert)).ToString("000")
            Case "!"c : Modus = CInt(Wert) : Speicher(2) = Modus : Nutzdaten = Left(Parameter, 1)
            Case "p"c : Art = CInt(Wert) : Nutzdaten = Left(Parameter, 1)
            Case "s"c : Schritte = Wert
            Case "u"c : Start = CInt(Wert)
            Case "o"c : Max1 = CInt(Wert)
            Case "n"c : Max2 = CInt(Wert)
            Case "b"c : Rampe = CInt(Wert)
            Case "d"c : Richtung = CInt(Wert)
            Case "t"c : Umkehr = CInt(Wert)
            Case "W"c : Durchgänge = CInt(Wert)
            Case "P"c : Pause = CInt(Wert)
            Case ">"c : Satz_speichern(CInt(Wert))
            Case "g"c : Speicher(0) = CInt(Wert)
            Case "i"c : Speicher(3) = CInt(Wert)
            Case "r"c : Speicher(4) = CInt(Wert)
            Case "l"c
                ' e1/e2 -> 005, i1/i2 -> 006, eb0..3 -> 007, ib0..3 -> 008
                Speicher(IIf(Parameter.StartsWith("i"), 6, 5) + IIf(Parameter.Length = 3, 2, 0)) = Val(Right(Parameter, 1))
            Case "e"c : Speicher(9) = CInt(Wert)
            Case "z"c : Speicher(10) = CInt(Wert And 255) : Speicher(11) = CInt((Wert >> 8) And 255)
            Case "<"c : Speicher(12) = CInt(Wert)
            Case "x"c : Speicher(14) = CInt(Wert)
            Case "O"c : Speicher(226) = CInt(Wert)
            Case "U"c : Speicher(227) = CInt(Wert)
            Case "N"c : Speicher(228) = CInt(Wert And 255) : Speicher(229) = CInt((Wert >> 8) And 255)
            Case "H"c : Speicher(230) = CInt(Wert)
            Case "L"c : Speicher(231) = CInt(Wert)
            Case "J"c : Speicher(232) = CInt(Wert)
            Case "K"c : Speicher(233) = CInt(Wert)
            Case "I"c : Speicher(234) = CInt(Wert)
            Case "k"c : Speicher(235) = CInt(Wert)
            Case "V"c : Speicher(236) = CInt(Wert)
            Case "B"c : Speicher(237) = CInt(Wert)
            Case "Q"c : Speicher(238) = CInt(Wert And 255) : Speicher(239) = CInt((Wert >> 8) And 255)
            Case "D"c : Positionsfehler = False
            Case "A"c
                ' Drehzahlbetrieb, Flagge vor dem Trigger und Takt-Richtung manuell laufen bis zum Stopp
                Fahrt_starten(Modus = 2 Or (Modus = 3 And Art < 3) Or (Modus = 4 And Art < 3))
            Case "S"c
                If Läuft Then Fahrt_beenden()
                If Typ = "4I" Then Return New Byte() {CByte(Ziel), Asc("S")}
            Case "+"c : Geschwindigkeit += 100
            Case "-"c : Geschwindigkeit -= 100
            Case "T"c
                ' Trigger: die Schritte ab dem Trigger mit Max2 fahren, dann Ende
                If Läuft Then
                    Fahrt_beenden()
                    Dim Dauer As Double = Math.Abs(Schritte) / Math.Max(Max2, 1) * 1000
                    Läuft = True : Endlos = False : Zielposition = Position + IIf(Richtung = 1, 1, -1) * Math.Abs(Schritte)
                    Ende = Now.AddMilliseconds(Dauer)
                End If
            Case "X"c
                Fahrt_starten(False)
                Abtastwert = 0
            Case "Y"c
                Dim Dauer As Double
                Abtastwert += 1
                Dim v As Integer = CInt(Drehzahl(Abtastwert, Dauer)) And &HFFFF
                Nutzdaten = (v >> 8).ToString("000") & (v And 255).ToString("000")
        End Select
        Dim Antwort As New List(Of Byte)
        Antwort.Add(CByte(Ziel))
        Antwort.Add(CByte(AscW(Befehl)))
        For Each z As Char In Nutzdaten
            Antwort.Add(CByte(AscW(z)))
        Next
        Antwort.Add(13)
        Return Antwort.ToArray
    End Function
End Module
