#Region " Imports "

Imports XPExplorerBar


#End Region

Partial Public Class SettingsNew
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

End Class
