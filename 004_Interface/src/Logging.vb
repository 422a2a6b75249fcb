''' <summary>
''' The program's log: the tray's own code and the check plug-ins it loads (they find this module
''' by reflection as Interface.Logging) write here.
''' </summary>
Module Logging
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
            LogFile.writeline(Now & vbCrLf & "Interface: " & MessageString & vbCrLf & "-------------------------")
            LogFile.Close()
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' A check result for the database log; it is written only when database logging is enabled.
    ''' </summary>
    Public Function Log2DB(ByVal Hostname As String, ByVal CheckName As String, ByVal Result As Integer, ByVal MessageString As String) As Object
        Dim DBLog As New DBLogging.MSSQL
        If DBLog.Enabled Then DBLog.Log(Hostname, CheckName, Result, MessageString)
    End Function
End Module
