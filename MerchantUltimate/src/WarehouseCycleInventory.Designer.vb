<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WarehouseCycleInventory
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WarehouseCycleInventory))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.location_code = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.product_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.seller_sku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.product_name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.quantity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.codebar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pallet_number = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.inv_total = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.user_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.location_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pending_so_list = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pending_quantity_list = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LoadFlag_3Lbl = New System.Windows.Forms.Label()
        Me.LocationNameCB = New System.Windows.Forms.ComboBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.LoadFlag_2Lbl = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.LevelCB = New System.Windows.Forms.ComboBox()
        Me.AisleCB = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.LoadFlagLbl = New System.Windows.Forms.Label()
        Me.CycleTypeIDCB = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ChkOffline = New System.Windows.Forms.CheckBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.PalletNumberTxt = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ActionCB = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.BatchCycleInventoryTxt = New System.Windows.Forms.TextBox()
        Me.SkusCounterTxt = New System.Windows.Forms.TextBox()
        Me.ChkOrdersDelayed = New System.Windows.Forms.CheckBox()
        Me.QuantityCounterTxt = New System.Windows.Forms.TextBox()
        Me.LocationTXT = New System.Windows.Forms.TextBox()
        Me.RowsCounterTxt = New System.Windows.Forms.TextBox()
        Me.LocationIdCB = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SearchCodeBarTxt = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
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
        Me.in_stock = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.g4_status_name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.g4_shipping_status = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.g4_date_printed = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.g4_customer_name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.DataGridView1)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 162)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1297, 342)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Conteo x Ubicacion"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.location_code, Me.product_id, Me.seller_sku, Me.product_name, Me.quantity, Me.codebar, Me.pallet_number, Me.inv_total, Me.user_id, Me.location_id, Me.pending_so_list, Me.pending_quantity_list})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(3, 16)
        Me.DataGridView1.Name = "DataGridView1"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DataGridView1.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.RowTemplate.Height = 35
        Me.DataGridView1.Size = New System.Drawing.Size(1291, 323)
        Me.DataGridView1.TabIndex = 1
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
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.product_id.DefaultCellStyle = DataGridViewCellStyle4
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
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.product_name.DefaultCellStyle = DataGridViewCellStyle5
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
        'inv_total
        '
        Me.inv_total.HeaderText = "InStock"
        Me.inv_total.Name = "inv_total"
        Me.inv_total.ReadOnly = True
        '
        'user_id
        '
        Me.user_id.HeaderText = "user_id"
        Me.user_id.Name = "user_id"
        Me.user_id.ReadOnly = True
        Me.user_id.Visible = False
        '
        'location_id
        '
        Me.location_id.HeaderText = "location_id"
        Me.location_id.Name = "location_id"
        Me.location_id.ReadOnly = True
        Me.location_id.Visible = False
        '
        'pending_so_list
        '
        Me.pending_so_list.HeaderText = "SOList"
        Me.pending_so_list.Name = "pending_so_list"
        Me.pending_so_list.ReadOnly = True
        '
        'pending_quantity_list
        '
        Me.pending_quantity_list.HeaderText = "QtyReq"
        Me.pending_quantity_list.Name = "pending_quantity_list"
        Me.pending_quantity_list.ReadOnly = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LoadFlag_3Lbl)
        Me.GroupBox1.Controls.Add(Me.LocationNameCB)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.LoadFlag_2Lbl)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.LevelCB)
        Me.GroupBox1.Controls.Add(Me.AisleCB)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.LoadFlagLbl)
        Me.GroupBox1.Controls.Add(Me.CycleTypeIDCB)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.ChkOffline)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.PalletNumberTxt)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.GroupBox4)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.BatchCycleInventoryTxt)
        Me.GroupBox1.Controls.Add(Me.SkusCounterTxt)
        Me.GroupBox1.Controls.Add(Me.ChkOrdersDelayed)
        Me.GroupBox1.Controls.Add(Me.QuantityCounterTxt)
        Me.GroupBox1.Controls.Add(Me.LocationTXT)
        Me.GroupBox1.Controls.Add(Me.RowsCounterTxt)
        Me.GroupBox1.Controls.Add(Me.LocationIdCB)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.SearchCodeBarTxt)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1297, 162)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'LoadFlag_3Lbl
        '
        Me.LoadFlag_3Lbl.AutoSize = True
        Me.LoadFlag_3Lbl.Location = New System.Drawing.Point(627, 138)
        Me.LoadFlag_3Lbl.Name = "LoadFlag_3Lbl"
        Me.LoadFlag_3Lbl.Size = New System.Drawing.Size(13, 13)
        Me.LoadFlag_3Lbl.TabIndex = 57
        Me.LoadFlag_3Lbl.Text = "0"
        Me.LoadFlag_3Lbl.Visible = False
        '
        'LocationNameCB
        '
        Me.LocationNameCB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LocationNameCB.Enabled = False
        Me.LocationNameCB.FormattingEnabled = True
        Me.LocationNameCB.Location = New System.Drawing.Point(646, 133)
        Me.LocationNameCB.Name = "LocationNameCB"
        Me.LocationNameCB.Size = New System.Drawing.Size(121, 21)
        Me.LocationNameCB.TabIndex = 56
        Me.LocationNameCB.Visible = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(12, 100)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 54
        Me.Button2.Text = "Siguiente>>"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'LoadFlag_2Lbl
        '
        Me.LoadFlag_2Lbl.AutoSize = True
        Me.LoadFlag_2Lbl.Location = New System.Drawing.Point(598, 138)
        Me.LoadFlag_2Lbl.Name = "LoadFlag_2Lbl"
        Me.LoadFlag_2Lbl.Size = New System.Drawing.Size(13, 13)
        Me.LoadFlag_2Lbl.TabIndex = 53
        Me.LoadFlag_2Lbl.Text = "0"
        Me.LoadFlag_2Lbl.Visible = False
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(909, 57)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(10, 13)
        Me.Label12.TabIndex = 50
        Me.Label12.Text = "-"
        Me.Label12.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(832, 116)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(34, 13)
        Me.Label11.TabIndex = 49
        Me.Label11.Text = "Nivel:"
        Me.Label11.Visible = False
        '
        'LevelCB
        '
        Me.LevelCB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LevelCB.FormattingEnabled = True
        Me.LevelCB.Location = New System.Drawing.Point(835, 132)
        Me.LevelCB.Name = "LevelCB"
        Me.LevelCB.Size = New System.Drawing.Size(43, 21)
        Me.LevelCB.TabIndex = 48
        Me.LevelCB.Visible = False
        '
        'AisleCB
        '
        Me.AisleCB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AisleCB.FormattingEnabled = True
        Me.AisleCB.Location = New System.Drawing.Point(776, 132)
        Me.AisleCB.Name = "AisleCB"
        Me.AisleCB.Size = New System.Drawing.Size(53, 21)
        Me.AisleCB.TabIndex = 47
        Me.AisleCB.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(774, 115)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 13)
        Me.Label10.TabIndex = 46
        Me.Label10.Text = "Pasillo:"
        Me.Label10.Visible = False
        '
        'LoadFlagLbl
        '
        Me.LoadFlagLbl.AutoSize = True
        Me.LoadFlagLbl.Location = New System.Drawing.Point(567, 138)
        Me.LoadFlagLbl.Name = "LoadFlagLbl"
        Me.LoadFlagLbl.Size = New System.Drawing.Size(13, 13)
        Me.LoadFlagLbl.TabIndex = 45
        Me.LoadFlagLbl.Text = "0"
        Me.LoadFlagLbl.Visible = False
        '
        'CycleTypeIDCB
        '
        Me.CycleTypeIDCB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CycleTypeIDCB.FormattingEnabled = True
        Me.CycleTypeIDCB.Location = New System.Drawing.Point(771, 74)
        Me.CycleTypeIDCB.Name = "CycleTypeIDCB"
        Me.CycleTypeIDCB.Size = New System.Drawing.Size(102, 21)
        Me.CycleTypeIDCB.TabIndex = 44
        Me.CycleTypeIDCB.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(771, 58)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(28, 13)
        Me.Label9.TabIndex = 43
        Me.Label9.Text = "Tipo"
        Me.Label9.Visible = False
        '
        'ChkOffline
        '
        Me.ChkOffline.AutoSize = True
        Me.ChkOffline.Location = New System.Drawing.Point(189, 139)
        Me.ChkOffline.Name = "ChkOffline"
        Me.ChkOffline.Size = New System.Drawing.Size(60, 17)
        Me.ChkOffline.TabIndex = 42
        Me.ChkOffline.Text = "OffLine"
        Me.ChkOffline.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(899, 132)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(33, 13)
        Me.Label5.TabIndex = 41
        Me.Label5.Text = "Pallet"
        '
        'PalletNumberTxt
        '
        Me.PalletNumberTxt.BackColor = System.Drawing.Color.Black
        Me.PalletNumberTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PalletNumberTxt.ForeColor = System.Drawing.Color.White
        Me.PalletNumberTxt.Location = New System.Drawing.Point(880, 93)
        Me.PalletNumberTxt.Name = "PalletNumberTxt"
        Me.PalletNumberTxt.ReadOnly = True
        Me.PalletNumberTxt.Size = New System.Drawing.Size(69, 38)
        Me.PalletNumberTxt.TabIndex = 40
        Me.PalletNumberTxt.Text = "1"
        Me.PalletNumberTxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(1214, 132)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(33, 13)
        Me.Label8.TabIndex = 39
        Me.Label8.Text = "Sku's"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Button1)
        Me.GroupBox4.Controls.Add(Me.ActionCB)
        Me.GroupBox4.Location = New System.Drawing.Point(1048, 12)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(230, 58)
        Me.GroupBox4.TabIndex = 23
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Acciones"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(133, 19)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Aplicar"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ActionCB
        '
        Me.ActionCB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ActionCB.FormattingEnabled = True
        Me.ActionCB.Items.AddRange(New Object() {"AsociarSOPendientes", "ImprimirEtiqueta"})
        Me.ActionCB.Location = New System.Drawing.Point(6, 22)
        Me.ActionCB.Name = "ActionCB"
        Me.ActionCB.Size = New System.Drawing.Size(121, 21)
        Me.ActionCB.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(1103, 132)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(38, 13)
        Me.Label7.TabIndex = 38
        Me.Label7.Text = "Piezas"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(255, 140)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(38, 13)
        Me.Label4.TabIndex = 22
        Me.Label4.Text = "Batch:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(990, 132)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(28, 13)
        Me.Label6.TabIndex = 37
        Me.Label6.Text = "Filas"
        '
        'BatchCycleInventoryTxt
        '
        Me.BatchCycleInventoryTxt.Location = New System.Drawing.Point(299, 136)
        Me.BatchCycleInventoryTxt.Name = "BatchCycleInventoryTxt"
        Me.BatchCycleInventoryTxt.ReadOnly = True
        Me.BatchCycleInventoryTxt.Size = New System.Drawing.Size(144, 20)
        Me.BatchCycleInventoryTxt.TabIndex = 21
        '
        'SkusCounterTxt
        '
        Me.SkusCounterTxt.BackColor = System.Drawing.Color.Black
        Me.SkusCounterTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SkusCounterTxt.ForeColor = System.Drawing.Color.White
        Me.SkusCounterTxt.Location = New System.Drawing.Point(1181, 93)
        Me.SkusCounterTxt.Name = "SkusCounterTxt"
        Me.SkusCounterTxt.ReadOnly = True
        Me.SkusCounterTxt.Size = New System.Drawing.Size(95, 38)
        Me.SkusCounterTxt.TabIndex = 36
        Me.SkusCounterTxt.Text = "00,000"
        Me.SkusCounterTxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ChkOrdersDelayed
        '
        Me.ChkOrdersDelayed.AutoSize = True
        Me.ChkOrdersDelayed.Location = New System.Drawing.Point(12, 139)
        Me.ChkOrdersDelayed.Name = "ChkOrdersDelayed"
        Me.ChkOrdersDelayed.Size = New System.Drawing.Size(159, 17)
        Me.ChkOrdersDelayed.TabIndex = 20
        Me.ChkOrdersDelayed.Text = "Mostrar Pedidos Retrasados"
        Me.ChkOrdersDelayed.UseVisualStyleBackColor = True
        '
        'QuantityCounterTxt
        '
        Me.QuantityCounterTxt.BackColor = System.Drawing.Color.Black
        Me.QuantityCounterTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.QuantityCounterTxt.ForeColor = System.Drawing.Color.White
        Me.QuantityCounterTxt.Location = New System.Drawing.Point(1068, 93)
        Me.QuantityCounterTxt.Name = "QuantityCounterTxt"
        Me.QuantityCounterTxt.ReadOnly = True
        Me.QuantityCounterTxt.Size = New System.Drawing.Size(107, 38)
        Me.QuantityCounterTxt.TabIndex = 6
        Me.QuantityCounterTxt.Text = "000,000"
        Me.QuantityCounterTxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LocationTXT
        '
        Me.LocationTXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 35.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LocationTXT.Location = New System.Drawing.Point(12, 34)
        Me.LocationTXT.Name = "LocationTXT"
        Me.LocationTXT.Size = New System.Drawing.Size(234, 60)
        Me.LocationTXT.TabIndex = 7
        '
        'RowsCounterTxt
        '
        Me.RowsCounterTxt.BackColor = System.Drawing.Color.Black
        Me.RowsCounterTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RowsCounterTxt.ForeColor = System.Drawing.Color.White
        Me.RowsCounterTxt.Location = New System.Drawing.Point(955, 93)
        Me.RowsCounterTxt.Name = "RowsCounterTxt"
        Me.RowsCounterTxt.ReadOnly = True
        Me.RowsCounterTxt.Size = New System.Drawing.Size(107, 38)
        Me.RowsCounterTxt.TabIndex = 5
        Me.RowsCounterTxt.Text = "000,000"
        Me.RowsCounterTxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LocationIdCB
        '
        Me.LocationIdCB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LocationIdCB.FormattingEnabled = True
        Me.LocationIdCB.Location = New System.Drawing.Point(771, 34)
        Me.LocationIdCB.Name = "LocationIdCB"
        Me.LocationIdCB.Size = New System.Drawing.Size(102, 21)
        Me.LocationIdCB.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(768, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Almacen:"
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
        Me.SearchCodeBarTxt.ReadOnly = True
        Me.SearchCodeBarTxt.Size = New System.Drawing.Size(513, 60)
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
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.DataGridView2)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox3.Location = New System.Drawing.Point(0, 504)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1297, 184)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Pedidos Retrasados"
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.AllowUserToDeleteRows = False
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.chk, Me.batch, Me.additional_batch, Me.g4_sale_order_id, Me.g4_reference_order_number, Me.g4_product_id, Me.g4_seller_sku, Me.g4_quantity, Me.in_stock, Me.g4_status_name, Me.g4_shipping_status, Me.g4_date_printed, Me.g4_customer_name})
        Me.DataGridView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView2.Location = New System.Drawing.Point(3, 16)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.Size = New System.Drawing.Size(1291, 165)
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
        'in_stock
        '
        Me.in_stock.HeaderText = "EnStock"
        Me.in_stock.Name = "in_stock"
        Me.in_stock.ReadOnly = True
        Me.in_stock.Width = 50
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
        'g4_date_printed
        '
        Me.g4_date_printed.HeaderText = "FechaImpresion"
        Me.g4_date_printed.Name = "g4_date_printed"
        Me.g4_date_printed.Width = 120
        '
        'g4_customer_name
        '
        Me.g4_customer_name.HeaderText = "Plataforma"
        Me.g4_customer_name.Name = "g4_customer_name"
        '
        'WarehouseCycleInventory
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1297, 688)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "WarehouseCycleInventory"
        Me.Text = "Inventario Ciclico"
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label2 As Label
    Friend WithEvents SearchCodeBarTxt As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents LocationIdCB As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents LocationTXT As TextBox
    Friend WithEvents ChkOrdersDelayed As CheckBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents DataGridView2 As DataGridView
    Friend WithEvents Label4 As Label
    Friend WithEvents BatchCycleInventoryTxt As TextBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents Button1 As Button
    Friend WithEvents ActionCB As ComboBox
    Friend WithEvents chk As DataGridViewCheckBoxColumn
    Friend WithEvents batch As DataGridViewTextBoxColumn
    Friend WithEvents additional_batch As DataGridViewTextBoxColumn
    Friend WithEvents g4_sale_order_id As DataGridViewTextBoxColumn
    Friend WithEvents g4_reference_order_number As DataGridViewTextBoxColumn
    Friend WithEvents g4_product_id As DataGridViewTextBoxColumn
    Friend WithEvents g4_seller_sku As DataGridViewTextBoxColumn
    Friend WithEvents g4_quantity As DataGridViewTextBoxColumn
    Friend WithEvents in_stock As DataGridViewTextBoxColumn
    Friend WithEvents g4_status_name As DataGridViewTextBoxColumn
    Friend WithEvents g4_shipping_status As DataGridViewTextBoxColumn
    Friend WithEvents g4_date_printed As DataGridViewTextBoxColumn
    Friend WithEvents g4_customer_name As DataGridViewTextBoxColumn
    Friend WithEvents QuantityCounterTxt As TextBox
    Friend WithEvents RowsCounterTxt As TextBox
    Friend WithEvents SkusCounterTxt As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents PalletNumberTxt As TextBox
    Friend WithEvents ChkOffline As CheckBox
    Friend WithEvents location_code As DataGridViewTextBoxColumn
    Friend WithEvents product_id As DataGridViewTextBoxColumn
    Friend WithEvents seller_sku As DataGridViewTextBoxColumn
    Friend WithEvents product_name As DataGridViewTextBoxColumn
    Friend WithEvents quantity As DataGridViewTextBoxColumn
    Friend WithEvents codebar As DataGridViewTextBoxColumn
    Friend WithEvents pallet_number As DataGridViewTextBoxColumn
    Friend WithEvents inv_total As DataGridViewTextBoxColumn
    Friend WithEvents user_id As DataGridViewTextBoxColumn
    Friend WithEvents location_id As DataGridViewTextBoxColumn
    Friend WithEvents pending_so_list As DataGridViewTextBoxColumn
    Friend WithEvents pending_quantity_list As DataGridViewTextBoxColumn
    Friend WithEvents CycleTypeIDCB As ComboBox
    Friend WithEvents Label9 As Label
    Friend WithEvents LoadFlagLbl As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents LevelCB As ComboBox
    Friend WithEvents AisleCB As ComboBox
    Friend WithEvents Label10 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents LoadFlag_2Lbl As Label
    Friend WithEvents Button2 As Button
    Friend WithEvents LocationNameCB As ComboBox
    Friend WithEvents LoadFlag_3Lbl As Label
End Class
