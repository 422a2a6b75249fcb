#Region "Imports"
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports DBLogging
Imports System.Security.Cryptography
Imports PluginMGMT
Imports XPExplorerBar
Imports System.ServiceProcess
Imports System.net.mail
Imports Notifications

#End Region


Partial Public Class SettingsNew
    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

#End Region

End Class
