''' <summary>
''' Shows a message box with the check name, a space and the numeric result, for example "Ping 2".
''' </summary>
Module ProcessNotification

    Public Sub ProcessNotificationEngine(ByVal Hostname As String, ByVal CheckName As String, ByVal Result As Integer, ByVal PreviousStatus As Integer, ByRef LastNotification As Date, ByVal MessageString As String, Optional ByVal DontEvaluatePreviousResult As Boolean = False)
        MsgBox(CheckName & " " & Result)
    End Sub
End Module
