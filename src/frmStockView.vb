' Shows the stock held at the device's current location in a grid, read from the local SQL CE
' Inventory table. Pressing Enter or the Enter button refreshes that table from a web service. The
' refresh retries the download and shows a dial-up screen after each failure, then swaps the local
' rows and rebinds the grid. A timer started at load closes the form once it has been idle. The
' download handler pauses that timer while it works and restarts it afterwards, and F2, the exit
' button or the timer close the form.
Imports System.ComponentModel
Public Class frmStockView
    Dim intIndex As Integer = -1
    Dim intID As Integer
    Dim strSerial As String = ""
    Dim intQty As Integer
    Dim intOpID As Integer
    ''' <summary>
    ''' Assigned only in the Load handler; both the service request and the grid filter use this
    ''' value.
    ''' </summary>
    Dim intLocation As Integer
    Dim intActionID As Integer
    Public Sub New()
        MyBase.New()
        intOpID = intOperatorID
        intActionID = 5

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub
    Private Sub frmStockView_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The location id must be set before PopulateDG runs, because the grid query filters
            ' on it.
            intLocation = CheckCurrentLocationID()
            lblLocation.Text = GetLocationName()
            ' Once enabled, the timer closes the form after closeFormTimer milliseconds unless a
            ' handler resets it first.
            Timer1.Interval = closeFormTimer
            Timer1.Enabled = True
            PopulateDG(intLocation)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    Private Sub frmStockView_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            ' Stopping and disposing the timer here means no further Tick can call Close during or
            ' after closing.
            Timer1.Enabled = False
            Timer1.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    Private Sub frmStockView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Enter starts the same download as the button, Escape does nothing, and F2 closes the
            ' form like the exit button.
            If e.KeyCode = Keys.Enter Then btnEnter_Click(Me, e)
            If e.KeyCode = Keys.Escape Then Exit Sub
            If e.KeyCode = Keys.F2 Then btnExit_Click(Me, e)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    Private Sub txtBarcode_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            ResetCloseFormTimer(Timer1)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    Private Sub btnEnter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnter.Click
        Dim ds As New DataSet
        Dim strCode, strDesc, strSQL, strTable As String
        Dim intStock, intLocationID As Integer
        Dim blnSuccess As Boolean = False
        Dim intAttempt As Integer
        Dim strReturn As String = ""
        Try
            ' The auto-close timer is reset and then disabled, so it cannot close the form
            ' mid-download; the Finally block turns it back on.
            ResetCloseFormTimer(Timer1)
            Timer1.Enabled = False
            ' The location name is saved so the Finally block can restore it after the temporary
            ' status messages.
            strReturn = lblLocation.Text
            lblLocation.Text = "Please wait downloading..."
            ' DoEvents lets the label repaint before the blocking download starts.
            Application.DoEvents()
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' intAttempt starts at 0 and the loop runs while it is 3 or less, so there are at
            ' most four attempts (0, 1, 2, 3).
            While blnSuccess = False And intAttempt <= 3
                WriteLog("downloading invnetory")
                If DownloadInventory(ds) Then
                    Application.DoEvents()
                    blnSuccess = True
                    WriteLog("downloading inventory - successful")
                    Exit While
                Else
                    intAttempt += 1
                    blnSuccess = False
                    ' The dial-up screen is shown after each failed attempt, and the loop
                    ' continues whatever that screen returns.
                    ConnectGPRS()
                End If
            End While
            WriteLog("downloading inventory- " & blnSuccess)
            If blnSuccess = True Then
                ' The local table is cleared only after a successful download and once every row
                ' has been read, so a failed download or an unreadable row leaves the previous copy.
                Dim strInserts As New List(Of String)
                For Each row As DataRow In ds.Tables("Inventory").Rows()
                    ' Single quotes are stripped because the values go inside quoted SQL literals;
                    ' for example, a name O'Neil is stored as ONeil.
                    strCode = Replace(row("ProductTypeCode"), "'", "")
                    strDesc = Replace(row("ProductTypeName"), "'", "")
                    intStock = row("ProductQuantity")
                    intLocationID = row("ProductLocationID")
                    strSQL = "INSERT INTO Inventory(dsInventoryBarcode,dsInventoryDescription,dsLocationID,dsInventoryQuantity) VALUES('" & strCode & "','" & strDesc & "'," & intLocationID & "," & intStock & ")"
                    strInserts.Add(strSQL)
                Next
                ' The delete statement and every collected insert are handed over together, so the
                ' old rows are removed only once the new list is complete.
                SQLCEReplaceRows("DELETE FROM Inventory", strInserts)
                lblLocation.Text = "Download Inventory Successfully"
                Application.DoEvents()
                PopulateDG(intLocation)
            Else
                lblLocation.Text = "Download Inventory Error"
                Application.DoEvents()
                ' The error text stays on screen for five seconds before the Finally block
                ' restores the location name.
                System.Threading.Thread.Sleep(5000)
            End If
        Catch ex As Exception
            MessageBox.Show("btnEnter_Click -" & ex.Message, "Error")
        Finally
            ds.Dispose()
            lblLocation.Text = strReturn
            Timer1.Enabled = True
            Application.DoEvents()
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Sub
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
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
    Private Function DownloadInventory(ByRef ds As DataSet) As Boolean
        Try
            ' ds is passed ByRef, so the caller's variable receives the service result; any
            ' exception turns into False, which makes the caller try again.
            ds = ws.DownloadInventory(intLocation)
            Return True
        Catch ex As Exception
            Return False
        Finally
            ds.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Between attempts, this opens the dial-up screen.
    ''' </summary>
    Private Function ConnectGPRS() As Boolean
        Try
            Application.DoEvents()
            ' The dial-up screen answers No when the user gives up connecting.
            Dim frm As New frmGPRSConnect
            Return frm.ShowDialog() <> Windows.Forms.DialogResult.No
        Catch ex As Exception
            ' Only the message is kept, so the caller receives a plain Exception without the
            ' original type.
            Throw New Exception(ex.Message)
        End Try
    End Function
    Private Sub PopulateDG(ByVal intLocID As Integer)
        Dim sqlCon As New SqlServerCe.SqlCeConnection(strConnectionString)
        Dim sqlCmd As SqlServerCe.SqlCeCommand = Nothing
        Dim dr As SqlServerCe.SqlCeDataReader = Nothing
        Dim ds As New DataSet
        Dim strSQL As String
        Try
            ' Only rows for the given location with a quantity above zero are selected, and the
            ' columns are renamed Code, Description and Qty for the grid headers.
            strSQL = "SELECT dsInventoryBarcode AS [Code], dsInventoryDescription AS [Description], dsInventoryQuantity AS [Qty]" & _
                                   "FROM Inventory WHERE dsLocationID=" & intLocID & _
                                   "AND dsInventoryQuantity > 0"

            ds = SQLCEReturnDataSet(strSQL, "Inventory")
            ' The grid is bound to the Inventory table of the DataSet that SQLCEReturnDataSet
            ' returns.
            dgScanBarcode.DataSource = ds.Tables("Inventory")
        Catch ex As Exception
            Throw New Exception(ex.Message)
        Finally
            ds.Dispose()
            sqlCon.Close()
        End Try
    End Sub
    Private Sub DisableAllControls()
        Try
            ' Disabling the form blocks input to all of its child controls, and DoEvents shows the
            ' change at once.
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
End Class
