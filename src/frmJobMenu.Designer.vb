<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJobMenu
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblSMS = New System.Windows.Forms.Label
        Me.btnExit = New System.Windows.Forms.Button
        Me.btnNewJob = New System.Windows.Forms.Button
        Me.lblRegion = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer
        Me.btnJobs = New System.Windows.Forms.Button
        Me.btnChangeRegion = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblSMS
        '
        Me.lblSMS.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblSMS.Location = New System.Drawing.Point(17, 10)
        Me.lblSMS.Name = "lblSMS"
        Me.lblSMS.Size = New System.Drawing.Size(193, 23)
        Me.lblSMS.Text = "Job Menu"
        Me.lblSMS.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnExit
        '
        Me.btnExit.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.btnExit.Location = New System.Drawing.Point(17, 236)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(200, 34)
        Me.btnExit.TabIndex = 26
        Me.btnExit.Text = "Exit"
        '
        'btnNewJob
        '
        Me.btnNewJob.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.btnNewJob.Location = New System.Drawing.Point(17, 185)
        Me.btnNewJob.Name = "btnNewJob"
        Me.btnNewJob.Size = New System.Drawing.Size(200, 34)
        Me.btnNewJob.TabIndex = 27
        Me.btnNewJob.Text = "Create New Job"
        '
        'lblRegion
        '
        Me.lblRegion.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblRegion.ForeColor = System.Drawing.Color.Red
        Me.lblRegion.Location = New System.Drawing.Point(17, 47)
        Me.lblRegion.Name = "lblRegion"
        Me.lblRegion.Size = New System.Drawing.Size(208, 33)
        Me.lblRegion.Text = "lblRegion"
        Me.lblRegion.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Timer1
        '
        '
        'btnJobs
        '
        Me.btnJobs.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.btnJobs.Location = New System.Drawing.Point(17, 134)
        Me.btnJobs.Name = "btnJobs"
        Me.btnJobs.Size = New System.Drawing.Size(200, 34)
        Me.btnJobs.TabIndex = 30
        Me.btnJobs.Text = "View Jobs"
        '
        'btnChangeRegion
        '
        Me.btnChangeRegion.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.btnChangeRegion.Location = New System.Drawing.Point(17, 83)
        Me.btnChangeRegion.Name = "btnChangeRegion"
        Me.btnChangeRegion.Size = New System.Drawing.Size(200, 34)
        Me.btnChangeRegion.TabIndex = 33
        Me.btnChangeRegion.Text = "Change Region"
        '
        'frmJobMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(238, 292)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnChangeRegion)
        Me.Controls.Add(Me.btnJobs)
        Me.Controls.Add(Me.lblRegion)
        Me.Controls.Add(Me.btnNewJob)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.lblSMS)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmJobMenu"
        Me.Text = "frmJobMenu"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblSMS As System.Windows.Forms.Label
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnNewJob As System.Windows.Forms.Button
    Friend WithEvents lblRegion As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents btnJobs As System.Windows.Forms.Button
    Friend WithEvents btnChangeRegion As System.Windows.Forms.Button
End Class
