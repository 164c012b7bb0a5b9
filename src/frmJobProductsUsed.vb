Imports System.Data.SqlServerCe

''' <summary>
''' The products used on the job JobServiceNumber: add a serial and quantity (typed or scanned with
''' F14 held), change the quantity of a serial already on the job, delete one, then Next to the job
''' status screen.
''' </summary>
Public Class frmJobProductsUsed

    ''' <summary>
    ''' Its DataRead fills the entry fields; it runs while F14 is held, stops on key-up or after a
    ''' read, and is disposed in Closing.
    ''' </summary>
    Private WithEvents clsScanner As New clsM3Scanner
    ''' <summary>
    ''' Row last clicked, -1 for none; only Delete reads it, and DefaultValues resets it after load,
    ''' Escape, Enter and Delete, so each delete needs a fresh click.
    ''' </summary>
    Private intIndex As Integer = -1
    Private strSerial As String = ""

#Region "EVENTS"

    Private Sub frmJobProductsUsed_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            lblJobNo.Text = JobServiceNumber
            ' Timer1_Tick closes the form after closeFormTimer milliseconds; the click, Enter,
            ' Delete and scan handlers each pass Timer1 to ResetCloseFormTimer.
            Timer1.Interval = closeFormTimer
            Timer1.Enabled = True
            PopulateDG()
            DefaultValues()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub frmJobProductsUsed_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            ' Stopped first so no tick calls Close again while the form is closing; this also runs
            ' after Timer1_Tick and btnNext_Click close the form.
            Timer1.Enabled = False
            Timer1.Dispose()
            clsScanner.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub frmJobProductsUsed_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Enter saves, Escape discards the entry and row selection, F1 deletes, F2 moves on to
            ' the status screen; F14 scans until its key-up.
            If e.KeyCode = Keys.Enter Then
                btnEnter_Click(Me, e)
            ElseIf e.KeyCode = Keys.Escape Then
                DefaultValues()
            ElseIf e.KeyCode = Keys.F1 Then
                btnDelete_Click(Me, e)
            ElseIf e.KeyCode = Keys.F2 Then
                btnNext_Click(Me, e)
            ElseIf e.KeyCode = Keys.F14 Then
                clsScanner.StartScanner()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub frmJobProductsUsed_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.F14 Then clsScanner.StopScanner()
    End Sub

    Private Sub dgProducts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgProducts.Click
        Try
            ResetCloseFormTimer(Timer1)
            intIndex = dgProducts.CurrentRowIndex
            If intIndex = -1 Then Exit Sub

            ' Cell order 0 Serial, 1 Quantity follows the columns built in PopulateDG.
            strSerial = dgProducts.Item(intIndex, 0)
            ' With the row's serial in txtBarcode, Enter finds it in the grid and updates its
            ' quantity instead of adding a row.
            txtBarcode.Text = strSerial
            txtQuantity.Text = dgProducts.Item(intIndex, 1).ToString
            txtQuantity.Focus()
            txtQuantity.SelectAll()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnEnter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnter.Click
        Try
            ResetCloseFormTimer(Timer1)
            ' CheckValidForm shows its own message; the reload and DefaultValues below run either
            ' way, so a rejected entry is cleared too.
            If CheckValidForm() = True Then
                Dim strBarcode As String = txtBarcode.Text.Trim
                ' The text is converted through Double and rounded half to even: "2.5" gives 2 and
                ' "3.5" gives 4; zero and negatives pass, and values beyond Integer range throw to
                ' the Catch.
                Dim intQty As Integer = txtQuantity.Text
                ' A serial already on the job gets the new quantity instead of a second row.
                If CType(dgProducts.DataSource, DataTable).Select("Serial='" & strBarcode.Replace("'", "''") & "'").Length > 0 Then
                    clsJobUpdate.updateProductsUsed(JobServiceNumber, strBarcode, intQty)
                Else
                    ' This time stamp is what PopulateDG sorts newest first, so an added serial
                    ' shows at the top of the grid.
                    clsJobUpdate.insertProductsUsed(JobServiceNumber, DateTime.Now, strBarcode, intQty, "")
                End If
            End If
            PopulateDG()
            DefaultValues()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try
            ResetCloseFormTimer(Timer1)
            ' intIndex is -1 after any DefaultValues, so the Catch shows this message until a row
            ' is clicked again.
            If intIndex = -1 Then Throw New Exception("Select A Row To Delete")

            If MessageBox.Show("Confirm delete " & vbCrLf & "Serial : " & strSerial, "Confirmation", MessageBoxButtons.YesNo, _
                               MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                clsJobUpdate.deleteProductsUsed(JobServiceNumber, strSerial)
                PopulateDG()
            End If
            DefaultValues()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Try
            ' The idle timer stays off while the status screen is open over this one.
            Timer1.Enabled = False
            Dim frm As New frmJobProcess
            ' ShowDialog blocks until the status screen closes; only then does this form close.
            frm.ShowDialog()
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub clsScanner_DataRead(ByVal Data As String) Handles clsScanner.DataRead
        ResetCloseFormTimer(Timer1)
        Try
            ' An empty read leaves the scanner running, since StopScanner below is not reached.
            If String.IsNullOrEmpty(Data) Then Exit Sub
            txtBarcode.Text = Data
            ' A scan only fills the fields with quantity 1; Enter saves. A serial already on the
            ' job with quantity 3, scanned and entered, becomes 1, not 4.
            txtQuantity.Text = "1"
            txtQuantity.Focus()
            txtQuantity.SelectAll()
            clsScanner.StopScanner()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Invalid Scan", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

#End Region

#Region "METHODS"

    ''' <summary>
    ''' Each call builds a new table, Serial then Quantity as dgProducts_Click reads them by index,
    ''' and makes it the DataSource that btnEnter_Click searches for duplicates.
    ''' </summary>
    Private Sub PopulateDG()
        Dim conn As New SqlCeConnection(strConnectionString)
        Dim cmd As SqlCeCommand = Nothing
        Dim reader As SqlCeDataReader = Nothing
        Try
            Dim tbl As New DataTable("ProductsUsed")
            tbl.Columns.Add(New DataColumn("Serial", GetType(String)))
            tbl.Columns.Add(New DataColumn("Quantity", GetType(Integer)))

            cmd = New SqlCeCommand("SELECT Serial, Quantity FROM ProductsUsed WHERE ServiceNumber=@ServiceNumber ORDER BY DateTimeStamp DESC", conn)
            cmd.Parameters.AddWithValue("@ServiceNumber", JobServiceNumber)
            conn.Open()
            reader = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            Do While reader.Read
                tbl.Rows.Add(reader(0), reader(1))
            Loop
            dgProducts.DataSource = tbl
        Catch ex As Exception
            ' Callers show only this message; on failure the grid keeps its previous table.
            Throw New Exception(ex.Message)
        Finally
            If reader IsNot Nothing Then reader.Close()
            If cmd IsNot Nothing Then cmd.Dispose()
            conn.Close()
        End Try
    End Sub

    Private Sub DefaultValues()
        ' CheckValidForm rejects these exact strings, so a change here must be made there too.
        txtBarcode.Text = "<Product Serial>"
        txtQuantity.Text = "<Qty>"
        txtBarcode.SelectAll()
        txtBarcode.Focus()
        intIndex = -1
    End Sub

    Private Function CheckValidForm() As Boolean
        Try
            ' The first failing rule throws, so one message shows, barcode first; a barcode of
            ' spaces fails through Trim.
            If txtBarcode.Text = "<Product Serial>" Or txtBarcode.Text.Trim = "" Then
                Throw New Exception("Item Barcode is Required field")
            End If
            If Not IsNumeric(txtQuantity.Text) Or txtQuantity.Text = "<Qty>" Or txtQuantity.Text.Trim = "" Then
                Throw New Exception("Quantity is Required Number")
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return False
        End Try
    End Function

#End Region

End Class
