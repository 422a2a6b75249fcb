Module ProcessNotification

    ''' <summary>
    ''' Shows the check name and result in a message box.
    ''' </summary>
    Public Sub ProcessNotificationEngine(ByVal Result As String, ByVal CheckName As String, ByVal PreviousStatus As Boolean, ByRef LastNotification As Date, Optional ByVal DontEvaluatePreviousResult As Boolean = False)
        MsgBox(CheckName + " " + Result)
    End Sub
End Module
