' Runs a system tray program that controls the Windows service named "HealthMonitor". Main reads
' the command-line switches, builds the release string from the assembly version, loads or
' defaults the update-check settings and may run a check. Init then builds the tray icon and its
' context menu, and Application.Run keeps a message loop going with no main form. Each time the
' menu opens, the current service status decides whether Start or Stop is enabled. A click is
' routed by the menu item's text to start or stop the service, open the settings form, or exit.
' One shared field holds the settings form; it is created when needed and cleared when the form
' closes.
Imports System.ServiceProcess
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports Microsoft.VisualBasic
''' <summary>
''' The WithEvents fields let the Handles clauses below attach to the icon, menu items and form once
''' these fields are assigned.
''' </summary>
Module Main
    Friend WithEvents mnuItem1 As MenuItem
    Friend WithEvents mnuItem6 As MenuItem
    Friend WithEvents form1 As SettingsNew
    Friend WithEvents nfiIcon As NotifyIcon
    Friend WithEvents cntMenu As ContextMenu
    Friend WithEvents mnuItem4 As MenuItem
    Friend WithEvents mnuItem5 As MenuItem
    Friend WithEvents mnuItem3 As MenuItem
    Friend WithEvents mnuItem2 As MenuItem
    Public myController As ServiceController
    Public Release As String
    Public Check4Update As New [Interface].CheckForUpdate
    ''' <summary>
    ''' Stays False unless Main finds a verbose switch on the command line.
    ''' </summary>
    Public VerboseLogging As Boolean = False

    <STAThread()> Public Sub Main()
        Dim StrArguments() As String
        Dim p As String
        Try
            StrArguments = System.Environment.GetCommandLineArgs
            ' GetCommandLineArgs also returns the program path as its first element, and that
            ' element is tested too; UCase makes the match case-insensitive, so "-v" and
            ' "-Verbose" both count.
            For Each p In StrArguments
                If UCase(p) = "-V" Or UCase(p) = "-VERBOSE" Then
                    VerboseLogging = True
                End If
            Next
            Dim sh = CreateObject("Wscript.Shell")
            Release = Reflection.Assembly.GetExecutingAssembly.GetName.Version.Major.ToString
            Release = Release + "." + Reflection.Assembly.GetExecutingAssembly.GetName.Version.Minor.ToString
            myController = New ServiceController("HealthMonitor")
            ' When ReadParameters returns False, the defaults are loaded so that Enabled and the
            ' other settings have values before ActualRelease is set and Check runs.
            If Not Check4Update.ReadParameters Then
                Check4Update.LoadDefaultParameters()
            End If
            Check4Update.ActualRelease = Release
            If Check4Update.Enabled = True Then Check4Update.Check(False)
            Init()
            ' With no form to close, the loop runs until the Exit menu item calls
            ' Application.Exit; until then the tray icon is the only way to reach the program.
            Application.Run()
        Catch ex As System.Exception
            ' Any failure during startup shows the full exception, and End then stops the process.
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "HealthMonitor")
            End
        End Try
    End Sub

    Private Sub Init()
        Try
            nfiIcon = New NotifyIcon
            ' The manifest resource name must match the embedded icon's name exactly, or loading
            ' fails and the Catch below ends the program.
            nfiIcon.Icon = New Drawing.Icon(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("Interface.Interface.ico"))
            nfiIcon.Visible = True
            myController = New ServiceController("HealthMonitor")
            nfiIcon.Text = "HealthMonitor " + Release
            cntMenu = New ContextMenu

            mnuItem1 = New MenuItem
            mnuItem2 = New MenuItem
            mnuItem3 = New MenuItem
            mnuItem4 = New MenuItem
            mnuItem5 = New MenuItem
            mnuItem6 = New MenuItem
            mnuItem1.Text = "Start"
            mnuItem2.Text = "Stop"
            ' A MenuItem whose text is "-" is drawn as a separator; both separators have no click
            ' handler.
            mnuItem3.Text = "-"
            mnuItem4.Text = "&Settings"
            mnuItem5.Text = "-"
            mnuItem6.Text = "&Exit"
            ' HandlePopup finds Start and Stop by their positions 0 and 1, so these two items must
            ' stay first in this order.
            cntMenu.MenuItems.AddRange(New MenuItem() {mnuItem1, mnuItem2, mnuItem3, mnuItem4, mnuItem5, mnuItem6})
            nfiIcon.ContextMenu = cntMenu
        Catch ex As System.Exception
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "HealthMonitor")
            End
        End Try
    End Sub

    Public Sub nfiIcon_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles nfiIcon.DoubleClick
        Try
            ' The same form is reused while it is open; OnForm1_Closed clears the field, because a
            ' closed form cannot be shown again.
            If form1 Is Nothing Then form1 = New SettingsNew
            form1.WindowState = FormWindowState.Normal
            form1.Show()
            form1.Focus()
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub HandlePopup(ByVal sender As Object, ByVal e As System.EventArgs) Handles cntMenu.Popup
        Try
            ' Refresh drops the cached status so that the menu shows the state at that moment.
            ' Reading Status throws InvalidOperationException when the service does not exist, and
            ' that case is handled as stopped.
            myController.Refresh()
            ' The status enum is compared by name, so any state other than Running, such as
            ' StartPending, enables Start.
            If myController.Status.ToString = "Running" Then
                cntMenu.MenuItems(0).Enabled = False
                cntMenu.MenuItems(1).Enabled = True
            Else
                cntMenu.MenuItems(0).Enabled = True
                cntMenu.MenuItems(1).Enabled = False
            End If
        Catch MyNoServiceException As InvalidOperationException
            cntMenu.MenuItems(0).Enabled = True
            cntMenu.MenuItems(1).Enabled = False
        End Try
    End Sub

    Public Sub mnucntMenu(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuItem1.Click, mnuItem2.Click, _
                    mnuItem4.Click, mnuItem6.Click
        Dim l_mnu As String
        Dim outcome As Integer

        Try
            ' Actions are chosen by the item's text, so these strings, including the "&" mnemonic
            ' characters, must match the texts set in Init.
            l_mnu = CType(sender, MenuItem).Text
            If l_mnu = "Start" Then
                Try
                    myController.Refresh()
                    If myController.Status.ToString = "Running" Then
                        MsgBox("Service already started !", vbInformation, "HealthMonitor Interface Notification")
                        Exit Sub
                    End If
                    ' Start only sends the start request and does not wait for the service to
                    ' reach Running.
                    myController.Start()
                Catch MyNoServiceException As InvalidOperationException
                    MsgBox("HealthMonitor service is not installed or the service is disbaled !", vbExclamation, "HealthMonitor Interface Notification")
                Catch MyException As System.Exception
                    MsgBox("Could not start service", vbExclamation, "HealthMonitor Interface Notification")
                End Try
            ElseIf l_mnu = "Stop" Then
                Try
                    myController.Refresh()
                    If myController.Status.ToString = "Stopped" Then
                        MsgBox("Service already stopped !", vbInformation, "HealthMonitor Interface Notification")
                        Exit Sub
                    End If
                    ' Stop also returns once the request is sent, without waiting for Stopped.
                    myController.Stop()
                Catch MyNoServiceException As InvalidOperationException
                    MsgBox("HealthMonitor service is not installed on this computer !", vbExclamation, "HealthMonitor Interface Notification")
                Catch MyException As System.Exception
                    MsgBox("Could not stop service", vbExclamation, "HealthMonitor Interface Notification")
                End Try
            ElseIf l_mnu = "&Settings" Then
                If form1 Is Nothing Then form1 = New SettingsNew
                form1.WindowState = FormWindowState.Normal
                form1.Show()
                form1.Focus()
            ElseIf l_mnu = "&Exit" Then
                Try
                    myController.Refresh()
                    ' The user is asked only if the service is running; answering No leaves it
                    ' running after the interface exits.
                    If myController.Status.ToString = "Running" Then
                        outcome = MsgBox("Do you want also to stop the HealthMonitor Service ?", MsgBoxStyle.YesNo, "HealthMonitor Interface Notification")
                        If outcome = MsgBoxResult.Yes Then
                            myController.Stop()
                        End If
                    End If
                Catch MyNoServiceException As InvalidOperationException When outcome <> MsgBoxResult.Yes
                    ' The service is not installed, so there is nothing to stop. A failed Stop still reaches
                    ' the outer Catch's message, and the program stays open.
                End Try
                ' Hiding the icon first removes it from the tray right away instead of leaving a
                ' stale icon behind.
                nfiIcon.Visible = False
                Application.Exit()
            End If
        Catch ex As System.Exception
            ' Unexpected errors are shown in full, but the program keeps running.
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "HealthMonitor")
        End Try
    End Sub

    Private Sub OnForm1_Closed(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles form1.Closed
        ' Clearing the field makes the next Settings click or double-click create a new form.
        form1 = Nothing
    End Sub


    Public Sub OpenBrowser(ByVal url As String)
        Dim o As Object = Nothing
        ' Internet Explorer is driven through COM automation, and the window is made visible
        ' before navigation starts.
        Dim b As SHDocVw.IWebBrowserApp = New SHDocVw.InternetExplorer
        b.Visible = True
        ' The same Nothing object fills all four optional Navigate arguments.
        b.Navigate(url, o, o, o, o)
    End Sub


    Public Function EventLogNotification(ByVal MessageString, ByVal Priority) As Object
        ' Each entry is written under the source "HealthMonitor" as an Information entry with
        ' event ID 1111, whatever Priority is given.
        EventLog.WriteEntry("HealthMonitor", MessageString, EventLogEntryType.Information, 1111)
    End Function

End Module
