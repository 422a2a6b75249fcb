' Writes health-check results to SQL Server, one table per check name, with settings kept in
' module-level fields shared by every MSSQL instance. The MSSQL class is a thin front end: its
' constructor loads settings from the registry, ImportParameters and ExportParameters move them to
' and from XML, and Log forwards to ExecuteLog. ExecuteLog opens the shared connection on demand
' and creates a missing table on the first insert for a check. With Option Strict Off, the Boolean
' settings pass through strings ("True"/"False") when they are read, written or imported.
Option Strict Off

Public Class MSSQL
    Public Sub New()
        ' A failed read only forces Enabled off. Any settings read before the failure keep their
        ' new values, and the rest keep their defaults.
        If ReadValues() = False Then
            Enabled = False
        End If
    End Sub

    Public Sub Configure()
        Dim configform As New MSSQLForm
        configform.ShowDialog()
    End Sub

    ''' <summary>
    ''' Log does not check Enabled itself, so calling it on a disabled instance still attempts the
    ''' insert.
    ''' </summary>
    Public Sub Log(ByVal Hostname As String, ByVal CheckName As String, ByVal Result As Integer, ByVal MessageString As String)
        ExecuteLog(Hostname, CheckName, Result, MessageString)
    End Sub

    Public Function ImportParameters(ByVal FileName As String, Optional ByVal Simulate As Boolean = False) As Boolean
        ImportParameters = Import(FileName, Simulate)
        ' The registry is written only after a real import succeeds. A simulated import, or one
        ' with any missing element, leaves the stored settings untouched.
        If Not Simulate And ImportParameters Then WriteValues()
    End Function

    Public Function ExportParameters() As System.Xml.XmlElement
        Return Export()
    End Function

    ''' <summary>
    ''' Backed by the shared module field, so setting it on one instance affects every instance and
    ''' the logging code.
    ''' </summary>
    Public Property Enabled() As Boolean
        Get
            Return Priv_Enabled
        End Get
        Set(ByVal Value As Boolean)
            Priv_Enabled = Value
        End Set
    End Property
End Class

Module MSSQL_Private
    Public Priv_SQLServerName As String = ""
    Public Priv_Database As String = ""
    Public Priv_Login As String = ""
    Public Priv_Password As String = ""
    Public Priv_UseIntegratedSecurity As Boolean = False
    Public Priv_StayConnected As Boolean = True
    Public Priv_Enabled As Boolean = False

    ''' <summary>
    ''' The single connection shared by every ExecuteLog call. It is opened lazily and stays open
    ''' between logs when StayConnected is True.
    ''' </summary>
    Private SQLConn As New SqlClient.SqlConnection
    ''' <summary>
    ''' Receives exception text from several handlers but is never read here.
    ''' </summary>
    Private LastLog As String = ""

    Public Function ReadValues() As Boolean
        Dim tmpvalue As String
        Dim tmpresult As Boolean

        Try
            tmpvalue = Priv_Enabled
            ' Enabled is read through a String holder because ReadValue takes a String ByRef. The
            ' result is converted back to Boolean on the next line.
            tmpresult = ReadValue("HKLM\SOFTWARE\HealthMonitor\DBLogging\MSSQL\Enabled", tmpvalue)
            Priv_Enabled = tmpvalue
            ' Reading stops at the first missing value, so the order of these reads decides which
            ' fields get refreshed before a failure.
            If Not tmpresult Then
                Return False
            End If

            tmpresult = ReadValue("HKLM\SOFTWARE\HealthMonitor\DBLogging\MSSQL\SQLServerName", Priv_SQLServerName)
            If Not tmpresult Then Return False

            tmpresult = ReadValue("HKLM\SOFTWARE\HealthMonitor\DBLogging\MSSQL\Database", Priv_Database)
            If Not tmpresult Then Return False

            tmpresult = ReadValue("HKLM\SOFTWARE\HealthMonitor\DBLogging\MSSQL\Login", Priv_Login)
            If Not tmpresult Then Return False

            tmpresult = ReadValue("HKLM\SOFTWARE\HealthMonitor\DBLogging\MSSQL\Password", Priv_Password)
            If Not tmpresult Then Return False

            tmpresult = ReadValue("HKLM\SOFTWARE\HealthMonitor\DBLogging\MSSQL\UseIntegratedSecurity", Priv_UseIntegratedSecurity)
            If Not tmpresult Then Return False

            tmpresult = ReadValue("HKLM\SOFTWARE\HealthMonitor\DBLogging\MSSQL\StayConnected", Priv_StayConnected)
            If Not tmpresult Then Return False


            Return True
        Catch ex As Exception
            TextFileLogging(ex.ToString)
            Return False
        End Try
    End Function

    Public Function WriteValues() As Boolean
        Try
            ' Booleans are stored as REG_SZ "True"/"False" strings through the implicit conversion
            ' to WriteStringValue's String parameter. ReadValues converts them back.
            If WriteStringValue("HKLM\SOFTWARE\HealthMonitor\DBLogging\MSSQL\Enabled", Priv_Enabled) = False Then Return False
            If WriteStringValue("HKLM\SOFTWARE\HealthMonitor\DBLogging\MSSQL\SQLServerName", Priv_SQLServerName) = False Then Return False
            If WriteStringValue("HKLM\SOFTWARE\HealthMonitor\DBLogging\MSSQL\Database", Priv_Database) = False Then Return False
            If WriteStringValue("HKLM\SOFTWARE\HealthMonitor\DBLogging\MSSQL\Login", Priv_Login) = False Then Return False
            If WriteStringValue("HKLM\SOFTWARE\HealthMonitor\DBLogging\MSSQL\Password", Priv_Password) = False Then Return False
            If WriteStringValue("HKLM\SOFTWARE\HealthMonitor\DBLogging\MSSQL\UseIntegratedSecurity", Priv_UseIntegratedSecurity) = False Then Return False
            If WriteStringValue("HKLM\SOFTWARE\HealthMonitor\DBLogging\MSSQL\StayConnected", Priv_StayConnected) = False Then Return False
            Return True
        Catch ex As Exception
            TextFileLogging(ex.ToString)
            Return False
        End Try
    End Function

    Public Function Import(ByVal FileName As String, Optional ByVal Simulate As Boolean = False) As Boolean
        'Imports parameters from FileName file, simulating or not
        Dim tmpstring As String
        Dim ErrorOccurred As Boolean
        Try
            Dim doc As New System.Xml.XmlDocument
            doc.Load(FileName)

            ErrorOccurred = False
            ' The first pass only checks that all seven elements exist; it assigns nothing.
            ' SearchParameter returns "**Error**" for a missing element, so one missing setting
            ' blocks the whole import.
            tmpstring = SearchParameter(doc, "Enabled")
            If tmpstring = "**Error**" Then
                ErrorOccurred = True
            End If

            tmpstring = SearchParameter(doc, "SQLServerName")
            If tmpstring = "**Error**" Then
                ErrorOccurred = True
            End If

            tmpstring = SearchParameter(doc, "Database")
            If tmpstring = "**Error**" Then
                ErrorOccurred = True
            End If

            tmpstring = SearchParameter(doc, "Login")
            If tmpstring = "**Error**" Then
                ErrorOccurred = True
            End If

            tmpstring = SearchParameter(doc, "Password")
            If tmpstring = "**Error**" Then
                ErrorOccurred = True
            End If

            tmpstring = SearchParameter(doc, "UseIntegratedSecurity")
            If tmpstring = "**Error**" Then
                ErrorOccurred = True
            End If

            tmpstring = SearchParameter(doc, "StayConnected")
            If tmpstring = "**Error**" Then
                ErrorOccurred = True
            End If

            ' The second pass assigns the values. Boolean fields accept the text through implicit
            ' conversion, so text such as "yes" throws and lands in the Catch.
            If Not Simulate And Not ErrorOccurred Then
                Priv_Enabled = SearchParameter(doc, "Enabled")
                Priv_SQLServerName = SearchParameter(doc, "SQLServerName")
                Priv_Database = SearchParameter(doc, "Database")
                Priv_Login = SearchParameter(doc, "Login")
                Priv_Password = SearchParameter(doc, "Password")
                Priv_UseIntegratedSecurity = SearchParameter(doc, "UseIntegratedSecurity")
                Priv_StayConnected = SearchParameter(doc, "StayConnected")
            End If

            Import = Not ErrorOccurred
        Catch ex As Exception
            ' After an exception, Import is never assigned and returns False.
            MsgBox(ex.ToString)
        End Try
    End Function

    Public Function Export() As System.Xml.XmlElement
        'Exports parameters
        Try
            Dim doc As New System.Xml.XmlDocument
            Dim parent As System.Xml.XmlElement
            ' The element is created by a throwaway XmlDocument and never attached to it. A caller
            ' that wants it in another document must import it there first.
            parent = doc.CreateElement("MSSQL")
            CreateAppendElement(parent, "Enabled", Priv_Enabled)
            CreateAppendElement(parent, "SQLServerName", Priv_SQLServerName)
            CreateAppendElement(parent, "Database", Priv_Database)
            CreateAppendElement(parent, "Login", Priv_Login)
            CreateAppendElement(parent, "Password", Priv_Password)
            CreateAppendElement(parent, "UseIntegratedSecurity", Priv_UseIntegratedSecurity)
            CreateAppendElement(parent, "StayConnected", Priv_StayConnected)
            Return parent
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Function

    Private Sub CreateDB(ByVal SQLConn As System.Data.SqlClient.SqlConnection, ByVal database_name As String)
        ' Doubling "]" keeps the name inside the bracket quoting. For example, a]b becomes [a]]b].
        Dim SqlQuery As String = "CREATE DATABASE [" & Replace(database_name, "]", "]]") & "]"
        Dim SqlCmd As New System.Data.SqlClient.SqlCommand(SqlQuery, SQLConn)

        Try
            SqlCmd.ExecuteNonQuery()
            MsgBox("Database created succesfully !", MsgBoxStyle.Information, "HealthMonitor")
        Catch ex As System.Data.SqlClient.SqlException
            MsgBox("Create Database fail" & ControlChars.CrLf & ex.Message, MsgBoxStyle.Critical, "HealthMonitor Interface")
            LastLog = ex.ToString
        End Try
    End Sub

    ''' <summary>
    ''' Creates the per-check table on the given connection, opening it if needed. The columns match
    ''' what ExecuteLog inserts, with lengths 64 and 255 that mirror ExecuteLog's limits.
    ''' </summary>
    Private Sub CreateTableSchema(ByVal SQLConn As System.Data.SqlClient.SqlConnection, ByVal table_name As String)
        Dim SqlQuery As String
        Dim SqlCmd As New System.Data.SqlClient.SqlCommand

        If SQLConn.State <> ConnectionState.Open Then SQLConn.Open()
        SqlQuery = "USE [" & Replace(Priv_Database, "]", "]]") & "]"

        Try
            SqlCmd.Connection = SQLConn
            SqlCmd.CommandText = SqlQuery
            SqlCmd.ExecuteNonQuery()
        Catch ex As System.Data.SqlClient.SqlException
            ' A failed USE is only logged. The CREATE TABLE below still runs, in whatever database
            ' the connection is currently using.
            TextFileLogging("Use database fail" & ControlChars.CrLf & ex.Message)
            LastLog = ex.ToString
        End Try

        SqlQuery = "CREATE TABLE [dbo].[" & Replace(table_name, "]", "]]") & "] ( [ID] [int] IDENTITY (1, 1) NOT NULL , [HostName] [nvarchar] (64) NOT NULL , [Result] [int] NOT NULL , [MessageString] [nvarchar] (255) NULL , [CheckDate] [datetime] NOT NULL ) ON [PRIMARY]"

        Try
            SqlCmd.Connection = SQLConn
            SqlCmd.CommandText = SqlQuery
            SqlCmd.ExecuteNonQuery()
        Catch ex As System.Data.SqlClient.SqlException
            TextFileLogging("Failed to create DB Structure" & ControlChars.CrLf & ex.Message)
            LastLog = ex.ToString
        End Try
    End Sub

    Private Function CheckDBExistance(ByVal SQLConn As System.Data.SqlClient.SqlConnection) As Boolean
        Dim SqlCmd As New System.Data.SqlClient.SqlCommand
        Dim SqlQuery As String

        If Priv_Database = "" Then
            MsgBox("Missing database name")
            Return False
        End If

        Try
            ' USE throws if the database is missing or inaccessible. In that case the connection
            ' is not closed, so TestConnection can still run CreateDB on it.
            SqlQuery = "USE [" & Replace(Priv_Database, "]", "]]") & "]"
            SqlCmd.Connection = SQLConn
            SqlCmd.CommandText = SqlQuery
            If SqlCmd.ExecuteNonQuery() <> 1 Then
            End If
            ' The connection is closed only on success.
            SQLConn.Close()

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds a connection string without a database name. The database is selected later by USE or
    ''' by the three-part name in the INSERT. For example, server db1 with login hm and password x
    ''' gives "Data Source=db1;User Id=hm;Password=x". With integrated security, Login and Password
    ''' are ignored.
    ''' </summary>
    Private Function ConnectionString() As String
        'This function is used to format connection string
        Dim tmpstring As String

        If Priv_SQLServerName = "" Then
            ' Returns a message instead of a connection string. StartConn hands it to the
            ' connection, and the resulting failure is caught and logged there.
            ConnectionString = "Missing SQLServerName"
            Exit Function
        End If

        If Priv_UseIntegratedSecurity = True Then : tmpstring = "Data Source=%sqlservername%;Integrated Security=SSPI"
        ElseIf Priv_Login = "" Then
            ConnectionString = "Missing Login"
            Exit Function
        ElseIf Priv_UseIntegratedSecurity = False Then : tmpstring = "Data Source=%sqlservername%;User Id=%user%;Password=%password%"
        End If

        tmpstring = Replace(tmpstring, "%sqlservername%", Priv_SQLServerName)
        tmpstring = Replace(tmpstring, "%user%", Priv_Login)
        tmpstring = Replace(tmpstring, "%password%", Priv_Password)

        Return tmpstring
    End Function

    ''' <summary>
    ''' Returns a status message rather than throwing. It uses its own connection, so the shared
    ''' SQLConn is not affected.
    ''' </summary>
    Public Function TestConnection() As String
        Dim Conn As New System.Data.SqlClient.SqlConnection
        Dim mystring As String

        Try
            ' Login is required only without integrated security, as in ConnectionString.
            If Priv_SQLServerName = "" Or (Priv_Login = "" And Priv_UseIntegratedSecurity = False) Then
                TestConnection = "Missing parameters"
                Exit Function
            End If

            mystring = ConnectionString()
            Conn.ConnectionString = mystring
            Conn.Open()

            If CheckDBExistance(Conn) = False Then
                ' When the user chooses Yes, the success message is returned after CreateDB, even
                ' if CreateDB reported a failure.
                If MsgBox("Database doesn't exist, do you want to create it now ?", MsgBoxStyle.YesNo, "HealthMonitor") = MsgBoxResult.Yes Then
                    CreateDB(Conn, Priv_Database)
                    Conn.Close()
                    Return "Test connection completed succesfully"
                End If
                Conn.Close()
                Return "Database doesn't exist"
            End If
            Return "Test connection completed succesfully"
        Catch ex As System.Data.SqlClient.SqlException
            LastLog = ex.ToString
            Return "Connection failed"
        End Try
    End Function

    Public Sub StartConn()
        'This function is used to establish a new DB connection
        Try
            ' Any failure here is logged and leaves SQLConn closed. The INSERT in ExecuteLog then
            ' throws and is logged by its outer handler.
            SQLConn.ConnectionString = ConnectionString()
            SQLConn.Open()
        Catch ex As Exception
            TextFileLogging(ex.ToString)
            LastLog = ex.ToString
        End Try
    End Sub

    Public Sub StopConn()
        'This function is used to close an open DB connection
        Try
            If SQLConn.State = ConnectionState.Open Then SQLConn.Close()
        Catch ex As Exception
            TextFileLogging(ex.ToString)
            LastLog = ex.ToString
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one row into the table named by CheckName in the configured database. A row holds
    ''' Hostname, Result, MessageString and the server time from GETDATE(). Invalid input is logged
    ''' to the text file and skipped instead of raising an error.
    ''' </summary>
    Public Sub ExecuteLog(ByVal Hostname As String, ByVal CheckName As String, ByVal Result As Integer, ByVal MessageString As String)
        Dim SqlString As String = ""
        Dim SqlCmd As New System.Data.SqlClient.SqlCommand

        Try


            'Test parameters
            If Hostname = "" Or Len(Hostname) > 64 Then
                TextFileLogging("HostName parameter is invalid")
                Exit Sub
            Else
                Hostname = Replace(Hostname, "'", "")
            End If

            ' CheckName becomes a table name, so it is limited to 25 characters without quote, #,
            ' space, * or semicolon. Under Option Strict Off, any nonzero InStr position makes the
            ' condition true.
            If CheckName = "" Or Len(CheckName) > 25 Or InStr(CheckName, "'") Or InStr(CheckName, "#") Or InStr(CheckName, " ") Or InStr(CheckName, "*") Or InStr(CheckName, ";") Then
                TextFileLogging("CheckName parameter is invalid")
                Exit Sub
            End If

            ' The message is cut to the 255 characters of the MessageString column instead of
            ' being rejected.
            If Len(MessageString) > 255 Then
                MessageString = Left(MessageString, 255)
            End If

            MessageString = Replace(MessageString, "'", "")

            'DB Connection
            SqlString = "INSERT INTO [" & Replace(Priv_Database, "]", "]]") & "].[dbo].[" & Replace(CheckName, "]", "]]") & "]([HostName], [Result], [MessageString], [CheckDate]) VALUES(@HostName, @Result, @MessageString,  GETDATE() )"

            ' Opens the shared connection when the previous call closed it or it was never opened.
            If SQLConn.State <> ConnectionState.Open Then StartConn()

            SqlCmd.Connection = SQLConn
            SqlCmd.CommandText = SqlString
            SqlCmd.Parameters.AddWithValue("@HostName", Hostname)
            SqlCmd.Parameters.AddWithValue("@Result", Result)
            SqlCmd.Parameters.AddWithValue("@MessageString", If(MessageString, ""))
            Try
                SqlCmd.ExecuteNonQuery()
            Catch ex As System.Data.SqlClient.SqlException
                Select Case ex.Number
                    ' 208 is SQL Server's "invalid object name" error, which here means the
                    ' check's table does not exist yet. The table is created and the same command,
                    ' with its parameters still attached, is run once more. A second failure is
                    ' silently dropped.
                    Case 208
                        CreateTableSchema(SQLConn, CheckName)

                        If SqlString <> "" Then
                            Try
                                SqlCmd.CommandText = SqlString
                                SqlCmd.ExecuteNonQuery()
                            Catch ex2 As Exception
                            End Try
                        End If
                    ' The log text treats error 913 as a missing database. No attempt is made to
                    ' create the database here.
                    Case 913
                        TextFileLogging("Failed to log, DB doesn't exist")
                    Case Else
                        TextFileLogging(ex.ToString)
                End Select
            End Try

            ' With StayConnected False, the connection is closed after every log, and the next
            ' call reopens it through StartConn.
            If Not Priv_StayConnected Then
                SQLConn.Close()
            End If
        Catch ex As Exception
            TextFileLogging(ex.ToString)
            LastLog = ex.ToString
        End Try
    End Sub
End Module
