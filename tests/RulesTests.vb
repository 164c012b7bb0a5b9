''' <summary>The rules the jobs rest on: how the local database takes the program's SQL, and the upload rules.</summary>
Public Class RulesTests
    Public Sub New()
        StartProgram()
    End Sub

    <Fact>
    Public Sub TimeSheetStampsAreDatesInTheirOrderAndTextComparesWithoutCase()
        ' Stamps are written in 12-hour form with AM or PM through CONVERT style 102, with the PM
        ' row first, and OperatorID 9 keeps these rows apart from the program's rows.
        SQLCEExecuteSQLStatement("INSERT INTO OperatorTimeSheet(OperatorID, Action, DateTimeStamp, Notes) VALUES (9,'Rule PM', CONVERT(DATETIME, '" & Format(#12/1/2026 2:05:00 PM#, "yyyy-MM-dd hh:mm:ss tt") & "', 102),'')", strConnectionString)
        SQLCEExecuteSQLStatement("INSERT INTO OperatorTimeSheet(OperatorID, Action, DateTimeStamp, Notes) VALUES (9,'Rule AM', CONVERT(DATETIME, '" & Format(#12/1/2026 9:30:00 AM#, "yyyy-MM-dd hh:mm:ss tt") & "', 102),'')", strConnectionString)
        Dim rows = Query("SELECT Action, DateTimeStamp FROM OperatorTimeSheet WHERE OperatorID=9 AND action LIKE 'rule%' ORDER BY DateTimeStamp").Rows
        ' 9:30 AM sorts ahead of 2:05 PM even though it was stored second, and as text 02:05 PM
        ' would come first, so the column orders as dates; the PM stamp reads back as 14:05.
        Assert.Equal("Rule AM", rows(0)("Action"))
        Assert.Equal(#12/1/2026 2:05:00 PM#, rows(1)("DateTimeStamp"))
        ' An IN list written in a different case still matches both rows, giving 2.
        Assert.Equal(2, ExecuteScalar("SELECT COUNT(*) FROM OperatorTimeSheet WHERE Action IN ('RULE PM', 'rule am')"))
        Assert.True(SQLCECheckTableExists("DATASEND", strConnectionString))
        ' Table checks ignore case, and sqlite_sequence is not reported as a table.
        Assert.False(SQLCECheckTableExists("sqlite_sequence", strConnectionString))
    End Sub

    <Fact>
    Public Sub RefusedStockRowStaysForTheNextUpdateAndNumbersAreNotReused()
        ' The queue is emptied first, so the three serials are its only rows.
        SQLCEExecuteSQLStatement("DELETE FROM Datasend", strConnectionString)
        For Each serial In {"R-1", "R-2", "R-3"}
            ' Only R-2 gets a NULL quantity, which the service refuses.
            SQLCEExecuteSQLStatement("INSERT INTO Datasend (dsActionID,dsProductCode,dsLocationID,dsSerial,dsQuantity,dsOperatorID) VALUES(5,'',2,'" & serial & "'," & If(serial = "R-2", "NULL", "1") & ",1)", strConnectionString)
        Next
        Dim ids = Query("SELECT dsID FROM Datasend ORDER BY dsID").Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0))).ToArray()
        ' Numbers are consecutive: if R-1 gets 7, then R-2 and R-3 get 8 and 9.
        Assert.Equal({ids(0) + 1, ids(0) + 2}, ids.Skip(1))

        ' The update reports failure; R-1, which comes before the refused row, is sent and
        ' removed, while R-2 and R-3 after it both stay queued.
        Assert.False(New clsUpdate().doUpdateToPC())
        Assert.Equal({"R-2", "R-3"}, Query("SELECT dsSerial FROM Datasend ORDER BY dsID").Rows.Cast(Of DataRow).Select(Function(r) r(0)).ToArray())
        Assert.Contains(ServiceRows("Datasend").Cast(Of DataRow), Function(r) CStr(r("dsSerial")) = "R-1")

        SQLCEExecuteSQLStatement("DELETE FROM Datasend", strConnectionString)
        SQLCEExecuteSQLStatement("INSERT INTO Datasend (dsActionID,dsProductCode,dsLocationID,dsSerial,dsQuantity,dsOperatorID) VALUES(5,'',2,'R-4',1,1)", strConnectionString)
        ' After every row is deleted, the next number still follows the last one (10 in the
        ' example), so numbers are not reused.
        Assert.Equal(ids(2) + 1, SqlCommandReturnObject("SELECT dsID FROM Datasend"))
        Assert.True(New clsUpdate().doUpdateToPC())
        Assert.Equal(0, ExecuteScalar("SELECT COUNT(dsID) FROM Datasend"))
    End Sub

    <Fact>
    Public Sub AStockQueueThatCannotBeReadIsNeitherSentNorCleared()
        SQLCEExecuteSQLStatement("DELETE FROM Datasend", strConnectionString)
        SQLCEExecuteSQLStatement("INSERT INTO Datasend (dsActionID,dsProductCode,dsLocationID,dsSerial,dsQuantity,dsOperatorID) VALUES(5,'',2,'Q-1',1,1)", strConnectionString)
        Dim sent As Boolean = True
        ' With Datasend out of the way during the update, the update reports failure, and Q-1 is
        ' still queued once the table is back.
        WithTableAway("Datasend", Sub() sent = New clsUpdate().doUpdateToPC())
        Assert.False(sent)
        Assert.Equal(1, ExecuteScalar("SELECT COUNT(*) FROM Datasend WHERE dsSerial='Q-1'"))
        SQLCEExecuteSQLStatement("DELETE FROM Datasend", strConnectionString)
    End Sub

    <Fact>
    Public Sub DatabaseFaultsComeAsSqlServerCompactErrors()
        ' A query on a missing table gives Nothing instead of throwing, while a statement on it
        ' shows one message that names the table.
        Assert.Null(ExecuteScalar("SELECT Nothing FROM NoSuchTable"))
        Dim shown = Run(Sub() SQLCEExecuteSQLStatement("INSERT INTO NoSuchTable VALUES (1)", strConnectionString))
        Assert.Contains("NoSuchTable", Assert.Single(shown))
    End Sub

    <Fact>
    Public Sub ConnectionTestDownloadsAndListsTheDeviceLocations()
        Dim kept As String = strDatabaseFile
        ' A fresh debug.sdf is created by showing and closing frmLogon, then filled by the
        ' connection test's download with all five boxes checked.
        UseDatabase(IO.Path.Combine(Folder, "debug.sdf"))
        Try
            Dim logon As New frmLogon
            logon.Show()
            logon.Close()
            Dim frm As New frmConnectionTest
            frm.Show()
            For Each box In {frm.chkOperators, frm.chkLocations, frm.chkTypes, frm.chkCodes, frm.cbRegions}
                box.Checked = True
            Next
            Assert.Empty(Click(frm.btnDownloadData))
            Assert.Equal("Download Completed.", frm.lblMsg.Text)
            ' A successful download shows no message box, lists three locations and stores two
            ' resolution codes.
            Assert.Equal(3, frm.cbLocations.Items.Count)
            Assert.Equal(2, ExecuteScalar("SELECT COUNT(*) FROM ResolutionCodes"))

            ' A row that cannot be read: the test says so and the previous copy stays.
            WithServiceData(Sub(data) data.Tables("ResolutionCodes").Rows(1)("Jobs_ResolutionCodesID") = DBNull.Value,
                            Sub() Assert.Empty(Click(frm.btnDownloadData)))
            Dim message As String = frm.lblMsg.Text
            frm.Close()
            Assert.Equal("Download Failed.", message)
            Assert.Equal(2, ExecuteScalar("SELECT COUNT(*) FROM ResolutionCodes"))
        Finally
            UseDatabase(kept)
        End Try
    End Sub
End Class
