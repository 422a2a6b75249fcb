Public Class VersionInfo
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#Region " HelpCode "

    ''' <summary>
    ''' Clicking the picture opens the donation page.
    ''' </summary>
    Private Sub PictureBox2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox2.Click
        Main.OpenBrowser("http://healthmonitor.example/donate")
    End Sub

    ''' <summary>
    ''' Clicking the link opens the address it shows (the new release's, from CheckForUpdate).
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Main.OpenBrowser(LinkLabel1.Text)
    End Sub

    Private Sub PictureBox2_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox2.MouseEnter
        ' This cursor belongs to the picture box, so the hand shows only while the pointer is over
        ' it.
        PictureBox2.Cursor = Cursors.Hand
    End Sub

#End Region

End Class
