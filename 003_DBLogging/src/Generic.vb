''' <summary>
''' Provides the helpers that DBLogging relies on: appending diagnostics to log.txt, reading and
''' writing registry strings through the Wscript.Shell COM object, and reading and building the
''' &lt;MSSQL&gt; XML fragment. Both registry helpers and TextFileLogging swallow their own
''' exceptions, so failures surface only as return values or log lines.
''' </summary>
Module Generic
    Public Function TextFileLogging(ByVal MessageString As String) As Object
        Try
            Dim FSO As Object
            Dim LogFile As Object

            FSO = CreateObject("Scripting.FileSystemObject")
            ' Mode 8 opens the file for appending, and True creates it when missing. The file sits
            ' in the application's base directory.
            LogFile = FSO.OpenTextFile(System.AppDomain.CurrentDomain.BaseDirectory & "\log.txt", 8, True)
            LogFile.writeline(Now & vbCrLf & "DBLogging: " & MessageString & vbCrLf & "-------------------------")
            ' Any failure, including a failure to open the file, is ignored, so logging never
            ' throws back into the caller.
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
    ''' On failure KeyValue keeps whatever the caller passed in, which is how ReadValues keeps its
    ''' defaults.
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

    Public Function SearchParameter(ByVal Doc As System.Xml.XmlDocument, ByVal ParameterName As String) As String
        Dim SingleNode As System.Xml.XmlNode
        Try
            SingleNode = Doc.SelectSingleNode("//MSSQL/" & ParameterName)
            ' A missing element makes SelectSingleNode return Nothing. The resulting exception
            ' turns into the "**Error**" marker that Import checks for.
            Return SingleNode.InnerText
        Catch ex As Exception
            MsgBox("Failed importing parameter: " & ParameterName & vbCrLf & ex.ToString, MsgBoxStyle.Exclamation, "HealthMonitor")
            Return "**Error**"
        End Try
    End Function

    Public Function SearchParameterArray(ByVal Doc As System.Xml.XmlDocument, ByVal ParameterName As String) As String()
        Dim NodeList As System.Xml.XmlNodeList
        Dim Node As System.Xml.XmlNode
        Dim tmpstring As String
        Try
            tmpstring = ""
            ' Values are joined with ";" and split again. For example, nodes a and b give "a;b;",
            ' then "a;b", then {"a","b"}. A value that itself contains ";" splits into extra
            ' items.
            NodeList = Doc.SelectNodes("//MSSQL/" & ParameterName)
            For Each Node In NodeList
                tmpstring = tmpstring & Node.InnerText & ";"
            Next
            If tmpstring <> "" Then
                tmpstring = tmpstring.Remove(tmpstring.Length - 1, 1)
                Return tmpstring.Split(";")
            Else
                Return Array.CreateInstance(GetType(String), 0)
            End If
        Catch ex As Exception
            MsgBox("Error importing parameter:" & ParameterName)
        End Try
    End Function

    Public Function CreateAppendElement(ByVal parentNode As System.Xml.XmlNode, ByVal name As String, Optional ByVal innerText As String = Nothing) As System.Xml.XmlElement
        Dim elem As System.Xml.XmlElement = parentNode.OwnerDocument.CreateElement(name)

        ' Passing Nothing leaves the element empty. The element belongs to the parent's owner
        ' document.
        If innerText IsNot Nothing Then elem.InnerText = innerText

        parentNode.AppendChild(elem)
        Return elem
    End Function
End Module
