''' <summary>
''' Shows the problem codes from the local database in a grid, sorted by code. Clicking a row puts
''' its description in the text box and copies its code and description into the variables
''' strProblemCode and strProblemCodeDescription, so they can be read after this form closes.
''' Pressing Enter or clicking Done closes the form. Load fills the grid before setting the row
''' index to -1, and each handler shows any error in a message box.
''' </summary>
Public Class frmProblemCodes
    Private intIndex As Integer
    Private Sub frmProblemCodes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            PopulateDG()
            intIndex = -1
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub frmProblemCodes_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                ' Reuses the Done handler, so Enter closes the form the same way the button does.
                Call btnDone_Click(Me, e)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDone.Click
        Try
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub


    Private Sub dgCodes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgCodes.Click
        Try
            intIndex = dgCodes.CurrentRowIndex
            ' A row index of -1 means no row is current, so the previous selection is kept.
            If intIndex = -1 Then Exit Sub
            ' Columns follow the SELECT order: 0 is ProblemCodeID, 1 is ProblemCode and 2 is
            ' ProblemCodeDescription.
            txtProblem.Text = dgCodes.Item(intIndex, 2).ToString
            strProblemCode = dgCodes.Item(intIndex, 1).ToString
            strProblemCodeDescription = dgCodes.Item(intIndex, 2).ToString
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub PopulateDG()
        Try
            Dim rsDataSet As New DataSet
            Dim strSQL As String = "Select ProblemCodeID, ProblemCode,ProblemCodeDescription From ProblemCodes ORDER BY ProblemCode"
            rsDataSet = SQLCEReturnDataSet(strSQL, "ProblemCodes")
            dgCodes.DataSource = rsDataSet.Tables(0)
        Catch ex As Exception
            ' Rethrows only the message, and the Load handler shows it.
            Throw New Exception(ex.Message)
        End Try
    End Sub
End Class
