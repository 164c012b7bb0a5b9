<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmJobResolutionCode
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
        Me.mainMenu1 = New System.Windows.Forms.MainMenu()
        Me.btnDone = New System.Windows.Forms.Button()
        Me.dgCodes = New System.Windows.Forms.DataGrid()
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
        Me.lblSMS = New System.Windows.Forms.Label()
        Me.ResolutionCodeID = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.ResolutionCode = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.ResolutionCodeDescription = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.txtResolution = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'btnDone
        '
        Me.btnDone.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.btnDone.Location = New System.Drawing.Point(5, 249)
        Me.btnDone.Name = "btnDone"
        Me.btnDone.Size = New System.Drawing.Size(228, 40)
        Me.btnDone.TabIndex = 4
        Me.btnDone.Text = "Done / Enter"
        '
        'dgCodes
        '
        Me.dgCodes.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.dgCodes.Location = New System.Drawing.Point(5, 26)
        Me.dgCodes.Name = "dgCodes"
        Me.dgCodes.Size = New System.Drawing.Size(228, 170)
        Me.dgCodes.TabIndex = 3
        Me.dgCodes.TableStyles.Add(Me.DataGridTableStyle1)
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.ResolutionCodeID)
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.ResolutionCode)
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.ResolutionCodeDescription)
        Me.DataGridTableStyle1.MappingName = "ResolutionCodes"
        '
        'lblSMS
        '
        Me.lblSMS.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblSMS.Location = New System.Drawing.Point(0, 0)
        Me.lblSMS.Name = "lblSMS"
        Me.lblSMS.Size = New System.Drawing.Size(235, 23)
        Me.lblSMS.Text = "Resolution Codes"
        Me.lblSMS.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ResolutionCodeID
        '
        Me.ResolutionCodeID.Format = ""
        Me.ResolutionCodeID.FormatInfo = Nothing
        Me.ResolutionCodeID.HeaderText = "ResolutionCodeID"
        Me.ResolutionCodeID.MappingName = "ResolutionCodeID"
        Me.ResolutionCodeID.Width = 0
        '
        'ResolutionCode
        '
        Me.ResolutionCode.Format = ""
        Me.ResolutionCode.FormatInfo = Nothing
        Me.ResolutionCode.HeaderText = "Code"
        Me.ResolutionCode.MappingName = "ResolutionCode"
        Me.ResolutionCode.Width = 150
        '
        'ResolutionCodeDescription
        '
        Me.ResolutionCodeDescription.Format = ""
        Me.ResolutionCodeDescription.FormatInfo = Nothing
        Me.ResolutionCodeDescription.HeaderText = "ResolutionCodeDescription"
        Me.ResolutionCodeDescription.MappingName = "ResolutionCodeDescription"
        Me.ResolutionCodeDescription.Width = 0
        '
        'txtResolution
        '
        Me.txtResolution.Location = New System.Drawing.Point(5, 202)
        Me.txtResolution.Multiline = True
        Me.txtResolution.Name = "txtResolution"
        Me.txtResolution.ReadOnly = True
        Me.txtResolution.Size = New System.Drawing.Size(228, 41)
        Me.txtResolution.TabIndex = 5
        '
        'frmJobResolutionCode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(238, 292)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtResolution)
        Me.Controls.Add(Me.lblSMS)
        Me.Controls.Add(Me.btnDone)
        Me.Controls.Add(Me.dgCodes)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Name = "frmJobResolutionCode"
        Me.Text = "frmJobResolutionCode"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnDone As System.Windows.Forms.Button
    Friend WithEvents dgCodes As System.Windows.Forms.DataGrid
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents lblSMS As System.Windows.Forms.Label
    Friend WithEvents ResolutionCodeID As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents ResolutionCode As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents ResolutionCodeDescription As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents txtResolution As System.Windows.Forms.TextBox
End Class
