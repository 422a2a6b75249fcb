Imports System.IO
Imports System.Reflection
Imports System.Threading

''' <summary>
''' Loads the check plug-ins from the Plugins folder beside the program. A plug-in is an assembly
''' (HM_Plugin.dll and the like) whose module holds the check: its _Name field and its RunCheck,
''' GetLast…, Import/Export and Timer… members are reached by reflection.
''' </summary>
Public Class PluginEngine
    Public plugins As New List(Of Plugin)

    Public Sub LoadPlugins()
        Dim folder As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Plugins")
        plugins.Clear()
        If Not Directory.Exists(folder) Then Exit Sub
        For Each file As String In Directory.GetFiles(folder, "*.dll")
            For Each t As Type In Assembly.LoadFrom(file).GetTypes()
                If t.GetField("_Name") IsNot Nothing AndAlso t.GetMethod("RunCheck") IsNot Nothing Then plugins.Add(New Plugin(t))
            Next
        Next
    End Sub
End Class

''' <summary>
''' One loaded check. Creating it fills in the plug-in's side of the host contract: CallerNamespace
''' (its Log, Notify and Log2DB look for CallerNamespace.Logging and .ProcessNotification in the
''' program that started), CheckTimer (TimerStart/TimerStop drive it, each tick runs TimerFire) and
''' myDTFI (the format of the stored last check time, the same in the service and the tray).
''' </summary>
Public Class Plugin
    Private ReadOnly PluginModule As Type

    Friend Sub New(ByVal t As Type)
        PluginModule = t
        Dim entry As Assembly = Assembly.GetEntryAssembly()
        If entry IsNot Nothing AndAlso entry.EntryPoint IsNot Nothing Then SetField("CallerNamespace", entry.EntryPoint.DeclaringType.Namespace)
        SetField("myDTFI", Globalization.DateTimeFormatInfo.InvariantInfo)
        ' The module's fields are shared by every engine in the process, so a running timer is kept.
        If GetField("CheckTimer") Is Nothing Then
            SetField("CheckTimer", New Timer(CType([Delegate].CreateDelegate(GetType(TimerCallback), t.GetMethod("TimerFire")), TimerCallback), Nothing, Timeout.Infinite, Timeout.Infinite))
        End If
    End Sub

    Private Function GetField(ByVal Name As String) As Object
        Return PluginModule.GetField(Name, BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(Nothing)
    End Function

    Private Sub SetField(ByVal Name As String, ByVal Value As Object)
        PluginModule.GetField(Name, BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic).SetValue(Nothing, Value)
    End Sub

    Private Function CallPlugin(ByVal Name As String, ByVal ParamArray Args() As Object) As Object
        Return PluginModule.GetMethod(Name).Invoke(Nothing, Args)
    End Function

    Public ReadOnly Property Name() As String
        Get
            Return CStr(GetField("_Name"))
        End Get
    End Property

    Public ReadOnly Property Icon() As Image
        Get
            Return CallPlugin("CheckIcon")
        End Get
    End Property

    Public ReadOnly Property LastStatus() As Integer
        Get
            Return CallPlugin("GetLastStatus")
        End Get
    End Property

    Public ReadOnly Property LastStatusDetails() As String
        Get
            Return CallPlugin("GetLastStatusDetails")
        End Get
    End Property

    Public ReadOnly Property LastCheckTime() As Date
        Get
            Return CallPlugin("GetLastCheckTime")
        End Get
    End Property

    Public Sub Configure()
        Dim configform As Form = Activator.CreateInstance(PluginModule.Assembly.GetType(PluginModule.Namespace & ".FrmConfigure"))
        configform.ShowDialog()
    End Sub

    ''' <summary>
    ''' An interactive run: the result is stored for GetLast… but nothing is notified or logged to
    ''' the database.
    ''' </summary>
    Public Sub CheckNow()
        CallPlugin("RunCheck", True)
    End Sub

    Public Sub About()
        Dim asm As AssemblyName = PluginModule.Assembly.GetName()
        MsgBox(Name & " check plug-in" & vbCrLf & asm.Name & " " & asm.Version.ToString, MsgBoxStyle.Information, "HealthMonitor")
    End Sub

    Public Sub TimerStart()
        CallPlugin("TimerStart")
    End Sub

    Public Function ImportParameters(ByVal FileName As String, Optional ByVal Simulate As Boolean = False) As Boolean
        ImportParameters = CallPlugin("Import", FileName, Simulate)
        ' Settings are saved to the registry only when this is a real import and every parameter
        ' was found.
        If Not Simulate And ImportParameters Then CallPlugin("WriteValues")
    End Function

    Public Function ExportParameters() As System.Xml.XmlElement
        ' Export writes the module's fields, which only ReadValues fills from the stored settings
        ' (the service's TimerStart reads them, the tray reads nothing before its export).
        CallPlugin("ReadValues")
        Return CallPlugin("Export")
    End Function
End Class
