' STAND-IN for Windows Management Instrumentation (WMI), reached through GetObject("winmgmts:…").
' Mono has no moniker binding, so Microsoft.VisualBasic's GetObject always fails there. This file is
' compiled into the check plug-in (HM_Plugin), where its GetObject is found before the imported
' Microsoft.VisualBasic one, so the plug-in's unchanged calls reach it. It answers for this machine
' only, from /proc and /sys: ExecQuery of Win32_ComputerSystem gives the machine's name, of
' Win32_Processor one item per processor with its load measured from /proc/stat over a short interval.
' Any other moniker goes on to Microsoft.VisualBasic's GetObject.
Imports System.IO
Imports System.Text.RegularExpressions

Module Wmi
    Public Function GetObject(Optional ByVal PathName As String = Nothing, Optional ByVal [Class] As String = Nothing) As Object
        If PathName Is Nothing OrElse Not PathName.StartsWith("winmgmts:", StringComparison.OrdinalIgnoreCase) Then
            Return Interaction.GetObject(PathName, [Class])
        End If
        ' winmgmts:{settings}!\\host\namespace
        Dim m As Match = Regex.Match(PathName, "!\\\\([^\\]*)\\(.*)$")
        Dim host As String = If(m.Success, m.Groups(1).Value, ".")
        If host <> "." AndAlso host <> "" AndAlso Not host.Equals("localhost", StringComparison.OrdinalIgnoreCase) AndAlso
           Not host.Equals(Environment.MachineName, StringComparison.OrdinalIgnoreCase) Then
            Throw New Runtime.InteropServices.COMException("The RPC server is unavailable: " & host, &H800706BA)
        End If
        If m.Success AndAlso Not m.Groups(2).Value.Equals("root\cimv2", StringComparison.OrdinalIgnoreCase) Then
            Throw New Runtime.InteropServices.COMException("Invalid namespace", &H8004100E)
        End If
        Return New WmiService
    End Function
End Module

Public Class WmiService
    Public Function ExecQuery(ByVal Query As String) As Object
        Dim m As Match = Regex.Match(Query, "\bfrom\s+(\w+)", RegexOptions.IgnoreCase)
        Select Case If(m.Success, m.Groups(1).Value.ToLowerInvariant(), "")
            Case "win32_computersystem"
                Return New Object() {New WmiComputerSystem With {.Name = Environment.MachineName}}
            Case "win32_processor"
                Return WmiProcessor.All()
        End Select
        Throw New Runtime.InteropServices.COMException("Invalid class", &H80041010)
    End Function
End Class

Public Class WmiComputerSystem
    Public Property Name As String
End Class

Public Class WmiProcessor
    Public Property LoadPercentage As Integer
    Public Property Description As String
    Public Property ProcessorId As String
    Public Property Status As String = "OK"
    Public Property Manufacturer As String
    Public Property Availability As Integer = 3
    Public Property CurrentClockSpeed As Integer
    Public Property MaxClockSpeed As Integer
    Public Property L2CacheSize As Integer
    Public Property L2CacheSpeed As Object
    Public Property PowerManagementSupported As Boolean

    ' One item per "processor" block of /proc/cpuinfo; the load is the busy share of its /proc/stat
    ' line between two readings 250 ms apart, in whole percent like WMI's.
    Public Shared Function All() As Object()
        Dim before As Dictionary(Of String, Long()) = CpuTimes()
        Threading.Thread.Sleep(250)
        Dim after As Dictionary(Of String, Long()) = CpuTimes()
        Dim items As New List(Of Object)
        For Each block As String In Regex.Split(File.ReadAllText("/proc/cpuinfo").Trim(), "\n\s*\n")
            Dim info As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each line As String In block.Split(ControlChars.Lf)
                Dim i As Integer = line.IndexOf(":"c)
                If i > 0 Then info(line.Substring(0, i).Trim()) = line.Substring(i + 1).Trim()
            Next
            If Not info.ContainsKey("processor") Then Continue For
            Dim id As String = info("processor")
            Dim sys As String = "/sys/devices/system/cpu/cpu" & id & "/"
            Dim p As New WmiProcessor
            p.ProcessorId = id
            p.Description = Value(info, "model name")
            p.Manufacturer = Value(info, "vendor_id")
            p.CurrentClockSpeed = CInt(Val(Value(info, "cpu MHz")))
            p.MaxClockSpeed = If(File.Exists(sys & "cpufreq/cpuinfo_max_freq"), CInt(Val(File.ReadAllText(sys & "cpufreq/cpuinfo_max_freq")) / 1000), p.CurrentClockSpeed)
            If File.Exists(sys & "cache/index2/size") Then p.L2CacheSize = CInt(Val(File.ReadAllText(sys & "cache/index2/size")))
            p.PowerManagementSupported = Directory.Exists(sys & "cpufreq")
            If before.ContainsKey("cpu" & id) AndAlso after.ContainsKey("cpu" & id) Then
                Dim a As Long() = before("cpu" & id), b As Long() = after("cpu" & id)
                Dim total As Long = b(0) - a(0)
                If total > 0 Then p.LoadPercentage = CInt(Math.Round(100 * (total - (b(1) - a(1))) / total))
            End If
            items.Add(p)
        Next
        Return items.ToArray()
    End Function

    Private Shared Function Value(ByVal info As Dictionary(Of String, String), ByVal key As String) As String
        Return If(info.ContainsKey(key), info(key), "")
    End Function

    ' For every "cpuN" line: {all jiffies, idle + iowait jiffies}.
    Private Shared Function CpuTimes() As Dictionary(Of String, Long())
        Dim times As New Dictionary(Of String, Long())
        For Each line As String In File.ReadAllLines("/proc/stat")
            If Not Regex.IsMatch(line, "^cpu\d") Then Continue For
            Dim f As String() = line.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            Dim total As Long = 0
            For i As Integer = 1 To Math.Min(8, f.Length - 1)
                total += CLng(f(i))
            Next
            times(f(0)) = New Long() {total, CLng(f(4)) + If(f.Length > 5, CLng(f(5)), 0L)}
        Next
        Return times
    End Function
End Class
