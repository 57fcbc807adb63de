<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WarehouseStockTakeBySku
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WarehouseStockTakeBySku))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ReliDLbl = New System.Windows.Forms.Label()
        Me.CodebarTxt = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.StockTakeTypeIDLbl = New System.Windows.Forms.Label()
        Me.StockTakeIdLbl = New System.Windows.Forms.Label()
        Me.WarehouseIDLbl = New System.Windows.Forms.Label()
        Me.StockTackeNameTxt = New System.Windows.Forms.TextBox()
        Me.LocationTXT = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.NoCountTxt = New System.Windows.Forms.TextBox()
        Me.SearchItemTxt = New System.Windows.Forms.TextBox()
        Me.SkusCounterTxt = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.QuantityCounterTxt = New System.Windows.Forms.TextBox()
        Me.ProductNameTxt = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SellerSkuTxt = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ProductIDTxt = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.location_name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.product_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.seller_sku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.product_name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.quantity_c1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.quantity_c2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.quantity_c3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.codebar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.comments = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.user_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.stocktake_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button3)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.ReliDLbl)
        Me.GroupBox1.Controls.Add(Me.CodebarTxt)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.StockTakeTypeIDLbl)
        Me.GroupBox1.Controls.Add(Me.StockTakeIdLbl)
        Me.GroupBox1.Controls.Add(Me.WarehouseIDLbl)
        Me.GroupBox1.Controls.Add(Me.StockTackeNameTxt)
        Me.GroupBox1.Controls.Add(Me.LocationTXT)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.NoCountTxt)
        Me.GroupBox1.Controls.Add(Me.SearchItemTxt)
        Me.GroupBox1.Controls.Add(Me.SkusCounterTxt)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.QuantityCounterTxt)
        Me.GroupBox1.Controls.Add(Me.ProductNameTxt)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.SellerSkuTxt)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.ProductIDTxt)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1328, 154)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Button3
        '
        Me.Button3.Image = My.Resources.Resources.if_Find_132785
        Me.Button3.Location = New System.Drawing.Point(149, 33)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(25, 25)
        Me.Button3.TabIndex = 107
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Image = My.Resources.Resources.disk
        Me.Button1.Location = New System.Drawing.Point(297, 119)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(25, 25)
        Me.Button1.TabIndex = 106
        Me.ToolTip1.SetToolTip(Me.Button1, "Guardar")
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ReliDLbl
        '
        Me.ReliDLbl.AutoSize = True
        Me.ReliDLbl.Location = New System.Drawing.Point(936, 35)
        Me.ReliDLbl.Name = "ReliDLbl"
        Me.ReliDLbl.Size = New System.Drawing.Size(13, 13)
        Me.ReliDLbl.TabIndex = 104
        Me.ReliDLbl.Text = "0"
        Me.ReliDLbl.Visible = False
        '
        'CodebarTxt
        '
        Me.CodebarTxt.Location = New System.Drawing.Point(619, 35)
        Me.CodebarTxt.Name = "CodebarTxt"
        Me.CodebarTxt.ReadOnly = True
        Me.CodebarTxt.Size = New System.Drawing.Size(160, 20)
        Me.CodebarTxt.TabIndex = 103
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(616, 19)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(32, 13)
        Me.Label11.TabIndex = 102
        Me.Label11.Text = "UPC:"
        '
        'StockTakeTypeIDLbl
        '
        Me.StockTakeTypeIDLbl.AutoSize = True
        Me.StockTakeTypeIDLbl.Location = New System.Drawing.Point(917, 35)
        Me.StockTakeTypeIDLbl.Name = "StockTakeTypeIDLbl"
        Me.StockTakeTypeIDLbl.Size = New System.Drawing.Size(13, 13)
        Me.StockTakeTypeIDLbl.TabIndex = 101
        Me.StockTakeTypeIDLbl.Text = "0"
        Me.StockTakeTypeIDLbl.Visible = False
        '
        'StockTakeIdLbl
        '
        Me.StockTakeIdLbl.AutoSize = True
        Me.StockTakeIdLbl.Location = New System.Drawing.Point(898, 35)
        Me.StockTakeIdLbl.Name = "StockTakeIdLbl"
        Me.StockTakeIdLbl.Size = New System.Drawing.Size(13, 13)
        Me.StockTakeIdLbl.TabIndex = 100
        Me.StockTakeIdLbl.Text = "0"
        Me.StockTakeIdLbl.Visible = False
        '
        'WarehouseIDLbl
        '
        Me.WarehouseIDLbl.AutoSize = True
        Me.WarehouseIDLbl.Location = New System.Drawing.Point(869, 35)
        Me.WarehouseIDLbl.Name = "WarehouseIDLbl"
        Me.WarehouseIDLbl.Size = New System.Drawing.Size(13, 13)
        Me.WarehouseIDLbl.TabIndex = 99
        Me.WarehouseIDLbl.Text = "0"
        Me.WarehouseIDLbl.Visible = False
        '
        'StockTackeNameTxt
        '
        Me.StockTackeNameTxt.Location = New System.Drawing.Point(999, 118)
        Me.StockTackeNameTxt.Name = "StockTackeNameTxt"
        Me.StockTackeNameTxt.ReadOnly = True
        Me.StockTackeNameTxt.Size = New System.Drawing.Size(160, 20)
        Me.StockTackeNameTxt.TabIndex = 98
        '
        'LocationTXT
        '
        Me.LocationTXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 35.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LocationTXT.Location = New System.Drawing.Point(9, 84)
        Me.LocationTXT.Name = "LocationTXT"
        Me.LocationTXT.Size = New System.Drawing.Size(282, 60)
        Me.LocationTXT.TabIndex = 68
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(1010, 61)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 13)
        Me.Label7.TabIndex = 97
        Me.Label7.Text = "Conteo"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(1223, 61)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(33, 13)
        Me.Label8.TabIndex = 96
        Me.Label8.Text = "Sku's"
        Me.Label8.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(1112, 61)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(38, 13)
        Me.Label9.TabIndex = 95
        Me.Label9.Text = "Piezas"
        Me.Label9.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 68)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(58, 13)
        Me.Label6.TabIndex = 65
        Me.Label6.Text = "Ubicacion:"
        '
        'NoCountTxt
        '
        Me.NoCountTxt.BackColor = System.Drawing.Color.Black
        Me.NoCountTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NoCountTxt.ForeColor = System.Drawing.Color.White
        Me.NoCountTxt.Location = New System.Drawing.Point(999, 20)
        Me.NoCountTxt.Name = "NoCountTxt"
        Me.NoCountTxt.ReadOnly = True
        Me.NoCountTxt.Size = New System.Drawing.Size(69, 38)
        Me.NoCountTxt.TabIndex = 94
        Me.NoCountTxt.Text = "0"
        Me.NoCountTxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'SearchItemTxt
        '
        Me.SearchItemTxt.Location = New System.Drawing.Point(6, 35)
        Me.SearchItemTxt.Name = "SearchItemTxt"
        Me.SearchItemTxt.Size = New System.Drawing.Size(139, 20)
        Me.SearchItemTxt.TabIndex = 7
        '
        'SkusCounterTxt
        '
        Me.SkusCounterTxt.BackColor = System.Drawing.Color.Black
        Me.SkusCounterTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SkusCounterTxt.ForeColor = System.Drawing.Color.White
        Me.SkusCounterTxt.Location = New System.Drawing.Point(1187, 20)
        Me.SkusCounterTxt.Name = "SkusCounterTxt"
        Me.SkusCounterTxt.ReadOnly = True
        Me.SkusCounterTxt.Size = New System.Drawing.Size(95, 38)
        Me.SkusCounterTxt.TabIndex = 93
        Me.SkusCounterTxt.Text = "0"
        Me.SkusCounterTxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.SkusCounterTxt.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 19)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(40, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Buscar"
        '
        'QuantityCounterTxt
        '
        Me.QuantityCounterTxt.BackColor = System.Drawing.Color.Black
        Me.QuantityCounterTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.QuantityCounterTxt.ForeColor = System.Drawing.Color.White
        Me.QuantityCounterTxt.Location = New System.Drawing.Point(1074, 20)
        Me.QuantityCounterTxt.Name = "QuantityCounterTxt"
        Me.QuantityCounterTxt.ReadOnly = True
        Me.QuantityCounterTxt.Size = New System.Drawing.Size(107, 38)
        Me.QuantityCounterTxt.TabIndex = 92
        Me.QuantityCounterTxt.Text = "0"
        Me.QuantityCounterTxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.QuantityCounterTxt.Visible = False
        '
        'ProductNameTxt
        '
        Me.ProductNameTxt.Location = New System.Drawing.Point(414, 35)
        Me.ProductNameTxt.Name = "ProductNameTxt"
        Me.ProductNameTxt.ReadOnly = True
        Me.ProductNameTxt.Size = New System.Drawing.Size(199, 20)
        Me.ProductNameTxt.TabIndex = 5
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(996, 97)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(41, 13)
        Me.Label10.TabIndex = 91
        Me.Label10.Text = "Conteo"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(411, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(30, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Item:"
        '
        'SellerSkuTxt
        '
        Me.SellerSkuTxt.Location = New System.Drawing.Point(270, 35)
        Me.SellerSkuTxt.Name = "SellerSkuTxt"
        Me.SellerSkuTxt.ReadOnly = True
        Me.SellerSkuTxt.Size = New System.Drawing.Size(137, 20)
        Me.SellerSkuTxt.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(267, 19)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(55, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "SellerSku:"
        '
        'ProductIDTxt
        '
        Me.ProductIDTxt.Location = New System.Drawing.Point(186, 35)
        Me.ProductIDTxt.Name = "ProductIDTxt"
        Me.ProductIDTxt.ReadOnly = True
        Me.ProductIDTxt.Size = New System.Drawing.Size(78, 20)
        Me.ProductIDTxt.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(187, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Sku:"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.DataGridView1)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 154)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1328, 505)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Rseultados: 0"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.location_name, Me.product_id, Me.seller_sku, Me.product_name, Me.quantity_c1, Me.quantity_c2, Me.quantity_c3, Me.codebar, Me.comments, Me.user_id, Me.stocktake_id})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(3, 16)
        Me.DataGridView1.Name = "DataGridView1"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridView1.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DataGridView1.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridView1.Size = New System.Drawing.Size(1322, 486)
        Me.DataGridView1.TabIndex = 1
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
        Me.product_id.Width = 59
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
        Me.product_name.Width = 200
        '
        'quantity_c1
        '
        Me.quantity_c1.HeaderText = "C1"
        Me.quantity_c1.Name = "quantity_c1"
        Me.quantity_c1.ReadOnly = True
        Me.quantity_c1.Width = 50
        '
        'quantity_c2
        '
        Me.quantity_c2.HeaderText = "C2"
        Me.quantity_c2.Name = "quantity_c2"
        Me.quantity_c2.ReadOnly = True
        Me.quantity_c2.Width = 50
        '
        'quantity_c3
        '
        Me.quantity_c3.HeaderText = "C3"
        Me.quantity_c3.Name = "quantity_c3"
        Me.quantity_c3.ReadOnly = True
        Me.quantity_c3.Width = 50
        '
        'codebar
        '
        Me.codebar.HeaderText = "UPC"
        Me.codebar.Name = "codebar"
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
        'WarehouseStockTakeBySku
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1328, 659)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "WarehouseStockTakeBySku"
        Me.Text = "Conteo x Sku"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SearchItemTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ProductNameTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents SellerSkuTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ProductIDTxt As System.Windows.Forms.TextBox
    Friend WithEvents LocationTXT As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents StockTackeNameTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents NoCountTxt As System.Windows.Forms.TextBox
    Friend WithEvents SkusCounterTxt As System.Windows.Forms.TextBox
    Friend WithEvents QuantityCounterTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents StockTakeTypeIDLbl As System.Windows.Forms.Label
    Friend WithEvents StockTakeIdLbl As System.Windows.Forms.Label
    Friend WithEvents WarehouseIDLbl As System.Windows.Forms.Label
    Friend WithEvents CodebarTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents ReliDLbl As System.Windows.Forms.Label
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents location_name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents product_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents seller_sku As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents product_name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents quantity_c1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents quantity_c2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents quantity_c3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents codebar As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents comments As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents user_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents stocktake_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Button3 As System.Windows.Forms.Button
End Class
