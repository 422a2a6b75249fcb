' STAND-IN for the Windows service "HealthMonitor" (there are no Windows services under Mono); the
' tray's ServiceController stand-in starts it as `mono HealthMonitorService.exe` and ends it. It does
' that host's part and no more: it loads the check plug-ins from Plugins/ through PluginEngine and
' starts each one's timer, then runs until it is terminated (SIGTERM or Process.Kill). The plug-ins
' log and notify through this program's Logging and ProcessNotification modules, found by reflection
' as HealthMonitorService.Logging and HealthMonitorService.ProcessNotification.
Module Service
    Sub Main()
        Dim engine As New PluginMGMT.PluginEngine
        engine.LoadPlugins()
        For i As Integer = 0 To engine.plugins.Count - 1
            engine.plugins.Item(i).TimerStart()
        Next
        Logging.TextFileLogging("Service started, " & engine.plugins.Count & " check plug-in(s) running")
        Threading.Thread.Sleep(Threading.Timeout.Infinite)
    End Sub
End Module

' The service's log: HealthMonitorService.log beside the program.
Module Logging
    Private ReadOnly LogLock As New Object

    Public Sub TextFileLogging(ByVal MessageString As String)
        SyncLock LogLock
            IO.File.AppendAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "HealthMonitorService.log"), Now.ToString("s") & " " & MessageString & vbLf)
        End SyncLock
    End Sub

    Public Sub Log2DB(ByVal Hostname As String, ByVal CheckName As String, ByVal Result As Integer, ByVal MessageString As String)
        Dim DBLog As New DBLogging.MSSQL
        If DBLog.Enabled Then DBLog.Log(Hostname, CheckName, Result, MessageString)
    End Sub
End Module

' A check's result, with the previous one, goes to the log as one notification line.
Module ProcessNotification
    Public Sub ProcessNotificationEngine(ByVal Hostname As String, ByVal CheckName As String, ByVal Result As Integer, ByVal PreviousStatus As Integer, ByRef LastNotification As Date, ByVal MessageString As String, Optional ByVal DontEvaluatePreviousResult As Boolean = False)
        Logging.TextFileLogging("Notification host=" & Hostname & " check=" & CheckName & " result=" & Result & " previous=" & PreviousStatus &
                                " last=" & LastNotification.ToString("s") & " dontevaluateprevious=" & DontEvaluatePreviousResult & " message=" & Replace(MessageString, vbCrLf, " | "))
    End Sub
End Module
