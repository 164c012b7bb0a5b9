''' <summary>
''' A form for finishing work on one job. On load it shows the job's problem code and number, and it
''' fills the status list. The operator can pick a resolution code through a dialog, and choosing
''' some codes limits the comments box to monetary input. When the operator presses Done, the form
''' writes a time log and sets the matching flags on the Jobs row. Module-level shared values
''' (JobServiceNumber, strResolutionCode, intResolutionCodeId) carry the job and the chosen code
''' between this form and the dialogs. The blNumeric field links the code choice to key filtering.
''' </summary>
Public Class frmJobProcess

    Dim strComments As String
    Dim blNumeric As Boolean = False

    Private Sub frmJobProcess_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dsSMS As New DataSet
        Try
            ' The resolution code starts as id 1 and "N/A" each time the form loads. The codes
            ' dialog may replace these shared values, and Done logs whichever id is current.
            intResolutionCodeId = 1
            strResolutionCode = "N/A"
            txtResolutionCode.Text = strResolutionCode

            Dim strQuery As String
            ' Single quotes are doubled to keep the service number inside the SQL literal, so
            ' O'Neil becomes O''Neil. Rows(0) expects the job to exist. If no row comes back, the
            ' exception falls to the Catch and is shown to the operator.
            strQuery = "Select ProblemCode From Jobs WHERE ServiceNumber='" & Replace(JobServiceNumber, "'", "''") & "'"
            dsSMS = SQLCEReturnDataSet(strQuery, "Job")
            lblDescription.Text = CType(dsSMS.Tables("Job").Rows(0).Item("ProblemCode"), String)

            lblJobNo.Text = JobServiceNumber

            ' setupStatusComboBox rethrows its errors, so they reach this handler's message box.
            setupStatusComboBox()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            ' The Finally block disposes the dataset even when the query or lookup fails.
            dsSMS.Dispose()
        End Try
    End Sub

    Private Sub frmJobProcess_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Try
            InputPanel1.Enabled = False
            InputPanel1.Dispose()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Try
            Dim frmJobProductsUsed1 As New frmJobProductsUsed
            frmJobProductsUsed1.Show()
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnCodes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCodes.Click
        Try
            InputPanel1.Enabled = False
            Dim frmResolutionCode As New frmJobResolutionCode
            ' ShowDialog blocks until the code form closes. The shared strResolutionCode is read
            ' only after that, so it holds the dialog's choice.
            frmResolutionCode.ShowDialog()
            txtResolutionCode.Text = strResolutionCode

            'Get numeric resolutioncode
            Dim strarray() As String
            Dim strcode As String

            ' The flag is reset on each pick, then set only if the chosen code equals one entry of
            ' the semicolon-separated strNumericResolutionCodes. For example, "A;B" with code "B"
            ' gives True.
            blNumeric = False

            strarray = strNumericResolutionCodes.Split(";"c)
            For Each strcode In strarray
                If strResolutionCode = strcode Then
                    blNumeric = True
                End If
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub txtComments_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtComments.KeyPress
        Try
            ' Keys are filtered only after a numeric code is chosen. Setting Handled to True
            ' discards the key, so TrapKey's True means reject.
            If blNumeric = True Then e.Handled = TrapKey(CType(Asc(e.KeyChar), String))
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Accepts digits, backspace and a single full stop. For a full stop, the existing text is
    ''' scanned first. With "12.5" already typed, another "." is rejected with a message, but "12"
    ''' followed by "." is accepted.
    ''' </summary>
    Private Function TrapKey(ByVal KCode As String) As Boolean
        If (KCode >= Asc("0") And KCode <= Asc("9")) _
         Or KCode = Asc(vbBack) Or KCode = Asc(".") Then

            'allow digits and backspace and fullstop
            If KCode = Asc(".") Then
                Dim blFullstop As Boolean = False
                Dim c As Char
                For Each c In txtComments.Text
                    If CType(c, String) = "." Then
                        blFullstop = True
                    End If
                Next
                If blFullstop = False Then
                    Return False
                Else
                    MessageBox.Show("Monetary value only", "Money Found", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
                    Return True
                End If
            Else
                'allow digits and backspace
                Return False
            End If
        Else
            'exit if not decimal point, backspace or digit
            MessageBox.Show("Monetary value only", "Money Found", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Return True
        End If
    End Function

    Private Sub btnKeyboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKeyboard.Click
        Try
            ' Toggles the soft keyboard. When it is shown, focus moves to the comments box so that
            ' typing goes there.
            If InputPanel1.Enabled = True Then
                InputPanel1.Enabled = False
            ElseIf InputPanel1.Enabled = False Then
                InputPanel1.Enabled = True
                txtComments.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDone.Click
        Try
            InputPanel1.Enabled = False
            Dim strComments As String
            Dim strQuery As String

            ' A status is required. SelectedIndex of -1 means nothing is selected, and the method
            ' exits before any log or update is written.
            If cboStatus.SelectedIndex = -1 Then
                MessageBox.Show("Please select status from drop down list", "Status Error", MessageBoxButtons.OK, _
                   MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                Exit Sub
            End If

            'Cleanup string
            strComments = CleanInput(txtComments.Text)

            'Log time
            clsJobUpdate.insertTimeLog(JobServiceNumber, Date.Now(), cboStatus.Text, intResolutionCodeId, strComments, intOperatorID & ";" & CheckCurrentLocationID())

            ' The time log above is written for every status before the Jobs row changes.
            ' Completed and Pending also clear IsActive, while On Hold only sets OnHold.
            If cboStatus.Text = "Completed" Then
                strQuery = "UPDATE Jobs Set Complete=1, IsActive=0 WHERE ServiceNumber='" & Replace(JobServiceNumber, "'", "''") & "'"
                SQLCEExecuteSQLStatement(strQuery, strConnectionString)
            ElseIf cboStatus.Text = "On Hold" Then
                strQuery = "UPDATE Jobs Set OnHold=1 WHERE ServiceNumber='" & Replace(JobServiceNumber, "'", "''") & "'"
                SQLCEExecuteSQLStatement(strQuery, strConnectionString)
            ElseIf cboStatus.Text = "Pending" Then
                strQuery = "UPDATE Jobs Set Pending=1, IsActive=0 WHERE ServiceNumber='" & Replace(JobServiceNumber, "'", "''") & "'"
                SQLCEExecuteSQLStatement(strQuery, strConnectionString)
            End If

            ' The form closes only when logging and the update raise no exception. Otherwise it
            ' stays open and the error is shown.
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub


    Private Sub setupStatusComboBox()
        Try
            Dim newJobNumber As String = GetNewJobNumber()

            ' The list leaves out Pending when the region id is 0 or when the job number starts
            ' with the first four characters of GetNewJobNumber's result. InStr returns 1 only for
            ' a match at the start, so "ABCD0007" matches "ABCD0012".
            If intRegionID = 0 Or InStr(1, JobServiceNumber, newJobNumber.Substring(0, 4)) = 1 Then
                cboStatus.Items.Add("On Hold")
                cboStatus.Items.Add("Completed")
            Else
                cboStatus.Items.Add("On Hold")
                cboStatus.Items.Add("Pending")
                cboStatus.Items.Add("Completed")
            End If

        Catch ex As Exception
            ' Only the message is passed on, and the load handler displays it.
            Throw New System.Exception(ex.Message)
        End Try

    End Sub
End Class
