' STAND-IN for System.ServiceProcess.ServiceController on the Windows service "HealthMonitor"
' (Mono's own throws NotImplementedException on Status, Refresh, Start and Stop). It is compiled into
' Interface, so the files' unchanged `New ServiceController("HealthMonitor")` binds to this class before
' the System.ServiceProcess import. The service is the stand-in program <name>Service.exe in the
' program's folder: Start runs it with mono, Stop ends it, and <name>Service.pid beside it holds the
' process id that Refresh looks at.
Imports System.IO
Imports System.ServiceProcess

Public Class ServiceController
    Private ReadOnly ServiceName As String
    Private ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory
    Private _Status As ServiceControllerStatus
    Private Known As Boolean

    Public Sub New(ByVal name As String)
        ServiceName = name
    End Sub

    Private ReadOnly Property Exe As String
        Get
            Return Path.Combine(Folder, ServiceName & "Service.exe")
        End Get
    End Property

    Private ReadOnly Property PidFile As String
        Get
            Return Path.Combine(Folder, ServiceName & "Service.pid")
        End Get
    End Property

    ' Like the real one, the status is read once and kept until Refresh.
    Public ReadOnly Property Status As ServiceControllerStatus
        Get
            If Not Known Then Refresh()
            Return _Status
        End Get
    End Property

    Public Sub Refresh()
        If Not File.Exists(Exe) Then Throw New InvalidOperationException("Service " & ServiceName & " was not found on computer '.'.")
        _Status = If(Running() Is Nothing, ServiceControllerStatus.Stopped, ServiceControllerStatus.Running)
        Known = True
    End Sub

    Private Function Running() As Process
        Try
            Dim p As Process = Process.GetProcessById(CInt(File.ReadAllText(PidFile)))
            If Not p.HasExited Then Return p
        Catch ex As Exception
        End Try
        Return Nothing
    End Function

    Public Sub Start()
        Refresh()
        If _Status = ServiceControllerStatus.Running Then Throw New InvalidOperationException("Cannot start service " & ServiceName & ": an instance is already running.")
        Dim p As Process = Process.Start(New ProcessStartInfo("mono", """" & Exe & """") With {.UseShellExecute = False, .WorkingDirectory = Folder})
        File.WriteAllText(PidFile, p.Id.ToString)
        Known = False
    End Sub

    Public Sub [Stop]()
        Dim p As Process = Running()
        If p Is Nothing Then Throw New InvalidOperationException("Cannot stop service " & ServiceName & ": it is not running.")
        p.Kill()
        p.WaitForExit(10000)
        File.Delete(PidFile)
        Known = False
    End Sub

    Public Sub WaitForStatus(ByVal desiredStatus As ServiceControllerStatus, ByVal timeout As TimeSpan)
        Dim until As Date = Now + timeout
        Do
            Refresh()
            If _Status = desiredStatus Then Exit Sub
            Threading.Thread.Sleep(250)
        Loop While Now < until
        Throw New System.ServiceProcess.TimeoutException("Time out has expired and the operation has not been completed.")
    End Sub
End Class
