''' <summary>
''' Shows the name that getOperator returns for the current intOperatorID in time-out mode. The
''' time-in button adds a 'User TimeIn' row to OperatorTimeSheet, stamped with this device's current
''' time, and then closes the form.
''' </summary>
Public Class frmTimeOut

    Private Sub frmTimeOut_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Label1.Text = "TimeOut Mode : " & getOperator(intOperatorID)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' The timestamp is formatted into the SQL text on this device, not taken from the database
    ''' clock. The form closes only if the insert does not throw; on failure the message is shown
    ''' and the form stays open for a retry.
    ''' </summary>
    Private Sub btnTimeIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTimeIn.Click
        Try
            ' HH is the 24-hour clock, so 2 PM stays apart from 2 AM in any culture.
            Dim strSQL As String = "INSERT INTO OperatorTimeSheet(OperatorID, Action, DateTimeStamp, Notes) VALUES (" & intOperatorID & ",'User TimeIn', CONVERT(DATETIME, '" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "', 102),'')"
            SQLCEExecuteSQLStatement(strSQL, strConnectionString)
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

End Class
