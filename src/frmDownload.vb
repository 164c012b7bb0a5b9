''' <summary>
''' Refreshes local reference tables from the web service `ws` and lets the user pick the device's
''' current location. Pressing the download button runs up to six table steps in a fixed order:
''' operators, locations, product types, regions, problem codes and resolution codes. Each step is
''' gated by a checkbox and tried up to three times, with the GPRS connect dialog shown after each
''' failed try. Each Download function turns the service rows into INSERT strings and hands a DELETE
''' plus those inserts to SQLCEReplaceRows. The location combo is bound from the local Locations
''' table, and leaving the form saves the chosen ID through WriteCurrentLocationID.
''' </summary>
Public Class frmDownload

    Private Sub frmDownload_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The combo must be bound before SelectedValue is set, because the saved ID can only
            ' be matched against rows that are already loaded.
            Call FillLocation()
            cbLocations.SelectedValue = CheckCurrentLocationID()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnBackToMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackToMain.Click
        Try
            ' SelectedIndex is -1 right after FillLocation runs, so the user must pick a location
            ' here even after a download has just refreshed the list.
            If cbLocations.SelectedIndex = -1 Then
                MessageBox.Show("You must select location from drop down menu", "Device Location", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                ' The form closes only after the ID has been written. If the write throws, the
                ' Catch shows the message and the form stays open.
                Call WriteCurrentLocationID(cbLocations.SelectedValue)
                Me.Close()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Runs six nearly identical retry loops. Each loop ends when its step succeeds, when its
    ''' checkbox is unchecked (which counts as success), or when i passes 3 after three failures. A
    ''' failure in one step does not stop the later steps; it only sets bolFailed. For example, if
    ''' operators fail three times and everything else succeeds, the bar ends at 100 with "Download
    ''' Failed." in red.
    ''' </summary>
    Private Sub btnDownloadData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownloadData.Click
        Dim bolExit As Boolean = False
        Dim bolFailed As Boolean = False
        Dim i As Integer
        Try
            Cursor.Current = Cursors.WaitCursor
            lblMsg.Text = "Restoring Database ..."
            Application.DoEvents()
            Call UpdateProgressBar(0, "", Color.Black)

            i = 1
            bolExit = False
            ' The progress message is shown only when i is 1, so retries keep the "Downloading"
            ' text on screen. The boolean that ConnectGPRS returns is ignored, so a refused
            ' connection still uses up the remaining attempts.
            Do Until bolExit = True Or i > 3
                If chkOperators.Checked = True Then
                    If i = 1 Then
                        Call UpdateProgressBar(10, "Downloading Operators...", Color.Black)
                    End If
                    If DownloadOperators() = True Then
                        Call UpdateProgressBar(20, "Operators Downloaded...", Color.Black)
                        Application.DoEvents()
                        bolExit = True
                    Else
                        i = i + 1 : bolExit = False
                        ' The connect dialog appears after every failed attempt, including the
                        ' third, even though no further attempt follows it.
                        ConnectGPRS()
                    End If
                Else
                    bolExit = True
                End If
            Loop
            ' bolExit is still False only when all three attempts failed.
            If Not bolExit Then bolFailed = True

            i = 1
            bolExit = False
            Do Until bolExit = True Or i > 3
                If chkLocations.Checked = True Then
                    If i = 1 Then
                        Call UpdateProgressBar(30, "Downloading Locations...", Color.Black)
                    End If
                    If DownloadLocations() = True Then
                        Call UpdateProgressBar(40, "Locations Downloaded...", Color.Black)
                        Application.DoEvents()
                        bolExit = True
                    Else
                        i = i + 1 : bolExit = False
                        ConnectGPRS()
                    End If
                Else
                    bolExit = True
                End If
            Loop
            If Not bolExit Then bolFailed = True

            i = 1
            bolExit = False
            Do Until bolExit = True Or i > 3
                If chkTypes.Checked = True Then
                    If i = 1 Then
                        Call UpdateProgressBar(50, "Downloading Product Types...", Color.Black)
                    End If
                    If DownloadProductTypes() = True Then
                        Call UpdateProgressBar(60, "Product Types Downloaded...", Color.Black)
                        Application.DoEvents()
                        bolExit = True
                    Else
                        i = i + 1 : bolExit = False
                        Call ConnectGPRS()
                    End If
                Else
                    bolExit = True
                End If
            Loop
            If Not bolExit Then bolFailed = True

            i = 1
            bolExit = False
            Do Until bolExit = True Or i > 3
                If cbRegions.Checked = True Then
                    If i = 1 Then
                        Call UpdateProgressBar(70, "Downloading Regions...", Color.Black)
                    End If
                    If DownloadRegions() = True Then
                        Call UpdateProgressBar(80, "Regions Downloaded...", Color.Black)
                        Application.DoEvents()
                        bolExit = True
                    Else
                        i = i + 1 : bolExit = False
                        Call ConnectGPRS()
                    End If
                Else
                    bolExit = True
                End If
            Loop
            If Not bolExit Then bolFailed = True

            i = 1
            bolExit = False
            Do Until bolExit = True Or i > 3
                If chkCodes.Checked = True Then
                    If i = 1 Then
                        Call UpdateProgressBar(85, "Downloading Problem Codes...", Color.Black)
                    End If
                    If DownloadProblemCodes() = True Then
                        Call UpdateProgressBar(90, "Problem Codes Downloaded...", Color.Black)
                        Application.DoEvents()
                        bolExit = True
                    Else
                        i = i + 1 : bolExit = False
                        Call ConnectGPRS()
                    End If
                Else
                    bolExit = True
                End If
            Loop
            If Not bolExit Then bolFailed = True
            i = 1
            bolExit = False
            Do Until bolExit = True Or i > 3
                ' This step uses chkCodes, the same checkbox as the problem-codes step, so both
                ' code tables download together or are both skipped.
                If chkCodes.Checked = True Then
                    If i = 1 Then
                        Call UpdateProgressBar(95, "Downloading Resolution Codes...", Color.Black)
                    End If
                    If DownloadResolutionCodes() = True Then
                        Call UpdateProgressBar(100, "Resolution Codes Downloaded...", Color.Black)
                        Application.DoEvents()
                        bolExit = True
                    Else
                        i = i + 1 : bolExit = False
                        Call ConnectGPRS()
                    End If
                Else
                    bolExit = True
                End If
            Loop
            If Not bolExit Then bolFailed = True

            If bolFailed Then
                Call UpdateProgressBar(100, "Download Failed.", Color.Red)
            Else
                Call UpdateProgressBar(100, "Download Completed.", Color.Green)
            End If
            ' Rebinds the combo so that newly downloaded locations appear. This also clears the
            ' selection to -1.
            FillLocation()
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            ' Re-enables the form in case it had been disabled. An exception here means a step
            ' threw outside its own Try, such as a progress or dialog call.
            Call EnableAllControls()
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Returns False only when the dialog closes with No. Any other result, including Cancel,
    ''' counts as connected. Any exception is rethrown as a plain Exception that keeps only the
    ''' message.
    ''' </summary>
    Private Function ConnectGPRS() As Boolean
        Try
            Application.DoEvents()
            ' The dial-up screen answers No when the user gives up connecting.
            Dim frm As New frmGPRSConnect
            Return frm.ShowDialog() <> Windows.Forms.DialogResult.No
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Replaces every local Operators row with the service's rows. Any exception, whether from the
    ''' service call, a missing column, a null value that fails conversion, or SQLCEReplaceRows, is
    ''' caught and turned into False, which drives the caller's retry.
    ''' </summary>
    Private Function DownloadOperators() As Boolean
        Dim intOperatorID As Integer
        Dim strUsername As String
        Dim strPassword As String
        Dim strCommand As String
        Dim myDataSet As New DataSet()
        Dim r As DataRow
        Try
            ' The DataSet created in the declaration is replaced by the service result. The
            ' Finally disposes whichever one myDataSet holds at that point.
            myDataSet = ws.DownloadOperators()

            Dim strInserts As New List(Of String)
            For Each r In myDataSet.Tables("Operators").Rows
                intOperatorID = r("ComponentID")
                ' Single quotes are removed rather than escaped because the values are pasted into
                ' SQL string literals. For example, O'Brien is stored as OBrien, and later lookups
                ' see the stripped value.
                strUsername = Replace(r("OperatorUsername"), "'", "")
                ' Kept hashed, never as typed; see HashPassword.
                strPassword = HashPassword(Replace(r("OperatorPassword"), "'", ""))
                strCommand = "INSERT INTO Operators" & _
                  "(OperatorID,Username,Password) VALUES(" & _
                  intOperatorID & ",'" & strUsername & "','" & strPassword & "')"
                strInserts.Add(strCommand)
            Next
            ' The DELETE and the full insert list are built before anything touches the local
            ' table, so a failure while reading service rows leaves the old rows in place.
            Call SQLCEReplaceRows("DELETE FROM Operators", strInserts)
            Return True
        Catch ex As Exception
            Return False
        Finally
            myDataSet.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Same pattern as DownloadOperators, but for Locations. The type ID is stored as-is, and
    ''' FillLocation later filters on it.
    ''' </summary>
    Private Function DownloadLocations() As Boolean
        Dim intLocationID As Integer
        Dim intLocationTypeID As Integer
        Dim strLocationName As String
        Dim strCommand As String
        Dim myDataSet As New DataSet()
        Dim r As DataRow
        Try
            myDataSet = ws.DownloadLocations()

            Dim strInserts As New List(Of String)
            For Each r In myDataSet.Tables("Locations").Rows
                intLocationID = r("ComponentID")
                intLocationTypeID = r("ComponentTypeID")
                strLocationName = Replace(r("ComponentName"), "'", "")

                strCommand = "INSERT INTO Locations" & _
                  "(LocationID,LocationType,LocationName) VALUES(" & _
                  intLocationID & "," & intLocationTypeID & ",'" & strLocationName & "')"
                strInserts.Add(strCommand)
            Next
            Call SQLCEReplaceRows("DELETE FROM Locations", strInserts)
            Return True
        Catch ex As Exception
            Return False
        Finally
            myDataSet.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Stores the traceable flag as an integer. Only the text TRACEABLE maps to 1; any other value,
    ''' including an empty string, maps to 0.
    ''' </summary>
    Private Function DownloadProductTypes() As Boolean
        Dim intProductTypeID As Integer
        Dim intProductTypeIsTraceable As Integer
        Dim strProductTypeCode As String
        Dim strCommand As String
        Dim strProductTypeIsTraceable As String
        Dim myDataSet As New DataSet()
        Dim r As DataRow
        Try
            myDataSet = ws.DownloadProductTypes()
            Dim strInserts As New List(Of String)
            For Each r In myDataSet.Tables("ProductTypes").Rows
                intProductTypeID = r("ProductTypeID")
                strProductTypeCode = Replace(r("ProductTypeCode"), "'", "")
                strProductTypeIsTraceable = r("ProductTypeIsTraceable")
                If strProductTypeIsTraceable = "TRACEABLE" Then
                    intProductTypeIsTraceable = 1
                Else
                    intProductTypeIsTraceable = 0
                End If
                strCommand = "INSERT INTO ProductTypes" & _
                  "(ProductTypeID,ProductTypeCode,ProductTypeIsTraceable) VALUES(" & _
                  intProductTypeID & ",'" & strProductTypeCode & "'," & intProductTypeIsTraceable & ")"
                strInserts.Add(strCommand)
            Next
            Call SQLCEReplaceRows("DELETE FROM ProductTypes", strInserts)
            Return True
        Catch ex As Exception
            Return False
        Finally
            myDataSet.Dispose()
        End Try
    End Function
    Private Function DownloadRegions() As Boolean
        Dim intRegionID As Integer
        Dim strRegionName As String
        Dim strCommand As String
        Dim myDataSet As New DataSet()
        Dim r As DataRow
        Try
            myDataSet = ws.DownloadRegions()
            Dim strInserts As New List(Of String)
            ' A region with ID 0 named Pending is inserted before the service rows. It therefore
            ' exists locally even when the service returns no regions.
            strCommand = "INSERT INTO Regions " & _
               "(RegionID,RegionName) " & _
               "VALUES(0,'Pending')"
            strInserts.Add(strCommand)
            For Each r In myDataSet.Tables("Regions").Rows
                intRegionID = r("RegionID")
                strRegionName = Replace(r("RegionName"), "'", "")

                strCommand = "INSERT INTO Regions " & _
                  "(RegionID,RegionName) VALUES(" & _
                  intRegionID & ",'" & strRegionName & "')"
                strInserts.Add(strCommand)
            Next
            Call SQLCEReplaceRows("DELETE FROM Regions", strInserts)
            Return True
        Catch ex As Exception
            Return False
        Finally
            myDataSet.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Same pattern as the other downloads. The code and its description both have single quotes
    ''' stripped before being pasted into the INSERT.
    ''' </summary>
    Private Function DownloadResolutionCodes() As Boolean
        Dim intJobsResolutionCodeID As Integer
        Dim strJobsResolutionCode As String
        Dim strJobsResolutionCodeDesc As String
        Dim strCommand As String
        Dim myDataSet As New DataSet()
        Dim r As DataRow
        Try
            myDataSet = ws.DownloadResolutionCodes()

            Dim strInserts As New List(Of String)
            For Each r In myDataSet.Tables("ResolutionCodes").Rows
                intJobsResolutionCodeID = r("Jobs_ResolutionCodesID")
                strJobsResolutionCode = Replace(r("Jobs_ResolutionCodesCode"), "'", "")
                strJobsResolutionCodeDesc = Replace(r("Jobs_ResolutionCodesDescription"), "'", "")
                strCommand = "INSERT INTO ResolutionCodes" & _
                  "(ResolutionCodeID,ResolutionCode,ResolutionCodeDescription) VALUES(" & _
                  intJobsResolutionCodeID & ",'" & strJobsResolutionCode & "','" & strJobsResolutionCodeDesc & "')"
                strInserts.Add(strCommand)
            Next
            Call SQLCEReplaceRows("DELETE FROM ResolutionCodes", strInserts)
            Return True
        Catch ex As Exception
            Return False
        Finally
            myDataSet.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Same pattern as DownloadResolutionCodes, reading the Jobs_ProblemCode columns into the local
    ''' ProblemCodes table.
    ''' </summary>
    Private Function DownloadProblemCodes() As Boolean
        Dim intJobsProblemCodeID As Integer
        Dim strJobsProblemCode As String
        Dim strJobsProblemCodeDesc As String
        Dim strCommand As String
        Dim myDataSet As New DataSet()
        Dim r As DataRow
        Try
            myDataSet = ws.DownloadProblemCodes()
            Dim strInserts As New List(Of String)

            For Each r In myDataSet.Tables("ProblemCodes").Rows
                intJobsProblemCodeID = r("Jobs_ProblemCodeID")
                strJobsProblemCode = Replace(r("Jobs_ProblemCode"), "'", "")
                strJobsProblemCodeDesc = Replace(r("Jobs_ProblemCodeDescription"), "'", "")
                strCommand = "INSERT INTO ProblemCodes" & _
                  "(ProblemCodeID,ProblemCode,ProblemCodeDescription) VALUES(" & _
                  intJobsProblemCodeID & ",'" & strJobsProblemCode & "','" & strJobsProblemCodeDesc & "')"
                strInserts.Add(strCommand)
            Next
            Call SQLCEReplaceRows("DELETE FROM ProblemCodes", strInserts)
            Return True
        Catch ex As Exception
            Return False
        Finally
            myDataSet.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Binds the combo to Locations rows whose type is 3, 4 or 6. The SelectedIndex is then reset
    ''' to -1 so no row appears chosen; callers that want a preset value set SelectedValue
    ''' afterwards. Errors are rethrown carrying only the message, for the caller's handler to show.
    ''' </summary>
    Private Sub FillLocation()
        Dim myDataset As New DataSet
        Dim strSQL As String
        Try
            strSQL = "SELECT LocationID, LocationName FROM Locations WHERE LocationType=3 OR LocationType=4 OR LocationType=6"
            myDataset = SQLCEReturnDataSet(strSQL, "Locations")
            With cbLocations
                .DataSource = myDataset.Tables("Locations")
                .ValueMember = "LocationID"
                .DisplayMember = "LocationName"
            End With
            cbLocations.SelectedIndex = -1
            ' Exit Sub still runs the Finally, so the DataSet is disposed after binding on every
            ' path.
            Exit Sub
        Catch ex As Exception
            Throw New Exception(ex.Message)
        Finally
            myDataset.Dispose()
        End Try
    End Sub
#Region "Methods"
    ''' <summary>
    ''' Expects intValue to be within the progress bar's range; this form passes 0 to 100. Errors
    ''' are shown here instead of thrown, so a display failure does not abort a download step.
    ''' DoEvents lets the label and bar repaint while the downloads keep the UI thread busy.
    ''' </summary>
    Private Sub UpdateProgressBar(ByVal intValue As Integer, ByVal strMessage As String, ByVal MsgColor As System.Drawing.Color)
        Try
            pbDownload.Value = intValue
            lblProgress.Text = CStr(intValue) & "%"
            lblMsg.ForeColor = MsgColor
            lblMsg.Text = strMessage
            Application.DoEvents()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Setting Me.Enabled disables every child control at once. Errors are rethrown with only their
    ''' message.
    ''' </summary>
    Private Sub DisableAllControls()
        Try
            Me.Enabled = False
            Application.DoEvents()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The counterpart of DisableAllControls. The download handler's Catch calls it to restore
    ''' input after an error.
    ''' </summary>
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
