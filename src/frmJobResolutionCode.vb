''' <summary>
''' Shows the resolution codes from the local database in a grid, ordered by code. Clicking a row
''' puts its description in the text box and stores the row's ID and code in intResolutionCodeId and
''' strResolutionCode. Enter or Done closes the form, leaving the last clicked row's values in those
''' variables.
''' </summary>
Public Class frmJobResolutionCode
    Private intIndex As Integer

    Private Sub frmJobResolutionCode_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            PopulateDG()
            ' -1 means no row has been chosen yet.
            intIndex = -1
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally

        End Try
    End Sub

    Private Sub frmJobResolutionCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' KeyPreview is on, so Enter reaches here even while the grid or the text box has focus.
            If e.KeyCode = Keys.Enter Then
                ' Enter closes the form just as Done does, keeping whatever the last grid click
                ' stored.
                btnDone_Click(Me, e)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally

        End Try
    End Sub

    Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDone.Click
        Try
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally

        End Try
    End Sub

    Private Sub dgCodes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgCodes.Click
        Try
            intIndex = dgCodes.CurrentRowIndex
            ' CurrentRowIndex is -1 when the grid has no current row, such as an empty table, so
            ' nothing is copied.
            If intIndex = -1 Then
                Exit Sub
            End If
            ' Column positions follow PopulateDG's SELECT: 0 is ResolutionCodeID, 1 is
            ' ResolutionCode and 2 is ResolutionCodeDescription. Reordering that query changes
            ' what lands here.
            txtResolution.Text = dgCodes.Item(intIndex, 2).ToString
            intResolutionCodeId = dgCodes.Item(intIndex, 0)
            strResolutionCode = dgCodes.Item(intIndex, 1).ToString
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally

        End Try
    End Sub


    Private Sub PopulateDG()
        Try
            Dim ds As New DataSet()
            Dim strSQL As String = "Select ResolutionCodeID, ResolutionCode,ResolutionCodeDescription " & _
                                   "From ResolutionCodes ORDER BY ResolutionCode"
            ds = SQLCEReturnDataSet(strSQL, "ResolutionCodes")
            Me.dgCodes.DataSource = ds.Tables(0)

        Catch ex As Exception
            ' Only the message is rethrown, and Load's handler shows it.
            Throw New Exception(ex.Message)
        Finally

        End Try

    End Sub

End Class
