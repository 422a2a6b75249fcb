Option Strict On
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports XPExplorerBar
Imports Notifications
Imports System.ServiceProcess
Imports System.Xml

Partial Public Class SettingsNew
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(SettingsNew))
        Me.TaskPane1 = New XPExplorerBar.TaskPane
        Me.Expando1 = New XPExplorerBar.Expando
        Me.NotificationRuleTaskItem = New XPExplorerBar.TaskItem
        Me.StartUPOptionTaskItem = New XPExplorerBar.TaskItem
        Me.CheckForUpdateTaskItem = New XPExplorerBar.TaskItem
        Me.Imp_Exp = New XPExplorerBar.TaskItem
        Me.DBMSConfig = New XPExplorerBar.TaskItem
        Me.Expando2 = New XPExplorerBar.Expando
        Me.Expando3 = New XPExplorerBar.Expando
        Me.EmailNotifTaskItem = New XPExplorerBar.TaskItem
        Me.SMSNotifTaskItem = New XPExplorerBar.TaskItem
        Me.NETSENDNotifTaskItem = New XPExplorerBar.TaskItem
        Me.ScriptNotifTaskItem = New XPExplorerBar.TaskItem
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.Startup = New System.Windows.Forms.TabPage
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.StartUPCheckBox = New System.Windows.Forms.CheckBox
        Me.NETSEND = New System.Windows.Forms.TabPage
        Me.PictureBox5 = New System.Windows.Forms.PictureBox
        Me.GroupBox16 = New System.Windows.Forms.GroupBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.NETSENDNotificationEnabled = New System.Windows.Forms.CheckBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.Script = New System.Windows.Forms.TabPage
        Me.PictureBox4 = New System.Windows.Forms.PictureBox
        Me.GroupBox18 = New System.Windows.Forms.GroupBox
        Me.ScriptNotificationArguments = New System.Windows.Forms.TextBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.ScriptNotificationPath = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.ScriptNotificationEnabled = New System.Windows.Forms.CheckBox
        Me.TestScriptNotification = New System.Windows.Forms.Button
        Me.EMail = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.TxtFromName = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.SMTPPassword = New System.Windows.Forms.TextBox
        Me.SMTPUsername = New System.Windows.Forms.TextBox
        Me.SMTPAuthentication = New System.Windows.Forms.CheckBox
        Me.EMailNotificationEnabled = New System.Windows.Forms.CheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxtSMTPServer = New System.Windows.Forms.TextBox
        Me.TxtTo = New System.Windows.Forms.TextBox
        Me.TxtFrom = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.SMS = New System.Windows.Forms.TabPage
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.GroupBox17 = New System.Windows.Forms.GroupBox
        Me.TestPhone = New System.Windows.Forms.Button
        Me.Label25 = New System.Windows.Forms.Label
        Me.SMSNotificationComPort = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.SMSNotificationEnabled = New System.Windows.Forms.CheckBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.SMSNotificationReceiver = New System.Windows.Forms.TextBox
        Me.Button3 = New System.Windows.Forms.Button
        Me.ImportExport = New System.Windows.Forms.TabPage
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.ImpExp8 = New System.Windows.Forms.CheckBox
        Me.ImpExp7 = New System.Windows.Forms.CheckBox
        Me.ImpExp6 = New System.Windows.Forms.CheckBox
        Me.ImpExp5 = New System.Windows.Forms.CheckBox
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.Button9 = New System.Windows.Forms.Button
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.ImpExp4 = New System.Windows.Forms.CheckBox
        Me.ImpExp3 = New System.Windows.Forms.CheckBox
        Me.ImpExp2 = New System.Windows.Forms.CheckBox
        Me.ImpExp1 = New System.Windows.Forms.CheckBox
        Me.NotificationRules = New System.Windows.Forms.TabPage
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.SelectNotificationLogFile = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.LogFileNotification = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.RadioButton45 = New System.Windows.Forms.RadioButton
        Me.RadioButton44 = New System.Windows.Forms.RadioButton
        Me.RadioButton43 = New System.Windows.Forms.RadioButton
        Me.DatabaseLogging = New System.Windows.Forms.TabPage
        Me.ConfigureDBMS = New System.Windows.Forms.Button
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.OracleCheckBox = New System.Windows.Forms.RadioButton
        Me.MySQLCheckBox = New System.Windows.Forms.RadioButton
        Me.AccessCheckBox = New System.Windows.Forms.RadioButton
        Me.MSSQLCheckBox = New System.Windows.Forms.RadioButton
        Me.Check = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Button7 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Button4 = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.CheckForUpdate = New System.Windows.Forms.TabPage
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Button8 = New System.Windows.Forms.Button
        Me.SetProxyBtn = New System.Windows.Forms.Button
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckForUpdateLabel = New System.Windows.Forms.Label
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.SaveFileDialog2 = New System.Windows.Forms.SaveFileDialog
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        CType(Me.TaskPane1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TaskPane1.SuspendLayout()
        CType(Me.Expando1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Expando1.SuspendLayout()
        CType(Me.Expando2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Expando3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Expando3.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.Startup.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.NETSEND.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.Script.SuspendLayout()
        Me.GroupBox18.SuspendLayout()
        Me.EMail.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SMS.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        Me.ImportExport.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.NotificationRules.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.DatabaseLogging.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Check.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.CheckForUpdate.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TaskPane1
        '
        Me.TaskPane1.AutoScrollMargin = New System.Drawing.Size(12, 12)
        Me.TaskPane1.Dock = System.Windows.Forms.DockStyle.Left
        Me.TaskPane1.Expandos.AddRange(New XPExplorerBar.Expando() {Me.Expando1, Me.Expando2, Me.Expando3})
        Me.TaskPane1.Location = New System.Drawing.Point(0, 0)
        Me.TaskPane1.Name = "TaskPane1"
        Me.TaskPane1.Size = New System.Drawing.Size(210, 566)
        Me.TaskPane1.TabIndex = 0
        Me.TaskPane1.Text = "TaskPane1"
        '
        'Expando1
        '
        Me.Expando1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Expando1.ExpandedHeight = 166
        Me.Expando1.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Expando1.Items.AddRange(New System.Windows.Forms.Control() {Me.NotificationRuleTaskItem, Me.StartUPOptionTaskItem, Me.CheckForUpdateTaskItem, Me.Imp_Exp, Me.DBMSConfig})
        Me.Expando1.Location = New System.Drawing.Point(12, 12)
        Me.Expando1.Name = "Expando1"
        Me.Expando1.Size = New System.Drawing.Size(186, 166)
        Me.Expando1.TabIndex = 0
        Me.Expando1.Text = "General"
        '
        'NotificationRuleTaskItem
        '
        Me.NotificationRuleTaskItem.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NotificationRuleTaskItem.BackColor = System.Drawing.Color.Transparent
        Me.NotificationRuleTaskItem.Image = CType(resources.GetObject("NotificationRuleTaskItem.Image"), System.Drawing.Image)
        Me.NotificationRuleTaskItem.Location = New System.Drawing.Point(13, 65)
        Me.NotificationRuleTaskItem.Name = "NotificationRuleTaskItem"
        Me.NotificationRuleTaskItem.Size = New System.Drawing.Size(160, 24)
        Me.NotificationRuleTaskItem.TabIndex = 2
        Me.NotificationRuleTaskItem.Text = "Notification Rules"
        '
        'StartUPOptionTaskItem
        '
        Me.StartUPOptionTaskItem.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StartUPOptionTaskItem.BackColor = System.Drawing.Color.Transparent
        Me.StartUPOptionTaskItem.Image = CType(resources.GetObject("StartUPOptionTaskItem.Image"), System.Drawing.Image)
        Me.StartUPOptionTaskItem.Location = New System.Drawing.Point(13, 40)
        Me.StartUPOptionTaskItem.Name = "StartUPOptionTaskItem"
        Me.StartUPOptionTaskItem.Size = New System.Drawing.Size(160, 16)
        Me.StartUPOptionTaskItem.TabIndex = 3
        Me.StartUPOptionTaskItem.Text = "Startup Options"
        '
        'CheckForUpdateTaskItem
        '
        Me.CheckForUpdateTaskItem.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckForUpdateTaskItem.BackColor = System.Drawing.Color.Transparent
        Me.CheckForUpdateTaskItem.Image = CType(resources.GetObject("CheckForUpdateTaskItem.Image"), System.Drawing.Image)
        Me.CheckForUpdateTaskItem.Location = New System.Drawing.Point(13, 89)
        Me.CheckForUpdateTaskItem.Name = "CheckForUpdateTaskItem"
        Me.CheckForUpdateTaskItem.Size = New System.Drawing.Size(160, 16)
        Me.CheckForUpdateTaskItem.TabIndex = 4
        Me.CheckForUpdateTaskItem.Text = "Check for update"
        '
        'Imp_Exp
        '
        Me.Imp_Exp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Imp_Exp.BackColor = System.Drawing.Color.Transparent
        Me.Imp_Exp.Image = CType(resources.GetObject("Imp_Exp.Image"), System.Drawing.Image)
        Me.Imp_Exp.Location = New System.Drawing.Point(13, 114)
        Me.Imp_Exp.Name = "Imp_Exp"
        Me.Imp_Exp.Size = New System.Drawing.Size(160, 16)
        Me.Imp_Exp.TabIndex = 5
        Me.Imp_Exp.Text = "Import/Export"
        '
        'DBMSConfig
        '
        Me.DBMSConfig.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.DBMSConfig.BackColor = System.Drawing.Color.Transparent
        Me.DBMSConfig.Image = CType(resources.GetObject("DBMSConfig.Image"), System.Drawing.Image)
        Me.DBMSConfig.Location = New System.Drawing.Point(13, 139)
        Me.DBMSConfig.Name = "DBMSConfig"
        Me.DBMSConfig.Size = New System.Drawing.Size(160, 16)
        Me.DBMSConfig.TabIndex = 6
        Me.DBMSConfig.Text = "Database Logging"
        '
        'Expando2
        '
        Me.Expando2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Expando2.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Expando2.Location = New System.Drawing.Point(12, 190)
        Me.Expando2.Name = "Expando2"
        Me.Expando2.Size = New System.Drawing.Size(186, 100)
        Me.Expando2.TabIndex = 1
        Me.Expando2.Text = "Check Plugins"
        '
        'Expando3
        '
        Me.Expando3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Expando3.ExpandedHeight = 140
        Me.Expando3.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Expando3.Items.AddRange(New System.Windows.Forms.Control() {Me.EmailNotifTaskItem, Me.SMSNotifTaskItem, Me.NETSENDNotifTaskItem, Me.ScriptNotifTaskItem})
        Me.Expando3.Location = New System.Drawing.Point(12, 302)
        Me.Expando3.Name = "Expando3"
        Me.Expando3.Size = New System.Drawing.Size(186, 140)
        Me.Expando3.TabIndex = 2
        Me.Expando3.Text = "Notification"
        '
        'EmailNotifTaskItem
        '
        Me.EmailNotifTaskItem.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.EmailNotifTaskItem.BackColor = System.Drawing.Color.Transparent
        Me.EmailNotifTaskItem.Image = CType(resources.GetObject("EmailNotifTaskItem.Image"), System.Drawing.Image)
        Me.EmailNotifTaskItem.Location = New System.Drawing.Point(13, 42)
        Me.EmailNotifTaskItem.Name = "EmailNotifTaskItem"
        Me.EmailNotifTaskItem.Size = New System.Drawing.Size(160, 16)
        Me.EmailNotifTaskItem.TabIndex = 4
        Me.EmailNotifTaskItem.Text = "E-Mail"
        '
        'SMSNotifTaskItem
        '
        Me.SMSNotifTaskItem.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SMSNotifTaskItem.BackColor = System.Drawing.Color.Transparent
        Me.SMSNotifTaskItem.Image = CType(resources.GetObject("SMSNotifTaskItem.Image"), System.Drawing.Image)
        Me.SMSNotifTaskItem.Location = New System.Drawing.Point(13, 64)
        Me.SMSNotifTaskItem.Name = "SMSNotifTaskItem"
        Me.SMSNotifTaskItem.Size = New System.Drawing.Size(160, 16)
        Me.SMSNotifTaskItem.TabIndex = 5
        Me.SMSNotifTaskItem.Text = "SMS"
        '
        'NETSENDNotifTaskItem
        '
        Me.NETSENDNotifTaskItem.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NETSENDNotifTaskItem.BackColor = System.Drawing.Color.Transparent
        Me.NETSENDNotifTaskItem.Image = CType(resources.GetObject("NETSENDNotifTaskItem.Image"), System.Drawing.Image)
        Me.NETSENDNotifTaskItem.Location = New System.Drawing.Point(13, 88)
        Me.NETSENDNotifTaskItem.Name = "NETSENDNotifTaskItem"
        Me.NETSENDNotifTaskItem.Size = New System.Drawing.Size(160, 16)
        Me.NETSENDNotifTaskItem.TabIndex = 6
        Me.NETSENDNotifTaskItem.Text = "NET SEND"
        '
        'ScriptNotifTaskItem
        '
        Me.ScriptNotifTaskItem.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ScriptNotifTaskItem.BackColor = System.Drawing.Color.Transparent
        Me.ScriptNotifTaskItem.Image = CType(resources.GetObject("ScriptNotifTaskItem.Image"), System.Drawing.Image)
        Me.ScriptNotifTaskItem.Location = New System.Drawing.Point(13, 112)
        Me.ScriptNotifTaskItem.Name = "ScriptNotifTaskItem"
        Me.ScriptNotifTaskItem.Size = New System.Drawing.Size(160, 16)
        Me.ScriptNotifTaskItem.TabIndex = 7
        Me.ScriptNotifTaskItem.Text = "Script"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.Startup)
        Me.TabControl1.Controls.Add(Me.Script)
        Me.TabControl1.Controls.Add(Me.NETSEND)
        Me.TabControl1.Controls.Add(Me.EMail)
        Me.TabControl1.Controls.Add(Me.SMS)
        Me.TabControl1.Controls.Add(Me.ImportExport)
        Me.TabControl1.Controls.Add(Me.NotificationRules)
        Me.TabControl1.Controls.Add(Me.DatabaseLogging)
        Me.TabControl1.Controls.Add(Me.Check)
        Me.TabControl1.Controls.Add(Me.CheckForUpdate)
        Me.TabControl1.Location = New System.Drawing.Point(232, 16)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(576, 432)
        Me.TabControl1.TabIndex = 1
        Me.TabControl1.Visible = False
        '
        'Startup
        '
        Me.Startup.Controls.Add(Me.GroupBox14)
        Me.Startup.Location = New System.Drawing.Point(4, 22)
        Me.Startup.Name = "Startup"
        Me.Startup.Size = New System.Drawing.Size(568, 406)
        Me.Startup.TabIndex = 0
        Me.Startup.Text = "Startup"
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.Label8)
        Me.GroupBox14.Controls.Add(Me.StartUPCheckBox)
        Me.GroupBox14.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox14.Location = New System.Drawing.Point(56, 24)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(384, 304)
        Me.GroupBox14.TabIndex = 11
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Interface Configuration"
        '
        'Label8
        '
        Me.Label8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label8.Location = New System.Drawing.Point(32, 24)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(272, 152)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Label8"
        '
        'StartUPCheckBox
        '
        Me.StartUPCheckBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.StartUPCheckBox.Location = New System.Drawing.Point(96, 192)
        Me.StartUPCheckBox.Name = "StartUPCheckBox"
        Me.StartUPCheckBox.Size = New System.Drawing.Size(232, 24)
        Me.StartUPCheckBox.TabIndex = 8
        Me.StartUPCheckBox.Text = "Run HealthMonitor Interface on StartUp"
        '
        'NETSEND
        '
        Me.NETSEND.Controls.Add(Me.PictureBox5)
        Me.NETSEND.Controls.Add(Me.GroupBox16)
        Me.NETSEND.Location = New System.Drawing.Point(4, 22)
        Me.NETSEND.Name = "NETSEND"
        Me.NETSEND.Size = New System.Drawing.Size(568, 406)
        Me.NETSEND.TabIndex = 4
        Me.NETSEND.Text = "NET SEND"
        '
        'PictureBox5
        '
        Me.PictureBox5.Image = CType(resources.GetObject("PictureBox5.Image"), System.Drawing.Image)
        Me.PictureBox5.Location = New System.Drawing.Point(464, 8)
        Me.PictureBox5.Name = "PictureBox5"
        Me.PictureBox5.Size = New System.Drawing.Size(96, 88)
        Me.PictureBox5.TabIndex = 13
        Me.PictureBox5.TabStop = False
        '
        'GroupBox16
        '
        Me.GroupBox16.Controls.Add(Me.Label21)
        Me.GroupBox16.Controls.Add(Me.NETSENDNotificationEnabled)
        Me.GroupBox16.Controls.Add(Me.Label24)
        Me.GroupBox16.Controls.Add(Me.TextBox4)
        Me.GroupBox16.Controls.Add(Me.Button2)
        Me.GroupBox16.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox16.Location = New System.Drawing.Point(48, 32)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(368, 240)
        Me.GroupBox16.TabIndex = 9
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "NET SEND Configuration:"
        '
        'Label21
        '
        Me.Label21.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label21.Location = New System.Drawing.Point(56, 88)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(256, 80)
        Me.Label21.TabIndex = 13
        Me.Label21.Text = "This notification require MESSENGER service started (not MSN messenger) either on" & _
            " sender and receiver; if you are experiencing problem, check if the receiver hos" & _
            "t is firewalled."
        '
        'NETSENDNotificationEnabled
        '
        Me.NETSENDNotificationEnabled.Checked = True
        Me.NETSENDNotificationEnabled.CheckState = System.Windows.Forms.CheckState.Checked
        Me.NETSENDNotificationEnabled.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.NETSENDNotificationEnabled.Location = New System.Drawing.Point(256, 184)
        Me.NETSENDNotificationEnabled.Name = "NETSENDNotificationEnabled"
        Me.NETSENDNotificationEnabled.Size = New System.Drawing.Size(72, 22)
        Me.NETSENDNotificationEnabled.TabIndex = 12
        Me.NETSENDNotificationEnabled.Text = "Enabled"
        '
        'Label24
        '
        Me.Label24.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label24.Location = New System.Drawing.Point(56, 40)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(88, 16)
        Me.Label24.TabIndex = 10
        Me.Label24.Text = "Receiver"
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(56, 56)
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(256, 20)
        Me.TextBox4.TabIndex = 7
        Me.TextBox4.Text = ""
        '
        'Button2
        '
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button2.Location = New System.Drawing.Point(56, 184)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(160, 24)
        Me.Button2.TabIndex = 8
        Me.Button2.Text = "Test NET SEND Notification"
        '
        'Script
        '
        Me.Script.Controls.Add(Me.PictureBox4)
        Me.Script.Controls.Add(Me.GroupBox18)
        Me.Script.Location = New System.Drawing.Point(4, 22)
        Me.Script.Name = "Script"
        Me.Script.Size = New System.Drawing.Size(568, 406)
        Me.Script.TabIndex = 5
        Me.Script.Text = "Script"
        '
        'PictureBox4
        '
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(440, 0)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(128, 128)
        Me.PictureBox4.TabIndex = 12
        Me.PictureBox4.TabStop = False
        '
        'GroupBox18
        '
        Me.GroupBox18.Controls.Add(Me.ScriptNotificationArguments)
        Me.GroupBox18.Controls.Add(Me.Label31)
        Me.GroupBox18.Controls.Add(Me.Label30)
        Me.GroupBox18.Controls.Add(Me.Label29)
        Me.GroupBox18.Controls.Add(Me.Label28)
        Me.GroupBox18.Controls.Add(Me.ScriptNotificationPath)
        Me.GroupBox18.Controls.Add(Me.Label26)
        Me.GroupBox18.Controls.Add(Me.Label27)
        Me.GroupBox18.Controls.Add(Me.ScriptNotificationEnabled)
        Me.GroupBox18.Controls.Add(Me.TestScriptNotification)
        Me.GroupBox18.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox18.Location = New System.Drawing.Point(24, 48)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(400, 256)
        Me.GroupBox18.TabIndex = 11
        Me.GroupBox18.TabStop = False
        Me.GroupBox18.Text = "Script Configuration:"
        '
        'ScriptNotificationArguments
        '
        Me.ScriptNotificationArguments.Location = New System.Drawing.Point(24, 88)
        Me.ScriptNotificationArguments.Name = "ScriptNotificationArguments"
        Me.ScriptNotificationArguments.Size = New System.Drawing.Size(352, 20)
        Me.ScriptNotificationArguments.TabIndex = 22
        Me.ScriptNotificationArguments.Text = ""
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(24, 72)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(184, 16)
        Me.Label31.TabIndex = 21
        Me.Label31.Text = "Arguments"
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(24, 184)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(352, 23)
        Me.Label30.TabIndex = 20
        Me.Label30.Text = "Example3    RestartMe.bat"
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(24, 168)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(352, 23)
        Me.Label29.TabIndex = 19
        Me.Label29.Text = "Example2    LaunchMe.vbs %M"
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(24, 152)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(352, 23)
        Me.Label28.TabIndex = 18
        Me.Label28.Text = "Example1   NotifyMe.bat %S %M jdoe"
        '
        'ScriptNotificationPath
        '
        Me.ScriptNotificationPath.Location = New System.Drawing.Point(24, 48)
        Me.ScriptNotificationPath.Name = "ScriptNotificationPath"
        Me.ScriptNotificationPath.Size = New System.Drawing.Size(352, 20)
        Me.ScriptNotificationPath.TabIndex = 16
        Me.ScriptNotificationPath.Text = ""
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(24, 32)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(184, 16)
        Me.Label26.TabIndex = 15
        Me.Label26.Text = "Script file path"
        '
        'Label27
        '
        Me.Label27.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label27.Location = New System.Drawing.Point(24, 112)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(352, 32)
        Me.Label27.TabIndex = 13
        Me.Label27.Text = "You can customize your script arguments adding %S (notification subject) and %M (" & _
            "notification message). "
        '
        'ScriptNotificationEnabled
        '
        Me.ScriptNotificationEnabled.Checked = True
        Me.ScriptNotificationEnabled.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ScriptNotificationEnabled.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ScriptNotificationEnabled.Location = New System.Drawing.Point(264, 216)
        Me.ScriptNotificationEnabled.Name = "ScriptNotificationEnabled"
        Me.ScriptNotificationEnabled.Size = New System.Drawing.Size(72, 22)
        Me.ScriptNotificationEnabled.TabIndex = 12
        Me.ScriptNotificationEnabled.Text = "Enabled"
        '
        'TestScriptNotification
        '
        Me.TestScriptNotification.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.TestScriptNotification.Location = New System.Drawing.Point(88, 216)
        Me.TestScriptNotification.Name = "TestScriptNotification"
        Me.TestScriptNotification.Size = New System.Drawing.Size(160, 24)
        Me.TestScriptNotification.TabIndex = 8
        Me.TestScriptNotification.Text = "Test Script Notification"
        '
        'EMail
        '
        Me.EMail.Controls.Add(Me.GroupBox1)
        Me.EMail.Controls.Add(Me.PictureBox2)
        Me.EMail.Location = New System.Drawing.Point(4, 22)
        Me.EMail.Name = "EMail"
        Me.EMail.Size = New System.Drawing.Size(568, 406)
        Me.EMail.TabIndex = 2
        Me.EMail.Text = "EMail"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label32)
        Me.GroupBox1.Controls.Add(Me.TxtFromName)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.SMTPPassword)
        Me.GroupBox1.Controls.Add(Me.SMTPUsername)
        Me.GroupBox1.Controls.Add(Me.SMTPAuthentication)
        Me.GroupBox1.Controls.Add(Me.EMailNotificationEnabled)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TxtSMTPServer)
        Me.GroupBox1.Controls.Add(Me.TxtTo)
        Me.GroupBox1.Controls.Add(Me.TxtFrom)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(24, 56)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(456, 264)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "E-Mail Configuration:"
        '
        'Label32
        '
        Me.Label32.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label32.Location = New System.Drawing.Point(240, 24)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(80, 16)
        Me.Label32.TabIndex = 19
        Me.Label32.Text = "Sender Name:"
        '
        'TxtFromName
        '
        Me.TxtFromName.Location = New System.Drawing.Point(240, 40)
        Me.TxtFromName.Name = "TxtFromName"
        Me.TxtFromName.Size = New System.Drawing.Size(192, 20)
        Me.TxtFromName.TabIndex = 2
        Me.TxtFromName.Text = "HealthMonitor"
        '
        'Label13
        '
        Me.Label13.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label13.Location = New System.Drawing.Point(240, 168)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(112, 16)
        Me.Label13.TabIndex = 17
        Me.Label13.Text = "SMTP Password:"
        '
        'Label14
        '
        Me.Label14.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label14.Location = New System.Drawing.Point(24, 168)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(104, 16)
        Me.Label14.TabIndex = 16
        Me.Label14.Text = "SMTP Username:"
        '
        'SMTPPassword
        '
        Me.SMTPPassword.Enabled = False
        Me.SMTPPassword.Location = New System.Drawing.Point(240, 184)
        Me.SMTPPassword.Name = "SMTPPassword"
        Me.SMTPPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.SMTPPassword.Size = New System.Drawing.Size(192, 20)
        Me.SMTPPassword.TabIndex = 7
        Me.SMTPPassword.Text = ""
        '
        'SMTPUsername
        '
        Me.SMTPUsername.Enabled = False
        Me.SMTPUsername.Location = New System.Drawing.Point(24, 184)
        Me.SMTPUsername.Name = "SMTPUsername"
        Me.SMTPUsername.Size = New System.Drawing.Size(192, 20)
        Me.SMTPUsername.TabIndex = 6
        Me.SMTPUsername.Text = ""
        '
        'SMTPAuthentication
        '
        Me.SMTPAuthentication.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.SMTPAuthentication.Location = New System.Drawing.Point(240, 136)
        Me.SMTPAuthentication.Name = "SMTPAuthentication"
        Me.SMTPAuthentication.Size = New System.Drawing.Size(192, 22)
        Me.SMTPAuthentication.TabIndex = 5
        Me.SMTPAuthentication.Text = "SMTP Require Authentication"
        '
        'EMailNotificationEnabled
        '
        Me.EMailNotificationEnabled.Checked = True
        Me.EMailNotificationEnabled.CheckState = System.Windows.Forms.CheckState.Checked
        Me.EMailNotificationEnabled.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.EMailNotificationEnabled.Location = New System.Drawing.Point(352, 224)
        Me.EMailNotificationEnabled.Name = "EMailNotificationEnabled"
        Me.EMailNotificationEnabled.Size = New System.Drawing.Size(72, 22)
        Me.EMailNotificationEnabled.TabIndex = 9
        Me.EMailNotificationEnabled.Text = "Enabled"
        '
        'Label3
        '
        Me.Label3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label3.Location = New System.Drawing.Point(24, 120)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 16)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "SMTP Server:"
        '
        'Label2
        '
        Me.Label2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label2.Location = New System.Drawing.Point(24, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 16)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Receiver E-Mail:"
        '
        'Label1
        '
        Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label1.Location = New System.Drawing.Point(24, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 16)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Sender E-Mail:"
        '
        'TxtSMTPServer
        '
        Me.TxtSMTPServer.Location = New System.Drawing.Point(24, 136)
        Me.TxtSMTPServer.Name = "TxtSMTPServer"
        Me.TxtSMTPServer.Size = New System.Drawing.Size(192, 20)
        Me.TxtSMTPServer.TabIndex = 4
        Me.TxtSMTPServer.Text = "[my smtp server address]"
        '
        'TxtTo
        '
        Me.TxtTo.Location = New System.Drawing.Point(24, 88)
        Me.TxtTo.Name = "TxtTo"
        Me.TxtTo.Size = New System.Drawing.Size(408, 20)
        Me.TxtTo.TabIndex = 3
        Me.TxtTo.Text = "Administrator@mydomain.com"
        '
        'TxtFrom
        '
        Me.TxtFrom.Location = New System.Drawing.Point(24, 40)
        Me.TxtFrom.Name = "TxtFrom"
        Me.TxtFrom.Size = New System.Drawing.Size(192, 20)
        Me.TxtFrom.TabIndex = 1
        Me.TxtFrom.Text = "HealthMonitor@mydomain.com"
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Location = New System.Drawing.Point(152, 224)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(160, 24)
        Me.Button1.TabIndex = 8
        Me.Button1.Text = "Test E-Mail Notification"
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(480, 0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(88, 88)
        Me.PictureBox2.TabIndex = 9
        Me.PictureBox2.TabStop = False
        '
        'SMS
        '
        Me.SMS.Controls.Add(Me.PictureBox3)
        Me.SMS.Controls.Add(Me.GroupBox17)
        Me.SMS.Location = New System.Drawing.Point(4, 22)
        Me.SMS.Name = "SMS"
        Me.SMS.Size = New System.Drawing.Size(568, 406)
        Me.SMS.TabIndex = 3
        Me.SMS.Text = "SMS"
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(488, 0)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(80, 96)
        Me.PictureBox3.TabIndex = 11
        Me.PictureBox3.TabStop = False
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.TestPhone)
        Me.GroupBox17.Controls.Add(Me.Label25)
        Me.GroupBox17.Controls.Add(Me.SMSNotificationComPort)
        Me.GroupBox17.Controls.Add(Me.Label22)
        Me.GroupBox17.Controls.Add(Me.SMSNotificationEnabled)
        Me.GroupBox17.Controls.Add(Me.Label23)
        Me.GroupBox17.Controls.Add(Me.SMSNotificationReceiver)
        Me.GroupBox17.Controls.Add(Me.Button3)
        Me.GroupBox17.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox17.Location = New System.Drawing.Point(32, 48)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(456, 256)
        Me.GroupBox17.TabIndex = 10
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "SMS Configuration:"
        '
        'TestPhone
        '
        Me.TestPhone.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.TestPhone.Location = New System.Drawing.Point(144, 96)
        Me.TestPhone.Name = "TestPhone"
        Me.TestPhone.Size = New System.Drawing.Size(72, 24)
        Me.TestPhone.TabIndex = 16
        Me.TestPhone.Text = "Test Phone"
        '
        'Label25
        '
        Me.Label25.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label25.Location = New System.Drawing.Point(24, 80)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(144, 16)
        Me.Label25.TabIndex = 15
        Me.Label25.Text = "Com Port     (e.g. COM1)"
        '
        'SMSNotificationComPort
        '
        Me.SMSNotificationComPort.Location = New System.Drawing.Point(24, 96)
        Me.SMSNotificationComPort.Name = "SMSNotificationComPort"
        Me.SMSNotificationComPort.Size = New System.Drawing.Size(104, 20)
        Me.SMSNotificationComPort.TabIndex = 14
        Me.SMSNotificationComPort.Text = ""
        '
        'Label22
        '
        Me.Label22.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label22.Location = New System.Drawing.Point(24, 128)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(408, 40)
        Me.Label22.TabIndex = 13
        Me.Label22.Text = "This notification requires a GSM cellular phone installed as a modem over Serial " & _
            "cable, Infrared, Bluetooth, PCCard etc.."
        '
        'SMSNotificationEnabled
        '
        Me.SMSNotificationEnabled.Checked = True
        Me.SMSNotificationEnabled.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SMSNotificationEnabled.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.SMSNotificationEnabled.Location = New System.Drawing.Point(352, 216)
        Me.SMSNotificationEnabled.Name = "SMSNotificationEnabled"
        Me.SMSNotificationEnabled.Size = New System.Drawing.Size(72, 22)
        Me.SMSNotificationEnabled.TabIndex = 12
        Me.SMSNotificationEnabled.Text = "Enabled"
        '
        'Label23
        '
        Me.Label23.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label23.Location = New System.Drawing.Point(24, 32)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(352, 16)
        Me.Label23.TabIndex = 10
        Me.Label23.Text = "Receiver Mobile Phone Number    (e.g. +39123456789)"
        '
        'SMSNotificationReceiver
        '
        Me.SMSNotificationReceiver.Location = New System.Drawing.Point(24, 48)
        Me.SMSNotificationReceiver.Name = "SMSNotificationReceiver"
        Me.SMSNotificationReceiver.Size = New System.Drawing.Size(192, 20)
        Me.SMSNotificationReceiver.TabIndex = 7
        Me.SMSNotificationReceiver.Text = ""
        '
        'Button3
        '
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button3.Location = New System.Drawing.Point(192, 216)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(120, 24)
        Me.Button3.TabIndex = 8
        Me.Button3.Text = "Test SMS Notification"
        '
        'ImportExport
        '
        Me.ImportExport.Controls.Add(Me.GroupBox5)
        Me.ImportExport.Controls.Add(Me.RadioButton2)
        Me.ImportExport.Controls.Add(Me.RadioButton1)
        Me.ImportExport.Controls.Add(Me.Button9)
        Me.ImportExport.Controls.Add(Me.GroupBox6)
        Me.ImportExport.Controls.Add(Me.GroupBox7)
        Me.ImportExport.Location = New System.Drawing.Point(4, 22)
        Me.ImportExport.Name = "ImportExport"
        Me.ImportExport.Size = New System.Drawing.Size(568, 406)
        Me.ImportExport.TabIndex = 9
        Me.ImportExport.Text = "Import/Export"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.ImpExp8)
        Me.GroupBox5.Controls.Add(Me.ImpExp7)
        Me.GroupBox5.Controls.Add(Me.ImpExp6)
        Me.GroupBox5.Controls.Add(Me.ImpExp5)
        Me.GroupBox5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox5.Location = New System.Drawing.Point(24, 264)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(384, 64)
        Me.GroupBox5.TabIndex = 14
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Notification"
        '
        'ImpExp8
        '
        Me.ImpExp8.Checked = True
        Me.ImpExp8.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ImpExp8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ImpExp8.Location = New System.Drawing.Point(304, 24)
        Me.ImpExp8.Name = "ImpExp8"
        Me.ImpExp8.Size = New System.Drawing.Size(56, 24)
        Me.ImpExp8.TabIndex = 6
        Me.ImpExp8.Text = "Script"
        '
        'ImpExp7
        '
        Me.ImpExp7.Checked = True
        Me.ImpExp7.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ImpExp7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ImpExp7.Location = New System.Drawing.Point(200, 24)
        Me.ImpExp7.Name = "ImpExp7"
        Me.ImpExp7.Size = New System.Drawing.Size(80, 24)
        Me.ImpExp7.TabIndex = 5
        Me.ImpExp7.Text = "NET SEND"
        '
        'ImpExp6
        '
        Me.ImpExp6.Checked = True
        Me.ImpExp6.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ImpExp6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ImpExp6.Location = New System.Drawing.Point(104, 24)
        Me.ImpExp6.Name = "ImpExp6"
        Me.ImpExp6.Size = New System.Drawing.Size(56, 24)
        Me.ImpExp6.TabIndex = 4
        Me.ImpExp6.Text = "SMS"
        '
        'ImpExp5
        '
        Me.ImpExp5.Checked = True
        Me.ImpExp5.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ImpExp5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ImpExp5.Location = New System.Drawing.Point(16, 24)
        Me.ImpExp5.Name = "ImpExp5"
        Me.ImpExp5.Size = New System.Drawing.Size(56, 24)
        Me.ImpExp5.TabIndex = 3
        Me.ImpExp5.Text = "E-Mail"
        '
        'RadioButton2
        '
        Me.RadioButton2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.RadioButton2.Location = New System.Drawing.Point(152, 352)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(56, 24)
        Me.RadioButton2.TabIndex = 13
        Me.RadioButton2.Text = "Import"
        '
        'RadioButton1
        '
        Me.RadioButton1.Checked = True
        Me.RadioButton1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.RadioButton1.Location = New System.Drawing.Point(88, 352)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(56, 24)
        Me.RadioButton1.TabIndex = 12
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Export"
        '
        'Button9
        '
        Me.Button9.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button9.Location = New System.Drawing.Point(240, 352)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(80, 24)
        Me.Button9.TabIndex = 11
        Me.Button9.Text = "Execute"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.CheckedListBox1)
        Me.GroupBox6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox6.Location = New System.Drawing.Point(24, 80)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(384, 176)
        Me.GroupBox6.TabIndex = 8
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Checks Plugins"
        '
        'CheckedListBox1
        '
        Me.CheckedListBox1.BackColor = System.Drawing.SystemColors.Control
        Me.CheckedListBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.CheckedListBox1.CheckOnClick = True
        Me.CheckedListBox1.Location = New System.Drawing.Point(16, 32)
        Me.CheckedListBox1.Name = "CheckedListBox1"
        Me.CheckedListBox1.Size = New System.Drawing.Size(224, 135)
        Me.CheckedListBox1.TabIndex = 0
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.ImpExp4)
        Me.GroupBox7.Controls.Add(Me.ImpExp3)
        Me.GroupBox7.Controls.Add(Me.ImpExp2)
        Me.GroupBox7.Controls.Add(Me.ImpExp1)
        Me.GroupBox7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox7.Location = New System.Drawing.Point(24, 16)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(384, 56)
        Me.GroupBox7.TabIndex = 7
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Generic Parameters"
        '
        'ImpExp4
        '
        Me.ImpExp4.Checked = True
        Me.ImpExp4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ImpExp4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ImpExp4.Location = New System.Drawing.Point(296, 24)
        Me.ImpExp4.Name = "ImpExp4"
        Me.ImpExp4.Size = New System.Drawing.Size(80, 24)
        Me.ImpExp4.TabIndex = 3
        Me.ImpExp4.Text = "DB Logging"
        '
        'ImpExp3
        '
        Me.ImpExp3.Checked = True
        Me.ImpExp3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ImpExp3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ImpExp3.Location = New System.Drawing.Point(200, 24)
        Me.ImpExp3.Name = "ImpExp3"
        Me.ImpExp3.Size = New System.Drawing.Size(96, 24)
        Me.ImpExp3.TabIndex = 2
        Me.ImpExp3.Text = "Check Update"
        '
        'ImpExp2
        '
        Me.ImpExp2.Checked = True
        Me.ImpExp2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ImpExp2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ImpExp2.Location = New System.Drawing.Point(104, 24)
        Me.ImpExp2.Name = "ImpExp2"
        Me.ImpExp2.Size = New System.Drawing.Size(80, 24)
        Me.ImpExp2.TabIndex = 1
        Me.ImpExp2.Text = "Notif. Rules"
        '
        'ImpExp1
        '
        Me.ImpExp1.Checked = True
        Me.ImpExp1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ImpExp1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ImpExp1.Location = New System.Drawing.Point(16, 24)
        Me.ImpExp1.Name = "ImpExp1"
        Me.ImpExp1.Size = New System.Drawing.Size(80, 24)
        Me.ImpExp1.TabIndex = 0
        Me.ImpExp1.Text = "Startup Opt."
        '
        'NotificationRules
        '
        Me.NotificationRules.Controls.Add(Me.GroupBox13)
        Me.NotificationRules.Location = New System.Drawing.Point(4, 22)
        Me.NotificationRules.Name = "NotificationRules"
        Me.NotificationRules.Size = New System.Drawing.Size(568, 406)
        Me.NotificationRules.TabIndex = 6
        Me.NotificationRules.Text = "Not.Rules"
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.SelectNotificationLogFile)
        Me.GroupBox13.Controls.Add(Me.Label9)
        Me.GroupBox13.Controls.Add(Me.LogFileNotification)
        Me.GroupBox13.Controls.Add(Me.Label15)
        Me.GroupBox13.Controls.Add(Me.ComboBox1)
        Me.GroupBox13.Controls.Add(Me.RadioButton45)
        Me.GroupBox13.Controls.Add(Me.RadioButton44)
        Me.GroupBox13.Controls.Add(Me.RadioButton43)
        Me.GroupBox13.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox13.Location = New System.Drawing.Point(52, 32)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(464, 296)
        Me.GroupBox13.TabIndex = 1
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Notification Rule"
        '
        'SelectNotificationLogFile
        '
        Me.SelectNotificationLogFile.Location = New System.Drawing.Point(392, 248)
        Me.SelectNotificationLogFile.Name = "SelectNotificationLogFile"
        Me.SelectNotificationLogFile.Size = New System.Drawing.Size(24, 20)
        Me.SelectNotificationLogFile.TabIndex = 9
        Me.SelectNotificationLogFile.Text = "..."
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(24, 251)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(48, 26)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Log File:"
        '
        'LogFileNotification
        '
        Me.LogFileNotification.Location = New System.Drawing.Point(80, 248)
        Me.LogFileNotification.Name = "LogFileNotification"
        Me.LogFileNotification.Size = New System.Drawing.Size(304, 20)
        Me.LogFileNotification.TabIndex = 7
        Me.LogFileNotification.Text = ""
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label15.Location = New System.Drawing.Point(24, 120)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(408, 104)
        Me.Label15.TabIndex = 6
        Me.Label15.Text = "Label15"
        '
        'ComboBox1
        '
        Me.ComboBox1.Enabled = False
        Me.ComboBox1.Items.AddRange(New Object() {"1 Hour", "2 Hour", "3 Hour", "6 Hour", "12 Hour", "18 Hour", "24 Hour"})
        Me.ComboBox1.Location = New System.Drawing.Point(304, 83)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(80, 21)
        Me.ComboBox1.TabIndex = 3
        Me.ComboBox1.Text = "3 Hour"
        '
        'RadioButton45
        '
        Me.RadioButton45.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.RadioButton45.Location = New System.Drawing.Point(24, 80)
        Me.RadioButton45.Name = "RadioButton45"
        Me.RadioButton45.Size = New System.Drawing.Size(280, 24)
        Me.RadioButton45.TabIndex = 2
        Me.RadioButton45.Text = "Send notification whenever status change or every:"
        '
        'RadioButton44
        '
        Me.RadioButton44.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.RadioButton44.Location = New System.Drawing.Point(24, 56)
        Me.RadioButton44.Name = "RadioButton44"
        Me.RadioButton44.Size = New System.Drawing.Size(240, 24)
        Me.RadioButton44.TabIndex = 1
        Me.RadioButton44.Text = "Send notification whenever status change"
        '
        'RadioButton43
        '
        Me.RadioButton43.Checked = True
        Me.RadioButton43.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.RadioButton43.Location = New System.Drawing.Point(24, 32)
        Me.RadioButton43.Name = "RadioButton43"
        Me.RadioButton43.Size = New System.Drawing.Size(144, 24)
        Me.RadioButton43.TabIndex = 0
        Me.RadioButton43.TabStop = True
        Me.RadioButton43.Text = "Always send notification"
        '
        'DatabaseLogging
        '
        Me.DatabaseLogging.Controls.Add(Me.ConfigureDBMS)
        Me.DatabaseLogging.Controls.Add(Me.GroupBox4)
        Me.DatabaseLogging.Location = New System.Drawing.Point(4, 22)
        Me.DatabaseLogging.Name = "DatabaseLogging"
        Me.DatabaseLogging.Size = New System.Drawing.Size(568, 406)
        Me.DatabaseLogging.TabIndex = 8
        Me.DatabaseLogging.Text = "Database Logging"
        '
        'ConfigureDBMS
        '
        Me.ConfigureDBMS.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ConfigureDBMS.Location = New System.Drawing.Point(240, 208)
        Me.ConfigureDBMS.Name = "ConfigureDBMS"
        Me.ConfigureDBMS.Size = New System.Drawing.Size(80, 32)
        Me.ConfigureDBMS.TabIndex = 1
        Me.ConfigureDBMS.Text = "Configure"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.OracleCheckBox)
        Me.GroupBox4.Controls.Add(Me.MySQLCheckBox)
        Me.GroupBox4.Controls.Add(Me.AccessCheckBox)
        Me.GroupBox4.Controls.Add(Me.MSSQLCheckBox)
        Me.GroupBox4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox4.Location = New System.Drawing.Point(128, 40)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(296, 152)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Select DBMS"
        '
        'OracleCheckBox
        '
        Me.OracleCheckBox.Enabled = False
        Me.OracleCheckBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.OracleCheckBox.Location = New System.Drawing.Point(24, 104)
        Me.OracleCheckBox.Name = "OracleCheckBox"
        Me.OracleCheckBox.Size = New System.Drawing.Size(216, 24)
        Me.OracleCheckBox.TabIndex = 3
        Me.OracleCheckBox.Text = "Oracle"
        '
        'MySQLCheckBox
        '
        Me.MySQLCheckBox.Enabled = False
        Me.MySQLCheckBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.MySQLCheckBox.Location = New System.Drawing.Point(24, 80)
        Me.MySQLCheckBox.Name = "MySQLCheckBox"
        Me.MySQLCheckBox.Size = New System.Drawing.Size(216, 24)
        Me.MySQLCheckBox.TabIndex = 2
        Me.MySQLCheckBox.Text = "MySQL"
        '
        'AccessCheckBox
        '
        Me.AccessCheckBox.Enabled = False
        Me.AccessCheckBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.AccessCheckBox.Location = New System.Drawing.Point(24, 56)
        Me.AccessCheckBox.Name = "AccessCheckBox"
        Me.AccessCheckBox.Size = New System.Drawing.Size(216, 24)
        Me.AccessCheckBox.TabIndex = 1
        Me.AccessCheckBox.Text = "MS Access"
        '
        'MSSQLCheckBox
        '
        Me.MSSQLCheckBox.Checked = True
        Me.MSSQLCheckBox.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.MSSQLCheckBox.Location = New System.Drawing.Point(24, 32)
        Me.MSSQLCheckBox.Name = "MSSQLCheckBox"
        Me.MSSQLCheckBox.Size = New System.Drawing.Size(216, 24)
        Me.MSSQLCheckBox.TabIndex = 0
        Me.MSSQLCheckBox.TabStop = True
        Me.MSSQLCheckBox.Text = "MS SQL Server"
        '
        'Check
        '
        Me.Check.Controls.Add(Me.GroupBox2)
        Me.Check.Location = New System.Drawing.Point(4, 22)
        Me.Check.Name = "Check"
        Me.Check.Size = New System.Drawing.Size(568, 406)
        Me.Check.TabIndex = 1
        Me.Check.Text = "Check"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Button7)
        Me.GroupBox2.Controls.Add(Me.Button6)
        Me.GroupBox2.Controls.Add(Me.Button5)
        Me.GroupBox2.Controls.Add(Me.PictureBox1)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Button4)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox2.Location = New System.Drawing.Point(48, 40)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(408, 320)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "GroupBox2"
        '
        'Label10
        '
        Me.Label10.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label10.Location = New System.Drawing.Point(264, 32)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 23)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Status:"
        '
        'Button7
        '
        Me.Button7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button7.Location = New System.Drawing.Point(288, 248)
        Me.Button7.Name = "Button7"
        Me.Button7.TabIndex = 8
        Me.Button7.Text = "Refresh"
        '
        'Button6
        '
        Me.Button6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button6.Location = New System.Drawing.Point(200, 248)
        Me.Button6.Name = "Button6"
        Me.Button6.TabIndex = 7
        Me.Button6.Text = "Check Now"
        '
        'Button5
        '
        Me.Button5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button5.Location = New System.Drawing.Point(112, 248)
        Me.Button5.Name = "Button5"
        Me.Button5.TabIndex = 6
        Me.Button5.Text = "Configure"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Location = New System.Drawing.Point(264, 56)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(88, 88)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 5
        Me.PictureBox1.TabStop = False
        '
        'Label6
        '
        Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label6.Location = New System.Drawing.Point(112, 40)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(144, 24)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Label6"
        '
        'Label7
        '
        Me.Label7.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label7.Location = New System.Drawing.Point(32, 40)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 23)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "Check Time:"
        '
        'Button4
        '
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button4.Location = New System.Drawing.Point(24, 248)
        Me.Button4.Name = "Button4"
        Me.Button4.TabIndex = 2
        Me.Button4.Text = "About"
        '
        'Label5
        '
        Me.Label5.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label5.Location = New System.Drawing.Point(112, 64)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(144, 152)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "Label5"
        '
        'Label4
        '
        Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label4.Location = New System.Drawing.Point(32, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 23)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "Details:"
        '
        'CheckForUpdate
        '
        Me.CheckForUpdate.Controls.Add(Me.GroupBox3)
        Me.CheckForUpdate.Location = New System.Drawing.Point(4, 22)
        Me.CheckForUpdate.Name = "CheckForUpdate"
        Me.CheckForUpdate.Size = New System.Drawing.Size(568, 406)
        Me.CheckForUpdate.TabIndex = 7
        Me.CheckForUpdate.Text = "CheckForUpdate"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Button8)
        Me.GroupBox3.Controls.Add(Me.SetProxyBtn)
        Me.GroupBox3.Controls.Add(Me.CheckBox2)
        Me.GroupBox3.Controls.Add(Me.CheckForUpdateLabel)
        Me.GroupBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox3.Location = New System.Drawing.Point(80, 40)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(384, 304)
        Me.GroupBox3.TabIndex = 12
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Check for update"
        '
        'Button8
        '
        Me.Button8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button8.Location = New System.Drawing.Point(192, 256)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(72, 24)
        Me.Button8.TabIndex = 13
        Me.Button8.Text = "Check Now"
        '
        'SetProxyBtn
        '
        Me.SetProxyBtn.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.SetProxyBtn.Location = New System.Drawing.Point(104, 256)
        Me.SetProxyBtn.Name = "SetProxyBtn"
        Me.SetProxyBtn.Size = New System.Drawing.Size(72, 24)
        Me.SetProxyBtn.TabIndex = 12
        Me.SetProxyBtn.Text = "Set Proxy"
        '
        'CheckBox2
        '
        Me.CheckBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox2.Location = New System.Drawing.Point(96, 216)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(216, 24)
        Me.CheckBox2.TabIndex = 11
        Me.CheckBox2.Text = "Check for a newer version on StartUp"
        '
        'CheckForUpdateLabel
        '
        Me.CheckForUpdateLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckForUpdateLabel.Location = New System.Drawing.Point(32, 24)
        Me.CheckForUpdateLabel.Name = "CheckForUpdateLabel"
        Me.CheckForUpdateLabel.Size = New System.Drawing.Size(272, 152)
        Me.CheckForUpdateLabel.TabIndex = 10
        Me.CheckForUpdateLabel.Text = "Label"
        '
        'SaveFileDialog1
        '
        Me.SaveFileDialog1.DefaultExt = "*.log"
        Me.SaveFileDialog1.Filter = "File log/txt|*.log;*.txt|All files|*.*"
        Me.SaveFileDialog1.Title = "Select a file for logging notification"
        '
        'SaveFileDialog2
        '
        Me.SaveFileDialog2.Filter = "File *.xml|*.xml|All files|*.*"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.Filter = "File *.xml|*.xml|All files|*.*"
        '
        'SettingsNew
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(824, 566)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.TaskPane1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SettingsNew"
        Me.Text = "SettingsNew"
        CType(Me.TaskPane1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TaskPane1.ResumeLayout(False)
        CType(Me.Expando1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Expando1.ResumeLayout(False)
        CType(Me.Expando2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Expando3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Expando3.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.Startup.ResumeLayout(False)
        Me.GroupBox14.ResumeLayout(False)
        Me.NETSEND.ResumeLayout(False)
        Me.GroupBox16.ResumeLayout(False)
        Me.Script.ResumeLayout(False)
        Me.GroupBox18.ResumeLayout(False)
        Me.EMail.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.SMS.ResumeLayout(False)
        Me.GroupBox17.ResumeLayout(False)
        Me.ImportExport.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.NotificationRules.ResumeLayout(False)
        Me.GroupBox13.ResumeLayout(False)
        Me.DatabaseLogging.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.Check.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.CheckForUpdate.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
