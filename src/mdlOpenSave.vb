' Keeps a port number and the interface language as values under the current user's PDI_PORT
' registry key, with routines to test for the key, create it, and read and write each value. The
' read and save routines only open the key, so PortnummerKey_erstellen must run before them when
' Portnummer_Vorhanden returns False. Every failure is caught and answered with a message box or a
' fallback return value.
Imports Microsoft.Win32


Module mdlOpenSave

    Public Function Portnummer_Vorhanden() As Boolean

        Dim key As RegistryKey = Registry.CurrentUser
        Dim SubKey As RegistryKey
        Try
            ' OpenSubKey returns Nothing for a missing key, so Close throws and the Catch turns
            ' that into False.
            SubKey = key.OpenSubKey("PDI_PORT", True)

            SubKey.Close()
            Portnummer_Vorhanden = True
        Catch
            Portnummer_Vorhanden = False
            Exit Function
        End Try
    End Function

    Public Sub PortnummerKey_erstellen()
        Dim key As RegistryKey = Registry.CurrentUser
        Dim SubKey As RegistryKey
        Try
            ' CreateSubKey also opens an existing key, so a repeat call does not fail.
            SubKey = key.CreateSubKey("PDI_PORT")
            SubKey.Close()
        Catch
            If Language = "D" Then
                MessageBox.Show("Fehler beim Erstellen des Registrierungsschlüssels", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                MessageBox.Show("Error while creating registry key", "Lanbenia-Munich", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Exit Sub
        End Try
    End Sub

    Public Sub Portnummer_speichern(ByVal Nr As String)
        Dim key As RegistryKey = Registry.CurrentUser
        Dim SubKey As RegistryKey
        Try
            SubKey = key.OpenSubKey("PDI_PORT", True)
            ' Without the key SubKey is Nothing, SetValue throws and the message below is shown
            ' instead.
            SubKey.SetValue("Portnummer", Nr)
            SubKey.Close()
        Catch
            If Language = "D" Then
                MessageBox.Show("Portnummer konnte nicht gespeichert werden")
            Else
                MessageBox.Show("Port No. could not be saved")
            End If
            Exit Sub
        End Try
    End Sub

    Public Function Portnummer_lesen() As String
        Dim key As RegistryKey = Registry.CurrentUser
        Dim SubKey As RegistryKey
        Dim PortNr As Object

        Try
            SubKey = key.OpenSubKey("PDI_PORT", True)
            PortNr = SubKey.GetValue("Portnummer")
            SubKey.Close()
            ' A missing value makes GetValue return Nothing, so ToString throws and the caller
            ' gets a single space.
            Portnummer_lesen = PortNr.ToString
        Catch
            Portnummer_lesen = " "
            Exit Function
        End Try
    End Function

    Public Function Language_lesen() As String
        Dim key As RegistryKey = Registry.CurrentUser
        Dim SubKey As RegistryKey
        Dim LgNr As Object

        Try
            SubKey = key.OpenSubKey("PDI_PORT", True)
            LgNr = SubKey.GetValue("Language")
            SubKey.Close()
            Language_lesen = LgNr.ToString
        Catch e As Exception
            ' Any failure to open the key or read the Language value yields "-".
            Language_lesen = "-"
            Exit Function
        End Try
    End Function

    Public Sub Language_speichern(ByVal LG As String)
        Dim key As RegistryKey = Registry.CurrentUser
        Dim SubKey As RegistryKey

        Try
            SubKey = key.OpenSubKey("PDI_PORT", True)
            SubKey.SetValue("Language", LG)
            SubKey.Close()
        Catch
            ' The message language follows the Language field in memory, not the value being
            ' saved.
            If Language = "D" Then
                MessageBox.Show("Sprache konnte nicht gespeichert werden")
            Else
                MessageBox.Show("Language could not be saved")
            End If
            Exit Sub
        End Try
    End Sub

End Module
