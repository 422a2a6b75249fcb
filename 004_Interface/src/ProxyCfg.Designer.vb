Partial Public Class ProxyCfg
    Inherits System.Windows.Forms.Form

    Friend WithEvents Address As System.Windows.Forms.TextBox
    Friend WithEvents Port As System.Windows.Forms.TextBox
    Friend WithEvents Username As System.Windows.Forms.TextBox
    Friend WithEvents Password As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents OK As System.Windows.Forms.Button
    Friend WithEvents Cancel As System.Windows.Forms.Button

    Private Sub InitializeComponent()
        Me.Address = New System.Windows.Forms.TextBox
        Me.Port = New System.Windows.Forms.TextBox
        Me.Username = New System.Windows.Forms.TextBox
        Me.Password = New System.Windows.Forms.TextBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.OK = New System.Windows.Forms.Button
        Me.Cancel = New System.Windows.Forms.Button
        Dim i As Integer = 0
        For Each caption As String In New String() {"Address", "Port", "Username", "Password"}
            Me.Controls.Add(New System.Windows.Forms.Label With {.Text = caption, .Location = New System.Drawing.Point(12, 15 + i * 28 + If(i > 1, 24, 0)), .Size = New System.Drawing.Size(70, 20)})
            i += 1
        Next
        Me.Address.Location = New System.Drawing.Point(90, 12)
        Me.Address.Size = New System.Drawing.Size(200, 20)
        Me.Port.Location = New System.Drawing.Point(90, 40)
        Me.Port.Size = New System.Drawing.Size(60, 20)
        Me.CheckBox1.Location = New System.Drawing.Point(12, 66)
        Me.CheckBox1.Size = New System.Drawing.Size(250, 20)
        Me.CheckBox1.Text = "Proxy requires authentication"
        Me.Username.Location = New System.Drawing.Point(90, 92)
        Me.Username.Size = New System.Drawing.Size(200, 20)
        Me.Username.Enabled = False
        Me.Password.Location = New System.Drawing.Point(90, 120)
        Me.Password.Size = New System.Drawing.Size(200, 20)
        Me.Password.PasswordChar = "*"c
        Me.Password.Enabled = False
        Me.OK.Location = New System.Drawing.Point(134, 156)
        Me.OK.Text = "OK"
        Me.Cancel.Location = New System.Drawing.Point(215, 156)
        Me.Cancel.Text = "Cancel"
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Address, Me.Port, Me.CheckBox1, Me.Username, Me.Password, Me.OK, Me.Cancel})
        Me.AcceptButton = Me.OK
        Me.CancelButton = Me.Cancel
        Me.ClientSize = New System.Drawing.Size(302, 192)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Proxy"
    End Sub
End Class
