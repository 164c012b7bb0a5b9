Public Class frmTimeOut

    Private Sub frmTimeOut_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Label1.Text = "TimeOut Mode : " & getOperator(intOperatorID)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnTimeIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTimeIn.Click
        Try
            ' hh is the 12-hour clock, so the tt AM/PM suffix is what keeps 2 PM apart from 2 AM.
            Dim strSQL As String = "INSERT INTO OperatorTimeSheet(OperatorID, Action, DateTimeStamp, Notes) VALUES (" & intOperatorID & ",'User TimeIn', CONVERT(DATETIME, '" & Format(Now, "yyyy-MM-dd hh:mm:ss tt") & "', 102),'')"
            SQLCEExecuteSQLStatement(strSQL, strConnectionString)
            ' Closes only after the insert succeeds; with no control box, Time In is the only way
            ' off this screen.
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

End Class
