Option Strict On
Option Explicit On 

Partial Public Class MSSQLForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBoxSqlEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBoxSqlServerName As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TextBoxDBName As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBoxSqlLoginPassword As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBoxSqlLoginAccount As System.Windows.Forms.TextBox
    Friend WithEvents ButtonTestConnect As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.GroupBox15 = New System.Windows.Forms.GroupBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.TextBoxDBName = New System.Windows.Forms.TextBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.TextBoxSqlServerName = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.TextBoxSqlLoginPassword = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.TextBoxSqlLoginAccount = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.CheckBoxSqlEnabled = New System.Windows.Forms.CheckBox
        Me.ButtonTestConnect = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.GroupBox15.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.CheckBox2)
        Me.GroupBox15.Controls.Add(Me.TextBoxDBName)
        Me.GroupBox15.Controls.Add(Me.Label19)
        Me.GroupBox15.Controls.Add(Me.TextBoxSqlServerName)
        Me.GroupBox15.Controls.Add(Me.Label18)
        Me.GroupBox15.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox15.Location = New System.Drawing.Point(16, 16)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(448, 104)
        Me.GroupBox15.TabIndex = 2
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "Server"
        '
        'CheckBox2
        '
        Me.CheckBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox2.Location = New System.Drawing.Point(24, 72)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(288, 24)
        Me.CheckBox2.TabIndex = 10
        Me.CheckBox2.Text = "Keep connection open (use it with remote DB)"
        '
        'TextBoxDBName
        '
        Me.TextBoxDBName.Location = New System.Drawing.Point(240, 40)
        Me.TextBoxDBName.Name = "TextBoxDBName"
        Me.TextBoxDBName.Size = New System.Drawing.Size(176, 20)
        Me.TextBoxDBName.TabIndex = 9
        Me.TextBoxDBName.Text = "HealthMonitor"
        '
        'Label19
        '
        Me.Label19.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label19.Location = New System.Drawing.Point(240, 24)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(93, 12)
        Me.Label19.TabIndex = 8
        Me.Label19.Text = "Database Name:"
        '
        'TextBoxSqlServerName
        '
        Me.TextBoxSqlServerName.Location = New System.Drawing.Point(24, 40)
        Me.TextBoxSqlServerName.Name = "TextBoxSqlServerName"
        Me.TextBoxSqlServerName.Size = New System.Drawing.Size(180, 20)
        Me.TextBoxSqlServerName.TabIndex = 3
        Me.TextBoxSqlServerName.Text = ""
        '
        'Label18
        '
        Me.Label18.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label18.Location = New System.Drawing.Point(24, 23)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(93, 12)
        Me.Label18.TabIndex = 2
        Me.Label18.Text = "Server Name:"
        '
        'Label20
        '
        Me.Label20.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label20.Location = New System.Drawing.Point(40, 320)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(392, 48)
        Me.Label20.TabIndex = 10
        Me.Label20.Text = "Test Connection button will check for the existance of DB and will check all the " & _
        "structure inside it.  If your DB is already existing, the Test Connection button" & _
        " will check its structure."
        '
        'TextBoxSqlLoginPassword
        '
        Me.TextBoxSqlLoginPassword.Location = New System.Drawing.Point(248, 48)
        Me.TextBoxSqlLoginPassword.Name = "TextBoxSqlLoginPassword"
        Me.TextBoxSqlLoginPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TextBoxSqlLoginPassword.Size = New System.Drawing.Size(176, 20)
        Me.TextBoxSqlLoginPassword.TabIndex = 7
        Me.TextBoxSqlLoginPassword.Text = ""
        '
        'Label16
        '
        Me.Label16.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label16.Location = New System.Drawing.Point(248, 32)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(93, 16)
        Me.Label16.TabIndex = 6
        Me.Label16.Text = "Login Password:"
        '
        'TextBoxSqlLoginAccount
        '
        Me.TextBoxSqlLoginAccount.Location = New System.Drawing.Point(24, 48)
        Me.TextBoxSqlLoginAccount.Name = "TextBoxSqlLoginAccount"
        Me.TextBoxSqlLoginAccount.Size = New System.Drawing.Size(176, 20)
        Me.TextBoxSqlLoginAccount.TabIndex = 5
        Me.TextBoxSqlLoginAccount.Text = ""
        '
        'Label17
        '
        Me.Label17.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label17.Location = New System.Drawing.Point(24, 32)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(93, 16)
        Me.Label17.TabIndex = 4
        Me.Label17.Text = "Login Account:"
        '
        'CheckBoxSqlEnabled
        '
        Me.CheckBoxSqlEnabled.Checked = True
        Me.CheckBoxSqlEnabled.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBoxSqlEnabled.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBoxSqlEnabled.Location = New System.Drawing.Point(304, 272)
        Me.CheckBoxSqlEnabled.Name = "CheckBoxSqlEnabled"
        Me.CheckBoxSqlEnabled.Size = New System.Drawing.Size(113, 18)
        Me.CheckBoxSqlEnabled.TabIndex = 1
        Me.CheckBoxSqlEnabled.Text = "Enabled"
        '
        'ButtonTestConnect
        '
        Me.ButtonTestConnect.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.ButtonTestConnect.Location = New System.Drawing.Point(160, 272)
        Me.ButtonTestConnect.Name = "ButtonTestConnect"
        Me.ButtonTestConnect.Size = New System.Drawing.Size(113, 24)
        Me.ButtonTestConnect.TabIndex = 0
        Me.ButtonTestConnect.Text = "Test Connection"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CheckBox1)
        Me.GroupBox1.Controls.Add(Me.TextBoxSqlLoginAccount)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.TextBoxSqlLoginPassword)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 136)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(448, 112)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Authentication"
        '
        'CheckBox1
        '
        Me.CheckBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox1.Location = New System.Drawing.Point(24, 80)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(192, 24)
        Me.CheckBox1.TabIndex = 8
        Me.CheckBox1.Text = "Use trusted connection"
        '
        'MSSQLForm
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(480, 390)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox15)
        Me.Controls.Add(Me.ButtonTestConnect)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.CheckBoxSqlEnabled)
        Me.Name = "MSSQLForm"
        Me.Text = "MS SQL Server Configuration"
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region
End Class
