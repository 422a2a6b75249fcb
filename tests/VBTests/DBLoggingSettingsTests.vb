Imports DBLogging

Public Class DBLoggingSettingsTests

    Private Shared Sub SetFields(ByVal Server As String, ByVal Database As String, ByVal StayConnected As Boolean)
        MSSQL_Private.Priv_Enabled = True
        MSSQL_Private.Priv_SQLServerName = Server
        MSSQL_Private.Priv_Database = Database
        MSSQL_Private.Priv_Login = "sa"
        MSSQL_Private.Priv_Password = "pw"
        MSSQL_Private.Priv_UseIntegratedSecurity = False
        MSSQL_Private.Priv_StayConnected = StayConnected
    End Sub

    <Fact>
    Public Sub ExportThenImportRestoresSettingsAndWritesRegistry()
        Dim settings As New MSSQL()
        SetFields("dbhost", "Checks", False)
        Dim doc As New XmlDocument()
        doc.AppendChild(doc.ImportNode(settings.ExportParameters(), True))
        Dim file As String = IO.Path.GetTempFileName()
        doc.Save(file)

        SetFields("other", "Other", True)
        Assert.True(settings.ImportParameters(file, True))
        Assert.Equal("other", MSSQL_Private.Priv_SQLServerName)

        Assert.True(settings.ImportParameters(file))
        Assert.Equal("dbhost", MSSQL_Private.Priv_SQLServerName)
        Assert.Equal("Checks", MSSQL_Private.Priv_Database)
        Assert.False(MSSQL_Private.Priv_StayConnected)

        SetFields("other", "Other", True)
        Assert.True(MSSQL_Private.ReadValues())
        Assert.Equal("dbhost", MSSQL_Private.Priv_SQLServerName)
        Assert.False(MSSQL_Private.Priv_StayConnected)
        Assert.True(New MSSQL().Enabled)
    End Sub
End Class
