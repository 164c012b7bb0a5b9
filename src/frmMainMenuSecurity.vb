Imports obviRix.mdlSubMain
Imports System.Threading
Imports System.Data.SqlServerCe
Imports System.Net.Sockets

Public Class frmMainMenuSecurity

    Private intLocID As Integer

    Private Sub frmMainMenuSecurity_Load(ByVal sender As Object, _
   ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' When a session is already authenticated, the logon dialog is skipped, and the
            ' version label is filled in only on the OK path.
            If blnAuthenticated = False Then
                'Dont let them access the record unless they have logged in
                Dim objFrmLogOnSecurity As frmLogonSecurity = New frmLogonSecurity
                Dim dr As DialogResult = objFrmLogOnSecurity.ShowDialog()

                Select Case dr

                    Case Windows.Forms.DialogResult.Cancel, Windows.Forms.DialogResult.Abort
                        Me.Close()

                    Case Windows.Forms.DialogResult.OK
                        lblVersion.Text = AssemblyInfo()
                End Select
            End If

            ' The string is converted to a Date using the device's current culture. A clock
            ' earlier than that date is taken as never set, so the user is only warned and not
            ' blocked.
            If Now < "12/12/2009" Then
                MessageBox.Show("Time on System is incorrect. Update device before starting.", "Synch Date Time", _
                                MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, _
                            MessageBoxDefaultButton.Button1)
        End Try
    End Sub


    Private Sub btnSecurity_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSecurity.Click
        Try
            Dim objFrmSecurityCheck As New frmSecurityCheck
            objFrmSecurityCheck.ShowDialog()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        End Try
    End Sub

    Private Sub btnTimeOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTimeOut.Click
        Try
            'Record the time out details
            Dim strInsert As String = "INSERT INTO SecurityTimeSheet(OperatorID, Action, DateTimeStamp, Notes) VALUES (" & intOperatorID & ",'User TimeOut', CONVERT(DATETIME, '" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "', 102),'')"

            ' The row is written before the time-out dialog opens, so the time-out is recorded
            ' even if the dialog fails.
            SQLCEExecuteSQLStatement(strInsert, strConnectionString)

            Dim frm As frmTimeOutSecurity = New frmTimeOutSecurity
            frm.ShowDialog()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

   
    'Dont quit the form until all the information has been updated successfully
    Private Sub btnUpdate_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUpdate.Click
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim blnSuccess As Boolean = False
            Dim iAttemptCounter As Integer = 0
            ' The loop ends when a pass finishes with blnSuccess True, when the user gives up on
            ' the dial-up screen, or after three failed passes; what was not sent stays for the
            ' next update.
            While blnSuccess = False And iAttemptCounter < 3
                'If the device has not been synched then dont allow any more entries
                DisableAllControls()
                'Update all time sheet entries
                blnSuccess = True

                Dim objClass As clsJobUpdate
                Dim iDatasendCount, iRecordCount As Object
                Dim strSql As String = ""
                Dim ds As DataSet

                'Check to see if there is any Timesheet in the database
                strSql = "SELECT COUNT(OperatorID) FROM SecurityTimeSheet"
                ' COUNT(OperatorID) counts only rows whose OperatorID is not null, so rows with a
                ' null OperatorID do not start an upload.
                iRecordCount = ExecuteScalar(strSql)

                If CInt(iRecordCount) > 0 Then
                    Dim strSqlCE As String = "SELECT * FROM SecurityTimeSheet"
                    ds = SQLCEReturnDataSet(strSqlCE, "SecurityTimeSheet")

                    Try
                        ' The local rows are deleted only after ReceiveTimeSheet returns without
                        ' throwing. On failure they stay in the table for the next pass.
                        ws.ReceiveTimeSheet(ds)
                        'Delete all TimeSheet entries because they have just been synched
                        Dim strDelete As String = "DELETE FROM SecurityTimeSheet"
                        SQLCEExecuteSQLStatement(strDelete, strConnectionString)
                    Catch ex As Exception
                        blnSuccess = False

                    Finally
                        ' ds is assigned before the Try, so this Finally always has a DataSet to
                        ' dispose.
                        ds.Dispose()

                    End Try
                End If

                'Check to see if there is any Datasend entry in the database
                strSql = "SELECT COUNT(dsLocationBarcode) FROM SecurityDatasend"
                ' Like the timesheet count, this ignores rows with a null dsLocationBarcode.
                iDatasendCount = ExecuteScalar(strSql)

                If CInt(iDatasendCount) > 0 Then
                    Dim strSqlCE As String = "SELECT * FROM SecurityDatasend"
                    ds = SQLCEReturnDataSet(strSqlCE, "Data")

                    Try
                        ws.ReceiveSecurityDataset(ds)
                        'Delete all Datasend entries because they have just been synched
                        Dim strDelete As String = "DELETE FROM SecurityDatasend"
                        SQLCEExecuteSQLStatement(strDelete, strConnectionString)

                    Catch ex As Exception
                        blnSuccess = False

                    Finally
                        ds.Dispose()

                    End Try
                End If

                objClass = New clsJobUpdate
                If objClass.doJobUpdateToPC = True Then
                    ' The job number is reset only after doJobUpdateToPC reports success.
                    SetNewJobNumber("0New1")
                Else
                    blnSuccess = False
                End If

                'Set the time
                Try
                    Dim objDate As clsSetDateTime = New clsSetDateTime
                    Dim dtNow As DateTime = ws.SynchDateTime()
                    objDate.SetTime(dtNow)
                    ' A step only ever sets blnSuccess to False, so a failure earlier in the pass
                    ' is not hidden by a later step that succeeds.
                Catch ex As Exception
                    blnSuccess = False
                End Try

                ' Controls are re-enabled between passes. DisableAllControls runs again at the top
                ' of the next pass.
                EnableAllControls()

                If blnSuccess = False Then
                    iAttemptCounter = iAttemptCounter + 1
                    If ConnectGPRS() = False Then
                        blnSuccess = True
                    End If
                End If
            End While
            Cursor.Current = Cursors.Default

        Catch ex As Exception
            ' An exception can leave the form disabled with the wait cursor showing, so both are
            ' restored here.
            Cursor.Current = Cursors.Default
            EnableAllControls()
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    Private Sub btnLogOut_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLogOut.Click

        Dim iAttemptCounter As Integer = 0

        Try
            'Record the log out details
            Dim strInsert As String = "INSERT INTO SecurityTimeSheet(OperatorID, Action, DateTimeStamp, Notes) VALUES (" & intOperatorID & ",'User Logoff', CONVERT(DATETIME, '" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "', 102),'')"

            ' The log-off row is inserted before the upload loop, so it is sent along with the
            ' other timesheet rows.
            SQLCEExecuteSQLStatement(strInsert, strConnectionString)

            Cursor.Current = Cursors.WaitCursor
            Dim blnSuccess As Boolean = False
            ' At most three consecutive failed attempts are made. Example: two failures, then a
            ' success that resets the counter to 0, then one more failure gives a counter of 1.
            While blnSuccess = False And iAttemptCounter < 3
                'If the device has not been synched then dont allow any more entries
                DisableAllControls()
                'Update all time sheet entries
                blnSuccess = True

                Dim iDatasendCount, iRecordCount As Object
                Dim strSql As String
                Dim ds As DataSet

                'Check to see if there is any Timesheet in the database
                strSql = "SELECT COUNT(OperatorID) FROM SecurityTimeSheet"
                iRecordCount = ExecuteScalar(strSql)

                If CInt(iRecordCount) > 0 Then
                    Dim strSqlCE As String = "SELECT * FROM SecurityTimeSheet"
                    ds = SQLCEReturnDataSet(strSqlCE, "TimeSheet")

                    Try
                        ws.ReceiveTimeSheet(ds)
                        'Delete all TimeSheet entries because they have just been synched
                        Dim strDelete As String = "DELETE FROM SecurityTimeSheet"
                        SQLCEExecuteSQLStatement(strDelete, strConnectionString)
                        ' Any successful upload resets the count, so only failures in a row use up
                        ' the three attempts. blnSuccess is left as it is, so a failure in the same
                        ' pass is not hidden.
                        iAttemptCounter = 0
                    Catch ex As Exception
                        iAttemptCounter = iAttemptCounter + 1
                        blnSuccess = False

                    Finally
                        ds.Dispose()

                    End Try
                End If

                'Check to see if there is any Datasend entry in the database
                strSql = "SELECT COUNT(dsLocationBarcode) FROM SecurityDatasend"
                iDatasendCount = ExecuteScalar(strSql)

                If CInt(iDatasendCount) > 0 Then
                    Dim strSqlCE As String = "SELECT * FROM SecurityDatasend"
                    ds = SQLCEReturnDataSet(strSqlCE, "Data")

                    Try
                        ws.ReceiveSecurityDataset(ds)
                        'Delete all Datasend entries because they have just been synched
                        Dim strDelete As String = "DELETE FROM SecurityDatasend"
                        SQLCEExecuteSQLStatement(strDelete, strConnectionString)
                        iAttemptCounter = 0

                    Catch ex As Exception
                        blnSuccess = False
                        iAttemptCounter = iAttemptCounter + 1

                    Finally
                        ds.Dispose()

                    End Try
                End If

                EnableAllControls()

                If blnSuccess = False Then
                    If ConnectGPRS() = False Then
                        blnSuccess = True
                    End If
                End If
            End While
            Cursor.Current = Cursors.Default

            'Logon screen
            blnAuthenticated = False
            Dim objFrmLogOnSecurity As frmLogonSecurity = New frmLogonSecurity
            ' After log-off, the logon dialog is shown again for the next operator. Cancel, or
            ' Abort from Exit, closes the menu.
            Dim dr As DialogResult = objFrmLogOnSecurity.ShowDialog()
            objFrmLogOnSecurity.Dispose()
            Select Case dr
                Case Windows.Forms.DialogResult.Cancel, Windows.Forms.DialogResult.Abort
                    Me.Close()

                Case Windows.Forms.DialogResult.OK
                    lblVersion.Text = AssemblyInfo()
            End Select

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, _
                            MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    Private Function ConnectGPRS() As Boolean
        Try
            ' DoEvents lets the screen repaint before the dial-up screen opens; it answers No
            ' when the user gives up connecting.
            Application.DoEvents()
            Dim frm As New frmGPRSConnectSecurity
            Return frm.ShowDialog() <> Windows.Forms.DialogResult.No
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Function

    Private Sub DisableAllControls()
        Try
            ' Disabling the whole form stops further clicks while uploads run. DoEvents makes the
            ' disabled state show at once.
            Me.Enabled = False
            Application.DoEvents()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Private Sub EnableAllControls()
        Try
            Me.Enabled = True
            Application.DoEvents()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

End Class
