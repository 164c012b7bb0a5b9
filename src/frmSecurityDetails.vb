''' <summary>
''' Shows and edits the notes stored for one location barcode in the SecurityDatasend table. The
''' barcode passed to the constructor is kept in a field. The Load handler uses it to read the
''' notes, and the save handler uses it to write them back. A toggle button shows or hides the soft
''' keyboard panel, and closing the form disables and disposes that panel.
''' </summary>
Public Class frmSecurityDetails
    Dim strLocBarcode As String

    Public Sub New(ByVal strBarcode As String)
        InitializeComponent()
        strLocBarcode = strBarcode
    End Sub

    Private Sub frmSecurityDetails_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblLocation.Text = strLocBarcode
        ' Single quotes are doubled so a barcode such as A'1 becomes A''1 and stays inside the SQL
        ' literal.
        Dim sqlString As String = "SELECT dsNotes FROM SecurityDatasend WHERE dsLocationBarcode='" & strLocBarcode.Replace("'", "''") & "'"
        txtDetails.Text = CStr(ExecuteScalar(sqlString))
    End Sub
    Private Sub frmSecurityDetails_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' The panel is disabled before it is disposed, so the keyboard is switched off before the
        ' component is released.
        InputPanel1.Enabled = False
        InputPanel1.Dispose()
    End Sub
    Private Sub btnNewJob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewJob.Click
        Try
            Dim frmNew As New frmJobNew
            frmNew.ShowDialog()
            frmNew.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    Private Sub btnKeyboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKeyboard.Click
        Try
            ' Enabling the keyboard also focuses and selects all of the notes, so typing replaces
            ' the existing text.
            If InputPanel1.Enabled = False Then
                InputPanel1.Enabled = True
                txtDetails.Focus()
                txtDetails.SelectAll()
            Else
                InputPanel1.Enabled = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    Private Sub btnExit_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            Dim strDescription As String = CleanInput(txtDetails.Text.Trim)
            ' The WHERE clause escapes the barcode the same way as Load, so the row that is
            ' written is the row that was read.
            Dim strSql As String = "UPDATE SecurityDatasend SET dsNotes='" & strDescription & "' WHERE dsLocationBarcode='" & strLocBarcode.Replace("'", "''") & "'"
            SQLCEExecuteSQLStatement(strSql, strConnectionString)
            ' The form closes only if the update did not throw. On failure, the message is shown
            ' and the edits stay on screen.
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1)
        End Try

    End Sub
End Class
