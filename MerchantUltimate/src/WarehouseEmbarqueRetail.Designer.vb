<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WarehouseEmbarqueRetail
    Inherits Telerik.WinControls.UI.RadForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.BatchTxt = New System.Windows.Forms.TextBox()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.ReferenceOrderNumberTxt = New System.Windows.Forms.TextBox()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.SaleOrderIdTxt = New System.Windows.Forms.TextBox()
        Me.Label4 = New Telerik.WinControls.UI.RadLabel()
        Me.CodeBarTxt = New System.Windows.Forms.TextBox()
        Me.Label5 = New Telerik.WinControls.UI.RadLabel()
        Me.TotalBoxesTxt = New System.Windows.Forms.TextBox()
        Me.Button1 = New Telerik.WinControls.UI.RadButton()
        Me.ErrorLbl = New Telerik.WinControls.UI.RadLabel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.box_number = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.box_sale_order_detail_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.box_product_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.box_seller_sku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.box_codebar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.box_quantity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.sale_order_detail_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.product_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.seller_sku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.product_name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.codebar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.quantity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.scanned_qty = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.BatchTxt)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.ReferenceOrderNumberTxt)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.SaleOrderIdTxt)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.CodeBarTxt)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.TotalBoxesTxt)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.ErrorLbl)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(900, 85)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Embarque Retail"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Batch:"
        '
        'BatchTxt
        '
        Me.BatchTxt.ReadOnly = True
        Me.BatchTxt.Location = New System.Drawing.Point(90, 19)
        Me.BatchTxt.Name = "BatchTxt"
        Me.BatchTxt.Size = New System.Drawing.Size(150, 20)
        Me.BatchTxt.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "OrdenCanal:"
        '
        'ReferenceOrderNumberTxt
        '
        Me.ReferenceOrderNumberTxt.Location = New System.Drawing.Point(90, 49)
        Me.ReferenceOrderNumberTxt.Name = "ReferenceOrderNumberTxt"
        Me.ReferenceOrderNumberTxt.Size = New System.Drawing.Size(150, 20)
        Me.ReferenceOrderNumberTxt.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(260, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(25, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "SO:"
        '
        'SaleOrderIdTxt
        '
        Me.SaleOrderIdTxt.ReadOnly = True
        Me.SaleOrderIdTxt.Location = New System.Drawing.Point(310, 19)
        Me.SaleOrderIdTxt.Name = "SaleOrderIdTxt"
        Me.SaleOrderIdTxt.Size = New System.Drawing.Size(120, 20)
        Me.SaleOrderIdTxt.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(260, 52)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Codigo:"
        '
        'CodeBarTxt
        '
        Me.CodeBarTxt.Location = New System.Drawing.Point(310, 49)
        Me.CodeBarTxt.Name = "CodeBarTxt"
        Me.CodeBarTxt.Size = New System.Drawing.Size(160, 20)
        Me.CodeBarTxt.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(490, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(36, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Cajas:"
        '
        'TotalBoxesTxt
        '
        Me.TotalBoxesTxt.ReadOnly = True
        Me.TotalBoxesTxt.Location = New System.Drawing.Point(540, 19)
        Me.TotalBoxesTxt.Name = "TotalBoxesTxt"
        Me.TotalBoxesTxt.Size = New System.Drawing.Size(60, 20)
        Me.TotalBoxesTxt.TabIndex = 9
        Me.TotalBoxesTxt.Text = "0"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(620, 17)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(110, 23)
        Me.Button1.TabIndex = 10
        Me.Button1.Text = "Cerrar Embarque"
        '
        'ErrorLbl
        '
        Me.ErrorLbl.AutoSize = True
        Me.ErrorLbl.ForeColor = System.Drawing.Color.Red
        Me.ErrorLbl.Location = New System.Drawing.Point(490, 52)
        Me.ErrorLbl.Name = "ErrorLbl"
        Me.ErrorLbl.Size = New System.Drawing.Size(0, 13)
        Me.ErrorLbl.TabIndex = 11
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.DataGridView2)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Right
        Me.GroupBox3.Location = New System.Drawing.Point(500, 85)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(400, 395)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Cajas"
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.box_number, Me.box_sale_order_detail_id, Me.box_product_id, Me.box_seller_sku, Me.box_codebar, Me.box_quantity})
        Me.DataGridView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.Location = New System.Drawing.Point(3, 16)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.Size = New System.Drawing.Size(394, 376)
        Me.DataGridView2.TabIndex = 0
        '
        'box_number
        '
        Me.box_number.HeaderText = "#Caja"
        Me.box_number.Name = "box_number"
        Me.box_number.ReadOnly = True
        '
        'box_sale_order_detail_id
        '
        Me.box_sale_order_detail_id.HeaderText = "SOD"
        Me.box_sale_order_detail_id.Name = "box_sale_order_detail_id"
        Me.box_sale_order_detail_id.ReadOnly = True
        Me.box_sale_order_detail_id.Visible = False
        '
        'box_product_id
        '
        Me.box_product_id.HeaderText = "SKU"
        Me.box_product_id.Name = "box_product_id"
        Me.box_product_id.ReadOnly = True
        '
        'box_seller_sku
        '
        Me.box_seller_sku.HeaderText = "SellerSku"
        Me.box_seller_sku.Name = "box_seller_sku"
        Me.box_seller_sku.ReadOnly = True
        '
        'box_codebar
        '
        Me.box_codebar.HeaderText = "CodigoBarras"
        Me.box_codebar.Name = "box_codebar"
        Me.box_codebar.ReadOnly = True
        '
        'box_quantity
        '
        Me.box_quantity.HeaderText = "Piezas"
        Me.box_quantity.Name = "box_quantity"
        Me.box_quantity.ReadOnly = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.DataGridView1)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 85)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(500, 395)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Lineas: 0"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sale_order_detail_id, Me.product_id, Me.seller_sku, Me.product_name, Me.codebar, Me.quantity, Me.scanned_qty})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.Location = New System.Drawing.Point(3, 16)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(494, 376)
        Me.DataGridView1.TabIndex = 0
        '
        'sale_order_detail_id
        '
        Me.sale_order_detail_id.HeaderText = "SOD"
        Me.sale_order_detail_id.Name = "sale_order_detail_id"
        Me.sale_order_detail_id.ReadOnly = True
        Me.sale_order_detail_id.Visible = False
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
        '
        'codebar
        '
        Me.codebar.HeaderText = "CodigoBarras"
        Me.codebar.Name = "codebar"
        Me.codebar.ReadOnly = True
        '
        'quantity
        '
        Me.quantity.HeaderText = "Solicitadas"
        Me.quantity.Name = "quantity"
        Me.quantity.ReadOnly = True
        '
        'scanned_qty
        '
        Me.scanned_qty.HeaderText = "Embarcadas"
        Me.scanned_qty.Name = "scanned_qty"
        Me.scanned_qty.ReadOnly = True
        '
        'WarehouseEmbarqueRetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 480)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "WarehouseEmbarqueRetail"
        Me.Text = "Embarque Retail"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents BatchTxt As TextBox
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ReferenceOrderNumberTxt As TextBox
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SaleOrderIdTxt As TextBox
    Friend WithEvents Label4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CodeBarTxt As TextBox
    Friend WithEvents Label5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TotalBoxesTxt As TextBox
    Friend WithEvents Button1 As Telerik.WinControls.UI.RadButton
    Friend WithEvents ErrorLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents DataGridView2 As DataGridView
    Friend WithEvents box_number As DataGridViewTextBoxColumn
    Friend WithEvents box_sale_order_detail_id As DataGridViewTextBoxColumn
    Friend WithEvents box_product_id As DataGridViewTextBoxColumn
    Friend WithEvents box_seller_sku As DataGridViewTextBoxColumn
    Friend WithEvents box_codebar As DataGridViewTextBoxColumn
    Friend WithEvents box_quantity As DataGridViewTextBoxColumn
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents sale_order_detail_id As DataGridViewTextBoxColumn
    Friend WithEvents product_id As DataGridViewTextBoxColumn
    Friend WithEvents seller_sku As DataGridViewTextBoxColumn
    Friend WithEvents product_name As DataGridViewTextBoxColumn
    Friend WithEvents codebar As DataGridViewTextBoxColumn
    Friend WithEvents quantity As DataGridViewTextBoxColumn
    Friend WithEvents scanned_qty As DataGridViewTextBoxColumn
End Class
