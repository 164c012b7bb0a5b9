''' <summary>
''' UI tests for the job screens, driven through the Harness module against one shared database and
''' one web service process, run one after another. Each test sets the program's global region and
''' operator values itself, then opens a screen and works its buttons, grids and keys through Click,
''' ClickOn, Press and Scan. Handlers for dialogs that a click will open must be registered with
''' WhenShown before that click, because they are served only while Run is working. Tests that add
''' rows to the shared database, or change its counters, delete or reset them afterwards so the next
''' test starts from the same state.
''' </summary>
Public Class JobTests
    Public Sub New()
        ' StartProgram returns at once after its first call, so every test instance shares the
        ' same program start, database and service.
        StartProgram()
        intOperatorID = 1
    End Sub

    ''' <summary>Picks the region at that row of the region screen and confirms.</summary>
    Private Shared Sub PickRegion(ByVal row As Integer)
        ' This only registers the handler; the region screen is served during whichever later Run
        ' opens it, here while the menu is shown.
        WhenShown(Of frmJobRegions)(Sub(f)
                                        f.dgRegions.CurrentRowIndex = row
                                        ' ClickOn runs a nested Run, so the outer Run's awaited
                                        ' handlers stay alive until the outer work ends.
                                        ClickOn(f.dgRegions)
                                        f.btnDone.PerformClick()
                                    End Sub)
    End Sub

    Private Shared Function ListedJobs(ByVal list As frmJobList) As String()
        ' This reads the grid's bound DataTable, so it reflects the rows as of the last refresh of
        ' the list.
        Return CType(list.dgJobList.DataSource, DataTable).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("ServiceNumber"))).ToArray()
    End Function

    <Fact>
    Public Sub JobMenuAsksForTheRegionAndShowsIt()
        ' An empty region is what makes showing the menu open the region screen, and the handler
        ' registered just below answers it.
        strRegion = ""
        PickRegion(2)
        Dim menu As New frmJobMenu
        Run(Sub() menu.Show())
        Assert.Equal("REGION : SOUTH", menu.lblRegion.Text)
        Assert.Equal(2, intRegionID)
        ' Done is pressed without moving the selection, so the region must stay SOUTH.
        WhenShown(Of frmJobRegions)(Sub(f) f.btnDone.PerformClick())
        Click(menu.btnChangeRegion)
        Assert.Equal("SOUTH", strRegion)
        menu.Close()
    End Sub

    <Fact>
    Public Sub JobIsWorkedFromTheListToCompletedAndItsProductsReachTheService()
        ' The region is set directly in the globals rather than picked through the region screen.
        intRegionID = 1
        strRegion = "NORTH"
        Dim list As New frmJobList
        list.Show()
        ' Update Device fetches region 1's jobs from the service's sample data: SR1001 and SR1002.
        Click(list.btnUpdateDevice)
        Assert.Equal({"SR1001", "SR1002"}, ListedJobs(list))
        list.dgJobList.CurrentRowIndex = 0
        ClickOn(list.dgJobList)

        ' The three handlers below are all served by the single Run of the click on Select, in the
        ' order their screens open: details, then products, then process.
        WhenShown(Of frmJobViewDetails)(Sub(details)
                                             Assert.Equal("Meter will not take coins", details.txtComments.Text)
                                             details.btnSelect.PerformClick()
                                         End Sub)
        WhenShown(Of frmJobProductsUsed)(Sub(products)
                                              For Each entry In {"PM-A", "CABLE-B"}
                                                  products.txtBarcode.Text = entry
                                                  products.txtQuantity.Text = "1"
                                                  products.btnEnter.PerformClick()
                                              Next
                                              ' Entering CABLE-B again with 3 must leave a
                                              ' quantity of 3, not 1 + 3 = 4, as the query after
                                              ' the click checks.
                                              products.txtBarcode.Text = "CABLE-B"
                                              products.txtQuantity.Text = "3"
                                              products.btnEnter.PerformClick()
                                              Dim rows = CType(products.dgProducts.DataSource, DataTable).Rows.Cast(Of DataRow).ToList()
                                              ' The grid row is found by its index in the bound
                                              ' table, which holds only while the grid shows the
                                              ' rows in table order.
                                              products.dgProducts.CurrentRowIndex = rows.FindIndex(Function(r) CStr(r("Serial")) = "PM-A")
                                              ClickOn(products.dgProducts)
                                              ' The delete confirmation is answered by the Yes
                                              ' passed to the Click below, and its text is the
                                              ' only message box text that Click returns.
                                              products.btnDelete.PerformClick()
                                              products.btnNext.PerformClick()
                                          End Sub)
        Dim statuses As String = ""
        WhenShown(Of frmJobProcess)(Sub(process)
                                        ' The status choices are captured before one is selected,
                                        ' so the order checked is the order the screen offers
                                        ' them.
                                        statuses = String.Join(",", process.cboStatus.Items.Cast(Of Object))
                                        process.cboStatus.SelectedItem = "Completed"
                                        process.btnDone.PerformClick()
                                    End Sub)
        Assert.Equal({"Confirm delete " & vbCrLf & "Serial : PM-A"}, Click(list.btnSelect, DialogResult.Yes))
        Assert.Equal("On Hold,Pending,Completed", statuses)
        Assert.Equal({"SR1002"}, ListedJobs(list))
        Assert.Equal(3, Query("SELECT Quantity FROM ProductsUsed WHERE ServiceNumber='SR1001' AND Serial='CABLE-B'").Rows(0)(0))

        ' The second update uploads the completed job; only CABLE-B reaches the service, and the
        ' local ProductsUsed table is emptied.
        Click(list.btnUpdateDevice)
        list.Close()
        Dim sent = ServiceRows("ProductsUsed").Cast(Of DataRow).Where(Function(r) CStr(r("ServiceNumber")) = "SR1001").ToList()
        Assert.Equal("CABLE-B", sent.Single()("Serial"))
        Assert.Equal(1, ServiceRows("Jobs").Cast(Of DataRow).Single(Function(r) CStr(r("JobServiceNumber")) = "SR1001")("JobComplete"))
        Assert.Equal(0, Query("SELECT * FROM ProductsUsed").Rows.Count)
    End Sub

    <Fact>
    Public Sub NewJobTakesTheScannedLocationAndComesBackNumberedByTheService()
        intRegionID = 2
        strRegion = "SOUTH"
        Dim frm As New frmJobNew
        frm.Show()
        ' Scan writes the barcode to the scanner's queue file, then presses F14 on the form.
        Scan(frm, "M2002")
        Assert.Equal("M2002", frm.txtLocation.Text)
        ' Yes answers the confirmation; the job is stored locally as 0New1 on hold, and the
        ' counter moves on to 0New2.
        Click(frm.btnDone, DialogResult.Yes)
        Assert.Equal(DialogResult.OK, frm.DialogResult)
        frm.Close()
        Assert.Equal("0New2", GetNewJobNumber())
        Assert.Equal(1, Query("SELECT * FROM Jobs WHERE ServiceNumber='0New1' AND OnHold=1").Rows.Count)

        Dim list As New frmJobList
        list.Show()
        ' After the upload, the service gives the job its own number, so 0New1 is no longer listed
        ' and the local counter goes back to 0New1.
        Click(list.btnUpdateDevice)
        Dim listed = ListedJobs(list)
        list.Close()
        Assert.DoesNotContain("0New1", listed)
        Dim created = ServiceRows("Jobs").Cast(Of DataRow).Single(Function(r) CStr(r("ComponentOldBarcode")) = "M2002")
        Assert.Equal(2, created("JobRegionID"))
        Assert.Contains(CStr(created("JobServiceNumber")), listed)
        Assert.Equal("0New1", GetNewJobNumber())
    End Sub

    <Fact>
    Public Sub OnlyAJobMadeHereCanBeDeleted()
        ' One job has a service number and the other the device's 0New numbering; only the second
        ' may go.
        clsJobUpdate.insertJob("SR9001", Date.Now, 0, "HANSEN ID [H9] Machine Barcode [M9]", "JAM", "Coin jam", "", 1, 0, 0, 0, 1)
        clsJobUpdate.insertJob("0New9", Date.Now, 0, "M9", "JAM", "Coin jam", "", 2, 0, 0, 0, 1, True)
        Dim list As New frmJobList
        list.Show()
        For Each number In {"SR9001", "0New9"}
            list.dgJobList.CurrentRowIndex = Array.IndexOf(ListedJobs(list), number)
            ClickOn(list.dgJobList)
            ' Yes answers any confirmation for both jobs; the assertions show that only 0New9 is
            ' removed.
            Click(list.btnDelete, DialogResult.Yes)
        Next
        Dim listed = ListedJobs(list)
        list.Close()
        Assert.Contains("SR9001", listed)
        Assert.DoesNotContain("0New9", listed)
    End Sub

    <Fact>
    Public Sub NewJobNumbersKeepTheWidthOfTheirNumber()
        ' With a two-digit counter, 05 becomes 06 rather than 6. The finally block removes the job
        ' made as 0New05 and resets the counter for the other tests.
        SetNewJobNumber("0New05")
        Try
            Dim frm As New frmJobNew
            frm.Show()
            frm.txtLocation.Text = "M2001"
            Click(frm.btnDone, DialogResult.Yes)
            frm.Close()
            Assert.Equal("0New06", GetNewJobNumber())
        Finally
            SQLCEExecuteSQLStatement("DELETE FROM Jobs WHERE ServiceNumber='0New05'", strConnectionString)
            SQLCEExecuteSQLStatement("DELETE FROM Timelog WHERE ServiceNumber='0New05'", strConnectionString)
            SetNewJobNumber("0New1")
        End Try
    End Sub

    <Fact>
    Public Sub ResolutionCodesCloseOnEnterFromTheGrid()
        Dim frm As New frmJobResolutionCode
        frm.Show()
        ' PressOn sends a key-down message through the grid's own key processing, so the grid sees
        ' Enter before the form does.
        PressOn(frm.dgCodes, Keys.Enter)
        ' Visibility is read before Close, since Close would hide the form whatever the key did.
        Dim closed As Boolean = Not frm.Visible
        frm.Close()
        Assert.True(closed)
    End Sub

    <Fact>
    Public Sub AJobWithoutCommentsIsStoredListedAndViewed()
        intRegionID = 2
        strRegion = "SOUTH"
        Dim list As New frmJobList
        list.Show()
        Click(list.btnUpdateDevice)
        Dim listed = ListedJobs(list)
        Dim comments As String = Nothing
        Dim shown As New List(Of String)
        ' This guard keeps IndexOf from giving -1 when SR1004 is missing; that case then fails at
        ' Assert.Contains below, after the list is closed.
        If listed.Contains("SR1004") Then
            list.dgJobList.CurrentRowIndex = Array.IndexOf(listed, "SR1004")
            ClickOn(list.dgJobList)
            WhenShown(Of frmJobViewDetails)(Sub(details)
                                                 comments = details.txtComments.Text
                                                 details.btnExit.PerformClick()
                                             End Sub)
            ' The view is expected to open with no message box at all, so the returned list of
            ' texts should be empty.
            shown = Click(list.btnSelect)
        End If
        list.Close()
        Assert.Contains("SR1004", listed)
        Assert.Empty(shown)
        Assert.Equal("", comments)
    End Sub

    <Fact>
    Public Sub UpdateDeviceReportsARefusedStockRowAndTheListStillClosesWhenIdle()
        intRegionID = 1
        strRegion = "NORTH"
        ' This queues a stock row with an empty product code and no quantity, which the service
        ' refuses, so the update reports a failure.
        SQLCEExecuteSQLStatement("INSERT INTO Datasend (dsActionID,dsProductCode,dsLocationID,dsSerial,dsQuantity,dsOperatorID) VALUES(5,'',2,'JL-1',NULL,1)", strConnectionString)
        Dim kept As Integer = closeFormTimer
        ' The idle close is cut to 1.5 s, so waiting 2.5 s lets it fire after the failure message;
        ' the finally block restores the old value.
        closeFormTimer = 1500
        Dim list As New frmJobList
        Try
            list.Show()
            Assert.Contains("Update failed", Click(list.btnUpdateDevice))
            Wait(2500)
            Assert.False(list.Visible)
        Finally
            list.Close()
            closeFormTimer = kept
            SQLCEExecuteSQLStatement("DELETE FROM Datasend WHERE dsSerial='JL-1'", strConnectionString)
        End Try
    End Sub

    <Fact>
    Public Sub AJobUploadThatCannotBeBuiltSendsAndDeletesNothing()
        clsJobUpdate.insertProductsUsed("SR7001", Date.Now, "KEEP-1", 1, "")
        Dim sent As Boolean = True
        ' With Timelog renamed away, the upload cannot be built: it must return False and leave
        ' the KEEP-1 product row in place.
        WithTableAway("Timelog", Sub() sent = New clsJobUpdate().doJobUpdateToPC())
        Try
            Assert.False(sent)
            Assert.Equal(1, ExecuteScalar("SELECT COUNT(*) FROM ProductsUsed WHERE Serial='KEEP-1'"))
        Finally
            SQLCEExecuteSQLStatement("DELETE FROM ProductsUsed WHERE Serial='KEEP-1'", strConnectionString)
        End Try
    End Sub

    <Fact>
    Public Sub JobTimesKeepTheAfternoonWhateverTheCulture()
        ' With empty AM and PM designators, any 12-hour format using tt prints 2:05 AM and 2:05 PM
        ' alike; both rows must still keep their own times.
        Dim culture = CType(Globalization.CultureInfo.InvariantCulture.Clone(), Globalization.CultureInfo)
        culture.DateTimeFormat.AMDesignator = ""
        culture.DateTimeFormat.PMDesignator = ""
        Dim kept = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = culture
        Try
            clsJobUpdate.insertTimeLog("SR7002", #12/1/2026 2:05:00 AM#, "Started", 1, "", "1;2")
            clsJobUpdate.insertTimeLog("SR7002", #12/1/2026 2:05:00 PM#, "On Hold", 1, "", "1;2")
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = kept
        End Try
        ' Status sorts "Started" after "On Hold", so DESC puts the morning row first.
        Assert.Equal({#12/1/2026 2:05:00 AM#, #12/1/2026 2:05:00 PM#}, Query("SELECT DateTimeStamp FROM Timelog WHERE ServiceNumber='SR7002' ORDER BY Status DESC").Rows.Cast(Of DataRow).Select(Function(r) CDate(r(0))).ToArray())
        SQLCEExecuteSQLStatement("DELETE FROM Timelog WHERE ServiceNumber='SR7002'", strConnectionString)
    End Sub
End Class
