' STAND-IN for the XPExplorerBar control library (a third-party WinForms library no registry serves):
' TaskPane holds Expandos, an Expando is a titled group of TaskItems, a TaskItem is a clickable
' picture-and-text link. Plain WinForms controls with only the members the settings window uses.

Public Class TaskPane
    Inherits Panel
    Implements ISupportInitialize

    Public ReadOnly Expandos As New ExpandoCollection(Me)

    Public Sub New()
        AutoScroll = True
        BackColor = Color.FromArgb(123, 162, 231)
    End Sub

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    Public Class ExpandoCollection
        Private ReadOnly Owner As TaskPane

        Friend Sub New(ByVal Owner As TaskPane)
            Me.Owner = Owner
        End Sub

        Public Sub AddRange(ByVal Expandos As Expando())
            Owner.Controls.AddRange(Expandos)
        End Sub
    End Class
End Class

Public Class Expando
    Inherits Panel
    Implements ISupportInitialize

    Private Const HeaderHeight As Integer = 25
    Public ReadOnly Items As New ItemCollection(Me)
    Public Property ExpandedHeight As Integer

    Public Sub New()
        BackColor = Color.FromArgb(214, 223, 247)
        SetStyle(ControlStyles.ResizeRedraw, True)
    End Sub

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    ' The title band: the group's Text in bold on a darker strip.
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        MyBase.OnPaint(e)
        Using band As New SolidBrush(Color.FromArgb(49, 106, 197)), f As New Font(Font, FontStyle.Bold)
            e.Graphics.FillRectangle(band, 0, 0, Width, HeaderHeight)
            e.Graphics.DrawString(Text, f, Brushes.White, 8, 6)
        End Using
    End Sub

    Public Class ItemCollection
        Private ReadOnly Owner As Expando

        Friend Sub New(ByVal Owner As Expando)
            Me.Owner = Owner
        End Sub

        Public Sub AddRange(ByVal Items As Control())
            Owner.Controls.AddRange(Items)
        End Sub
    End Class
End Class

Public Class TaskItem
    Inherits Button

    Public Sub New()
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        FlatStyle = FlatStyle.Flat
        FlatAppearance.BorderSize = 0
        TextAlign = ContentAlignment.MiddleLeft
        ImageAlign = ContentAlignment.MiddleLeft
        TextImageRelation = TextImageRelation.ImageBeforeText
        ForeColor = Color.FromArgb(33, 93, 198)
        Cursor = Cursors.Hand
    End Sub
End Class
