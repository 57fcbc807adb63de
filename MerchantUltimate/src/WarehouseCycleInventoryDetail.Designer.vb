<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WarehouseCycleInventoryDetail
    Inherits System.Windows.Forms.Form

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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WarehouseCycleInventoryDetail))
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.chk = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.batch = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.additional_batch = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.g4_sale_order_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.g4_reference_order_number = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.g4_product_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.g4_seller_sku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.g4_quantity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.g4_in_stock = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.g4_status_name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.g4_shipping_status = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.g4_date_add = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.g4_customer_name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.SkusCounterTxt = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.QuantityCounterTxt = New System.Windows.Forms.TextBox()
        Me.RowsCounterTxt = New System.Windows.Forms.TextBox()
        Me.WarehouseIdLbl = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.UserNameTxt = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DateCreatedTxt = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.BatchCycleInventoryTxt = New System.Windows.Forms.TextBox()
        Me.ChkOrdersDelayed = New System.Windows.Forms.CheckBox()
        Me.LocationTXT = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SearchCodeBarTxt = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.location_code = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.product_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.seller_sku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.product_name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.quantity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.codebar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pallet_number = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.in_stock = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.user_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.warehouse_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.warehouse_name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.supplier_name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.so_pending_sor_list = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pendint_soh_qty_reqested = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox3.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.DataGridView2)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox3.Location = New System.Drawing.Point(0, 473)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1262, 201)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Pedidos Retrasados"
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.chk, Me.batch, Me.additional_batch, Me.g4_sale_order_id, Me.g4_reference_order_number, Me.g4_product_id, Me.g4_seller_sku, Me.g4_quantity, Me.g4_in_stock, Me.g4_status_name, Me.g4_shipping_status, Me.g4_date_add, Me.g4_customer_name})
        Me.DataGridView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView2.Location = New System.Drawing.Point(3, 16)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.Size = New System.Drawing.Size(1256, 182)
        Me.DataGridView2.TabIndex = 1
        '
        'chk
        '
        Me.chk.HeaderText = ""
        Me.chk.Name = "chk"
        Me.chk.Width = 20
        '
        'batch
        '
        Me.batch.HeaderText = "MerchBatch"
        Me.batch.Name = "batch"
        '
        'additional_batch
        '
        Me.additional_batch.HeaderText = "CWBatch"
        Me.additional_batch.Name = "additional_batch"
        '
        'g4_sale_order_id
        '
        Me.g4_sale_order_id.HeaderText = "SOiD"
        Me.g4_sale_order_id.Name = "g4_sale_order_id"
        '
        'g4_reference_order_number
        '
        Me.g4_reference_order_number.HeaderText = "OrderCanal"
        Me.g4_reference_order_number.Name = "g4_reference_order_number"
        '
        'g4_product_id
        '
        Me.g4_product_id.HeaderText = "SKU"
        Me.g4_product_id.Name = "g4_product_id"
        '
        'g4_seller_sku
        '
        Me.g4_seller_sku.HeaderText = "SellerSku"
        Me.g4_seller_sku.Name = "g4_seller_sku"
        '
        'g4_quantity
        '
        Me.g4_quantity.HeaderText = "Qty"
        Me.g4_quantity.Name = "g4_quantity"
        Me.g4_quantity.Width = 50
        '
        'g4_in_stock
        '
        Me.g4_in_stock.HeaderText = "EnStock"
        Me.g4_in_stock.Name = "g4_in_stock"
        Me.g4_in_stock.ReadOnly = True
        Me.g4_in_stock.Width = 50
        '
        'g4_status_name
        '
        Me.g4_status_name.HeaderText = "EstatusMerch"
        Me.g4_status_name.Name = "g4_status_name"
        '
        'g4_shipping_status
        '
        Me.g4_shipping_status.HeaderText = "EstatusMKP"
        Me.g4_shipping_status.Name = "g4_shipping_status"
        '
        'g4_date_add
        '
        Me.g4_date_add.HeaderText = "FechaAsignacion"
        Me.g4_date_add.Name = "g4_date_add"
        '
        'g4_customer_name
        '
        Me.g4_customer_name.HeaderText = "Plataforma"
        Me.g4_customer_name.Name = "g4_customer_name"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.DataGridView1)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 127)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1262, 346)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Registros:"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.location_code, Me.product_id, Me.seller_sku, Me.product_name, Me.quantity, Me.codebar, Me.pallet_number, Me.in_stock, Me.user_id, Me.warehouse_id, Me.warehouse_name, Me.supplier_name, Me.so_pending_sor_list, Me.pendint_soh_qty_reqested})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.DefaultCellStyle = DataGridViewCellStyle2
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(3, 16)
        Me.DataGridView1.Name = "DataGridView1"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridView1.RowTemplate.Height = 35
        Me.DataGridView1.Size = New System.Drawing.Size(1256, 327)
        Me.DataGridView1.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.SkusCounterTxt)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.QuantityCounterTxt)
        Me.GroupBox1.Controls.Add(Me.RowsCounterTxt)
        Me.GroupBox1.Controls.Add(Me.WarehouseIdLbl)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.UserNameTxt)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.DateCreatedTxt)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.BatchCycleInventoryTxt)
        Me.GroupBox1.Controls.Add(Me.ChkOrdersDelayed)
        Me.GroupBox1.Controls.Add(Me.LocationTXT)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.SearchCodeBarTxt)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1262, 127)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(1038, 77)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(33, 13)
        Me.Label8.TabIndex = 36
        Me.Label8.Text = "Sku's"
        '
        'SkusCounterTxt
        '
        Me.SkusCounterTxt.BackColor = System.Drawing.Color.Black
        Me.SkusCounterTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SkusCounterTxt.ForeColor = System.Drawing.Color.White
        Me.SkusCounterTxt.Location = New System.Drawing.Point(1004, 34)
        Me.SkusCounterTxt.Name = "SkusCounterTxt"
        Me.SkusCounterTxt.Size = New System.Drawing.Size(95, 38)
        Me.SkusCounterTxt.TabIndex = 35
        Me.SkusCounterTxt.Text = "00,000"
        Me.SkusCounterTxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(927, 77)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(38, 13)
        Me.Label7.TabIndex = 34
        Me.Label7.Text = "Piezas"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(814, 77)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(28, 13)
        Me.Label6.TabIndex = 33
        Me.Label6.Text = "Filas"
        '
        'QuantityCounterTxt
        '
        Me.QuantityCounterTxt.BackColor = System.Drawing.Color.Black
        Me.QuantityCounterTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.QuantityCounterTxt.ForeColor = System.Drawing.Color.White
        Me.QuantityCounterTxt.Location = New System.Drawing.Point(892, 34)
        Me.QuantityCounterTxt.Name = "QuantityCounterTxt"
        Me.QuantityCounterTxt.Size = New System.Drawing.Size(107, 38)
        Me.QuantityCounterTxt.TabIndex = 32
        Me.QuantityCounterTxt.Text = "000,000"
        Me.QuantityCounterTxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'RowsCounterTxt
        '
        Me.RowsCounterTxt.BackColor = System.Drawing.Color.Black
        Me.RowsCounterTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RowsCounterTxt.ForeColor = System.Drawing.Color.White
        Me.RowsCounterTxt.Location = New System.Drawing.Point(779, 34)
        Me.RowsCounterTxt.Name = "RowsCounterTxt"
        Me.RowsCounterTxt.Size = New System.Drawing.Size(107, 38)
        Me.RowsCounterTxt.TabIndex = 31
        Me.RowsCounterTxt.Text = "000,000"
        Me.RowsCounterTxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'WarehouseIdLbl
        '
        Me.WarehouseIdLbl.AutoSize = True
        Me.WarehouseIdLbl.Location = New System.Drawing.Point(114, 16)
        Me.WarehouseIdLbl.Name = "WarehouseIdLbl"
        Me.WarehouseIdLbl.Size = New System.Drawing.Size(85, 13)
        Me.WarehouseIdLbl.TabIndex = 30
        Me.WarehouseIdLbl.Text = "WarehouseIdLbl"
        Me.WarehouseIdLbl.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(1113, 92)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 29
        Me.Button1.Text = "Exportar"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(613, 102)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(46, 13)
        Me.Label5.TabIndex = 26
        Me.Label5.Text = "Usuario:"
        '
        'UserNameTxt
        '
        Me.UserNameTxt.Location = New System.Drawing.Point(665, 99)
        Me.UserNameTxt.Name = "UserNameTxt"
        Me.UserNameTxt.ReadOnly = True
        Me.UserNameTxt.Size = New System.Drawing.Size(82, 20)
        Me.UserNameTxt.TabIndex = 25
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(380, 102)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 13)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "FechaCaptura:"
        '
        'DateCreatedTxt
        '
        Me.DateCreatedTxt.Location = New System.Drawing.Point(463, 99)
        Me.DateCreatedTxt.Name = "DateCreatedTxt"
        Me.DateCreatedTxt.ReadOnly = True
        Me.DateCreatedTxt.Size = New System.Drawing.Size(144, 20)
        Me.DateCreatedTxt.TabIndex = 23
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(186, 105)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(38, 13)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "Batch:"
        '
        'BatchCycleInventoryTxt
        '
        Me.BatchCycleInventoryTxt.Location = New System.Drawing.Point(230, 99)
        Me.BatchCycleInventoryTxt.Name = "BatchCycleInventoryTxt"
        Me.BatchCycleInventoryTxt.ReadOnly = True
        Me.BatchCycleInventoryTxt.Size = New System.Drawing.Size(144, 20)
        Me.BatchCycleInventoryTxt.TabIndex = 21
        '
        'ChkOrdersDelayed
        '
        Me.ChkOrdersDelayed.AutoSize = True
        Me.ChkOrdersDelayed.Checked = True
        Me.ChkOrdersDelayed.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkOrdersDelayed.Location = New System.Drawing.Point(12, 104)
        Me.ChkOrdersDelayed.Name = "ChkOrdersDelayed"
        Me.ChkOrdersDelayed.Size = New System.Drawing.Size(159, 17)
        Me.ChkOrdersDelayed.TabIndex = 20
        Me.ChkOrdersDelayed.Text = "Mostrar Pedidos Retrasados"
        Me.ChkOrdersDelayed.UseVisualStyleBackColor = True
        '
        'LocationTXT
        '
        Me.LocationTXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 35.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LocationTXT.Location = New System.Drawing.Point(12, 34)
        Me.LocationTXT.Name = "LocationTXT"
        Me.LocationTXT.ReadOnly = True
        Me.LocationTXT.Size = New System.Drawing.Size(234, 60)
        Me.LocationTXT.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(249, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Item:"
        '
        'SearchCodeBarTxt
        '
        Me.SearchCodeBarTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 35.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SearchCodeBarTxt.Location = New System.Drawing.Point(252, 34)
        Me.SearchCodeBarTxt.Name = "SearchCodeBarTxt"
        Me.SearchCodeBarTxt.Size = New System.Drawing.Size(495, 60)
        Me.SearchCodeBarTxt.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Ubicacion:"
        '
        'location_code
        '
        Me.location_code.HeaderText = "Ubicacion"
        Me.location_code.Name = "location_code"
        Me.location_code.ReadOnly = True
        '
        'product_id
        '
        Me.product_id.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.product_id.DefaultCellStyle = DataGridViewCellStyle5
        Me.product_id.HeaderText = "Sku"
        Me.product_id.Name = "product_id"
        Me.product_id.ReadOnly = True
        Me.product_id.Width = 62
        '
        'seller_sku
        '
        Me.seller_sku.HeaderText = "SellerSku"
        Me.seller_sku.Name = "seller_sku"
        Me.seller_sku.ReadOnly = True
        Me.seller_sku.Width = 200
        '
        'product_name
        '
        Me.product_name.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.product_name.DefaultCellStyle = DataGridViewCellStyle6
        Me.product_name.HeaderText = "Item"
        Me.product_name.Name = "product_name"
        Me.product_name.ReadOnly = True
        Me.product_name.Width = 200
        '
        'quantity
        '
        Me.quantity.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.quantity.HeaderText = "Cant"
        Me.quantity.Name = "quantity"
        Me.quantity.ReadOnly = True
        Me.quantity.Width = 68
        '
        'codebar
        '
        Me.codebar.HeaderText = "UPC"
        Me.codebar.Name = "codebar"
        Me.codebar.ReadOnly = True
        Me.codebar.Width = 200
        '
        'pallet_number
        '
        Me.pallet_number.HeaderText = "Pallet"
        Me.pallet_number.Name = "pallet_number"
        Me.pallet_number.ReadOnly = True
        Me.pallet_number.Width = 70
        '
        'in_stock
        '
        Me.in_stock.HeaderText = "EnStock"
        Me.in_stock.Name = "in_stock"
        Me.in_stock.ReadOnly = True
        Me.in_stock.Width = 80
        '
        'user_id
        '
        Me.user_id.HeaderText = "user_id"
        Me.user_id.Name = "user_id"
        Me.user_id.ReadOnly = True
        Me.user_id.Visible = False
        '
        'warehouse_id
        '
        Me.warehouse_id.HeaderText = "warehouse_id"
        Me.warehouse_id.Name = "warehouse_id"
        Me.warehouse_id.ReadOnly = True
        Me.warehouse_id.Visible = False
        '
        'warehouse_name
        '
        Me.warehouse_name.HeaderText = "warehouse_name"
        Me.warehouse_name.Name = "warehouse_name"
        Me.warehouse_name.ReadOnly = True
        Me.warehouse_name.Visible = False
        '
        'supplier_name
        '
        Me.supplier_name.HeaderText = "supplier_name"
        Me.supplier_name.Name = "supplier_name"
        Me.supplier_name.ReadOnly = True
        Me.supplier_name.Visible = False
        '
        'so_pending_sor_list
        '
        Me.so_pending_sor_list.HeaderText = "SOList"
        Me.so_pending_sor_list.Name = "so_pending_sor_list"
        Me.so_pending_sor_list.ReadOnly = True
        '
        'pendint_soh_qty_reqested
        '
        Me.pendint_soh_qty_reqested.HeaderText = "QtyReq"
        Me.pendint_soh_qty_reqested.Name = "pendint_soh_qty_reqested"
        Me.pendint_soh_qty_reqested.ReadOnly = True
        '
        'WarehouseCycleInventoryDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1262, 674)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "WarehouseCycleInventoryDetail"
        Me.Text = "Detalle Inventario Ciclico"
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents DataGridView2 As DataGridView
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label4 As Label
    Friend WithEvents BatchCycleInventoryTxt As TextBox
    Friend WithEvents ChkOrdersDelayed As CheckBox
    Friend WithEvents LocationTXT As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents SearchCodeBarTxt As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents UserNameTxt As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents DateCreatedTxt As TextBox
    Friend WithEvents WarehouseIdLbl As Label
    Friend WithEvents chk As DataGridViewCheckBoxColumn
    Friend WithEvents batch As DataGridViewTextBoxColumn
    Friend WithEvents additional_batch As DataGridViewTextBoxColumn
    Friend WithEvents g4_sale_order_id As DataGridViewTextBoxColumn
    Friend WithEvents g4_reference_order_number As DataGridViewTextBoxColumn
    Friend WithEvents g4_product_id As DataGridViewTextBoxColumn
    Friend WithEvents g4_seller_sku As DataGridViewTextBoxColumn
    Friend WithEvents g4_quantity As DataGridViewTextBoxColumn
    Friend WithEvents g4_in_stock As DataGridViewTextBoxColumn
    Friend WithEvents g4_status_name As DataGridViewTextBoxColumn
    Friend WithEvents g4_shipping_status As DataGridViewTextBoxColumn
    Friend WithEvents g4_date_add As DataGridViewTextBoxColumn
    Friend WithEvents g4_customer_name As DataGridViewTextBoxColumn
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents QuantityCounterTxt As TextBox
    Friend WithEvents RowsCounterTxt As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents SkusCounterTxt As TextBox
    Friend WithEvents location_code As DataGridViewTextBoxColumn
    Friend WithEvents product_id As DataGridViewTextBoxColumn
    Friend WithEvents seller_sku As DataGridViewTextBoxColumn
    Friend WithEvents product_name As DataGridViewTextBoxColumn
    Friend WithEvents quantity As DataGridViewTextBoxColumn
    Friend WithEvents codebar As DataGridViewTextBoxColumn
    Friend WithEvents pallet_number As DataGridViewTextBoxColumn
    Friend WithEvents in_stock As DataGridViewTextBoxColumn
    Friend WithEvents user_id As DataGridViewTextBoxColumn
    Friend WithEvents warehouse_id As DataGridViewTextBoxColumn
    Friend WithEvents warehouse_name As DataGridViewTextBoxColumn
    Friend WithEvents supplier_name As DataGridViewTextBoxColumn
    Friend WithEvents so_pending_sor_list As DataGridViewTextBoxColumn
    Friend WithEvents pendint_soh_qty_reqested As DataGridViewTextBoxColumn
End Class
