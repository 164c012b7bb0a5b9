Public Class frmDownloadsSecurity

    Private Sub btnBackToMain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackToMain.Click
        Try
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnDownloadData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDownloadData.Click
        Dim iCount As Integer
        Dim bolOK As Boolean = False
        Try
            Cursor.Current = Cursors.WaitCursor
            lblMsg.Text = "Restoring Database ..."
            UpdateProgressBar(0, "", Color.Black)
            iCount = 1
            bolOK = False
            While (bolOK = False And iCount <= 3)
                If chkOperators.Checked = True Then
                    If iCount = 1 Then UpdateProgressBar(25, "Downloading Operators...", Color.Black)
                    If DownloadOperators() = True Then
                        UpdateProgressBar(50, "Operators Downloaded...", Color.Black)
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
            UpdateProgressBar(100, "Download Completed.", Color.Green)

            Cursor.Current = Cursors.Default
        Catch ex As Exception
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
            Return frm.ShowDialog() <> Windows.Forms.DialogResult.No
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Function

    Private Function DownloadOperators() As Boolean
        Dim ds As New DataSet
        Try
            ds = ws.DownloadOperators()
            'clear the current operators
            SQLCEExecuteSQLStatement("DELETE FROM Operators", strConnectionString)
            Dim iOperatorID As Integer
            For Each dr As DataRow In ds.Tables("Operators").Rows
                'get the value
                iOperatorID = CType(dr("ComponentID"), Integer)
                Dim strOperatorUsername As String = Replace(CType(dr("OperatorUsername"), String), "'", "")
                Dim strOperatorPassword As String = Replace(CType(dr("OperatorPassword"), String), "'", "")
                'build the insert statement
                Dim strInsertStatement As String = "INSERT INTO Operators(OperatorID,Username,Password) VALUES(" & iOperatorID & ",'" & strOperatorUsername & "','" & strOperatorPassword & "')"
                'Insert values to database
                SQLCEExecuteSQLStatement(strInsertStatement, strConnectionString)
            Next
            Return True
        Catch ex As Exception
            Return False
        Finally
            ds.Dispose()
        End Try
    End Function

    Private Function DownloadLocations() As Boolean
        Dim ds As New DataSet
        Try
            ds = ws.DownloadMachineLocations()
            'clear the current locations
            SQLCEExecuteSQLStatement("DELETE FROM SecurityLocations", strConnectionString)
            'add a default location
            SQLCEExecuteSQLStatement("INSERT INTO SecurityLocations (LocationID,LocationName,LocationBarcode,LocationDescription) VALUES(" & 1 & ",'Unknown','Unknown','Unknown')", strConnectionString)
            Dim intLocationID As Integer
            For Each dr As DataRow In ds.Tables("Locations").Rows
                'get the value
                intLocationID = CType(dr("ComponentID"), Integer)
                Dim objComponentTypeName As String = CleanInput((CType(dr("ComponentTypeName"), String)))
                Dim objHansenID As String = CleanInput((CType(dr("HansenId"), String)))
                Dim objMachineBarcode As String = CleanInput((CType(dr("MachineBarcode"), String)))

                Dim strMachineDescription As String = CleanInput((CType(dr("Description"), String)))
                If (strMachineDescription.Length > 50) Then
                    strMachineDescription = strMachineDescription.Substring(0, 50)
                End If

                'build insert statement
                Dim strSQLStatement As String = "INSERT INTO SecurityLocations (LocationID,LocationName,LocationBarcode,LocationDescription) VALUES(" & intLocationID & ",'" & objHansenID & "','" & objMachineBarcode & "','" & strMachineDescription & "')"
                'Insert values to database
                SQLCEExecuteSQLStatement(strSQLStatement, strConnectionString)
            Next
            Return True
        Catch ex As Exception
            Return False
        Finally
            ds.Dispose()
        End Try
    End Function

    Private Sub UpdateProgressBar(ByVal intValue As Integer, ByVal strMessage As String, ByVal MsgColor As Color)
        Try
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
    Private Sub EnableAllControls()
        Try
            Me.Enabled = True
            Application.DoEvents()
        Catch ex As Exception
            Throw New Exception(ex.Message)
        End Try
    End Sub

End Class
