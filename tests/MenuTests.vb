Imports OpenNETCF.Net

Public Class MenuTests
    ''' <summary>
    ''' xUnit builds a new instance for each Fact, so StartProgram runs again before every test in
    ''' this class.
    ''' </summary>
    Public Sub New()
        StartProgram()
    End Sub

    ''' <summary>The main menu as Main opens it, with the operator logging on over it.</summary>
    Private Shared Function LoggedOnMenu(Optional ByVal user As String = "john", Optional ByVal password As String = "1111") As frmMainMenu
        ' Clearing blnAuthenticated keeps an earlier test's logon from carrying over, and the
        ' logon answers are queued before Show brings the logon form up.
        blnAuthenticated = False
        LogOnWhenAsked(user, password)
        Dim menu As New frmMainMenu
        Run(Sub() menu.Show())
        Return menu
    End Function

    ''' <summary>
    ''' Fills in and submits the next frmLogon; the defaults log on as operator 1.
    ''' </summary>
    Private Shared Sub LogOnWhenAsked(ByVal user As String, ByVal password As String)
        WhenShown(Of frmLogon)(Sub(logon)
                                   logon.txtUsername.Text = user
                                   logon.txtPassword.Text = password
                                   logon.btnEnter.PerformClick()
                               End Sub)
    End Sub

    Private Shared Function TimeSheet() As String()
        ' Actions come back oldest first, so the tests read the newest ones from the end of the
        ' array.
        Return Query("SELECT Action FROM OperatorTimeSheet ORDER BY DateTimeStamp").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray()
    End Function

    <Fact>
    Public Sub MainMenuOffersGoodsReceiveOnlyAtTheWarehouseOrRepairShop()
        ' Location 2, which is current after StartProgram, is REPAIR SHOP: it offers goods
        ' receiving and hides the timer box.
        Dim menu = LoggedOnMenu()
        Assert.Equal("REPAIR SHOP", menu.lblLocation.Text)
        Assert.Equal("#01.", menu.lblDeviceNumber.Text)
        Assert.True(menu.btnGoodsReceived.Enabled)
        Assert.False(menu.cbTimer.Visible)
        menu.Close()

        ' Finally puts location 2 back, so later tests are not left at NORTH DEPOT.
        WriteCurrentLocationID(3)
        Try
            menu = LoggedOnMenu()
            Assert.Equal("NORTH DEPOT", menu.lblLocation.Text)
            Assert.False(menu.btnGoodsReceived.Enabled)
            Assert.True(menu.cbTimer.Visible)
            ClickOn(menu.cbTimer)
            ' The label reads webServiceTimer less one, followed by mins, so a webServiceTimer of
            ' 10 would show 9mins.
            Assert.Equal(webServiceTimer - 1 & "mins", menu.lblMins.Text)
            menu.Close()
        Finally
            WriteCurrentLocationID(2)
        End Try
    End Sub

    <Fact>
    Public Sub UpdateDeviceSendsTheTimeSheetAndStockRows()
        ' Queues serial UP-1 with quantity 2, so the update has a stock row to send as well as the
        ' logon entry.
        Dim menu = LoggedOnMenu()
        Dim take As New frmStockTake
        take.Show()
        take.txtBarcode.Text = "UP-1"
        take.txtQuantity.Text = "2"
        Press(take, Keys.Enter)
        take.Close()

        Assert.Empty(Click(menu.btnUpdate))
        Assert.Equal("Update Successful(blSuccess)", menu.lblMsg.Text)
        menu.Close()
        ' A successful update empties both local queues, and their rows then appear in the
        ' service's tables.
        Assert.Empty(TimeSheet())
        Assert.Equal(0, Query("SELECT * FROM Datasend").Rows.Count)
        Assert.Contains(ServiceRows("TimeSheet").Cast(Of DataRow), Function(r) CStr(r("Action")) = "User Logon")
        Assert.Contains(ServiceRows("Datasend").Cast(Of DataRow), Function(r) CStr(r("dsSerial")) = "UP-1" AndAlso CInt(r("dsQuantity")) = 2)
    End Sub

    <Fact>
    Public Sub TimeOutAndTimeInAreRecorded()
        Dim menu = LoggedOnMenu()
        Dim label As String = ""
        ' The label is read before TimeIn is pressed on the form that btnTimeOut opens.
        WhenShown(Of frmTimeOut)(Sub(f)
                                     label = f.Label1.Text
                                     f.btnTimeIn.PerformClick()
                                 End Sub)
        Click(menu.btnTimeOut)
        menu.Close()
        Assert.Equal("TimeOut Mode : john", label)
        ' Skip keeps the last two actions; with five entries it skips three.
        Assert.Equal({"User TimeOut", "User TimeIn"}, TimeSheet().Skip(TimeSheet().Length - 2))
    End Sub

    <Fact>
    Public Sub LogOutUploadsTheTimeSheetThenTheNextOperatorLogsOn()
        Dim menu = LoggedOnMenu()
        ' The next logon first tries 9999, which brings up the one expected message, then 2222,
        ' which logs mary on as operator 2.
        WhenShown(Of frmLogon)(Sub(logon)
                                   logon.txtUsername.Text = "mary"
                                   logon.txtPassword.Text = "9999"
                                   logon.btnEnter.PerformClick()
                                   logon.txtPassword.Text = "2222"
                                   logon.btnEnter.PerformClick()
                               End Sub)
        Assert.Equal({"Incorrect Username and Password"}, Click(menu.btnLogOut))
        Assert.True(menu.Visible)
        menu.Close()
        Assert.Equal(2, intOperatorID)
        ' Only mary's logon is still held locally, so john's logon entry went up with the logoff.
        Assert.Equal({2}, Query("SELECT OperatorID FROM OperatorTimeSheet WHERE Action='User Logon'").Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0))).ToArray())
        Assert.Contains(ServiceRows("TimeSheet").Cast(Of DataRow), Function(r) CStr(r("Action")) = "User Logoff")
    End Sub

    <Fact>
    Public Sub UpdateWithTheServiceDownDialsUpBeforeItReports()
        Dim menu = LoggedOnMenu()
        StopService()
        Try
            Dim entries As String = ""
            ' The items of lstEntries, found by searching nested controls, are joined with commas,
            ' so a single GPRS entry reads GPRS.
            WhenShown(Of frmGPRSConnect)(Sub(f) entries = String.Join(",", CType(f.Controls.Find("lstEntries", True)(0), ListBox).Items.Cast(Of Object)))
            Click(menu.btnUpdate)
            Assert.Equal("GPRS", entries)
            Assert.Equal("GPRS", Ras.ActiveConnections.Single().EntryName)
            Assert.Equal("Update failed", menu.lblMsg.Text)
            Assert.Contains("User Logon", TimeSheet())
            menu.Close()
        Finally
            StartService()
        End Try
    End Sub

    <Fact>
    Public Sub UpdateWithNoNetworkGivesUpWhenTheDialUpTimesOut()
        Dim menu = LoggedOnMenu()
        StopService()
        Dim kept As Integer = intGPRSConnect
        ' A short intGPRSConnect and the RAS_NO_CARRIER setting make the dial fail, and Finally
        ' restores both of them and the service.
        intGPRSConnect = 200
        Environment.SetEnvironmentVariable("RAS_NO_CARRIER", "1")
        Try
            Dim dialled As Boolean = False
            WhenShown(Of frmGPRSConnect)(Sub(f) dialled = True)
            ' DialogResult.No answers Connect Again ?, and the give-up message is the only other
            ' message shown.
            Assert.Equal({"Connect Again ?", "Can not connect to network. Please try again later."}, Click(menu.btnUpdate, DialogResult.No))
            Assert.True(dialled)
            Assert.Empty(Ras.ActiveConnections)
            Assert.Contains("User Logon", TimeSheet())
            menu.Close()
        Finally
            Environment.SetEnvironmentVariable("RAS_NO_CARRIER", Nothing)
            intGPRSConnect = kept
            StartService()
        End Try
    End Sub

    <Fact>
    Public Sub UpdateDeviceReportsARefusedStockRowAsFailed()
        Dim menu = LoggedOnMenu()
        ' A NULL dsQuantity is the kind of row the service refuses, as RulesTests shows, and
        ' Finally deletes it again.
        SQLCEExecuteSQLStatement("INSERT INTO Datasend (dsActionID,dsProductCode,dsLocationID,dsSerial,dsQuantity,dsOperatorID) VALUES(5,'',2,'MU-1',NULL,1)", strConnectionString)
        Try
            Click(menu.btnUpdate)
            Assert.Equal("Update failed", menu.lblMsg.Text)
        Finally
            menu.Close()
            SQLCEExecuteSQLStatement("DELETE FROM Datasend WHERE dsSerial='MU-1'", strConnectionString)
        End Try
    End Sub

    <Fact>
    Public Sub LogOutWithTheServiceDownGivesUpAfterThreeTries()
        Dim menu = LoggedOnMenu()
        Try
            ' A logoff is followed by a fresh logon prompt, so the logon answers are queued before
            ' the click.
            LogOnWhenAsked("john", "1111")
            ' DialsWithTheServiceDown reports how many times frmGPRSConnect came up during the
            ' click, and the logoff gives up after three.
            Assert.Equal(3, DialsWithTheServiceDown(Of frmGPRSConnect)(Sub() Click(menu.btnLogOut)))
            Assert.Contains("User Logoff", TimeSheet())
        Finally
            menu.Close()
        End Try
    End Sub
End Class
