Imports System.Reflection
Imports Notifications.NotifClasses

Public Class NotificationsTests

    ' The stand-ins in stubs/ (SMTP sink, GSM modem behind socat, net command), found from the test folder up.
    Private Shared ReadOnly Stubs As String = FindStubs()

    Private Shared Function FindStubs() As String
        Dim Dir As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until IO.Directory.Exists(IO.Path.Combine(Dir, "stubs", "NetSend"))
            Dir = IO.Path.GetDirectoryName(Dir.TrimEnd("/"c))
        Loop
        Return IO.Path.Combine(Dir, "stubs")
    End Function

    Private Shared Function TempFolder() As String
        Dim Folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "notif-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(Folder)
        Return Folder
    End Function

    Private Shared Function Start(ByVal FileName As String, ByVal Arguments As String) As Diagnostics.Process
        Dim Info As New Diagnostics.ProcessStartInfo(FileName, Arguments)
        Info.UseShellExecute = False
        Info.RedirectStandardOutput = True
        Return Diagnostics.Process.Start(Info)
    End Function

    ' Starts the modem stand-in on a pseudo-terminal; returns socat, Port is the terminal's path.
    Private Shared Function StartModem(ByVal Folder As String, ByRef Port As String) As Diagnostics.Process
        Port = IO.Path.Combine(Folder, "modem")
        Dim Socat = Start("socat", "-T 20 pty,raw,echo=0,wait-slave,link=" & Port & " ""EXEC:python3 " &
                          IO.Path.Combine(Stubs, "GsmModem", "gsm_modem.py") & " " & IO.Path.Combine(Folder, "sms.txt") & """")
        Dim Deadline As Date = Now.AddSeconds(10)
        Do Until IO.File.Exists(Port) OrElse Now > Deadline
            Threading.Thread.Sleep(50)
        Loop
        Return Socat
    End Function

    <Fact>
    Public Sub EMailNotifyReachesSmtpServer()
        Dim Folder As String = TempFolder()
        Dim Sink = Start("python3", IO.Path.Combine(Stubs, "SmtpSink", "smtp_sink.py") & " " & Folder & " 20")
        Try
            Dim PortLine = Sink.StandardOutput.ReadLineAsync()
            Assert.True(PortLine.Wait(10000))
            Dim Mail As New EMail()
            Mail.SMTPServer = "127.0.0.1:" & PortLine.Result
            Mail.ReceiverAddress = "admin@example.org"
            Assert.True(Mail.Notify("Disk check", "C: is 95% full"))
            Dim Received As String = IO.File.ReadAllText(IO.Path.Combine(Folder, "mail1.eml"))
            Assert.True(Received.Contains("X-Envelope-To: <admin@example.org>"), Received)
            Assert.True(Received.Contains("Subject: Disk check"), Received)
            Assert.True(Received.Contains("C: is 95% full"), Received)
        Finally
            Sink.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub EMailNotifyWithRefusedConnectionReturnsFalse()
        Dim Listener As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        Listener.Start()
        Dim Port As Integer = CType(Listener.LocalEndpoint, Net.IPEndPoint).Port
        Listener.Stop()
        Dim Mail As New EMail()
        Mail.SMTPServer = "127.0.0.1:" & Port
        Assert.False(Mail.Notify("Disk check", "C: is 95% full"))
    End Sub

    <Fact>
    Public Sub SmsNotifySendsTextThroughModem()
        Dim Folder As String = TempFolder()
        Dim Sms As New SMS()
        Dim Socat = StartModem(Folder, Sms.SMSComPort)
        Try
            ' The settings window's "Test Phone": a phone answers on the port set.
            Dim Answer As String = Sms.TestPhone()
            Assert.False(Answer.StartsWith("No phone answered"), Answer)
            Sms.SMSReceiverNumber = "+39123456789"
            Assert.True(Sms.Notify("Disk check", "C: is 95% full"))
            Assert.Equal("+39123456789|Disk check: C: is 95% full", IO.File.ReadAllText(IO.Path.Combine(Folder, "sms.txt")).Trim())
        Finally
            Socat.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub NetSendNotifySendsSubjectAndMessage()
        Dim Outbox As String = IO.Path.Combine(TempFolder(), "net-send.txt")
        Environment.SetEnvironmentVariable("PATH", IO.Path.Combine(Stubs, "NetSend") & ":" & Environment.GetEnvironmentVariable("PATH"))
        Environment.SetEnvironmentVariable("NETSEND_OUTBOX", Outbox)
        Dim NetSend As New NETSEND()
        NetSend.ReceiverAddress = "PC01"
        Assert.True(NetSend.Notify("Disk check", "C: is 95% full"))
        Assert.Equal("PC01|Disk check: C: is 95% full", IO.File.ReadAllText(Outbox).Trim())

        ' Without a receiver the subject's first word would be taken for one.
        NetSend.ReceiverAddress = ""
        Assert.False(NetSend.Notify("Disk check", "C: is 95% full"))
        Assert.Single(IO.File.ReadAllLines(Outbox))
    End Sub

    <Fact>
    Public Sub ScriptNotifyReplacesSubjectAndMessage()
        Dim Folder As String = TempFolder()
        IO.File.WriteAllText(IO.Path.Combine(Folder, "NotifyMe.sh"), "printf '%s|%s|%s' ""$1"" ""$2"" ""$3"" > " & Folder & "/out.txt" & vbLf)
        Dim Script As New Script()
        Script.ScriptPath = "/bin/sh"
        Script.ScriptArguments = IO.Path.Combine(Folder, "NotifyMe.sh") & " %S %M jdoe"
        Assert.True(Script.Notify("Disk check", "C: is 95% full"))
        Assert.Equal("Disk check|C: is 95% full|jdoe", IO.File.ReadAllText(IO.Path.Combine(Folder, "out.txt")))
    End Sub

    ' What the settings window does with the notification settings: closing with Yes takes the controls (GET_…) and saves
    ' each kind; the next window shows what was saved (SET_…, run by its Load).
    <Fact>
    Public Sub SettingsRoundTripThroughRegistry()
        Dim Kinds() As String = {"NotificationRules", "EMailNotification", "SMSNotification", "NETSENDNotification", "ScriptNotification"}
        Dim Run = Sub(Form As [Interface].SettingsNew, Name As String) GetType([Interface].SettingsNew).GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Form, Nothing)
        Using Form As New [Interface].SettingsNew()
            Form.RadioButton44.Checked = True : Form.ComboBox1.Text = "6 Hour" : Form.LogFileNotification.Text = "/tmp/notif.log"
            Form.EMailNotificationEnabled.Checked = True : Form.TxtSMTPServer.Text = "127.0.0.1:2525" : Form.SMTPAuthentication.Checked = True : Form.SMTPPassword.Text = "pw"
            Form.SMSNotificationEnabled.Checked = True : Form.SMSNotificationComPort.Text = "COM3" : Form.SMSNotificationReceiver.Text = "+391"
            Form.NETSENDNotificationEnabled.Checked = True : Form.TextBox4.Text = "PC01"
            Form.ScriptNotificationEnabled.Checked = True : Form.ScriptNotificationPath.Text = "/bin/notify" : Form.ScriptNotificationArguments.Text = "%M"
            For Each Kind As String In Kinds
                Run(Form, "GET_" & Kind & "Values")
            Next
            For Each Obj As String In {"NotifProcEngObj", "EmailNotifObj", "SMSNotifObj", "NETSENDNotifObj", "ScriptNotifObj"}
                GetType([Interface].SettingsNew).GetField(Obj, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Form).SaveParameters()
            Next
        End Using

        Using Form As New [Interface].SettingsNew()
            For Each Kind As String In Kinds
                Run(Form, "SET_" & Kind & "Values")
            Next
            Assert.True(Form.RadioButton44.Checked)
            Assert.Equal({"6 Hour", "/tmp/notif.log", "127.0.0.1:2525", "pw", "COM3", "+391", "PC01", "/bin/notify", "%M"},
                         {Form.ComboBox1.Text, Form.LogFileNotification.Text, Form.TxtSMTPServer.Text, Form.SMTPPassword.Text, Form.SMSNotificationComPort.Text,
                          Form.SMSNotificationReceiver.Text, Form.TextBox4.Text, Form.ScriptNotificationPath.Text, Form.ScriptNotificationArguments.Text})
            Assert.True(Form.EMailNotificationEnabled.Checked AndAlso Form.SMTPAuthentication.Checked AndAlso Form.SMSNotificationEnabled.Checked AndAlso
                        Form.NETSENDNotificationEnabled.Checked AndAlso Form.ScriptNotificationEnabled.Checked)
        End Using
    End Sub
End Class
