Public Class frmCheckOutPopUp

    Private dsDataSet As New DataSet
    Private intIndex As Integer

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    ''' <summary>
    ''' Only the Enter key is handled; it runs the same path as the Enter button, so pressing it
    ''' saves the description and closes the form.
    ''' </summary>
    Private Sub frmCheckOutPopUp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then 'Desktop Mode
                btnEnter_Click(Me, e)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub frmCheckOutPopUp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The interval is in milliseconds, so the form closes itself after closeFormTimer
            ' milliseconds if the user does not press Enter first.
            Timer1.Interval = closeFormTimer
            Timer1.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Stopping and disposing the timer keeps a pending Tick from calling Close again, and
    ''' disabling the input panel hides the soft keyboard once the form goes away.
    ''' </summary>
    Private Sub frmCheckOutPopUp_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            Timer1.Enabled = False
            Timer1.Dispose()
            InputPanel1.Enabled = False
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnKeyboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKeyboard.Click
        Try
            ' Toggles the soft keyboard; when showing it, focus moves to the description box so
            ' typed text lands there.
            If InputPanel1.Enabled = False Then
                InputPanel1.Enabled = True
                txtDescription.Focus()
            Else
                InputPanel1.Enabled = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnEnter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEnter.Click
        Try
            ' The result is handed back through strCheckOutDescription, set before Close so it is
            ' in place when the form closes.
            strCheckOutDescription = txtDescription.Text
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            ' A timeout closes without writing strCheckOutDescription, so that value keeps
            ' whatever it held before.
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub
End Class
