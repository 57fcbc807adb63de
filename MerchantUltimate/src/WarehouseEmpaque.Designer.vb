<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WarehouseEmpaque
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
        Me.TrackingNumberTXT = New System.Windows.Forms.TextBox()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.CodeBarTxt = New System.Windows.Forms.TextBox()
        Me.Button1 = New Telerik.WinControls.UI.RadButton()
        Me.Label4 = New Telerik.WinControls.UI.RadLabel()
        Me.SaleOrderIdTxt = New System.Windows.Forms.TextBox()
        Me.Label5 = New Telerik.WinControls.UI.RadLabel()
        Me.ReferenceOrderNumberTxt = New System.Windows.Forms.TextBox()
        Me.Label6 = New Telerik.WinControls.UI.RadLabel()
        Me.PickingBatchTxt = New System.Windows.Forms.TextBox()
        Me.Label7 = New Telerik.WinControls.UI.RadLabel()
        Me.TotalCountTXT = New System.Windows.Forms.TextBox()
        Me.ErrorLbl = New Telerik.WinControls.UI.RadLabel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.packed_sale_order_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.packed_tracking_number = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.packed_items = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.packed_time = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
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
        Me.GroupBox1.Controls.Add(Me.TrackingNumberTXT)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.CodeBarTxt)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.SaleOrderIdTxt)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.ReferenceOrderNumberTxt)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.PickingBatchTxt)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.TotalCountTXT)
        Me.GroupBox1.Controls.Add(Me.ErrorLbl)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(900, 110)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Empaque"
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
        Me.BatchTxt.Location = New System.Drawing.Point(70, 19)
        Me.BatchTxt.Name = "BatchTxt"
        Me.BatchTxt.Size = New System.Drawing.Size(150, 20)
        Me.BatchTxt.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Guia:"
        '
        'TrackingNumberTXT
        '
        Me.TrackingNumberTXT.Location = New System.Drawing.Point(70, 47)
        Me.TrackingNumberTXT.Name = "TrackingNumberTXT"
        Me.TrackingNumberTXT.Size = New System.Drawing.Size(220, 20)
        Me.TrackingNumberTXT.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 78)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Codigo:"
        '
        'CodeBarTxt
        '
        Me.CodeBarTxt.Location = New System.Drawing.Point(70, 75)
        Me.CodeBarTxt.Name = "CodeBarTxt"
        Me.CodeBarTxt.Size = New System.Drawing.Size(220, 20)
        Me.CodeBarTxt.TabIndex = 5
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(300, 73)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 6
        Me.Button1.Text = "Limpiar"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(400, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(25, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "SO:"
        '
        'SaleOrderIdTxt
        '
        Me.SaleOrderIdTxt.ReadOnly = True
        Me.SaleOrderIdTxt.Location = New System.Drawing.Point(480, 19)
        Me.SaleOrderIdTxt.Name = "SaleOrderIdTxt"
        Me.SaleOrderIdTxt.Size = New System.Drawing.Size(150, 20)
        Me.SaleOrderIdTxt.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(400, 50)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "OrdenCanal:"
        '
        'ReferenceOrderNumberTxt
        '
        Me.ReferenceOrderNumberTxt.ReadOnly = True
        Me.ReferenceOrderNumberTxt.Location = New System.Drawing.Point(480, 47)
        Me.ReferenceOrderNumberTxt.Name = "ReferenceOrderNumberTxt"
        Me.ReferenceOrderNumberTxt.Size = New System.Drawing.Size(150, 20)
        Me.ReferenceOrderNumberTxt.TabIndex = 10
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(400, 78)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(45, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Picking:"
        '
        'PickingBatchTxt
        '
        Me.PickingBatchTxt.ReadOnly = True
        Me.PickingBatchTxt.Location = New System.Drawing.Point(480, 75)
        Me.PickingBatchTxt.Name = "PickingBatchTxt"
        Me.PickingBatchTxt.Size = New System.Drawing.Size(150, 20)
        Me.PickingBatchTxt.TabIndex = 12
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(650, 22)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(66, 13)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "Empacados:"
        '
        'TotalCountTXT
        '
        Me.TotalCountTXT.ReadOnly = True
        Me.TotalCountTXT.Location = New System.Drawing.Point(730, 19)
        Me.TotalCountTXT.Name = "TotalCountTXT"
        Me.TotalCountTXT.Size = New System.Drawing.Size(60, 20)
        Me.TotalCountTXT.TabIndex = 14
        Me.TotalCountTXT.Text = "0"
        '
        'ErrorLbl
        '
        Me.ErrorLbl.AutoSize = True
        Me.ErrorLbl.ForeColor = System.Drawing.Color.Red
        Me.ErrorLbl.Location = New System.Drawing.Point(650, 50)
        Me.ErrorLbl.Name = "ErrorLbl"
        Me.ErrorLbl.Size = New System.Drawing.Size(0, 13)
        Me.ErrorLbl.TabIndex = 15
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.DataGridView2)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Right
        Me.GroupBox3.Location = New System.Drawing.Point(560, 110)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(340, 370)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Pedidos empacados"
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.packed_sale_order_id, Me.packed_tracking_number, Me.packed_items, Me.packed_time})
        Me.DataGridView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView2.ReadOnly = True
        Me.DataGridView2.Location = New System.Drawing.Point(3, 16)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.Size = New System.Drawing.Size(334, 351)
        Me.DataGridView2.TabIndex = 0
        '
        'packed_sale_order_id
        '
        Me.packed_sale_order_id.HeaderText = "SO"
        Me.packed_sale_order_id.Name = "packed_sale_order_id"
        Me.packed_sale_order_id.ReadOnly = True
        '
        'packed_tracking_number
        '
        Me.packed_tracking_number.HeaderText = "Guia"
        Me.packed_tracking_number.Name = "packed_tracking_number"
        Me.packed_tracking_number.ReadOnly = True
        '
        'packed_items
        '
        Me.packed_items.HeaderText = "Items"
        Me.packed_items.Name = "packed_items"
        Me.packed_items.ReadOnly = True
        '
        'packed_time
        '
        Me.packed_time.HeaderText = "Hora"
        Me.packed_time.Name = "packed_time"
        Me.packed_time.ReadOnly = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.DataGridView1)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 110)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(560, 370)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Total Items: 0"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.product_id, Me.seller_sku, Me.product_name, Me.codebar, Me.quantity, Me.scanned_qty})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.Location = New System.Drawing.Point(3, 16)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(554, 351)
        Me.DataGridView1.TabIndex = 0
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
        Me.quantity.HeaderText = "Cantidad"
        Me.quantity.Name = "quantity"
        Me.quantity.ReadOnly = True
        '
        'scanned_qty
        '
        Me.scanned_qty.HeaderText = "Escaneadas"
        Me.scanned_qty.Name = "scanned_qty"
        Me.scanned_qty.ReadOnly = True
        '
        'WarehouseEmpaque
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 480)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "WarehouseEmpaque"
        Me.Text = "Empaque"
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
    Friend WithEvents TrackingNumberTXT As TextBox
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CodeBarTxt As TextBox
    Friend WithEvents Button1 As Telerik.WinControls.UI.RadButton
    Friend WithEvents Label4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SaleOrderIdTxt As TextBox
    Friend WithEvents Label5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ReferenceOrderNumberTxt As TextBox
    Friend WithEvents Label6 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents PickingBatchTxt As TextBox
    Friend WithEvents Label7 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TotalCountTXT As TextBox
    Friend WithEvents ErrorLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents DataGridView2 As DataGridView
    Friend WithEvents packed_sale_order_id As DataGridViewTextBoxColumn
    Friend WithEvents packed_tracking_number As DataGridViewTextBoxColumn
    Friend WithEvents packed_items As DataGridViewTextBoxColumn
    Friend WithEvents packed_time As DataGridViewTextBoxColumn
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents product_id As DataGridViewTextBoxColumn
    Friend WithEvents seller_sku As DataGridViewTextBoxColumn
    Friend WithEvents product_name As DataGridViewTextBoxColumn
    Friend WithEvents codebar As DataGridViewTextBoxColumn
    Friend WithEvents quantity As DataGridViewTextBoxColumn
    Friend WithEvents scanned_qty As DataGridViewTextBoxColumn
End Class
