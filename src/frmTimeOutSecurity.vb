''' <summary>
''' Works like the operator time-out screen, but for security staff. It shows the name that
''' getOperator returns for intOperatorID, and the time-in button adds a 'User TimeIn' row to
''' SecurityTimeSheet and then closes the form.
''' </summary>
Public Class frmTimeOutSecurity

    Private Sub frmTimeOutSecurity_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Label1.Text = "TimeOut Mode : " & getOperator(intOperatorID)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' As on the operator screen, the stamp comes from this device's clock via Format(Now).
    ''' Me.Close runs only after SQLCEExecuteSQLStatement returns without throwing, so a failed
    ''' insert leaves the form open and shows the error.
    ''' </summary>
    Private Sub btnTimeIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTimeIn.Click
        Try
            ' Same 24-hour stamp as the operator screen, but written to SecurityTimeSheet.
            Dim strSQL As String = "INSERT INTO SecurityTimeSheet(OperatorID, Action, DateTimeStamp, Notes) VALUES (" & intOperatorID & ",'User TimeIn', CONVERT(DATETIME, '" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "', 102),'')"
            SQLCEExecuteSQLStatement(strSQL, strConnectionString)
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

End Class
