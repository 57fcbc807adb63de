<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class PurchaseOrderForm
    Inherits Telerik.WinControls.UI.RadForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.PurchaseOrderIdTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.SupplierIdCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.PurchaseTypeCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label4 = New Telerik.WinControls.UI.RadLabel()
        Me.CompanyIdCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label10 = New Telerik.WinControls.UI.RadLabel()
        Me.ReferenceTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label11 = New Telerik.WinControls.UI.RadLabel()
        Me.CommentsTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label12 = New Telerik.WinControls.UI.RadLabel()
        Me.StatusLbl = New Telerik.WinControls.UI.RadLabel()
        Me.SourceLBL = New Telerik.WinControls.UI.RadLabel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label20 = New Telerik.WinControls.UI.RadLabel()
        Me.TxtSearchSellerSku = New Telerik.WinControls.UI.RadTextBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.product_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.seller_sku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.product_name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.quantity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.unit_cost_tax_inc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.purchase_order_detail_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TotalLbl = New Telerik.WinControls.UI.RadLabel()
        Me.BtnSave = New Telerik.WinControls.UI.RadButton()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.SourceLBL)
        Me.GroupBox1.Controls.Add(Me.StatusLbl)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.CommentsTxt)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.ReferenceTxt)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.CompanyIdCB)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.PurchaseTypeCB)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.SupplierIdCB)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.PurchaseOrderIdTXT)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(882, 140)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Orden de compra"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 18)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "#OC:"
        '
        'PurchaseOrderIdTXT
        '
        Me.PurchaseOrderIdTXT.Location = New System.Drawing.Point(107, 20)
        Me.PurchaseOrderIdTXT.Name = "PurchaseOrderIdTXT"
        Me.PurchaseOrderIdTXT.ReadOnly = True
        Me.PurchaseOrderIdTXT.Size = New System.Drawing.Size(300, 20)
        Me.PurchaseOrderIdTXT.TabIndex = 2
        Me.PurchaseOrderIdTXT.Text = "0"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 18)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Proveedor:"
        '
        'SupplierIdCB
        '
        Me.SupplierIdCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.SupplierIdCB.Location = New System.Drawing.Point(107, 46)
        Me.SupplierIdCB.Name = "SupplierIdCB"
        Me.SupplierIdCB.Size = New System.Drawing.Size(300, 20)
        Me.SupplierIdCB.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 18)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Tipo:"
        '
        'PurchaseTypeCB
        '
        Me.PurchaseTypeCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.PurchaseTypeCB.Location = New System.Drawing.Point(107, 72)
        Me.PurchaseTypeCB.Name = "PurchaseTypeCB"
        Me.PurchaseTypeCB.Size = New System.Drawing.Size(300, 20)
        Me.PurchaseTypeCB.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 100)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 18)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Empresa:"
        '
        'CompanyIdCB
        '
        Me.CompanyIdCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.CompanyIdCB.Location = New System.Drawing.Point(107, 98)
        Me.CompanyIdCB.Name = "CompanyIdCB"
        Me.CompanyIdCB.Size = New System.Drawing.Size(300, 20)
        Me.CompanyIdCB.TabIndex = 8
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(440, 22)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(90, 18)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "Referencia:"
        '
        'ReferenceTxt
        '
        Me.ReferenceTxt.Location = New System.Drawing.Point(535, 20)
        Me.ReferenceTxt.Name = "ReferenceTxt"
        Me.ReferenceTxt.Size = New System.Drawing.Size(330, 20)
        Me.ReferenceTxt.TabIndex = 10
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(440, 48)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(90, 18)
        Me.Label11.TabIndex = 11
        Me.Label11.Text = "Comentarios:"
        '
        'CommentsTxt
        '
        Me.CommentsTxt.Location = New System.Drawing.Point(535, 46)
        Me.CommentsTxt.Name = "CommentsTxt"
        Me.CommentsTxt.Size = New System.Drawing.Size(330, 20)
        Me.CommentsTxt.TabIndex = 12
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(440, 74)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(90, 18)
        Me.Label12.TabIndex = 13
        Me.Label12.Text = "Estatus:"
        '
        'StatusLbl
        '
        Me.StatusLbl.Location = New System.Drawing.Point(535, 72)
        Me.StatusLbl.Name = "StatusLbl"
        Me.StatusLbl.Size = New System.Drawing.Size(330, 20)
        Me.StatusLbl.TabIndex = 14
        Me.StatusLbl.Text = ""
        '
        'SourceLBL
        '
        Me.SourceLBL.Location = New System.Drawing.Point(12, 118)
        Me.SourceLBL.Name = "SourceLBL"
        Me.SourceLBL.Visible = False
        Me.SourceLBL.Size = New System.Drawing.Size(10, 18)
        Me.SourceLBL.TabIndex = 15
        Me.SourceLBL.Text = "0"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.DataGridView1)
        Me.GroupBox3.Controls.Add(Me.TxtSearchSellerSku)
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 150)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(882, 300)
        Me.GroupBox3.TabIndex = 16
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Productos"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(12, 20)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(90, 18)
        Me.Label20.TabIndex = 17
        Me.Label20.Text = "SellerSku:"
        '
        'TxtSearchSellerSku
        '
        Me.TxtSearchSellerSku.Location = New System.Drawing.Point(107, 18)
        Me.TxtSearchSellerSku.Name = "TxtSearchSellerSku"
        Me.TxtSearchSellerSku.Size = New System.Drawing.Size(200, 20)
        Me.TxtSearchSellerSku.TabIndex = 18
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.product_id, Me.seller_sku, Me.product_name, Me.quantity, Me.unit_cost_tax_inc, Me.purchase_order_detail_id})
        Me.DataGridView1.Location = New System.Drawing.Point(6, 45)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(870, 248)
        Me.DataGridView1.TabIndex = 19
        '
        'product_id
        '
        Me.product_id.HeaderText = "SKU"
        Me.product_id.Name = "product_id"
        Me.product_id.ReadOnly = True
        '
        'seller_sku
        '
        Me.seller_sku.HeaderText = "SellerSku"
        Me.seller_sku.Name = "seller_sku"
        Me.seller_sku.ReadOnly = True
        '
        'product_name
        '
        Me.product_name.HeaderText = "Producto"
        Me.product_name.Name = "product_name"
        Me.product_name.ReadOnly = True
        Me.product_name.Width = 350
        '
        'quantity
        '
        Me.quantity.HeaderText = "Cantidad"
        Me.quantity.Name = "quantity"
        '
        'unit_cost_tax_inc
        '
        Me.unit_cost_tax_inc.HeaderText = "Costo"
        Me.unit_cost_tax_inc.Name = "unit_cost_tax_inc"
        '
        'purchase_order_detail_id
        '
        Me.purchase_order_detail_id.HeaderText = "purchase_order_detail_id"
        Me.purchase_order_detail_id.Name = "purchase_order_detail_id"
        Me.purchase_order_detail_id.Visible = False
        '
        'TotalLbl
        '
        Me.TotalLbl.Location = New System.Drawing.Point(12, 462)
        Me.TotalLbl.Name = "TotalLbl"
        Me.TotalLbl.Size = New System.Drawing.Size(120, 18)
        Me.TotalLbl.TabIndex = 20
        Me.TotalLbl.Text = "Total: 0.00"
        '
        'BtnSave
        '
        Me.BtnSave.Location = New System.Drawing.Point(815, 458)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(75, 23)
        Me.BtnSave.TabIndex = 21
        Me.BtnSave.Text = "Guardar"
        '
        'PurchaseOrderForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 490)
        Me.Controls.Add(Me.BtnSave)
        Me.Controls.Add(Me.TotalLbl)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "PurchaseOrderForm"
        Me.Text = "Orden de Compra (PO)"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents PurchaseOrderIdTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SupplierIdCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents PurchaseTypeCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CompanyIdCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label10 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ReferenceTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label11 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CommentsTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label12 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents StatusLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SourceLBL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label20 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TxtSearchSellerSku As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents product_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents seller_sku As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents product_name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents quantity As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents unit_cost_tax_inc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents purchase_order_detail_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TotalLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents BtnSave As Telerik.WinControls.UI.RadButton
End Class
