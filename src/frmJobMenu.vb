''' <summary>
''' A job menu form that routes the user to region selection, the job list and new-job entry, and
''' closes itself when Timer1 ticks. Every button handler stops Timer1 before opening a modal dialog
''' and restarts it afterward with the interval closeFormTimer, so the countdown only runs while
''' this menu is idle. The shared strRegion value controls the Jobs and New Job buttons: while it is
''' empty they show a warning instead of opening a dialog. strRegion is read again after each region
''' dialog closes so the label shows the current value.
''' </summary>
Public Class frmJobMenu
    ' Data Based variables
    Dim dsDataSet As New DataSet
    Dim intIndex As Integer

    '----------------------------------------------------------------------------------
    ' Form Load Event
    '----------------------------------------------------------------------------------
    Private Sub frmJobMenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Close Form Timer
            Me.Timer1.Interval = closeFormTimer
            Me.Timer1.Enabled = True

            ' With no region chosen yet, the region dialog opens straight away. The timer is
            ' halted first so the menu cannot close underneath the modal dialog, then restarted
            ' once it returns.
            If strRegion = "" Then
                Me.Timer1.Enabled = False
                Dim frm As New frmJobRegions
                frm.ShowDialog()
                frm.Dispose()

                Me.lblRegion.Text = "REGION : " & strRegion

                ' Close Form Timer
                Me.Timer1.Interval = closeFormTimer
                Me.Timer1.Enabled = True
            Else
                Me.lblRegion.Text = "REGION : " & strRegion
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    '----------------------------------------------------------------------------------
    ' Form Closed Event
    '----------------------------------------------------------------------------------
    Private Sub frmJobMenu_Closed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        Try
            ' Stopping and disposing the timer on close means it no longer raises Tick for this
            ' form. Both the Exit button and the Tick handler end up here through Close.
            Me.Timer1.Enabled = False
            Me.Timer1.Dispose()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    '----------------------------------------------------------------------------------
    ' Change Region Button Click
    '----------------------------------------------------------------------------------
    Private Sub btnChangeRegion_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangeRegion.Click
        Try
            'Reset timer
            Me.Timer1.Enabled = False

            ' ShowDialog blocks until the region dialog closes. A form shown modally is not
            ' disposed when it closes, so it is disposed explicitly.
            Dim frm As New frmJobRegions
            frm.ShowDialog()
            frm.Dispose()

            ' The label is rebuilt from strRegion after the dialog returns, which picks up any
            ' region chosen there.
            Me.lblRegion.Text = "REGION : " & strRegion

            Me.Timer1.Interval = closeFormTimer
            Me.Timer1.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    '----------------------------------------------------------------------------------
    ' Jobs Button Click
    '----------------------------------------------------------------------------------
    Private Sub btnJobs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJobs.Click
        Try
            ' Reset timer
            Me.Timer1.Enabled = False

            ' Both job buttons share this guard, so neither child form can open until a region has
            ' been selected.
            If strRegion = "" Then
                MessageBox.Show("Please select region - Click on Change Region", "Region", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Else
                Dim frm As New frmJobList
                frm.ShowDialog()
                frm.Dispose()
            End If

            ' This runs even when only the warning was shown, so any click restarts the full
            ' countdown.
            Me.Timer1.Interval = closeFormTimer
            Me.Timer1.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    '----------------------------------------------------------------------------------
    ' New Job Button Click
    '----------------------------------------------------------------------------------
    Private Sub btnNewJob_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewJob.Click
        Try
            ' Reset timer
            Me.Timer1.Enabled = False

            If strRegion = "" Then
                MessageBox.Show("Please select region - Click on Change Region", "Region", MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
            Else
                Dim frm As New frmJobNew
                Dim result As DialogResult

                ' The result is captured before Dispose, because the form is no longer needed once
                ' its outcome is known.
                result = frm.ShowDialog()
                frm.Dispose()

                ' The job list opens only when the new-job dialog ends with OK. Any other result
                ' returns straight to the menu.
                If result = Windows.Forms.DialogResult.OK Then
                    Dim frmJobs As New frmJobList
                    frmJobs.ShowDialog()
                    frmJobs.Dispose()
                End If
            End If

            Me.Timer1.Interval = closeFormTimer
            Me.Timer1.Enabled = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    '----------------------------------------------------------------------------------
    ' Exit Button Click
    '----------------------------------------------------------------------------------
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            ' Close raises the Closed event, whose handler stops and disposes the timer.
            Me.Close()
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Sub

    '----------------------------------------------------------------------------------
    ' Timer Tick event
    '----------------------------------------------------------------------------------
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            ' A tick only arrives when closeFormTimer has elapsed since the last restart with no
            ' button handler stopping the timer.
            Me.Close()
        Catch ex As Exception
            ' Unlike the other handlers, an error here is rethrown as a new Exception that carries
            ' only the original message, instead of being shown in a box.
            Throw (New Exception(ex.Message))
        End Try
    End Sub
End Class
