Imports System.IO
Imports System.Threading
Imports Microsoft.Win32
Imports PluginMGMT

' The plug-in logs and notifies through the program that started the process (its entry assembly),
' which under the xunit runner is none. So the service stand-in is run in this test domain
' (ExecuteAssembly on a background thread): it becomes the entry assembly, its own engine loads
' CheckCPU, and the plug-in's Log/Notify reach its Logging and ProcessNotification modules.
Public Class PluginTests
    Private Shared ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory
    Private Shared ReadOnly ServiceLog As String = Path.Combine(Folder, "HealthMonitorService.log")

    Shared Sub New()
        Dim start As Long = If(File.Exists(ServiceLog), New FileInfo(ServiceLog).Length, 0)
        ' A local, as the thread would wait for this type's initializer to read a Shared field.
        Dim exe As String = Path.Combine(Folder, "HealthMonitorService.exe")
        Dim service As New Thread(Sub() AppDomain.CurrentDomain.ExecuteAssembly(exe))
        service.IsBackground = True
        service.Start()
        ' Bounded wait for the service's timers to be set up.
        For i As Integer = 1 To 100
            Thread.Sleep(100)
            If LogSince(start).Contains("Service started") Then Exit For
        Next
    End Sub

    Private Shared Function LogSince(ByVal Start As Long) As String
        Return If(File.Exists(ServiceLog), File.ReadAllText(ServiceLog).Substring(CInt(Start)), "")
    End Function

    Private Shared Function CheckCPU() As Plugin
        Dim engine As New PluginEngine
        engine.LoadPlugins()
        Return engine.plugins.Item(0)
    End Function

    ' An export of the check's settings, leaving out one element when Omit names it.
    Private Shared Function Settings(ByVal Threshold As Integer, Optional ByVal Seconds As Integer = 600, Optional ByVal Omit As String = "") As String
        Dim file As String = Path.GetTempFileName()
        Dim xml As String = "<Checks><CheckCPU>"
        For Each v As String() In {({"CheckSeconds", CStr(Seconds)}), ({"CheckEnabled", "True"}), ({"LoggingEnabled", "False"}),
                                   ({"Hostname", Environment.MachineName}), ({"CheckType", "Simple"}), ({"CheckThreshold", CStr(Threshold)})}
            If v(0) <> Omit Then xml &= "<" & v(0) & ">" & v(1) & "</" & v(0) & ">"
        Next
        IO.File.WriteAllText(file, xml & "</CheckCPU></Checks>")
        Return file
    End Function

    <Fact>
    Public Sub LoadPluginsFindsCheckCPU()
        Dim engine As New PluginEngine
        engine.LoadPlugins()
        Assert.Equal(1, engine.plugins.Count)
        Assert.Equal("CheckCPU", engine.plugins.Item(0).Name)
        Assert.NotNull(engine.plugins.Item(0).Icon)
    End Sub

    <Fact>
    Public Sub CheckNowOverThresholdStoresWarningWithProcessorDetails()
        Dim p As Plugin = CheckCPU()
        Assert.True(p.ImportParameters(Settings(-1)))
        p.CheckNow()
        Assert.Equal(2, p.LastStatus)
        Dim load As Integer = CInt(p.LastStatusDetails.Split("%"c)(0).Replace("Load Percentage: ", ""))
        Assert.InRange(load, 0, 100)
        Assert.True(p.LastStatusDetails.Contains("Availability: Running/Full Power"))
        Assert.True(Now.Subtract(p.LastCheckTime).TotalMinutes < 1)
    End Sub

    ' 100 is the ceiling of a load, so with every processor kept busy a load equal to the threshold
    ' is what the check sees; it must stay OK.
    <Fact>
    Public Sub LoadEqualToThresholdStaysOK()
        Dim p As Plugin = CheckCPU()
        Assert.True(p.ImportParameters(Settings(100)))
        Dim busy As Boolean = True
        For i As Integer = 1 To Environment.ProcessorCount
            Dim t As New Thread(Sub()
                                    While Volatile.Read(busy) : End While
                                End Sub)
            t.IsBackground = True
            t.Start()
        Next
        p.CheckNow()
        Volatile.Write(busy, False)
        Assert.Equal(0, p.LastStatus)
        Assert.Equal("OK", p.LastStatusDetails)
    End Sub

    <Fact>
    Public Sub ImportWithOneElementMissingChangesNothing()
        Dim p As Plugin = CheckCPU()
        Assert.True(p.ImportParameters(Settings(50)))
        Assert.False(p.ImportParameters(Settings(70, Omit:="CheckType")))
        Assert.Equal("50", p.ExportParameters().SelectSingleNode("CheckThreshold").InnerText)

        ' Stored as Configure's WriteValues stores them (text under the check's key): a fresh
        ' program's export holds these, not what the module last held.
        Using key As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\HealthMonitor\Check\CheckCPU")
            For Each v As String() In {({"CheckSeconds", "900"}), ({"CheckEnabled", "False"}), ({"Hostname", "stored-host"}), ({"CheckThreshold", "75"})}
                key.SetValue(v(0), v(1))
            Next
        End Using
        Dim export As XmlElement = CheckCPU().ExportParameters()
        Assert.Equal({"900", "False", "stored-host", "75"}, {"CheckSeconds", "CheckEnabled", "Hostname", "CheckThreshold"}.Select(Function(n) export.SelectSingleNode(n).InnerText))
    End Sub

    ' The plug-in's own timer runs the check non-interactively; the service's ProcessNotification
    ' gets host, check, result, previous result, last time, message and the flag.
    <Fact>
    Public Sub TimedCheckReachesHostNotification()
        Dim p As Plugin = CheckCPU()
        Dim start As Long = If(File.Exists(ServiceLog), New FileInfo(ServiceLog).Length, 0)
        Assert.True(p.ImportParameters(Settings(100, Seconds:=1)))
        p.TimerStart()
        Dim line As String = Nothing
        For i As Integer = 1 To 100
            Thread.Sleep(100)
            line = Array.Find(LogSince(start).Split(ControlChars.Lf), Function(l) l.Contains("Notification"))
            If line IsNot Nothing Then Exit For
        Next
        Assert.True(p.ImportParameters(Settings(100)))
        p.TimerStart()
        Thread.Sleep(1000)
        Assert.True(Text.RegularExpressions.Regex.IsMatch(line, "host=" & Environment.MachineName & " check=CheckCPU result=0 previous=\d last=\S+ dontevaluateprevious=False message=OK$"), line)
    End Sub
End Class
