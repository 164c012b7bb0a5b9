Imports System.IO

Public Class frmLogonSecurity
    Private Sub frmLogonSecurity_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'Display Assembly Information
            lblVersion.Text = AssemblyInfo()

            'Set focus to username text box at startup
            txtUsername.Focus()

            'Restore database from backup if it exists
            If Not System.IO.File.Exists(strDatabaseFile) And System.IO.File.Exists(strDatabaseFileBkp) Then
                System.IO.File.Copy(strDatabaseFileBkp, strDatabaseFile)
            ElseIf (Not System.IO.File.Exists(strDatabaseFile) And Not System.IO.File.Exists(strDatabaseFileBkp)) Then
                'Create database
                CreateDatabase()
                'Create the tables in the new database
                CallCreateTables()
            End If
        Catch ex As Exception
            'If there is an exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    Private Sub frmLogonSecurity_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            Me.InputPanel1.Enabled = False
        Catch ex As Exception
            'If there is an exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub frmLogonSecurity_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                btnEnter_Click(Me, e)
            End If
        Catch ex As Exception
            'If there is an exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnKeyboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKeyboard.Click
        Try
            If InputPanel1.Enabled = False Then
                'Show keyboard
                InputPanel1.Enabled = True
                'Set focus to Username text box if empty and select text     
                If String.IsNullOrEmpty(txtUsername.Text) Then
                    txtUsername.Focus()
                    txtUsername.SelectAll()
                ElseIf String.IsNullOrEmpty(txtPassword.Text) Then
                    'set text focus to password if empty and select text
                    txtPassword.Focus()
                    txtPassword.SelectAll()
                ElseIf String.IsNullOrEmpty(txtName.Text) Then
                    txtName.Focus()
                    txtName.SelectAll()
                End If
            Else
                'If input panel is enabled
                'Remove Keyboard
                InputPanel1.Enabled = False
            End If
        Catch ex As Exception
            'If there is an exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            'Require password validation,Check password then shut down
            Dim frmPassword As New frmPasswordSecurity
            Dim result As DialogResult
            'Password form returns dialog result
            result = frmPassword.ShowDialog()
            frmPassword.Dispose()
            'Display Password form and ask for a password to continue
            If result = Windows.Forms.DialogResult.Yes Then
                'If Password validated
                'shut down application
                blnAuthenticated = False
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
                Me.Close()
            Else
                'Select all text in Username
                txtUsername.SelectAll()
                'Set focus to Username
                txtUsername.Focus()
            End If
        Catch ex As Exception
            'If there is an exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownload.Click
        Try
            'Require password validation,Check password then Download
            Dim frmPassword As New frmPasswordSecurity
            Dim result As DialogResult
            'Password form returns dialog result
            result = frmPassword.ShowDialog()
            frmPassword.Dispose()
            'Display Password form and ask for a password to continue
            If result = Windows.Forms.DialogResult.Yes Then
                'If Password validated
                'Open Download form
                Dim frmDLoad As New frmDownloadsSecurity
                frmDLoad.ShowDialog()
                frmDLoad.Dispose()
            Else
                'Do nothing
            End If
            'Select all text in Username
            txtUsername.SelectAll()
            'Set focus to Username
            txtUsername.Focus()
        Catch ex As Exception
            'If there is an exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Sub

    Private Sub btnEnter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnter.Click
        'Create a dataset for the query results
        Dim ds As New DataSet
        Try
            'Check that Logon Name has not been left empty
            If String.IsNullOrEmpty(txtName.Text) = True Then
                MessageBox.Show("Log in name needed", "Required Field", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                Exit Sub
            Else
                strUserLogonName = txtName.Text
            End If
            'Check that Username and Password fields are not empty
            If txtUsername.Text = "" Or txtPassword.Text = "" Then
                MessageBox.Show("Username And Password Needed", "Required Field", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Else
                'If everything is OK then
                'Allows redraw of form
                Application.DoEvents()
                'Load cursor as waiting
                Cursor.Current = Cursors.WaitCursor
                'Disable other controls when authenticating, no double clicking.
                DisableAllControls()
                'Declare and assign textbox content values to variables
                Dim Username, Password, SQLstring As String
                'Username and password from sign in screen
                Username = Me.txtUsername.Text.Trim
                Password = Me.txtPassword.Text.Trim
                'Select OperatorID,Username and the hashed password from Operators table where username matches
                SQLstring = "SELECT OperatorID,Username,Password FROM Operators WHERE Username='" & Username.Replace("'", "''") & "'"
                'Call SQLCEReturnDataSet function and fill dataset with return values
                ds = SQLCEReturnDataSet(SQLstring, "Operators")
                'Read values from dataset
                'a row matches when the password typed, hashed with the stored salt, equals the stored hash
                'if no match then nobody is authenticated
                For Each rows As DataRow In ds.Tables("Operators").Rows
                    If HashPassword(Password, rows("Password").ToString) = rows("Password").ToString Then
                        blnAuthenticated = True
                        'Store Operator's ID number in public variable
                        intOperatorID = CType(rows("OperatorID"), Integer)
                        'Store Username in public variable
                        strUserName = rows("Username").ToString
                    End If
                Next
                'Allow other controls to be enabled when authenticated
                EnableAllControls()
                'Put cursor back to normal
                Cursor.Current = Cursors.Default
                'Update Time Sheet based on user action
                If (blnAuthenticated) Then
                    Dim strSQLUpdate As String
                    strSQLUpdate = "INSERT INTO SecurityTimeSheet(OperatorID, Action, DateTimeStamp, Notes) VALUES (" & intOperatorID & ",'User Logon', CONVERT(DATETIME, '" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "', 102),'')"
                    SQLCEExecuteSQLStatement(strSQLUpdate, strConnectionString)
                    'If username and password match values in database
                    'Close form DialogResult OK
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    'Close form
                    Me.Close()
                ElseIf Not blnAuthenticated Then
                    'else error message and clear fields
                    MessageBox.Show("Incorrect Username and Password", "Login Error", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    'Clear the password textbox
                    txtPassword.Text = ""
                End If
            End If
        Catch ex As Exception
            'Allow controls to be enabled if there is an exception
            EnableAllControls()
            'Set cursor back to default
            Cursor.Current = Cursors.Default
            MessageBox.Show(ex.Message)
        Finally
            ds.Dispose()
        End Try
    End Sub

    Private Sub CallCreateTables()
        Try
            'Names and schemas of the tables in the local database
            Dim AllTableNames(14), AllTableSchemas(14) As String
            'Table Names
            AllTableNames(0) = "Operators"
            AllTableNames(1) = "Locations"
            AllTableNames(2) = "ProductTypes"
            AllTableNames(3) = "Datasend"
            AllTableNames(4) = "Timelog"
            AllTableNames(5) = "ProductsUsed"
            AllTableNames(6) = "ResolutionCodes"
            AllTableNames(7) = "ProblemCodes"
            AllTableNames(8) = "Jobs"
            AllTableNames(9) = "Regions"
            AllTableNames(10) = "OperatorTimeSheet"
            AllTableNames(11) = "SecurityTimeSheet"
            AllTableNames(12) = "SecurityLocations"
            AllTableNames(13) = "SecurityDatasend"
            AllTableNames(14) = "Inventory"
            'Table Schemas
            AllTableSchemas(0) = " (OperatorID INTEGER, Username NVARCHAR(20), Password NVARCHAR(20))"
            AllTableSchemas(1) = " (LocationID INTEGER, LocationType INTEGER, LocationName NVARCHAR(50))"
            AllTableSchemas(2) = " (ProductTypeID INTEGER, ProductTypeCode NVARCHAR(50), ProductTypeIsTraceable INTEGER)"
            AllTableSchemas(3) = " (dsID INT IDENTITY(1,1) PRIMARY KEY, dsActionID INTEGER, dsProductCode NVARCHAR(50), dsLocationID INTEGER, dsSerial NVARCHAR(50), dsQuantity INTEGER, dsOperatorID INTEGER, dsDescription NVARCHAR(50))"
            AllTableSchemas(4) = " (ServiceNumber NVARCHAR(50),DateTimeStamp DATETIME,Status NVARCHAR(50),ResolutionCodeID INTEGER, Comments NVARCHAR(500),Notes NVARCHAR(500))"
            AllTableSchemas(5) = " (ServiceNumber NVARCHAR(50),DateTimeStamp DATETIME,Serial NVARCHAR(50),Quantity INTEGER,Notes NVARCHAR(500))"
            AllTableSchemas(6) = " (ResolutionCodeID INTEGER,ResolutionCode NVARCHAR(50),ResolutionCodeDescription  NVARCHAR(50) )"
            AllTableSchemas(7) = " (ProblemCodeID INTEGER,ProblemCode NVARCHAR(50),ProblemCodeDescription  NVARCHAR(50) )"
            AllTableSchemas(8) = "(ServiceNumber NVARCHAR(50),DateTimeStamp DATETIME,JobLocationID INTEGER,JobLocationDescription NVARCHAR(100),ProblemCode NVARCHAR(50),ProblemCodeDescription NVARCHAR(100),Comments NVARCHAR(2000),PriorityID INTEGER,OnHold INTEGER,Pending INTEGER,Complete INTEGER,IsActive INTEGER)"
            AllTableSchemas(9) = " (RegionID INTEGER,RegionName NVARCHAR(50))"
            AllTableSchemas(10) = " (OperatorID INTEGER,Action NVARCHAR(50),DateTimeStamp DATETIME,Notes NVARCHAR(500))"
            AllTableSchemas(11) = " (OperatorID INTEGER,Action NVARCHAR(50),DateTimeStamp DATETIME,Notes NVARCHAR(500))"
            AllTableSchemas(12) = " (LocationID INTEGER, LocationName NVARCHAR(50), LocationBarcode NVARCHAR(50), LocationDescription NVARCHAR(500))"
            AllTableSchemas(13) = " (dsDateTimeStamp DATETIME, dsLocationBarcode NVARCHAR(50), dsOperatorID INTEGER, dsNotes NVARCHAR(500), dsStaff NVARCHAR(50))"
            AllTableSchemas(14) = " (dsInventoryBarcode NVARCHAR(50), dsInventoryDescription NVARCHAR(50), dsLocationID INTEGER, dsInventoryQuantity INTEGER)"
            CreateTables(AllTableNames, AllTableSchemas)
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Private Sub DisableAllControls()
        Try
            Me.Enabled = False
            'Allows redraw of form
            Application.DoEvents()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    Private Sub EnableAllControls()
        Try
            Me.Enabled = True
            'Allows redraw of form
            Application.DoEvents()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

End Class
