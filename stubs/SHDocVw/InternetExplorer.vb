' STAND-IN for the Internet Explorer COM object (SHDocVw.InternetExplorer through IWebBrowserApp):
' there is no COM here, and a browser is the machine's own. A visible browser that navigates hands
' the address to the machine's opener (xdg-open) and records it in browser.log in the program's folder.

Public Interface IWebBrowserApp
    Property Visible As Boolean
    Sub Navigate(ByVal URL As String, Optional ByRef Flags As Object = Nothing, Optional ByRef TargetFrameName As Object = Nothing, Optional ByRef PostData As Object = Nothing, Optional ByRef Headers As Object = Nothing)
End Interface

Public Class InternetExplorer
    Implements IWebBrowserApp

    Public Property Visible As Boolean Implements IWebBrowserApp.Visible

    Public Sub Navigate(ByVal URL As String, Optional ByRef Flags As Object = Nothing, Optional ByRef TargetFrameName As Object = Nothing, Optional ByRef PostData As Object = Nothing, Optional ByRef Headers As Object = Nothing) Implements IWebBrowserApp.Navigate
        IO.File.AppendAllText(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "browser.log"), Now.ToString("s") & " " & URL & Environment.NewLine)
        If Not Visible Then Exit Sub
        Try
            Process.Start(New ProcessStartInfo("xdg-open", """" & URL & """") With {.UseShellExecute = False})
        Catch ex As ComponentModel.Win32Exception
            ' No opener on this machine: the address stays recorded only.
        End Try
    End Sub
End Class
