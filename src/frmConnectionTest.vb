''' <summary>
''' Refreshes the device's local lookup tables (operators, locations, product types, regions,
''' problem codes and resolution codes) and shows progress while it runs. The download button runs
''' six stages in a fixed order. Each stage depends on a check box and gets up to three attempts,
''' with the connection dialog shown after each failed attempt. A stage that uses up its attempts
''' marks the whole run as failed, but the later stages still run. Each Download function turns the
''' returned DataSet rows into INSERT statements and passes them, with a DELETE for that table, to
''' SQLCEReplaceRows; it returns False instead of throwing. FillLocation reads the Locations table
''' back into the combo box, so it runs on load and again after every download.
''' </summary>
Public Class frmConnectionTest
    ''' <summary>
    ''' The combo box is filled before the current location is selected, because SelectedValue can
    ''' only match an item after the data source is bound.
    ''' </summary>
    Private Sub frmConnectionTest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            FillLocation()
            cbLocations.SelectedValue = CheckCurrentLocationID()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    Private Sub btnBackToMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackToMain.Click
        ' Ends the whole application, not just this form.
        Application.Exit()
    End Sub
    ''' <summary>
    ''' Every stage uses the same loop. For example, if Operators fails twice and then succeeds,
    ''' count goes 1, 2, 3 and the loop leaves with DoneFlag True. If it fails three times, count
    ''' reaches 4 and the loop leaves with DoneFlag False.
    ''' </summary>
    Private Sub btnDownloadData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownloadData.Click
        Dim DoneFlag As Boolean = False
        Dim FailedFlag As Boolean = False
        Try
            Cursor.Current = Cursors.WaitCursor
            lblMsg.Text = "Restoring Database ..."
            ' Lets the label repaint before the long blocking work that runs on the UI thread.
            Application.DoEvents()
            UpdateProgressBar(0, "", Color.Black)
            ' count is the attempt number. It is set back to 1 before each stage.
            Dim count As Integer = 1
            DoneFlag = False
            While (DoneFlag = False) And (count <= 3)
                If chkOperators.Checked = True Then
                    ' The starting message appears only on the first attempt, so retries do not
                    ' reset the label.
                    If count = 1 Then
                        UpdateProgressBar(10, "Downloading Operators...", Color.Black)
                    End If
                    If DownloadOperators() = True Then
                        UpdateProgressBar(20, "Operators Downloaded...", Color.Black)
                        Application.DoEvents()
                        DoneFlag = True
                    Else
                        count = count + 1
                        DoneFlag = False
                        ' The next attempt runs whatever the dialog returns. Only the attempt
                        ' count ends the loop.
                        ConnectGPRS()
                    End If
                Else
                    ' An unchecked stage counts as done, so skipping it never sets FailedFlag.
                    DoneFlag = True
                End If
            End While
            ' DoneFlag is still False only when all three attempts failed.
            If Not DoneFlag Then FailedFlag = True
            count = 1
            DoneFlag = False
            While (DoneFlag = False) And (count <= 3)
                If chkLocations.Checked = True Then
                    If count = 1 Then
                        UpdateProgressBar(30, "Downloading Locations...", Color.Black)
                    End If
                    If DownloadLocations() = True Then
                        UpdateProgressBar(40, "Locations Downloaded...", Color.Black)
                        Application.DoEvents()
                        DoneFlag = True
                    Else
                        count = count + 1
                        DoneFlag = False
                        ConnectGPRS()
                    End If
                Else
                    DoneFlag = True
                End If
            End While
            ' Locations follows the same attempt and failure rule as Operators.
            If Not DoneFlag Then FailedFlag = True
            count = 1
            DoneFlag = False
            While (DoneFlag = False) And (count <= 3)
                If chkTypes.Checked = True Then
                    If count = 1 Then
                        UpdateProgressBar(50, "Downloading Product Types...", Color.Black)
                    End If
                    If DownloadProductTypes() = True Then
                        UpdateProgressBar(60, "Product Types Downloaded...", Color.Black)
                        Application.DoEvents()
                        DoneFlag = True
                    Else
                        count = count + 1
                        DoneFlag = False
                        ConnectGPRS()
                    End If
                Else
                    DoneFlag = True
                End If
            End While
            If Not DoneFlag Then FailedFlag = True
            count = 1
            DoneFlag = False
            While (DoneFlag = False) And (count <= 3)
                ' The Regions stage depends on cbRegions, unlike the other chk boxes.
                If cbRegions.Checked = True Then
                    If count = 1 Then
                        UpdateProgressBar(70, "Downloading Regions...", Color.Black)
                    End If
                    If DownloadRegions() = True Then
                        UpdateProgressBar(80, "Regions Downloaded...", Color.Black)
                        Application.DoEvents()
                        DoneFlag = True
                    Else
                        count = count + 1
                        DoneFlag = False
                        ConnectGPRS()
                    End If
                Else
                    DoneFlag = True
                End If
            End While
            If Not DoneFlag Then FailedFlag = True
            count = 1
            DoneFlag = False
            While (DoneFlag = False) And (count <= 3)
                If chkCodes.Checked = True Then
                    If count = 1 Then
                        UpdateProgressBar(85, "Downloading Problem Codes...", Color.Black)
                    End If
                    If DownloadProblemCodes() = True Then
                        UpdateProgressBar(90, "Problem Codes Downloaded...", Color.Black)
                        Application.DoEvents()
                        DoneFlag = True
                    Else
                        count = count + 1
                        DoneFlag = False
                        ConnectGPRS()
                    End If
                Else
                    DoneFlag = True
                End If
            End While
            If Not DoneFlag Then FailedFlag = True
            count = 1
            DoneFlag = False
            While (DoneFlag = False) And (count <= 3)
                ' Uses the same chkCodes box as the problem-code stage, so both code tables are
                ' refreshed or skipped together.
                If chkCodes.Checked = True Then
                    If count = 1 Then
                        UpdateProgressBar(95, "Downloading Resolution Codes...", Color.Black)
                    End If
                    If DownloadResolutionCodes() = True Then
                        UpdateProgressBar(100, "Resolution Codes Downloaded...", Color.Black)
                        Application.DoEvents()
                        DoneFlag = True
                    Else
                        count = count + 1
                        DoneFlag = False
                        ConnectGPRS()
                    End If
                Else
                    DoneFlag = True
                End If
            End While
            If Not DoneFlag Then FailedFlag = True
            ' FailedFlag collects the result of all six stages. One stage that uses up its
            ' attempts turns the final message red, even if every other stage succeeded.
            If FailedFlag Then
                UpdateProgressBar(100, "Download Failed.", Color.Red)
            Else
                UpdateProgressBar(100, "Download Completed.", Color.Green)
            End If
            ' The Locations table may have changed, so the combo box is rebuilt. FillLocation also
            ' clears its selection.
            FillLocation()
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            ' Makes sure the form can be used again after an unexpected error.
            EnableAllControls()
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    ''' <summary>
    ''' Returns False only when the dialog answers No. Cancel or OK both count as True.
    ''' </summary>
    Private Function ConnectGPRS() As Boolean
        Try
            Application.DoEvents()
            ' The dial-up screen answers No when the user gives up connecting.
            Dim frm As New frmGPRSConnect
            Return frm.ShowDialog() <> Windows.Forms.DialogResult.No
        Catch ex As Exception
            ' The caller receives a new exception that carries only the original message.
            Throw New Exception(ex.Message)
        End Try
    End Function
    Private Function DownloadOperators() As Boolean
        Dim DS As New DataSet
        Try
            DS = ws.DownloadOperators
            Dim Inserts As New List(Of String)
            Dim DR As DataRow
            Dim strSQL As String
            Dim OpPassword As String
            Dim OpUsername As String
            Dim OperatorID As Integer
            For Each DR In DS.Tables("Operators").Rows
                OperatorID = DR.Item("ComponentID")
                ' Single quotes are removed because each value is placed inside a quoted SQL
                ' literal. For example, O'Neil is stored as ONeil.
                OpUsername = Replace(DR.Item("OperatorUsername"), "'", "")
                ' Kept hashed, never as typed; see HashPassword.
                OpPassword = HashPassword(Replace(DR.Item("OperatorPassword"), "'", ""))
                ' For example, ID 7 and user abc give INSERT INTO
                ' Operators(OperatorID,Username,Password) VALUES(7,'abc','<hashed value>').
                strSQL = "INSERT INTO Operators(OperatorID,Username,Password) VALUES(" & OperatorID & ",'" & OpUsername & "','" & OpPassword & "')"
                Inserts.Add(strSQL)
            Next
            ' All statements are built before the table is touched, so an error while reading rows
            ' leaves the existing Operators rows unchanged.
            SQLCEReplaceRows("DELETE FROM Operators", Inserts)
            Return True
        Catch ex As Exception
            ' Any exception becomes False, which the caller treats as a failed attempt and
            ' retries.
            Return False
        Finally
            ' DS first holds a new empty DataSet and is then replaced by the returned one. Finally
            ' disposes whichever one DS refers to, including the empty one if the call threw.
            DS.Dispose()
        End Try
    End Function
    Private Function DownloadLocations() As Boolean
        Dim DS As New DataSet
        Try
            DS = ws.DownloadLocations
            Dim Inserts As New List(Of String)
            Dim DR As DataRow
            Dim strSQL As String
            Dim LocationID As Integer
            Dim LocationType As Integer
            Dim LocationName As String
            For Each DR In DS.Tables("Locations").Rows
                LocationID = DR.Item("ComponentID")
                ' The server's component type is stored as LocationType, which FillLocation
                ' filters on.
                LocationType = DR.Item("ComponentTypeID")
                LocationName = Replace(DR.Item("ComponentName"), "'", "")
                strSQL = "INSERT INTO Locations(LocationID,LocationType,LocationName) VALUES(" & LocationID & "," & LocationType & ",'" & LocationName & "')"
                Inserts.Add(strSQL)
            Next
            SQLCEReplaceRows("DELETE FROM Locations", Inserts)
            Return True
        Catch ex As Exception
            Return False
        Finally
            DS.Dispose()
        End Try
    End Function
    Private Function DownloadProductTypes() As Boolean
        Dim DS As New DataSet
        Try
            DS = ws.DownloadProductTypes
            Dim Inserts As New List(Of String)
            Dim DR As DataRow
            Dim strSQL As String
            Dim ProductTypeID As Integer
            Dim ProductTypeCode As String
            Dim TypeIsTraceable As String
            Dim IsTraceable As Integer
            For Each DR In DS.Tables("ProductTypes").Rows
                ProductTypeID = DR.Item("ProductTypeID")
                ProductTypeCode = Replace(DR.Item("ProductTypeCode"), "'", "")
                TypeIsTraceable = DR.Item("ProductTypeIsTraceable")
                ' Only the exact text TRACEABLE stores 1. Any other value, such as NOT TRACEABLE,
                ' stores 0.
                If TypeIsTraceable = "TRACEABLE" Then
                    IsTraceable = 1
                Else
                    IsTraceable = 0
                End If
                ' The traceable flag goes in unquoted as a number. The code text is quoted.
                strSQL = "INSERT INTO ProductTypes(ProductTypeID,ProductTypeCode,ProductTypeIsTraceable) VALUES(" & ProductTypeID & ",'" & ProductTypeCode & "'," & IsTraceable & ")"
                Inserts.Add(strSQL)
            Next
            SQLCEReplaceRows("DELETE FROM ProductTypes", Inserts)
            Return True
        Catch ex As Exception
            Return False
        Finally
            DS.Dispose()
        End Try
    End Function
    Private Function DownloadRegions() As Boolean
        Dim DS As New DataSet
        Try
            DS = ws.DownloadRegions
            Dim Inserts As New List(Of String)
            Dim DR As DataRow
            Dim strSQL As String
            Dim RegionID As Integer
            Dim RegionName As String
            ' A Pending region with ID 0 is queued ahead of the server rows, so every successful
            ' refresh includes it.
            strSQL = "INSERT INTO Regions (RegionID,RegionName) VALUES(0,'Pending')"
            Inserts.Add(strSQL)
            For Each DR In DS.Tables("Regions").Rows
                RegionID = DR.Item("RegionID")
                RegionName = Replace(DR.Item("RegionName"), "'", "")
                strSQL = "INSERT INTO Regions (RegionID,RegionName) VALUES(" & RegionID & ",'" & RegionName & "')"
                Inserts.Add(strSQL)
            Next
            SQLCEReplaceRows("DELETE FROM Regions", Inserts)
            Return True
        Catch ex As Exception
            Return False
        Finally
            DS.Dispose()
        End Try
    End Function
    Private Function DownloadResolutionCodes() As Boolean
        Dim DS As New DataSet
        Try
            DS = ws.DownloadResolutionCodes
            Dim Inserts As New List(Of String)
            Dim DR As DataRow
            Dim strSQL As String
            Dim ResolutionCodeID As Integer
            Dim ResolutionCode As String
            Dim ResolutionCodeDescription As String
            For Each DR In DS.Tables("ResolutionCodes").Rows
                ' The server's Jobs_ column names are mapped onto the local ResolutionCodes
                ' columns.
                ResolutionCodeID = DR.Item("Jobs_ResolutionCodesID")
                ResolutionCode = Replace(DR.Item("Jobs_ResolutionCodesCode"), "'", "")
                ResolutionCodeDescription = Replace(DR.Item("Jobs_ResolutionCodesDescription"), "'", "")
                strSQL = "INSERT INTO ResolutionCodes(ResolutionCodeID,ResolutionCode,ResolutionCodeDescription) VALUES(" & ResolutionCodeID & ",'" & ResolutionCode & "','" & ResolutionCodeDescription & "')"
                Inserts.Add(strSQL)
            Next
            ' Same build-then-replace order as Operators, so a failure part-way through the rows
            ' leaves the old codes in place.
            SQLCEReplaceRows("DELETE FROM ResolutionCodes", Inserts)
            Return True
        Catch ex As Exception
            Return False
        Finally
            DS.Dispose()
        End Try
    End Function
    Private Function DownloadProblemCodes() As Boolean
        Dim DS As New DataSet
        Try
            DS = ws.DownloadProblemCodes
            Dim Inserts As New List(Of String)
            Dim DR As DataRow
            Dim strSQL As String
            Dim ProblemCodeID As Integer
            Dim ProblemCode As String
            Dim ProblemCodeDescription As String
            For Each DR In DS.Tables("ProblemCodes").Rows
                ' The server's Jobs_ column names are mapped onto the local ProblemCodes columns.
                ProblemCodeID = DR.Item("Jobs_ProblemCodeID")
                ProblemCode = Replace(DR.Item("Jobs_ProblemCode"), "'", "")
                ProblemCodeDescription = Replace(DR.Item("Jobs_ProblemCodeDescription"), "'", "")
                strSQL = "INSERT INTO ProblemCodes(ProblemCodeID,ProblemCode,ProblemCodeDescription) VALUES(" & ProblemCodeID & ",'" & ProblemCode & "','" & ProblemCodeDescription & "')"
                Inserts.Add(strSQL)
            Next
            SQLCEReplaceRows("DELETE FROM ProblemCodes", Inserts)
            Return True
        Catch ex As Exception
            Return False
        Finally
            DS.Dispose()
        End Try
    End Function

    Private Sub FillLocation()
        Dim DS As New DataSet
        Try
            Dim strSQL As String
            ' Only rows whose LocationType is 3, 4 or 6 are offered in the list.
            strSQL = "SELECT LocationID, LocationName FROM Locations WHERE LocationType=3 OR LocationType=4 OR LocationType=6"
            DS = SQLCEReturnDataSet(strSQL, "Locations")
            cbLocations.DataSource = DS.Tables("Locations")
            cbLocations.ValueMember = "LocationID"
            cbLocations.DisplayMember = "LocationName"
            ' Setting -1 removes the first item that binding selects on its own, so nothing is
            ' chosen until the caller sets SelectedValue.
            cbLocations.SelectedIndex = -1
        Catch ex As Exception
            ' Passes the error message on to the caller, where Load or the download handler shows
            ' it.
            Throw New Exception(ex.Message)
        Finally
            DS.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Puts the bar, the percent label and the coloured message into one consistent state. The
    ''' callers pass values from 0 to 100, which the label shows as, for example, 85%.
    ''' </summary>
    Private Sub UpdateProgressBar(ByVal intValue As Integer, ByVal strMessage As String, ByVal MsgColor As System.Drawing.Color)
        Try
            pbDownload.Value = intValue
            lblProgress.Text = intValue & "%"
            lblMsg.ForeColor = MsgColor
            lblMsg.Text = strMessage
            Application.DoEvents()
        Catch ex As Exception
            ' An error here is shown and then swallowed, so the download carries on even if the
            ' progress display fails.
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    Private Sub DisableAllControls()
        Try
            ' Disabling the form also blocks input to all of its child controls.
            Me.Enabled = False
            Application.DoEvents()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub
    Private Sub EnableAllControls()
        Try
            ' Turns input back on for the form and all of its child controls.
            Me.Enabled = True
            Application.DoEvents()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub
End Class
