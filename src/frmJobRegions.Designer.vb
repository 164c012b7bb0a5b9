<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmJobRegions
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
        Me.btnDone = New System.Windows.Forms.Button()
        Me.dgRegions = New System.Windows.Forms.DataGrid()
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
        Me.lblSMS = New System.Windows.Forms.Label()
        Me.RegionID = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.RegionName = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.txtRegion = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'btnDone
        '
        Me.btnDone.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.btnDone.Location = New System.Drawing.Point(5, 185)
        Me.btnDone.Name = "btnDone"
        Me.btnDone.Size = New System.Drawing.Size(228, 40)
        Me.btnDone.TabIndex = 4
        Me.btnDone.Text = "Done / Enter"
        '
        'dgRegions
        '
        Me.dgRegions.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.dgRegions.Location = New System.Drawing.Point(5, 26)
        Me.dgRegions.Name = "dgRegions"
        Me.dgRegions.Size = New System.Drawing.Size(228, 120)
        Me.dgRegions.TabIndex = 3
        Me.dgRegions.TableStyles.Add(Me.DataGridTableStyle1)
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.RegionID)
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.RegionName)
        Me.DataGridTableStyle1.MappingName = "Regions"
        '
        'lblSMS
        '
        Me.lblSMS.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblSMS.Location = New System.Drawing.Point(0, 0)
        Me.lblSMS.Name = "lblSMS"
        Me.lblSMS.Size = New System.Drawing.Size(235, 23)
        Me.lblSMS.Text = "Regions"
        Me.lblSMS.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'RegionID
        '
        Me.RegionID.Format = ""
        Me.RegionID.FormatInfo = Nothing
        Me.RegionID.HeaderText = "RegionID"
        Me.RegionID.MappingName = "RegionID"
        Me.RegionID.Width = 0
        '
        'RegionName
        '
        Me.RegionName.Format = ""
        Me.RegionName.FormatInfo = Nothing
        Me.RegionName.HeaderText = "Region"
        Me.RegionName.MappingName = "RegionName"
        Me.RegionName.Width = 200
        '
        'txtRegion
        '
        Me.txtRegion.Location = New System.Drawing.Point(5, 152)
        Me.txtRegion.Name = "txtRegion"
        Me.txtRegion.ReadOnly = True
        Me.txtRegion.Size = New System.Drawing.Size(228, 31)
        Me.txtRegion.TabIndex = 5
        '
        'frmJobRegions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(238, 292)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtRegion)
        Me.Controls.Add(Me.lblSMS)
        Me.Controls.Add(Me.btnDone)
        Me.Controls.Add(Me.dgRegions)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Name = "frmJobRegions"
        Me.Text = "frmJobRegions"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnDone As System.Windows.Forms.Button
    Friend WithEvents dgRegions As System.Windows.Forms.DataGrid
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents lblSMS As System.Windows.Forms.Label
    Friend WithEvents RegionID As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents RegionName As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents txtRegion As System.Windows.Forms.TextBox
End Class
