<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJobList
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
        Me.ProblemCode = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.lblSMS = New System.Windows.Forms.Label()
        Me.dgJobList = New System.Windows.Forms.DataGrid()
        Me.JobList = New System.Windows.Forms.DataGridTableStyle()
        Me.ServiceNumber = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.DateTimeStamp = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.btnSelect = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer()
        Me.txtServiceNumber = New System.Windows.Forms.TextBox()
        Me.lblJobs = New System.Windows.Forms.Label()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnUpdateDevice = New System.Windows.Forms.Button()
        Dim JobLocationDescription As System.Windows.Forms.DataGridTextBoxColumn
        JobLocationDescription = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.SuspendLayout()
        '
        'JobLocationDescription
        '
        JobLocationDescription.Format = ""
        JobLocationDescription.FormatInfo = Nothing
        JobLocationDescription.HeaderText = "Location"
        JobLocationDescription.MappingName = "JobLocationDescription"
        JobLocationDescription.Width = 300
        '
        'ProblemCode
        '
        Me.ProblemCode.Format = ""
        Me.ProblemCode.FormatInfo = Nothing
        Me.ProblemCode.HeaderText = "Problem"
        Me.ProblemCode.MappingName = "ProblemCode"
        Me.ProblemCode.Width = 0
        '
        'lblSMS
        '
        Me.lblSMS.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblSMS.Location = New System.Drawing.Point(21, 0)
        Me.lblSMS.Name = "lblSMS"
        Me.lblSMS.Size = New System.Drawing.Size(94, 23)
        Me.lblSMS.Text = "Job List :"
        Me.lblSMS.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'dgJobList
        '
        Me.dgJobList.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.dgJobList.Location = New System.Drawing.Point(1, 26)
        Me.dgJobList.Name = "dgJobList"
        Me.dgJobList.Size = New System.Drawing.Size(232, 151)
        Me.dgJobList.TabIndex = 4
        Me.dgJobList.TableStyles.Add(Me.JobList)
        '
        'JobList
        '
        Me.JobList.GridColumnStyles.Add(Me.ServiceNumber)
        Me.JobList.GridColumnStyles.Add(Me.DateTimeStamp)
        Me.JobList.GridColumnStyles.Add(JobLocationDescription)
        Me.JobList.GridColumnStyles.Add(Me.ProblemCode)
        Me.JobList.MappingName = "JobList"
        '
        'ServiceNumber
        '
        Me.ServiceNumber.Format = ""
        Me.ServiceNumber.FormatInfo = Nothing
        Me.ServiceNumber.HeaderText = "#"
        Me.ServiceNumber.MappingName = "ServiceNumber"
        Me.ServiceNumber.Width = 0
        '
        'DateTimeStamp
        '
        Me.DateTimeStamp.Format = "dd/MM/yyyy"
        Me.DateTimeStamp.FormatInfo = Nothing
        Me.DateTimeStamp.HeaderText = "Date"
        Me.DateTimeStamp.MappingName = "DateTimeStamp"
        Me.DateTimeStamp.Width = 70
        '
        'btnExit
        '
        Me.btnExit.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.btnExit.Location = New System.Drawing.Point(3, 227)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(112, 27)
        Me.btnExit.TabIndex = 18
        Me.btnExit.Text = "Exit"
        '
        'btnSelect
        '
        Me.btnSelect.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.btnSelect.Location = New System.Drawing.Point(3, 260)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(112, 27)
        Me.btnSelect.TabIndex = 19
        Me.btnSelect.Text = "View Details"
        '
        'Timer1
        '
        Me.Timer1.Interval = 10000
        '
        'txtServiceNumber
        '
        Me.txtServiceNumber.Location = New System.Drawing.Point(5, 183)
        Me.txtServiceNumber.Multiline = True
        Me.txtServiceNumber.Name = "txtServiceNumber"
        Me.txtServiceNumber.ReadOnly = True
        Me.txtServiceNumber.Size = New System.Drawing.Size(230, 38)
        Me.txtServiceNumber.TabIndex = 21
        '
        'lblJobs
        '
        Me.lblJobs.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblJobs.Location = New System.Drawing.Point(121, 0)
        Me.lblJobs.Name = "lblJobs"
        Me.lblJobs.Size = New System.Drawing.Size(94, 23)
        Me.lblJobs.Text = "lblJobs"
        Me.lblJobs.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnDelete
        '
        Me.btnDelete.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.btnDelete.Location = New System.Drawing.Point(118, 227)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(112, 27)
        Me.btnDelete.TabIndex = 23
        Me.btnDelete.Text = "Delete Job"
        '
        'btnUpdateDevice
        '
        Me.btnUpdateDevice.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.btnUpdateDevice.Location = New System.Drawing.Point(118, 260)
        Me.btnUpdateDevice.Name = "btnUpdateDevice"
        Me.btnUpdateDevice.Size = New System.Drawing.Size(112, 27)
        Me.btnUpdateDevice.TabIndex = 26
        Me.btnUpdateDevice.Text = "Update Device"
        '
        'frmJobList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(238, 292)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnUpdateDevice)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.lblJobs)
        Me.Controls.Add(Me.txtServiceNumber)
        Me.Controls.Add(Me.btnSelect)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.dgJobList)
        Me.Controls.Add(Me.lblSMS)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "frmJobList"
        Me.Text = "frmJobList"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblSMS As System.Windows.Forms.Label
    Friend WithEvents dgJobList As System.Windows.Forms.DataGrid
    Friend WithEvents JobList As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ProblemCode As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents ServiceNumber As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DateTimeStamp As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents txtServiceNumber As System.Windows.Forms.TextBox
    Friend WithEvents lblJobs As System.Windows.Forms.Label
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnUpdateDevice As System.Windows.Forms.Button
End Class
