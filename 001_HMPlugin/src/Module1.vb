' Monitors CPU load as a plug-in for a host application: a timer callback reads each processor's
' load over WMI, compares it with a threshold, and reports the outcome to the host. Settings are
' stored as string values under a registry key named after _Name. ReadValues loads them, fills in
' defaults for any that are absent and writes the full set back, and Import and Export move the
' same six settings to and from XML. The host is reached only through reflection on the entry
' assembly, using CallerNamespace to find its ProcessNotification and Logging types, so
' CallerNamespace has to be set before anything here logs. Each check also stores its status,
' details and time in the registry, where the GetLast functions read them back.
Imports System
Imports System.Xml
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Drawing

Module Module1

    ''' <summary>
    ''' Timer driven by TimerStart and TimerStop, both of which call Change on it directly, so it
    ''' must be assigned before either is called; TimerFire has the TimerCallback signature for it.
    ''' </summary>
    Friend CheckTimer As System.Threading.Timer
    ''' <summary>
    ''' Namespace of the host's types in the entry assembly; Notify, Log2DB and Log append
    ''' ".ProcessNotification" or ".Logging" to it to find the static methods they invoke.
    ''' </summary>
    Friend CallerNamespace As String
    ''' <summary>
    ''' Time and result of the previous completed RunCheck; Notify sends them alongside the new
    ''' result, so RunCheck updates them only after notifying.
    ''' </summary>
    Friend LastTime As Date
    Friend LastResult As Integer
    ''' <summary>
    ''' Machine queried over WMI by checkCPUNow; it comes from the registry, an imported file, or
    ''' GetHostname when the registry holds no value.
    ''' </summary>
    Friend Hostname As String
    Friend _VerboseLogging As Boolean
    ''' <summary>
    ''' Set once ReadValues finishes, even when some values fell back to defaults.
    ''' </summary>
    Friend LoadedParameters As Boolean
    ''' <summary>
    ''' Interval in seconds between checks; TimerStart multiplies it by 1000 for both the first
    ''' delay and the period.
    ''' </summary>
    Friend CheckSeconds As Integer
    ''' <summary>
    ''' Consulted only by TimerStart: when False the timer is left as it is rather than started.
    ''' </summary>
    Friend CheckEnabled As Boolean
    ''' <summary>
    ''' Enables the extra Log2DB call after each non-interactive check.
    ''' </summary>
    Friend LoggingEnabled As Boolean
    ''' <summary>
    ''' Used both to write the check time in RunCheck and to parse it in GetLastCheckTime, so the
    ''' stored text round-trips.
    ''' </summary>
    Friend myDTFI As Globalization.DateTimeFormatInfo

    '************************************************************************************************************
    '*************************************** CUSTOMIZE THIS PART OF CODE ****************************************
    Public _Name = "CheckCPU"
    ''' <summary>
    ''' Manifest resource name of the embedded icon loaded by CheckIcon.
    ''' </summary>
    Private IconName As String = "HM_Plugin.Cpu.ico"
    ''' <summary>
    ''' Percentage that a processor's LoadPercentage must strictly exceed to count as a warning;
    ''' checkCPUNow receives it as a whole number.
    ''' </summary>
    Public CheckThreshold As Double = 90
    ''' <summary>
    ''' Selects how many readings RunCheck may take: Simple 1, Medium 2, Accurate 3.
    ''' </summary>
    Public CheckType As String = "Medium"

    Public Function CheckIcon() As System.Drawing.Image
        'Return display Icon for listviews
        '(Return Nothing if specified file isn't found)
        Try
            Dim myStream As IO.Stream
            Dim myBitmap As Bitmap
            ' GetManifestResourceStream returns Nothing for an unknown name, the Bitmap
            ' constructor then throws, the exception is logged, and the function ends without a
            ' Return, yielding Nothing.
            myStream = Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(IconName)
            myBitmap = New Bitmap(myStream)
            Return myBitmap
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Function

    Public Function GetLastStatus() As Integer
        'Return 2 if Warn, 1 if Caution 0 if Ok
        Dim Result As String
        Try
            ' RunCheck stores the status as text. An absent value reads as 0 (OK), and a stored
            ' value that CInt cannot convert is logged and also yields the Integer default 0.
            If ReadValue("HKLM\SOFTWARE\HealthMonitor\Check\" & _Name & "\GetLastStatus", Result) = False Then
                Return 0
            Else
                Return CInt(Result)
            End If
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Function

    Public Function GetLastStatusDetails() As String
        'Return "OK" if OK or result details 
        Dim Result As String
        Try
            ' Absent details read as "OK"; if an exception is thrown, the result is Nothing.
            If ReadValue("HKLM\SOFTWARE\HealthMonitor\Check\" & _Name & "\GetLastStatusDetails", Result) = False Then
                Return "OK"
            Else
                Return Result
            End If
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Function

    Public Function GetLastCheckTime() As Date
        'Return the time of the last check
        Dim Result As String
        Try
            ' With no stored time the current time is returned; text that fails to parse with
            ' myDTFI is logged and yields the Date default.
            If ReadValue("HKLM\SOFTWARE\HealthMonitor\Check\" & _Name & "\GetLastCheckTime", Result) = False Then
                Return Now()
            Else
                Return DateTime.Parse(Result, myDTFI)
            End If
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Function

    Public Sub GetHostname()
        Dim objWMIService, objItem, colItems As Object
        Dim strComputer As String
        Try
            strComputer = "."
            ' "." is the local machine; the name of the returned computer-system instance becomes
            ' Hostname, and if several came back the last one would be kept.
            objWMIService = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & strComputer & "\root\cimv2")
            colItems = objWMIService.ExecQuery("Select * from Win32_ComputerSystem")

            For Each objItem In colItems
                Hostname = objItem.name
            Next
        Catch ex As Exception
            ' Any WMI failure falls back to the literal name Localhost, which checkCPUNow then
            ' uses to connect.
            Hostname = "Localhost"
            Log(ex.ToString)
        End Try
    End Sub

#Region "Standard Interfaces"

    Public Function Notify(ByVal Result As Integer, ByVal MessageString As String)
        Try
            Dim MyInvokerTypes As System.Type() = System.Reflection.Assembly.GetEntryAssembly.GetTypes()
            Dim bf As BindingFlags = BindingFlags.Static Or BindingFlags.Public
            Dim MyInvokerType As System.Type = System.Reflection.Assembly.GetEntryAssembly.GetType(CallerNamespace & ".ProcessNotification")
            ' The lookup is restricted to public static methods, which is why the target object
            ' passed to Invoke is Nothing.
            Dim MyInvokeMethod As MethodInfo = MyInvokerType.GetMethod("ProcessNotificationEngine", bf)
            Dim MyInvokerObject As Object = Nothing
            Dim myParamValue As Object

            myParamValue = New Object
            ' Invoke binds by position, so the seven arguments must match the host method's
            ' parameter order: host, check name, new result, previous result, previous time,
            ' message, and False.
            myParamValue = New Object(6) {}
            myParamValue(0) = Hostname
            myParamValue(1) = _Name
            myParamValue(2) = Result
            myParamValue(3) = LastResult
            myParamValue(4) = LastTime
            myParamValue(5) = MessageString
            myParamValue(6) = False
            MyInvokeMethod.Invoke(MyInvokerObject, myParamValue)
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Function

    Public Function Log2DB(ByVal Result As Integer, ByVal MessageString As String)
        Try
            Dim MyInvokerTypes As System.Type() = System.Reflection.Assembly.GetEntryAssembly.GetTypes()
            Dim bf As BindingFlags = BindingFlags.Static Or BindingFlags.Public
            ' Same reflection pattern as Notify, targeting the host's Logging.Log2DB with host,
            ' check name, result and message.
            Dim MyInvokerType As System.Type = System.Reflection.Assembly.GetEntryAssembly.GetType(CallerNamespace & ".Logging")
            Dim MyInvokeMethod As MethodInfo = MyInvokerType.GetMethod("Log2DB", bf)
            Dim MyInvokerObject As Object = Nothing
            Dim myParamValue As Object

            myParamValue = New Object
            myParamValue = New Object(3) {}
            myParamValue(0) = Hostname
            myParamValue(1) = _Name
            myParamValue(2) = Result
            myParamValue(3) = MessageString
            MyInvokeMethod.Invoke(MyInvokerObject, myParamValue)
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Function

    Public Function Log(ByVal messagestring As String)
        Dim MyInvokerTypes As System.Type() = System.Reflection.Assembly.GetEntryAssembly.GetTypes()
        Dim bf As BindingFlags = BindingFlags.Static Or BindingFlags.Public
        ' This routine catches nothing itself, so it depends on CallerNamespace already naming a
        ' type with a public static TextFileLogging in the entry assembly; any reflection failure
        ' propagates to the caller.
        Dim MyInvokerType As System.Type = System.Reflection.Assembly.GetEntryAssembly.GetType(CallerNamespace & ".Logging")
        Dim MyInvokeMethod As MethodInfo = MyInvokerType.GetMethod("TextFileLogging", bf)
        Dim MyInvokerObject As Object = Nothing
        Dim myParamValue As Object

        myParamValue = New Object
        myParamValue = New Object(0) {}
        ' Messages are prefixed with the check name, e.g. "[CheckCPU] Run Check".
        myParamValue(0) = "[" & _Name & "] " & messagestring
        MyInvokeMethod.Invoke(MyInvokerObject, myParamValue)
    End Function
#End Region

#Region "Timer routine"
    Public Sub TimerStart()
        Try
            'This timer is rised automatically every CheckSeconds
            ReadValues()
            If CheckEnabled Then
                ' Due time and period are both in milliseconds: the default 600 seconds gives a
                ' first check after 600000 ms and then one every 600000 ms.
                CheckTimer.Change(CheckSeconds * 1000, CheckSeconds * 1000)
            End If
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub

    Public Sub TimerStop()
        ' -1 is Timeout.Infinite for both values, which disarms the timer without disposing it, so
        ' TimerStart can arm it again.
        CheckTimer.Change(-1, -1)
    End Sub
#End Region

    ''' <summary>
    ''' The state object is ignored, and the check runs non-interactively on the timer's thread pool
    ''' thread.
    ''' </summary>
    Public Sub TimerFire(ByVal udtObject As Object)
        If _VerboseLogging Then Log("Run Check")
        RunCheck()
    End Sub

    ''' <summary>
    ''' Reads one value through the WScript.Shell COM object and returns False when RegRead throws,
    ''' e.g. for a value that does not exist. Callers also pass Integer, Boolean and Double fields;
    ''' VB copies the string back with conversion, so stored text that does not convert throws in
    ''' the caller, where ReadValues' Catch logs it and skips the remaining settings and the
    ''' write-back.
    ''' </summary>
    Public Function ReadValue(ByVal KeyName As String, ByRef KeyValue As String) As Boolean
        ReadValue = False
        Try
            Dim filesystem = CreateObject("Wscript.Shell")
            KeyValue = filesystem.RegRead(KeyName)
            ReadValue = True
        Catch ex As Exception
            Log("Failed to Read registry value: " & KeyName)
        End Try
    End Function

    ''' <summary>
    ''' Every value is written as REG_SZ, so numbers and Booleans are stored in string form such as
    ''' "600" or "True"; the function returns False only if RegWrite throws.
    ''' </summary>
    Public Function WriteStringValue(ByVal KeyName As String, ByVal KeyValue As String) As Boolean
        WriteStringValue = True
        Try
            Dim filesystem = CreateObject("Wscript.Shell")
            filesystem.RegWrite(KeyName, KeyValue, "REG_SZ")
        Catch ex As Exception
            WriteStringValue = False
            Log("Failed to Write registry value: " & KeyName)
        End Try
    End Function

    Private Function SearchParameter(ByVal Doc As XmlDocument, ByVal ParameterName As String) As String
        Try
            ' An XPath such as //CheckCPU/CheckSeconds finds the first match anywhere in the
            ' document. When no element matches, myNode is Nothing, the InnerText access throws,
            ' and the text **Error** is returned, which Import tests for exactly. The value is
            ' logged on every successful lookup.
            Dim myNode As XmlNode = Doc.SelectSingleNode("//" & _Name & "/" & ParameterName)
            Log(myNode.InnerText)
            SearchParameter = myNode.InnerText
        Catch ex As Exception
            If _VerboseLogging Then Log("Error importing parameter:" & ParameterName)
            SearchParameter = "**Error**"
        End Try
    End Function

    Private Function SearchParameterArray(ByVal Doc As XmlDocument, ByVal ParameterName As String) As String()
        Try
            Dim myNode As XmlNode
            Dim myList As XmlNodeList
            Dim myString As String = ""

            ' Inner texts of all matches are joined with semicolons: nodes a and b give "a;b;",
            ' the trailing separator is removed and the split yields {a, b}. Inner text containing
            ' a semicolon becomes several entries, no matches give an empty array, and an
            ' exception is logged and returns Nothing.
            myList = Doc.SelectNodes("//" & _Name & "/" & ParameterName)

            For Each myNode In myList
                myString &= myNode.InnerText & ";"
            Next
            If myString <> "" Then
                myString = myString.Remove(myString.Length - 1, 1)
                Return myString.Split(";")
            Else
                Return New String() {}
            End If
        Catch ex As Exception
            If _VerboseLogging Then Log("Error importing parameter:" & ParameterName)
        End Try
    End Function

    Public Function CreateAppendElement(ByVal parentNode As XmlNode, ByVal name As String, Optional ByVal innerText As String = Nothing) As XmlElement
        ' The element is created by the parent's own document so AppendChild accepts it; Nothing
        ' as innerText leaves it with no text.
        Dim e As XmlElement = parentNode.OwnerDocument.CreateElement(name)
        If innerText IsNot Nothing Then
            e.InnerText = innerText
        End If
        parentNode.AppendChild(e)
        Return e
    End Function

    Public Sub ReadValues()
        Dim UpdateParameters As Boolean
        Try
            ' Starts True and is cleared by any setting that had to fall back to a default, which
            ' then triggers a full write-back.
            UpdateParameters = True

            If _VerboseLogging = True Then Log("Reading Values")
            If ReadValue("HKLM\SOFTWARE\HealthMonitor\Check\" & _Name & "\CheckSeconds", CheckSeconds) = False Then
                CheckSeconds = 600
                UpdateParameters = False
            End If
            If ReadValue("HKLM\SOFTWARE\HealthMonitor\Check\" & _Name & "\CheckEnabled", CheckEnabled) = False Then
                CheckEnabled = True
                UpdateParameters = False
            End If
            If ReadValue("HKLM\SOFTWARE\HealthMonitor\Check\" & _Name & "\LoggingEnabled", LoggingEnabled) = False Then
                LoggingEnabled = False
                UpdateParameters = False
            End If
            If ReadValue("HKLM\SOFTWARE\HealthMonitor\Check\" & _Name & "\Hostname", Hostname) = False Then
                ' With no stored Hostname, the local name is looked up over WMI and then persisted
                ' by WriteValues below.
                GetHostname()
                UpdateParameters = False
            End If
            If ReadValue("HKLM\SOFTWARE\HealthMonitor\Check\" & _Name & "\CheckType", CheckType) = False Then
                CheckType = "Medium"
                UpdateParameters = False
            End If
            If ReadValue("HKLM\SOFTWARE\HealthMonitor\Check\" & _Name & "\CheckThreshold", CheckThreshold) = False Then
                CheckThreshold = 90
                UpdateParameters = False
            End If
            '*************************************** UNTIL HERE           *****************************************
            '*******************************************************************************************************

            If UpdateParameters = False Then
                If _VerboseLogging = True Then Log("Some parameters weren't readed correctly, I set it to the default values and saved")
                ' Writes all six settings, not only the absent ones, so the registry holds a
                ' complete set for the next read.
                WriteValues()
            End If
            LoadedParameters = True
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub

    Public Sub WriteValues()
        Try
            If _VerboseLogging Then Log("Writing Values")
            '****************************************************************************************************
            '*************************************** WRITE YOUR PARAMETERS HERE BELOW *******************************

            WriteStringValue("HKLM\SOFTWARE\HealthMonitor\Check\" & _Name & "\CheckSeconds", CheckSeconds)
            WriteStringValue("HKLM\SOFTWARE\HealthMonitor\Check\" & _Name & "\CheckEnabled", CheckEnabled)
            WriteStringValue("HKLM\SOFTWARE\HealthMonitor\Check\" & _Name & "\LoggingEnabled", LoggingEnabled)
            WriteStringValue("HKLM\SOFTWARE\HealthMonitor\Check\" & _Name & "\Hostname", Hostname)
            WriteStringValue("HKLM\SOFTWARE\HealthMonitor\Check\" & _Name & "\CheckType", CheckType)
            ' WriteStringValue logs and absorbs each failed write, so one failure does not stop
            ' the remaining writes.
            WriteStringValue("HKLM\SOFTWARE\HealthMonitor\Check\" & _Name & "\CheckThreshold", CheckThreshold)

            '*************************************** UNTIL HERE           *****************************************
            '*******************************************************************************************************
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' With interactive True the host is not notified and nothing goes to the database, but
    ''' LastTime, LastResult and the registry status are still updated.
    ''' </summary>
    Public Sub RunCheck(Optional ByVal interactive As Boolean = False)
        Dim Result As Integer
        Dim MessageString As String
        Dim Steps As Integer
        Dim cpuCheckResult As String

        Try
            'Reset variables
            MessageString = "OK"

            '****************************************************************************************************
            '*************************************** WRITE YOUR CHECK PROGRAM HERE BELOW *******************************
            Select Case CheckType
                ' A CheckType outside these three leaves Steps at 0, which, like Simple, allows
                ' only the first reading.
                Case "Simple"
                    Steps = 1
                Case "Medium"
                    Steps = 2
                Case "Accurate"
                    Steps = 3
            End Select

            ' CheckThreshold is a Double but the parameter is a Long, so a fractional threshold is
            ' rounded to a whole percentage.
            cpuCheckResult = checkCPUNow(CPUThresholdPar:=CheckThreshold)

            ' A reading above the threshold is retried after 5-second pauses until one is OK or
            ' Steps readings have been taken, and the last reading decides. Accurate allows 3
            ' readings and up to 10 s of sleeping, which blocks the calling thread for that time.
            While (Steps > 1) And (cpuCheckResult <> "OK")
                System.Threading.Thread.Sleep(5000)
                cpuCheckResult = checkCPUNow(CPUThresholdPar:=CheckThreshold)
                Steps -= 1
            End While

            ' Only 2 or 0 is produced; 1 (Caution) never results from this check.
            If cpuCheckResult <> "OK" Then Result = 2 Else Result = 0

            MessageString = cpuCheckResult

            '*************************************** UNTIL HERE           *****************************************
            '*******************************************************************************************************

            If Not interactive Then
                'Notify result
                Notify(Result, MessageString)

                'Log to DB
                If LoggingEnabled Then
                    Log2DB(Result, MessageString)
                End If
            End If
            ' Updated only after Notify, so that the notification carried the previous run's
            ' values.
            LastTime = Now()
            LastResult = Result
            WriteStringValue("HKLM\SOFTWARE\HealthMonitor\Check\" & _Name & "\GetLastStatus", Result)
            WriteStringValue("HKLM\SOFTWARE\HealthMonitor\Check\" & _Name & "\GetLastStatusDetails", MessageString)
            ' If anything earlier in the Try throws, the Catch below logs it and no status values
            ' are written for this run.
            WriteStringValue("HKLM\SOFTWARE\HealthMonitor\Check\" & _Name & "\GetLastCheckTime", Now().ToString(myDTFI))
        Catch ex As Exception
            Result = 2
            MessageString = "Error performing check"
            Log(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Connects to the WMI namespace on Hostname and returns "OK", or a multi-line description of a
    ''' processor whose LoadPercentage is above the threshold.
    ''' </summary>
    Function checkCPUNow(ByVal CPUThresholdPar As Long) As String
        Dim item, objItem, colItems, objWMIService As Object
        Dim strEventLog As Object = "SELECT * FROM Win32_Processor"
        Dim LoadPercentage As Decimal
        Dim Warning As String

        Try
            objWMIService = GetObject("winmgmts:{impersonationLevel=impersonate,(Security,Backup)}!\\" & Hostname & "\root\cimv2")

            colItems = objWMIService.ExecQuery(strEventLog)

            ' Set only after the connection and query succeed; if either throws, the function
            ' returns Nothing, and RunCheck's comparison with "OK" treats that as a failure.
            checkCPUNow = "OK"

            For Each objItem In colItems
                item = objItem
                LoadPercentage = Math.Round(item.loadpercentage, 2)
                ' The comparison is strictly greater: a load of 90 against a threshold of 90 stays
                ' OK, while 91 warns. Each processor over the threshold overwrites Warning, so
                ' with several the message describes the last one enumerated.
                If item.LoadPercentage > CInt(CPUThresholdPar) Then

                    Warning = "Load Percentage: " & LoadPercentage.ToString & "%" & vbCrLf & vbCrLf
                    Warning &= "Description: " & item.Description & vbCrLf
                    Warning &= "Processor ID: " & item.ProcessorID & vbCrLf
                    Warning &= "Status: " & item.Status & vbCrLf
                    Warning &= "Manufacturer: " & item.Manufacturer & vbCrLf
                    ' Availability is a numeric code converted to text by AvailabilityToString.
                    Warning &= "Availability: " & AvailabilityToString(item.Availability) & vbCrLf
                    Warning &= "Current Clock Speed: " & item.CurrentClockSpeed & " MHz" & vbCrLf
                    Warning &= "Maximum Clock Speed: " & item.MaxClockSpeed & vbCrLf
                    Warning &= "Level 2 Cache Size: " & item.L2CacheSize & vbCrLf
                    Warning &= "Level 2 Cache Speed: " & item.L2CacheSpeed & vbCrLf
                    Warning &= "Power Management Supported: " & item.PowerManagementSupported

                    checkCPUNow = Warning

                End If

            Next
        Catch ex As Exception
            Log(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Code 1 and any code outside 1 to 17 give "Unknown".
    ''' </summary>
    Private Function AvailabilityToString(ByVal Code As Integer) As String
        Dim Temp As String

        Select Case Code
            Case 1 'Other
                Temp = "Unknown"
            Case 2 'Unknown
                Temp = "Unknown"
            Case 3 'Running/Full Power
                Temp = "Running/Full Power"
            Case 4 'Warning
                Temp = "Warning"
            Case 5 'In Test
                Temp = "In Test"
            Case 6 'Not Applicable
                Temp = "Not Applicable"
            Case 7 'Power Off
                Temp = "Power Off"
            Case 8 'Off Line
                Temp = "Off Line"
            Case 9 'Off Duty
                Temp = "Off Duty"
            Case 10 'Degraded
                Temp = "Degraded"
            Case 11 'Not Installed
                Temp = "Not Installed"
            Case 12 'Install Error
                Temp = "Install Error"
            Case 13 'Power Save - Unknown
                Temp = "Power Save - Unknown"
            Case 14 'Power Save - Low Power Mode
                Temp = "Power Save - Low Power Mode"
            Case 15 'Power Save - Standby
                Temp = "Power Save - Standby"
            Case 16 'Power Cycle
                Temp = "Power Cycle"
            Case 17 'Power Save - Warning
                Temp = "Power Save - Warning"
            Case Else
                Temp = "Unknown"
        End Select

        Return Temp
    End Function
#Region "Export/Import"
    ''' <summary>
    ''' Checks that all six settings exist under an element named after the check, then, unless
    ''' Simulate is True, loads them into the fields; the function returns True only when every
    ''' setting was found.
    ''' </summary>
    Public Function Import(ByVal FileName As String, Optional ByVal Simulate As Boolean = False) As Boolean
        'Import parameters to prepare a check
        Dim _XmlDocument As XmlDocument
        Dim Temp As String
        Dim ErrorImporting As Boolean

        Try
            If _VerboseLogging Then Log("Starting Import")
            _XmlDocument = New XmlDocument()
            _XmlDocument.Load(FileName)
            ErrorImporting = False

            '*********************************************************************************************************
            '*************************************** CHECK YOUR PARAMETERS HERE ***************************************
            Temp = SearchParameter(_XmlDocument, "CheckSeconds")
            ' A setting that is not found only sets the flag here, so all six are still checked
            ' and none are applied.
            If Temp = "**Error**" Then ErrorImporting = True
            Temp = SearchParameter(_XmlDocument, "CheckEnabled")
            If Temp = "**Error**" Then ErrorImporting = True
            Temp = SearchParameter(_XmlDocument, "LoggingEnabled")
            If Temp = "**Error**" Then ErrorImporting = True
            Temp = SearchParameter(_XmlDocument, "Hostname")
            If Temp = "**Error**" Then ErrorImporting = True
            Temp = SearchParameter(_XmlDocument, "CheckType")
            If Temp = "**Error**" Then ErrorImporting = True
            Temp = SearchParameter(_XmlDocument, "CheckThreshold")
            If Temp = "**Error**" Then ErrorImporting = True


            If Simulate = False And ErrorImporting = False Then
                ' Each value is looked up again and converted. Text that CInt, CBool or CDbl
                ' cannot convert throws after earlier fields were already assigned; the Catch then
                ' shows a message box and the function returns False.
                CheckSeconds = CInt(SearchParameter(_XmlDocument, "CheckSeconds"))
                CheckEnabled = CBool(SearchParameter(_XmlDocument, "CheckEnabled"))
                LoggingEnabled = CBool(SearchParameter(_XmlDocument, "LoggingEnabled"))
                Hostname = SearchParameter(_XmlDocument, "Hostname")
                CheckType = SearchParameter(_XmlDocument, "CheckType")
                CheckThreshold = CDbl(SearchParameter(_XmlDocument, "CheckThreshold"))
            End If
            '*************************************** UNTIL HERE *******************************************************
            '**********************************************************************************************************

            'Return true if Import is ok
            Return Not ErrorImporting
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Builds an element named after the check with one child per setting, in the layout that
    ''' Import's XPath expects. The element is created by its own new XmlDocument but not appended
    ''' to it, so a caller placing it in another document has to import it there first. On an
    ''' exception a message box is shown and Nothing is returned.
    ''' </summary>
    Public Function Export() As XmlElement
        Dim myXMLDocument As XmlDocument
        Dim myNode As XmlElement

        Try
            If _VerboseLogging Then Log("Starting Export")
            myXMLDocument = New XmlDocument
            myNode = myXMLDocument.CreateElement(_Name)

            '*********************************************************************************************************
            '*************************************** EXPORT YOUR PARAMETERS HERE BELOW *******************************

            CreateAppendElement(myNode, "CheckSeconds", CheckSeconds)
            CreateAppendElement(myNode, "CheckEnabled", CheckEnabled)
            CreateAppendElement(myNode, "LoggingEnabled", LoggingEnabled)
            CreateAppendElement(myNode, "Hostname", Hostname)
            CreateAppendElement(myNode, "CheckType", CheckType)
            CreateAppendElement(myNode, "CheckThreshold", CheckThreshold)

            '*************************************** UNTIL HERE *******************************************************
            '**********************************************************************************************************

            Export = myNode
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Function
#End Region


End Module
