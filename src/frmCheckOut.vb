' Records check-out scans into the local SQL Server Compact table Datasend under one fixed action
' ID, and lists the newest of those rows in a grid. On load a modal popup runs first, then the
' current location is read, the idle timer starts, the inputs are reset and the grid is filled. A
' serial comes from typing or from a scanner read while F14 is held, and Enter validates it and
' writes it, replacing any earlier row with the same serial for this action. Picking a grid row
' copies its ID, serial and quantity into form fields that Delete reads, and DefaultValues clears
' that selection after each write or delete.
Imports System.Data.SqlServerCe
Public Class frmCheckOut

    ''' <summary>
    ''' Grid row chosen by dgScanBarcode_Click; -1 means no selection, which btnDelete_Click rejects
    ''' and DefaultValues restores.
    ''' </summary>
    Dim intIndex As Integer = -1
    Dim intID As Integer
    Dim strSerial As String = ""
    Dim intQty As Integer
    ''' <summary>
    ''' Set from intOperatorID when the form instance is created, so a later change to intOperatorID
    ''' is not seen by this instance.
    ''' </summary>
    Dim intOpID As Integer = intOperatorID
    ''' <summary>
    ''' Read once in Load and written into dsLocationID on every insert; the label shows TRANSIT
    ''' whatever this value is.
    ''' </summary>
    Dim intLocation As Integer
    ''' <summary>
    ''' Filters the grid query and the duplicate-serial delete, and tags each insert; the row delete
    ''' in btnDelete_Click matches on dsID alone.
    ''' </summary>
    Dim intActionID As Integer = 7

    '*************************************************************************************
    '*************************************************************************************
    '
    '                       CLASSES AND MODULES
    '
    '*************************************************************************************
    '*************************************************************************************

    Private WithEvents clsScanner As New clsM3Scanner()


    '*************************************************************************************
    '*************************************************************************************
    '
    '                      FORM EVENTS 
    '
    '*************************************************************************************
    '*************************************************************************************

#Region "FORM EVENTS"

    ' =============================================
    ' Description:	<Form Load >
    ' =============================================
    Private Sub frmCheckOut_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Its dialog result is not checked, so loading goes on however the popup is closed.
            Dim pop As New frmCheckOutPopUp
            pop.ShowDialog()

            ' Read only after the popup returns.
            intLocation = CheckCurrentLocationID()
            lblLocation.Text = "TO : TRANSIT"

            ' closeFormTimer sets the idle period after which Timer1_Tick closes the form.
            Timer1.Interval = closeFormTimer
            Timer1.Enabled = True

            ' Inputs are reset before the grid is filled; a failure in either is shown in a
            ' message box and the form stays open.
            DefaultValues()
            PopulateDG()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ' =============================================
    ' Description:	<Form Closing >
    ' =============================================
    Private Sub frmCheckOut_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            ' The timer and scanner are released here, so any path that closes the form, including
            ' the idle tick, frees them.
            Timer1.Enabled = False
            Timer1.Dispose()
            clsScanner.Dispose()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ' =============================================
    ' Description:	<Form Key Pressed >
    ' =============================================
    Private Sub frmCheckOut_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try

            ' Enter, F1 and F2 reuse the button handlers, passing the key arguments as plain
            ' EventArgs; Escape only resets the inputs and leaves the database untouched.
            If e.KeyCode = Keys.Enter Then
                btnEnter_Click(Me, e)
            ElseIf e.KeyCode = Keys.Escape Then
                DefaultValues()
            ElseIf e.KeyCode = Keys.F1 Then
                btnDelete_Click(Me, e)
            ElseIf e.KeyCode = Keys.F2 Then
                btnExit_Click(Me, e)
            ElseIf e.KeyCode = Keys.F14 Then
                ' F14 acts as a hold-to-scan trigger: the scanner runs while the key is down, and
                ' KeyUp stops it.
                clsScanner.StartScanner()
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ' =============================================
    ' Description:	<Form Key Up >
    ' =============================================
    Private Sub frmCheckOut_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' A successful read in clsScanner_DataRead also stops the scanner, so either event can end
        ' a scan.
        If e.KeyCode = Keys.F14 Then
            clsScanner.StopScanner()
        End If
    End Sub

#End Region

    '*************************************************************************************
    '*************************************************************************************
    '
    '                      BUTTON EVENTS 
    '
    '*************************************************************************************
    '*************************************************************************************

#Region "BUTTON EVENTS"

    ' =============================================
    ' Description:	<Click btnDG>
    ' =============================================
    Private Sub dgScanBarcode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dgScanBarcode.Click
        Try
            ' Each user action restarts the idle timer. This is the only idle handling on the
            ' form, so any new input path should do the same.
            ResetCloseFormTimer(Timer1)

            ' CurrentRowIndex is -1 when the grid has no current row, for example when it is
            ' empty.
            intIndex = dgScanBarcode.CurrentRowIndex
            If intIndex = -1 Then Exit Sub

            ' Column positions 0, 1 and 2 follow the ID, Serial and Quantity columns that
            ' PopulateDG builds; reordering them there breaks this mapping.
            intID = CInt(dgScanBarcode.Item(intIndex, 0))
            strSerial = CStr(dgScanBarcode.Item(intIndex, 1))
            intQty = CInt(dgScanBarcode.Item(intIndex, 2))

            txtBarcode.Text = strSerial
            txtQuantity.Text = intQty.ToString
            ' The quantity is selected so a new value overtypes it before Enter.
            txtQuantity.Enabled = True
            txtQuantity.Focus()
            txtQuantity.SelectAll()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ' =============================================
    ' Description:	<Click btnDelete>
    ' =============================================
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try
            ResetCloseFormTimer(Timer1)

            ' The thrown message is shown by this method's Catch, so nothing is deleted without a
            ' selection.
            If intIndex = -1 Then Throw New Exception("Select A Row To Delete")

            Dim DR As DialogResult = MessageBox.Show("Confirm delete " & vbNewLine _
                & "Serial : " & strSerial & vbNewLine _
                & "Qty : " & intQty _
                , "Confirmation", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)

            If DR = Windows.Forms.DialogResult.Yes Then
                ' The row is chosen by its dsID from the grid, so only that record goes.
                Dim strSQL As String = "DELETE FROM Datasend WHERE dsID=" & intID
                SQLCEExecuteSQLStatement(strSQL, mdlSubMain.strConnectionString)
                PopulateDG()
            End If

            ' Runs on both Yes and No, so a fresh selection is needed before the next delete.
            DefaultValues()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ' =============================================
    ' Description:	<Click btnExit>
    ' =============================================
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            ' Closing fires frmCheckOut_Closing, which stops the timer and disposes the scanner.
            Me.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        End Try
    End Sub

    ' =============================================
    ' Description:	<Click btnEnter>
    ' =============================================
    Private Sub btnEnter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnter.Click
        Try
            ResetCloseFormTimer(Timer1)

            ' CheckValidForm shows its own message and returns False; the grid refresh and reset
            ' below still run, so invalid input is cleared.
            If CheckValidForm() = True Then

                ' Single quotes are doubled to sit inside the SQL string literal, e.g. AB'1
                ' becomes AB''1.
                Dim strScan As String = Replace(txtBarcode.Text.Trim, "'", "''")
                ' This local hides the intQty field, so the grid selection is untouched. CInt
                ' rounds text that IsNumeric allowed, e.g. "2.5" gives 2 and "3.5" gives 4, and an
                ' out-of-range number throws into the Catch.
                Dim intQty As Integer = CInt(txtQuantity.Text)

                ' Earlier rows with the same serial under this action are removed first, so a
                ' rescan replaces rather than adds: scanning S1 with qty 1 and then S1 with qty 3
                ' leaves one row with qty 3.
                Dim strDeleteSQL As String = "DELETE FROM Datasend " & _
                                         "WHERE dsActionID=" & intActionID & " " & _
                                         "AND dsSerial='" & strScan & "'"

                ' Delete first back to back scan
                SQLCEExecuteSQLStatement(strDeleteSQL, mdlSubMain.strConnectionString)

                ' Product code is stored empty; location comes from Load, operator from form
                ' creation, and the description from strCheckOutDescription with quotes doubled.
                Dim strInsertSQL As String = "INSERT INTO Datasend (dsActionID,dsProductCode,dsLocationID,dsSerial,dsQuantity,dsOperatorID,dsDescription) VALUES(" & intActionID & ",''," & intLocation & ",'" & strScan & "'," & intQty & "," & intOpID & ",'" & Replace(strCheckOutDescription, "'", "''") & "')"
                SQLCEExecuteSQLStatement(strInsertSQL, mdlSubMain.strConnectionString)

            End If

            ' Runs whether or not a row was written, so the grid always reflects the table
            ' afterwards.
            PopulateDG()
            DefaultValues()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
#End Region

    ' =============================================
    ' Description:	<Timer tick>
    ' =============================================
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            ' Reached only when no activity has restarted the timer in time.
            Me.Close()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    '*************************************************************************************
    '*************************************************************************************
    '
    '                      METHODS 
    '
    '*************************************************************************************
    '*************************************************************************************

#Region "METHODS"
    ' =============================================
    ' Description:	Default values
    ' =============================================
    Private Sub DefaultValues()
        Try
            ' CheckValidForm treats these exact placeholder strings as empty input, so changing
            ' one text means changing the check as well.
            txtBarcode.Text = "<Product Serial>"
            txtQuantity.Text = "<Qty>"
            txtBarcode.SelectAll()
            txtBarcode.Focus()
            ' Clearing the index makes Delete require a new grid selection.
            intIndex = -1

        Catch ex As Exception
            ' Only the message is kept; the calling handler shows it in its own message box.
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ' =============================================
    ' Description:	Populate the datagird
    ' =============================================
    Private Sub PopulateDG()
        Dim conn As New SqlCeConnection(mdlSubMain.strConnectionString)
        Dim cmd As SqlCeCommand = Nothing
        Dim reader As SqlCeDataReader = Nothing
        Dim ds As New DataSet

        Try

            ' Built fresh on each call and bound to the grid; its column order is what
            ' dgScanBarcode_Click reads by index.
            Dim dt As New DataTable("StockTransfer")
            ds.Tables.Add(dt)

            dt.Columns.Add(New DataColumn("ID", GetType(System.Int32)))
            dt.Columns.Add(New DataColumn("Serial", GetType(System.String)))
            dt.Columns.Add(New DataColumn("Quantity", GetType(System.Int32)))

            ' Sorting by dsID descending puts the newest scans first, so the row cap below keeps
            ' the most recent ones.
            Dim strSQL As String = "SELECT dsID,dsSerial,dsQuantity FROM Datasend WHERE dsActionID=" & intActionID & " ORDER BY dsID DESC"
            cmd = New SqlCeCommand(strSQL, conn)

            conn.Open()
            reader = cmd.ExecuteReader(CommandBehavior.SingleResult)

            Dim i As Integer = 0
            ' Stops after intRecordCount rows: with a limit of 50 and 80 matching rows, the 50
            ' newest are shown. A limit of 0 or less leaves the grid empty.
            Do While reader.Read
                If i < mdlSubMain.intRecordCount Then

                    Dim dr As DataRow = ds.Tables("StockTransfer").NewRow

                    dr(0) = reader(0)
                    dr(1) = reader(1)
                    dr(2) = reader(2)

                    ds.Tables("StockTransfer").Rows.Add(dr)

                    i += 1
                Else
                    Exit Do
                End If
            Loop

            Me.dgScanBarcode.DataSource = ds.Tables("StockTransfer")

        Catch ex As Exception
            Throw New Exception(ex.Message)
        Finally
            ds.Dispose()
            ' The reader is closed before its command is disposed and the connection closed, and
            ' each step also runs after a failure.
            If reader IsNot Nothing Then reader.Close()
            If cmd IsNot Nothing Then cmd.Dispose()
            conn.Close()
        End Try
    End Sub

#End Region

    '*************************************************************************************
    '*************************************************************************************
    '
    '                      M3 EVENT RELATED STUFF
    '
    '*************************************************************************************
    '*************************************************************************************

#Region "M3 EVENT RELATED STUFF"

    ' =============================================
    ' Description:	<Handle the event from the OEM scanner module this drops the read data into the buffer>
    ' =============================================
    Private Sub clsScanner_DataRead(ByVal Data As String) Handles clsScanner.DataRead

        ' Change the timer
        ResetCloseFormTimer(Timer1)

        Try

            ' An empty read is ignored, but the timer has already been restarted and the scanner
            ' keeps running.
            If String.IsNullOrEmpty(Data) Then Exit Sub

            txtBarcode.Text = Data.Trim()

            ' A read fills the serial, defaults the quantity to 1 and selects it for overtyping.
            txtQuantity.Text = "1"
            txtQuantity.Focus()
            txtQuantity.SelectAll()
            ' Stopping after one read gives one barcode per trigger press, even if F14 is still
            ' held.
            clsScanner.StopScanner()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Invalid Scan", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

#End Region

    '*************************************************************************************
    '*************************************************************************************
    '
    '                       FUNCTIONS
    '
    '*************************************************************************************
    '*************************************************************************************

#Region "FUNCTIONS"

    ' =============================================
    ' Description:	Check Valid Form
    ' =============================================
    Private Function CheckValidForm() As Boolean
        Try
            ' Or rather than OrElse means every condition is evaluated; any true one rejects the
            ' serial.
            If txtBarcode.Text = "<Product Serial>" Or txtBarcode.Text.Trim = "" Then Throw New Exception("Item Barcode is Required field")
            ' The quantity must pass IsNumeric, which also accepts decimals such as "2.5" that
            ' btnEnter_Click later rounds with CInt.
            If Not IsNumeric(txtQuantity.Text) Or txtQuantity.Text = "<Qty>" Or txtQuantity.Text.Trim = "" Then Throw New Exception("Quantity is Required Number")

            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

    ' =============================================
    ' Description:	DisableAllControls
    ' =============================================
    Private Sub DisableAllControls()

        Try
            ' Disabling the form blocks all of its controls at once; DoEvents lets pending
            ' messages run so the change is painted right away.
            Me.Enabled = False
            Application.DoEvents()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try


    End Sub

    ' =============================================
    ' Description:	Enable All Controls
    ' =============================================
    Private Sub EnableAllControls()

        Try
            ' Reverses DisableAllControls, and DoEvents again processes pending messages so the
            ' form repaints as enabled.
            Me.Enabled = True
            Application.DoEvents()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try

    End Sub
#End Region

End Class
