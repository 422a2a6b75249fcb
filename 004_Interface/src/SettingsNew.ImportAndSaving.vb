' Imports settings from an XML file into the dialog's notification, update, logging, startup and
' plugin objects, and tracks whether the dialog has unsaved edits. Import runs in two passes. The
' simulate pass calls each section reader only to validate, and ticks the ImpExp and plugin check
' boxes for the sections the file fully supplies. The real pass applies the ticked sections, saves
' the notification, update and startup settings, and refreshes the form. Each section reader loads
' the file itself, checks every key before changing anything, and returns True only when every key
' was found. AddHandle_To_Manage_NeedSaving wires control edit events to RequireSaving, which sets
' NeedSaving.
Imports System.Data.SqlClient
Imports System.Timers
Imports System.Security.Cryptography

Partial Public Class SettingsNew
    Inherits System.Windows.Forms.Form

#Region " Header "

    ' Used to ask confermation before closing dialog when
    ' values are changed


#End Region


#Region " Objects "

#End Region


#Region " Settings Import"

    ''' <summary>
    ''' Simulate True is the first pass: it only reads the file and sets the check boxes. Simulate
    ''' False is the second pass, and it goes by those check boxes as they stand, including any the
    ''' user changed in between. An exception that reaches this Catch shows its text and skips
    ''' everything after it, including saving and the completion message.
    ''' </summary>
    Private Sub Import(ByVal fileName As String, ByVal Simulate As Boolean)
        Try
            Dim NotImport As Boolean
            If Simulate Then
                ' Check if required parameter are affected by change
                ImpExp1.Checked = ImportStartupOptions(fileName, Simulate)
                ImpExp2.Checked = ImportNotificationRules(fileName, Simulate)
                ImpExp3.Checked = Main.Check4Update.ImportParameters(fileName, Simulate)
                ImpExp4.Checked = DBLog.ImportParameters(fileName, Simulate)

                ' Plugin i's result is stored on list item i, so the list must hold the same
                ' plugins in the same order as PluginMgmtObj.plugins. If the list has more items
                ' than there are plugins, Item(i) throws out of the loop.
                For i As Integer = 0 To CheckedListBox1.Items.Count - 1
                    CheckedListBox1.SetItemChecked(i, PluginMgmtObj.plugins.Item(i).ImportParameters(fileName, Simulate))
                Next
                ImpExp5.Checked = ImportNotificationEMail(fileName, Simulate)
                ImpExp6.Checked = ImportNotificationSMS(fileName, Simulate)
                ImpExp7.Checked = ImportNotificationNETSEND(fileName, Simulate)
                ImpExp8.Checked = ImportNotificationScript(fileName, Simulate)
            Else
                ' Each reader's Simulate argument is the negation of its check box, so a ticked
                ' section is applied and an unticked one is only re-read. For example, with
                ' ImpExp2 unticked, ImportNotificationRules runs with Simulate True and
                ' NotifProcEngObj keeps its current rule, timeout and log file.
                NotImport = True
                ' Import selected values without show window
                NotImport = NotImport And ImportStartupOptions(fileName, Not ImpExp1.Checked)
                ' VB's And does not short-circuit, so every section is still read after an earlier
                ' one returns False.
                NotImport = NotImport And ImportNotificationRules(fileName, Not ImpExp2.Checked)
                NotImport = NotImport And Main.Check4Update.ImportParameters(fileName, Not ImpExp3.Checked)
                NotImport = NotImport And DBLog.ImportParameters(fileName, Not ImpExp4.Checked)

                ' This uses the same index pairing as the simulate pass, so a plugin's parameters
                ' are applied only when its list item is checked.
                For i As Integer = 0 To CheckedListBox1.Items.Count - 1
                    NotImport = NotImport And PluginMgmtObj.plugins.Item(i).ImportParameters(fileName, Not CheckedListBox1.GetItemChecked(i))
                Next
                NotImport = NotImport And ImportNotificationEMail(fileName, Not ImpExp5.Checked)
                NotImport = NotImport And ImportNotificationSMS(fileName, Not ImpExp6.Checked)
                NotImport = NotImport And ImportNotificationNETSEND(fileName, Not ImpExp7.Checked)
                NotImport = NotImport And ImportNotificationScript(fileName, Not ImpExp8.Checked)

                ' Save imported values
                Write_StartupOptionsValues()

                ' Saving starts only after every section has been read. A section that failed
                ' validation or was left unticked keeps its object as it was, and that unchanged
                ' state is what gets written.
                Main.Check4Update.WriteParameters()
                EmailNotifObj.SaveParameters()
                NETSENDNotifObj.SaveParameters()
                SMSNotifObj.SaveParameters()
                ScriptNotifObj.SaveParameters()
                NotifProcEngObj.SaveParameters()

                ' Refresh values on objects
                SET_StartupOptionsValues()
                ' These calls come after the writes, so they work from the values that were just
                ' imported and saved.
                SET_NotificationRulesValues()
                SET_CheckForUpdateValues()
                SET_EMailNotificationValues()
                SET_NETSENDNotificationValues()
                SET_SMSNotificationValues()
                SET_ScriptNotificationValues()

                ' 64 is the message-box style value for an information icon with an OK button.
                MsgBox("Import complete", 64, "HealthMonitor")
            End If
        Catch e As Exception
            MsgBox(e.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when RunOnStartup is present, and with Simulate False also copies it into
    ''' StartUPCheckBox. If anything throws, the Catch shows the error and the function returns its
    ''' default value, False, the same result as a missing key.
    ''' </summary>
    Private Function ImportStartupOptions(ByVal FileName As String, Optional ByVal Simulate As Boolean = False) As Boolean
        Try
            Dim XMLDoc As New System.Xml.XmlDocument
            ' With no resolver, Load does not fetch external DTDs or entities that the file
            ' references, so only the file itself is read.
            XMLDoc.XmlResolver = Nothing
            XMLDoc.Load(FileName)

            Dim ERR As Boolean = False
            Dim Value As String

            Value = XMLFunction.SearchParameter(XMLDoc, "StartupOptions/RunOnStartup")
            ' SearchParameter reports an unusable key with the text "**Error**", and any such key
            ' marks the whole section as failed.
            If Value = "**Error**" Then ERR = True

            If Not Simulate And Not ERR Then
                ' The string is converted implicitly to Boolean: "True", "False" (in any case) or
                ' a number works, so "0" gives False. Any other text throws InvalidCastException
                ' into the Catch, and the function then returns False.
                StartUPCheckBox.Checked = XMLFunction.SearchParameter(XMLDoc, "StartupOptions/RunOnStartup")
            End If

            ' Return function value
            ImportStartupOptions = Not ERR
        Catch e As Exception
            MsgBox(e.ToString)
        End Try
    End Function

    ''' <summary>
    ''' All three keys are checked before any is assigned, so a file missing, say, TimeOut also
    ''' leaves Rule and LoggingFile unchanged. Each key is looked up twice, once to check it and
    ''' once to assign it.
    ''' </summary>
    Private Function ImportNotificationRules(ByVal FileName As String, Optional ByVal Simulate As Boolean = False) As Boolean
        Try
            Dim XMLDoc As New System.Xml.XmlDocument
            XMLDoc.XmlResolver = Nothing
            XMLDoc.Load(FileName)

            Dim ERR As Boolean = False
            Dim Value As String

            Value = XMLFunction.SearchParameter(XMLDoc, "NotificationRules/Rule")
            If Value = "**Error**" Then ERR = True

            Value = XMLFunction.SearchParameter(XMLDoc, "NotificationRules/TimeOut")
            If Value = "**Error**" Then ERR = True

            Value = XMLFunction.SearchParameter(XMLDoc, "NotificationRules/LoggingFile")
            If Value = "**Error**" Then ERR = True

            If Not Simulate And Not ERR Then
                ' If a later assignment throws while converting its text, the earlier assignments
                ' in this block stay applied and the function returns False.
                NotifProcEngObj.Rule = XMLFunction.SearchParameter(XMLDoc, "NotificationRules/Rule")
                NotifProcEngObj.TimeOut = XMLFunction.SearchParameter(XMLDoc, "NotificationRules/TimeOut")
                NotifProcEngObj.LoggingFile = XMLFunction.SearchParameter(XMLDoc, "NotificationRules/LoggingFile")
            End If

            ' Return function value
            ImportNotificationRules = Not ERR
        Catch e As Exception
            MsgBox(e.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Checks eight keys covering sender, receiver, SMTP server and authentication. The section is
    ''' applied only when all eight are present.
    ''' </summary>
    Private Function ImportNotificationEMail(ByVal FileName As String, Optional ByVal Simulate As Boolean = False) As Boolean
        Try
            Dim XMLDoc As New System.Xml.XmlDocument
            XMLDoc.XmlResolver = Nothing
            XMLDoc.Load(FileName)

            Dim ERR As Boolean = False
            Dim Value As String

            Value = XMLFunction.SearchParameter(XMLDoc, "NotificationEMail/Enabled")
            If Value = "**Error**" Then ERR = True

            Value = XMLFunction.SearchParameter(XMLDoc, "NotificationEMail/SenderAddress")
            If Value = "**Error**" Then ERR = True

            Value = XMLFunction.SearchParameter(XMLDoc, "NotificationEMail/SenderName")
            If Value = "**Error**" Then ERR = True

            Value = XMLFunction.SearchParameter(XMLDoc, "NotificationEMail/ReceiverAddress")
            If Value = "**Error**" Then ERR = True

            Value = XMLFunction.SearchParameter(XMLDoc, "NotificationEMail/SMTPServer")
            If Value = "**Error**" Then ERR = True

            Value = XMLFunction.SearchParameter(XMLDoc, "NotificationEMail/SMTPAuthenticated")
            If Value = "**Error**" Then ERR = True

            Value = XMLFunction.SearchParameter(XMLDoc, "NotificationEMail/AuthUsername")
            If Value = "**Error**" Then ERR = True

            Value = XMLFunction.SearchParameter(XMLDoc, "NotificationEMail/AuthPassword")
            If Value = "**Error**" Then ERR = True

            If Not Simulate And Not ERR Then
                ' Enabled and SMTPAuthenticated are converted from text before any field is set, so
                ' non-Boolean text throws into the Catch with nothing changed.
                Dim NewEnabled As Boolean = CBool(XMLFunction.SearchParameter(XMLDoc, "NotificationEMail/Enabled"))
                Dim NewSMTPAuthenticated As Boolean = CBool(XMLFunction.SearchParameter(XMLDoc, "NotificationEMail/SMTPAuthenticated"))
                EmailNotifObj.Enabled = NewEnabled
                EmailNotifObj.SenderAddress = XMLFunction.SearchParameter(XMLDoc, "NotificationEMail/SenderAddress")
                EmailNotifObj.SenderName = XMLFunction.SearchParameter(XMLDoc, "NotificationEMail/SenderName")
                EmailNotifObj.ReceiverAddress = XMLFunction.SearchParameter(XMLDoc, "NotificationEMail/ReceiverAddress")
                EmailNotifObj.SMTPServer = XMLFunction.SearchParameter(XMLDoc, "NotificationEMail/SMTPServer")
                EmailNotifObj.SMTPAuthenticated = NewSMTPAuthenticated
                EmailNotifObj.AuthUsername = XMLFunction.SearchParameter(XMLDoc, "NotificationEMail/AuthUsername")
                ' AuthPassword is assigned exactly as the file stores it, with no transformation
                ' here.
                EmailNotifObj.AuthPassword = XMLFunction.SearchParameter(XMLDoc, "NotificationEMail/AuthPassword")
            End If

            ' Return function value
            ImportNotificationEMail = Not ERR
        Catch e As Exception
            MsgBox(e.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Follows the same check-then-apply pattern over three keys. Enabled is assigned from text, so
    ''' its conversion follows the property's declared type, and it is set before the port and the
    ''' number.
    ''' </summary>
    Private Function ImportNotificationSMS(ByVal FileName As String, Optional ByVal Simulate As Boolean = False) As Boolean
        Try
            Dim XMLDoc As New System.Xml.XmlDocument
            XMLDoc.XmlResolver = Nothing
            XMLDoc.Load(FileName)

            Dim ERR As Boolean = False
            Dim Value As String

            Value = XMLFunction.SearchParameter(XMLDoc, "NotificationSMS/Enabled")
            If Value = "**Error**" Then ERR = True

            Value = XMLFunction.SearchParameter(XMLDoc, "NotificationSMS/SMSComPort")
            If Value = "**Error**" Then ERR = True

            Value = XMLFunction.SearchParameter(XMLDoc, "NotificationSMS/SMSReceiverNumber")
            If Value = "**Error**" Then ERR = True

            If Not Simulate And Not ERR Then
                SMSNotifObj.Enabled = XMLFunction.SearchParameter(XMLDoc, "NotificationSMS/Enabled")
                SMSNotifObj.SMSComPort = XMLFunction.SearchParameter(XMLDoc, "NotificationSMS/SMSComPort")
                SMSNotifObj.SMSReceiverNumber = XMLFunction.SearchParameter(XMLDoc, "NotificationSMS/SMSReceiverNumber")
            End If

            ' Return function value
            ImportNotificationSMS = Not ERR
        Catch e As Exception
            MsgBox(e.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Enabled and ReceiverAddress must both pass the check before either is assigned.
    ''' </summary>
    Private Function ImportNotificationNETSEND(ByVal FileName As String, Optional ByVal Simulate As Boolean = False) As Boolean
        Try
            Dim XMLDoc As New System.Xml.XmlDocument
            XMLDoc.XmlResolver = Nothing
            XMLDoc.Load(FileName)

            Dim ERR As Boolean = False
            Dim Value As String

            Value = XMLFunction.SearchParameter(XMLDoc, "NotificationNETSEND/Enabled")
            If Value = "**Error**" Then ERR = True

            Value = XMLFunction.SearchParameter(XMLDoc, "NotificationNETSEND/ReceiverAddress")
            If Value = "**Error**" Then ERR = True

            If Not Simulate And Not ERR Then
                NETSENDNotifObj.Enabled = XMLFunction.SearchParameter(XMLDoc, "NotificationNETSEND/Enabled")
                NETSENDNotifObj.ReceiverAddress = XMLFunction.SearchParameter(XMLDoc, "NotificationNETSEND/ReceiverAddress")
            End If

            ' Return function value
            ImportNotificationNETSEND = Not ERR
        Catch e As Exception
            MsgBox(e.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Three keys must all be present. ScriptPath and ScriptArguments are assigned as given, and
    ''' nothing here checks that the path exists.
    ''' </summary>
    Private Function ImportNotificationScript(ByVal FileName As String, Optional ByVal Simulate As Boolean = False) As Boolean
        Try
            Dim XMLDoc As New System.Xml.XmlDocument
            XMLDoc.XmlResolver = Nothing
            XMLDoc.Load(FileName)

            Dim ERR As Boolean = False
            Dim Value As String

            Value = XMLFunction.SearchParameter(XMLDoc, "NotificationScript/Enabled")
            If Value = "**Error**" Then ERR = True

            Value = XMLFunction.SearchParameter(XMLDoc, "NotificationScript/ScriptPath")
            If Value = "**Error**" Then ERR = True

            Value = XMLFunction.SearchParameter(XMLDoc, "NotificationScript/ScriptArguments")
            If Value = "**Error**" Then ERR = True

            If Not Simulate And Not ERR Then
                ScriptNotifObj.Enabled = XMLFunction.SearchParameter(XMLDoc, "NotificationScript/Enabled")
                ScriptNotifObj.ScriptPath = XMLFunction.SearchParameter(XMLDoc, "NotificationScript/ScriptPath")
                ScriptNotifObj.ScriptArguments = XMLFunction.SearchParameter(XMLDoc, "NotificationScript/ScriptArguments")
            End If

            ' Return function value
            ImportNotificationScript = Not ERR
        Catch e As Exception
            MsgBox(e.ToString)
        End Try
    End Function

#End Region


#Region " Setting Saving"

    ''' <summary>
    ''' Only controls exactly three levels down (form, then Panel, then GroupBox) are hooked, so a
    ''' control placed directly on a panel or nested deeper is not watched. The type tests compare
    ''' exact types, so a class derived from TextBox, CheckBox or RadioButton is skipped. Calling
    ''' this again adds the handlers a second time, which only means the flag is set twice.
    ''' </summary>
    Private Function AddHandle_To_Manage_NeedSaving()
        Try
            Dim x, y, z

            ' Recognize all textbox objects, set handle on event "Change"
            ' Recognize all checkbox objects, set handle on event "Change"
            ' Recognize all radiobutton objects, set handle on event "Change"

            ' Search inside panels -> groupbox -> objects starting
            For Each x In Me.Controls
                If x.GetType Is GetType(Panel) Then
                    For Each y In CType(x, Panel).Controls
                        If y.GetType Is GetType(GroupBox) Then
                            For Each z In CType(y, GroupBox).Controls
                                If z.GetType Is GetType(TextBox) Then
                                    AddHandler CType(z, TextBox).TextChanged, AddressOf Me.RequireSaving
                                ElseIf z.GetType Is GetType(CheckBox) Then
                                    AddHandler CType(z, CheckBox).CheckedChanged, AddressOf Me.RequireSaving
                                ElseIf z.GetType Is GetType(RadioButton) Then
                                    AddHandler CType(z, RadioButton).CheckedChanged, AddressOf Me.RequireSaving
                                End If
                            Next
                        End If
                    Next
                End If
            Next
        Catch e As Exception
            MsgBox(e.ToString)
        End Try

    End Function

    ''' <summary>
    ''' One handler serves every hooked TextChanged and CheckedChanged event. It only ever sets
    ''' NeedSaving to True; nothing here sets it back to False.
    ''' </summary>
    Private Sub RequireSaving(ByVal sender As Object, ByVal e As System.EventArgs)
        NeedSaving = True
    End Sub

#End Region


#Region " CommonFunctions "

    ''' <summary>
    ''' Loads an embedded resource whose name is the entry assembly's name, a dot, then Name:
    ''' assembly App with Name "logo.bmp" gives "App.logo.bmp". Returns Nothing when no such
    ''' resource exists or when an exception is caught.
    ''' </summary>
    Function GetImage(ByVal Name As String) As Bitmap
        Dim MyAssembly As System.Reflection.Assembly
        Dim FileStream As System.IO.Stream

        Dim Image As Bitmap
        Dim Image4Return As Bitmap

        Try
            ' GetEntryAssembly can return Nothing in some hosts. The resulting exception is shown
            ' in a message box and the function returns Nothing.
            MyAssembly = System.Reflection.Assembly.GetEntryAssembly
            Dim strAssemblyName = MyAssembly.GetName().Name.ToString()

            FileStream = MyAssembly.GetManifestResourceStream(strAssemblyName + "." + Name)

            If Not FileStream Is Nothing Then
                ' The stream is not closed because a Bitmap built from a stream needs that stream
                ' to stay open for as long as the Bitmap is used.
                Image = New Bitmap(FileStream)
                Image4Return = Image
            End If

            GetImage = Image4Return
        Catch e As Exception
            MsgBox(e.ToString)
        End Try
    End Function


#End Region


End Class
