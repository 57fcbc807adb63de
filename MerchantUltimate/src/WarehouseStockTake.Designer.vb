<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class WarehouseStockTake
    Inherits System.Windows.Forms.Form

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
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WarehouseStockTake))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.BoxQuantitySelectedLbl = New System.Windows.Forms.Label()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.WarehouseLocationIDLbl = New System.Windows.Forms.Label()
        Me.LoadFlag_2Lbl = New System.Windows.Forms.Label()
        Me.StockTakeTypeIDLbl = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.LevelCB = New System.Windows.Forms.ComboBox()
        Me.AisleCB = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.StockTackeNameTxt = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.NoCountTxt = New System.Windows.Forms.TextBox()
        Me.SkusCounterTxt = New System.Windows.Forms.TextBox()
        Me.QuantityCounterTxt = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.StockTakeIdLbl = New System.Windows.Forms.Label()
        Me.LocationNameCB = New System.Windows.Forms.ComboBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.WarehouseIDLbl = New System.Windows.Forms.Label()
        Me.LoadFlagLbl = New System.Windows.Forms.Label()
        Me.ChkOffline = New System.Windows.Forms.CheckBox()
        Me.LocationTXT = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SearchCodeBarTxt = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.location_name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.product_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.seller_sku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.product_name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.quantity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.codebar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.comments = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.user_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.stocktake_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.BoxQuantitySelectedLbl)
        Me.GroupBox1.Controls.Add(Me.Button4)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.WarehouseLocationIDLbl)
        Me.GroupBox1.Controls.Add(Me.LoadFlag_2Lbl)
        Me.GroupBox1.Controls.Add(Me.StockTakeTypeIDLbl)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.LevelCB)
        Me.GroupBox1.Controls.Add(Me.AisleCB)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.StockTackeNameTxt)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.NoCountTxt)
        Me.GroupBox1.Controls.Add(Me.SkusCounterTxt)
        Me.GroupBox1.Controls.Add(Me.QuantityCounterTxt)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.StockTakeIdLbl)
        Me.GroupBox1.Controls.Add(Me.LocationNameCB)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.WarehouseIDLbl)
        Me.GroupBox1.Controls.Add(Me.LoadFlagLbl)
        Me.GroupBox1.Controls.Add(Me.ChkOffline)
        Me.GroupBox1.Controls.Add(Me.LocationTXT)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.SearchCodeBarTxt)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1414, 135)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'BoxQuantitySelectedLbl
        '
        Me.BoxQuantitySelectedLbl.AutoSize = True
        Me.BoxQuantitySelectedLbl.Location = New System.Drawing.Point(379, 109)
        Me.BoxQuantitySelectedLbl.Name = "BoxQuantitySelectedLbl"
        Me.BoxQuantitySelectedLbl.Size = New System.Drawing.Size(13, 13)
        Me.BoxQuantitySelectedLbl.TabIndex = 100
        Me.BoxQuantitySelectedLbl.Text = "0"
        '
        'Button4
        '
        Me.Button4.Image = My.Resources.Resources.disk
        Me.Button4.Location = New System.Drawing.Point(224, 97)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(25, 25)
        Me.Button4.TabIndex = 99
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.arrow_left
        Me.Button1.Location = New System.Drawing.Point(15, 97)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(25, 25)
        Me.Button1.TabIndex = 98
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'WarehouseLocationIDLbl
        '
        Me.WarehouseLocationIDLbl.AutoSize = True
        Me.WarehouseLocationIDLbl.Location = New System.Drawing.Point(87, 15)
        Me.WarehouseLocationIDLbl.Name = "WarehouseLocationIDLbl"
        Me.WarehouseLocationIDLbl.Size = New System.Drawing.Size(13, 13)
        Me.WarehouseLocationIDLbl.TabIndex = 97
        Me.WarehouseLocationIDLbl.Text = "0"
        Me.WarehouseLocationIDLbl.Visible = False
        '
        'LoadFlag_2Lbl
        '
        Me.LoadFlag_2Lbl.AutoSize = True
        Me.LoadFlag_2Lbl.Location = New System.Drawing.Point(132, 15)
        Me.LoadFlag_2Lbl.Name = "LoadFlag_2Lbl"
        Me.LoadFlag_2Lbl.Size = New System.Drawing.Size(13, 13)
        Me.LoadFlag_2Lbl.TabIndex = 96
        Me.LoadFlag_2Lbl.Text = "0"
        Me.LoadFlag_2Lbl.Visible = False
        '
        'StockTakeTypeIDLbl
        '
        Me.StockTakeTypeIDLbl.AutoSize = True
        Me.StockTakeTypeIDLbl.Location = New System.Drawing.Point(410, 16)
        Me.StockTakeTypeIDLbl.Name = "StockTakeTypeIDLbl"
        Me.StockTakeTypeIDLbl.Size = New System.Drawing.Size(13, 13)
        Me.StockTakeTypeIDLbl.TabIndex = 95
        Me.StockTakeTypeIDLbl.Text = "0"
        Me.StockTakeTypeIDLbl.Visible = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(959, 69)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(34, 13)
        Me.Label11.TabIndex = 94
        Me.Label11.Text = "Nivel:"
        Me.Label11.Visible = False
        '
        'LevelCB
        '
        Me.LevelCB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LevelCB.FormattingEnabled = True
        Me.LevelCB.Location = New System.Drawing.Point(962, 85)
        Me.LevelCB.Name = "LevelCB"
        Me.LevelCB.Size = New System.Drawing.Size(43, 21)
        Me.LevelCB.TabIndex = 93
        Me.LevelCB.Visible = False
        '
        'AisleCB
        '
        Me.AisleCB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AisleCB.FormattingEnabled = True
        Me.AisleCB.Location = New System.Drawing.Point(885, 85)
        Me.AisleCB.Name = "AisleCB"
        Me.AisleCB.Size = New System.Drawing.Size(71, 21)
        Me.AisleCB.TabIndex = 92
        Me.AisleCB.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(882, 68)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(40, 13)
        Me.Label10.TabIndex = 91
        Me.Label10.Text = "Pasillo:"
        Me.Label10.Visible = False
        '
        'StockTackeNameTxt
        '
        Me.StockTackeNameTxt.Location = New System.Drawing.Point(778, 37)
        Me.StockTackeNameTxt.Name = "StockTackeNameTxt"
        Me.StockTackeNameTxt.ReadOnly = True
        Me.StockTackeNameTxt.Size = New System.Drawing.Size(160, 20)
        Me.StockTackeNameTxt.TabIndex = 90
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(1013, 73)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 13)
        Me.Label7.TabIndex = 89
        Me.Label7.Text = "Conteo"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(1226, 73)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(33, 13)
        Me.Label8.TabIndex = 88
        Me.Label8.Text = "Sku's"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(1115, 73)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(38, 13)
        Me.Label9.TabIndex = 87
        Me.Label9.Text = "Piezas"
        '
        'NoCountTxt
        '
        Me.NoCountTxt.BackColor = System.Drawing.Color.Black
        Me.NoCountTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NoCountTxt.ForeColor = System.Drawing.Color.White
        Me.NoCountTxt.Location = New System.Drawing.Point(1002, 32)
        Me.NoCountTxt.Name = "NoCountTxt"
        Me.NoCountTxt.ReadOnly = True
        Me.NoCountTxt.Size = New System.Drawing.Size(69, 38)
        Me.NoCountTxt.TabIndex = 83
        Me.NoCountTxt.Text = "0"
        Me.NoCountTxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'SkusCounterTxt
        '
        Me.SkusCounterTxt.BackColor = System.Drawing.Color.Black
        Me.SkusCounterTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SkusCounterTxt.ForeColor = System.Drawing.Color.White
        Me.SkusCounterTxt.Location = New System.Drawing.Point(1190, 32)
        Me.SkusCounterTxt.Name = "SkusCounterTxt"
        Me.SkusCounterTxt.ReadOnly = True
        Me.SkusCounterTxt.Size = New System.Drawing.Size(95, 38)
        Me.SkusCounterTxt.TabIndex = 82
        Me.SkusCounterTxt.Text = "0"
        Me.SkusCounterTxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'QuantityCounterTxt
        '
        Me.QuantityCounterTxt.BackColor = System.Drawing.Color.Black
        Me.QuantityCounterTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.QuantityCounterTxt.ForeColor = System.Drawing.Color.White
        Me.QuantityCounterTxt.Location = New System.Drawing.Point(1077, 32)
        Me.QuantityCounterTxt.Name = "QuantityCounterTxt"
        Me.QuantityCounterTxt.ReadOnly = True
        Me.QuantityCounterTxt.Size = New System.Drawing.Size(107, 38)
        Me.QuantityCounterTxt.TabIndex = 81
        Me.QuantityCounterTxt.Text = "0"
        Me.QuantityCounterTxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(779, 69)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(66, 13)
        Me.Label5.TabIndex = 79
        Me.Label5.Text = "Ubicaciones"
        Me.Label5.Visible = False
        '
        'Button3
        '
        Me.Button3.Image = My.Resources.Resources.if_Find_132785
        Me.Button3.Location = New System.Drawing.Point(743, 45)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(25, 25)
        Me.Button3.TabIndex = 78
        Me.Button3.UseVisualStyleBackColor = True
        Me.Button3.Visible = False
        '
        'StockTakeIdLbl
        '
        Me.StockTakeIdLbl.AutoSize = True
        Me.StockTakeIdLbl.Location = New System.Drawing.Point(391, 16)
        Me.StockTakeIdLbl.Name = "StockTakeIdLbl"
        Me.StockTakeIdLbl.Size = New System.Drawing.Size(13, 13)
        Me.StockTakeIdLbl.TabIndex = 77
        Me.StockTakeIdLbl.Text = "0"
        Me.StockTakeIdLbl.Visible = False
        '
        'LocationNameCB
        '
        Me.LocationNameCB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LocationNameCB.Enabled = False
        Me.LocationNameCB.FormattingEnabled = True
        Me.LocationNameCB.Location = New System.Drawing.Point(778, 85)
        Me.LocationNameCB.Name = "LocationNameCB"
        Me.LocationNameCB.Size = New System.Drawing.Size(102, 21)
        Me.LocationNameCB.TabIndex = 76
        Me.LocationNameCB.Visible = False
        '
        'Button2
        '
        Me.Button2.Image = My.Resources.Resources.arrow_right
        Me.Button2.Location = New System.Drawing.Point(62, 97)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(25, 25)
        Me.Button2.TabIndex = 75
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'WarehouseIDLbl
        '
        Me.WarehouseIDLbl.AutoSize = True
        Me.WarehouseIDLbl.Location = New System.Drawing.Point(362, 16)
        Me.WarehouseIDLbl.Name = "WarehouseIDLbl"
        Me.WarehouseIDLbl.Size = New System.Drawing.Size(13, 13)
        Me.WarehouseIDLbl.TabIndex = 74
        Me.WarehouseIDLbl.Text = "0"
        Me.WarehouseIDLbl.Visible = False
        '
        'LoadFlagLbl
        '
        Me.LoadFlagLbl.AutoSize = True
        Me.LoadFlagLbl.Location = New System.Drawing.Point(103, 15)
        Me.LoadFlagLbl.Name = "LoadFlagLbl"
        Me.LoadFlagLbl.Size = New System.Drawing.Size(13, 13)
        Me.LoadFlagLbl.TabIndex = 69
        Me.LoadFlagLbl.Text = "0"
        Me.LoadFlagLbl.Visible = False
        '
        'ChkOffline
        '
        Me.ChkOffline.AutoSize = True
        Me.ChkOffline.Location = New System.Drawing.Point(708, 99)
        Me.ChkOffline.Name = "ChkOffline"
        Me.ChkOffline.Size = New System.Drawing.Size(60, 17)
        Me.ChkOffline.TabIndex = 67
        Me.ChkOffline.Text = "OffLine"
        Me.ChkOffline.UseVisualStyleBackColor = True
        '
        'LocationTXT
        '
        Me.LocationTXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 35.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LocationTXT.Location = New System.Drawing.Point(15, 32)
        Me.LocationTXT.Name = "LocationTXT"
        Me.LocationTXT.ReadOnly = True
        Me.LocationTXT.Size = New System.Drawing.Size(293, 60)
        Me.LocationTXT.TabIndex = 64
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(775, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 13)
        Me.Label3.TabIndex = 62
        Me.Label3.Text = "Conteo"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(311, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(30, 13)
        Me.Label2.TabIndex = 61
        Me.Label2.Text = "Item:"
        '
        'SearchCodeBarTxt
        '
        Me.SearchCodeBarTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 35.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SearchCodeBarTxt.Location = New System.Drawing.Point(314, 32)
        Me.SearchCodeBarTxt.Name = "SearchCodeBarTxt"
        Me.SearchCodeBarTxt.ReadOnly = True
        Me.SearchCodeBarTxt.Size = New System.Drawing.Size(454, 60)
        Me.SearchCodeBarTxt.TabIndex = 60
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(58, 13)
        Me.Label1.TabIndex = 59
        Me.Label1.Text = "Ubicacion:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.DataGridView1)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 135)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1414, 553)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.location_name, Me.product_id, Me.seller_sku, Me.product_name, Me.quantity, Me.codebar, Me.comments, Me.user_id, Me.stocktake_id})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(3, 16)
        Me.DataGridView1.Name = "DataGridView1"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle8
        DataGridViewCellStyle9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridView1.RowsDefaultCellStyle = DataGridViewCellStyle9
        Me.DataGridView1.Size = New System.Drawing.Size(1408, 534)
        Me.DataGridView1.TabIndex = 0
        '
        'location_name
        '
        Me.location_name.HeaderText = "Ubicacion"
        Me.location_name.Name = "location_name"
        Me.location_name.ReadOnly = True
        '
        'product_id
        '
        Me.product_id.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.product_id.HeaderText = "SKU"
        Me.product_id.Name = "product_id"
        Me.product_id.ReadOnly = True
        Me.product_id.Width = 67
        '
        'seller_sku
        '
        Me.seller_sku.HeaderText = "SellerSku"
        Me.seller_sku.Name = "seller_sku"
        Me.seller_sku.ReadOnly = True
        Me.seller_sku.Width = 230
        '
        'product_name
        '
        Me.product_name.HeaderText = "Item"
        Me.product_name.Name = "product_name"
        Me.product_name.ReadOnly = True
        Me.product_name.Width = 270
        '
        'quantity
        '
        Me.quantity.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.quantity.HeaderText = "Piezas"
        Me.quantity.Name = "quantity"
        Me.quantity.Width = 81
        '
        'codebar
        '
        Me.codebar.HeaderText = "UPC"
        Me.codebar.Name = "codebar"
        Me.codebar.ReadOnly = True
        Me.codebar.Width = 200
        '
        'comments
        '
        Me.comments.HeaderText = "Comentarios"
        Me.comments.Name = "comments"
        Me.comments.Width = 200
        '
        'user_id
        '
        Me.user_id.HeaderText = "user_id"
        Me.user_id.Name = "user_id"
        Me.user_id.ReadOnly = True
        Me.user_id.Visible = False
        Me.user_id.Width = 50
        '
        'stocktake_id
        '
        Me.stocktake_id.HeaderText = "stocktake_id"
        Me.stocktake_id.Name = "stocktake_id"
        Me.stocktake_id.ReadOnly = True
        Me.stocktake_id.Visible = False
        Me.stocktake_id.Width = 50
        '
        'WarehouseStockTake
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1414, 688)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "WarehouseStockTake"
        Me.Text = "Conteo Inventario"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Button3 As Button
    Friend WithEvents StockTakeIdLbl As Label
    Friend WithEvents LocationNameCB As ComboBox
    Friend WithEvents Button2 As Button
    Friend WithEvents WarehouseIDLbl As Label
    Friend WithEvents LoadFlagLbl As Label
    Friend WithEvents ChkOffline As CheckBox
    Friend WithEvents LocationTXT As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents SearchCodeBarTxt As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents NoCountTxt As TextBox
    Friend WithEvents SkusCounterTxt As TextBox
    Friend WithEvents QuantityCounterTxt As TextBox
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents StockTackeNameTxt As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents LevelCB As ComboBox
    Friend WithEvents AisleCB As ComboBox
    Friend WithEvents Label10 As Label
    Friend WithEvents StockTakeTypeIDLbl As Label
    Friend WithEvents LoadFlag_2Lbl As Label
    Friend WithEvents WarehouseLocationIDLbl As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents Button4 As Button
    Friend WithEvents location_name As DataGridViewTextBoxColumn
    Friend WithEvents product_id As DataGridViewTextBoxColumn
    Friend WithEvents seller_sku As DataGridViewTextBoxColumn
    Friend WithEvents product_name As DataGridViewTextBoxColumn
    Friend WithEvents quantity As DataGridViewTextBoxColumn
    Friend WithEvents codebar As DataGridViewTextBoxColumn
    Friend WithEvents comments As DataGridViewTextBoxColumn
    Friend WithEvents user_id As DataGridViewTextBoxColumn
    Friend WithEvents stocktake_id As DataGridViewTextBoxColumn
    Friend WithEvents BoxQuantitySelectedLbl As Label
End Class
