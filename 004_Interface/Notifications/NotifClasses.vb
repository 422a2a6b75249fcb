''' <summary>
''' The notification kinds of the settings window. Each keeps its settings in the registry under
''' HKLM\SOFTWARE\HealthMonitor\Notifications\[kind]\; Notify sends subject and message and returns
''' False, never throws, when the notification could not be sent.
''' </summary>
Namespace NotifClasses

    ''' <summary>
    ''' When a notification is raised. Rule "1": every time a check hits its threshold; "2": every
    ''' time the status changes; "3": on a change, or every TimeOut (e.g. "3 Hour") while the status
    ''' stays false. LoggingFile is the file notifications are logged to.
    ''' </summary>
    Public Class ProcessEngine
        Private Const Key As String = "HKLM\SOFTWARE\HealthMonitor\Notifications\ProcessEngine\"

        Public Property Rule As String
        Public Property TimeOut As String
        Public Property LoggingFile As String

        Public Sub New()
            LoadDefaultParameters()
        End Sub

        Public Sub LoadDefaultParameters()
            Rule = "3"
            TimeOut = "3 Hour"
            LoggingFile = ""
        End Sub

        ''' <summary>
        ''' Stops at the first value it cannot read; the values read before it keep their new value.
        ''' </summary>
        Public Function ReadParameters() As Boolean
            Return ReadValue(Key & "Rule", Rule) AndAlso ReadValue(Key & "TimeOut", TimeOut) _
                AndAlso ReadValue(Key & "LoggingFile", LoggingFile)
        End Function

        Public Sub SaveParameters()
            WriteStringValue(Key & "Rule", Rule)
            WriteStringValue(Key & "TimeOut", TimeOut)
            WriteStringValue(Key & "LoggingFile", LoggingFile)
        End Sub
    End Class

    ''' <summary>
    ''' Sends a mail over SMTP. SMTPServer is a host name or address, optionally followed by
    ''' ":port" (25 when none is given).
    ''' </summary>
    Public Class EMail
        Private Const Key As String = "HKLM\SOFTWARE\HealthMonitor\Notifications\EMail\"

        Public Property Enabled As Boolean
        Public Property SenderAddress As String
        Public Property SenderName As String
        Public Property ReceiverAddress As String
        Public Property SMTPServer As String
        Public Property SMTPAuthenticated As Boolean
        Public Property AuthUsername As String
        Public Property AuthPassword As String

        Public Sub New()
            LoadDefaultParameters()
        End Sub

        Public ReadOnly Property Icon As Image
            Get
                Return LoadIcon("EMail.png")
            End Get
        End Property

        Public Sub LoadDefaultParameters()
            Enabled = False
            SenderAddress = "HealthMonitor@mydomain.com"
            SenderName = "HealthMonitor"
            ReceiverAddress = "Administrator@mydomain.com"
            SMTPServer = "127.0.0.1"
            SMTPAuthenticated = False
            AuthUsername = ""
            AuthPassword = ""
        End Sub

        Public Function ReadParameters() As Boolean
            Return ReadValue(Key & "Enabled", Enabled) AndAlso ReadValue(Key & "SenderAddress", SenderAddress) _
                AndAlso ReadValue(Key & "SenderName", SenderName) AndAlso ReadValue(Key & "ReceiverAddress", ReceiverAddress) _
                AndAlso ReadValue(Key & "SMTPServer", SMTPServer) AndAlso ReadValue(Key & "SMTPAuthenticated", SMTPAuthenticated) _
                AndAlso ReadValue(Key & "AuthUsername", AuthUsername) AndAlso ReadValue(Key & "AuthPassword", AuthPassword)
        End Function

        Public Sub SaveParameters()
            WriteStringValue(Key & "Enabled", Enabled)
            WriteStringValue(Key & "SenderAddress", SenderAddress)
            WriteStringValue(Key & "SenderName", SenderName)
            WriteStringValue(Key & "ReceiverAddress", ReceiverAddress)
            WriteStringValue(Key & "SMTPServer", SMTPServer)
            WriteStringValue(Key & "SMTPAuthenticated", SMTPAuthenticated)
            WriteStringValue(Key & "AuthUsername", AuthUsername)
            WriteStringValue(Key & "AuthPassword", AuthPassword)
        End Sub

        Public Function Notify(ByVal Subject As String, ByVal Message As String) As Boolean
            Try
                Dim Server() As String = SMTPServer.Split(":"c)
                Dim Client As New SmtpClient(Server(0), If(Server.Length > 1, CInt(Server(1)), 25))
                If SMTPAuthenticated Then Client.Credentials = New System.Net.NetworkCredential(AuthUsername, AuthPassword)
                Using Mail As New MailMessage(New MailAddress(SenderAddress, SenderName), New MailAddress(ReceiverAddress))
                    Mail.Subject = Subject
                    Mail.Body = Message
                    Client.Send(Mail)
                End Using
                Return True
            Catch ex As Exception
                TextFileLogging("E-Mail notification failed: " & ex.Message)
                Return False
            End Try
        End Function
    End Class

    ''' <summary>
    ''' Sends a text message through a GSM phone attached as a modem to SMSComPort, with AT
    ''' commands in text mode.
    ''' </summary>
    Public Class SMS
        Private Const Key As String = "HKLM\SOFTWARE\HealthMonitor\Notifications\SMS\"
        ' How long the phone may take to answer one command (sending a text takes seconds).
        Private Const AnswerTimeout As Integer = 30000

        Public Property Enabled As Boolean
        Public Property SMSComPort As String
        Public Property SMSReceiverNumber As String

        Public Sub New()
            LoadDefaultParameters()
        End Sub

        Public ReadOnly Property Icon As Image
            Get
                Return LoadIcon("SMS.png")
            End Get
        End Property

        Public Sub LoadDefaultParameters()
            Enabled = False
            SMSComPort = "COM1"
            SMSReceiverNumber = ""
        End Sub

        Public Function ReadParameters() As Boolean
            Return ReadValue(Key & "Enabled", Enabled) AndAlso ReadValue(Key & "SMSComPort", SMSComPort) _
                AndAlso ReadValue(Key & "SMSReceiverNumber", SMSReceiverNumber)
        End Function

        Public Sub SaveParameters()
            WriteStringValue(Key & "Enabled", Enabled)
            WriteStringValue(Key & "SMSComPort", SMSComPort)
            WriteStringValue(Key & "SMSReceiverNumber", SMSReceiverNumber)
        End Sub

        ''' <summary>
        ''' The phone's identification (its answer to ATI), or why no phone answered.
        ''' </summary>
        Public Function TestPhone() As String
            Try
                Using Port As IO.Stream = OpenPort()
                    Command(Port, "ATE0" & vbCr, "OK")
                    Return Command(Port, "ATI" & vbCr, "OK").Replace("OK", "").Trim()
                End Using
            Catch ex As Exception
                Return "No phone answered on " & SMSComPort & ": " & ex.Message
            End Try
        End Function

        Public Function Notify(ByVal Subject As String, ByVal Message As String) As Boolean
            If Trim(SMSReceiverNumber) = "" Then Return False
            Try
                Using Port As IO.Stream = OpenPort()
                    ' Echo off first, so that the text sent is not read back as the phone's answer.
                    Command(Port, "ATE0" & vbCr, "OK")
                    Command(Port, "AT+CMGF=1" & vbCr, "OK")
                    Command(Port, "AT+CMGS=""" & Trim(SMSReceiverNumber) & """" & vbCr, ">")
                    Command(Port, Subject & ": " & Message & Chr(26), "OK")
                End Using
                Return True
            Catch ex As Exception
                TextFileLogging("SMS notification failed: " & ex.Message)
                Return False
            End Try
        End Function

        Private Function OpenPort() As IO.Stream
            Dim Port As New IO.Ports.SerialPort(SMSComPort)
            Try
                Port.Open()
                Return Port.BaseStream
            Catch ex As IO.IOException When IO.File.Exists(SMSComPort)
                ' A pseudo-terminal has no modem lines, and Mono's SerialPort fails setting DTR on
                ' one: it is opened as a file, unbuffered so that what is read is not written back.
                Return New IO.FileStream(SMSComPort, IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.ReadWrite, 1)
            End Try
        End Function

        ''' <summary>
        ''' Sends Text and reads the answer until it holds Expected; "ERROR" or no answer in time throws.
        ''' </summary>
        Private Function Command(ByVal Port As IO.Stream, ByVal Text As String, ByVal Expected As String) As String
            Dim Buffer(255) As Byte
            Dim Answer As String = ""
            Dim Bytes() As Byte = System.Text.Encoding.ASCII.GetBytes(Text)

            Port.Write(Bytes, 0, Bytes.Length)
            Port.Flush()
            Do Until Answer.Contains(Expected)
                If Answer.Contains("ERROR") Then Throw New IO.IOException("The phone answered " & Trim(Answer) & " to " & Trim(Text))
                Dim Read = Port.ReadAsync(Buffer, 0, Buffer.Length)
                If Not Read.Wait(AnswerTimeout) OrElse Read.Result = 0 Then Throw New TimeoutException("The phone did not answer " & Trim(Text))
                Answer &= System.Text.Encoding.ASCII.GetString(Buffer, 0, Read.Result)
            Loop
            Return Answer
        End Function
    End Class

    ''' <summary>
    ''' Sends a pop-up message to ReceiverAddress (a computer or user name) with the "net send"
    ''' command of the Messenger service.
    ''' </summary>
    Public Class NETSEND
        Private Const Key As String = "HKLM\SOFTWARE\HealthMonitor\Notifications\NETSEND\"

        Public Property Enabled As Boolean
        Public Property ReceiverAddress As String

        Public Sub New()
            LoadDefaultParameters()
        End Sub

        Public ReadOnly Property Icon As Image
            Get
                Return LoadIcon("NETSEND.png")
            End Get
        End Property

        Public Sub LoadDefaultParameters()
            Enabled = False
            ReceiverAddress = ""
        End Sub

        Public Function ReadParameters() As Boolean
            Return ReadValue(Key & "Enabled", Enabled) AndAlso ReadValue(Key & "ReceiverAddress", ReceiverAddress)
        End Function

        Public Sub SaveParameters()
            WriteStringValue(Key & "Enabled", Enabled)
            WriteStringValue(Key & "ReceiverAddress", ReceiverAddress)
        End Sub

        ''' <summary>
        ''' True when "net send" exited with 0 within a minute.
        ''' </summary>
        Public Function Notify(ByVal Subject As String, ByVal Message As String) As Boolean
            If Trim(ReceiverAddress) = "" Then Return False
            Try
                Dim Info As New ProcessStartInfo("net", "send " & Trim(ReceiverAddress) & " " & Subject & ": " & Message)
                Info.UseShellExecute = False
                Info.CreateNoWindow = True
                Using Net As Process = Process.Start(Info)
                    Return Net.WaitForExit(60000) AndAlso Net.ExitCode = 0
                End Using
            Catch ex As Exception
                TextFileLogging("NET SEND notification failed: " & ex.Message)
                Return False
            End Try
        End Function
    End Class

    ''' <summary>
    ''' Runs ScriptPath with ScriptArguments, in which %S stands for the notification subject and %M
    ''' for its message (each passed as one quoted argument).
    ''' </summary>
    Public Class Script
        Private Const Key As String = "HKLM\SOFTWARE\HealthMonitor\Notifications\Script\"

        Public Property Enabled As Boolean
        Public Property ScriptPath As String
        Public Property ScriptArguments As String

        Public Sub New()
            LoadDefaultParameters()
        End Sub

        Public ReadOnly Property Icon As Image
            Get
                Return LoadIcon("Script.png")
            End Get
        End Property

        Public Sub LoadDefaultParameters()
            Enabled = False
            ScriptPath = ""
            ScriptArguments = "%S %M"
        End Sub

        Public Function ReadParameters() As Boolean
            Return ReadValue(Key & "Enabled", Enabled) AndAlso ReadValue(Key & "ScriptPath", ScriptPath) _
                AndAlso ReadValue(Key & "ScriptArguments", ScriptArguments)
        End Function

        Public Sub SaveParameters()
            WriteStringValue(Key & "Enabled", Enabled)
            WriteStringValue(Key & "ScriptPath", ScriptPath)
            WriteStringValue(Key & "ScriptArguments", ScriptArguments)
        End Sub

        ''' <summary>
        ''' True when the script exited with 0 within a minute.
        ''' </summary>
        Public Function Notify(ByVal Subject As String, ByVal Message As String) As Boolean
            Try
                ' Started through the shell, so that a .bat or .vbs runs as when it is opened.
                Using Run As Process = Process.Start(ScriptPath, ScriptArguments.Replace("%S", """" & Subject & """").Replace("%M", """" & Message & """"))
                    Return Run.WaitForExit(60000) AndAlso Run.ExitCode = 0
                End Using
            Catch ex As Exception
                TextFileLogging("Script notification failed: " & ex.Message)
                Return False
            End Try
        End Function
    End Class
End Namespace
