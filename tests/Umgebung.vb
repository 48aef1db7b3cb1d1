Imports System.Linq
Imports Microsoft.Win32
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Test helpers: every form of the program runs on one UI thread, message boxes are answered by a
''' Windows Forms timer on that thread, and the controller stand-in is started the way start.sh does
''' (stubs/Steuerung/starten.sh on a socat pseudo-terminal pair, COM1 pointed at it).
''' </summary>
Public Module Umgebung
    ''' <summary>Texts of the message boxes answered since the last Ui call.</summary>
    Public Meldungen As New List(Of String)
    ''' <summary>Button that answers a question box ("Yes", "No", "OK", "Cancel").</summary>
    Public Antwort As String = "Yes"
    ''' <summary>One-shot hook for another modal window; True when it was handled.</summary>
    Public Dialog As Func(Of Form, Boolean)
    Public ReadOnly Wurzel As String = Wurzel_suchen()
    ''' <summary>Exceptions that the UI thread's message loop caught (e.g. in a paint handler).</summary>
    Private ReadOnly Ausnahmen As New List(Of Exception)
    Private Bote As Control
    Private UiThread As Threading.Thread
    Private Verzeichnis As String
    Private ReadOnly RegistrierungVorher As Dictionary(Of String, Object) = Registrierung_lesen()

    Private Function Wurzel_suchen() As String
        Dim d As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until IO.Directory.Exists(IO.Path.Combine(d, "stubs"))
            d = IO.Path.GetDirectoryName(d.TrimEnd("/"c))
        Loop
        Return d
    End Function

    ''' <summary>Runs the action on the UI thread and rethrows what it threw.</summary>
    Public Sub Ui(ByVal Aktion As Action)
        If Bote Is Nothing Then
            Dim Bereit As New Threading.ManualResetEvent(False)
            UiThread = New Threading.Thread(Sub()
                                              AddHandler Application.ThreadException, Sub(s, a) Ausnahmen.Add(a.Exception)
                                              Bote = New Control
                                              Bote.CreateControl()
                                              Dim Wächter As New Timer With {.Interval = 100}
                                              AddHandler Wächter.Tick, AddressOf Fenster_beantworten
                                              Wächter.Start()
                                              Bereit.Set()
                                              Application.Run()
                                          End Sub)
            UiThread.SetApartmentState(Threading.ApartmentState.STA)
            UiThread.IsBackground = True
            UiThread.Start()
            Bereit.WaitOne()
        End If
        Meldungen.Clear()
        Dim Fehler As Exception = Nothing
        Bote.Invoke(New MethodInvoker(Sub()
                                          Try
                                              Aktion()
                                          Catch ex As Exception
                                              Fehler = ex
                                          End Try
                                      End Sub))
        If Fehler Is Nothing And Ausnahmen.Count > 0 Then Fehler = Ausnahmen(0)
        Ausnahmen.Clear()
        If Fehler IsNot Nothing Then Throw New Exception(Fehler.ToString, Fehler)
    End Sub

    Private Sub Fenster_beantworten(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If Not f.Visible Then Continue For
            If f.GetType.Name = "MessageBoxForm" Then
                Meldungen.Add(CStr(f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                Dim Knöpfe As List(Of Button) = f.Controls.OfType(Of Button).ToList
                Dim Knopf As Button = Knöpfe.FirstOrDefault(Function(b) b.Text = Antwort)
                If Knopf Is Nothing Then Knopf = Knöpfe.First
                Knopf.PerformClick()
                Exit Sub
            ElseIf Dialog IsNot Nothing AndAlso Dialog(f) Then
                Dialog = Nothing
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>Starts a fresh controller stand-in and points COM1 at it.</summary>
    Public Sub Steuerung_starten(Optional ByVal Optionen As String = "")
        Steuerung_beenden()
        Verzeichnis = IO.Path.Combine(IO.Path.GetTempPath, "pdi-test-" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(Verzeichnis)
        Process.Start(New ProcessStartInfo("bash", """" & Wurzel & "/stubs/Steuerung/starten.sh"" " & Verzeichnis & " " & Optionen) With {.UseShellExecute = False})
        Do Until IO.File.Exists(Verzeichnis & "/com1")
            Threading.Thread.Sleep(50)
        Loop
        Environment.SetEnvironmentVariable("COM1", Verzeichnis & "/com1")
        Com.Port = 1
    End Sub

    Private Sub Steuerung_beenden()
        If Verzeichnis Is Nothing Then Exit Sub
        Process.Start("pkill", "-f " & Verzeichnis).WaitForExit()
        Verzeichnis = Nothing
    End Sub

    ''' <summary>The main window as the program shows it, with a saved COM1 and German, after File › New and Mode › Position.</summary>
    Public Function Hauptfenster() As frmHauptmenue
        If Verzeichnis Is Nothing Then Steuerung_starten()
        Dim f As frmHauptmenue = Nothing
        Ui(Sub()
               If Not frmHauptmenue.DefInstance.Visible Then
                   Registrierung_schreiben("1", "D")
                   frmHauptmenue.DefInstance.Show()
               End If
               Com.Port = 1
               f = frmHauptmenue.DefInstance
               If Language <> "D" Then f.mnuSpracheDeutsch.PerformClick()
               f.mnuDateiNeu.PerformClick()
               f.mnuPosition.PerformClick()
           End Sub)
        Return f
    End Function

    ''' <summary>Raises GotFocus as a click into the control does (no window manager gives focus here).</summary>
    Public Sub Fokus(ByVal Feld As Control)
        GetType(Control).GetMethod("OnGotFocus", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Feld, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>Selects a record as a click into its distance field does.</summary>
    Public Sub Satz_wählen(ByVal f As frmHauptmenue, ByVal Nummer As Integer)
        Fokus(CType(CallByName(f, "txtStrecke" & Nummer, CallType.Get), Control))
    End Sub

    Public Function Registrierung_lesen() As Dictionary(Of String, Object)
        Dim Schlüssel As RegistryKey = Registry.CurrentUser.OpenSubKey("PDI_PORT")
        If Schlüssel Is Nothing Then Return Nothing
        Return Schlüssel.GetValueNames.ToDictionary(Function(n) n, Function(n) Schlüssel.GetValue(n))
    End Function

    ''' <summary>Writes HKCU\PDI_PORT as the program does; Nothing for the port deletes the key.</summary>
    Public Sub Registrierung_schreiben(ByVal Port As String, ByVal Sprache As String)
        Registry.CurrentUser.DeleteSubKeyTree("PDI_PORT", False)
        If Port Is Nothing Then Exit Sub
        Dim Schlüssel As RegistryKey = Registry.CurrentUser.CreateSubKey("PDI_PORT")
        Schlüssel.SetValue("Portnummer", Port)
        If Sprache IsNot Nothing Then Schlüssel.SetValue("Language", Sprache)
        Schlüssel.Close()
    End Sub

    ''' <summary>After the last test: closes the windows, ends the UI thread and the stand-in, restores the registry.</summary>
    Public Sub Aufräumen()
        If Bote IsNot Nothing Then
            Bote.Invoke(New MethodInvoker(Sub()
                                              For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                                  f.Dispose()
                                              Next
                                              Application.ExitThread()
                                          End Sub))
            UiThread.Join(10000)
        End If
        Steuerung_beenden()
        Registry.CurrentUser.DeleteSubKeyTree("PDI_PORT", False)
        If RegistrierungVorher Is Nothing Then Exit Sub
        Dim Schlüssel As RegistryKey = Registry.CurrentUser.CreateSubKey("PDI_PORT")
        For Each w In RegistrierungVorher
            Schlüssel.SetValue(w.Key, w.Value)
        Next
        Schlüssel.Close()
    End Sub
End Module

''' <summary>All tests share the program's one UI thread and stand-in, so they run as one collection.</summary>
<CollectionDefinition("Programm")>
Public Class Programm
    Implements ICollectionFixture(Of Programmende)
End Class

Public Class Programmende
    Implements IDisposable
    Public Sub Dispose() Implements IDisposable.Dispose
        Aufräumen()
    End Sub
End Class
