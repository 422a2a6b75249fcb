''' <summary>
''' Configuration form that shows stored health-monitor settings in its controls and saves them
''' back. On load it calls ReadValues and then SetValues, which copies the shared fields (Hostname,
''' CheckSeconds, CheckEnabled, LoggingEnabled, CheckThreshold, CheckType) into the controls. Preset
''' radio buttons and the CheckTime box both set the check interval in seconds, and the CPU trackbar
''' and CheckCPUValue box mirror each other. To save, Button1 or answering Yes when closing runs
''' RetrieveValues, which validates the controls and copies them back into the fields, and
''' WriteValues runs only if that succeeds.
''' </summary>
Public Class FrmConfigure

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' A preset handler writes its interval only when its radio becomes checked, because the radio
    ''' losing its check raises the same event with Checked False. For example, 10 minutes is 600
    ''' seconds.
    ''' </summary>
    Private Sub Radio10minutes_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Radio10minutes.CheckedChanged
        If Radio10minutes.Checked Then
            CheckTime.Text = "600"
        End If
    End Sub

    Private Sub Radio30minutes_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Radio30minutes.CheckedChanged
        If Radio30minutes.Checked Then
            CheckTime.Text = "1800"
        End If
    End Sub

    Private Sub Radio1hour_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Radio1hour.CheckedChanged
        If Radio1hour.Checked Then
            CheckTime.Text = "3600"
        End If
    End Sub

    Private Sub Radio2hours_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Radio2hours.CheckedChanged
        If Radio2hours.Checked Then
            CheckTime.Text = "7200"
        End If
    End Sub

    Private Sub Radio6hours_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Radio6hours.CheckedChanged
        If Radio6hours.Checked Then
            CheckTime.Text = "21600"
        End If
    End Sub

    Private Sub Radio1day_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Radio1day.CheckedChanged
        If Radio1day.Checked Then
            CheckTime.Text = "86400"
        End If
    End Sub

    ''' <summary>
    ''' A value that is not numeric, or is below 60, puts the focus back in the box. Any valid value
    ''' selects the custom radio, even one that equals a preset such as 600.
    ''' </summary>
    Private Sub CheckTime_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckTime.LostFocus
        If Not IsNumeric(CheckTime.Text) Then
            MsgBox("The value is incorrect", MsgBoxStyle.Exclamation, "Healthmonitor Interface")
            CheckTime.Focus()
            Return
        Else
            If CType(CheckTime.Text, Double) < 60 Then
                MsgBox("The value is incorrect, minimum time is 60 seconds", MsgBoxStyle.Exclamation, "Healthmonitor Interface")
                CheckTime.Focus()
                Return
            Else
                RadioCustomSeconds.Checked = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' ReadValues must run before SetValues so that the fields hold the stored values. If either
    ''' call throws, the error is logged and the controls keep their designer defaults.
    ''' </summary>
    Private Sub FrmConfigure_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim PlugExcept As Exception
        Try
            ReadValues()
            SetValues()
        Catch PlugExcept
            Log(PlugExcept.ToString)
        End Try
    End Sub

    Private Sub FrmConfigure_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim result As Integer
        ' Only Yes saves. Cancel, or values that cannot be retrieved, keeps the window open.
        result = MsgBox("Do you want to save parameters ?", MsgBoxStyle.YesNoCancel, "Healthmonitor")
        ' Answering No matches neither case, so the form closes without saving.
        Select Case result
            Case MsgBoxResult.Yes
                If RetrieveValues() Then
                    WriteValues()
                Else
                    e.Cancel = True
                End If
            Case MsgBoxResult.Cancel
                e.Cancel = True
        End Select
    End Sub

    ''' <summary>
    ''' If RetrieveValues fails, the form stays open and RetrieveValues has already shown the
    ''' message.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        If RetrieveValues() Then
            WriteValues()
            Me.Close()
        End If
    End Sub
    Private Sub TrackBar1_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TrackBar1.Scroll
        CheckCPUValue.Text = CType(TrackBar1.Value, String)
    End Sub

    ''' <summary>
    ''' This box accepts values above 0 and up to 100. The Integer conversion rounds fractional
    ''' input, so 50.6 moves the trackbar to 51.
    ''' </summary>
    Private Sub CheckCPUValue_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckCPUValue.LostFocus
        If Not IsNumeric(CheckCPUValue.Text) OrElse CType(CheckCPUValue.Text, Double) > 100 OrElse CType(CheckCPUValue.Text, Double) <= 0 Then
            MsgBox("The value is incorrect", MsgBoxStyle.Exclamation, "Healthmonitor Interface")
            CheckCPUValue.Focus()
            Return
        Else
            TrackBar1.Value = CType(CheckCPUValue.Text, Integer)
        End If
    End Sub

    ''' <summary>
    ''' Returns False when a conversion throws, such as a non-numeric CheckTime, or when the CPU value
    ''' is out of range. Fields assigned before that keep their new values.
    ''' </summary>
    Private Function RetrieveValues() As Boolean
        Try
            Hostname = TextBox1.Text
            CheckSeconds = CType(CheckTime.Text, Integer)
            CheckEnabled = CheckBox1.Checked
            LoggingEnabled = CheckBox2.Checked
            ' This check accepts 0 to 100 inclusive, so 0 passes here although the CPU box's
            ' LostFocus handler rejects it.
            If CType(CheckCPUValue.Text, Integer) > 100 Or CType(CheckCPUValue.Text, Integer) < 0 Then
                MsgBox("The Check CPU value is incorrect !", MsgBoxStyle.Exclamation, "Healthmonitor Interface")
                CheckCPUValue.Focus()
                Return False
            End If
            ' Having RadioButton33 checked, or none of the three, both give "Accurate".
            If RadioButton31.Checked Then
                CheckType = "Simple"
            ElseIf RadioButton32.Checked Then
                CheckType = "Medium"
            Else
                CheckType = "Accurate"
            End If
            ' The threshold is stored as a Double from the same text. For example, 90.5 passes the
            ' range check through its Integer conversion and is stored as 90.5.
            CheckThreshold = CType(CheckCPUValue.Text, Double)
            Return True
        Catch PlugExcept As Exception
            Log(PlugExcept.ToString)
            MsgBox("The value is incorrect", MsgBoxStyle.Exclamation, "Healthmonitor Interface")
            Return False
        End Try
    End Function

    Private Sub SetValues()
        Try
            Select Case CheckSeconds
                Case 600
                    Radio10minutes.Checked = True
                Case 1800
                    Radio30minutes.Checked = True
                Case 3600
                    Radio1hour.Checked = True
                Case 7200
                    Radio2hours.Checked = True
                Case 21600
                    Radio6hours.Checked = True
                Case 86400
                    Radio1day.Checked = True
                Case Else
                    RadioCustomSeconds.Checked = True
            End Select
            CheckTime.Text = CheckSeconds
            CheckBox1.Checked = CheckEnabled
            CheckBox2.Checked = LoggingEnabled
            TextBox1.Text = Hostname
            ' A threshold of 0 counts as unset and becomes 90, which is also the trackbar's
            ' starting position.
            If CheckThreshold = 0 Then CheckThreshold = 90
            CheckCPUValue.Text = CheckThreshold
            TrackBar1.Value = CheckThreshold
            ' A CheckType that matches no case leaves the designer's radio selection unchanged.
            Select Case CheckType
                Case "Simple"
                    RadioButton31.Checked = True
                Case "Medium"
                    RadioButton32.Checked = True
                Case "Accurate"
                    RadioButton33.Checked = True
            End Select
        Catch PlugExcept As Exception
            ' An exception stops the remaining assignments, so later controls keep their previous
            ' values.
            Log(PlugExcept.ToString)
        End Try
    End Sub
End Class
