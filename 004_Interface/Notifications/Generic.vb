''' <summary>
''' Helpers using late-bound COM objects for the log file and the registry, as in the other parts.
''' </summary>
Friend Module Generic
    ''' <summary>
    ''' Appends to log.txt in the application folder. Mode 8 is ForAppending, and True creates the
    ''' file if needed. All errors are swallowed, so logging never throws.
    ''' </summary>
    Public Function TextFileLogging(ByVal MessageString As String) As Object
        Try
            Dim FSO As Object
            Dim LogFile As Object

            FSO = CreateObject("Scripting.FileSystemObject")
            LogFile = FSO.OpenTextFile(System.AppDomain.CurrentDomain.BaseDirectory & "\log.txt", 8, True)
            LogFile.writeline(Now & vbCrLf & "Notifications: " & MessageString & vbCrLf & "-------------------------")
            LogFile.Close()
        Catch ex As Exception
        End Try
    End Function

    Public Function WriteStringValue(ByVal KeyName As String, ByVal KeyValue As String) As Boolean
        'KeyName can be HKLM\SOFTWARE\test
        Dim WScriptShell As Object
        WriteStringValue = True

        Try
            WScriptShell = CreateObject("Wscript.Shell")
            WScriptShell.RegWrite(KeyName, KeyValue, "REG_SZ")
        Catch ex As Exception
            WriteStringValue = False
            TextFileLogging("Failed to Write registry value: " & KeyName)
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
            TextFileLogging("Failed to Read registry value: " & KeyName)
        End Try
    End Function

    ''' <summary>
    ''' Booleans are kept as "True"/"False" text; text that is no Boolean is a failed read.
    ''' </summary>
    Public Function ReadValue(ByVal KeyName As String, ByRef KeyValue As Boolean) As Boolean
        Dim Text As String = ""
        Dim Value As Boolean
        If Not ReadValue(KeyName, Text) OrElse Not Boolean.TryParse(Text, Value) Then Return False
        KeyValue = Value
        Return True
    End Function

    ''' <summary>
    ''' The blank placeholder image embedded under Notifications.[Name].
    ''' </summary>
    Public Function LoadIcon(ByVal Name As String) As Image
        Return Image.FromStream(GetType(Generic).Assembly.GetManifestResourceStream("Notifications." & Name))
    End Function
End Module
