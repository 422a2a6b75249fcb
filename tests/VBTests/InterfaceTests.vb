Imports System.Reflection
Imports System.ServiceProcess
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports [Interface]

Public Class InterfaceTests

    Private Shared Function Invoke(ByVal form As SettingsNew, ByVal name As String, ParamArray args() As Object) As Object
        Return GetType(SettingsNew).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, args)
    End Function

    Private Shared Function Field(ByVal form As SettingsNew, ByVal name As String) As Object
        Return GetType(SettingsNew).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form)
    End Function

    Private Shared Sub Section(ByVal root As XmlElement, ByVal name As String, ParamArray keys() As String)
        Dim e As XmlElement = root.OwnerDocument.CreateElement(name)
        For i As Integer = 0 To keys.Length - 1 Step 2
            e.AppendChild(root.OwnerDocument.CreateElement(keys(i))).InnerText = keys(i + 1)
        Next
        root.AppendChild(e)
    End Sub

    <Fact>
    Public Sub ImportTicksOnlyTheSectionsTheFileHoldsAndAppliesThem()
        Dim doc As New XmlDocument()
        Dim root As XmlElement = doc.AppendChild(doc.CreateElement("Configuration"))
        Section(root, "StartupOptions", "RunOnStartup", "True")
        Section(root, "NotificationRules", "Rule", "2", "TimeOut", "3 Hour", "LoggingFile", "/tmp/n.log")
        Section(root, "NotificationEMail", "Enabled", "True", "SenderAddress", "hm@localhost", "SenderName", "HM", "ReceiverAddress", "ops@localhost",
                "SMTPServer", "127.0.0.1", "SMTPAuthenticated", "False", "AuthUsername", "", "AuthPassword", "")
        Section(root, "NotificationNETSEND", "Enabled", "False", "ReceiverAddress", "127.0.0.1")
        Section(root, "NotificationScript", "Enabled", "False", "ScriptPath", "/bin/true", "ScriptArguments", "%1")
        root.AppendChild(doc.ImportNode(New CheckForUpdate().ExportParameters(), True))
        root.AppendChild(doc.ImportNode(New DBLogging.MSSQL().ExportParameters(), True))
        root.AppendChild(doc.CreateElement("Checks"))
        Dim file As String = IO.Path.GetTempFileName()
        doc.Save(file)

        Using form As New SettingsNew()
            Invoke(form, "Import", file, True)
            For Each tick As CheckBox In {form.ImpExp1, form.ImpExp2, form.ImpExp3, form.ImpExp4, form.ImpExp5, form.ImpExp7, form.ImpExp8}
                Assert.True(tick.Checked, tick.Name)
            Next
            Assert.False(form.ImpExp6.Checked)

            Dim sms As Object = Field(form, "SMSNotifObj")
            sms.SMSReceiverNumber = "+100"
            Assert.False(Invoke(form, "ImportNotificationSMS", file, False))
            Assert.Equal("+100", sms.SMSReceiverNumber)
            Assert.True(Invoke(form, "ImportNotificationEMail", file, False))
            Assert.Equal("ops@localhost", Field(form, "EmailNotifObj").ReceiverAddress)
            Assert.True(Invoke(form, "ImportNotificationRules", file, False))
            Assert.Equal("3 Hour", Field(form, "NotifProcEngObj").TimeOut)
        End Using
    End Sub

    <Fact>
    Public Sub StartupOptionWritesAndDeletesTheRunValue()
        Const Run As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"
        Using form As New SettingsNew()
            form.StartUPCheckBox.Checked = True
            Invoke(form, "Write_StartupOptionsValues")
            Assert.Equal(Application.ExecutablePath, Registry.LocalMachine.OpenSubKey(Run).GetValue("HealthMonitor"))
            Using again As New SettingsNew()
                Invoke(again, "SET_StartupOptionsValues")
                Assert.True(again.StartUPCheckBox.Checked)
            End Using

            form.StartUPCheckBox.Checked = False
            Invoke(form, "Write_StartupOptionsValues")
            Assert.Null(Registry.LocalMachine.OpenSubKey(Run).GetValue("HealthMonitor"))
        End Using
    End Sub

    Private Shared Function ReleasePage(ByVal version As String) As String
        Return "<HTML><BODY><?xml version=""1.0""?><Release><ReleaseVersion>" & version & "</ReleaseVersion>" &
               "<Details>Faster checks^Fixes</Details><URL>http://127.0.0.1/download</URL></Release></BODY></HTML>"
    End Function

    ' The update server stand-in is the program's proxy; a newer release opens the version window,
    ' an equal one opens nothing. (A malformed page ends in a message box, so it is not run here.)
    ' The stand-in answers over https alone, with a certificate for the server's name that this
    ' user's Mono trusts while the test runs (cert-sync --user; the files it adds are removed after).
    <Fact>
    Public Sub CheckOpensTheVersionWindowOnlyForANewerRelease()
        Dim port As Integer
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start() : port = CType(l.LocalEndpoint, Net.IPEndPoint).Port : l.Stop()
        Dim page As String = IO.Path.GetTempFileName(), pem As String = IO.Path.GetTempFileName()
        IO.File.WriteAllText(page, ReleasePage("2.5"))
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until IO.File.Exists(IO.Path.Combine(dir, "stubs/UpdateServer/update_server.py"))
            dir = IO.Path.GetDirectoryName(dir.TrimEnd("/"c))
        Loop
        Dim store As String = IO.Directory.CreateDirectory(IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".config/.mono")).FullName
        Dim trusted As String() = IO.Directory.GetFiles(store, "*", IO.SearchOption.AllDirectories)
        Process.Start(New ProcessStartInfo("openssl", "req -x509 -newkey rsa:2048 -nodes -days 1 -subj /O=" & IO.Path.GetFileName(pem) & "/CN=updates.example -addext subjectAltName=DNS:updates.example -keyout " & pem & " -out " & pem) With {.UseShellExecute = False, .RedirectStandardError = True}).WaitForExit()
        Process.Start(New ProcessStartInfo("cert-sync", "--quiet --user " & pem) With {.UseShellExecute = False}).WaitForExit()
        Dim server As Process = Process.Start(New ProcessStartInfo("python3", String.Join(" ", IO.Path.Combine(dir, "stubs/UpdateServer/update_server.py"), port, page, pem, 60)) With {.UseShellExecute = False})
        Try
            Dim ready As Boolean = False
            For i As Integer = 1 To 50
                Try
                    Using c As New Net.Sockets.TcpClient("127.0.0.1", port)
                    End Using
                    ready = True
                    Exit For
                Catch ex As Net.Sockets.SocketException
                    Threading.Thread.Sleep(100)
                End Try
            Next
            Assert.True(ready, "update server stand-in did not start")
            Using key As RegistryKey = Registry.LocalMachine.CreateSubKey("SOFTWARE\HealthMonitor\Update")
                For Each v As String() In {({"Enabled", "True"}), ({"ProxyAuthenticated", "False"}), ({"ProxyAddress", "127.0.0.1"}),
                                           ({"ProxyPort", port.ToString}), ({"ProxyUser", ""}), ({"ProxyPassword", ""})}
                    key.SetValue(v(0), v(1))
                Next
            End Using
            Dim check As New CheckForUpdate()
            Assert.True(check.ReadParameters())
            check.ActualRelease = "1.0"

            check.Check(False)
            Dim shown As VersionInfo = Application.OpenForms.OfType(Of VersionInfo).Single()
            Assert.Equal("Version2.5", shown.Version.Text)
            Assert.Equal("Faster checks" & vbNewLine & "Fixes", shown.TextBox1.Text)
            ' Clicking the release's link hands its address to the browser (stand-in: browser.log).
            Dim browserLog As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "browser.log")
            Dim logged As Integer = If(IO.File.Exists(browserLog), IO.File.ReadAllLines(browserLog).Length, 0)
            GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(shown.LinkLabel1, {New LinkLabelLinkClickedEventArgs(shown.LinkLabel1.Links(0))})
            Assert.EndsWith(" http://127.0.0.1/download", IO.File.ReadAllLines(browserLog).Skip(logged).Single())
            shown.Close()

            IO.File.WriteAllText(page, ReleasePage("1.0"))
            check.Check(False)
            Assert.Empty(Application.OpenForms.OfType(Of VersionInfo))
            ' a release's parts are numbers: 1.10 is newer than 1.9
            check.ActualRelease = "1.10"
            IO.File.WriteAllText(page, ReleasePage("1.9"))
            check.Check(False)
            Assert.Empty(Application.OpenForms.OfType(Of VersionInfo))
        Finally
            server.Kill()
            For Each added As String In IO.Directory.GetFiles(store, "*", IO.SearchOption.AllDirectories).Except(trusted)
                IO.File.Delete(added)
            Next
            IO.File.Delete(pem)
        End Try
    End Sub

    <Fact>
    Public Sub TrayStartAndStopRunTheService()
        Assert.True(IO.File.Exists(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "HealthMonitorService.exe")))
        Main.myController = New [Interface].ServiceController("HealthMonitor")
        Assert.Equal(ServiceControllerStatus.Stopped, Main.myController.Status)

        Main.mnucntMenu(New MenuItem("Start"), EventArgs.Empty)
        Main.myController.WaitForStatus(ServiceControllerStatus.Running, TimeSpan.FromSeconds(10))
        Dim pid As Integer = CInt(IO.File.ReadAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "HealthMonitorService.pid")))
        Assert.False(Process.GetProcessById(pid).HasExited)

        Main.mnucntMenu(New MenuItem("Stop"), EventArgs.Empty)
        Main.myController.Refresh()
        Assert.Equal(ServiceControllerStatus.Stopped, Main.myController.Status)
        Assert.False(Process.GetProcesses().Any(Function(p) p.Id = pid))

        ' With the service not installed, the tray menu still opens and offers Start.
        Main.cntMenu = New ContextMenu({New MenuItem("Start"), New MenuItem("Stop")})
        Main.myController = New [Interface].ServiceController("NotInstalled")
        GetType(ContextMenu).GetMethod("OnPopup", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main.cntMenu, {EventArgs.Empty})
        Assert.True(Main.cntMenu.MenuItems(0).Enabled And Not Main.cntMenu.MenuItems(1).Enabled)
    End Sub
End Class
