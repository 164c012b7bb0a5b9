<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJobProductsUsed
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
        Me.dgProducts = New System.Windows.Forms.DataGrid()
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTextBoxColumn1 = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.DataGridTextBoxColumn2 = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.btnEnter = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.txtBarcode = New System.Windows.Forms.TextBox()
        Me.txtQuantity = New System.Windows.Forms.TextBox()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer()
        Me.lblHeader1 = New System.Windows.Forms.Label()
        Me.lblJobNo = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'dgProducts
        '
        Me.dgProducts.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.dgProducts.Location = New System.Drawing.Point(3, 44)
        Me.dgProducts.Name = "dgProducts"
        Me.dgProducts.Size = New System.Drawing.Size(232, 100)
        Me.dgProducts.TabIndex = 0
        Me.dgProducts.TableStyles.Add(Me.DataGridTableStyle1)
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.DataGridTextBoxColumn1)
        Me.DataGridTableStyle1.GridColumnStyles.Add(Me.DataGridTextBoxColumn2)
        Me.DataGridTableStyle1.MappingName = "ProductsUsed"
        '
        'DataGridTextBoxColumn1
        '
        Me.DataGridTextBoxColumn1.Format = ""
        Me.DataGridTextBoxColumn1.FormatInfo = Nothing
        Me.DataGridTextBoxColumn1.HeaderText = "Serial"
        Me.DataGridTextBoxColumn1.MappingName = "Serial"
        Me.DataGridTextBoxColumn1.Width = 140
        '
        'DataGridTextBoxColumn2
        '
        Me.DataGridTextBoxColumn2.Format = ""
        Me.DataGridTextBoxColumn2.FormatInfo = Nothing
        Me.DataGridTextBoxColumn2.HeaderText = "Qty"
        Me.DataGridTextBoxColumn2.MappingName = "Quantity"
        '
        'btnEnter
        '
        Me.btnEnter.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.btnEnter.Location = New System.Drawing.Point(3, 210)
        Me.btnEnter.Name = "btnEnter"
        Me.btnEnter.Size = New System.Drawing.Size(235, 29)
        Me.btnEnter.TabIndex = 1
        Me.btnEnter.Text = "Enter"
        '
        'btnDelete
        '
        Me.btnDelete.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.btnDelete.Location = New System.Drawing.Point(3, 178)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(110, 29)
        Me.btnDelete.TabIndex = 2
        Me.btnDelete.Text = "Delete / F1"
        '
        'txtBarcode
        '
        Me.txtBarcode.Location = New System.Drawing.Point(3, 150)
        Me.txtBarcode.Name = "txtBarcode"
        Me.txtBarcode.Size = New System.Drawing.Size(179, 23)
        Me.txtBarcode.TabIndex = 3
        Me.txtBarcode.Text = "<Product Serial>"
        '
        'txtQuantity
        '
        Me.txtQuantity.Location = New System.Drawing.Point(188, 150)
        Me.txtQuantity.Name = "txtQuantity"
        Me.txtQuantity.Size = New System.Drawing.Size(47, 23)
        Me.txtQuantity.TabIndex = 4
        Me.txtQuantity.Text = "<Qty>"
        '
        'btnNext
        '
        Me.btnNext.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular)
        Me.btnNext.Location = New System.Drawing.Point(131, 178)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(107, 29)
        Me.btnNext.TabIndex = 5
        Me.btnNext.Text = "Next / F2"
        '
        'lblHeader1
        '
        Me.lblHeader1.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblHeader1.ForeColor = System.Drawing.Color.Black
        Me.lblHeader1.Location = New System.Drawing.Point(3, 0)
        Me.lblHeader1.Name = "lblHeader1"
        Me.lblHeader1.Size = New System.Drawing.Size(232, 20)
        Me.lblHeader1.Text = "PRODUCTS USED"
        Me.lblHeader1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblJobNo
        '
        Me.lblJobNo.Font = New System.Drawing.Font("Tahoma", 11.0!, System.Drawing.FontStyle.Bold)
        Me.lblJobNo.ForeColor = System.Drawing.Color.Red
        Me.lblJobNo.Location = New System.Drawing.Point(3, 21)
        Me.lblJobNo.Name = "lblJobNo"
        Me.lblJobNo.Size = New System.Drawing.Size(232, 20)
        Me.lblJobNo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmJobProductsUsed
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(238, 292)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblJobNo)
        Me.Controls.Add(Me.lblHeader1)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.txtQuantity)
        Me.Controls.Add(Me.txtBarcode)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.btnEnter)
        Me.Controls.Add(Me.dgProducts)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmJobProductsUsed"
        Me.Text = "Products Used"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgProducts As System.Windows.Forms.DataGrid
    Friend WithEvents btnEnter As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents txtBarcode As System.Windows.Forms.TextBox
    Friend WithEvents txtQuantity As System.Windows.Forms.TextBox
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTextBoxColumn1 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn2 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lblHeader1 As System.Windows.Forms.Label
    Friend WithEvents lblJobNo As System.Windows.Forms.Label
End Class
