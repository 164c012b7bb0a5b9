''' <summary>
''' Asks for the settings password (setting LogoutPassword). OK with the right password answers
''' DialogResult.Yes; Cancel answers DialogResult.Cancel.
''' </summary>
Public Class frmPassword

    Private Sub frmPassword_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            txtPassword.Focus()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub frmPassword_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Enter works as OK and Escape as Cancel.
            If e.KeyCode = Keys.Enter Then
                btnOK_Click(Me, e)
            ElseIf e.KeyCode = Keys.Escape Then
                btnCancel_Click(Me, e)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' An empty entry is refused whatever strLogoutPassword holds. Setting DialogResult
            ' closes a dialog shown with ShowDialog, so only a match closes it with Yes.
            If txtPassword.Text <> "" And txtPassword.Text = strLogoutPassword Then
                Me.DialogResult = Windows.Forms.DialogResult.Yes
            Else
                ' A wrong entry clears the box and keeps the dialog open for another try, with no
                ' limit on tries.
                MessageBox.Show("Incorrect Password", "Password", MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                txtPassword.Text = ""
                txtPassword.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ' Closes the dialog and tells the caller that no password was given.
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Errors", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

End Class
