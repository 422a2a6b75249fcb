<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmConfigure
    Inherits System.Windows.Forms.Form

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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmConfigure))
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.CheckTime = New System.Windows.Forms.TextBox
        Me.RadioCustomSeconds = New System.Windows.Forms.RadioButton
        Me.Radio2hours = New System.Windows.Forms.RadioButton
        Me.Radio6hours = New System.Windows.Forms.RadioButton
        Me.Radio1day = New System.Windows.Forms.RadioButton
        Me.Radio1hour = New System.Windows.Forms.RadioButton
        Me.Radio30minutes = New System.Windows.Forms.RadioButton
        Me.Radio10minutes = New System.Windows.Forms.RadioButton
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.TrackBar1 = New System.Windows.Forms.TrackBar
        Me.Label10 = New System.Windows.Forms.Label
        Me.CheckCPUValue = New System.Windows.Forms.TextBox
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.RadioButton33 = New System.Windows.Forms.RadioButton
        Me.RadioButton32 = New System.Windows.Forms.RadioButton
        Me.RadioButton31 = New System.Windows.Forms.RadioButton
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox9.SuspendLayout()
        Me.SuspendLayout()
        '
        'CheckBox1
        '
        Me.CheckBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox1.Location = New System.Drawing.Point(40, 288)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.TabIndex = 5
        Me.CheckBox1.Text = "Check Enabled"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label35)
        Me.GroupBox3.Controls.Add(Me.CheckTime)
        Me.GroupBox3.Controls.Add(Me.RadioCustomSeconds)
        Me.GroupBox3.Controls.Add(Me.Radio2hours)
        Me.GroupBox3.Controls.Add(Me.Radio6hours)
        Me.GroupBox3.Controls.Add(Me.Radio1day)
        Me.GroupBox3.Controls.Add(Me.Radio1hour)
        Me.GroupBox3.Controls.Add(Me.Radio30minutes)
        Me.GroupBox3.Controls.Add(Me.Radio10minutes)
        Me.GroupBox3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox3.Location = New System.Drawing.Point(176, 16)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(184, 256)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Frequency"
        '
        'Label35
        '
        Me.Label35.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label35.Location = New System.Drawing.Point(124, 214)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(48, 16)
        Me.Label35.TabIndex = 17
        Me.Label35.Text = "Seconds"
        '
        'CheckTime
        '
        Me.CheckTime.Location = New System.Drawing.Point(12, 214)
        Me.CheckTime.Name = "CheckTime"
        Me.CheckTime.Size = New System.Drawing.Size(104, 20)
        Me.CheckTime.TabIndex = 16
        Me.CheckTime.Text = "TextBox2"
        '
        'RadioCustomSeconds
        '
        Me.RadioCustomSeconds.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.RadioCustomSeconds.Location = New System.Drawing.Point(12, 182)
        Me.RadioCustomSeconds.Name = "RadioCustomSeconds"
        Me.RadioCustomSeconds.Size = New System.Drawing.Size(88, 16)
        Me.RadioCustomSeconds.TabIndex = 15
        Me.RadioCustomSeconds.Text = "Custom"
        '
        'Radio2hours
        '
        Me.Radio2hours.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Radio2hours.Location = New System.Drawing.Point(12, 94)
        Me.Radio2hours.Name = "Radio2hours"
        Me.Radio2hours.Size = New System.Drawing.Size(104, 16)
        Me.Radio2hours.TabIndex = 14
        Me.Radio2hours.Text = "2 Hours"
        '
        'Radio6hours
        '
        Me.Radio6hours.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Radio6hours.Location = New System.Drawing.Point(12, 118)
        Me.Radio6hours.Name = "Radio6hours"
        Me.Radio6hours.Size = New System.Drawing.Size(104, 16)
        Me.Radio6hours.TabIndex = 13
        Me.Radio6hours.Text = "6 Hours"
        '
        'Radio1day
        '
        Me.Radio1day.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Radio1day.Location = New System.Drawing.Point(12, 142)
        Me.Radio1day.Name = "Radio1day"
        Me.Radio1day.Size = New System.Drawing.Size(104, 16)
        Me.Radio1day.TabIndex = 12
        Me.Radio1day.Text = "1 Day"
        '
        'Radio1hour
        '
        Me.Radio1hour.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Radio1hour.Location = New System.Drawing.Point(12, 70)
        Me.Radio1hour.Name = "Radio1hour"
        Me.Radio1hour.Size = New System.Drawing.Size(104, 16)
        Me.Radio1hour.TabIndex = 11
        Me.Radio1hour.Text = "1 Hour"
        '
        'Radio30minutes
        '
        Me.Radio30minutes.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Radio30minutes.Location = New System.Drawing.Point(12, 46)
        Me.Radio30minutes.Name = "Radio30minutes"
        Me.Radio30minutes.Size = New System.Drawing.Size(104, 16)
        Me.Radio30minutes.TabIndex = 10
        Me.Radio30minutes.Text = "30 Minutes"
        '
        'Radio10minutes
        '
        Me.Radio10minutes.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Radio10minutes.Location = New System.Drawing.Point(12, 22)
        Me.Radio10minutes.Name = "Radio10minutes"
        Me.Radio10minutes.Size = New System.Drawing.Size(104, 16)
        Me.Radio10minutes.TabIndex = 9
        Me.Radio10minutes.Text = "10 Minutes"
        '
        'CheckBox2
        '
        Me.CheckBox2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.CheckBox2.Location = New System.Drawing.Point(40, 312)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.TabIndex = 6
        Me.CheckBox2.Text = "Logging Enabled"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(184, 304)
        Me.Button1.Name = "Button1"
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "Save"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.TextBox1)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(24, 16)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(136, 56)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Hostname"
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(8, 24)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(120, 20)
        Me.TextBox1.TabIndex = 10
        Me.TextBox1.Text = "localhost"
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.TrackBar1)
        Me.GroupBox8.Controls.Add(Me.Label10)
        Me.GroupBox8.Controls.Add(Me.CheckCPUValue)
        Me.GroupBox8.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox8.Location = New System.Drawing.Point(24, 80)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(136, 104)
        Me.GroupBox8.TabIndex = 9
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "CPU Load Percentage"
        '
        'TrackBar1
        '
        Me.TrackBar1.Location = New System.Drawing.Point(8, 56)
        Me.TrackBar1.Maximum = 100
        Me.TrackBar1.Minimum = 1
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(112, 45)
        Me.TrackBar1.TabIndex = 4
        Me.TrackBar1.Value = 1
        '
        'Label10
        '
        Me.Label10.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label10.Location = New System.Drawing.Point(80, 32)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(32, 24)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "%"
        '
        'CheckCPUValue
        '
        Me.CheckCPUValue.Location = New System.Drawing.Point(16, 32)
        Me.CheckCPUValue.Name = "CheckCPUValue"
        Me.CheckCPUValue.Size = New System.Drawing.Size(64, 20)
        Me.CheckCPUValue.TabIndex = 2
        Me.CheckCPUValue.Text = "TextBox1"
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.RadioButton33)
        Me.GroupBox9.Controls.Add(Me.RadioButton32)
        Me.GroupBox9.Controls.Add(Me.RadioButton31)
        Me.GroupBox9.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox9.Location = New System.Drawing.Point(24, 192)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(136, 80)
        Me.GroupBox9.TabIndex = 10
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Check Type"
        '
        'RadioButton33
        '
        Me.RadioButton33.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.RadioButton33.Location = New System.Drawing.Point(16, 56)
        Me.RadioButton33.Name = "RadioButton33"
        Me.RadioButton33.Size = New System.Drawing.Size(80, 16)
        Me.RadioButton33.TabIndex = 2
        Me.RadioButton33.Text = "Accurate"
        '
        'RadioButton32
        '
        Me.RadioButton32.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.RadioButton32.Location = New System.Drawing.Point(16, 40)
        Me.RadioButton32.Name = "RadioButton32"
        Me.RadioButton32.Size = New System.Drawing.Size(80, 16)
        Me.RadioButton32.TabIndex = 1
        Me.RadioButton32.Text = "Medium"
        '
        'RadioButton31
        '
        Me.RadioButton31.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.RadioButton31.Location = New System.Drawing.Point(16, 24)
        Me.RadioButton31.Name = "RadioButton31"
        Me.RadioButton31.Size = New System.Drawing.Size(80, 16)
        Me.RadioButton31.TabIndex = 0
        Me.RadioButton31.Text = "Simple"
        '
        'FrmConfigure
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(384, 350)
        Me.Controls.Add(Me.GroupBox9)
        Me.Controls.Add(Me.GroupBox8)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmConfigure"
        Me.Text = "Check CPU Configuration"
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox9.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents CheckTime As System.Windows.Forms.TextBox
    Friend WithEvents RadioCustomSeconds As System.Windows.Forms.RadioButton
    Friend WithEvents Radio2hours As System.Windows.Forms.RadioButton
    Friend WithEvents Radio6hours As System.Windows.Forms.RadioButton
    Friend WithEvents Radio1day As System.Windows.Forms.RadioButton
    Friend WithEvents Radio1hour As System.Windows.Forms.RadioButton
    Friend WithEvents Radio30minutes As System.Windows.Forms.RadioButton
    Friend WithEvents Radio10minutes As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents CheckCPUValue As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton33 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton32 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton31 As System.Windows.Forms.RadioButton
End Class
