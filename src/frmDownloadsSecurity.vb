''' <summary>
''' Refreshes two local tables, operators and security locations, from a web service; each table is
''' fetched only when its checkbox is ticked. The download click handler runs the operator stage
''' first, then the location stage. Each stage tries up to three times and shows the GPRS connect
''' dialog between failed tries, and any stage that fails all its tries sets one shared failure
''' flag. Each download function turns the returned DataSet rows into INSERT statements and passes
''' them, with a DELETE, to SQLCEReplaceRows. UpdateProgressBar reports each step and pumps the
''' message loop so the screen repaints during the blocking calls.
''' </summary>
Public Class frmDownloadsSecurity

    Private Sub btnBackToMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackToMain.Click
        Try
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' The final colour comes from bolFailed. With both boxes ticked and operators failing, iCount
    ''' goes 1, 2, 3 and reaches 4 with bolOK still False, so bolFailed is set. Locations are still
    ''' tried, and the result shows red "Download Failed." An unticked box sets bolOK on the first
    ''' pass, so that stage counts as a success.
    ''' </summary>
    Private Sub btnDownloadData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownloadData.Click
        Dim iCount As Integer
        Dim bolOK As Boolean = False
        Dim bolFailed As Boolean = False
        Try
            Cursor.Current = Cursors.WaitCursor
            lblMsg.Text = "Restoring Database ..."
            UpdateProgressBar(0, "", Color.Black)
            iCount = 1
            bolOK = False
            While (bolOK = False And iCount <= 3)
                If chkOperators.Checked = True Then
                    ' Only the first try moves the bar to 25, so retries leave the current bar and
                    ' message in place.
                    If iCount = 1 Then UpdateProgressBar(25, "Downloading Operators...", Color.Black)
                    If DownloadOperators() = True Then
                        UpdateProgressBar(50, "Operators Downloaded...", Color.Black)
                        Application.DoEvents()
                        bolOK = True
                    Else
                        iCount = iCount + 1
                        bolOK = False
                        ' After a failed try the connect dialog is shown; the next try starts once
                        ' it closes.
                        ConnectGPRS()
                    End If
                Else
                    bolOK = True
                End If
            End While
            ' bolOK is still False only when all three attempts failed.
            If Not bolOK Then bolFailed = True
            ' The counters are reset so the location stage gets its own three tries, whatever
            ' happened to operators.
            iCount = 1
            bolOK = False
            While (bolOK = False And iCount <= 3)
                If chkLocations.Checked = True Then
                    If iCount = 1 Then UpdateProgressBar(75, "Downloading Locations...", Color.Black)
                    If DownloadLocations() = True Then
                        UpdateProgressBar(99, "Locations Downloaded...", Color.Black)
                        Application.DoEvents()
                        bolOK = True
                    Else
                        iCount = iCount + 1
                        bolOK = False
                        ConnectGPRS()
                    End If
                Else
                    bolOK = True
                End If
            End While
            If Not bolOK Then bolFailed = True
            If bolFailed Then
                UpdateProgressBar(100, "Download Failed.", Color.Red)
            Else
                UpdateProgressBar(100, "Download Completed.", Color.Green)
            End If

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            ' The download functions catch their own errors and return False, so exceptions
            ' reaching this point come from the form or the connect dialog.
            Cursor.Current = Cursors.Default
            EnableAllControls()
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Function ConnectGPRS() As Boolean
        Try
            Application.DoEvents()
            ' The dial-up screen answers No when the user gives up connecting.
            Dim frm As New frmGPRSConnectSecurity
            ' Any result other than No, including OK or Cancel, returns True.
            Return frm.ShowDialog() <> Windows.Forms.DialogResult.No
        Catch ex As Exception
            ' Only the message is kept; the caller displays it.
            Throw New Exception(ex.Message)
        End Try
    End Function

    Private Function DownloadOperators() As Boolean
        Dim ds As New DataSet
        Try
            ' The empty DataSet from the declaration is replaced here. If the call throws, ds
            ' still holds that empty one, so Finally always has an object to dispose.
            ds = ws.DownloadOperators()
            Dim strInserts As New List(Of String)
            Dim iOperatorID As Integer
            For Each dr As DataRow In ds.Tables("Operators").Rows
                'get the value
                iOperatorID = CType(dr("ComponentID"), Integer)
                ' Apostrophes are stripped so they cannot close the quoted SQL literal; "ab'c"
                ' becomes "abc".
                Dim strOperatorUsername As String = Replace(CType(dr("OperatorUsername"), String), "'", "")
                ' Kept hashed, never as typed; see HashPassword.
                Dim strOperatorPassword As String = HashPassword(Replace(CType(dr("OperatorPassword"), String), "'", ""))
                'build the insert statement
                Dim strInsertStatement As String = "INSERT INTO Operators(OperatorID,Username,Password) VALUES(" & iOperatorID & ",'" & strOperatorUsername & "','" & strOperatorPassword & "')"
                strInserts.Add(strInsertStatement)
            Next
            'clear the current operators, then insert the new ones
            SQLCEReplaceRows("DELETE FROM Operators", strInserts)
            Return True
        Catch ex As Exception
            ' Any failure, such as a missing table, a DBNull value that CType cannot convert, or a
            ' database error, becomes False, and the caller then retries.
            Return False
        Finally
            ds.Dispose()
        End Try
    End Function

    Private Function DownloadLocations() As Boolean
        Dim ds As New DataSet
        Try
            ds = ws.DownloadMachineLocations()
            Dim strInserts As New List(Of String)
            'add a default location
            strInserts.Add("INSERT INTO SecurityLocations (LocationID,LocationName,LocationBarcode,LocationDescription) VALUES(" & 1 & ",'Unknown','Unknown','Unknown')")
            Dim intLocationID As Integer
            For Each dr As DataRow In ds.Tables("Locations").Rows
                'get the value
                intLocationID = CType(dr("ComponentID"), Integer)
                Dim strComponentTypeName As String = CleanInput(CType(dr("ComponentTypeName"), String))
                ' This value is the one written to the LocationName column in the insert below.
                Dim strHansenID As String = CleanInput(CType(dr("HansenId"), String))
                Dim strMachineBarcode As String = CleanInput(CType(dr("MachineBarcode"), String))

                Dim strMachineDescription As String = CleanInput(CType(dr("Description"), String))
                ' Truncation happens after cleaning, so the 50-character limit applies to the
                ' cleaned text; a 60-character description keeps its first 50.
                If (strMachineDescription.Length > 50) Then
                    strMachineDescription = strMachineDescription.Substring(0, 50)
                End If

                'build insert statement
                Dim strSQLStatement As String = "INSERT INTO SecurityLocations (LocationID,LocationName,LocationBarcode,LocationDescription) VALUES(" & intLocationID & ",'" & strHansenID & "','" & strMachineBarcode & "','" & strMachineDescription & "')"
                strInserts.Add(strSQLStatement)
            Next
            'clear the current locations, then insert the new ones
            SQLCEReplaceRows("DELETE FROM SecurityLocations", strInserts)
            Return True
        Catch ex As Exception
            Return False
        Finally
            ds.Dispose()
        End Try
    End Function

    Private Sub UpdateProgressBar(ByVal intValue As Integer, ByVal strMessage As String, ByVal MsgColor As Color)
        Try
            ' The values passed in are 0 to 100. A value outside the bar's range throws, and the
            ' Catch shows it instead of stopping the download.
            pbDownload.Value = intValue
            lblProgress.Text = intValue & "%"
            lblMsg.ForeColor = MsgColor
            lblMsg.Text = strMessage
            Application.DoEvents()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub DisableAllControls()
        Try
            Me.Enabled = False
            Application.DoEvents()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Re-enables the whole form; the download handler calls it on its error path.
    ''' </summary>
    Private Sub EnableAllControls()
        Try
            Me.Enabled = True
            Application.DoEvents()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

End Class
