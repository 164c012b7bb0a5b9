Imports System.IO

Public Class ProgramTests
    Public Sub New()
        StartProgram()
    End Sub

    <Fact>
    Public Sub FirstStartCreatesTheDatabaseWithItsFifteenTables()
        Dim kept As String = strDatabaseFile
        UseDatabase(Path.Combine(Folder, "first.sdf"))
        Try
            Dim logon As New frmLogon
            logon.Show()
            logon.Close()
            Assert.True(File.Exists(strDatabaseFile))
            Assert.Equal(15, Query("SELECT * FROM INFORMATION_SCHEMA.TABLES").Rows.Count)
            Assert.True(SQLCECheckTableExists("operatortimesheet", strConnectionString))
        Finally
            UseDatabase(kept)
        End Try
    End Sub

    <Fact>
    Public Sub DownloadDataFillsTheTablesAndSetsTheLocation()
        Assert.Equal(2, Query("SELECT * FROM Operators").Rows.Count)
        Assert.Equal({"Pending", "NORTH", "SOUTH"}, Query("SELECT RegionName FROM Regions ORDER BY RegionID").Rows.Cast(Of DataRow).Select(Function(r) r(0)).ToArray())
        Assert.Equal(2, CheckCurrentLocationID())
        Assert.Equal("REPAIR SHOP", GetLocationName())
    End Sub

    <Fact>
    Public Sub LogonChecksTheOperatorAndWritesTheTimeSheet()
        Dim logon As New frmLogon
        logon.Show()
        logon.txtUsername.Text = "john"
        logon.txtPassword.Text = "wrong"
        Assert.Equal({"Incorrect Username and Password"}, Click(logon.btnEnter))
        logon.txtPassword.Text = "1111"
        Assert.Empty(Click(logon.btnEnter))
        Assert.Equal(DialogResult.OK, logon.DialogResult)
        Assert.Equal(1, intOperatorID)
        Assert.Equal(1, Query("SELECT * FROM OperatorTimeSheet WHERE Action='User Logon'").Rows.Count)
    End Sub
End Class
