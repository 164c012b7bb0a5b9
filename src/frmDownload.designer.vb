<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDownload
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
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.chkOperators = New System.Windows.Forms.CheckBox
        Me.chkLocations = New System.Windows.Forms.CheckBox
        Me.cbLocations = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnDownloadData = New System.Windows.Forms.Button
        Me.pbDownload = New System.Windows.Forms.ProgressBar
        Me.lblProgress = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.cbRegions = New System.Windows.Forms.CheckBox
        Me.chkCodes = New System.Windows.Forms.CheckBox
        Me.chkTypes = New System.Windows.Forms.CheckBox
        Me.btnBackToMain = New System.Windows.Forms.Button
        Me.lblMsg = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkOperators
        '
        Me.chkOperators.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular)
        Me.chkOperators.Location = New System.Drawing.Point(4, 30)
        Me.chkOperators.Name = "chkOperators"
        Me.chkOperators.Size = New System.Drawing.Size(104, 20)
        Me.chkOperators.TabIndex = 1
        Me.chkOperators.Text = "Operators"
        '
        'chkLocations
        '
        Me.chkLocations.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular)
        Me.chkLocations.Location = New System.Drawing.Point(135, 30)
        Me.chkLocations.Name = "chkLocations"
        Me.chkLocations.Size = New System.Drawing.Size(91, 20)
        Me.chkLocations.TabIndex = 2
        Me.chkLocations.Text = "Locations"
        '
        'cbLocations
        '
        Me.cbLocations.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.cbLocations.Location = New System.Drawing.Point(18, 29)
        Me.cbLocations.Name = "cbLocations"
        Me.cbLocations.Size = New System.Drawing.Size(204, 26)
        Me.cbLocations.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(3, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(223, 20)
        Me.Label2.Text = "1. Change Device Location"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(4, 7)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(223, 20)
        Me.Label3.Text = "2. Update Current Location"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'btnDownloadData
        '
        Me.btnDownloadData.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.btnDownloadData.Location = New System.Drawing.Point(6, 177)
        Me.btnDownloadData.Name = "btnDownloadData"
        Me.btnDownloadData.Size = New System.Drawing.Size(229, 34)
        Me.btnDownloadData.TabIndex = 10
        Me.btnDownloadData.Text = "Download Data"
        '
        'pbDownload
        '
        Me.pbDownload.Location = New System.Drawing.Point(7, 237)
        Me.pbDownload.Name = "pbDownload"
        Me.pbDownload.Size = New System.Drawing.Size(164, 20)
        '
        'lblProgress
        '
        Me.lblProgress.Location = New System.Drawing.Point(177, 237)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(48, 20)
        Me.lblProgress.Text = "0%"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.cbLocations)
        Me.Panel1.Location = New System.Drawing.Point(3, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(232, 65)
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Panel2.Controls.Add(Me.cbRegions)
        Me.Panel2.Controls.Add(Me.chkCodes)
        Me.Panel2.Controls.Add(Me.chkTypes)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.chkOperators)
        Me.Panel2.Controls.Add(Me.chkLocations)
        Me.Panel2.Location = New System.Drawing.Point(3, 74)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(232, 100)
        '
        'cbRegions
        '
        Me.cbRegions.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular)
        Me.cbRegions.Location = New System.Drawing.Point(134, 56)
        Me.cbRegions.Name = "cbRegions"
        Me.cbRegions.Size = New System.Drawing.Size(92, 20)
        Me.cbRegions.TabIndex = 14
        Me.cbRegions.Text = "Regions"
        '
        'chkCodes
        '
        Me.chkCodes.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular)
        Me.chkCodes.Location = New System.Drawing.Point(4, 77)
        Me.chkCodes.Name = "chkCodes"
        Me.chkCodes.Size = New System.Drawing.Size(218, 20)
        Me.chkCodes.TabIndex = 12
        Me.chkCodes.Text = "Problem / Resolution Codes"
        '
        'chkTypes
        '
        Me.chkTypes.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular)
        Me.chkTypes.Location = New System.Drawing.Point(4, 56)
        Me.chkTypes.Name = "chkTypes"
        Me.chkTypes.Size = New System.Drawing.Size(124, 20)
        Me.chkTypes.TabIndex = 10
        Me.chkTypes.Text = "Product Codes"
        '
        'btnBackToMain
        '
        Me.btnBackToMain.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.btnBackToMain.Location = New System.Drawing.Point(6, 260)
        Me.btnBackToMain.Name = "btnBackToMain"
        Me.btnBackToMain.Size = New System.Drawing.Size(229, 29)
        Me.btnBackToMain.TabIndex = 15
        Me.btnBackToMain.Text = "Back To Main"
        '
        'lblMsg
        '
        Me.lblMsg.Location = New System.Drawing.Point(6, 214)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(229, 20)
        '
        'frmDownload
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(238, 292)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblMsg)
        Me.Controls.Add(Me.btnBackToMain)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblProgress)
        Me.Controls.Add(Me.pbDownload)
        Me.Controls.Add(Me.btnDownloadData)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmDownload"
        Me.Text = "frmDownload"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkOperators As System.Windows.Forms.CheckBox
    Friend WithEvents chkLocations As System.Windows.Forms.CheckBox
    Friend WithEvents cbLocations As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnDownloadData As System.Windows.Forms.Button
    Friend WithEvents pbDownload As System.Windows.Forms.ProgressBar
    Friend WithEvents lblProgress As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents btnBackToMain As System.Windows.Forms.Button
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents chkTypes As System.Windows.Forms.CheckBox
    Friend WithEvents chkCodes As System.Windows.Forms.CheckBox
    Friend WithEvents cbRegions As System.Windows.Forms.CheckBox

End Class
