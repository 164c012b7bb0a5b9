' Shows the current location and offers check-in or check-out, each of which opens its own form as
' a modal dialog. A timer closes this menu by itself after closeFormTimer milliseconds. Both
' button paths stop that timer before opening their dialog and close this form once the dialog
' returns. Closing the form also stops and disposes the timer.
Imports System.ComponentModel
Public Class frmTransfer

    Private Sub frmTransfer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            lblLocation.Text = GetLocationName()
            ' Timer.Interval is in milliseconds, so a closeFormTimer of 30000 would close an idle
            ' screen after 30 seconds. Timer1_Tick closes the form on the first tick.
            Timer1.Interval = closeFormTimer
            Timer1.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' Stopping the timer here keeps a pending tick from calling Close again on a form that is
    ''' already closing. This handler runs on every exit path: Exit, timeout, and the two check
    ''' buttons.
    ''' </summary>
    Private Sub frmTransfer_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Try
            Timer1.Enabled = False
            Timer1.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    Private Sub btnCheckIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheckIn.Click
        Try
            ' The timer is stopped before ShowDialog blocks. Otherwise a tick could close this
            ' menu while the check-in dialog is still open over it.
            Timer1.Enabled = False
            Timer1.Dispose()
            Dim objForm As New frmCheckIn
            objForm.ShowDialog()
            objForm.Dispose()
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    ''' <summary>
    ''' This follows the same order as check-in: stop the timer, show the modal dialog, dispose it,
    ''' then close this menu, so the user returns to whatever opened it.
    ''' </summary>
    Private Sub btnCheckOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCheckOut.Click
        Try
            Timer1.Enabled = False
            Timer1.Dispose()
            Dim objForm As New frmCheckOut
            objForm.ShowDialog()
            objForm.Dispose()
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

End Class
