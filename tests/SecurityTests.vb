Imports System.IO

''' <summary>Security mode, on a database of its own made by the security logon's first start.</summary>
Public Class SecurityTests
    Implements IDisposable

    ''' <summary>
    ''' Holds the database path that was in use before the constructor switches files; Dispose puts
    ''' it back, and xUnit calls Dispose after each test.
    ''' </summary>
    Private ReadOnly kept As String

    Public Sub New()
        StartProgram()
        kept = strDatabaseFile
        ' security.sdf is built only when it is missing: the first showing of frmLogonSecurity
        ' creates it, a download fills in operators and locations, and later tests reuse the file.
        UseDatabase(Path.Combine(Folder, "security.sdf"))
        If Not File.Exists(strDatabaseFile) Then
            Dim logon As New frmLogonSecurity
            logon.Show()
            logon.Close()
            Dim download As New frmDownloadsSecurity
            download.Show()
            download.chkOperators.Checked = True
            download.chkLocations.Checked = True
            Click(download.btnDownloadData)
            download.Close()
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        UseDatabase(kept)
    End Sub

    Private Shared Function LoggedOnMenu() As frmMainMenuSecurity
        ' The security logon needs a logon name as well as mary's username and password, and the
        ' answers are queued before Show brings the form up.
        blnAuthenticated = False
        WhenShown(Of frmLogonSecurity)(Sub(logon)
                                           logon.txtName.Text = "Guard A"
                                           logon.txtUsername.Text = "mary"
                                           logon.txtPassword.Text = "2222"
                                           logon.btnEnter.PerformClick()
                                       End Sub)
        Dim menu As New frmMainMenuSecurity
        Run(Sub() menu.Show())
        Return menu
    End Function

    Private Shared Function TimeSheet() As String()
        ' Reads SecurityTimeSheet, oldest first by stamp.
        Return Query("SELECT Action FROM SecurityTimeSheet ORDER BY DateTimeStamp").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray()
    End Function

    <Fact>
    Public Sub DownloadAndLogonWithTheLogonName()
        ' Ordering by location ID puts Unknown first, ahead of the two downloaded names, and the
        ' stored passwords differ from the ones typed.
        Assert.Equal({"Unknown", "H1001", "H1002"}, Query("SELECT LocationName FROM SecurityLocations ORDER BY LocationID").Rows.Cast(Of DataRow).Select(Function(r) r(0)).ToArray())
        Assert.Empty(Query("SELECT * FROM Operators WHERE Password IN ('1111', '2222')").Rows)
        Dim logon As New frmLogonSecurity
        logon.Show()
        logon.txtUsername.Text = "mary"
        logon.txtPassword.Text = "2222"
        ' Without a logon name, the right username and password still get one message; with a
        ' name, the form closes with OK and keeps the name in strUserLogonName.
        Assert.Equal({"Log in name needed"}, Click(logon.btnEnter))
        logon.txtName.Text = "Guard A"
        Assert.Empty(Click(logon.btnEnter))
        Assert.Equal(DialogResult.OK, logon.DialogResult)
        Assert.Equal("Guard A", strUserLogonName)
        Assert.Contains("User Logon", TimeSheet())
    End Sub

    <Fact>
    Public Sub SecurityCheckRecordsTheScannedLocationWithItsNotes()
        ' Sets the operator and the logon name directly instead of logging on, so the visit row
        ' carries both.
        intOperatorID = 2
        strUserLogonName = "Guard A"
        Dim check As New frmSecurityCheck
        check.Show()
        Scan(check, "M2001")
        ' Scanning M2001 fills the description with its location name and text.
        Assert.Equal("H1001 - Car park level 1", check.txtDescription.Text)
        Click(check.btnEnter)
        ' Row 0 is selected and clicked so that the notes saved through frmSecurityDetails land on
        ' that visit.
        check.dgSecurity.CurrentRowIndex = 0
        ClickOn(check.dgSecurity)
        WhenShown(Of frmSecurityDetails)(Sub(details)
                                             details.txtDetails.Text = "Gate left open"
                                             details.btnSave.PerformClick()
                                         End Sub)
        Click(check.btnDetails)
        Dim visit = Query("SELECT dsNotes, dsStaff, dsOperatorID FROM SecurityDatasend WHERE dsLocationBarcode='M2001'").Rows.Cast(Of DataRow).Single()
        ' CStr turns the operator ID into the string 2, so the three values compare as one array.
        Assert.Equal({"Gate left open", "Guard A", "2"}, visit.ItemArray.Select(Function(v) CStr(v)).ToArray())

        ' The file named by KSCANBAR_SCANS is given NEW-9 before F14 is pressed; the one question
        ' is answered Yes, and the description then asks for the location to be updated.
        File.WriteAllText(Environment.GetEnvironmentVariable("KSCANBAR_SCANS"), "NEW-9")
        Assert.Single(Press(check, Keys.F14, DialogResult.Yes))
        Assert.Equal("Location needs to be updated", check.txtDescription.Text)
        check.Close()
    End Sub

    <Fact>
    Public Sub JobIsCreatedFromTheSecurityDetails()
        Dim details As New frmSecurityDetails("GATE-7")
        details.Show()
        WhenShown(Of frmJobNew)(Sub(job)
                                    job.txtLocation.Text = "GATE-7"
                                    job.btnDone.PerformClick()
                                End Sub)
        ' The question from btnNewJob is answered Yes, and the queued handler fills in and
        ' finishes frmJobNew, which leaves one job with that location description.
        Click(details.btnNewJob, DialogResult.Yes)
        details.Close()
        Assert.Equal(1, Query("SELECT * FROM Jobs WHERE JobLocationDescription='GATE-7'").Rows.Count)
    End Sub

    <Fact>
    Public Sub MenuTimeOutUpdateAndLogOut()
        Dim menu = LoggedOnMenu()
        WhenShown(Of frmTimeOutSecurity)(Sub(f) f.btnTimeIn.PerformClick())
        Click(menu.btnTimeOut)
        ' The last two timesheet actions are the timeout and the time-in, in that order.
        Assert.Equal({"User TimeOut", "User TimeIn"}, TimeSheet().Skip(TimeSheet().Length - 2))

        Dim check As New frmSecurityCheck
        check.Show()
        check.txtLocBarcode.Text = "GATE-7"
        Click(check.btnEnter)
        check.Close()
        ' The update sends the visit and the timesheet, and empties the local timesheet.
        Click(menu.btnUpdate)
        Assert.Empty(TimeSheet())
        Assert.Contains(ServiceRows("SecurityDatasend").Cast(Of DataRow), Function(r) CStr(r("dsLocationBarcode")) = "GATE-7")
        Assert.Contains(ServiceRows("SecurityTimeSheet").Cast(Of DataRow), Function(r) CStr(r("Action")) = "User TimeIn")

        ' The logon after the logoff first gets a wrong password, which gives the one message,
        ' then Exit, which the settings password confirms, so the menu closes or hides.
        WhenShown(Of frmLogonSecurity)(Sub(logon)
                                           logon.txtName.Text = "Intruder"
                                           logon.txtUsername.Text = "mary"
                                           logon.txtPassword.Text = "9999"
                                           logon.btnEnter.PerformClick()
                                           logon.btnExit.PerformClick()
                                       End Sub)
        WhenShown(Of frmPasswordSecurity)(Sub(p)
                                              p.txtPassword.Text = strLogoutPassword
                                              p.btnOK.PerformClick()
                                          End Sub)
        Assert.Equal({"Incorrect Username and Password"}, Click(menu.btnLogOut))
        Assert.True(menu.IsDisposed OrElse Not menu.Visible)
        ' The logoff entry is looked for in the service's TimeSheet table, not in
        ' SecurityTimeSheet.
        Assert.Contains(ServiceRows("TimeSheet").Cast(Of DataRow), Function(r) CStr(r("Action")) = "User Logoff")
    End Sub

    <Fact>
    Public Sub UpdateWithTheServiceDownDialsUpUntilItGoesThrough()
        Dim menu = LoggedOnMenu()
        StopService()
        Dim dialled As Boolean = False
        ' Starting the service from inside the dial-up form's handler lets the update go through
        ' after dialling, so the local timesheet ends up empty.
        WhenShown(Of frmGPRSConnectSecurity)(Sub(f)
                                                 dialled = True
                                                 StartService()
                                             End Sub)
        Click(menu.btnUpdate)
        menu.Close()
        Assert.True(dialled)
        Assert.Empty(TimeSheet())
        Assert.Contains(ServiceRows("SecurityTimeSheet").Cast(Of DataRow), Function(r) CStr(r("Action")) = "User Logon")
    End Sub

    <Fact>
    Public Sub UpdateWithTheServiceDownGivesUpAfterThreeTries()
        Dim menu = LoggedOnMenu()
        Try
            ' Three dial-up attempts are counted before the update gives up, and the logon entry
            ' stays local.
            Assert.Equal(3, DialsWithTheServiceDown(Of frmGPRSConnectSecurity)(Sub() Click(menu.btnUpdate)))
            Assert.Contains("User Logon", TimeSheet())
        Finally
            menu.Close()
        End Try
    End Sub

    <Fact>
    Public Sub ADownloadThatFailsSaysSoAndKeepsTheLocations()
        Dim download As New frmDownloadsSecurity
        download.Show()
        download.chkLocations.Checked = True
        ' With one location row's ComponentID missing in the service data, the download fails and
        ' the three locations already stored stay in place.
        WithServiceData(Sub(data) data.Tables("MachineLocations").Rows(1)("ComponentID") = DBNull.Value,
                        Sub() Click(download.btnDownloadData))
        Dim message As String = download.lblMsg.Text
        download.Close()
        Assert.Equal("Download Failed.", message)
        Assert.Equal(3, Query("SELECT * FROM SecurityLocations").Rows.Count)
    End Sub
End Class
