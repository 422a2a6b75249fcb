''' <summary>
''' The proxy of the update check. OK stores what is typed under the update settings in the registry
''' and reloads them into Check4Update, so the next check goes through it.
''' </summary>
Public Class ProxyCfg
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        Username.Enabled = CheckBox1.Checked
        Password.Enabled = CheckBox1.Checked
    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        ' Enabled is written too, because ReadParameters stops at the first missing value.
        WriteStringValue("HKLM\SOFTWARE\HealthMonitor\Update\Enabled", Check4Update.Enabled)
        WriteStringValue("HKLM\SOFTWARE\HealthMonitor\Update\ProxyAddress", Address.Text)
        WriteStringValue("HKLM\SOFTWARE\HealthMonitor\Update\ProxyPort", Port.Text)
        WriteStringValue("HKLM\SOFTWARE\HealthMonitor\Update\ProxyUser", Username.Text)
        WriteStringValue("HKLM\SOFTWARE\HealthMonitor\Update\ProxyPassword", Password.Text)
        WriteStringValue("HKLM\SOFTWARE\HealthMonitor\Update\ProxyAuthenticated", CheckBox1.Checked)
        Check4Update.ReadParameters()
        Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Close()
    End Sub
End Class
