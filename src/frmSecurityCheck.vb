''' <summary>
''' Records location check-ins from a barcode that is either scanned or taken from a grid row. Each
''' barcode is looked up in SecurityLocations to fill the text boxes, and Enter writes a
''' SecurityDatasend row and refreshes the grid. Holding F14 runs the scanner: KeyDown starts it,
''' and KeyUp or a completed read stops it. intIndex is shared by the grid click, save and scan
''' handlers. The Details button opens only while a grid row is selected.
''' </summary>
Public Class frmSecurityCheck
    Private WithEvents clsScanner As New clsM3Scanner
    ''' <summary>
    ''' Set to -1 when no grid row is selected. Only dgSecurity_Click sets it to a real row, and
    ''' saving or scanning clears it again.
    ''' </summary>
    Private intIndex As Integer = -1

    ''' <summary>
    ''' Scanning lasts only while F14 is held, because KeyDown starts the scanner and this stops it.
    ''' </summary>
    Private Sub frmSecurityCheck_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode() = Keys.F14 Then
            clsScanner.StopScanner()
        End If
    End Sub

    Private Sub frmSecurityCheck_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' PopulateDG rethrows its errors, so a failure to load the grid is reported here.
            Call PopulateDG()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub frmSecurityCheck_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            ' Both closing paths, btnExit or the window itself, end here, so the scanner is
            ' released once the form goes.
            clsScanner.Dispose()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub frmSecurityCheck_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.KeyCode() = Keys.Enter Then
                ' The Enter key reuses the button handler, passing KeyEventArgs where EventArgs is
                ' expected.
                Call btnEnter_Click(Me, e)
            ElseIf e.KeyCode() = Keys.F14 Then
                clsScanner.StartScanner()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            'Exit the form
            Me.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnEnter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnter.Click
        Dim strSQL As String
        Dim strLocBarcode As String

        Try
            ' "<Location>" is the placeholder that DefaultControls writes, so nothing is saved
            ' until a real barcode is shown.
            If txtLocBarcode.Text = "" Or txtLocBarcode.Text = "<Location>" Then Exit Sub

            'Trim whitespaces
            strLocBarcode = txtLocBarcode.Text.Trim
            ' Deleting before the insert keeps at most one row per location, the latest check-in.
            ' Quotes are doubled for SQL, so O'Neil becomes O''Neil.
            strSQL = "DELETE FROM SecurityDatasend WHERE dsLocationBarcode='" & Replace(strLocBarcode, "'", "''") & "'"
            SQLCEExecuteSQLStatement(strSQL, strConnectionString)

            ' The time is sent as text on the 24-hour clock; for example, 14:05:09 is written as
            ' "14:05:09" whatever the device culture's AM/PM designators are.
            strSQL = "INSERT INTO SecurityDatasend(dsDateTimeStamp,dsLocationBarcode,dsOperatorID,dsNotes,dsStaff) " & _
                    "VALUES (CONVERT(DATETIME, '" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "', 102),'" & _
                    Replace(txtLocBarcode.Text.Trim, "'", "''") & "'," & intOperatorID & ",'','" & Replace(strUserLogonName, "'", "''") & "')"
            ' The operator ID and logon name come from values outside this form, and dsNotes is
            ' always stored empty.
            SQLCEExecuteSQLStatement(strSQL, strConnectionString)

            'Repopulate dgSecurity datagrid
            Call PopulateDG()

            'Reset controls, and the grid selection with them, so Details asks for a row again
            Call DefaultControls()
            ' DefaultControls changes only the two text boxes, so the selection has to be cleared
            ' here.
            intIndex = -1

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    Private Sub dgSecurity_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgSecurity.Click
        Dim strSQL As String
        Dim dsLoc As DataSet
        Dim strLocBarcode As String

        Try
            ' CurrentRowIndex is -1 when the grid has no current row.
            intIndex = dgSecurity.CurrentRowIndex
            If intIndex = -1 Then Exit Sub

            ' Column 1 is dsLocationBarcode, given the column order of PopulateDG's SELECT (0 is
            ' the timestamp).
            strLocBarcode = dgSecurity.Item(intIndex, 1)

            strSQL = "SELECT LocationID,LocationName,LocationBarcode,LocationDescription FROM SecurityLocations WHERE LocationBarcode='" & Replace(strLocBarcode, "'", "''") & "'"
            dsLoc = SQLCEReturnDataSet(strSQL, "LocSelect")

            ' A barcode missing from SecurityLocations still fills the box, with the same
            ' description the scan path uses for unknown locations.
            If dsLoc.Tables(0).Rows.Count = 0 Then
                txtLocBarcode.Text = strLocBarcode
                txtDescription.Text = "Location needs to be updated"
            Else
                txtLocBarcode.Text = dsLoc.Tables(0).Rows(0).Item("LocationBarcode")
                txtDescription.Text = dsLoc.Tables(0).Rows(0).Item("LocationName") & " - " & dsLoc.Tables(0).Rows(0).Item("LocationDescription")
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    Private Sub btnDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDetails.Click
        Try
            ' A scanned location alone cannot open Details, because the scan handler resets
            ' intIndex to -1.
            If intIndex = -1 Then
                MessageBox.Show("Please select a location", "Location", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            'show location details
            Dim frmDetails As New frmSecurityDetails(txtLocBarcode.Text.Trim)
            ' The details form gets the barcode from the text box, which the grid click filled.
            frmDetails.ShowDialog()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

#Region "Barcode Reader"
    'input barcode event
    Private Sub clsScanner_DataRead(ByVal Data As String) Handles clsScanner.DataRead
        Dim sql As String
        Dim ds As New DataSet

        Try
            ' An empty read returns early and leaves the scanner running.
            If String.IsNullOrEmpty(Data) Then Return

            'set barcodenumber = scanned barcode
            Dim strLocBarcode As String = Data

            sql = "SELECT LocationName, LocationBarcode, LocationDescription FROM SecurityLocations WHERE LocationBarcode='" & Replace(strLocBarcode, "'", "''") & "'"
            ds = SQLCEReturnDataSet(sql, "Location")

            ' Clears any grid selection so Details cannot open for an earlier row while the text
            ' boxes show the scan.
            intIndex = -1

            If ds.Tables(0).Rows.Count = 0 Then
                ' Answering Yes keeps the unknown barcode so Enter can still record it. Answering
                ' No restores the placeholders, so Enter does nothing.
                Dim result As DialogResult = MessageBox.Show(strLocBarcode & " location needs to be updated via 'Download Page'. Accept anyway ?", "Unknown Locations", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                If result = Windows.Forms.DialogResult.Yes Then
                    'record unknown location
                    txtLocBarcode.Text = strLocBarcode
                    txtDescription.Text = "Location needs to be updated"
                Else
                    Call DefaultControls()
                End If
            Else
                txtLocBarcode.Text = ds.Tables(0).Rows(0).Item("LocationBarcode")
                txtDescription.Text = ds.Tables(0).Rows(0).Item("LocationName") & " - " & ds.Tables(0).Rows(0).Item("LocationDescription")
            End If

            ' Lets the text boxes repaint before the scanner is stopped.
            Application.DoEvents()

            'turn of the barcode reader
            clsScanner.StopScanner()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Invalid Scan", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            ' ds was created with New, so it exists to dispose even if the lookup threw.
            ds.Dispose()
        End Try
    End Sub

#End Region

    Private Sub PopulateDG()
        Dim ds As DataSet
        Dim Sql As String


        ' Errors are rethrown with only their message, for the caller's handler to show.
        Try
            'Retrieve security records from the datasend table into a DataSet.
            Sql = "SELECT dsDateTimeStamp,dsLocationBarcode,dsOperatorID,dsNotes FROM SecurityDatasend ORDER BY dsDateTimeStamp DESC"
            ' Newest entries come first, so the latest check-ins are at the top of the grid.
            ds = SQLCEReturnDataSet(Sql, "Security")

            'Attach the DataSet to the grid
            dgSecurity.DataSource = ds.Tables("Security")

        Catch ex As Exception
            'Throw the error back to the calling procedure
            Throw New Exception(ex.Message)

        End Try

    End Sub

    Private Sub DefaultControls()
        ' btnEnter_Click checks for this exact placeholder text.
        txtLocBarcode.Text = "<Location>"
        txtDescription.Text = "<Description>"
    End Sub

End Class
