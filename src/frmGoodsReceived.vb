' Records goods received into the local SQL Server CE table Datasend, tagging every row with the
' action code held in intActionID. The operator scans a receival number, then a product code. The
' product's ProductTypeIsTraceable flag decides what comes next: traceable products need a
' separate serial scan with quantity fixed at 1, while untraceable ones reuse the code as the
' serial and take an editable quantity. Enter validates through CheckValidForm, then inserts a row
' or settles a duplicate serial, and PopulateDG reloads the grid. Clicking a grid row loads the
' fields that delete uses, and DefaultValues returns the form to its starting state. A timer
' closes the form after a period without activity.
Imports System.Data.SqlServerCe

Public Class frmGoodsReceived

#Region "Declarations "
    ''' <summary>
    ''' Raises DataRead for each scan. F14 key-down starts it and F14 key-up stops it, so it reads
    ''' only while the key is held.
    ''' </summary>
    Private WithEvents clsScanner As New clsM3Scanner

    Private intLocation As Integer
    ''' <summary>
    ''' -1 means no grid row is selected. DefaultValues sets it back to -1, and btnDelete_Click
    ''' refuses to run while it is -1.
    ''' </summary>
    Private intIndex As Integer = -1
    ''' <summary>
    ''' intID, strCode, strSerial and intQty hold the selected grid row for the delete confirmation
    ''' and its DELETE. btnEnter_Click declares same-named locals, so it never reads these.
    ''' </summary>
    Private intID As Integer
    Private strCode As String = ""
    Private strSerial As String = ""
    Private intQty As Integer
    ''' <summary>
    ''' Captured once when the form is constructed, so a later change to intOperatorID does not
    ''' reach this form's inserts.
    ''' </summary>
    Private intOpID As Integer = intOperatorID
    ''' <summary>
    ''' Filled by CheckValidForm just before each insert and stored in dsDescription; it is "N/A"
    ''' when the box is blank.
    ''' </summary>
    Private strReceivalNumber As String = ""
    ''' <summary>
    ''' Both the grid query and the duplicate-serial check filter on this value, so this form sees
    ''' only the rows it wrote under this code.
    ''' </summary>
    Private intActionID As Integer = 6
#End Region

    Private Sub frmGoodsReceived_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp


        ' Pairs with the F14 branch of KeyDown that starts the scanner.
        If e.KeyCode = Keys.F14 Then
            clsScanner.StopScanner()
        End If

    End Sub

    Private Sub frmGoodsReceived_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' intLocation is written into every inserted row, so it must be resolved before any
            ' scan can be entered.
            intLocation = CheckCurrentLocationID()
            lblLocation.Text = GetLocationName()

            ' Timer1_Tick closes the form on its first tick. User actions below restart this
            ' interval.
            Timer1.Interval = closeFormTimer
            Timer1.Enabled = True

            PopulateDG()
            DefaultValues()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub frmGoodsReceived_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            ' The timer is stopped before disposal so no further tick can call Close on a form
            ' that is already closing.
            Timer1.Enabled = False
            Timer1.Dispose()
            clsScanner.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

#Region "Keys"
    Private Sub frmGoodsReceived_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Enter, F1 and F2 reuse the button handlers, which reset the timer themselves. Escape
            ' only resets the fields and does not restart the timer.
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
#End Region

#Region "TextBox GotFocus"

    Private Sub txtReceivalNumber_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtReceivalNumber.GotFocus
        Try
            ' Clearing on every focus means revisiting this box erases the previous number. Unless
            ' a new one is scanned, CheckValidForm will then store "N/A".
            txtReceivalNumber.Text = ""
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub txtCode_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCode.GotFocus
        Try
            ResetCloseFormTimer(Timer1)
            ' DefaultValues also sets intIndex to -1, so moving into the code box drops any grid
            ' selection that delete would use.
            DefaultValues()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

#End Region

#Region "DataGrid Click"

    Private Sub dgScanBarcode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgScanBarcode.Click
        Try
            ResetCloseFormTimer(Timer1)

            ' Columns 0 to 3 follow the order PopulateDG builds: ID, Code, Serial, Quantity.
            intIndex = dgScanBarcode.CurrentRowIndex
            If intIndex = -1 Then
                Return
            End If

            intID = dgScanBarcode.Item(intIndex, 0)
            strCode = dgScanBarcode.Item(intIndex, 1)
            strSerial = dgScanBarcode.Item(intIndex, 2)
            intQty = dgScanBarcode.Item(intIndex, 3)

            txtCode.Text = strCode
            txtSerial.Text = strSerial
            txtQty.Text = intQty.ToString

            Dim strSQLTraceable As String
            Dim strTraceable As Object

            strSQLTraceable = "SELECT ProductTypeIsTraceable FROM ProductTypes WHERE ProductTypeCode='" & strCode.Replace("'", "''") & "'"
            strTraceable = SqlCommandReturnObject(strSQLTraceable)

            ' If the code is missing from ProductTypes, the lookup can return Nothing, which CInt
            ' turns into 0, so the editable-quantity branch runs. Editing here does not update the
            ' row; Enter treats the serial as a duplicate and goes through the prompts below.
            If CInt(strTraceable) = 0 Then
                txtQty.Enabled = True
                txtQty.Focus()
                txtQty.SelectAll()
            ElseIf CInt(strTraceable) = 1 Then
                txtSerial.Enabled = False
                txtQty.Enabled = False
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

#End Region

    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try


    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try
            ResetCloseFormTimer(Timer1)
            Dim strSQL As String
            Dim result As DialogResult

            ' Throwing routes the message through the handler's MessageBox, and DefaultValues is
            ' skipped on this path.
            If intIndex = -1 Then
                Throw New Exception("Select A Row To Delete")

            Else
                result = MessageBox.Show("Confirm delete " + vbNewLine + "Serial : " & strSerial & vbNewLine & "Qty : " & intQty, "Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)

                If result = DialogResult.Yes Then
                    ' Deletes by the dsID captured on the grid click, not by the values currently
                    ' in the text boxes.
                    strSQL = "DELETE FROM Datasend WHERE dsID=" & intID
                    SQLCEExecuteSQLStatement(strSQL, strConnectionString)
                    PopulateDG()
                End If
            End If

            ' Runs after either a Yes or a No, so the selection is cleared whatever the answer.
            DefaultValues()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

#Region "Enter Button"
    Private Sub btnEnter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEnter.Click
        Try
            ResetCloseFormTimer(Timer1)

            ' CheckValidForm shows its own error and also sets strReceivalNumber, so it must run
            ' before any INSERT below.
            If CheckValidForm() = True Then
                Dim strCode As String = txtCode.Text.Trim
                Dim strSerial As String = txtSerial.Text.Trim
                Dim intQty As Integer = CInt(txtQty.Text)

                Dim strSQLTraceable As String = "SELECT ProductTypeIsTraceable FROM ProductTypes WHERE ProductTypeCode='" & strCode.Replace("'", "''") & "'"
                Dim strTraceable As Object = SqlCommandReturnObject(strSQLTraceable)

                ' Duplicates are matched on serial alone under this action code, so the same
                ' serial under a different product code still counts as existing.
                Dim strSQLExists As String = "SELECT dsID FROM Datasend WHERE dsActionID=" & intActionID & " AND dsSerial='" & strSerial.Replace("'", "''") & "'"
                Dim dsID As Object = SqlCommandReturnObject(strSQLExists)

                If dsID Is Nothing Then
                    Dim strSQL As String = "INSERT INTO Datasend (dsActionID,dsProductCode,dsLocationID,dsSerial,dsQuantity,dsOperatorID,dsDescription) VALUES(" & intActionID & ",'" & strCode.Replace("'", "''") & "'," & intLocation & ",'" & strSerial.Replace("'", "''") & "'," & intQty & "," & intOpID & ",'" & strReceivalNumber.Replace("'", "''") & "')"
                    SQLCEExecuteSQLStatement(strSQL, strConnectionString)

                    ' A traceable product keeps its code and clears only the serial, so several
                    ' serials of one product can be scanned in a row.
                    If CInt(strTraceable) = 0 Then
                        DefaultValues()
                    ElseIf CInt(strTraceable) = 1 Then
                        txtSerial.Text = ""
                        txtSerial.Focus()
                    End If

                Else    'Serial Exists In Table

                    If CInt(strTraceable) = 1 Then    'Does Not Accept Dupliates

                        Dim result As DialogResult = MessageBox.Show("Traceable Serial [" & strSerial & "] Has Already Been Received - Accept New Item And Delete Old Item?", "Serial Exists", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                        If result = DialogResult.Yes Then

                            ' Replacement deletes the old row and then inserts a fresh one, so the
                            ' item gets a new dsID rather than an updated row.
                            Dim strSQLDelete As String = "DELETE FROM Datasend WHERE dsID=" & dsID
                            SQLCEExecuteSQLStatement(strSQLDelete, strConnectionString)

                            Dim strSQL As String = "INSERT INTO Datasend (dsActionID,dsProductCode,dsLocationID,dsSerial,dsQuantity,dsOperatorID,dsDescription) VALUES(" & intActionID & ",'" & strCode.Replace("'", "''") & "'," & intLocation & ",'" & strSerial.Replace("'", "''") & "'," & intQty & "," & intOpID & ",'" & strReceivalNumber.Replace("'", "''") & "')"
                            SQLCEExecuteSQLStatement(strSQL, strConnectionString)
                        End If

                        ' Runs on both Yes and No, ready for the next serial of the same product.
                        txtSerial.Text = ""
                        txtSerial.Focus()

                    ElseIf CInt(strTraceable) = 0 Then    'Accepts Dupliates
                        Dim result As DialogResult = MessageBox.Show("Untraceable Serial [" & strSerial & "] Has Already Been Received - Add To Existing Quantity?", "Serial Exists", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                        If result = DialogResult.Yes Then

                            ' The stored quantity is read before the delete, because the row is
                            ' gone afterwards.
                            Dim strSQLGetQty As String = "SELECT dsQuantity FROM Datasend WHERE dsID=" & dsID
                            Dim dsQTY As Object = SqlCommandReturnObject(strSQLGetQty)

                            Dim strSQLDelete As String = "DELETE FROM Datasend WHERE dsID=" & dsID
                            SQLCEExecuteSQLStatement(strSQLDelete, strConnectionString)

                            ' Merges the quantities: an existing 5 plus an entered 3 gives a new
                            ' row with quantity 8, which replaces the old one.
                            intQty += dsQTY

                            Dim strSQL As String = "INSERT INTO Datasend (dsActionID,dsProductCode,dsLocationID,dsSerial,dsQuantity,dsOperatorID,dsDescription) VALUES(" & intActionID & ",'" & strCode.Replace("'", "''") & "'," & intLocation & ",'" & strSerial.Replace("'", "''") & "'," & intQty & "," & intOpID & ",'" & strReceivalNumber.Replace("'", "''") & "')"
                            SQLCEExecuteSQLStatement(strSQL, strConnectionString)
                        End If

                        DefaultValues()
                    End If

                End If

            End If

            ' Runs even when validation failed, so the grid is refreshed on every Enter.
            PopulateDG()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
#End Region

#Region "Timer"
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            ' Because most user actions restart the interval, this fires only after the form has
            ' been idle for the full closeFormTimer period.
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Rebuilds the grid's table from Datasend on each call. Rows are read newest dsID first and
    ''' reading stops after intRecordCount rows; with a limit of 50 and 80 matching rows, only the
    ''' 50 highest dsIDs appear.
    ''' </summary>
    Private Sub PopulateDG()
        Dim sqlComm As SqlCeCommand
        Dim sqlConn As New SqlCeConnection(strConnectionString)
        sqlComm = Nothing
        Dim sqlReader As SqlCeDataReader = Nothing

        Dim ds As New DataSet


        Try
            Dim dt As New DataTable("GoodsReceived")
            Dim intX As Integer
            Dim strSQL As String

            ds.Tables.Add(dt)

            dt.Columns.Add(New DataColumn("ID", GetType(Integer)))
            dt.Columns.Add(New DataColumn("Code", GetType(String)))
            dt.Columns.Add(New DataColumn("Serial", GetType(String)))
            dt.Columns.Add(New DataColumn("Quantity", GetType(Integer)))

            strSQL = "SELECT dsID,dsProductCode,dsSerial,dsQuantity FROM Datasend WHERE dsActionID=" & intActionID & " ORDER BY dsID DESC"
            sqlComm = New SqlCeCommand(strSQL, sqlConn)
            sqlConn.Open()
            sqlReader = sqlComm.ExecuteReader(CommandBehavior.SingleResult)

            intX = 0
            Do While sqlReader.Read()
                ' The limit is checked before each add, so a limit of 0 leaves the grid empty
                ' while still binding the empty table.
                If intX < intRecordCount Then
                    'Populate the DataTable with Data
                    Dim NewRowData As DataRow = ds.Tables("GoodsReceived").NewRow()
                    NewRowData(0) = sqlReader(0)
                    NewRowData(1) = sqlReader(1)
                    NewRowData(2) = sqlReader(2)
                    NewRowData(3) = sqlReader(3)
                    ds.Tables("GoodsReceived").Rows.Add(NewRowData)

                    intX = intX + 1
                Else
                    'record count reached
                    Exit Do
                End If
            Loop

            dgScanBarcode.DataSource = ds.Tables("GoodsReceived")

        Catch ex As Exception
            ' Only the message is kept. Callers catch it in their own handlers and show it in a
            ' MessageBox.
            Throw New Exception(ex.Message)
        Finally
            ds.Dispose()
            ' The reader and command are released before the connection is closed. The Nothing
            ' checks cover a failure before they were created.
            If sqlReader IsNot Nothing Then sqlReader.Close()
            If sqlComm IsNot Nothing Then sqlComm.Dispose()
            sqlConn.Close()
        End Try
    End Sub

    Private Sub DefaultValues()
        Try

            txtCode.SelectAll()
            ' Focus is set before the placeholders are written. The placeholder strings are
            ' exactly the values CheckValidForm treats as empty.
            txtCode.Focus()

            txtCode.Text = "<Product Code>"
            txtSerial.Text = "<Product Serial>"
            txtQty.Text = "<Qty>"
            intIndex = -1

            txtCode.Enabled = True
            ' Only the code box is enabled, so the operator must scan a product before the serial
            ' or quantity boxes accept input.
            txtSerial.Enabled = False
            txtQty.Enabled = False

        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

#Region "Scanner"

    Private Sub clsScanner_DataRead(ByVal Data As String) Handles clsScanner.DataRead

        ResetCloseFormTimer(Timer1)

        Dim strData As String = ""

        Try
            ' An empty scan leaves the Try early, so StopScanner below is not reached and the
            ' scanner keeps running.
            If String.IsNullOrEmpty(Data) Then Exit Try
            strData = Data.Trim

            ' The scan is routed by whichever box has focus, and each branch moves focus to the
            ' next expected input.
            If txtReceivalNumber.Focused Then
                txtReceivalNumber.Text = strData
                txtCode.SelectAll()
                txtCode.Focus()
                Return

            ElseIf txtCode.Focused Then

                Dim strSQLTraceable As String = "SELECT ProductTypeIsTraceable FROM ProductTypes WHERE ProductTypeCode='" & strData.Replace("'", "''") & "'"
                Dim strTraceable As Object = SqlCommandReturnObject(strSQLTraceable)

                ' An unknown product resets the form instead of guessing a traceable flag.
                If strTraceable Is Nothing Then
                    DefaultValues()
                    MessageBox.Show("Unknown Product Code Please Check Database And Update Device", "Unknown Code", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    ' DoEvents and the short sleep let the form process pending messages before
                    ' the handler returns.
                    Application.DoEvents()
                    System.Threading.Thread.Sleep(10)
                    Return
                End If

                ' Traceable products are counted one item per serial, so quantity is fixed at 1
                ' and locked.
                If CInt(strTraceable) = 1 Then
                    txtCode.Text = strData
                    txtSerial.Enabled = True
                    txtSerial.Focus()
                    txtSerial.SelectAll()
                    txtQty.Enabled = False
                    txtQty.Text = "1"

                ElseIf CInt(strTraceable) = 0 Then
                    ' For untraceable products the code doubles as the serial, and only the
                    ' quantity is left to confirm; it defaults to 1.
                    txtCode.Text = strData
                    txtSerial.Enabled = False
                    txtSerial.Text = strData
                    txtQty.Enabled = True
                    txtQty.Text = "1"
                    txtQty.Focus()
                    txtQty.SelectAll()
                End If
                ' The code branches return here, so StopScanner is reached only after a serial
                ' scan or when no tracked box has focus.
                Return

            ElseIf txtSerial.Focused Then
                txtSerial.Text = strData

            End If

            clsScanner.StopScanner()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Invalid Scan", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

#End Region

    Private Function CheckValidForm() As Boolean
        Try
            ' Sets strReceivalNumber as a side effect; blank or placeholder text becomes "N/A".
            If txtReceivalNumber.Text = "<Receival Number>" Or txtReceivalNumber.Text = "" Then
                strReceivalNumber = "N/A"
            Else
                strReceivalNumber = txtReceivalNumber.Text
            End If

            If txtCode.Text = "<Product Code>" Or txtCode.Text = "" Then
                Throw New Exception("Product Barcode is Required field")
            End If
            If txtSerial.Text = "<Product Serial>" Or txtSerial.Text.Trim = "" Then
                Throw New Exception("Item Barcode is Required field")
            End If
            ' IsNumeric accepts decimals: "2.5" passes here, and CInt in btnEnter_Click then
            ' rounds it to 2 by banker's rounding.
            If Not IsNumeric(txtQty.Text) Or txtQty.Text = "<Qty>" Or txtQty.Text.Trim = "" Then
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
            ' DoEvents lets the disabled state repaint before the caller continues.
            Me.Enabled = False
            Application.DoEvents()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Private Sub EnableAllControls()
        Try
            ' Mirrors DisableAllControls, re-enabling the whole form and pumping pending messages.
            Me.Enabled = True
            Application.DoEvents()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

End Class
