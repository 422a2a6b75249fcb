' Runs the HealthMonitor settings window, which loads each notifier, update checker and plugin
' into its controls and writes edits back when the window closes. On load, the pages of
' TabControl1 are moved into stacked panels held in P, and each task item click brings one panel
' to the front. The SET_ methods copy object values into controls, and the GET_ methods copy
' controls back into the objects. On close, if NeedSaving is set, the GET_ methods run before the
' Save or Write calls, and the service can then be restarted. Export writes the selected sections
' and checked plugins to an XML file.
Option Strict Off
Option Explicit On 
Imports System.ServiceProcess
Imports System.Xml
Imports DBLogging
Imports Microsoft.VisualBasic.ControlChars
Imports System.Net.Mail
Imports Microsoft.Win32
Imports XPExplorerBar
Imports XPExplorerBar.ExpandoView
Imports PluginMGMT

Partial Public Class SettingsNew
    Inherits System.Windows.Forms.Form

    Private Sub SettingsNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "HealthMonitor " + Release
        ' The SET_ calls fill the controls while they still sit on the tab pages; moving a control
        ' to a panel later keeps the values already assigned.
        SET_StartupOptionsValues()
        SET_NotificationRulesValues()
        SET_CheckForUpdateValues()
        SET_EMailNotificationValues()
        SET_NETSENDNotificationValues()
        SET_SMSNotificationValues()
        SET_ScriptNotificationValues()
        ConfigureNotificationTaskItems()
        ' Plugins must be loaded here, because CreateCheckTaskItems and SET_ImportExportValues
        ' below size their lists from plugins.Count.
        PluginMgmtObj.LoadPlugins()
        ' One panel per tab page, with P(i) matching TabPages(i); the task item handlers rely on
        ' this order, e.g. P(0) for startup options and P(9) for update checks.
        ReDim P(TabControl1.TabCount - 1)
        Dim i As Integer
        Dim Cs() As Control
        For i = 0 To TabControl1.TabCount - 1
            P(i) = New System.Windows.Forms.Panel
            P(i).Location = TabControl1.Location
            P(i).Size = TabControl1.TabPages(i).Size
            P(i).Name = TabControl1.TabPages(i).Name
            ' The controls are first copied into a plain array, because adding a control to a new
            ' parent removes it from its old collection, and that collection would shrink while
            ' being read.
            ReDim Cs(TabControl1.TabPages(i).Controls.Count - 1)
            TabControl1.TabPages(i).Controls.CopyTo(Cs, 0)
            P(i).Controls.AddRange(Cs)
        Next
        ' All panels share the tab control's location, so the panel brought to front is the only
        ' one visible; the emptied tab control is then removed.
        Me.Controls.AddRange(P)
        Me.Controls.Remove(TabControl1)
        CreateCheckTaskItems()
        SET_ImportExportValues()
        AddHandle_To_Manage_NeedSaving()
    End Sub

    Private Sub SettingsNew_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim Ret As MsgBoxResult
        ' Answering No closes without saving, and Cancel keeps the form open; only Yes writes
        ' anything.
        If NeedSaving Then
            Ret = MsgBox("Do you want to save configuration ?", MsgBoxStyle.YesNoCancel, "HealthMonitor Interface")

            Select Case Ret
                Case MsgBoxResult.Yes
                    ' The GET_ calls must come before the Save and Write calls below, because
                    ' saving persists whatever the objects hold, and the objects receive the
                    ' edited control values only here.
                    GET_CheckForUpdateValues()
                    GET_EMailNotificationValues()
                    GET_NETSENDNotificationValues()
                    GET_SMSNotificationValues()
                    GET_ScriptNotificationValues()
                    GET_NotificationRulesValues()

                    Write_StartupOptionsValues()
                    Check4Update.WriteParameters()
                    EmailNotifObj.SaveParameters()
                    NETSENDNotifObj.SaveParameters()
                    SMSNotifObj.SaveParameters()
                    ScriptNotifObj.SaveParameters()
                    NotifProcEngObj.SaveParameters()
                    ' Answering No or Cancel here only skips the restart; the form still closes
                    ' with the settings already saved.
                    Dim result As MsgBoxResult = MsgBox("In order to apply settings, the HealthMonitor service need to be restarted." + vbCrLf + "Do you want to do it now ?", MsgBoxStyle.YesNoCancel, "HealthMonitor Interface")
                    If result = MsgBoxResult.Yes Then
                        ' Refresh is needed because Status is cached from the last query and could
                        ' be stale by now.
                        ' It throws when the service is not installed, and then nothing is restarted.
                        Try
                            myController.Refresh()
                        Catch MyNoServiceException As InvalidOperationException
                            MsgBox("HealthMonitor service is not installed or the service is disbaled !", vbExclamation, "HealthMonitor Interface Notification")
                            ' Leaving here does not set e.Cancel, so the form still closes after
                            ' this message.
                            Exit Sub
                        End Try
                        ' Status is a ServiceControllerStatus enum, and ToString yields its member
                        ' name, so this matches only the Running state.
                        If myController.Status.ToString = "Running" Then
                            myController.Stop()
                            Try
                                ' With Option Strict Off, the string "10" is converted to a
                                ' number, giving a 10 second wait before the timeout handler runs
                                ' and Start is skipped.
                                myController.WaitForStatus(ServiceControllerStatus.Stopped, TimeSpan.FromSeconds("10"))
                                myController.Start()
                            Catch ex As System.ServiceProcess.TimeoutException
                                MsgBox("The HealthMonitor service did not stop in time and was not restarted.", MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation, "HealthMonitor Interface")
                            End Try
                        Else
                            ' Any state other than Running, including states that are still
                            ' changing, goes straight to Start.
                            myController.Start()
                        End If
                    End If
                Case MsgBoxResult.No
                Case MsgBoxResult.Cancel
                    e.Cancel = True
                    Exit Sub
            End Select
        End If
    End Sub

    Private Sub StartUPOptionTaskItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartUPOptionTaskItem.Click
        P(0).BringToFront()
    End Sub

    Private Sub SET_StartupOptionsValues()
        Label8.Text = "This interface allow you to: " + vbCrLf + vbCrLf + "- enable/disable every check" + vbCrLf + "- configure every check parameter" + vbCrLf + "- configure check schedulation" + vbCrLf + "- enable/disable notification" + vbCrLf + "- change notification parameters" + vbCrLf + vbCrLf + vbCrLf + "If you enable the following check, the interface will start inconified every time a user logon"
        Try
            ' The checkbox is only ever set to True here; when the value is absent, it keeps its
            ' designer state. If the lookup throws, it is forced off.
            If ExistValue("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", "HealthMonitor") = True Then
                StartUPCheckBox.Checked = True
            End If
        Catch ex As Exception
            StartUPCheckBox.Checked = False
        End Try
    End Sub

    Private Sub Write_StartupOptionsValues()
        Try
            If StartUPCheckBox.Checked = True Then
                ' Checked stores the current executable path under the Run key, and unchecked
                ' deletes that value; any exception in either branch is silently ignored.
                WriteStringValue("HKLM\SOFTWARE\Microsoft\Windows\CurrentVersion\Run\HealthMonitor", System.Windows.Forms.Application.ExecutablePath())
            Else
                deleteValue("HKLM\SOFTWARE\Microsoft\Windows\CurrentVersion\Run\HealthMonitor")
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CheckForUpdateTaskItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckForUpdateTaskItem.Click
        P(9).BringToFront()
    End Sub

    Private Sub SET_CheckForUpdateValues()
        CheckForUpdateLabel.Text = "You can check if a new version is available every time your interface is started: " + vbCrLf + vbCrLf + "- you can configure a proxy" + vbCrLf + "- your IP could be logged" + vbCrLf + "- actual version could be logged" + vbCrLf + "- a machineID will be generated with your system informations" + vbCrLf + vbCrLf + "(for details see FAQ on website)"
        CheckBox2.Checked = Check4Update.Enabled
    End Sub

    Private Sub GET_CheckForUpdateValues()
        ' Parameters are re-read first and then only Enabled is overwritten, so the later
        ' WriteParameters saves the stored settings with the new flag.
        Check4Update.ReadParameters()
        Check4Update.Enabled = CheckBox2.Checked
    End Sub

    Private Sub SetProxyBtn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetProxyBtn.Click
        Check4Update.ConfigureProxy()
    End Sub

    Private Sub CheckNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' Performs the same steps as GET_CheckForUpdateValues and then checks at once, so an
        ' unsaved checkbox change takes effect for this check.
        Check4Update.ReadParameters()
        Check4Update.Enabled = CheckBox2.Checked
        Check4Update.Check(True)
    End Sub

    Private Sub CreateCheckTaskItems()
        ' One task item per loaded plugin, at the same index as plugins; with no plugins the array
        ' is empty and the loop does not run.
        ReDim TI(PluginMgmtObj.plugins.Count - 1)
        Dim i As Integer
        For i = 0 To PluginMgmtObj.plugins.Count() - 1
            TI(i) = New XPExplorerBar.TaskItem
            TI(i).Anchor = 13
            TI(i).BackColor = System.Drawing.Color.Transparent
            TI(i).Image = PluginMgmtObj.plugins.Item(i).Icon
            ' Items are spaced 20 pixels apart starting at y=35, e.g. item 0 at 35 and item 2 at
            ' 75.
            TI(i).Location = New System.Drawing.Point(13, 35 + (i * 20))
            ' The index is encoded in the name, and CheckTaskItem_click parses it back to find the
            ' plugin.
            TI(i).Name = "CheckTaskItem" + CStr(i)
            TI(i).Size = New System.Drawing.Size(160, 16)
            TI(i).TabIndex = 2
            TI(i).Text = PluginMgmtObj.plugins.Item(i).Name
            Me.Controls.Add(TI(i))
            Expando2.Items.AddRange(New Control() {TI(i)})
            AddHandler TI(i).Click, AddressOf CheckTaskItem_click
        Next
        ' After the loop, i equals the plugin count, so with 3 plugins the height grows by 60-52=8
        ' pixels, and with none it shrinks by 52.
        Expando2.Height = Expando2.Height - 52 + (20 * i)
        Expando2.ExpandedHeight = Expando2.Height
    End Sub

    Private Sub CheckTaskItem_click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim itemName As String
        ' sender is late bound under Option Strict Off, so .name resolves at run time on the
        ' clicked TaskItem.
        itemName = sender.name
        ' "CheckTaskItem" is 13 characters, so for "CheckTaskItem12" Right takes 15-13=2
        ' characters, and PluginID becomes 12.
        PluginID = CInt(Strings.Right(itemName, Len(sender.name) - 13))
        ' PluginID stays set after this click and selects the plugin for SetCheckTABValues and for
        ' the About, Configure and CheckNow buttons.
        SetCheckTABValues()
        P(8).BringToFront()
    End Sub

    Private Sub SetCheckTABValues()
        GroupBox2.Text = PluginMgmtObj.plugins.Item(PluginID).Name
        Label5.Text = PluginMgmtObj.plugins.Item(PluginID).LastStatusDetails
        Label6.Text = PluginMgmtObj.plugins.Item(PluginID).LastCheckTime
        ' Status 0 maps to info and 1 to warning; 2 and any other value both show the critical
        ' image.
        Select Case PluginMgmtObj.plugins.Item(PluginID).LastStatus
            Case 0
                PictureBox1.Image = GetImage("info1.png")
            Case 1
                PictureBox1.Image = GetImage("warning1.png")
            Case 2
                PictureBox1.Image = GetImage("critical1.png")
            Case Else
                PictureBox1.Image = GetImage("critical1.png")
        End Select
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        ' The same PluginID applies until another check item is clicked.
        PluginMgmtObj.plugins.Item(PluginID).About()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        PluginMgmtObj.plugins.Item(PluginID).Configure()
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        PluginMgmtObj.plugins.Item(PluginID).CheckNow()
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Reads the plugin's last status again, so a result from CheckNow becomes visible only
        ' after this refresh.
        SetCheckTABValues()
    End Sub

    Private Sub ConfigureNotificationTaskItems()
        EmailNotifTaskItem.Image = EmailNotifObj.Icon
        SMSNotifTaskItem.Image = SMSNotifObj.Icon
        NETSENDNotifTaskItem.Image = NETSENDNotifObj.Icon
        ScriptNotifTaskItem.Image = ScriptNotifObj.Icon
    End Sub

    Private Sub NotificationRuleTaskItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotificationRuleTaskItem.Click
        P(6).BringToFront()
    End Sub

    Private Sub RadioButton45_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton45.CheckedChanged
        ' The timeout combo is used only by rule 3, so it is editable only while that rule is
        ' selected.
        ComboBox1.Enabled = RadioButton45.Checked
    End Sub

    Private Sub SET_NotificationRulesValues()
        Label15.Text = "All the checks are scheduled with the specific parameters, every time a check hit a threshold, the check status value change to false." + vbCrLf + vbCrLf + "The notification event can be generated in 3 different ways:" + vbCrLf + "1) every time a check hit the threshold" + vbCrLf + "2) every time the status change" + vbCrLf + "3) every time the status change or if the status is false every N hours (it can be useful to reduce 'spam' notification)"
        ' When reading fails, defaults are loaded so the controls below always receive values.
        If NotifProcEngObj.ReadParameters = False Then
            NotifProcEngObj.LoadDefaultParameters()
        End If
        Select Case NotifProcEngObj.Rule
            Case "1"
                RadioButton43.Checked = True
            Case "2"
                RadioButton44.Checked = True
            Case "3"
                RadioButton45.Checked = True
            ' Any unrecognised stored rule is shown as rule 3.
            Case Else
                RadioButton45.Checked = True
        End Select
        ComboBox1.Text = NotifProcEngObj.TimeOut
        LogFileNotification.Text = NotifProcEngObj.LoggingFile
    End Sub

    Private Sub GET_NotificationRulesValues()
        ' The three separate checks leave Rule unchanged if no button is checked; as radio
        ' buttons, at most one is normally checked.
        If RadioButton43.Checked Then
            NotifProcEngObj.Rule = "1"
        End If
        If RadioButton44.Checked Then
            NotifProcEngObj.Rule = "2"
        End If
        If RadioButton45.Checked Then
            NotifProcEngObj.Rule = "3"
        End If
        NotifProcEngObj.TimeOut = ComboBox1.Text
        NotifProcEngObj.LoggingFile = LogFileNotification.Text
    End Sub

    Private Sub SaveFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles SaveFileDialog1.FileOk
        ' Only a confirmed dialog raises FileOk, so cancelling leaves the log path unchanged.
        LogFileNotification.Text = Me.SaveFileDialog1.FileName
    End Sub

    Private Sub SelectNotificationLogFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectNotificationLogFile.Click
        ' The dialog opens in the folder of the running assembly.
        Me.SaveFileDialog1.InitialDirectory = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
        Me.SaveFileDialog1.ShowDialog()
    End Sub

    Private Sub EmailNotifTaskItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmailNotifTaskItem.Click
        P(3).BringToFront()
    End Sub

    Private Sub SMTPAuthentication_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SMTPAuthentication.CheckedChanged
        ' Credentials can be edited only while authentication is on, matching
        ' GET_EMailNotificationValues, which copies them only in that case.
        If SMTPAuthentication.Checked Then
            SMTPUsername.Enabled = True
            SMTPPassword.Enabled = True
        Else
            SMTPUsername.Enabled = False
            SMTPPassword.Enabled = False
        End If
    End Sub

    Private Sub SENDTestMail(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The object receives the current control values first, so the test uses unsaved edits;
        ' those edits stay in the object but are saved only by the closing prompt.
        GET_EMailNotificationValues()
        If EmailNotifObj.Notify("HealthMonitor Notification", "Test message generated at: " + Now.ToString) Then
            MsgBox("E-Mail Notification Test Completed Succesfully !", MsgBoxStyle.OKOnly + MsgBoxStyle.Information, "HealthMonitor Interface")
        Else
            MsgBox("E-Mail Notification Test Failed !", MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation, "HealthMonitor Interface")
        End If
    End Sub

    Private Sub SET_EMailNotificationValues()
        If EmailNotifObj.ReadParameters = False Then
            EmailNotifObj.LoadDefaultParameters()
        End If
        TxtFrom.Text = EmailNotifObj.SenderAddress
        TxtFromName.Text = EmailNotifObj.SenderName
        TxtTo.Text = EmailNotifObj.ReceiverAddress
        TxtSMTPServer.Text = EmailNotifObj.SMTPServer
        SMTPAuthentication.Checked = EmailNotifObj.SMTPAuthenticated
        SMTPUsername.Text = EmailNotifObj.AuthUsername
        SMTPPassword.Text = EmailNotifObj.AuthPassword
        EMailNotificationEnabled.Checked = EmailNotifObj.Enabled
    End Sub

    Private Sub GET_EMailNotificationValues()
        EmailNotifObj.Enabled = EMailNotificationEnabled.Checked
        EmailNotifObj.SMTPServer = TxtSMTPServer.Text
        EmailNotifObj.SMTPAuthenticated = SMTPAuthentication.Checked
        ' With authentication off, the object keeps its previous username and password rather than
        ' being cleared.
        If EmailNotifObj.SMTPAuthenticated Then
            EmailNotifObj.AuthUsername = SMTPUsername.Text
            EmailNotifObj.AuthPassword = SMTPPassword.Text
        End If
        EmailNotifObj.ReceiverAddress = TxtTo.Text
        EmailNotifObj.SenderName = TxtFromName.Text
        EmailNotifObj.SenderAddress = TxtFrom.Text
    End Sub

    Private Sub SMSNotifTaskItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SMSNotifTaskItem.Click
        P(4).BringToFront()
    End Sub

    Private Sub SET_SMSNotificationValues()
        If SMSNotifObj.ReadParameters = False Then
            SMSNotifObj.LoadDefaultParameters()
        End If
        SMSNotificationEnabled.Checked = SMSNotifObj.Enabled
        SMSNotificationComPort.Text = SMSNotifObj.SMSComPort
        SMSNotificationReceiver.Text = SMSNotifObj.SMSReceiverNumber
    End Sub

    Private Sub GET_SMSNotificationValues()
        SMSNotifObj.Enabled = SMSNotificationEnabled.Checked
        SMSNotifObj.SMSComPort = SMSNotificationComPort.Text
        SMSNotifObj.SMSReceiverNumber = SMSNotificationReceiver.Text
    End Sub

    Private Sub TestPhone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestPhone.Click
        ' The result of TestPhone is shown as returned, with no success or failure wording added
        ' here.
        GET_SMSNotificationValues()
        MsgBox(SMSNotifObj.TestPhone())
    End Sub

    Private Sub TestSMS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' The test runs with the unsaved control values copied into the object, as for the other
        ' notifier tests.
        GET_SMSNotificationValues()
        If SMSNotifObj.Notify("HealthMonitor Notification", "Test Message") Then
            MsgBox("SMS Notification Test Completed Succesful !", MsgBoxStyle.OKOnly + MsgBoxStyle.Information, "HealthMonitor Interface")
        Else
            MsgBox("SMS Notification Test Failed !", MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation, "HealthMonitor Interface")
        End If
    End Sub

    Private Sub NETSENDNotifTaskItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NETSENDNotifTaskItem.Click
        P(2).BringToFront()
    End Sub

    Private Sub SET_NETSENDNotificationValues()
        If NETSENDNotifObj.ReadParameters = False Then
            NETSENDNotifObj.LoadDefaultParameters()
        End If
        NETSENDNotificationEnabled.Checked = NETSENDNotifObj.Enabled
        TextBox4.Text = NETSENDNotifObj.ReceiverAddress
    End Sub

    Private Sub GET_NETSENDNotificationValues()
        NETSENDNotifObj.Enabled = NETSENDNotificationEnabled.Checked
        ' The receiver comes from TextBox4, which is the only control read for the address.
        NETSENDNotifObj.ReceiverAddress = TextBox4.Text
    End Sub

    Private Sub Test_NETSEND(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        GET_NETSENDNotificationValues()
        If NETSENDNotifObj.Notify("HealthMonitor Notification", "HealthMonitor NET SEND Notification Test Completed Succesful !") Then
            MsgBox("NETSEND Notification Test Completed Succesful !", MsgBoxStyle.OKOnly + MsgBoxStyle.Information, "HealthMonitor Interface")
        Else
            MsgBox("NETSEND Notification Test Failed !", MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation, "HealthMonitor Interface")
        End If
    End Sub

    Private Sub ScriptNotifTaskItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ScriptNotifTaskItem.Click
        P(1).BringToFront()
    End Sub

    Private Sub SET_ScriptNotificationValues()
        If ScriptNotifObj.ReadParameters = False Then
            ScriptNotifObj.LoadDefaultParameters()
        End If
        ScriptNotificationEnabled.Checked = ScriptNotifObj.Enabled
        ScriptNotificationPath.Text = ScriptNotifObj.ScriptPath
        ScriptNotificationArguments.Text = ScriptNotifObj.ScriptArguments
    End Sub

    Private Sub GET_ScriptNotificationValues()
        ScriptNotifObj.Enabled = ScriptNotificationEnabled.Checked
        ScriptNotifObj.ScriptPath = ScriptNotificationPath.Text
        ScriptNotifObj.ScriptArguments = ScriptNotificationArguments.Text
    End Sub

    Private Sub TestScriptNotification_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestScriptNotification.Click
        ' The script path and arguments from the controls are applied before the test runs.
        GET_ScriptNotificationValues()
        If ScriptNotifObj.Notify("HealthMonitor Notification", "Test script notification Completed Succesful !") Then
            MsgBox("Script Notification Test Completed Succesful !", MsgBoxStyle.OKOnly + MsgBoxStyle.Information, "HealthMonitor Interface")
        Else
            MsgBox("Script Notification Test Failed !", MsgBoxStyle.OKOnly + MsgBoxStyle.Exclamation, "HealthMonitor Interface")
        End If
    End Sub

    Private Sub DBMSConfig_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DBMSConfig.Click
        P(7).BringToFront()
    End Sub

    Private Sub ConfigureDBMS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConfigureDBMS.Click
        ' DBMS settings are handled by DBLog's own Configure call rather than by controls on this
        ' panel.
        DBLog.Configure()
    End Sub

    Private Sub TaskItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Imp_Exp.Click
        P(5).BringToFront()
    End Sub

    Private Sub SET_ImportExportValues()
        Dim i As Integer
        For i = 0 To PluginMgmtObj.plugins.Count - 1
            ' Items are added in plugin order, all checked, so Export can treat list index i as
            ' plugin i.
            CheckedListBox1.Items.Add(PluginMgmtObj.plugins.Item(i).Name, True)
        Next
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        ' RadioButton1 selects export, and anything else means import.
        If RadioButton1.Checked Then
            ' An empty path opens the dialog; FileOk sets ExportFile only on confirmation, so a
            ' cancel leaves it empty and nothing is exported.
            If ExportFile = "" Then
                Me.SaveFileDialog2.ShowDialog()
                If ExportFile <> "" Then
                    Export(ExportFile)
                End If
            Else
                ' Once a path is known, later clicks reuse it without asking again.
                Export(ExportFile)
            End If
        Else
            ' The import path follows the same pattern: ask once, then reuse ImportFile.
            If ImportFile = "" Then
                Me.OpenFileDialog1.ShowDialog()
                If ImportFile <> "" Then
                    Import(ImportFile, False)
                End If
            Else
                Import(ImportFile, False)
            End If
        End If

    End Sub


    Private Sub SaveFileDialog2_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles SaveFileDialog2.FileOk
        ExportFile = SaveFileDialog2.FileName
    End Sub

    Private Sub OpenFileDialog1_FileOk(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        ImportFile = OpenFileDialog1.FileName
    End Sub

    Private Sub RadioButton2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged
        ' CheckedChanged also fires on unchecking, and AndAlso stops the dialog from opening then.
        ' Only OK runs Import, by which time FileOk has already set ImportFile.
        If RadioButton2.Checked AndAlso Me.OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Import(ImportFile, True)
        End If
    End Sub

    Private Sub Export(ByVal fileName As String)
        Dim i As Integer
        ' Starting at Nothing lets the Finally block tell whether the constructor ran at all.
        Dim writer As XmlTextWriter = Nothing
        Try
            'Open the file for writing.
            writer = New XmlTextWriter(fileName, System.Text.Encoding.UTF8)
            writer.Formatting = Formatting.Indented
            writer.Indentation = 2
            ' &H20 is the space character, so nesting is shown as two spaces per level.
            writer.IndentChar = Convert.ToChar(&H20)
            'Write the XML declaration.
            writer.WriteStartDocument(True)

            'Write a comment.
            writer.WriteComment("Heathmonitor " + Release + " - Export Parameters File (" & Now & ")")

            'Write the root element.
            writer.WriteStartElement("Configuration")

            ' Each top-level section is written only when its ImpExp checkbox is ticked.
            If ImpExp1.Checked = True Then
                'Startup options
                writer.WriteStartElement("StartupOptions")
                ' This reads the checkbox directly, while the sections below export the objects'
                ' current values, which include UI edits only after a GET_ call, such as a test
                ' button.
                writer.WriteElementString("RunOnStartup", StartUPCheckBox.Checked)
                writer.WriteEndElement()
            End If

            'General Notification Rules
            If ImpExp2.Checked = True Then
                writer.WriteStartElement("NotificationRules")
                writer.WriteElementString("Rule", NotifProcEngObj.Rule)
                writer.WriteElementString("TimeOut", NotifProcEngObj.TimeOut)
                writer.WriteElementString("LoggingFile", NotifProcEngObj.LoggingFile)
                writer.WriteEndElement()
            End If
            If ImpExp5.Checked = True Then
                'EMail Notification
                writer.WriteStartElement("NotificationEMail")
                ' Under Option Strict Off, Boolean values are converted to strings such as "True"
                ' for the element text.
                writer.WriteElementString("Enabled", EmailNotifObj.Enabled)
                writer.WriteElementString("SenderAddress", EmailNotifObj.SenderAddress)
                writer.WriteElementString("SenderName", EmailNotifObj.SenderName)
                writer.WriteElementString("ReceiverAddress", EmailNotifObj.ReceiverAddress)
                writer.WriteElementString("SMTPServer", EmailNotifObj.SMTPServer)
                writer.WriteElementString("SMTPAuthenticated", EmailNotifObj.SMTPAuthenticated)
                writer.WriteElementString("AuthUsername", EmailNotifObj.AuthUsername)
                ' The stored credentials are written regardless of SMTPAuthenticated.
                writer.WriteElementString("AuthPassword", EmailNotifObj.AuthPassword)
                writer.WriteEndElement()
            End If

            If ImpExp6.Checked = True Then
                'SMS Notification
                writer.WriteStartElement("NotificationSMS")
                writer.WriteElementString("Enabled", SMSNotifObj.Enabled)
                writer.WriteElementString("SMSComPort", SMSNotifObj.SMSComPort)
                writer.WriteElementString("SMSReceiverNumber", SMSNotifObj.SMSReceiverNumber)
                writer.WriteEndElement()
            End If

            If ImpExp7.Checked = True Then
                'Net send
                writer.WriteStartElement("NotificationNETSEND")
                writer.WriteElementString("Enabled", NETSENDNotifObj.Enabled)
                writer.WriteElementString("ReceiverAddress", NETSENDNotifObj.ReceiverAddress)
                writer.WriteEndElement()
            End If

            If ImpExp8.Checked = True Then
                'Script Notification
                writer.WriteStartElement("NotificationScript")
                writer.WriteElementString("Enabled", ScriptNotifObj.Enabled)
                writer.WriteElementString("ScriptPath", ScriptNotifObj.ScriptPath)
                writer.WriteElementString("ScriptArguments", ScriptNotifObj.ScriptArguments)
                writer.WriteEndElement()
            End If

            If ImpExp3.Checked Then
                ' The update checker and DBLog supply their own XML fragments, written inside the
                ' root element.
                Check4Update.ExportParameters.WriteTo(writer)
            End If

            If ImpExp4.Checked Then
                'DBMS log
                DBLog.ExportParameters.WriteTo(writer)
            End If

            'Write check data
            writer.WriteStartElement("Checks")
            ' Only plugins whose list entry is checked are written; the empty Checks element is
            ' still written when none are.
            For i = 0 To CheckedListBox1.Items.Count - 1
                If CheckedListBox1.GetItemChecked(i) Then
                    PluginMgmtObj.plugins.Item(i).ExportParameters.WriteTo(writer)
                End If
            Next
            writer.WriteEndElement()


            'Close the root element.
            writer.WriteEndElement()

            'Close the document.
            writer.WriteEndDocument()
            ' Closing here flushes the file before the success message; Finally then sees the
            ' Closed state and does not close again.
            writer.Close()
            MsgBox("Export complete", MsgBoxStyle.Information + MsgBoxStyle.OKOnly, "HealthMonitor")
        Catch ex As Exception
            ' Any failure shows the full exception text, and no success message appears.
            MsgBox(ex.ToString)
        Finally
            ' The writer is closed here only when an exception interrupted it before the normal
            ' Close.
            If writer IsNot Nothing AndAlso writer.WriteState <> WriteState.Closed Then
                writer.Close()
            End If
        End Try
    End Sub


End Class
