Imports Microsoft.Win32

''' <summary>
''' Registry and XML helpers: values go through the late-bound Wscript.Shell object like the other
''' parts', the Run key checks through the registry classes.
''' </summary>
Module Generic

    Public Function WriteStringValue(ByVal KeyName As String, ByVal KeyValue As String) As Boolean
        'KeyName can be HKLM\SOFTWARE\test
        Dim WScriptShell As Object
        WriteStringValue = True

        Try
            WScriptShell = CreateObject("Wscript.Shell")
            WScriptShell.RegWrite(KeyName, KeyValue, "REG_SZ")
        Catch ex As Exception
            WriteStringValue = False
            Logging.TextFileLogging("Failed to Write registry value: " & KeyName)
        End Try
    End Function

    ''' <summary>
    ''' If the read fails, KeyValue keeps its previous value and the result is False.
    ''' </summary>
    Public Function ReadValue(ByVal KeyName As String, ByRef KeyValue As String) As Boolean
        Dim WScriptShell As Object
        ReadValue = False

        Try
            WScriptShell = CreateObject("Wscript.Shell")
            KeyValue = WScriptShell.RegRead(KeyName)
            ReadValue = True
        Catch ex As Exception
            Logging.TextFileLogging("Failed to Read registry value: " & KeyName)
        End Try
    End Function

    ''' <summary>
    ''' SubKey is a key under HKLM, e.g. SOFTWARE\Microsoft\Windows\CurrentVersion\Run.
    ''' </summary>
    Public Function ExistValue(ByVal SubKey As String, ByVal ValueName As String) As Boolean
        Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(SubKey)
            Return key IsNot Nothing AndAlso key.GetValue(ValueName) IsNot Nothing
        End Using
    End Function

    ''' <summary>
    ''' KeyName is HKLM\ followed by the key and the value name, as for WriteStringValue.
    ''' </summary>
    Public Function deleteValue(ByVal KeyName As String) As Boolean
        Dim i As Integer = KeyName.LastIndexOf("\")
        deleteValue = True

        Try
            Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(KeyName.Substring(5, i - 5), True)
                key.DeleteValue(KeyName.Substring(i + 1))
            End Using
        Catch ex As Exception
            deleteValue = False
            Logging.TextFileLogging("Failed to Delete registry value: " & KeyName)
        End Try
    End Function

    Public Function CreateAppendElement(ByVal parentNode As System.Xml.XmlNode, ByVal name As String, Optional ByVal innerText As String = Nothing) As System.Xml.XmlElement
        Dim elem As System.Xml.XmlElement = parentNode.OwnerDocument.CreateElement(name)

        ' With Nothing the element stays empty. A Boolean argument is stored as "True"/"False".
        If innerText IsNot Nothing Then elem.InnerText = innerText

        parentNode.AppendChild(elem)
        Return elem
    End Function
End Module

''' <summary>
''' Reads the settings XML: the parameter is "Section/Key", found at any depth.
''' </summary>
Module XMLFunction

    ''' <summary>
    ''' A missing element makes SingleNode Nothing, so InnerText throws and "**Error**" is returned.
    ''' </summary>
    Public Function SearchParameter(ByVal Doc As System.Xml.XmlDocument, ByVal ParameterName As String) As String
        Dim SingleNode As System.Xml.XmlNode
        Try
            SingleNode = Doc.SelectSingleNode("//" & ParameterName)
            Return SingleNode.InnerText
        Catch ex As Exception
            If VerboseLogging Then Logging.TextFileLogging("Error importing parameter: " & ParameterName)
            Return "**Error**"
        End Try
    End Function
End Module
