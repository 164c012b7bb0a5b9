Imports System.IO

Public Class ProgramTests
    Public Sub New()
        StartProgram()
    End Sub

    <Fact>
    Public Sub FirstStartCreatesTheDatabaseWithItsFifteenTables()
        Dim kept As String = strDatabaseFile
        ' UseDatabase points the program at a new file, and showing then closing frmLogon creates
        ' it with its 15 tables; Finally switches back to the kept path.
        UseDatabase(Path.Combine(Folder, "first.sdf"))
        Try
            Dim logon As New frmLogon
            logon.Show()
            logon.Close()
            Assert.True(File.Exists(strDatabaseFile))
            Assert.Equal(15, Query("SELECT * FROM INFORMATION_SCHEMA.TABLES").Rows.Count)
            ' The table is named in lower case here, and the check still finds it.
            Assert.True(SQLCECheckTableExists("operatortimesheet", strConnectionString))
        Finally
            UseDatabase(kept)
        End Try
    End Sub

    <Fact>
    Public Sub DownloadDataFillsTheTablesAndSetsTheLocation()
        ' Checks the data StartProgram leaves: two operators, three regions in RegionID order, and
        ' location 2, REPAIR SHOP, as the current location.
        Assert.Equal(2, Query("SELECT * FROM Operators").Rows.Count)
        ' The passwords are not kept as typed.
        Assert.Empty(Query("SELECT * FROM Operators WHERE Password IN ('1111', '2222')").Rows)
        Assert.Equal({"Pending", "NORTH", "SOUTH"}, Query("SELECT RegionName FROM Regions ORDER BY RegionID").Rows.Cast(Of DataRow).Select(Function(r) r(0)).ToArray())
        Assert.Equal(2, CheckCurrentLocationID())
        Assert.Equal("REPAIR SHOP", GetLocationName())
    End Sub

    <Fact>
    Public Sub ADownloadThatFailsSaysSoAndKeepsThePreviousCopy()
        Dim frm As New frmDownload
        frm.Show()
        frm.chkOperators.Checked = True
        ' Only during the click, operator row 1 in the service's data has no password; the
        ' download fails, and john and mary are still stored locally afterwards.
        WithServiceData(Sub(data) data.Tables("Operators").Rows(1)("OperatorPassword") = DBNull.Value,
                        Sub() Click(frm.btnDownloadData))
        Dim message As String = frm.lblMsg.Text
        frm.Close()
        Assert.Equal("Download Failed.", message)
        Assert.Equal({"john", "mary"}, Query("SELECT Username FROM Operators ORDER BY OperatorID").Rows.Cast(Of DataRow).Select(Function(r) r(0)).ToArray())
    End Sub

    <Fact>
    Public Sub LogonChecksTheOperatorAndWritesTheTimeSheet()
        Dim before As Integer = Query("SELECT * FROM OperatorTimeSheet WHERE Action='User Logon'").Rows.Count
        Dim logon As New frmLogon
        logon.Show()
        logon.txtUsername.Text = "john"
        ' Two presses of btnKeyboard turn InputPanel1 on and then off again, and neither press
        ' shows a message.
        Assert.Empty(Click(logon.btnKeyboard))
        Assert.True(logon.InputPanel1.Enabled)
        Assert.Empty(Click(logon.btnKeyboard))
        Assert.False(logon.InputPanel1.Enabled)
        logon.txtPassword.Text = "wrong"
        ' A wrong password shows one message and leaves the form open; 1111 then closes it with
        ' OK, makes john operator 1 and adds one logon row.
        Assert.Equal({"Incorrect Username and Password"}, Click(logon.btnEnter))
        logon.txtPassword.Text = "1111"
        Assert.Empty(Click(logon.btnEnter))
        Assert.Equal(DialogResult.OK, logon.DialogResult)
        Assert.Equal(1, intOperatorID)
        Assert.Equal(before + 1, Query("SELECT * FROM OperatorTimeSheet WHERE Action='User Logon'").Rows.Count)
    End Sub

    <Fact>
    Public Sub SettingsPasswordGuardsDownloadAndExit()
        Dim logon As New frmLogon
        logon.Show()
        Dim downloadShown As Boolean = False
        ' Each form's handler is queued before the click that opens it; here the wrong password is
        ' refused, and Cancel then leaves frmDownload unopened.
        WhenShown(Of frmPassword)(Sub(p)
                                      p.txtPassword.Text = "wrong"
                                      p.btnOK.PerformClick()
                                      p.btnCancel.PerformClick()
                                  End Sub)
        WhenShown(Of frmDownload)(Sub(d) downloadShown = True)
        Assert.Equal({"Incorrect Password"}, Click(logon.btnDownload))
        Assert.False(downloadShown)
        WhenShown(Of frmPassword)(Sub(p)
                                      p.txtPassword.Text = strLogoutPassword
                                      p.btnOK.PerformClick()
                                  End Sub)
        WhenShown(Of frmDownload)(Sub(d) d.Close())
        Click(logon.btnDownload)
        WhenShown(Of frmPassword)(Sub(p) p.btnCancel.PerformClick())
        ' Cancelling the password keeps the logon form up, while the right password ends it with
        ' Abort and leaves the operator unauthenticated.
        Click(logon.btnExit)
        Assert.True(logon.Visible)
        WhenShown(Of frmPassword)(Sub(p)
                                      p.txtPassword.Text = strLogoutPassword
                                      p.btnOK.PerformClick()
                                  End Sub)
        Click(logon.btnExit)
        Assert.Equal(DialogResult.Abort, logon.DialogResult)
        Assert.False(blnAuthenticated)
    End Sub

    <Fact>
    Public Sub ExitFromTheLogonEndsEitherMenu()
        ' Both menus are run the same way: the exit handler for the matching logon form and the
        ' settings password are queued before Show, and afterwards the menu must be closed or
        ' hidden.
        For Each securityMenu In {False, True}
            blnAuthenticated = False
            If securityMenu Then
                WhenShown(Of frmLogonSecurity)(Sub(l) l.btnExit.PerformClick())
            Else
                WhenShown(Of frmLogon)(Sub(l) l.btnExit.PerformClick())
            End If
            WhenShown(Of frmPassword)(Sub(p)
                                          p.txtPassword.Text = strLogoutPassword
                                          p.btnOK.PerformClick()
                                      End Sub)
            Dim menu As Form = If(securityMenu, CType(New frmMainMenuSecurity, Form), New frmMainMenu)
            Run(Sub() menu.Show())
            Assert.True(menu.IsDisposed OrElse Not menu.Visible)
        Next
    End Sub
End Class
