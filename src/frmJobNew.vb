' A form for creating a new job. The user types or scans a machine location, picks a problem code
' in a separate dialog and may add comments. The problem code and its description live in shared
' variables that this form resets on load and the problem-code dialog is expected to set. Done
' takes a job number, stores the next one, then inserts the job and two time logs and closes with
' OK. A timer closes the form after closeFormTimer; each button handler stops and restarts it, so
' any button click restarts the countdown, but typing does not.
Imports KScanbarNet

Public Class frmJobNew

    ''' <summary>
    ''' Declared WithEvents so that its DataRead event reaches clsScanner_DataRead. It is disposed
    ''' when the form closes.
    ''' </summary>
    Dim WithEvents clsScanner As New clsM3Scanner

    Private Sub frmJobNew_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' The scanner runs only while F14 is held down: key down starts it, and key up or a
        ' non-empty read stops it.
        If e.KeyCode = Keys.F14 Then clsScanner.StartScanner()
    End Sub

    Private Sub frmJobNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'reset timer to close the form
            Timer1.Interval = closeFormTimer
            Timer1.Enabled = True

            txtLocation.Focus()

            'reset the new problem code
            strProblemCode = "N/A"
            ' Clears any code left in the shared variables by an earlier job, so a job saved
            ' without opening the problem dialog gets "N/A" and "UNSPECIFIED".
            strProblemCodeDescription = "UNSPECIFIED"
            txtProblem.Text = strProblemCode
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub frmJobNew_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Try
            Me.Timer1.Enabled = False
            Me.Timer1.Dispose()
            ' Releases the scanner after the timer is stopped, so neither can raise events into a
            ' closed form.
            clsScanner.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            ' Fires once the interval passes without a button restarting it, and closes the form
            ' without saving whatever has been entered.
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ' Setting DialogResult on a form shown modally closes it, so no explicit Close is
            ' needed.
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnProblem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnProblem.Click
        Try
            ' The soft keyboard is hidden and the close timer paused while the modal dialog is
            ' open, so the countdown cannot close this form behind the dialog.
            Me.InputPanel1.Enabled = False
            Timer1.Enabled = False

            Dim fCodes As New frmProblemCodes
            fCodes.ShowDialog()
            fCodes.Dispose()
            'reset timer to close the form
            Timer1.Interval = closeFormTimer
            Timer1.Enabled = True

            'a problem code would have been selected, so display updated code
            txtProblem.Text = strProblemCode
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnComments_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnComments.Click
        Try
            Timer1.Enabled = False
            ' Each click flips the input panel, because the ElseIf covers the only other value.
            ' Focus moves to the comments box only when the panel is being opened.
            If InputPanel1.Enabled = True Then
                InputPanel1.Enabled = False
            ElseIf InputPanel1.Enabled = False Then
                InputPanel1.Enabled = True
                txtComments.Focus()
            End If
            'reset timer to close the form
            Timer1.Interval = closeFormTimer
            Timer1.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnLocation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLocation.Click
        Try
            Timer1.Enabled = False

            ' This is the same toggle as for comments, but focus goes to the location box.
            If InputPanel1.Enabled = True Then
                InputPanel1.Enabled = False
            ElseIf InputPanel1.Enabled = False Then
                InputPanel1.Enabled = True
                txtLocation.Focus()
            End If
            'reset timer to close the form
            Timer1.Interval = closeFormTimer
            Timer1.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDone.Click
        Try
            Dim vStatus As System.Windows.Forms.DialogResult
            Dim strJobNumber As String
            Dim strLocation As String
            Dim strComments As String

            ' An empty box, or spaces alone, is rejected; the location is trimmed below.
            If txtLocation.Text.Trim = "" Then
                MessageBox.Show("Machine location is a required field", "Location", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
            Else
                ' Answering No leaves the form open with its entries intact.
                vStatus = MessageBox.Show("Are you sure you want to create new job?", "New Job", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)

                If vStatus = System.Windows.Forms.DialogResult.Yes Then
                    'retrieve and increment job number
                    strJobNumber = mdlGeneralMethods.GetNewJobNumber()
                    ' Keeps the first four characters and adds one to the rest as a number, keeping
                    ' its width, e.g. "AB121005" becomes "AB121006" and "AB120099" "AB120100". The
                    ' next number is stored before the job is saved, so a failure below never leaves
                    ' a saved job whose number is handed out again; if this throws, nothing is saved.
                    Dim strNextJobNumber As String = strJobNumber.Substring(0, 4) & Format(CInt(strJobNumber.Substring(4) + 1), New String("0"c, strJobNumber.Length - 4))
                    Call mdlGeneralMethods.SetNewJobNumber(strNextJobNumber)

                    'get the location and comments
                    strLocation = txtLocation.Text.Trim
                    ' The cleaned comments are written to the job and to both time logs.
                    strComments = mdlGeneralMethods.CleanInput(txtComments.Text)

                    'create the new job and default time logs
                    Call clsJobUpdate.insertJob(strJobNumber, Date.Now, 0, strLocation, strProblemCode, strProblemCodeDescription, strComments, 2, 0, 0, 0, 1, True)
                    ' Two logs are written, "Started" then "On Hold". Each reads Date.Now on its
                    ' own, so their times can differ slightly. The last argument joins the
                    ' operator ID and the current location ID with a semicolon.
                    Call clsJobUpdate.insertTimeLog(strJobNumber, Date.Now, "Started", 1, strComments, intOperatorID & ";" & mdlGeneralMethods.CheckCurrentLocationID())
                    Call clsJobUpdate.insertTimeLog(strJobNumber, Date.Now, "On Hold", 1, strComments, intOperatorID & ";" & mdlGeneralMethods.CheckCurrentLocationID())

                    ' This is reached only if every insert succeeded. An exception in any of them
                    ' shows a message and leaves the form open.
                    Me.DialogResult = System.Windows.Forms.DialogResult.OK
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub clsScanner_DataRead(ByVal Data As String) Handles clsScanner.DataRead
        Try
            ' An empty read returns without stopping the scanner, so it keeps reading while F14 is
            ' held.
            If String.IsNullOrEmpty(Data) Then
                Exit Sub
            Else
                ' The trimmed scan replaces whatever is in the location box. Stopping the scanner
                ' here means one press gives one reading.
                txtLocation.Text = Data.Trim
                clsScanner.StopScanner()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Invalid Scan", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub frmJobNew_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If e.KeyCode = Keys.F14 Then clsScanner.StopScanner()
    End Sub
End Class
