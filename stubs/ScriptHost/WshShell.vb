' STAND-IN for the Windows Script Host "Wscript.Shell" COM object (there is no COM under Mono).
' CreateObject("Wscript.Shell") finds this class by its ProgId. RegRead/RegWrite work on
' Mono's registry; point MONO_REGISTRY_PATH at a folder of the run's own.
<ProgId("Wscript.Shell")>
Public Class WshShell

    ' "HKLM\SOFTWARE\A\B" is value B of key HKLM\SOFTWARE\A; a name ending in "\" is the key's default value.
    Private Shared Function Split(ByVal Name As String, ByRef ValueName As String) As String
        Dim i As Integer = Name.LastIndexOf("\"c)
        ValueName = Name.Substring(i + 1)
        Return Name.Substring(0, i)
    End Function

    Private Shared Function Hive(ByVal Path As String, ByRef SubKey As String) As RegistryKey
        Dim i As Integer = Path.IndexOf("\"c)
        Dim root As String = If(i < 0, Path, Path.Substring(0, i)).ToUpperInvariant()
        SubKey = If(i < 0, "", Path.Substring(i + 1))
        Select Case root
            Case "HKLM", "HKEY_LOCAL_MACHINE" : Return Registry.LocalMachine
            Case "HKCU", "HKEY_CURRENT_USER" : Return Registry.CurrentUser
            Case "HKCR", "HKEY_CLASSES_ROOT" : Return Registry.ClassesRoot
            Case "HKU", "HKEY_USERS" : Return Registry.Users
        End Select
        Throw New ArgumentException("Invalid root in registry key """ & Path & """.")
    End Function

    Public Function RegRead(ByVal Name As String) As Object
        Dim valueName As String = Nothing, subKey As String = Nothing
        Dim key As RegistryKey = Hive(Split(Name, valueName), subKey).OpenSubKey(subKey)
        If key Is Nothing Then Throw New ArgumentException("Unable to open registry key """ & Name & """ for reading.")
        Using key
            Dim value As Object = key.GetValue(valueName)
            If value Is Nothing Then Throw New ArgumentException("Unable to open registry key """ & Name & """ for reading.")
            Return value
        End Using
    End Function

    Public Sub RegWrite(ByVal Name As String, ByVal Value As Object, Optional ByVal Type As String = "REG_SZ")
        Dim valueName As String = Nothing, subKey As String = Nothing
        Dim root As RegistryKey = Hive(Split(Name, valueName), subKey)
        Using key As RegistryKey = root.CreateSubKey(subKey)
            Select Case UCase(Type)
                Case "REG_DWORD" : key.SetValue(valueName, CInt(Value), RegistryValueKind.DWord)
                Case Else : key.SetValue(valueName, CStr(Value), RegistryValueKind.String)
            End Select
        End Using
    End Sub
End Class
