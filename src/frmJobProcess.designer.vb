<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJobProcess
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
        Me.cboStatus = New System.Windows.Forms.ComboBox
        Me.btnDone = New System.Windows.Forms.Button
        Me.lblComments = New System.Windows.Forms.Label
        Me.lblCode = New System.Windows.Forms.Label
        Me.btnCodes = New System.Windows.Forms.Button
        Me.txtComments = New System.Windows.Forms.TextBox
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.btnKeyboard = New System.Windows.Forms.Button
        Me.txtResolutionCode = New System.Windows.Forms.TextBox
        Me.lblSMS = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnBack = New System.Windows.Forms.Button
        Me.lblDescription = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblJobNo = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'cboStatus
        '
        Me.cboStatus.Location = New System.Drawing.Point(105, 75)
        Me.cboStatus.Name = "cboStatus"
        Me.cboStatus.Size = New System.Drawing.Size(130, 23)
        Me.cboStatus.TabIndex = 0
        '
        'btnDone
        '
        Me.btnDone.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.btnDone.Location = New System.Drawing.Point(127, 254)
        Me.btnDone.Name = "btnDone"
        Me.btnDone.Size = New System.Drawing.Size(108, 35)
        Me.btnDone.TabIndex = 1
        Me.btnDone.Text = "Done "
        '
        'lblComments
        '
        Me.lblComments.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblComments.Location = New System.Drawing.Point(3, 133)
        Me.lblComments.Name = "lblComments"
        Me.lblComments.Size = New System.Drawing.Size(93, 21)
        Me.lblComments.Text = "Comments:"
        Me.lblComments.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCode
        '
        Me.lblCode.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblCode.Location = New System.Drawing.Point(0, 98)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.Size = New System.Drawing.Size(96, 24)
        Me.lblCode.Text = "Resolution :"
        Me.lblCode.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnCodes
        '
        Me.btnCodes.Location = New System.Drawing.Point(192, 104)
        Me.btnCodes.Name = "btnCodes"
        Me.btnCodes.Size = New System.Drawing.Size(43, 26)
        Me.btnCodes.TabIndex = 5
        Me.btnCodes.Text = "..."
        '
        'txtComments
        '
        Me.txtComments.AcceptsReturn = True
        Me.txtComments.Location = New System.Drawing.Point(3, 165)
        Me.txtComments.Multiline = True
        Me.txtComments.Name = "txtComments"
        Me.txtComments.Size = New System.Drawing.Size(232, 83)
        Me.txtComments.TabIndex = 9
        '
        'btnKeyboard
        '
        Me.btnKeyboard.Location = New System.Drawing.Point(105, 133)
        Me.btnKeyboard.Name = "btnKeyboard"
        Me.btnKeyboard.Size = New System.Drawing.Size(43, 26)
        Me.btnKeyboard.TabIndex = 12
        Me.btnKeyboard.Text = "..."
        '
        'txtResolutionCode
        '
        Me.txtResolutionCode.Location = New System.Drawing.Point(105, 104)
        Me.txtResolutionCode.Name = "txtResolutionCode"
        Me.txtResolutionCode.ReadOnly = True
        Me.txtResolutionCode.Size = New System.Drawing.Size(81, 23)
        Me.txtResolutionCode.TabIndex = 15
        '
        'lblSMS
        '
        Me.lblSMS.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblSMS.Location = New System.Drawing.Point(21, 0)
        Me.lblSMS.Name = "lblSMS"
        Me.lblSMS.Size = New System.Drawing.Size(193, 23)
        Me.lblSMS.Text = "Job Process"
        Me.lblSMS.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(3, 74)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 24)
        Me.Label1.Text = "Status :"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnBack
        '
        Me.btnBack.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.btnBack.Location = New System.Drawing.Point(3, 254)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(108, 35)
        Me.btnBack.TabIndex = 18
        Me.btnBack.Text = "Back"
        '
        'lblDescription
        '
        Me.lblDescription.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular)
        Me.lblDescription.Location = New System.Drawing.Point(105, 44)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(127, 20)
        Me.lblDescription.Text = "lblDescription"
        Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label4.Location = New System.Drawing.Point(1, 44)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(98, 20)
        Me.Label4.Text = "Problem :"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblJobNo
        '
        Me.lblJobNo.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular)
        Me.lblJobNo.Location = New System.Drawing.Point(105, 23)
        Me.lblJobNo.Name = "lblJobNo"
        Me.lblJobNo.Size = New System.Drawing.Size(127, 21)
        Me.lblJobNo.Text = "lblJobNo"
        Me.lblJobNo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(1, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(98, 21)
        Me.Label2.Text = "Service # :"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'frmJobProcess
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(238, 292)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lblJobNo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblSMS)
        Me.Controls.Add(Me.txtResolutionCode)
        Me.Controls.Add(Me.btnKeyboard)
        Me.Controls.Add(Me.txtComments)
        Me.Controls.Add(Me.btnCodes)
        Me.Controls.Add(Me.lblCode)
        Me.Controls.Add(Me.btnDone)
        Me.Controls.Add(Me.cboStatus)
        Me.Controls.Add(Me.lblComments)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmJobProcess"
        Me.Text = "frmJobProcess"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cboStatus As System.Windows.Forms.ComboBox
    Friend WithEvents btnDone As System.Windows.Forms.Button
    Friend WithEvents lblComments As System.Windows.Forms.Label
    Friend WithEvents lblCode As System.Windows.Forms.Label
    Friend WithEvents btnCodes As System.Windows.Forms.Button
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents btnKeyboard As System.Windows.Forms.Button
    Friend WithEvents txtResolutionCode As System.Windows.Forms.TextBox
    Friend WithEvents lblSMS As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblJobNo As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
