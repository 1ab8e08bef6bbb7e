''' <summary>
''' Reads and writes the Windows registry for the setup. Hive 4, which every caller passes, is
''' HKEY_LOCAL_MACHINE.
''' </summary>
Public Class clsNGSRegistry

    Private Shared Function OpenHive(ByVal Hive As Integer) As Microsoft.Win32.RegistryKey
        Select Case Hive
            Case 4
                Return Microsoft.Win32.Registry.LocalMachine
        End Select
        Throw New ArgumentOutOfRangeException("Hive", Hive, "Unknown registry hive.")
    End Function

    ''' <summary>
    ''' Returns the value as text, or DefaultValue when the key or the value is missing.
    ''' </summary>
    Public Shared Function QueryRegValue(ByVal Hive As Integer, ByVal KeyName As String, ByVal ValueName As String, ByVal DefaultValue As String) As String
        Using klic As Microsoft.Win32.RegistryKey = OpenHive(Hive).OpenSubKey(KeyName)
            If klic Is Nothing Then Return DefaultValue
            Dim hodnota As Object = klic.GetValue(ValueName)
            If hodnota Is Nothing Then Return DefaultValue
            Return hodnota.ToString
        End Using
    End Function

    ''' <summary>
    ''' Returns the names of the subkeys, none when the key is missing.
    ''' </summary>
    Public Shared Function QueryRegKeys(ByVal Hive As Integer, ByVal KeyName As String) As String()
        Using klic As Microsoft.Win32.RegistryKey = OpenHive(Hive).OpenSubKey(KeyName)
            If klic Is Nothing Then Return New String() {}
            Return klic.GetSubKeyNames
        End Using
    End Function

    ''' <summary>
    ''' Sets the value, creating the key where needed.
    ''' </summary>
    Public Shared Sub CreateValue(ByVal Hive As Integer, ByVal KeyName As String, ByVal ValueName As String, ByVal Value As String)
        Using klic As Microsoft.Win32.RegistryKey = OpenHive(Hive).CreateSubKey(KeyName)
            klic.SetValue(ValueName, Value)
        End Using
    End Sub

    ''' <summary>
    ''' Opens files with the extension (without the dot) by the program: HKEY_CLASSES_ROOT\.ext
    ''' names ProgID, and ProgID holds the icon and the open command. An empty extension
    ''' registers nothing.
    ''' </summary>
    Public Shared Sub RegFileType(ByVal Extension As String, ByVal ProgID As String, ByVal Program As String)
        If Extension = "" Then Exit Sub
        With Microsoft.Win32.Registry.ClassesRoot
            .CreateSubKey("." & Extension).SetValue("", ProgID)
            .CreateSubKey(ProgID & "\DefaultIcon").SetValue("", Program & ",0")
            .CreateSubKey(ProgID & "\shell\open\command").SetValue("", """" & Program & """ ""%1""")
        End With
    End Sub

End Class
