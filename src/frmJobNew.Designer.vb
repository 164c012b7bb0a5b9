<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJobNew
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
        Me.lblSMS = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtLocation = New System.Windows.Forms.TextBox
        Me.txtProblem = New System.Windows.Forms.TextBox
        Me.btnProblem = New System.Windows.Forms.Button
        Me.InputPanel1 = New Microsoft.WindowsCE.Forms.InputPanel
        Me.btnComments = New System.Windows.Forms.Button
        Me.txtComments = New System.Windows.Forms.TextBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnDone = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer
        Me.btnLocation = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'lblSMS
        '
        Me.lblSMS.Font = New System.Drawing.Font("Tahoma", 14.0!, System.Drawing.FontStyle.Bold)
        Me.lblSMS.Location = New System.Drawing.Point(7, 6)
        Me.lblSMS.Name = "lblSMS"
        Me.lblSMS.Size = New System.Drawing.Size(224, 23)
        Me.lblSMS.Text = "Create New Job"
        Me.lblSMS.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(17, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(85, 20)
        Me.Label1.Text = "Location :"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.Location = New System.Drawing.Point(17, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 20)
        Me.Label2.Text = "Problem :"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(3, 100)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(99, 20)
        Me.Label3.Text = "Comments :"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtLocation
        '
        Me.txtLocation.Location = New System.Drawing.Point(108, 35)
        Me.txtLocation.Name = "txtLocation"
        Me.txtLocation.Size = New System.Drawing.Size(77, 23)
        Me.txtLocation.TabIndex = 6
        '
        'txtProblem
        '
        Me.txtProblem.Location = New System.Drawing.Point(108, 68)
        Me.txtProblem.Name = "txtProblem"
        Me.txtProblem.ReadOnly = True
        Me.txtProblem.Size = New System.Drawing.Size(77, 23)
        Me.txtProblem.TabIndex = 7
        '
        'btnProblem
        '
        Me.btnProblem.Location = New System.Drawing.Point(189, 68)
        Me.btnProblem.Name = "btnProblem"
        Me.btnProblem.Size = New System.Drawing.Size(42, 23)
        Me.btnProblem.TabIndex = 8
        Me.btnProblem.Text = "..."
        '
        'btnComments
        '
        Me.btnComments.Location = New System.Drawing.Point(108, 94)
        Me.btnComments.Name = "btnComments"
        Me.btnComments.Size = New System.Drawing.Size(48, 23)
        Me.btnComments.TabIndex = 9
        Me.btnComments.Text = "..."
        '
        'txtComments
        '
        Me.txtComments.Location = New System.Drawing.Point(6, 123)
        Me.txtComments.Multiline = True
        Me.txtComments.Name = "txtComments"
        Me.txtComments.Size = New System.Drawing.Size(225, 120)
        Me.txtComments.TabIndex = 10
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular)
        Me.btnCancel.Location = New System.Drawing.Point(7, 249)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(106, 35)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "Cancel "
        '
        'btnDone
        '
        Me.btnDone.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Regular)
        Me.btnDone.Location = New System.Drawing.Point(119, 249)
        Me.btnDone.Name = "btnDone"
        Me.btnDone.Size = New System.Drawing.Size(112, 35)
        Me.btnDone.TabIndex = 12
        Me.btnDone.Text = "Create"
        '
        'btnLocation
        '
        Me.btnLocation.Location = New System.Drawing.Point(189, 35)
        Me.btnLocation.Name = "btnLocation"
        Me.btnLocation.Size = New System.Drawing.Size(42, 23)
        Me.btnLocation.TabIndex = 17
        Me.btnLocation.Text = "..."
        '
        'frmJobNew
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(238, 292)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnLocation)
        Me.Controls.Add(Me.btnDone)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.txtComments)
        Me.Controls.Add(Me.btnComments)
        Me.Controls.Add(Me.btnProblem)
        Me.Controls.Add(Me.txtProblem)
        Me.Controls.Add(Me.txtLocation)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblSMS)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmJobNew"
        Me.Text = "frmJobNew"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblSMS As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtLocation As System.Windows.Forms.TextBox
    Friend WithEvents txtProblem As System.Windows.Forms.TextBox
    Friend WithEvents btnProblem As System.Windows.Forms.Button
    Friend WithEvents InputPanel1 As Microsoft.WindowsCE.Forms.InputPanel
    Friend WithEvents btnComments As System.Windows.Forms.Button
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnDone As System.Windows.Forms.Button
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents btnLocation As System.Windows.Forms.Button
End Class
