''' <summary>
''' Picks the job region from the local Regions table. Done with a region chosen sets intRegionID
''' and strRegion; leaving without a choice keeps both as they were.
''' </summary>
Public Class frmJobRegions
    ''' <summary>
    ''' Row last clicked, -1 until then; reset on each load.
    ''' </summary>
    Private intIndex As Integer = -1

    Private Sub frmJobRegions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Column 0 is RegionID and column 1 RegionName; the Item indexes in dgRegions_Click
            ' and btnDone_Click depend on this order.
            Dim ds As DataSet = SQLCEReturnDataSet("SELECT RegionID, RegionName FROM Regions ORDER BY RegionID", "Regions")
            ' The table name matches the table style's MappingName, "Regions".
            Me.dgRegions.DataSource = ds.Tables(0)
            intIndex = -1
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub frmJobRegions_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Enter works as Done, closing the form.
            If e.KeyCode = Keys.Enter Then
                btnDone_Click(Me, e)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub dgRegions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgRegions.Click
        Try
            intIndex = dgRegions.CurrentRowIndex
            ' A click on no row leaves intIndex at -1, so a later Done sets nothing.
            If intIndex = -1 Then Exit Sub
            ' txtRegion only shows the name; Done reads both values from the grid, not from the
            ' box.
            txtRegion.Text = dgRegions.Item(intIndex, 1).ToString
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDone.Click
        Try
            If intIndex <> -1 Then
                ' The ID is read back from the grid's column 0 and converted implicitly to the
                ' type of intRegionID.
                intRegionID = dgRegions.Item(intIndex, 0)
                strRegion = dgRegions.Item(intIndex, 1).ToString
            End If
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

End Class
