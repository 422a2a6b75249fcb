' Checks a web service for a newer release and keeps the update settings, mostly proxy details, in
' the registry or in an XML block. Check calls ParseResult, which calls GetPage. GetPage builds a
' query from Release, the OS product name and a hashed machine ID, and sends it through the
' optional proxy. ParseResult then pulls out the ReleaseVersion, Details and URL nodes, and Check
' compares that version with ActualRelease. The private fields are shared by every path:
' ReadParameters, Import or the setters fill them, and GetPage, WriteParameters and Export read
' them.
Option Explicit On 

Imports System.Net
Imports System.Text
Imports Microsoft.Win32
Imports System.Security.Cryptography
Imports System.IO
Imports System.Xml

Public Class CheckForUpdate

    ''' <summary>
    ''' These defaults match LoadDefaultParameters. The five proxy fields only matter in GetPage,
    ''' which uses a proxy only when both address and port are non-blank after trimming.
    ''' </summary>
    Private _Enabled As Boolean = True
    ''' <summary>
    ''' The local version that Check compares against the server's ReleaseVersion; CompareVersions
    ''' expects dot-separated integers.
    ''' </summary>
    Private _ActualRelease As String = ""
    Private _ProxyAuthenticated As Boolean = False
    Private _ProxyAddress As String = ""
    Private _ProxyPort As String = ""
    Private _ProxyUser As String = ""
    Private _ProxyPassword As String = ""

    Public Sub Check(Optional ByVal AlwaysShowMessage As Boolean = True)
        Dim VersionNumber, Details, URL As String
        Dim VersionForm As VersionInfo

        Try
            ' When ParseResult returns False, it or GetPage has already shown a message, so
            ' nothing more is reported here.
            If ParseResult(VersionNumber, Details, URL) Then
                ' ParseResult sets a version of 0 on failure, and a server reply of 0 is ignored
                ' silently in the same way.
                If VersionNumber = "0" Then Exit Sub

                ' Zero or more means the local release is the same or newer; local 1.10 against
                ' server 1.9 gives 1, so the message path is taken.
                If CompareVersions(_ActualRelease, VersionNumber) >= 0 Then
                    If AlwaysShowMessage = True Then MsgBox("Your version is already updated", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "HealthMonitor")
                Else
                    ' The form is shown before its controls are filled, and the version number is
                    ' appended to whatever text the label already holds.
                    VersionForm = New VersionInfo
                    VersionForm.Show()
                    VersionForm.TextBox1.Text = Details
                    VersionForm.LinkLabel1.Text = URL
                    VersionForm.Version.Text &= VersionNumber
                End If
            End If
        Catch ex As Exception
            ' This also catches CompareVersions failures, such as a version part that is not a
            ' number.
            MsgBox(ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "HealthMonitor")
        End Try

    End Sub

    ''' <summary>
    ''' Compares dotted versions part by part as integers and pads the shorter one with zeros,
    ''' returning the sign of the first part that differs. For example, 2.0 against 2 gives 0, and
    ''' 1.2 against 1.10 compares 2 with 10 and returns -1. CInt throws on a part that is not a
    ''' number.
    ''' </summary>
    Private Function CompareVersions(ByVal a As String, ByVal b As String) As Integer
        Dim pa() As String = a.Split("."c)
        Dim pb() As String = b.Split("."c)
        Dim i As Integer

        For i = 0 To Math.Max(pa.Length, pb.Length) - 1
            Dim x As Integer = 0
            Dim y As Integer = 0
            If i < pa.Length Then x = CInt(pa(i))
            If i < pb.Length Then y = CInt(pb(i))
            If x <> y Then Return x.CompareTo(y)
        Next

        Return 0
    End Function

    ''' <summary>
    ''' Opens the proxy form filled with the current settings; nothing here copies edits back into
    ''' the fields.
    ''' </summary>
    Public Sub ConfigureProxy()
        Dim ProxyCfg As New ProxyCfg()

        ProxyCfg.Show()
        ProxyCfg.Address.Text = _ProxyAddress
        ProxyCfg.Port.Text = _ProxyPort
        ProxyCfg.Username.Text = _ProxyUser
        ProxyCfg.Password.Text = _ProxyPassword
        ProxyCfg.CheckBox1.Checked = _ProxyAuthenticated
    End Sub

    Public Sub LoadDefaultParameters()

        _Enabled = True
        _ActualRelease = ""
        _ProxyAuthenticated = False
        _ProxyAddress = ""
        _ProxyPort = ""
        _ProxyUser = ""
        _ProxyPassword = ""

    End Sub

    ''' <summary>
    ''' Reads each setting in turn and stops at the first failed read, so fields read earlier may
    ''' already hold registry values when False is returned.
    ''' </summary>
    Public Function ReadParameters() As Boolean

      If Not (ReadValue("HKLM\SOFTWARE\HealthMonitor\Update\Enabled", _Enabled)) Then Return False

      If Not (ReadValue("HKLM\SOFTWARE\HealthMonitor\Update\ProxyAuthenticated", _ProxyAuthenticated)) Then Return False
      If Not (ReadValue("HKLM\SOFTWARE\HealthMonitor\Update\ProxyAddress", _ProxyAddress)) Then Return False
      If Not (ReadValue("HKLM\SOFTWARE\HealthMonitor\Update\ProxyPort", _ProxyPort)) Then Return False
      If Not (ReadValue("HKLM\SOFTWARE\HealthMonitor\Update\ProxyUser", _ProxyUser)) Then Return False
      If Not (ReadValue("HKLM\SOFTWARE\HealthMonitor\Update\ProxyPassword", _ProxyPassword)) Then Return False

      Return True
    End Function

    Public Function WriteParameters() As Boolean

      ' Stops at the first failed write, like ReadParameters, and uses the same registry keys that
      ' ReadParameters reads.
      If Not (WriteStringValue("HKLM\SOFTWARE\HealthMonitor\Update\Enabled", _Enabled)) Then Return False
      If Not (WriteStringValue("HKLM\SOFTWARE\HealthMonitor\Update\ProxyAddress", _ProxyAddress)) Then Return False
      If Not (WriteStringValue("HKLM\SOFTWARE\HealthMonitor\Update\ProxyPort", _ProxyPort)) Then Return False
      If Not (WriteStringValue("HKLM\SOFTWARE\HealthMonitor\Update\ProxyUser", _ProxyUser)) Then Return False
      If Not (WriteStringValue("HKLM\SOFTWARE\HealthMonitor\Update\ProxyPassword", _ProxyPassword)) Then Return False
      If Not (WriteStringValue("HKLM\SOFTWARE\HealthMonitor\Update\ProxyAuthenticated", _ProxyAuthenticated)) Then Return False

      Return True
    End Function

    Property Enabled() As Boolean
        Get
            Return _Enabled
        End Get
        Set(ByVal Value As Boolean)
            _Enabled = Value
        End Set
    End Property

    Property ActualRelease() As String
        Get
            Return _ActualRelease
        End Get
        Set(ByVal Value As String)
            _ActualRelease = Value
        End Set
    End Property

    Public Function ImportParameters(ByVal FileName As String, _
                                     Optional ByVal Simulate As Boolean = False _
                                     ) As Boolean
        Dim result As Boolean

        result = Me.Import(FileName, Simulate)

        ' Settings are written to the registry only after a real import that passed validation; a
        ' simulated import only reports whether the file is complete.
        If Simulate = False And result = True Then
            Me.WriteParameters()
        End If

        Return result
    End Function

    Public Function ExportParameters() As XmlElement
        Return Me.Export()
    End Function

    ''' <summary>
    ''' Returns the reply body decoded as UTF-8. On any failure, including CInt rejecting a port
    ''' that is not a number, it shows a message, logs the exception with the URL and returns the
    ''' literal Connection failed. ParseResult tests for that exact text, so both strings must stay
    ''' identical.
    ''' </summary>
    Private Function GetPage() As String

        Dim page As String
        Dim request As WebRequest
        Dim response As WebResponse
        Dim reader As StreamReader
        Dim proxy As WebProxy
        Dim credential As NetworkCredential

        Try
            page = "https://updates.example/cgi-bin/lastrelease.cgi?version=" & Release & _
                            "&OS=" & GetOSVersion() & _
                            "&ID=" & GetUniqueID()
            request = WebRequest.Create(page)

            If Trim(_ProxyAddress) <> "" And Trim(_ProxyPort) <> "" Then
                proxy = New WebProxy(_ProxyAddress, CInt(_ProxyPort))
                request.Proxy = proxy

                If _ProxyAuthenticated = True Then
                    credential = New NetworkCredential(_ProxyUser, _ProxyPassword)
                    request.Proxy.Credentials = credential
                End If
            End If

            response = request.GetResponse()
            reader = New StreamReader(response.GetResponseStream, System.Text.Encoding.UTF8)

            page = reader.ReadToEnd()

        Catch ex As Exception
            MsgBox("Failed to retrieve new version information, check your network connection...", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "HealthMonitor")

            Logging.TextFileLogging(ex.ToString & vbNewLine & "URL: " & page)

            page = "Connection failed"
        Finally
            ' Reader and response are closed whether or not the request succeeded; each is checked
            ' for Nothing because the failure may come before it is assigned.
            If Not reader Is Nothing Then reader.Close()
            If Not response Is Nothing Then response.Close()
        End Try

        Return page
    End Function

    ''' <summary>
    ''' Builds an identifier from the install date followed by the host name. The SHA-1 hash of
    ''' their ASCII bytes is Base64-encoded, then that Base64 text is Base64-encoded a second time.
    ''' The same two registry values always give the same ID.
    ''' </summary>
    Private Function GetUniqueID() As String

        Dim installEnv As String = ""
        Dim strHostName As String = ""
        Dim enc As ASCIIEncoding
        Dim b() As [Byte]
        Dim hash As SHA1Managed = New SHA1Managed

        ReadValue("HKLM\SOFTWARE\Microsoft\Windows NT\CurrentVersion\InstallDate", installEnv)
        ReadValue("HKLM\SYSTEM\CurrentControlSet\Control\ComputerName\ActiveComputerName\ComputerName", strHostName)

        installEnv += strHostName

        installEnv = Convert.ToBase64String(hash.ComputeHash(Encoding.ASCII.GetBytes(installEnv)))

        enc = New ASCIIEncoding()
        b = enc.GetBytes(installEnv)
        installEnv = Convert.ToBase64String(b)

        Return installEnv
    End Function

    Private Function GetOSVersion() As String
        ' osname starts as N/A, and whatever ReadValue leaves in it is returned.
        Dim osname As String = "N/A"

        ReadValue("HKLM\SOFTWARE\Microsoft\Windows NT\CurrentVersion\ProductName", osname)

        Return osname
    End Function

    ''' <summary>
    ''' Results come back through the ByRef parameters. VersionNumber is set to 0 on every failure
    ''' path, so Check can tell that nothing usable arrived.
    ''' </summary>
    Private Function ParseResult(ByRef VersionNumber As String, ByRef Details As String, ByRef URL As String) As Boolean
        Dim result As String
        Dim xml As New XmlDocument
        Dim node As XmlNode

        Try
            result = GetPage()

            If result = "Connection failed" Then
                VersionNumber = "0"
                Return False
            End If

            ' Keeps the text from the first <?xml onward. InStr counts from 1, so with a match at
            ' position 13 in a 60-character reply, Right keeps 60 - 13 + 1 = 48 characters.
            result = Microsoft.VisualBasic.Right(result, Len(result) - InStr(result, "<?xml") + 1)
            ' Cuts off the closing HTML tags. If that marker is missing, Left receives -1 and
            ' throws, and the Catch reports it.
            result = Microsoft.VisualBasic.Left(result, InStr(result, "</BODY></HTML>") - 1)

            xml.LoadXml(result)

            ' A missing node makes SelectSingleNode return Nothing, so reading InnerText throws
            ' into the Catch.
            node = xml.SelectSingleNode("//ReleaseVersion")
            VersionNumber = node.InnerText

            node = xml.SelectSingleNode("//Details")
            ' Each ^ in Details becomes a line break for the form's text box.
            Details = node.InnerText().Replace("^", vbNewLine)

            node = xml.SelectSingleNode("//URL")
            URL = node.InnerText

            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly Or MsgBoxStyle.Exclamation, "HealthMonitor")

            VersionNumber = "0"
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Checks that all six settings are present before changing any field, and an **Error** result
    ''' counts as missing. A file that lacks one leaves every setting untouched, and the function
    ''' returns False.
    ''' </summary>
    Private Function Import(ByVal FileName As String, _
                            Optional ByVal Simulate As Boolean = False _
                            ) As Boolean
        Dim xml As XmlDocument
        Dim node As String
        Dim strError As Boolean = False

        Try
            xml = New XmlDocument()
            xml.Load(FileName)

            node = SearchParameter(xml, "CheckForUpdate/Enabled")
            If node = "**Error**" Then
                strError = True
            End If

            node = SearchParameter(xml, "CheckForUpdate/ProxyAuthenticated")
            If node = "**Error**" Then
                strError = True
            End If

            node = SearchParameter(xml, "CheckForUpdate/ProxyAddress")
            If node = "**Error**" Then
                strError = True
            End If

            node = SearchParameter(xml, "CheckForUpdate/ProxyPort")
            If node = "**Error**" Then
                strError = True
            End If

            node = SearchParameter(xml, "CheckForUpdate/ProxyUser")
            If node = "**Error**" Then
                strError = True
            End If

            node = SearchParameter(xml, "CheckForUpdate/ProxyPassword")
            If node = "**Error**" Then
                strError = True
            End If

            ' Values are read a second time only when applying them. CBool throws on text that is
            ' not a boolean; the Catch then shows it, and the function returns the default False.
            If Simulate = False And strError = False Then

                _Enabled = CBool(SearchParameter(xml, "CheckForUpdate/Enabled"))
                _ProxyAuthenticated = CBool(SearchParameter(xml, "CheckForUpdate/ProxyAuthenticated"))
                _ProxyAddress = SearchParameter(xml, "CheckForUpdate/ProxyAddress")
                _ProxyPort = SearchParameter(xml, "CheckForUpdate/ProxyPort")
                _ProxyUser = SearchParameter(xml, "CheckForUpdate/ProxyUser")
                _ProxyPassword = SearchParameter(xml, "CheckForUpdate/ProxyPassword")

            End If

            Return Not (strError)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Function

    ''' <summary>
    ''' Builds a CheckForUpdate element with one child per setting, including the stored proxy
    ''' password. The element belongs to a new XmlDocument but is never appended to it, so a caller
    ''' must import it before placing it in another document. After an exception the function
    ''' returns Nothing.
    ''' </summary>
    Private Function Export() As XmlElement
        Dim xmlDoc As XmlDocument
        Dim rootnode As XmlElement

        Try
            xmlDoc = New XmlDocument()

            rootnode = xmlDoc.CreateElement("CheckForUpdate")

            CreateAppendElement(rootnode, "Enabled", _Enabled)
            CreateAppendElement(rootnode, "ProxyAuthenticated", _ProxyAuthenticated)
            CreateAppendElement(rootnode, "ProxyAddress", _ProxyAddress)
            CreateAppendElement(rootnode, "ProxyPort", _ProxyPort)
            CreateAppendElement(rootnode, "ProxyUser", _ProxyUser)
            CreateAppendElement(rootnode, "ProxyPassword", _ProxyPassword)

            Return rootnode
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Function

End Class
