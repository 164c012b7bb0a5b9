''' <summary>
''' Drives the stock forms against the shared database, with operator 1 set in the constructor so
''' that queued rows carry an operator ID. Most tests fill in a form's boxes or feed it a scan,
''' press Enter or click, and then read the Datasend queue, where Rows picks one action ID and
''' returns its rows in dsID order. Stock take rows carry action 5 and goods received rows carry
''' action 6.
''' </summary>
Public Class StockTests
    Public Sub New()
        StartProgram()
        intOperatorID = 1
    End Sub

    Private Shared Function Rows(ByVal action As Integer) As DataTable
        Return Query("SELECT dsID, dsSerial, dsQuantity, dsLocationID, dsDescription FROM Datasend WHERE dsActionID=" & action & " ORDER BY dsID")
    End Function

    <Fact>
    Public Sub StockTakeScanThenEnterAddsTheSerialAndAReentryReplacesIt()
        Dim frm As New frmStockTake
        frm.Show()
        Scan(frm, "ST-1")
        Assert.Equal("ST-1", frm.txtBarcode.Text)
        ' Enter with only a scanned serial shows no message, and entering ST-1 again with quantity
        ' 4 replaces its row instead of adding another.
        Assert.Empty(Press(frm, Keys.Enter))
        frm.txtBarcode.Text = "ST-1"
        frm.txtQuantity.Text = "4"
        Press(frm, Keys.Enter)
        Dim table = Rows(5)
        Assert.Equal(1, table.Rows.Count)
        Assert.Equal(4, table.Rows(0)("dsQuantity"))
        ' The row takes the current location, and the grid shows the same single row.
        Assert.Equal(CheckCurrentLocationID(), table.Rows(0)("dsLocationID"))
        Assert.Equal(1, CType(frm.dgScanBarcode.DataSource, DataTable).Rows.Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub StockTakeRefusesAnEmptySerialAndDeletesTheChosenRow()
        Dim frm As New frmStockTake
        frm.Show()
        ' An empty barcode is refused with one message before anything is queued.
        Assert.Equal({"Item Barcode is Required field"}, Press(frm, Keys.Enter))
        frm.txtBarcode.Text = "ST-DEL"
        frm.txtQuantity.Text = "1"
        Press(frm, Keys.Enter)
        frm.dgScanBarcode.CurrentRowIndex = 0
        ClickOn(frm.dgScanBarcode)
        ' The chosen grid row is deleted after one question, answered Yes.
        Assert.Single(Click(frm.btnDelete, DialogResult.Yes))
        Assert.Equal(0, Query("SELECT * FROM Datasend WHERE dsSerial='ST-DEL'").Rows.Count)
        frm.Close()
    End Sub

    <Fact>
    Public Sub GoodsReceivedEnterAddsTheProduct()
        Dim frm As New frmGoodsReceived
        frm.Show()
        frm.txtCode.Text = "PM-MOD"
        frm.txtSerial.Text = "GR-1"
        frm.txtQty.Text = "1"
        Assert.Empty(Click(frm.btnEnter))
        Assert.Equal("GR-1", Rows(6).Rows(0)("dsSerial"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub CheckInAndCheckOutScansLandInDatasend()
        Dim checkIn As New frmCheckIn
        checkIn.Show()
        Scan(checkIn, "IN-1")
        Assert.Empty(Press(checkIn, Keys.Enter))
        checkIn.Close()
        ' frmCheckOut asks for a description while it is being shown, so the popup's answer is
        ' queued before Show runs inside Run, and the answer lands in dsDescription.
        WhenShown(Of frmCheckOutPopUp)(Sub(pop)
                                            pop.txtDescription.Text = "To north depot"
                                            pop.btnEnter.PerformClick()
                                        End Sub)
        Dim checkOut As New frmCheckOut
        Run(Sub() checkOut.Show())
        Scan(checkOut, "OUT-1")
        Assert.Empty(Press(checkOut, Keys.Enter))
        checkOut.Close()
        Assert.Equal(1, Query("SELECT * FROM Datasend WHERE dsSerial='IN-1'").Rows.Count)
        Dim out = Query("SELECT dsDescription FROM Datasend WHERE dsSerial='OUT-1'")
        Assert.Equal("To north depot", out.Rows(0)(0))
    End Sub

    <Fact>
    Public Sub ViewStockEnterDownloadsThisLocationsStockInHand()
        Dim frm As New frmStockView
        frm.Show()
        ' Enter loads this location's stock into the grid: one product, PM-MOD, with 3 in hand.
        Press(frm, Keys.Enter)
        Dim grid = CType(frm.dgScanBarcode.DataSource, DataTable)
        Assert.Equal(1, grid.Rows.Count)
        Assert.Equal("PM-MOD", grid.Rows(0)("Code"))
        Assert.Equal(3, grid.Rows(0)("Qty"))
        frm.Close()
    End Sub

    <Fact>
    Public Sub GoodsReceivedClosesOnlyAfterItsIdleTime()
        Dim kept As Integer = closeFormTimer
        ' With an idle time of 2000, a click at 1200 restarts the count: at 2400 the form is still
        ' up, and by 4400, which is 3200 after the click, it has closed.
        closeFormTimer = 2000
        Dim frm As New frmGoodsReceived
        Try
            frm.Show()
            Wait(1200)
            Assert.Equal({"Product Barcode is Required field"}, Click(frm.btnEnter))
            Wait(1200)
            Assert.True(frm.Visible)
            Wait(2000)
            Assert.False(frm.Visible)
        Finally
            frm.Close()
            closeFormTimer = kept
        End Try
    End Sub

    <Fact>
    Public Sub CheckInShowsTheDatabaseErrorItMeets()
        Dim checkIn As New frmCheckIn
        ' WithTableAway returns the messages shown while Datasend is away, and one of them names
        ' the table.
        Dim shown = WithTableAway("Datasend", Sub() checkIn.Show())
        checkIn.Close()
        Assert.Contains(shown, Function(text) text.Contains("Datasend"))
    End Sub
End Class
