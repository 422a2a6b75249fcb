Imports System.Data.SqlClient
Imports System.Reflection
Imports DBLogging

''' <summary>
''' Starts the SQL Server stand-in (stubs/TdsServer/tds_server.py) on a free 127.0.0.1 port with
''' one database, HealthMonitor; it stops itself after five minutes if the tests do not end it.
''' </summary>
Public Class TdsStandIn
    Implements IDisposable

    Public ReadOnly Server As Diagnostics.Process
    Public ReadOnly Name As String

    Public Sub New()
        Dim dir As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        Do Until IO.File.Exists(IO.Path.Combine(dir.FullName, "stubs/TdsServer/tds_server.py"))
            dir = dir.Parent
        Loop
        Dim info As New Diagnostics.ProcessStartInfo("python3", """" & IO.Path.Combine(dir.FullName, "stubs/TdsServer/tds_server.py") & """ --timeout 300 --db HealthMonitor")
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        Server = Diagnostics.Process.Start(info)
        Name = "127.0.0.1," & Server.StandardOutput.ReadLine().Split(":"c)(1)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Server.HasExited Then Server.Kill()
    End Sub
End Class

Public Class DBLoggingTests
    Implements IClassFixture(Of TdsStandIn)

    Private ReadOnly StandIn As TdsStandIn
    ' Made before the settings below: New MSSQL reads the saved settings over them.
    Private ReadOnly Logger As New MSSQL()

    Public Sub New(ByVal StandIn As TdsStandIn)
        Me.StandIn = StandIn
        MSSQL_Private.StopConn()
        MSSQL_Private.Priv_SQLServerName = StandIn.Name
        MSSQL_Private.Priv_Database = "HealthMonitor"
        MSSQL_Private.Priv_Login = "sa"
        MSSQL_Private.Priv_Password = "pw"
        MSSQL_Private.Priv_UseIntegratedSecurity = False
        MSSQL_Private.Priv_StayConnected = True
    End Sub

    ' Reads a check's table back from the stand-in: HostName|Result|MessageString per row, in ID order.
    Private Function Rows(ByVal CheckName As String) As List(Of String)
        Dim found As New List(Of String)
        Using conn As New SqlConnection("Data Source=" & StandIn.Name & ";User Id=sa;Password=pw")
            conn.Open()
            Using reader As SqlDataReader = New SqlCommand("SELECT [ID], [HostName], [Result], [MessageString] FROM [HealthMonitor].[dbo].[" & CheckName & "]", conn).ExecuteReader()
                While reader.Read()
                    Assert.Equal(found.Count + 1, reader.GetInt32(0))
                    found.Add(reader.GetString(1) & "|" & reader.GetInt32(2) & "|" & reader.GetString(3))
                End While
            End Using
        End Using
        Return found
    End Function

    Private Shared Function PrivateMember(ByVal Name As String) As MemberInfo
        Return GetType(MSSQL).Assembly.GetType("DBLogging.MSSQL_Private").GetMember(Name, BindingFlags.NonPublic Or BindingFlags.Static)(0)
    End Function

    <Fact>
    Public Sub TestConnectionWithExistingDatabaseSucceeds()
        Assert.Equal("Test connection completed succesfully", MSSQL_Private.TestConnection())
        ' with integrated security no login is asked for: the connection is tried (and fails here,
        ' where no Kerberos sign-in is to be had)
        MSSQL_Private.Priv_UseIntegratedSecurity = True
        MSSQL_Private.Priv_Login = ""
        Assert.Equal("Connection failed", MSSQL_Private.TestConnection())
    End Sub

    ' TestConnection offers CREATE DATABASE (a message box) when CheckDBExistance gives False.
    <Fact>
    Public Sub MissingDatabaseIsReportedMissing()
        MSSQL_Private.Priv_Database = "NoSuchDatabase"
        Using conn As New SqlConnection("Data Source=" & StandIn.Name & ";User Id=sa;Password=pw")
            conn.Open()
            Assert.False(DirectCast(PrivateMember("CheckDBExistance"), MethodInfo).Invoke(Nothing, {conn}))
        End Using
    End Sub

    <Fact>
    Public Sub WrongServerNameGivesConnectionFailed()
        MSSQL_Private.Priv_SQLServerName = "127.0.0.1,1"
        Assert.Equal("Connection failed", MSSQL_Private.TestConnection())
    End Sub

    <Fact>
    Public Sub SecondLogLandsInTableCreatedByFirst()
        Logger.Log("host1", "Disk", 0, "ok")
        Logger.Log("host2", "Disk", 1, "it's full")
        Assert.Equal({"host1|0|ok", "host2|1|its full"}, Rows("Disk"))
    End Sub

    <Fact>
    Public Sub ConnectionIsClosedAfterLogWithoutStayConnected()
        MSSQL_Private.Priv_StayConnected = False
        Logger.Log("host1", "Memory", 1, "low")
        Assert.Equal(Data.ConnectionState.Closed, DirectCast(DirectCast(PrivateMember("SQLConn"), FieldInfo).GetValue(Nothing), SqlConnection).State)
        Assert.Equal({"host1|1|low"}, Rows("Memory"))
    End Sub
End Class
