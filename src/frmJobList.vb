''' <summary>
''' Shows the active jobs from the local Jobs table in a grid, with a count label, and lets the user
''' open, delete or upload them. PopulateDG and JobNumber reload the grid and label on load and
''' after each action that can change Jobs. intIndex holds the clicked grid row, or -1 for none, and
''' the select and delete buttons refuse to act while it is -1. Timer1 closes the form when it
''' ticks. Handlers that open a dialog or do long work disable it, then restart it with
''' closeFormTimer.
''' </summary>
Public Class frmJobList

    ''' <summary>
    ''' Replaced on each PopulateDG call; the grid is bound to its first table.
    ''' </summary>
    Dim dsDataSet As New DataSet
    Dim intIndex As Integer

    Private Sub frmJobList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Tick closes the form, so the form shuts after closeFormTimer milliseconds unless the
            ' timer is restarted first.
            Timer1.Interval = closeFormTimer
            Timer1.Enabled = True
            ' Starts with no selection, so Select and Delete warn until a row is clicked.
            intIndex = -1
            Call PopulateDG()
            Call JobNumber()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub frmJobList_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Try
            ' Disabled before Dispose so no further Tick handling runs once the form is closed.
            Timer1.Enabled = False
            Timer1.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        Try
            If intIndex = -1 Then
                MessageBox.Show("Please select job from grid above", "Jobs", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            ' Stopped so the idle close cannot fire while the modal details dialog is open.
            Timer1.Enabled = False

            ' No row is passed to the dialog; the selection made in dgJobList_Click is held only
            ' in JobServiceNumber.
            Dim formJobViewDetails As New frmJobViewDetails
            formJobViewDetails.ShowDialog()
            formJobViewDetails.Dispose()

            ' Reloads the grid and count after the dialog closes and then gives the timer a full
            ' interval again.
            Call PopulateDG()
            Call JobNumber()

            Timer1.Interval = closeFormTimer
            Timer1.Enabled = True

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub dgJobList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgJobList.Click
        Try
            ' Each user action restarts the idle timer, so the inactivity period is counted from
            ' that action.
            ResetCloseFormTimer(Timer1)

            ' CurrentRowIndex is -1 when the grid has no current row, for example when the table
            ' is empty.
            intIndex = dgJobList.CurrentRowIndex

            If intIndex = -1 Then
                Exit Sub
            End If

            ' Column 0 is ServiceNumber and column 1 is DateTimeStamp, following the column order
            ' of PopulateDG's query; the date shows day first with a 24-hour time.
            JobServiceNumber = dgJobList.Item(intIndex, 0)
            txtServiceNumber.Text = "Service Number [" & dgJobList.Item(intIndex, 0) & "] " & vbCrLf & "Date Time [" & Format(dgJobList.Item(intIndex, 1), "dd/MM/yyyy HH:mm") & "] "

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim strSQLStatement As String
        Dim myDialogRes As DialogResult

        Try
            If intIndex = -1 Then
                MessageBox.Show("Please select job from grid above", "Jobs", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            Timer1.Enabled = False
            ' Only jobs whose service number contains characters two to four of GetNewJobNumber
            ' can be deleted. If it returns "0New1", Substring(1,3) is "New", so a number without
            ' "New" gets InStr 0 and is refused.
            If InStr(1, dgJobList.Item(intIndex, 0), GetNewJobNumber.Substring(1, 3)) = 0 Then
                MessageBox.Show("HANSEN jobs must be completed not deleted", "Jobs", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Else
                myDialogRes = MessageBox.Show("Confirm delete created job", "Delete Job", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
                If myDialogRes = DialogResult.Yes Then

                    ' Doubling any single quote keeps it inside the SQL string literal.
                    strSQLStatement = "DELETE FROM Jobs WHERE ServiceNumber='" & Replace(CStr(dgJobList.Item(intIndex, 0)), "'", "''") & "'"
                    SQLCEExecuteSQLStatement(strSQLStatement, strConnectionString)
                    Call PopulateDG()
                    ' Cleared because the deleted row no longer exists.
                    intIndex = -1
                End If
            End If
            ' Runs on every path, including a refusal or a No answer, so the timer is always
            ' restarted.
            Call PopulateDG()
            Call JobNumber()
            Timer1.Interval = closeFormTimer
            Timer1.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub PopulateDG()
        'Purpose  :   To Populate Data Grid
        Dim strSQLStatement As String

        Try
            Timer1.Interval = closeFormTimer

            ' Only rows with IsActive=1 are listed, sorted by PriorityID and then ServiceNumber.
            strSQLStatement = "Select ServiceNumber,DateTimeStamp,JobLocationDescription,ProblemCode From Jobs WHERE IsActive=1 ORDER BY PriorityID,ServiceNumber ASC "
            dsDataSet = SQLCEReturnDataSet(strSQLStatement, "JobList")
            dgJobList.DataSource = dsDataSet.Tables(0)
        Catch ex As Exception
            ' Only the message is passed on; each calling handler's Catch shows it.
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Private Sub JobNumber()
        'Purpose : To indicate how many jobs are there
        Try
            Dim strSQLStatement As String
            Timer1.Interval = closeFormTimer

            strSQLStatement = "SELECT COUNT(ServiceNumber) FROM Jobs WHERE IsActive=1"
            ' Uses the same IsActive filter as the grid query, so the count matches the rows
            ' listed.
            lblJobs.Text = ExecuteScalar(strSQLStatement).ToString & " jobs"
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Private Sub btnUpdateDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateDevice.Click
        ' bolMore records whether any local table had rows to send; bolFailed stays True once any
        ' upload fails.
        Dim bolOK As Boolean
        Dim bolMore As Boolean
        Dim bolFailed As Boolean = False
        Dim strSQLStatement As String

        bolOK = False
        bolMore = False
        strSQLStatement = ""

        Try
            Timer1.Enabled = False
            Cursor.Current = Cursors.WaitCursor
            'Time Sheet
            strSQLStatement = "SELECT COUNT(OperatorID) FROM OperatorTimeSheet"
            Dim myValuePDA, myValueDataSend
            myValuePDA = ExecuteScalar(strSQLStatement)
            Dim dsTimeSheetDataSet As DataSet
            ' A count of zero skips the time sheet step without changing any flag.
            If CInt(myValuePDA) > 0 Then
                bolMore = True

                strSQLStatement = "SELECT OperatorID, Action, DateTimeStamp, Notes FROM OperatorTimeSheet"
                dsTimeSheetDataSet = SQLCEReturnDataSet(strSQLStatement, "TimeSheet")
                ' This inner Try lets a time sheet failure fall through to the later steps instead
                ' of ending the handler.
                Try
                    ws.ReceiveTimeSheet(dsTimeSheetDataSet)
                    strSQLStatement = "DELETE FROM OperatorTimeSheet"
                    ' Local rows are deleted only after ReceiveTimeSheet returns without an
                    ' exception, so a failed send leaves them for the next attempt.
                    SQLCEExecuteSQLStatement(strSQLStatement, strConnectionString)
                    bolOK = True
                Catch ex As Exception
                    bolOK = False
                    bolFailed = True
                End Try
            Else

            End If

            'Data Send
            strSQLStatement = "SELECT COUNT(dsID) FROM Datasend"

            myValueDataSend = ExecuteScalar(strSQLStatement)
            If CInt(myValueDataSend) > 0 Then
                bolMore = True
                Dim UpdateData As New clsUpdate
                ' A False return counts as a failure just as an exception does in the time sheet
                ' step.
                If UpdateData.doUpdateToPC() Then
                    bolOK = True
                Else
                    bolOK = False
                    bolFailed = True
                End If
            Else

            End If
            'Hansen Update
            strSQLStatement = "SELECT COUNT(ServiceNumber) FROM Timelog"
            Dim myValueHansen
            myValueHansen = ExecuteScalar(strSQLStatement)
            If CInt(myValueHansen) > 0 Then
                bolMore = True
                Dim UpdateHansen As New clsJobUpdate
                If UpdateHansen.doJobUpdateToPC() Then
                    bolOK = True
                    ' The new-job number is reset only after doJobUpdateToPC succeeds.
                    SetNewJobNumber("0New1")
                Else
                    bolOK = False
                    bolFailed = True
                End If
            Else

            End If
            ' bolOK keeps only the latest step's result; a failed upload above is kept in
            ' bolFailed.
            If intRegionID > 0 Then
                ' Jobs are fetched only when a region is set; otherwise bolOK becomes False
                ' whatever the uploads did.
                clsJobUpdate.getJobs(intRegionID)
                bolOK = True
            Else
                bolOK = False
            End If
            ' The count label is not refreshed here, only the grid.
            Call PopulateDG()

            ' For example, with nothing pending and intRegionID 0, bolOK and bolMore are both
            ' False and the message shows. With uploads that succeed but intRegionID 0, bolMore is
            ' True and bolFailed False, so nothing shows.
            If bolOK And Not bolFailed Then

            Else
                ' A failed upload is always reported. Otherwise, with bolMore set, nothing is shown,
                ' so "Update failed" appears only when nothing was pending locally.
                If Not bolMore Or bolFailed Then
                    MessageBox.Show("Update failed", "Update failed", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

                Else

                End If
            End If

        Catch ex As Exception

            ' The caption names another form and handler, but this Catch belongs to
            ' btnUpdateDevice_Click.
            MessageBox.Show("btnUpdate_Click:" & ex.Message, "frmMainMenu", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End Try
        ' This sits outside the Try, so the wait cursor is cleared and the idle timer restarted
        ' after errors too.
        Cursor.Current = Cursors.Default
        Timer1.Interval = closeFormTimer
        Timer1.Enabled = True
    End Sub
End Class
