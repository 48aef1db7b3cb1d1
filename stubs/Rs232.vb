' Stand-in for the serial-port class Rs232, which comes from outside this program and is not at hand.
' It holds only the members the program calls and does the real work on a Linux serial device:
' COM n is the device file named by the environment variable COM<n> (e.g. COM1=/tmp/pty), else /dev/ttyS<n-1>.
Namespace Global
    Public Class Rs232
        Public Enum DataParity
            Parity_None
        End Enum

        Public Enum DataStopBit
            StopBit_1
        End Enum

        Private Const O_RDWR As Integer = 2, O_NOCTTY As Integer = &H100, O_NONBLOCK As Integer = &H800
        Private Handle As Integer = -1
        Private Empfangen As String = ""

        ''' <summary>Number of the COM port that Open is called with.</summary>
        Public Property Port As Integer = 1
        ''' <summary>Milliseconds that Read waits for a byte before it throws.</summary>
        Public Property Timeout As Integer = 2000

        <System.Runtime.InteropServices.DllImport("libc", EntryPoint:="open")>
        Private Shared Function sys_open(ByVal path As String, ByVal flags As Integer) As Integer
        End Function
        <System.Runtime.InteropServices.DllImport("libc", EntryPoint:="read")>
        Private Shared Function sys_read(ByVal fd As Integer, ByVal buf As Byte(), ByVal count As IntPtr) As IntPtr
        End Function
        <System.Runtime.InteropServices.DllImport("libc", EntryPoint:="write")>
        Private Shared Function sys_write(ByVal fd As Integer, ByVal buf As Byte(), ByVal count As IntPtr) As IntPtr
        End Function
        <System.Runtime.InteropServices.DllImport("libc", EntryPoint:="close")>
        Private Shared Function sys_close(ByVal fd As Integer) As Integer
        End Function

        Public Sub Open(ByVal ComPort As Integer, ByVal Baudrate As Integer, ByVal DataBits As Integer, ByVal Parity As DataParity, ByVal StopBits As DataStopBit, ByVal BufferSize As Integer)
            Dim Geraet As String = Environment.GetEnvironmentVariable("COM" & ComPort)
            If Geraet = "" Then Geraet = "/dev/ttyS" & (ComPort - 1)
            If IsOpen Then Throw New InvalidOperationException("Port " & ComPort & " ist schon offen")
            Handle = sys_open(Geraet, O_RDWR Or O_NOCTTY Or O_NONBLOCK)
            If Handle < 0 Then Throw New System.IO.IOException("Port " & Geraet & " kann nicht geöffnet werden")
            Dim stty As Process = Process.Start(New ProcessStartInfo("stty", "-F " & Geraet & " " & Baudrate & " raw -echo cs" & DataBits & " -parenb -cstopb") With {.UseShellExecute = False})
            stty.WaitForExit()
            If stty.ExitCode <> 0 Then
                Close()
                Throw New System.IO.IOException("Port " & Geraet & " kann nicht eingestellt werden")
            End If
        End Sub

        Public Sub Close()
            If IsOpen Then sys_close(Handle)
            Handle = -1
        End Sub

        Public ReadOnly Property IsOpen As Boolean
            Get
                Return Handle >= 0
            End Get
        End Property

        Public Sub Write(ByVal Daten As Byte())
            Dim Gesendet As Integer = 0
            Dim Ende As Date = Now.AddMilliseconds(Timeout)
            Do While Gesendet < Daten.Length
                Dim Rest As Byte() = New Byte(Daten.Length - Gesendet - 1) {}
                Array.Copy(Daten, Gesendet, Rest, 0, Rest.Length)
                Dim n As Integer = sys_write(Handle, Rest, New IntPtr(Rest.Length)).ToInt32
                If n > 0 Then
                    Gesendet += n
                ElseIf Now > Ende Then
                    Throw New TimeoutException("Senden nicht möglich")
                Else
                    Threading.Thread.Sleep(1)
                End If
            Loop
        End Sub

        ''' <summary>Waits at most Timeout ms for up to Count bytes; InputStreamString then holds them.</summary>
        Public Sub Read(ByVal Count As Integer)
            Dim Puffer As Byte() = New Byte(Count - 1) {}
            Dim Ende As Date = Now.AddMilliseconds(Timeout)
            Do
                Dim n As Integer = sys_read(Handle, Puffer, New IntPtr(Count)).ToInt32
                If n > 0 Then
                    Empfangen = System.Text.Encoding.Default.GetString(Puffer, 0, n)
                    Exit Sub
                End If
                If Now > Ende Then Throw New TimeoutException("Keine Antwort auf Port " & Port)
                Threading.Thread.Sleep(1)
            Loop
        End Sub

        Public ReadOnly Property InputStreamString As String
            Get
                Return Empfangen
            End Get
        End Property
    End Class
End Namespace
