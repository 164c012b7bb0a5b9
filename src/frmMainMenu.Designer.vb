<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMainMenu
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
        Me.btnLogOut = New System.Windows.Forms.Button
        Me.btnGoodsReceived = New System.Windows.Forms.Button
        Me.btnStockTake = New System.Windows.Forms.Button
        Me.lblLocation = New System.Windows.Forms.Label
        Me.btnStockTransfer = New System.Windows.Forms.Button
        Me.lblVersion = New System.Windows.Forms.Label
        Me.btnUpdate = New System.Windows.Forms.Button
        Me.cbTimer = New System.Windows.Forms.CheckBox
        Me.Timer1 = New System.Windows.Forms.Timer
        Me.btnJobs = New System.Windows.Forms.Button
        Me.lblSecs = New System.Windows.Forms.Label
        Me.lblMins = New System.Windows.Forms.Label
        Me.lblDeviceNumber = New System.Windows.Forms.Label
        Me.btnTimeOut = New System.Windows.Forms.Button
        Me.btnViewStock = New System.Windows.Forms.Button
        Me.lblMessage = New System.Windows.Forms.Label
        Me.lblMsg = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblSMS
        '
        Me.lblSMS.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblSMS.Location = New System.Drawing.Point(3, 0)
        Me.lblSMS.Name = "lblSMS"
        Me.lblSMS.Size = New System.Drawing.Size(231, 20)
        Me.lblSMS.Text = "DorbeLix"
        Me.lblSMS.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnLogOut
        '
        Me.btnLogOut.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnLogOut.Location = New System.Drawing.Point(4, 241)
        Me.btnLogOut.Name = "btnLogOut"
        Me.btnLogOut.Size = New System.Drawing.Size(112, 30)
        Me.btnLogOut.TabIndex = 24
        Me.btnLogOut.Text = "Logout "
        '
        'btnGoodsReceived
        '
        Me.btnGoodsReceived.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnGoodsReceived.Location = New System.Drawing.Point(4, 88)
        Me.btnGoodsReceived.Name = "btnGoodsReceived"
        Me.btnGoodsReceived.Size = New System.Drawing.Size(112, 30)
        Me.btnGoodsReceived.TabIndex = 36
        Me.btnGoodsReceived.Text = "Goods Receive"
        '
        'btnStockTake
        '
        Me.btnStockTake.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnStockTake.Location = New System.Drawing.Point(122, 88)
        Me.btnStockTake.Name = "btnStockTake"
        Me.btnStockTake.Size = New System.Drawing.Size(112, 30)
        Me.btnStockTake.TabIndex = 38
        Me.btnStockTake.Text = "Stock Take"
        '
        'lblLocation
        '
        Me.lblLocation.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblLocation.ForeColor = System.Drawing.Color.Red
        Me.lblLocation.Location = New System.Drawing.Point(52, 20)
        Me.lblLocation.Name = "lblLocation"
        Me.lblLocation.Size = New System.Drawing.Size(182, 19)
        Me.lblLocation.Text = "Current Location"
        Me.lblLocation.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnStockTransfer
        '
        Me.btnStockTransfer.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnStockTransfer.Location = New System.Drawing.Point(4, 124)
        Me.btnStockTransfer.Name = "btnStockTransfer"
        Me.btnStockTransfer.Size = New System.Drawing.Size(112, 30)
        Me.btnStockTransfer.TabIndex = 42
        Me.btnStockTransfer.Text = "Stock Transfer"
        '
        'lblVersion
        '
        Me.lblVersion.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblVersion.Location = New System.Drawing.Point(4, 274)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(230, 18)
        Me.lblVersion.Text = "lblVersion"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnUpdate
        '
        Me.btnUpdate.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnUpdate.Location = New System.Drawing.Point(122, 205)
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(112, 30)
        Me.btnUpdate.TabIndex = 47
        Me.btnUpdate.Text = "Update Device"
        '
        'cbTimer
        '
        Me.cbTimer.Location = New System.Drawing.Point(10, 42)
        Me.cbTimer.Name = "cbTimer"
        Me.cbTimer.Size = New System.Drawing.Size(183, 20)
        Me.cbTimer.TabIndex = 52
        Me.cbTimer.Text = "Update Timer Enabled"
        '
        'Timer1
        '
        '
        'btnJobs
        '
        Me.btnJobs.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnJobs.Location = New System.Drawing.Point(4, 205)
        Me.btnJobs.Name = "btnJobs"
        Me.btnJobs.Size = New System.Drawing.Size(112, 30)
        Me.btnJobs.TabIndex = 57
        Me.btnJobs.Text = "Job System"
        '
        'lblSecs
        '
        Me.lblSecs.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSecs.Location = New System.Drawing.Point(126, 65)
        Me.lblSecs.Name = "lblSecs"
        Me.lblSecs.Size = New System.Drawing.Size(67, 20)
        Me.lblSecs.Text = "lblSecs"
        '
        'lblMins
        '
        Me.lblMins.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMins.Location = New System.Drawing.Point(50, 65)
        Me.lblMins.Name = "lblMins"
        Me.lblMins.Size = New System.Drawing.Size(64, 20)
        Me.lblMins.Text = "lblMins"
        '
        'lblDeviceNumber
        '
        Me.lblDeviceNumber.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblDeviceNumber.Location = New System.Drawing.Point(3, 20)
        Me.lblDeviceNumber.Name = "lblDeviceNumber"
        Me.lblDeviceNumber.Size = New System.Drawing.Size(55, 19)
        Me.lblDeviceNumber.Text = "No:"
        Me.lblDeviceNumber.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnTimeOut
        '
        Me.btnTimeOut.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnTimeOut.Location = New System.Drawing.Point(122, 241)
        Me.btnTimeOut.Name = "btnTimeOut"
        Me.btnTimeOut.Size = New System.Drawing.Size(112, 30)
        Me.btnTimeOut.TabIndex = 61
        Me.btnTimeOut.Text = "Time Out"
        '
        'btnViewStock
        '
        Me.btnViewStock.Font = New System.Drawing.Font("Tahoma", 10.0!, System.Drawing.FontStyle.Bold)
        Me.btnViewStock.Location = New System.Drawing.Point(122, 124)
        Me.btnViewStock.Name = "btnViewStock"
        Me.btnViewStock.Size = New System.Drawing.Size(112, 30)
        Me.btnViewStock.TabIndex = 68
        Me.btnViewStock.Text = "View Stock"
        '
        'lblMessage
        '
        Me.lblMessage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblMessage.ForeColor = System.Drawing.Color.Red
        Me.lblMessage.Location = New System.Drawing.Point(4, 182)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(230, 20)
        Me.lblMessage.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblMsg
        '
        Me.lblMsg.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblMsg.ForeColor = System.Drawing.Color.Red
        Me.lblMsg.Location = New System.Drawing.Point(4, 172)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(230, 19)
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmMainMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(238, 292)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblMsg)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.btnViewStock)
        Me.Controls.Add(Me.btnTimeOut)
        Me.Controls.Add(Me.lblDeviceNumber)
        Me.Controls.Add(Me.lblSecs)
        Me.Controls.Add(Me.lblMins)
        Me.Controls.Add(Me.btnJobs)
        Me.Controls.Add(Me.btnStockTransfer)
        Me.Controls.Add(Me.btnGoodsReceived)
        Me.Controls.Add(Me.btnStockTake)
        Me.Controls.Add(Me.cbTimer)
        Me.Controls.Add(Me.btnUpdate)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.btnLogOut)
        Me.Controls.Add(Me.lblLocation)
        Me.Controls.Add(Me.lblSMS)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMainMenu"
        Me.Text = "Main Menu"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblSMS As System.Windows.Forms.Label
    Friend WithEvents btnLogOut As System.Windows.Forms.Button
    Friend WithEvents btnGoodsReceived As System.Windows.Forms.Button
    Friend WithEvents btnStockTake As System.Windows.Forms.Button
    Friend WithEvents lblLocation As System.Windows.Forms.Label
    Friend WithEvents btnStockTransfer As System.Windows.Forms.Button
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents cbTimer As System.Windows.Forms.CheckBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents btnJobs As System.Windows.Forms.Button
    Friend WithEvents lblSecs As System.Windows.Forms.Label
    Friend WithEvents lblMins As System.Windows.Forms.Label
    Friend WithEvents lblDeviceNumber As System.Windows.Forms.Label
    Friend WithEvents btnTimeOut As System.Windows.Forms.Button
    Friend WithEvents btnViewStock As System.Windows.Forms.Button
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents lblMsg As System.Windows.Forms.Label
End Class
