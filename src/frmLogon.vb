Imports System.Data
Imports System.Data.SqlServerCe
Imports System.IO '' for file manipulation

Public Class frmLogon
    Private Sub frmLogon_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Try
            ' InputPanel1 is the on-screen keyboard. It is turned off on close so it does not stay
            ' raised over whatever form appears next.
            InputPanel1.Enabled = False
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, _
                MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub frmLogon_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The label shows whatever text mdlGeneralMethods.AssemblyInfo returns, and focus goes
            ' to the username box so the operator can type straight away.
            lblVersion.Text = mdlGeneralMethods.AssemblyInfo() 'version
            txtUsername.Focus()
            ' There are three cases. If the database is missing but a backup exists, the backup is
            ' copied into its place. If both are missing, a fresh database and its tables are
            ' built. If the database already exists, nothing is done.
            If Not File.Exists(strDatabaseFile) And File.Exists(strDatabaseFileBkp) = True Then
                '' if theres no db but theres a backup ,copy the backup over the "default" db
                File.Copy(strDatabaseFileBkp, strDatabaseFile)
            ElseIf Not File.Exists(strDatabaseFile) And Not File.Exists(strDatabaseFileBkp) Then
                '' if theres no db at all, both primary and backup, create it
                CreateDatabase()
                ' The tables can only be created after CreateDatabase has made the file. Any
                ' failure raised in CallCreateTables surfaces in this handler's message box.
                CallCreateTables()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, _
                MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub frmLogon_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Enter runs the same logon path as the Enter button. Any other key is ignored.
            If e.KeyCode = Keys.Enter Then
                btnEnter_Click(Me, e)
            Else
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, _
                MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnKeyboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKeyboard.Click
        Try
            ' The button toggles the on-screen keyboard. When it is shown, the username text is
            ' focused and selected, so the first keystroke replaces the old text.
            If InputPanel1.Enabled = False Then
                InputPanel1.Enabled = True
                txtUsername.Focus() '' set focus
                txtUsername.SelectAll()
            Else
                InputPanel1.Enabled = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, _
                MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnExit.Click
        Try

            Dim oFrmPassword As New frmPassword
            Dim intResult As DialogResult
            ' The password dialog is disposed once its result has been read. Only a Yes result
            ' lets the operator leave.
            intResult = oFrmPassword.ShowDialog()
            oFrmPassword.Dispose()

            If intResult = Windows.Forms.DialogResult.Yes Then
                blnAuthenticated = False
                ' Abort, unlike the OK set after a successful logon, lets the caller tell a
                ' deliberate exit apart from a logon. The authenticated flag is cleared first so
                ' no earlier logon carries over.
                Me.DialogResult = DialogResult.Abort
                Me.Close() '' and close this form
            Else
                txtUsername.SelectAll()
                txtUsername.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, _
                MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnDownload_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDownload.Click
        Try
            '' password check for download
            Dim oFrmPassword As New frmPassword
            Dim intResult As DialogResult
            intResult = oFrmPassword.ShowDialog()
            oFrmPassword.Dispose()
            ' The download screen opens only when the password dialog returns Yes.
            If intResult = Windows.Forms.DialogResult.Yes Then
                Dim oFrmDownload As New frmDownload()
                oFrmDownload.ShowDialog()
                oFrmDownload.Dispose()
            Else
                '' do nothing
            End If

            ' Whatever the outcome of the password check, focus returns to the username box, ready
            ' for a logon.
            txtUsername.SelectAll()
            txtUsername.Focus()


        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, _
                MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnEnter_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnEnter.Click
        Dim strUser As String
        Dim strPass As String
        Dim ds As New DataSet

        Try
            Try
                ' A device location must be chosen before anyone can log on. This check runs
                ' before the username and password are even looked at.
                If CheckCurrentLocationID() = 0 Then
                    MessageBox.Show("Please select device location from download menu", "Device Location", _
                        MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    Exit Sub
                Else
                    '' carry on
                End If

                ' Both fields must be non-empty. Because the check is done before trimming, a
                ' field holding only spaces gets past it and is trimmed to empty further down.
                If txtUsername.Text = "" Or txtPassword.Text = "" Then
                    MessageBox.Show("Username And Password Needed", _
                        "Required Field", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, _
                        MessageBoxDefaultButton.Button1) '' OK message box

                    Exit Sub
                End If

                ' Pending paint messages are processed before the wait cursor is set and the form
                ' is greyed out for the database query.
                Application.DoEvents()
                Cursor.Current = Cursors.WaitCursor()
                ' Disable all controls on form.
                DisableAllControls()

                ' Trimming means " bob " is looked up as "bob". A password with leading or
                ' trailing spaces is compared without them.
                strUser = txtUsername.Text.Trim() '' remove any whitespace
                strPass = txtPassword.Text.Trim() '' remove any whitespace

                '' Query Table for User information
                Dim strSQL As String = "SELECT OperatorID,Username,Password FROM Operators WHERE Username='" & strUser.Replace("'", "''") & "'"
                ' Quotes in the username are doubled in the SQL text, so O'Neil is searched for as
                ' 'O''Neil'. The result rows land in a table named "Operators" inside ds.
                ds = SQLCEReturnDataSet(strSQL, "Operators") '' search against operators table

                ' Every row with that username is checked. If more than one matches, the last
                ' matching row supplies the OperatorID and name. If no row matches, the flag is
                ' left as it was.
                For Each objDr As DataRow In ds.Tables("Operators").Rows
                    '' passwords are kept hashed: the one typed is hashed with the stored salt and compared exactly
                    If HashPassword(strPass, objDr.Item("Password").ToString) = objDr.Item("Password").ToString Then
                        blnAuthenticated = True
                        intOperatorID = CInt(objDr.Item("OperatorID")) '' save user OperatorID for the session
                        strUserName = objDr.Item("Username").ToString
                    End If
                Next

                ' Controls are re-enabled before branching, so a failed attempt leaves the form
                ' usable. On success the form closes anyway.
                EnableAllControls() '' Re-enable all controls
                Cursor.Current = Cursors.Default()
                If blnAuthenticated = True Then
                    Dim strInsertOperatorTimeSheet As String
                    ' The logon is recorded against the OperatorID just found. The device clock is
                    ' formatted as text, so a logon at 9:05:07 pm is written with time part
                    ' 21:05:07, and Notes is left as an empty string.
                    strInsertOperatorTimeSheet = "INSERT INTO OperatorTimeSheet(OperatorID, Action, DateTimeStamp, Notes) " & _
                        "VALUES (" & intOperatorID & ",'User Logon', " & _
                        "CONVERT(DATETIME, '" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "', 102),'')"

                    SQLCEExecuteSQLStatement(strInsertOperatorTimeSheet, strConnectionString)

                    ' OK tells the caller that a logon succeeded, as opposed to the Abort set by
                    ' the exit button.
                    Me.DialogResult = DialogResult.OK
                    Me.Close()
                ElseIf blnAuthenticated = False Then
                    '' if the username and password the user inputs, are not matched on the table
                    MessageBox.Show("Incorrect Username and Password", "Login Error", MessageBoxButtons.OK, _
                        MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                    ' Only the password is cleared, so the username stays in place for another
                    ' try.
                    txtPassword.Text = ""
                End If
            Catch ex As Exception
                ' The form may already have been disabled by DisableAllControls. Without this, an
                ' exception would leave it greyed out with the wait cursor still showing.
                EnableAllControls() '' Re-enable all controls if error
                Cursor.Current = Cursors.Default()
                MessageBox.Show(ex.Message) '' display exception
            End Try
        Finally
            ' The Finally block also runs when Exit Sub leaves the inner Try early, so the dataset
            ' is disposed on every path.
            ds.Dispose()
        End Try
    End Sub

    Private Sub CallCreateTables()
        Try
            ' Both arrays are declared with upper bound 14, giving 15 slots each. A table name and
            ' its column list share the same index.
            Dim strTableSchemas(14) As String
            Dim strTableNames(14) As String
            strTableNames(0) = "Operators"
            strTableNames(1) = "Locations"
            strTableNames(2) = "ProductTypes"
            strTableNames(3) = "Datasend"
            strTableNames(4) = "Timelog"
            strTableNames(5) = "ProductsUsed"
            strTableNames(6) = "ResolutionCodes"
            strTableNames(7) = "ProblemCodes"
            strTableNames(8) = "Jobs"
            strTableNames(9) = "Regions"
            strTableNames(10) = "OperatorTimeSheet"
            strTableNames(11) = "SecurityTimeSheet"
            strTableNames(12) = "SecurityLocations"
            strTableNames(13) = "SecurityDatasend"

            strTableNames(14) = "Inventory"

            ' Each schema string is a parenthesised column list that belongs after the table name
            ' at the same index.
            strTableSchemas(0) = " (OperatorID INTEGER, Username NVARCHAR(20), Password NVARCHAR(20))"
            strTableSchemas(1) = " (LocationID INTEGER, LocationType INTEGER, LocationName NVARCHAR(50))"
            strTableSchemas(2) = " (ProductTypeID INTEGER, ProductTypeCode NVARCHAR(50), ProductTypeIsTraceable INTEGER)"

            ' Datasend is the only table here with an identity primary key, numbered from 1 in
            ' steps of 1. Every other table is created without a key.
            strTableSchemas(3) = " (dsID INT IDENTITY(1,1) PRIMARY KEY, dsActionID INTEGER, dsProductCode NVARCHAR(50), dsLocationID " & _
                "INTEGER, dsSerial NVARCHAR(50), dsQuantity INTEGER, dsOperatorID INTEGER, dsDescription NVARCHAR(50))"
            strTableSchemas(4) = " (ServiceNumber NVARCHAR(50),DateTimeStamp DATETIME,Status NVARCHAR(50),ResolutionCodeID INTEGER, " & _
                "Comments NVARCHAR(500),Notes NVARCHAR(500))"
            strTableSchemas(5) = " (ServiceNumber NVARCHAR(50),DateTimeStamp DATETIME,Serial NVARCHAR(50),Quantity INTEGER,Notes NVARCHAR(500))"
            strTableSchemas(6) = " (ResolutionCodeID INTEGER,ResolutionCode NVARCHAR(50),ResolutionCodeDescription  NVARCHAR(50) )"
            strTableSchemas(7) = " (ProblemCodeID INTEGER,ProblemCode NVARCHAR(50),ProblemCodeDescription  NVARCHAR(50) )"
            ' Unlike the other schemas, this one has no leading space before its parenthesis.
            strTableSchemas(8) = "(ServiceNumber NVARCHAR(50),DateTimeStamp DATETIME,JobLocationID INTEGER,JobLocationDescription " & _
                "NVARCHAR(100),ProblemCode NVARCHAR(50),ProblemCodeDescription NVARCHAR(100),Comments NVARCHAR(2000),PriorityID " & _
                "INTEGER,OnHold INTEGER,Pending INTEGER,Complete INTEGER,IsActive INTEGER)"
            strTableSchemas(9) = " (RegionID INTEGER,RegionName NVARCHAR(50))"
            strTableSchemas(10) = " (OperatorID INTEGER,Action NVARCHAR(50),DateTimeStamp DATETIME,Notes NVARCHAR(500))"
            strTableSchemas(11) = " (OperatorID INTEGER,Action NVARCHAR(50),DateTimeStamp DATETIME,Notes NVARCHAR(500))"
            strTableSchemas(12) = " (LocationID INTEGER, LocationName NVARCHAR(50), LocationBarcode NVARCHAR(50), LocationDescription NVARCHAR(500))"
            strTableSchemas(13) = " (dsDateTimeStamp DATETIME, dsLocationBarcode NVARCHAR(50), dsOperatorID INTEGER, dsNotes NVARCHAR(500))"

            strTableSchemas(14) = " (dsInventoryBarcode NVARCHAR(50), dsInventoryDescription NVARCHAR(50), dsLocationID INTEGER, dsInventoryQuantity INTEGER)"

            ' The names and schemas are handed over together as parallel arrays matched by index.
            CreateTables(strTableNames, strTableSchemas)
        Catch ex As Exception
            ' The error is rethrown with only its message, which the Load handler then shows in a
            ' message box.
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Private Sub DisableAllControls()
        '' disables all controls on form
        Try
            ' Disabling the form disables every child control at once. DoEvents lets the greyed
            ' state paint before the blocking query runs.
            Me.Enabled = False
            Application.DoEvents()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Private Sub EnableAllControls()
        '' enables all controls on form
        Try
            ' This mirrors DisableAllControls. Enabling the form re-enables the child controls,
            ' and DoEvents repaints them straight away.
            Me.Enabled = True
            Application.DoEvents()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

End Class ''End form
