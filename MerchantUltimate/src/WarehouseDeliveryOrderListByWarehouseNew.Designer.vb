Partial Class WarehouseDeliveryOrderListByWarehouseNew
    Inherits Telerik.WinControls.UI.RadForm

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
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
        Dim RadListDataItem27 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WarehouseDeliveryOrderListByWarehouse))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.pgbImpresionGuias = New Telerik.WinControls.UI.RadProgressBar()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.AlertText = New Telerik.WinControls.UI.RadTextBox()
        Me.Button5 = New Telerik.WinControls.UI.RadButton()
        Me.ActionMerchantCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.LinkUnselectAll = New System.Windows.Forms.LinkLabel()
        Me.Button2 = New Telerik.WinControls.UI.RadButton()
        Me.LinkSelectAll = New System.Windows.Forms.LinkLabel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.IsNormalChk = New Telerik.WinControls.UI.RadRadioButton()
        Me.SupplierIdLB = New System.Windows.Forms.ListBox()
        Me.RadLabel2 = New Telerik.WinControls.UI.RadLabel()
        Me.txtbatch = New Telerik.WinControls.UI.RadTextBox()
        Me.chkBatch = New Telerik.WinControls.UI.RadCheckBox()
        Me.cbshippingtype = New Telerik.WinControls.UI.RadListControl()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.CarrierListLB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.WarehouseIdCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label10 = New Telerik.WinControls.UI.RadLabel()
        Me.chb_FilterByDate = New Telerik.WinControls.UI.RadCheckBox()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.Label7 = New Telerik.WinControls.UI.RadLabel()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.ChannelStatusLB = New Telerik.WinControls.UI.RadListControl()
        Me.StatusIdLB = New Telerik.WinControls.UI.RadListControl()
        Me.CustomerIdLB = New Telerik.WinControls.UI.RadListControl()
        Me.isCartCHK = New Telerik.WinControls.UI.RadRadioButton()
        Me.isKitCHK = New Telerik.WinControls.UI.RadRadioButton()
        Me.InventoryAllRB = New Telerik.WinControls.UI.RadRadioButton()
        Me.Inventory0RB = New Telerik.WinControls.UI.RadRadioButton()
        Me.Inventory1RB = New Telerik.WinControls.UI.RadRadioButton()
        Me.Label6 = New Telerik.WinControls.UI.RadLabel()
        Me.Label4 = New Telerik.WinControls.UI.RadLabel()
        Me.LoadFlagLbl = New Telerik.WinControls.UI.RadLabel()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.SearchTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Button3 = New Telerik.WinControls.UI.RadButton()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox2.SuspendLayout()
        CType(Me.pgbImpresionGuias, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.AlertText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ActionMerchantCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.IsNormalChk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtbatch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkBatch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbshippingtype, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CarrierListLB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WarehouseIdCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chb_FilterByDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChannelStatusLB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusIdLB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomerIdLB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.isCartCHK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.isKitCHK, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InventoryAllRB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Inventory0RB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Inventory1RB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LoadFlagLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SearchTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.pgbImpresionGuias)
        Me.GroupBox2.Controls.Add(Me.DataGridView1)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 136)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1268, 286)
        Me.GroupBox2.TabIndex = 15
        Me.GroupBox2.TabStop = False
        '
        'pgbImpresionGuias
        '
        Me.pgbImpresionGuias.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.pgbImpresionGuias.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pgbImpresionGuias.IntegralDash = True
        Me.pgbImpresionGuias.Location = New System.Drawing.Point(3, 267)
        Me.pgbImpresionGuias.Name = "pgbImpresionGuias"
        Me.pgbImpresionGuias.ShowProgressIndicators = True
        Me.pgbImpresionGuias.Size = New System.Drawing.Size(1262, 16)
        Me.pgbImpresionGuias.Step = 1
        Me.pgbImpresionGuias.StepWidth = 5
        Me.pgbImpresionGuias.TabIndex = 1
        Me.pgbImpresionGuias.Text = "0 %"
        Me.pgbImpresionGuias.ThemeName = "Fluent"
        Me.pgbImpresionGuias.Visible = False
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.AllowUserToOrderColumns = True
        Me.DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(3, 18)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(1262, 265)
        Me.DataGridView1.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox5)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1268, 136)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.AlertText)
        Me.GroupBox5.Controls.Add(Me.Button5)
        Me.GroupBox5.Controls.Add(Me.ActionMerchantCB)
        Me.GroupBox5.Controls.Add(Me.LinkUnselectAll)
        Me.GroupBox5.Controls.Add(Me.Button2)
        Me.GroupBox5.Controls.Add(Me.LinkSelectAll)
        Me.GroupBox5.Location = New System.Drawing.Point(1045, 12)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(214, 118)
        Me.GroupBox5.TabIndex = 13
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Acciones Merchant"
        '
        'AlertText
        '
        Me.AlertText.Location = New System.Drawing.Point(9, 91)
        Me.AlertText.Name = "AlertText"
        Me.AlertText.Size = New System.Drawing.Size(108, 20)
        Me.AlertText.TabIndex = 18
        Me.AlertText.Visible = False
        '
        'Button5
        '
        Me.Button5.Image = My.Resources.Resources.page_add
        Me.Button5.Location = New System.Drawing.Point(155, 86)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(54, 23)
        Me.Button5.TabIndex = 17
        Me.ToolTip1.SetToolTip(Me.Button5, "Exportar Listado")
        '
        'ActionMerchantCB
        '
        Me.ActionMerchantCB.DropDownAnimationEnabled = True
        Me.ActionMerchantCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem3.Text = "Pendiente"
        RadListDataItem4.Text = "Surtido"
        RadListDataItem5.Text = "-------"
        RadListDataItem6.Text = "Dropshipping"
        RadListDataItem7.Text = "ReenvioDrop"
        RadListDataItem8.Text = "DropMikels-CrearOC"
        RadListDataItem9.Text = "DropMikels-Reenvio"
        RadListDataItem10.Text = "-------"
        RadListDataItem11.Text = "Garantia"
        RadListDataItem12.Text = "DescargarGuia"
        RadListDataItem13.Text = "-------"
        RadListDataItem14.Text = "CrearOC"
        RadListDataItem15.Text = "-------"
        RadListDataItem16.Text = "Cancelar"
        RadListDataItem17.Text = "Entregado"
        RadListDataItem18.Text = "Enviado"
        RadListDataItem19.Text = "ActualizaEstatusMkp"
        RadListDataItem20.Text = "-------"
        RadListDataItem21.Text = "Asignar ==> SYDAREX"
        RadListDataItem22.Text = "Asignar ==> VALLEJO"
        RadListDataItem27.Text = "Asignar ==> SEVILLA"
        Me.ActionMerchantCB.Items.Add(RadListDataItem3)
        Me.ActionMerchantCB.Items.Add(RadListDataItem4)
        Me.ActionMerchantCB.Items.Add(RadListDataItem5)
        Me.ActionMerchantCB.Items.Add(RadListDataItem6)
        Me.ActionMerchantCB.Items.Add(RadListDataItem7)
        Me.ActionMerchantCB.Items.Add(RadListDataItem8)
        Me.ActionMerchantCB.Items.Add(RadListDataItem9)
        Me.ActionMerchantCB.Items.Add(RadListDataItem10)
        Me.ActionMerchantCB.Items.Add(RadListDataItem11)
        Me.ActionMerchantCB.Items.Add(RadListDataItem12)
        Me.ActionMerchantCB.Items.Add(RadListDataItem13)
        Me.ActionMerchantCB.Items.Add(RadListDataItem14)
        Me.ActionMerchantCB.Items.Add(RadListDataItem15)
        Me.ActionMerchantCB.Items.Add(RadListDataItem16)
        Me.ActionMerchantCB.Items.Add(RadListDataItem17)
        Me.ActionMerchantCB.Items.Add(RadListDataItem18)
        Me.ActionMerchantCB.Items.Add(RadListDataItem19)
        Me.ActionMerchantCB.Items.Add(RadListDataItem20)
        Me.ActionMerchantCB.Items.Add(RadListDataItem21)
        Me.ActionMerchantCB.Items.Add(RadListDataItem22)
        Me.ActionMerchantCB.Items.Add(RadListDataItem27)
        Me.ActionMerchantCB.Location = New System.Drawing.Point(6, 22)
        Me.ActionMerchantCB.Name = "ActionMerchantCB"
        Me.ActionMerchantCB.Size = New System.Drawing.Size(146, 20)
        Me.ActionMerchantCB.TabIndex = 4
        '
        'LinkUnselectAll
        '
        Me.LinkUnselectAll.AutoSize = True
        Me.LinkUnselectAll.Location = New System.Drawing.Point(105, 52)
        Me.LinkUnselectAll.Name = "LinkUnselectAll"
        Me.LinkUnselectAll.Size = New System.Drawing.Size(53, 13)
        Me.LinkUnselectAll.TabIndex = 14
        Me.LinkUnselectAll.TabStop = True
        Me.LinkUnselectAll.Text = "Ninguno"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(158, 22)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(51, 23)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "Aplicar"
        '
        'LinkSelectAll
        '
        Me.LinkSelectAll.AutoSize = True
        Me.LinkSelectAll.Location = New System.Drawing.Point(6, 52)
        Me.LinkSelectAll.Name = "LinkSelectAll"
        Me.LinkSelectAll.Size = New System.Drawing.Size(38, 13)
        Me.LinkSelectAll.TabIndex = 13
        Me.LinkSelectAll.TabStop = True
        Me.LinkSelectAll.Text = "Todos"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.IsNormalChk)
        Me.GroupBox3.Controls.Add(Me.SupplierIdLB)
        Me.GroupBox3.Controls.Add(Me.RadLabel2)
        Me.GroupBox3.Controls.Add(Me.txtbatch)
        Me.GroupBox3.Controls.Add(Me.chkBatch)
        Me.GroupBox3.Controls.Add(Me.cbshippingtype)
        Me.GroupBox3.Controls.Add(Me.RadLabel1)
        Me.GroupBox3.Controls.Add(Me.CarrierListLB)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.WarehouseIdCB)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.chb_FilterByDate)
        Me.GroupBox3.Controls.Add(Me.DateTimePicker2)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.DateTimePicker1)
        Me.GroupBox3.Controls.Add(Me.ChannelStatusLB)
        Me.GroupBox3.Controls.Add(Me.StatusIdLB)
        Me.GroupBox3.Controls.Add(Me.CustomerIdLB)
        Me.GroupBox3.Controls.Add(Me.isCartCHK)
        Me.GroupBox3.Controls.Add(Me.isKitCHK)
        Me.GroupBox3.Controls.Add(Me.InventoryAllRB)
        Me.GroupBox3.Controls.Add(Me.Inventory0RB)
        Me.GroupBox3.Controls.Add(Me.Inventory1RB)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.LoadFlagLbl)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.SearchTxt)
        Me.GroupBox3.Controls.Add(Me.Button3)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(1033, 118)
        Me.GroupBox3.TabIndex = 11
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Busqueda"
        '
        'IsNormalChk
        '
        Me.IsNormalChk.Location = New System.Drawing.Point(856, 75)
        Me.IsNormalChk.Name = "IsNormalChk"
        Me.IsNormalChk.Size = New System.Drawing.Size(68, 18)
        Me.IsNormalChk.TabIndex = 23
        Me.IsNormalChk.Text = "Normales"
        '
        'SupplierIdLB
        '
        Me.SupplierIdLB.FormattingEnabled = True
        Me.SupplierIdLB.Location = New System.Drawing.Point(178, 31)
        Me.SupplierIdLB.Name = "SupplierIdLB"
        Me.SupplierIdLB.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.SupplierIdLB.Size = New System.Drawing.Size(103, 69)
        Me.SupplierIdLB.TabIndex = 46
        '
        'RadLabel2
        '
        Me.RadLabel2.Location = New System.Drawing.Point(178, 13)
        Me.RadLabel2.Name = "RadLabel2"
        Me.RadLabel2.Size = New System.Drawing.Size(60, 18)
        Me.RadLabel2.TabIndex = 45
        Me.RadLabel2.Text = "Proveedor:"
        '
        'txtbatch
        '
        Me.txtbatch.Location = New System.Drawing.Point(950, 47)
        Me.txtbatch.Name = "txtbatch"
        Me.txtbatch.Size = New System.Drawing.Size(77, 20)
        Me.txtbatch.TabIndex = 44
        '
        'chkBatch
        '
        Me.chkBatch.Location = New System.Drawing.Point(894, 47)
        Me.chkBatch.Name = "chkBatch"
        Me.chkBatch.Size = New System.Drawing.Size(50, 18)
        Me.chkBatch.TabIndex = 33
        Me.chkBatch.Text = "Batch:"
        '
        'cbshippingtype
        '
        Me.cbshippingtype.Location = New System.Drawing.Point(619, 31)
        Me.cbshippingtype.Name = "cbshippingtype"
        Me.cbshippingtype.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.cbshippingtype.Size = New System.Drawing.Size(104, 69)
        Me.cbshippingtype.TabIndex = 43
        '
        'RadLabel1
        '
        Me.RadLabel1.Location = New System.Drawing.Point(619, 14)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(61, 18)
        Me.RadLabel1.TabIndex = 42
        Me.RadLabel1.Text = "Tipo Envio:"
        '
        'CarrierListLB
        '
        Me.CarrierListLB.DropDownAnimationEnabled = True
        Me.CarrierListLB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.CarrierListLB.Location = New System.Drawing.Point(65, 75)
        Me.CarrierListLB.Name = "CarrierListLB"
        Me.CarrierListLB.Size = New System.Drawing.Size(108, 20)
        Me.CarrierListLB.TabIndex = 37
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(-2, 78)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 18)
        Me.Label2.TabIndex = 36
        Me.Label2.Text = "Paqueteria:"
        '
        'WarehouseIdCB
        '
        Me.WarehouseIdCB.DropDownAnimationEnabled = True
        Me.WarehouseIdCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.WarehouseIdCB.Location = New System.Drawing.Point(65, 48)
        Me.WarehouseIdCB.Name = "WarehouseIdCB"
        Me.WarehouseIdCB.Size = New System.Drawing.Size(108, 20)
        Me.WarehouseIdCB.TabIndex = 35
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(8, 51)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(52, 18)
        Me.Label10.TabIndex = 34
        Me.Label10.Text = "Almacen:"
        '
        'chb_FilterByDate
        '
        Me.chb_FilterByDate.Location = New System.Drawing.Point(730, 19)
        Me.chb_FilterByDate.Name = "chb_FilterByDate"
        Me.chb_FilterByDate.Size = New System.Drawing.Size(54, 18)
        Me.chb_FilterByDate.TabIndex = 32
        Me.chb_FilterByDate.Text = "Desde:"
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker2.Location = New System.Drawing.Point(791, 45)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(97, 20)
        Me.DateTimePicker2.TabIndex = 31
        Me.DateTimePicker2.Value = New Date(2018, 2, 12, 13, 58, 14, 0)
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(747, 47)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(37, 18)
        Me.Label7.TabIndex = 30
        Me.Label7.Text = "Hasta:"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker1.Location = New System.Drawing.Point(791, 19)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(97, 20)
        Me.DateTimePicker1.TabIndex = 28
        Me.DateTimePicker1.Value = New Date(2018, 2, 12, 0, 0, 0, 0)
        '
        'ChannelStatusLB
        '
        Me.ChannelStatusLB.Location = New System.Drawing.Point(507, 31)
        Me.ChannelStatusLB.Name = "ChannelStatusLB"
        Me.ChannelStatusLB.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ChannelStatusLB.Size = New System.Drawing.Size(104, 69)
        Me.ChannelStatusLB.TabIndex = 27
        '
        'StatusIdLB
        '
        Me.StatusIdLB.Location = New System.Drawing.Point(397, 31)
        Me.StatusIdLB.Name = "StatusIdLB"
        Me.StatusIdLB.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.StatusIdLB.Size = New System.Drawing.Size(104, 69)
        Me.StatusIdLB.TabIndex = 26
        '
        'CustomerIdLB
        '
        Me.CustomerIdLB.Location = New System.Drawing.Point(287, 31)
        Me.CustomerIdLB.Name = "CustomerIdLB"
        Me.CustomerIdLB.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.CustomerIdLB.Size = New System.Drawing.Size(104, 69)
        Me.CustomerIdLB.TabIndex = 24
        '
        'isCartCHK
        '
        Me.isCartCHK.Location = New System.Drawing.Point(791, 92)
        Me.isCartCHK.Name = "isCartCHK"
        Me.isCartCHK.Size = New System.Drawing.Size(59, 18)
        Me.isCartCHK.TabIndex = 23
        Me.isCartCHK.Text = "Carritos"
        '
        'isKitCHK
        '
        Me.isKitCHK.Location = New System.Drawing.Point(791, 75)
        Me.isKitCHK.Name = "isKitCHK"
        Me.isKitCHK.Size = New System.Drawing.Size(38, 18)
        Me.isKitCHK.TabIndex = 22
        Me.isKitCHK.Text = "Kits"
        '
        'InventoryAllRB
        '
        Me.InventoryAllRB.CheckState = System.Windows.Forms.CheckState.Checked
        Me.InventoryAllRB.Location = New System.Drawing.Point(734, 75)
        Me.InventoryAllRB.Name = "InventoryAllRB"
        Me.InventoryAllRB.Size = New System.Drawing.Size(51, 18)
        Me.InventoryAllRB.TabIndex = 19
        Me.InventoryAllRB.Text = "Todos"
        Me.InventoryAllRB.ToggleState = Telerik.WinControls.Enumerations.ToggleState.[On]
        '
        'Inventory0RB
        '
        Me.Inventory0RB.Location = New System.Drawing.Point(934, 90)
        Me.Inventory0RB.Name = "Inventory0RB"
        Me.Inventory0RB.Size = New System.Drawing.Size(89, 18)
        Me.Inventory0RB.TabIndex = 18
        Me.Inventory0RB.Text = "Sin Inventario"
        Me.Inventory0RB.Visible = False
        '
        'Inventory1RB
        '
        Me.Inventory1RB.Location = New System.Drawing.Point(934, 73)
        Me.Inventory1RB.Name = "Inventory1RB"
        Me.Inventory1RB.Size = New System.Drawing.Size(93, 18)
        Me.Inventory1RB.TabIndex = 17
        Me.Inventory1RB.Text = "Con Inventario"
        Me.Inventory1RB.Visible = False
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(504, 14)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 18)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "Estatus MKP:"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(394, 14)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(79, 18)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Estatus Merch:"
        '
        'LoadFlagLbl
        '
        Me.LoadFlagLbl.Location = New System.Drawing.Point(35, 100)
        Me.LoadFlagLbl.Name = "LoadFlagLbl"
        Me.LoadFlagLbl.Size = New System.Drawing.Size(12, 18)
        Me.LoadFlagLbl.TabIndex = 10
        Me.LoadFlagLbl.Text = "0"
        Me.LoadFlagLbl.Visible = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 18)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Buscar:"
        '
        'SearchTxt
        '
        Me.SearchTxt.Location = New System.Drawing.Point(65, 22)
        Me.SearchTxt.Name = "SearchTxt"
        Me.SearchTxt.Size = New System.Drawing.Size(108, 20)
        Me.SearchTxt.TabIndex = 4
        '
        'Button3
        '
        Me.Button3.Image = My.Resources.Resources.if_Find_132785
        Me.Button3.Location = New System.Drawing.Point(894, 16)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(81, 21)
        Me.Button3.TabIndex = 6
        Me.Button3.Text = "Buscar"
        Me.Button3.TextAlignment = System.Drawing.ContentAlignment.BottomCenter
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(284, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 18)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Cliente:"
        '
        'WarehouseDeliveryOrderListByWarehouseNew
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1268, 422)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "WarehouseDeliveryOrderListByWarehouse"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "Salidas por Almacen"
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.pgbImpresionGuias, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.AlertText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ActionMerchantCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.IsNormalChk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtbatch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkBatch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbshippingtype, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CarrierListLB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WarehouseIdCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chb_FilterByDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChannelStatusLB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusIdLB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CustomerIdLB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.isCartCHK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.isKitCHK, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InventoryAllRB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Inventory0RB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Inventory1RB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LoadFlagLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SearchTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
