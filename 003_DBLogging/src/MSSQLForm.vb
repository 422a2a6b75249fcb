' Edits the SQL Server logging settings held in shared Priv_ values. On load, ReadValues runs
' first and SetValues then copies the values into the controls. On close, RetrieveValues copies
' the controls back before the user chooses whether WriteValues saves them. The test button also
' copies the controls first, then shows the TestConnection result.
Option Strict On
Option Explicit On 
Imports System
Imports System.ComponentModel
Imports System.Windows.Forms

Partial Public Class MSSQLForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' The values are copied before the prompt, so answering No still leaves the edits in memory
    ''' unsaved. Cancel keeps the form open. If RetrieveValues fails, no prompt appears and the form
    ''' closes.
    ''' </summary>
    Private Sub MSSQLForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If RetrieveValues() Then
            Select Case MsgBox("Do you want to save parameters ?", MsgBoxStyle.YesNoCancel, "HealthMonitor")
                Case MsgBoxResult.Cancel
                    e.Cancel = True
                    Exit Sub
                Case MsgBoxResult.Yes
                    MSSQL_Private.WriteValues()
                Case MsgBoxResult.No
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Any exception is shown in a message box and the form still opens.
    ''' </summary>
    Private Sub MSSQLForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ReadValues()
            SetValues()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only if all seven assignments finish. An exception partway leaves the earlier
    ''' ones assigned and returns False.
    ''' </summary>
    Private Function RetrieveValues() As Boolean
        Try
            MSSQL_Private.Priv_SQLServerName = TextBoxSqlServerName.Text
            Priv_Database = TextBoxDBName.Text
            Priv_Login = TextBoxSqlLoginAccount.Text
            Priv_Password = TextBoxSqlLoginPassword.Text
            Priv_Enabled = CheckBoxSqlEnabled.Checked
            Priv_UseIntegratedSecurity = CheckBox1.Checked
            Priv_StayConnected = CheckBox2.Checked
            RetrieveValues = True
        Catch ex As Exception
            RetrieveValues = False
        End Try
    End Function
    ''' <summary>
    ''' Errors go to TextFileLogging rather than a message box.
    ''' </summary>
    Private Sub SetValues()
        Try
            TextBoxSqlServerName.Text = MSSQL_Private.Priv_SQLServerName
            TextBoxDBName.Text = MSSQL_Private.Priv_Database
            TextBoxSqlLoginAccount.Text = MSSQL_Private.Priv_Login
            TextBoxSqlLoginPassword.Text = MSSQL_Private.Priv_Password
            CheckBoxSqlEnabled.Checked = MSSQL_Private.Priv_Enabled
            CheckBox1.Checked = MSSQL_Private.Priv_UseIntegratedSecurity
            CheckBox2.Checked = MSSQL_Private.Priv_StayConnected
        Catch ex As Exception
            TextFileLogging(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Checking integrated security disables the login and password boxes.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        TextBoxSqlLoginAccount.Enabled = Not CheckBox1.Checked
        TextBoxSqlLoginPassword.Enabled = Not CheckBox1.Checked
    End Sub

    ''' <summary>
    ''' Uses the current, unsaved control values for the test.
    ''' </summary>
    Private Sub ButtonTestConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonTestConnect.Click
        If RetrieveValues() Then MsgBox(TestConnection)
    End Sub
End Class
