' Defines the fields and lifetime of the settings window, a Windows Forms dialog. Its tab pages
' cover startup, update checks, e-mail, SMS, NET SEND and script notifications, notification
' rules, import/export and database logging. The constructor calls the base Form first and then
' InitializeComponent, which builds the controls held in the WithEvents fields. Dispose releases
' the designer component container before the base form tears down its window. Each instance also
' gets its own plugin engine, notification-processing objects and database logger, which live as
' long as the form.
Imports System.Windows.Forms
Imports System.Net.Dns
Imports System.ServiceProcess



Partial Public Class SettingsNew
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The order matters: the base Form must be constructed before InitializeComponent creates
    ''' child controls and adds them to it.
    ''' </summary>
    Public Sub New()
        ' The field initializers declared below with New run right after this call and before
        ' InitializeComponent, so those objects already exist when the designer code runs.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The disposing flag is True when called through Dispose() and False from the finalizer;
        ' managed components are released only in the first case, because during finalization they
        ' may already be collected.
        If disposing Then
            ' components stays Nothing when the designer created no container-owned components, so
            ' this check avoids a NullReferenceException.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Always called, whatever the value of disposing, so the base form releases its window
        ' handle and child controls even when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls through Handles clauses; assigning a new
    ''' control to one of these fields moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Each notification or option area is its own TabPage of TabControl1 rather than its own
    ''' window, so all settings share one form and one save state.
    ''' </summary>
    Friend WithEvents DatabaseLogging As System.Windows.Forms.TabPage
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog2 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ImpExp8 As System.Windows.Forms.CheckBox
    Friend WithEvents ImpExp7 As System.Windows.Forms.CheckBox
    Friend WithEvents ImpExp6 As System.Windows.Forms.CheckBox
    Friend WithEvents ImpExp5 As System.Windows.Forms.CheckBox
    Friend WithEvents ImpExp4 As System.Windows.Forms.CheckBox
    Friend WithEvents ImpExp1 As System.Windows.Forms.CheckBox
    Friend WithEvents ImpExp2 As System.Windows.Forms.CheckBox
    Friend WithEvents ImpExp3 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents DBMSConfig As XPExplorerBar.TaskItem
    Friend WithEvents Imp_Exp As XPExplorerBar.TaskItem
    Friend WithEvents ConfigureDBMS As System.Windows.Forms.Button
    ''' <summary>
    ''' These four are declared as RadioButton despite their names; radio buttons that share a
    ''' parent and have AutoCheck on allow only one to be checked at a time.
    ''' </summary>
    Friend WithEvents OracleCheckBox As System.Windows.Forms.RadioButton
    Friend WithEvents MySQLCheckBox As System.Windows.Forms.RadioButton
    Friend WithEvents AccessCheckBox As System.Windows.Forms.RadioButton
    Friend WithEvents MSSQLCheckBox As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Check As System.Windows.Forms.TabPage
    Friend WithEvents CheckForUpdate As System.Windows.Forms.TabPage
    Friend WithEvents Script As System.Windows.Forms.TabPage
    Friend WithEvents NETSEND As System.Windows.Forms.TabPage
    Friend WithEvents EMail As System.Windows.Forms.TabPage
    Friend WithEvents ImportExport As System.Windows.Forms.TabPage
    Friend WithEvents NotificationRules As System.Windows.Forms.TabPage
    Friend WithEvents SMS As System.Windows.Forms.TabPage
    Friend WithEvents Startup As System.Windows.Forms.TabPage
    Friend WithEvents CheckedListBox1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents SelectNotificationLogFile As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents LogFileNotification As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents SMTPPassword As System.Windows.Forms.TextBox
    Friend WithEvents SMTPUsername As System.Windows.Forms.TextBox
    Friend WithEvents TestScriptNotification As System.Windows.Forms.Button
    Friend WithEvents ScriptNotificationEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TaskPane1 As XPExplorerBar.TaskPane
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents SMTPAuthentication As System.Windows.Forms.CheckBox
    Friend WithEvents EMailNotificationEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents ScriptNotificationArguments As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox18 As System.Windows.Forms.GroupBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents StartUPCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents CheckForUpdateLabel As System.Windows.Forms.Label
    Friend WithEvents SetProxyBtn As System.Windows.Forms.Button
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CheckForUpdateTaskItem As XPExplorerBar.TaskItem
    Friend WithEvents ScriptNotifTaskItem As XPExplorerBar.TaskItem
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents NETSENDNotifTaskItem As XPExplorerBar.TaskItem
    Friend WithEvents SMSNotifTaskItem As XPExplorerBar.TaskItem
    Friend WithEvents EmailNotifTaskItem As XPExplorerBar.TaskItem
    Friend WithEvents StartUPOptionTaskItem As XPExplorerBar.TaskItem
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents TxtSMTPServer As System.Windows.Forms.TextBox
    Friend WithEvents TxtTo As System.Windows.Forms.TextBox
    Friend WithEvents NotificationRuleTaskItem As XPExplorerBar.TaskItem
    Friend WithEvents TxtFrom As System.Windows.Forms.TextBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents ScriptNotificationPath As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox17 As System.Windows.Forms.GroupBox
    Friend WithEvents TestPhone As System.Windows.Forms.Button
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents SMSNotificationComPort As System.Windows.Forms.TextBox
    Friend WithEvents Expando1 As XPExplorerBar.Expando
    Friend WithEvents Expando2 As XPExplorerBar.Expando
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents SMSNotificationEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents SMSNotificationReceiver As System.Windows.Forms.TextBox
    Friend WithEvents Expando3 As XPExplorerBar.Expando
    ''' <summary>
    ''' Holds the TabPage fields declared above, so hiding or selecting pages goes through this
    ''' control's TabPages collection.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TxtFromName As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton43 As System.Windows.Forms.RadioButton
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents GroupBox16 As System.Windows.Forms.GroupBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents NETSENDNotificationEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButton45 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton44 As System.Windows.Forms.RadioButton
    Friend WithEvents Label7 As System.Windows.Forms.Label

#End Region

    ''' <summary>
    ''' Class-level Dim fields are Private in Visual Basic, so everything from here to NeedSaving is
    ''' reachable only inside this class.
    ''' </summary>
    Dim PluginMgmtObj As New PluginMGMT.PluginEngine
    ''' <summary>
    ''' Declared with no size and no New, so P stays Nothing until an array is assigned; indexing it
    ''' first would raise a NullReferenceException.
    ''' </summary>
    Dim P() As System.Windows.Forms.Panel
    ''' <summary>
    ''' Like P, TI starts as Nothing and needs an array assigned before its elements can be read or
    ''' set.
    ''' </summary>
    Dim TI() As XPExplorerBar.TaskItem
    ''' <summary>
    ''' Integer fields default to 0, so PluginID reads 0 before any assignment.
    ''' </summary>
    Dim PluginID As Integer
    ''' <summary>
    ''' Each notification type has its own object, created once per form instance and reused for
    ''' every action taken while the form is open.
    ''' </summary>
    Dim NotifProcEngObj As New Notifications.NotifClasses.ProcessEngine
    Dim EmailNotifObj As New Notifications.NotifClasses.EMail
    Dim SMSNotifObj As New Notifications.NotifClasses.SMS
    Dim NETSENDNotifObj As New Notifications.NotifClasses.NETSEND
    Dim ScriptNotifObj As New Notifications.NotifClasses.Script
    ''' <summary>
    ''' Declared as the concrete MSSQL class, so only that class or a class derived from it can be
    ''' assigned to DBLog.
    ''' </summary>
    Private DBLog As New DBLogging.MSSQL
    ''' <summary>
    ''' The only Public field here, so code outside the form can read or clear it; it starts False,
    ''' meaning a freshly opened form has no unsaved changes.
    ''' </summary>
    Public NeedSaving As Boolean = False
    ''' <summary>
    ''' ImportFile and ExportFile start as Nothing until a path is assigned.
    ''' </summary>
    Private ImportFile As String
    Private ExportFile As String
End Class
