Partial Class ShipmentWarranty
    Inherits Telerik.WinControls.UI.RadForm

    'NOTE: El Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim RadListDataItem1 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem2 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem3 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem4 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem5 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem6 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem7 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem8 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem9 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem10 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem11 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem12 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem13 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem14 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem15 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem16 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem17 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem18 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem19 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem20 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem21 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem22 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem23 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem24 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem25 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem26 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem27 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem28 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem29 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem30 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem31 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem32 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem33 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem34 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem35 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem36 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem37 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem38 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem39 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem40 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem41 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem42 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem43 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem44 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem45 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem46 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem47 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem48 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem49 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ShipmentWarranty))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.WarrantyHeightTxt = New Telerik.WinControls.UI.RadLabel()
        Me.WarrantyWeightTxt = New Telerik.WinControls.UI.RadLabel()
        Me.WarrantyLengthTxt = New Telerik.WinControls.UI.RadLabel()
        Me.WarrantyWidthTxt = New Telerik.WinControls.UI.RadLabel()
        Me.DataGridViewSrEnvios = New System.Windows.Forms.DataGridView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.cbototalguias = New Telerik.WinControls.UI.RadDropDownList()
        Me.SourceLbl = New Telerik.WinControls.UI.RadLabel()
        Me.ProductIdLbl = New Telerik.WinControls.UI.RadLabel()
        Me.WarehouseIdLbl = New Telerik.WinControls.UI.RadLabel()
        Me.SaleOrderIdLbl = New Telerik.WinControls.UI.RadLabel()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.ShipmentFormCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.btnCreateLabel = New Telerik.WinControls.UI.RadButton()
        Me.Button1 = New Telerik.WinControls.UI.RadButton()
        Me.chk = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.provider = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.service_level_name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.days = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.total_pricing = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.id_rate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.currentBox = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox2.SuspendLayout()
        CType(Me.WarrantyHeightTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WarrantyWeightTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WarrantyLengthTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WarrantyWidthTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridViewSrEnvios, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbototalguias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SourceLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProductIdLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WarehouseIdLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SaleOrderIdLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ShipmentFormCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnCreateLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.WarrantyHeightTxt)
        Me.GroupBox2.Controls.Add(Me.WarrantyWeightTxt)
        Me.GroupBox2.Controls.Add(Me.WarrantyLengthTxt)
        Me.GroupBox2.Controls.Add(Me.WarrantyWidthTxt)
        Me.GroupBox2.Controls.Add(Me.DataGridViewSrEnvios)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 47)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(544, 181)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Resultados: 0"
        '
        'WarrantyHeightTxt
        '
        Me.WarrantyHeightTxt.Location = New System.Drawing.Point(311, 0)
        Me.WarrantyHeightTxt.Name = "WarrantyHeightTxt"
        Me.WarrantyHeightTxt.Size = New System.Drawing.Size(12, 18)
        Me.WarrantyHeightTxt.TabIndex = 8
        Me.WarrantyHeightTxt.Text = "0"
        Me.WarrantyHeightTxt.Visible = False
        '
        'WarrantyWeightTxt
        '
        Me.WarrantyWeightTxt.Location = New System.Drawing.Point(293, 0)
        Me.WarrantyWeightTxt.Name = "WarrantyWeightTxt"
        Me.WarrantyWeightTxt.Size = New System.Drawing.Size(12, 18)
        Me.WarrantyWeightTxt.TabIndex = 7
        Me.WarrantyWeightTxt.Text = "0"
        Me.WarrantyWeightTxt.Visible = False
        '
        'WarrantyLengthTxt
        '
        Me.WarrantyLengthTxt.Location = New System.Drawing.Point(252, 0)
        Me.WarrantyLengthTxt.Name = "WarrantyLengthTxt"
        Me.WarrantyLengthTxt.Size = New System.Drawing.Size(12, 18)
        Me.WarrantyLengthTxt.TabIndex = 5
        Me.WarrantyLengthTxt.Text = "0"
        Me.WarrantyLengthTxt.Visible = False
        '
        'WarrantyWidthTxt
        '
        Me.WarrantyWidthTxt.Location = New System.Drawing.Point(275, 0)
        Me.WarrantyWidthTxt.Name = "WarrantyWidthTxt"
        Me.WarrantyWidthTxt.Size = New System.Drawing.Size(12, 18)
        Me.WarrantyWidthTxt.TabIndex = 6
        Me.WarrantyWidthTxt.Text = "0"
        Me.WarrantyWidthTxt.Visible = False
        '
        'DataGridViewSrEnvios
        '
        Me.DataGridViewSrEnvios.AllowUserToAddRows = False
        Me.DataGridViewSrEnvios.AllowUserToDeleteRows = False
        Me.DataGridViewSrEnvios.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewSrEnvios.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.chk, Me.provider, Me.service_level_name, Me.days, Me.total_pricing, Me.id_rate, Me.currentBox})
        Me.DataGridViewSrEnvios.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewSrEnvios.Location = New System.Drawing.Point(3, 18)
        Me.DataGridViewSrEnvios.Name = "DataGridViewSrEnvios"
        Me.DataGridViewSrEnvios.Size = New System.Drawing.Size(538, 160)
        Me.DataGridViewSrEnvios.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadLabel1)
        Me.GroupBox1.Controls.Add(Me.cbototalguias)
        Me.GroupBox1.Controls.Add(Me.SourceLbl)
        Me.GroupBox1.Controls.Add(Me.ProductIdLbl)
        Me.GroupBox1.Controls.Add(Me.WarehouseIdLbl)
        Me.GroupBox1.Controls.Add(Me.SaleOrderIdLbl)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.ShipmentFormCB)
        Me.GroupBox1.Controls.Add(Me.btnCreateLabel)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(544, 47)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'RadLabel1
        '
        Me.RadLabel1.Location = New System.Drawing.Point(252, 14)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(70, 18)
        Me.RadLabel1.TabIndex = 9
        Me.RadLabel1.Text = "Total a Crear"
        '
        'cbototalguias
        '
        Me.cbototalguias.DropDownAnimationEnabled = True
        Me.cbototalguias.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem1.Tag = "1"
        RadListDataItem1.Text = "1"
        RadListDataItem2.Text = "2"
        RadListDataItem3.Text = "3"
        RadListDataItem4.Text = "4"
        RadListDataItem5.Text = "5"
        RadListDataItem6.Text = "6"
        RadListDataItem7.Text = "7"
        RadListDataItem8.Text = "8"
        RadListDataItem9.Text = "9"
        RadListDataItem10.Text = "10"
        RadListDataItem11.Text = "11"
        RadListDataItem12.Text = "12"
        RadListDataItem13.Text = "13"
        RadListDataItem14.Text = "14"
        RadListDataItem15.Text = "15"
        RadListDataItem16.Text = "16"
        RadListDataItem17.Text = "17"
        RadListDataItem18.Text = "18"
        RadListDataItem19.Text = "20"
        RadListDataItem19.TextAlignment = System.Drawing.ContentAlignment.MiddleCenter
        RadListDataItem20.Text = "21"
        RadListDataItem21.Text = "22"
        RadListDataItem22.Text = "23"
        RadListDataItem23.Text = "24"
        RadListDataItem24.Text = "25"
        RadListDataItem25.Text = "26"
        RadListDataItem26.Text = "27"
        RadListDataItem27.Text = "28"
        RadListDataItem28.Text = "29"
        RadListDataItem29.Text = "30"
        RadListDataItem30.Text = "31"
        RadListDataItem31.Text = "32"
        RadListDataItem32.Text = "33"
        RadListDataItem33.Text = "34"
        RadListDataItem34.Text = "35"
        RadListDataItem35.Text = "36"
        RadListDataItem36.Text = "37"
        RadListDataItem37.Text = "38"
        RadListDataItem38.Text = "39"
        RadListDataItem39.Text = "40"
        RadListDataItem40.Text = "41"
        RadListDataItem41.Text = "42"
        RadListDataItem42.Text = "43"
        RadListDataItem43.Text = "44"
        RadListDataItem44.Text = "45"
        RadListDataItem45.Text = "46"
        RadListDataItem46.Text = "47"
        RadListDataItem47.Text = "48"
        RadListDataItem48.Text = "49"
        RadListDataItem49.Text = "50"
        Me.cbototalguias.Items.Add(RadListDataItem1)
        Me.cbototalguias.Items.Add(RadListDataItem2)
        Me.cbototalguias.Items.Add(RadListDataItem3)
        Me.cbototalguias.Items.Add(RadListDataItem4)
        Me.cbototalguias.Items.Add(RadListDataItem5)
        Me.cbototalguias.Items.Add(RadListDataItem6)
        Me.cbototalguias.Items.Add(RadListDataItem7)
        Me.cbototalguias.Items.Add(RadListDataItem8)
        Me.cbototalguias.Items.Add(RadListDataItem9)
        Me.cbototalguias.Items.Add(RadListDataItem10)
        Me.cbototalguias.Items.Add(RadListDataItem11)
        Me.cbototalguias.Items.Add(RadListDataItem12)
        Me.cbototalguias.Items.Add(RadListDataItem13)
        Me.cbototalguias.Items.Add(RadListDataItem14)
        Me.cbototalguias.Items.Add(RadListDataItem15)
        Me.cbototalguias.Items.Add(RadListDataItem16)
        Me.cbototalguias.Items.Add(RadListDataItem17)
        Me.cbototalguias.Items.Add(RadListDataItem18)
        Me.cbototalguias.Items.Add(New Telerik.WinControls.UI.RadListDataItem("19"))
        Me.cbototalguias.Items.Add(RadListDataItem19)
        Me.cbototalguias.Items.Add(RadListDataItem20)
        Me.cbototalguias.Items.Add(RadListDataItem21)
        Me.cbototalguias.Items.Add(RadListDataItem22)
        Me.cbototalguias.Items.Add(RadListDataItem23)
        Me.cbototalguias.Items.Add(RadListDataItem24)
        Me.cbototalguias.Items.Add(RadListDataItem25)
        Me.cbototalguias.Items.Add(RadListDataItem26)
        Me.cbototalguias.Items.Add(RadListDataItem27)
        Me.cbototalguias.Items.Add(RadListDataItem28)
        Me.cbototalguias.Items.Add(RadListDataItem29)
        Me.cbototalguias.Items.Add(RadListDataItem30)
        Me.cbototalguias.Items.Add(RadListDataItem31)
        Me.cbototalguias.Items.Add(RadListDataItem32)
        Me.cbototalguias.Items.Add(RadListDataItem33)
        Me.cbototalguias.Items.Add(RadListDataItem34)
        Me.cbototalguias.Items.Add(RadListDataItem35)
        Me.cbototalguias.Items.Add(RadListDataItem36)
        Me.cbototalguias.Items.Add(RadListDataItem37)
        Me.cbototalguias.Items.Add(RadListDataItem38)
        Me.cbototalguias.Items.Add(RadListDataItem39)
        Me.cbototalguias.Items.Add(RadListDataItem40)
        Me.cbototalguias.Items.Add(RadListDataItem41)
        Me.cbototalguias.Items.Add(RadListDataItem42)
        Me.cbototalguias.Items.Add(RadListDataItem43)
        Me.cbototalguias.Items.Add(RadListDataItem44)
        Me.cbototalguias.Items.Add(RadListDataItem45)
        Me.cbototalguias.Items.Add(RadListDataItem46)
        Me.cbototalguias.Items.Add(RadListDataItem47)
        Me.cbototalguias.Items.Add(RadListDataItem48)
        Me.cbototalguias.Items.Add(RadListDataItem49)
        Me.cbototalguias.Location = New System.Drawing.Point(326, 13)
        Me.cbototalguias.Name = "cbototalguias"
        Me.cbototalguias.Size = New System.Drawing.Size(37, 20)
        Me.cbototalguias.TabIndex = 10
        '
        'SourceLbl
        '
        Me.SourceLbl.Location = New System.Drawing.Point(293, 17)
        Me.SourceLbl.Name = "SourceLbl"
        Me.SourceLbl.Size = New System.Drawing.Size(12, 18)
        Me.SourceLbl.TabIndex = 7
        Me.SourceLbl.Text = "0"
        '
        'ProductIdLbl
        '
        Me.ProductIdLbl.Location = New System.Drawing.Point(218, 17)
        Me.ProductIdLbl.Name = "ProductIdLbl"
        Me.ProductIdLbl.Size = New System.Drawing.Size(12, 18)
        Me.ProductIdLbl.TabIndex = 6
        Me.ProductIdLbl.Text = "0"
        Me.ProductIdLbl.Visible = False
        '
        'WarehouseIdLbl
        '
        Me.WarehouseIdLbl.Location = New System.Drawing.Point(199, 17)
        Me.WarehouseIdLbl.Name = "WarehouseIdLbl"
        Me.WarehouseIdLbl.Size = New System.Drawing.Size(12, 18)
        Me.WarehouseIdLbl.TabIndex = 5
        Me.WarehouseIdLbl.Text = "0"
        Me.WarehouseIdLbl.Visible = False
        '
        'SaleOrderIdLbl
        '
        Me.SaleOrderIdLbl.Location = New System.Drawing.Point(180, 17)
        Me.SaleOrderIdLbl.Name = "SaleOrderIdLbl"
        Me.SaleOrderIdLbl.Size = New System.Drawing.Size(12, 18)
        Me.SaleOrderIdLbl.TabIndex = 4
        Me.SaleOrderIdLbl.Text = "0"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 18)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Origen:"
        '
        'ShipmentFormCB
        '
        Me.ShipmentFormCB.DropDownAnimationEnabled = True
        Me.ShipmentFormCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.ShipmentFormCB.Location = New System.Drawing.Point(53, 14)
        Me.ShipmentFormCB.Name = "ShipmentFormCB"
        Me.ShipmentFormCB.Size = New System.Drawing.Size(121, 20)
        Me.ShipmentFormCB.TabIndex = 2
        '
        'btnCreateLabel
        '
        Me.btnCreateLabel.Location = New System.Drawing.Point(457, 12)
        Me.btnCreateLabel.Name = "btnCreateLabel"
        Me.btnCreateLabel.Size = New System.Drawing.Size(75, 23)
        Me.btnCreateLabel.TabIndex = 1
        Me.btnCreateLabel.Text = "Crear Guia"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(376, 12)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Cotizar"
        '
        'chk
        '
        Me.chk.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.chk.HeaderText = "chk"
        Me.chk.Name = "chk"
        Me.chk.Width = 31
        '
        'provider
        '
        Me.provider.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.provider.HeaderText = "Proveedor"
        Me.provider.Name = "provider"
        Me.provider.ReadOnly = True
        Me.provider.Width = 84
        '
        'service_level_name
        '
        Me.service_level_name.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.service_level_name.HeaderText = "Servicio"
        Me.service_level_name.Name = "service_level_name"
        Me.service_level_name.ReadOnly = True
        Me.service_level_name.Width = 71
        '
        'days
        '
        Me.days.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.days.HeaderText = "Dias"
        Me.days.Name = "days"
        Me.days.ReadOnly = True
        Me.days.Width = 54
        '
        'total_pricing
        '
        Me.total_pricing.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.total_pricing.HeaderText = "Precio"
        Me.total_pricing.Name = "total_pricing"
        Me.total_pricing.ReadOnly = True
        Me.total_pricing.Width = 63
        '
        'id_rate
        '
        Me.id_rate.HeaderText = "id_rate"
        Me.id_rate.Name = "id_rate"
        Me.id_rate.ReadOnly = True
        '
        'currentBox
        '
        Me.currentBox.HeaderText = "Caja"
        Me.currentBox.Name = "currentBox"
        '
        'ShipmentWarranty
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(544, 228)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ShipmentWarranty"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "Guias de Garantia"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.WarrantyHeightTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WarrantyWeightTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WarrantyLengthTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WarrantyWidthTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridViewSrEnvios, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbototalguias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SourceLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProductIdLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WarehouseIdLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SaleOrderIdLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ShipmentFormCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnCreateLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents DataGridViewSrEnvios As DataGridView
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents SourceLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ProductIdLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents WarehouseIdLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SaleOrderIdLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ShipmentFormCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents btnCreateLabel As Telerik.WinControls.UI.RadButton
End Class
