''' <summary>
''' A stock-take screen on a handheld scanner where the operator scans or picks a serial, enters a
''' quantity, and saves the pair as a row in the local SQL CE Datasend table, tagged with action 5.
''' Saving a serial first deletes any earlier action-5 row for that serial. The grid shows the
''' newest of those rows, capped at intRecordCount, and is rebuilt after each save or delete.
''' Clicking a grid row copies its ID, serial and quantity into fields that btnDelete_Click reads
''' later, and DefaultValues clears the inputs and sets intIndex back to -1. Timer1 closes the form
''' when it runs out, and scans, grid clicks, barcode focus, saves and deletes restart it.
''' </summary>
Public Class frmStockTake

    Private WithEvents clsScanner As New clsM3Scanner
    ''' <summary>
    ''' -1 means no grid row is selected. btnDelete_Click refuses to act while it is -1, and
    ''' DefaultValues puts it back to -1.
    ''' </summary>
    Private intIndex As Integer = -1
    ''' <summary>
    ''' intID, strSerial and intQty are copied from grid columns 0 to 2 on a row click. The delete
    ''' uses the ID, and the serial and quantity only appear in the confirmation text.
    ''' </summary>
    Private intID As Integer
    Private strSerial As String = ""
    Private intQty As Integer
    ''' <summary>
    ''' This value is taken from intOperatorID when the form instance is built, so rows saved by
    ''' this form keep that operator even if intOperatorID changes later.
    ''' </summary>
    Private intOpID As Integer = intOperatorID
    Private intLocation As Integer
    ''' <summary>
    ''' Action code 5 is used to read, replace and list rows, so Datasend rows with other action IDs
    ''' never show up in this grid and are never replaced by a save here.
    ''' </summary>
    Private intActionID As Integer = 5

#Region "EVENTS"

    Private Sub frmStockTake_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        ' Releasing F14 stops the scanner that pressing F14 started in KeyDown, so scanning runs
        ' only while the key is held down.
        If e.KeyCode = Keys.F14 Then
            clsScanner.StopScanner()
        End If
    End Sub

    Private Sub frmStockTake_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            ' The location is looked up once at load and written into every row this form inserts.
            intLocation = CheckCurrentLocationID()
            lblLocation.Text = GetLocationName()
            Timer1.Interval = closeFormTimer

            Timer1.Enabled = True

            PopulateDG()
            DefaultValues()


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub
    Private Sub frmStockTake_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            Timer1.Enabled = False
            Timer1.Dispose()
            clsScanner.Dispose()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    Private Sub frmStockTake_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Try

            ' Keys: Enter saves, Escape clears the inputs, F1 deletes the selected row, F2 closes
            ' the form, and F14 starts the scanner.
            If e.KeyCode = Keys.Enter Then
                btnEnter_Click(Me, e)
            ElseIf e.KeyCode = Keys.Escape Then
                DefaultValues()
            ElseIf e.KeyCode = Keys.F1 Then
                btnDelete_Click(Me, e)
            ElseIf e.KeyCode = Keys.F2 Then
                btnExit_Click(Me, e)
            ElseIf e.KeyCode = Keys.F14 Then
                clsScanner.StartScanner()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        End Try

    End Sub
    Private Sub txtBarcode_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBarcode.GotFocus

        Try
            ResetCloseFormTimer(Timer1)

            ' Focusing the barcode box drops any grid selection and typed values, because
            ' DefaultValues sets intIndex back to -1.
            DefaultValues()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub
    Private Sub dgScanBarcode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgScanBarcode.Click

        Try
            ResetCloseFormTimer(Timer1)

            ' CurrentRowIndex is -1 when the grid has no current row, for example when it is
            ' empty.
            intIndex = dgScanBarcode.CurrentRowIndex

            If intIndex = -1 Then Exit Sub

            ' Indexes 0, 1 and 2 match the ID, Serial and Quantity columns that PopulateDG builds,
            ' so reordering those columns breaks this code.
            intID = dgScanBarcode.Item(intIndex, 0)
            strSerial = dgScanBarcode.Item(intIndex, 1)
            intQty = dgScanBarcode.Item(intIndex, 2)

            txtBarcode.Text = strSerial
            txtQuantity.Text = (intQty).ToString
            txtQuantity.Enabled = True
            txtQuantity.Focus()
            txtQuantity.SelectAll()


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub
    Private Sub btnEnter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnter.Click

        Try
            ' Each user action restarts the idle timer, counting as activity for the inactivity
            ' close.
            ResetCloseFormTimer(Timer1)

            Dim strSQL As String

            If CheckValidForm() = True Then

                ''INSERT ITEMS INTO DataSend TABLE
                Dim strBarcode As String = txtBarcode.Text.Trim
                ' This local hides the field of the same name, so the selected-row quantity that
                ' btnDelete_Click shows is not changed here.
                Dim intQty As Integer = txtQuantity.Text

                ' Deleting first turns the insert into a replace. Scanning serial X with quantity
                ' 1 and then again with quantity 3 leaves one row with quantity 3. Single quotes
                ' are doubled so the serial can be placed inside the SQL literal.
                strSQL = "DELETE FROM Datasend WHERE dsActionID=" & intActionID & " AND dsSerial='" & strBarcode.Replace("'", "''") & "'"
                SQLCEExecuteSQLStatement(strSQL, strConnectionString)

                'Insert Data
                strSQL = "INSERT INTO Datasend (dsActionID,dsProductCode,dsLocationID,dsSerial,dsQuantity,dsOperatorID) VALUES(" & intActionID & ",'',"
                strSQL &= intLocation & ",'" & strBarcode.Replace("'", "''") & "'," & intQty & "," & intOpID & ")"

                SQLCEExecuteSQLStatement(strSQL, strConnectionString)

            End If

            ' The refresh and reset run even when validation fails, so the inputs are cleared
            ' after the error message.
            Call PopulateDG()
            Call DefaultValues()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try
            ResetCloseFormTimer(Timer1)

            ' Throwing here lands in the Catch below, which shows the message and deletes nothing.
            If intIndex = -1 Then Throw New Exception("Select A Row To Delete")

            Dim result As DialogResult
            result = MessageBox.Show("Confirm delete " & vbCrLf & _
                                    "Serial : " & strSerial & vbCrLf & _
                                    "Qty : " & intQty, "Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)


            If result = DialogResult.Yes Then

                'pass delete string
                Dim strSQL As String = "DELETE FROM Datasend WHERE dsID=" & intID

                ' The row is deleted by the dsID captured when the grid row was clicked, and the
                ' grid is rebuilt only when the operator confirms.
                SQLCEExecuteSQLStatement(strSQL, strConnectionString)
                PopulateDG()

            End If

            DefaultValues()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        End Try

    End Sub
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()

        Catch ex As Exception

            WriteLog(ex.Message)
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        End Try

    End Sub
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            ' The tick fires once the interval passes with no ResetCloseFormTimer call. The
            ' Closing handler then stops and disposes the timer.
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        End Try
    End Sub
    Private Sub clsScanner_DataRead(ByVal Data As String) Handles clsScanner.DataRead

        ResetCloseFormTimer(Timer1)

        Try

            ' An empty read is ignored and leaves the scanner running.
            If String.IsNullOrEmpty(Data) Then Exit Sub

            txtBarcode.Text = Data

            ' A scan sets the quantity to 1, so pressing Enter straight away records one unit.
            txtQuantity.Text = "1"
            txtQuantity.Focus()
            txtQuantity.SelectAll()

            ' Stopping after each good read means one F14 press gives one barcode.
            clsScanner.StopScanner()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Invalid Scan", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

#End Region

#Region "METHODS"

    ''' <summary>
    ''' Builds an ID/Serial/Quantity table from the action-5 rows and binds it to the grid. Errors
    ''' are rethrown so that the calling handler shows them.
    ''' </summary>
    Private Sub PopulateDG()

        Dim sdrDataReader As SqlServerCe.SqlCeDataReader = Nothing
        Dim sqlConnection1 As New SqlServerCe.SqlCeConnection(strConnectionString)
        Dim sqlCmd As SqlServerCe.SqlCeCommand = Nothing
        Dim dsData As New DataSet

        Try

            Dim tbTable As New DataTable("StockTake")
            dsData.Tables.Add(tbTable)
            tbTable.Columns.Add(New DataColumn("ID", GetType(Integer)))
            tbTable.Columns.Add(New DataColumn("Serial", GetType(String)))
            tbTable.Columns.Add(New DataColumn("Quantity", GetType(Integer)))

            Dim sql_select As String
            sql_select = "SELECT dsID,dsSerial,dsQuantity FROM Datasend WHERE dsActionID=" & intActionID & " ORDER BY dsID DESC"
            sqlCmd = New SqlServerCe.SqlCeCommand(sql_select, sqlConnection1)
            sqlConnection1.Open()
            ' CloseConnection ties the connection to the reader, so closing the reader in Finally
            ' also closes the connection.
            sdrDataReader = sqlCmd.ExecuteReader(CommandBehavior.CloseConnection)

            Dim i As Integer = 0
            Do While sdrDataReader.Read
                ' Rows come newest first by dsID, so this keeps the newest intRecordCount rows.
                ' For example, with a limit of 10 and 25 rows, only the 10 highest IDs are shown.
                If i < intRecordCount Then
                    Dim newrow As DataRow = dsData.Tables("StockTake").NewRow()
                    newrow(0) = sdrDataReader(0)
                    newrow(1) = sdrDataReader(1)
                    newrow(2) = sdrDataReader(2)
                    dsData.Tables("StockTake").Rows.Add(newrow)
                Else
                    Exit Do
                End If
                i = i + 1
            Loop

            dgScanBarcode.DataSource = dsData.Tables("StockTake")

        Catch ex As Exception
            ' Only the message is kept when the error is rethrown to the caller's MessageBox.
            Throw New Exception(ex.Message)

        Finally
            dsData.Dispose()
            If sdrDataReader IsNot Nothing Then sdrDataReader.Close()
            If sqlCmd IsNot Nothing Then sqlCmd.Dispose()
            sqlConnection1.Close()
        End Try

    End Sub
    Private Sub DefaultValues()

        Try

            ' CheckValidForm treats these placeholder texts the same as empty input.
            txtBarcode.Text = "<Product Serial>"
            txtQuantity.Text = "<Qty>"

            txtBarcode.SelectAll()
            txtBarcode.Focus()

            intIndex = -1

        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Shows its own error message and returns False instead of throwing, so btnEnter_Click simply
    ''' skips the save.
    ''' </summary>
    Private Function CheckValidForm() As Boolean

        Try

            If txtBarcode.Text = "<Product Serial>" Or _
                txtBarcode.Text.Trim = "" Then
                Throw New Exception("Item Barcode is Required field")
            End If

            ' IsNumeric runs first. Together with the placeholder and blank checks, this means
            ' btnEnter_Click only converts text that passed as numeric.
            If Not IsNumeric(txtQuantity.Text) Or _
                txtQuantity.Text = "<Qty>" Or _
                txtQuantity.Text.Trim = "" Then
                Throw New Exception("Quantity is Required Number")
            End If

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function
    Private Sub DisableAllControls()

        Try
            ' DoEvents handles pending messages so the disabled state is drawn before control
            ' returns.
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


#End Region

End Class
