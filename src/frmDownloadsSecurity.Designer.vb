<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDownloadsSecurity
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
        Me.chkOperators = New System.Windows.Forms.CheckBox
        Me.chkLocations = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblMsg = New System.Windows.Forms.Label
        Me.btnBackToMain = New System.Windows.Forms.Button
        Me.lblProgress = New System.Windows.Forms.Label
        Me.pbDownload = New System.Windows.Forms.ProgressBar
        Me.btnDownloadData = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'chkOperators
        '
        Me.chkOperators.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular)
        Me.chkOperators.Location = New System.Drawing.Point(66, 50)
        Me.chkOperators.Name = "chkOperators"
        Me.chkOperators.Size = New System.Drawing.Size(104, 20)
        Me.chkOperators.TabIndex = 27
        Me.chkOperators.Text = "Operators"
        '
        'chkLocations
        '
        Me.chkLocations.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular)
        Me.chkLocations.Location = New System.Drawing.Point(66, 90)
        Me.chkLocations.Name = "chkLocations"
        Me.chkLocations.Size = New System.Drawing.Size(91, 20)
        Me.chkLocations.TabIndex = 28
        Me.chkLocations.Text = "Locations"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(16, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(209, 27)
        Me.Label1.Text = "Downloads"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblMsg
        '
        Me.lblMsg.Location = New System.Drawing.Point(6, 177)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(229, 20)
        '
        'btnBackToMain
        '
        Me.btnBackToMain.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.btnBackToMain.Location = New System.Drawing.Point(6, 245)
        Me.btnBackToMain.Name = "btnBackToMain"
        Me.btnBackToMain.Size = New System.Drawing.Size(229, 41)
        Me.btnBackToMain.TabIndex = 26
        Me.btnBackToMain.Text = "Back To Main"
        '
        'lblProgress
        '
        Me.lblProgress.Location = New System.Drawing.Point(177, 210)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(48, 20)
        Me.lblProgress.Text = "0%"
        '
        'pbDownload
        '
        Me.pbDownload.Location = New System.Drawing.Point(6, 210)
        Me.pbDownload.Name = "pbDownload"
        Me.pbDownload.Size = New System.Drawing.Size(164, 20)
        '
        'btnDownloadData
        '
        Me.btnDownloadData.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.btnDownloadData.Location = New System.Drawing.Point(3, 127)
        Me.btnDownloadData.Name = "btnDownloadData"
        Me.btnDownloadData.Size = New System.Drawing.Size(229, 47)
        Me.btnDownloadData.TabIndex = 25
        Me.btnDownloadData.Text = "Download Data"
        '
        'frmDownloadsSecurity
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(238, 292)
        Me.ControlBox = False
        Me.Controls.Add(Me.chkOperators)
        Me.Controls.Add(Me.chkLocations)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblMsg)
        Me.Controls.Add(Me.btnBackToMain)
        Me.Controls.Add(Me.lblProgress)
        Me.Controls.Add(Me.pbDownload)
        Me.Controls.Add(Me.btnDownloadData)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmDownloads"
        Me.Text = "frmDownloads"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkOperators As System.Windows.Forms.CheckBox
    Friend WithEvents chkLocations As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents btnBackToMain As System.Windows.Forms.Button
    Friend WithEvents lblProgress As System.Windows.Forms.Label
    Friend WithEvents pbDownload As System.Windows.Forms.ProgressBar
    Friend WithEvents btnDownloadData As System.Windows.Forms.Button
End Class
