''' <summary>
''' Main menu form for a handheld device: after a logon it shows device details, opens modal work
''' screens, and runs an update that sends pending local records to the web service, downloads
''' region jobs and sets the device clock. A one-second timer counts down webServiceTimer minutes
''' and then runs the same update as the Update button. Each work screen stops that countdown, and
''' when the screen closes the countdown restarts from full if the checkbox is ticked. Logout and
''' timeout add rows to the local OperatorTimeSheet table, which logout or a later update sends. The
''' location name decides whether goods received is enabled and whether the countdown is offered.
''' </summary>
Public Class frmMainMenu

#Region "Declaration"
    ''' <summary>
    ''' Starts one below webServiceTimer because the seconds start at 60, so the pair counts
    ''' webServiceTimer whole minutes before an update.
    ''' </summary>
    Private timerMinutes As Integer = webServiceTimer - 1
    Private timerSeconds As Integer = 60
    ''' <summary>
    ''' Raised by the tick that finishes the countdown, and cleared again right after that tick has
    ''' run the update.
    ''' </summary>
    Private timerCountExpire As Boolean = False

#End Region

#Region "ON LOAD"

    Private Sub frmMainMenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The logon dialog appears only when no one is signed in yet. Abort closes the menu,
            ' and OK sets up the labels and timer. Any other result leaves the form as designed.
            If blnAuthenticated = False Then
                Dim frmLogon As frmLogon = New frmLogon
                Dim dlgResult As DialogResult = frmLogon.ShowDialog

                Select Case dlgResult
                    Case Windows.Forms.DialogResult.Abort
                        Me.Close()
                    Case Windows.Forms.DialogResult.OK

                        Me.lblVersion.Text = AssemblyInfo()
                        Me.lblLocation.Text = GetLocationName()
                        Me.lblDeviceNumber.Text = "#" + strDeviceNumber + "."
                        ' The two named locations get goods received and never auto-update, so the
                        ' timer checkbox is hidden there. Elsewhere goods received is off, and the
                        ' countdown starts only when blnAutoUpdate is set.
                        If Me.lblLocation.Text = "MAIN WAREHOUSE" Or Me.lblLocation.Text = "REPAIR SHOP" Then
                            Me.btnGoodsReceived.Enabled = True
                            TimerOff()
                            Me.cbTimer.Visible = False
                        Else
                            Me.btnGoodsReceived.Enabled = False
                            If blnAutoUpdate Then
                                TimerOn()
                                Me.cbTimer.Visible = True
                            Else
                                TimerOff()
                                Me.cbTimer.Visible = True
                            End If
                        End If

                End Select
            End If
            ' Warns when the device clock reads earlier than a fixed cutoff, since the local rows
            ' are stamped with Now.
            If Now < "12/12/2009" Then
                MessageBox.Show("Time on System is incorrect. Update device before starting.", "Synch Date Time", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

#End Region

#Region "Mains"

    Private Sub frmMainMenu_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            ' Stops and disposes the timer so that no tick can start an update while the form
            ' closes.
            TimerOff()
            Timer1.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub cbTimer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTimer.Click
        Try
            ' Follows the box's check state. Checked restarts the countdown from full, and
            ' unchecked stops it and blanks the labels.
            If Me.cbTimer.CheckState = CheckState.Checked Then
                TimerOn()
            ElseIf Me.cbTimer.CheckState = CheckState.Unchecked Then
                TimerOff()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            ' Worked example with webServiceTimer = 5: the count starts at 4 mins 60 secs, and
            ' each tick takes a second off. After 60 ticks the seconds reach 0, so the count
            ' becomes 3 mins 60 secs. After 240 ticks it reads 0 mins 60 secs, and 60 ticks later
            ' both are 0, which resets the count and fires the update. That makes 300 ticks of
            ' 1000 ms, or 5 minutes.
            If timerCountExpire = False Then
                If Me.timerSeconds = 0 Then
                Else
                    Me.lblMins.Text() = CType(timerMinutes, String) + "mins"
                    Me.timerSeconds = Me.timerSeconds - 1
                    Me.lblSecs.Text() = CType(timerSeconds, String) + "secs"
                End If

                ' Not binds to the comparison before And, so this runs when minutes are non-zero
                ' and seconds have just reached 0.
                If Not Me.timerMinutes = 0 And Me.timerSeconds = 0 Then

                    Me.timerMinutes = Me.timerMinutes - 1
                    Me.lblMins.Text() = CType(timerMinutes, String) + "mins"

                    Me.timerSeconds = 60
                    Me.lblSecs.Text() = CType(timerSeconds, String) + "secs"

                End If

                If Me.timerMinutes = 0 And Me.timerSeconds = 0 Then
                    Me.timerMinutes = webServiceTimer - 1
                    Me.lblMins.Text() = CType(timerMinutes, String) + "mins"
                    Me.timerSeconds = 60
                    Me.lblSecs.Text() = CType(timerSeconds, String) + "secs"
                    timerCountExpire = True
                End If

                If timerCountExpire Then
                    ' Runs the full update on this same thread. btnUpdate_Click stops the timer
                    ' while it works and restarts it at the end if the box is checked.
                    Me.btnUpdate_Click(Me, e)
                    timerCountExpire = False
                End If
            End If

        Catch ex As Exception
            ' Puts back the cursor and re-enables the form, in case the failure left them in their
            ' update state.
            Cursor.Current = Cursors.Default
            EnableAllControls()
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

#End Region

#Region "MENU BUTTONS"

    Private Sub btnStockTake_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStockTake.Click
        Try
            ' The countdown is stopped so no auto-update runs while the modal screen is open.
            ' Afterwards TimerOn restarts it from full, not from where it was.
            Timer1.Enabled = False
            Dim frm As frmStockTake = New frmStockTake
            frm.ShowDialog()
            If Me.cbTimer.CheckState = CheckState.Checked Then
                TimerOn()
            Else
                TimerOff()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnGoodsReceived_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGoodsReceived.Click
        Try
            Timer1.Enabled = False
            Dim frm As frmGoodsReceived = New frmGoodsReceived
            frm.ShowDialog()
            If Me.cbTimer.CheckState = CheckState.Checked Then
                TimerOn()
            Else
                TimerOff()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnStockTransfer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStockTransfer.Click
        Try
            Timer1.Enabled = False
            Dim frm As frmTransfer = New frmTransfer
            frm.ShowDialog()
            If Me.cbTimer.CheckState = CheckState.Checked Then
                TimerOn()
            Else
                TimerOff()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnJobs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJobs.Click
        Try
            Timer1.Enabled = False
            Dim frm As frmJobMenu = New frmJobMenu
            frm.ShowDialog()
            If Me.cbTimer.CheckState = CheckState.Checked Then
                TimerOn()
            Else
                TimerOff()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

#End Region

#Region "BUTTON UPDATE"

    Private Function CheckConnection() As Boolean
        Try
            ' The operator download is used only to test whether the web service can be reached.
            ' Its data is discarded, and any exception counts as no connection.
            Dim ds As DataSet = ws.DownloadOperators()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        Dim bolSuccess As Boolean = False
        Dim bolDataNotCommited As Boolean = False
        Dim bolUploadFailed As Boolean = False
        Dim strSQLCEGetRowCount As String = ""

        Try
            Timer1.Enabled = False

            Cursor.Current = Cursors.WaitCursor

            ' If the service can't be reached, the dial-up screen is offered. If the user gives up
            ' there, Exit Try skips every upload and goes straight to restoring the timer below.
            If Not CheckConnection() Then
                If Not ConnectGPRS() Then
                    MessageBox.Show("Can not connect to network. Please try again later.", "Connetion Fail")
                    Exit Try
                End If
            Else

            End If

            ' Pending time-sheet rows go first. The local table is emptied only after the service
            ' accepts them, so a failed send keeps the rows for the next update or logout.
            strSQLCEGetRowCount = "SELECT COUNT(OperatorID) FROM OperatorTimeSheet"
            Dim nTSRowcount As Object = ExecuteScalar(strSQLCEGetRowCount)
            If CInt(nTSRowcount) > 0 Then
                bolDataNotCommited = True

                Dim ds As DataSet
                Dim strSQLCETimeSheet As String = "SELECT OperatorID, Action, DateTimeStamp, Notes FROM OperatorTimeSheet"
                ds = SQLCEReturnDataSet(strSQLCETimeSheet, "TimeSheet")
                Try
                    ws.ReceiveTimeSheet(ds)
                    Dim strSQLCECleartimeSheet As String = "DELETE FROM OperatorTimeSheet"
                    SQLCEExecuteSQLStatement(strSQLCECleartimeSheet, strConnectionString)
                    bolSuccess = True
                Catch ex As Exception
                    bolSuccess = False
                    bolUploadFailed = True
                End Try
            Else

            End If

            ' Rows waiting in Datasend are handed to clsUpdate. A False result marks the update as
            ' failed but does not stop the later steps.
            strSQLCEGetRowCount = "SELECT COUNT(dsID) FROM Datasend"
            Dim dsRowCount As Object = ExecuteScalar(strSQLCEGetRowCount)
            If CInt(dsRowCount) > 0 Then
                bolDataNotCommited = True
                Dim myclsUpdate As clsUpdate = New clsUpdate
                If myclsUpdate.doUpdateToPC() Then
                    bolSuccess = True
                Else
                    bolSuccess = False
                    bolUploadFailed = True
                End If
            Else
            End If

            ' Pending Timelog rows are sent through clsJobUpdate. SetNewJobNumber runs only after
            ' they were accepted.
            strSQLCEGetRowCount = "SELECT COUNT(ServiceNumber) FROM Timelog"
            Dim JobRowCount As Object = ExecuteScalar(strSQLCEGetRowCount)
            If CInt(JobRowCount) > 0 Then
                bolDataNotCommited = True
                Dim myclsJobUpdate As clsJobUpdate = New clsJobUpdate
                If myclsJobUpdate.doJobUpdateToPC Then
                    bolSuccess = True
                    SetNewJobNumber("0New1")
                Else
                    bolSuccess = False
                    bolUploadFailed = True
                End If
            Else
            End If

            ' Jobs are downloaded only when a positive region id is known. If the download throws,
            ' the outer catch skips the clock sync and the status label.
            If intRegionID > 0 Then
                Call clsJobUpdate.getJobs(intRegionID)
                bolSuccess = True
            Else
                bolSuccess = False
            End If

            Try
                ' The device clock is set from the server's time. A failure here only clears
                ' bolSuccess, which the status message below reads.
                Dim mySetDT As clsSetDateTime = New clsSetDateTime
                Dim myDateTime As Date = ws.SynchDateTime()
                mySetDT.SetTime(myDateTime)
                bolSuccess = True
            Catch ex As Exception
                bolSuccess = False
            End Try

            ' Each step overwrites bolSuccess, so by here it holds only the outcome of the clock
            ' sync; a failed upload is kept in bolUploadFailed and reported as a failed update.
            ' When only the clock sync fails but some pending data was sent, the success text
            ' with (blDNC) is shown.
            EnableAllControls()
            If bolSuccess And Not bolUploadFailed Then
                Me.lblMsg.Text = "Update Successful(blSuccess)"
            Else
                ' For example, with no pending rows and a failed clock sync, bolDataNotCommited
                ' stays False and the label reads "Update failed".
                If Not bolDataNotCommited Or bolUploadFailed Then
                    Me.lblMsg.Text = "Update failed"
                Else
                    Me.lblMsg.Text = "Update Successful(blDNC)"
                End If

            End If


        Catch ex As Exception
            MessageBox.Show("btnUpdate_Click:" + ex.Message, "frmMainMenu", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End Try

        ' Outside the Try, so the timer is restored after a normal finish, after Exit Try and
        ' after a caught exception.
        If Me.cbTimer.CheckState = CheckState.Checked Then
            TimerOn()
        Else
            TimerOff()
        End If
        Cursor.Current = Cursors.Default
    End Sub

#End Region

#Region "LOGOUT"

    Private Sub btnLogOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogOut.Click
        Try
            Timer1.Enabled = False

            ' The logoff row is written locally before the send loop, so it goes to the server in
            ' the same sheet as any earlier rows.
            Dim strSQLCEInsertRecord As String = "INSERT INTO OperatorTimeSheet(OperatorID, Action, DateTimeStamp, Notes) VALUES (" + _
                CType(intOperatorID, String) + ",'User Logoff', CONVERT(DATETIME, '" + _
                Format(Now, "yyyy-MM-dd HH:mm:ss") + "', 102),'')"
            SQLCEExecuteSQLStatement(strSQLCEInsertRecord, strConnectionString)

            Cursor.Current = Cursors.WaitCursor
            Dim isInsertComplete As Boolean = False
            Dim iAttemptCounter As Integer = 0

            ' Each pass starts as complete and becomes incomplete only when the send throws.
            ' A failed send redials and repeats the pass until the server accepts the sheet,
            ' until the user gives up on the dial-up screen, or after three failed sends; the
            ' sheet then stays for the next update.
            While Not isInsertComplete And iAttemptCounter < 3

                ' The form is disabled during each send so the user can't start another action. It
                ' is enabled again before the dial-up screen may appear.
                DisableAllControls()

                isInsertComplete = True
                Dim strSQLCEGetRowCount As String = "SELECT COUNT(OperatorID) FROM OperatorTimeSheet"
                Dim rowcount As Object = ExecuteScalar(strSQLCEGetRowCount)
                ' An empty table leaves the pass marked complete, so the loop ends without
                ' contacting the service.
                If CInt(rowcount) > 0 Then
                    Dim ds As DataSet
                    Dim strSQLCETimeSheet As String = "SELECT OperatorID, Action, DateTimeStamp, Notes FROM OperatorTimeSheet"
                    ds = SQLCEReturnDataSet(strSQLCETimeSheet, "TimeSheet")
                    Try
                        ws.ReceiveTimeSheet(ds)
                        Dim strSQLCECleartimeSheet As String = "DELETE FROM OperatorTimeSheet"
                        SQLCEExecuteSQLStatement(strSQLCECleartimeSheet, strConnectionString)
                        isInsertComplete = True
                    Catch ex As Exception
                        isInsertComplete = False
                        iAttemptCounter = iAttemptCounter + 1
                    End Try
                Else

                End If

                EnableAllControls()
                If Not isInsertComplete Then
                    If Not ConnectGPRS() Then
                        isInsertComplete = True
                    End If
                End If
            End While

            Cursor.Current = Cursors.Default

            ' Clearing the flag and showing the logon dialog repeats the start-up sequence from
            ' the Load handler for the next operator.
            blnAuthenticated = False
            Dim frmLogon As frmLogon = New frmLogon
            Dim dlgResult As DialogResult = frmLogon.ShowDialog

            Select Case dlgResult
                Case Windows.Forms.DialogResult.Abort
                    Me.Close()
                Case Windows.Forms.DialogResult.OK

                    Me.lblVersion.Text = AssemblyInfo()
                    Me.lblLocation.Text = GetLocationName()
                    Me.lblDeviceNumber.Text = "#" + strDeviceNumber + "."

                    If Me.lblLocation.Text = "MAIN WAREHOUSE" Or Me.lblLocation.Text = "REPAIR SHOP" Then
                        Me.btnGoodsReceived.Enabled = True
                        TimerOff()
                        Me.cbTimer.Visible = False
                    Else
                        Me.btnGoodsReceived.Enabled = False
                        If blnAutoUpdate Then
                            TimerOn()
                            Me.cbTimer.Visible = True
                        Else
                            TimerOff()
                            Me.cbTimer.Visible = True
                        End If
                    End If
            End Select

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

#End Region

    Private Sub btnTimeOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTimeOut.Click
        Try
            Timer1.Enabled = False

            ' The timeout row stays in the local table until a later update or logout sends the
            ' time sheet.
            Dim strSQLCEInsertRecord As String = "INSERT INTO OperatorTimeSheet(OperatorID, Action, DateTimeStamp, Notes) VALUES (" + _
                CType(intOperatorID, String) + ",'User TimeOut', CONVERT(DATETIME, '" + _
                Format(Now, "yyyy-MM-dd HH:mm:ss") + "', 102),'')"
            SQLCEExecuteSQLStatement(strSQLCEInsertRecord, strConnectionString)

            ' The countdown stays stopped while the timeout screen is open, and it restarts from
            ' full afterwards if the box is checked.
            Dim frmTimeOut As frmTimeOut = New frmTimeOut
            frmTimeOut.ShowDialog()
            If Me.cbTimer.CheckState = CheckState.Checked Then
                TimerOn()
            Else
                TimerOff()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the dial-up screen. It returns False when the user gives up connecting there.
    ''' </summary>
    Private Function ConnectGPRS() As Boolean
        Try
            ' Lets pending screen updates finish before the modal dial-up screen opens.
            Application.DoEvents()
            ' The dial-up screen answers No when the user gives up connecting.
            Dim frm As New frmGPRSConnect
            Return frm.ShowDialog() <> Windows.Forms.DialogResult.No
        Catch ex As Exception
            ' Rethrows with only the message kept, and the caller's catch then shows it. This
            ' pattern is used by each helper below as well.
            Throw New Exception(ex.Message)
        End Try
    End Function

    Private Sub DisableAllControls()
        Try

            ' Disabling the form blocks input to all of its controls. DoEvents lets the change
            ' show before the blocking web service call.
            Me.Enabled = False
            Application.DoEvents()

        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub
    Private Sub EnableAllControls()
        Try

            ' Re-enables the form after an update or a send attempt. btnUpdate_Click calls it
            ' before setting the status label.
            Me.Enabled = True
            Application.DoEvents()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Private Sub TimerOn()
        Try
            ' A 1000 ms interval makes each tick one second of the countdown. Resetting both
            ' counters means every call restarts the full period.
            Timer1.Interval = 1000
            Timer1.Enabled = True
            Me.timerMinutes = webServiceTimer - 1
            Me.timerSeconds = 60
            Me.lblMins.Text() = CType(timerMinutes, String) + "mins"
            Me.lblSecs.Text() = CType(timerSeconds, String) + "secs"
            Me.cbTimer.Text = "Update Timer Enabled : " + CType(webServiceTimer, String)
            ' Keeps the checkbox in step with the timer, because the work screens and the update
            ' read it to decide whether to restart.
            Me.cbTimer.Checked = True

        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Private Sub TimerOff()
        Try
            Me.cbTimer.Text = "Update Timer Disabled"
            Me.lblMins.Text = ""
            Me.lblSecs.Text = ""
            ' Stops the ticks and unticks the box, so that later restarts after a work screen or
            ' an update keep the countdown off.
            Timer1.Enabled = False
            Me.cbTimer.Checked = False
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Private Sub btnViewStock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewStock.Click
        Try
            ' As with the other menu screens, the countdown is paused while stock view is open and
            ' restarted from full if the box is checked.
            Timer1.Enabled = False
            Dim frm As frmStockView = New frmStockView
            frm.ShowDialog()
            If Me.cbTimer.CheckState = CheckState.Checked Then
                TimerOn()
            Else
                TimerOff()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
End Class
