' Records check-in entries on a handheld as rows in the local SQL CE Datasend table under action
' ID 8, and lists the newest of them in a grid. A scan or typed serial fills the barcode box, and
' Enter validates it and replaces any row for that serial under this action before reloading the
' grid. Clicking a grid row copies its ID, serial and quantity into form fields, which Delete then
' uses to remove that row by ID. An intIndex of -1 means no row is selected, and DefaultValues
' restores it after every save or delete. A timer closes the form after a period of inactivity.
Imports System.Data.SqlServerCe

Public Class frmCheckIn
#Region "Variables"
    'Scanner class
    Private WithEvents clsScanner As New clsM3Scanner
    ''' <summary>
    ''' -1 means no grid row is selected; btnDelete_Click refuses to run while it is -1.
    ''' </summary>
    Private intIndex As Integer = -1
    ''' <summary>
    ''' intID, strSerial and intQty hold the selected row's values, set by dgScanBarcode_Click and
    ''' read by the delete confirmation and DELETE statement.
    ''' </summary>
    Private intID As Integer
    Private strSerial As String = ""
    Private intQty As Integer
    ''' <summary>
    ''' Copied from intOperatorID once, when the form is constructed, so a later change to
    ''' intOperatorID does not reach this form instance.
    ''' </summary>
    Private intOpID As Integer = intOperatorID
    ''' <summary>
    ''' Set on load and written into every inserted row's dsLocationID.
    ''' </summary>
    Private intLocation As Integer
    'Action ID For Check In
    Private intActionID As Integer = 8

#End Region

#Region "Form Events"
    Private Sub frmCheckIn_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            intLocation = CheckCurrentLocationID()
            lblLocation.Text = GetLocationName()
            ' Each handler restarts the countdown (ResetCloseFormTimer), so the form closes only
            ' after closeFormTimer with no activity.
            Timer1.Interval = closeFormTimer
            Timer1.Enabled = True

            PopulateDG()
            DefaultValues()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub frmCheckIn_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            ' The timer is stopped before it is disposed, so Tick cannot fire into a form that is
            ' closing.
            Timer1.Enabled = False
            Timer1.Dispose()
            clsScanner.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Keys map to the buttons: Enter saves, Escape clears the inputs, F1 deletes, F2 exits, and
    ''' holding F14 runs the scanner.
    ''' </summary>
    Private Sub frmCheckIn_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                btnEnter_Click(Me, e)
            ElseIf e.KeyCode = Keys.Escape Then
                DefaultValues()
            ElseIf e.KeyCode = Keys.F1 Then
                btnDelete_Click(Me, e)
            ElseIf e.KeyCode = Keys.F2 Then
                btnExit_Click(Me, e)
            ElseIf e.KeyCode = Keys.F14 Then
                ' The scanner runs only while F14 is held; KeyUp stops it.
                clsScanner.StartScanner()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub frmCheckIn_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.F14 Then
            clsScanner.StopScanner()
        End If
    End Sub

    Private Sub dgScanBarcode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgScanBarcode.Click
        Try
            ResetCloseFormTimer(Timer1)
            'Get cell selected 
            intIndex = dgScanBarcode.CurrentRowIndex
            ' CurrentRowIndex is -1 when the grid has no current row; the previous field values
            ' are left unchanged.
            If intIndex = -1 Then
                Exit Sub
            End If
            ' Columns 0, 1 and 2 are ID, Serial and Quantity in the order PopulateDG adds them, so
            ' reordering those columns breaks these casts.
            intID = CType(dgScanBarcode.Item(intIndex, 0), Integer)
            strSerial = CType(dgScanBarcode.Item(intIndex, 1), String)
            intQty = CType(dgScanBarcode.Item(intIndex, 2), Integer)

            txtBarcode.Text = strSerial
            txtQuantity.Text = intQty.ToString
            ' Editing the quantity and pressing Enter saves through the serial-based replace, so
            ' the row gets a new dsID rather than being updated in place.
            txtQuantity.Enabled = True
            txtQuantity.Focus()
            txtQuantity.SelectAll()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try
            ResetCloseFormTimer(Timer1)
            If intIndex = -1 Then
                ' The Catch below shows this text as the message.
                Throw New Exception("Select A Row To Delete")
            End If
            Dim dr As DialogResult = Nothing

            dr = MessageBox.Show("Confirm delete " & vbNewLine & "Serial : " & strSerial & vbNewLine & "Qty : " & intQty, "Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            If dr = DialogResult.Yes Then
                Dim strSQLStat As String
                ' Deletes only the selected row, by its ID, not every row with the same serial.
                strSQLStat = "DELETE FROM Datasend WHERE dsID=" & intID
                SQLCEExecuteSQLStatement(strSQLStat, strConnectionString)
                PopulateDG()
            End If
            ' Runs whether or not the user confirmed, so the selection is always cleared.
            DefaultValues()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnEnter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEnter.Click
        Try
            Dim intQuantity As Integer
            ResetCloseFormTimer(Timer1)
            ' CheckValidForm shows its own message and returns False, but PopulateDG and
            ' DefaultValues still run, so rejected input is cleared.
            If CheckValidForm() = True Then
                Dim strSerial As String = txtBarcode.Text.Trim
                ' IsNumeric accepts text such as "1.5", and this conversion rounds it to an
                ' integer instead of rejecting it; text too large for an Integer throws, and the
                ' Catch skips the grid reload.
                intQuantity = CType(txtQuantity.Text, Integer)
                ' Doubling apostrophes keeps the SQL literal intact, so AB'1 becomes 'AB''1'.
                Dim strSQLSerial As String = strSerial.Replace("'", "''")

                ' Deleting first keeps at most one check-in row per serial: scanning X with
                ' quantity 1 and then X with quantity 5 leaves a single row with quantity 5, not
                ' 6.
                Dim strSQLDel As String = "DELETE FROM Datasend WHERE dsActionID=" & intActionID & " AND dsSerial='" & strSQLSerial & "'"
                SQLCEExecuteSQLStatement(strSQLDel, strConnectionString)

                Dim strSQLStat As String = "INSERT INTO Datasend (dsActionID,dsProductCode,dsLocationID,dsSerial,dsQuantity,dsOperatorID) VALUES(" & intActionID & ",''," & intLocation & ",'" & strSQLSerial & "'," & intQuantity & "," & intOpID & ")"
                SQLCEExecuteSQLStatement(strSQLStat, strConnectionString)
            End If

            PopulateDG()
            DefaultValues()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Fires only when no handler has restarted the timer within the interval.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    'Scanner
    Private Sub clsScanner_DataRead(ByVal Data As String) Handles clsScanner.DataRead
        ResetCloseFormTimer(Timer1)
        Try
            ' An empty read is ignored and the scanner is left running.
            If String.IsNullOrEmpty(Data) Then
                Exit Sub
            End If

            txtBarcode.Text = Data.Trim
            ' A scan defaults the quantity to 1, so pressing Enter straight away saves one unit.
            txtQuantity.Text = "1"
            txtQuantity.Focus()
            txtQuantity.SelectAll()
            ' Stopping after the first good read means one trigger press yields one serial.
            clsScanner.StopScanner()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Invalid Scan", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
#End Region

#Region "Methods"
    'Populate DataGrid
    Private Sub PopulateDG()

        Dim conn As SqlCeConnection = New SqlCeConnection(mdlSubMain.strConnectionString)
        Dim cmd As SqlCeCommand = Nothing
        Dim reader As SqlCeDataReader = Nothing

        'Create new dataset 
        Dim ds As New DataSet
        Try

            'Create table
            Dim tbl As New DataTable("StockTransfer")
            'Add tbl into dataset
            ds.Tables.Add(tbl)
            'Create 3 columns
            tbl.Columns.Add(New DataColumn("ID", GetType(Integer)))
            tbl.Columns.Add(New DataColumn("Serial", GetType(String)))
            tbl.Columns.Add(New DataColumn("Quantity", GetType(Integer)))

            ' Newest rows come first, so the row cap below keeps the most recent entries.
            Dim strSQL As String = "SELECT dsID,dsSerial,dsQuantity FROM Datasend WHERE dsActionID=" & intActionID & " ORDER BY dsID DESC"

            'Execute sql statement 
            cmd = New SqlCeCommand(strSQL, conn)
            conn.Open()
            ' CloseConnection makes closing the reader also close conn.
            reader = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            Dim intCount As Integer = 0
            While reader.Read()
                ' With intRecordCount at 10 and 25 matching rows, only the 10 highest dsIDs are
                ' shown and the rest are never read.
                If intCount < intRecordCount Then
                    Dim dtrow As DataRow = ds.Tables("StockTransfer").NewRow
                    dtrow(0) = reader(0)
                    dtrow(1) = reader(1)
                    dtrow(2) = reader(2)
                    ds.Tables("StockTransfer").Rows.Add(dtrow)
                    intCount += 1
                Else
                    Exit While
                End If
            End While

            'Bind data into dgScanBarcode DataGrid
            dgScanBarcode.DataSource = ds.Tables("StockTransfer")

        Catch ex As Exception
            ' Only the message is kept; the calling handler's Catch displays it.
            Throw New Exception(ex.Message)
        Finally
            ds.Dispose()
            If reader IsNot Nothing Then reader.Close()
            If cmd IsNot Nothing Then cmd.Dispose()
            conn.Close()
        End Try
    End Sub


    Private Sub DefaultValues()
        Try
            ' CheckValidForm treats these exact placeholder strings as empty input, so any change
            ' here must be matched there.
            txtBarcode.Text = "<Product Serial>"
            txtQuantity.Text = "<Qty>"
            ' Selecting the placeholder lets the next keystroke replace it.
            txtBarcode.SelectAll()
            txtBarcode.Focus()
            intIndex = -1
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Private Function CheckValidForm() As Boolean
        Dim blnValidForm As Boolean
        Try
            'Check to see if Barcode entered is valid or not
            If txtBarcode.Text = "<Product Serial>" Or txtBarcode.Text.Trim = "" Then
                Throw New Exception("Item Barcode is Required field")
            End If
            'Check to see if Quantity entered is valid or not
            If IsNumeric(txtQuantity.Text) = False Or txtQuantity.Text = "<Qty>" Or txtQuantity.Text.Trim = "" Then
                Throw New Exception("Quantity is Required Number")
            End If
            ' Reached only when both checks passed; any failure jumps to the Catch, which reports
            ' it and returns False.
            blnValidForm = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            blnValidForm = False
        End Try
        Return blnValidForm
    End Function

    Private Sub DisableAllControls()
        Try
            'Disable entire form
            Me.Enabled = False
            ' DoEvents processes pending messages so the disabled state repaints at once.
            Application.DoEvents()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Private Sub EnableAllControls()
        Try
            'Enable entire form
            Me.Enabled = True
            ' DoEvents processes pending messages so the enabled state repaints at once.
            Application.DoEvents()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

#End Region


End Class
