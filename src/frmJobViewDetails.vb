Imports System.Data.SqlServerCe

Public Class frmJobViewDetails

  Private Sub frmJobViewDetails_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Try
      '//Load up the details for the selected job 
      Dim sSQL As String
      Dim ds As DataSet
      ' Single quotes are doubled so a service number containing one cannot end the SQL literal
      ' early.
      sSQL = "SELECT * FROM Jobs WHERE ServiceNumber='" & Replace(JobServiceNumber, "'", "''") & "'"
      ds = SQLCEReturnDataSet(sSQL, "JobView")
      ' Only the first matching row is shown; if no job matches, Rows(0) throws and the catch
      ' shows the message instead. A null description or comment shows as empty text.
      lblDate.Text = ds.Tables("JobView").Rows(0).Item("DateTimeStamp")
      lblServiceNumber.Text = ds.Tables("JobView").Rows(0).Item("ServiceNumber")
      txtLocation.Text = ds.Tables("JobView").Rows(0).Item("JobLocationDescription").ToString
      txtProblem.Text = ds.Tables("JobView").Rows(0).Item("ProblemCodeDescription").ToString
      txtComments.Text = ds.Tables("JobView").Rows(0).Item("Comments").ToString
      ds.Dispose()
    Catch ex As Exception
      MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
    End Try
  End Sub

  Private Sub btnExit_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
    Me.Close()
  End Sub

  Private Sub btnSelect_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
    Try
      ' The last argument packs operator ID and current location ID, separated by ";".
      clsJobUpdate.insertTimeLog(JobServiceNumber, DateTime.Now, "Started", 1, "", intOperatorID & ";" & CheckCurrentLocationID())
      '// Open the job confirmation screen
      Dim frmJCS As New frmJobProductsUsed
      ' If logging throws, the products screen never opens and this form stays open.
      frmJCS.ShowDialog()
      Me.Close()
    Catch ex As Exception
      MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
    End Try
  End Sub
End Class
