Partial Class BitacoraFacturacionListo
    Inherits Telerik.WinControls.UI.RadForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BitacoraFacturacionListo))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.OptTimbrado = New System.Windows.Forms.RadioButton()
        Me.optPedido = New System.Windows.Forms.RadioButton()
        Me.CustomerIdLB = New Telerik.WinControls.UI.RadListControl()
        Me.cmbEnviadoAF = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.SupplierIdLB = New Telerik.WinControls.UI.RadListControl()
        Me.Label12 = New Telerik.WinControls.UI.RadLabel()
        Me.CmbEstatusSAT = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label11 = New Telerik.WinControls.UI.RadLabel()
        Me.Label9 = New Telerik.WinControls.UI.RadLabel()
        Me.StatusIdLB = New Telerik.WinControls.UI.RadListControl()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.TXTTotalAmount = New Telerik.WinControls.UI.RadTextBox()
        Me.chb_FilterByDate = New Telerik.WinControls.UI.RadCheckBox()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.Label7 = New Telerik.WinControls.UI.RadLabel()
        Me.Label8 = New Telerik.WinControls.UI.RadLabel()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.OrderTypeCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label5 = New Telerik.WinControls.UI.RadLabel()
        Me.Label4 = New Telerik.WinControls.UI.RadLabel()
        Me.LoadFlagLbl = New Telerik.WinControls.UI.RadLabel()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.SearchTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Button3 = New Telerik.WinControls.UI.RadButton()
        Me.ChkFacturable = New Telerik.WinControls.UI.RadCheckBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.ActionMerchantCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Button2 = New Telerik.WinControls.UI.RadButton()
        Me.cmdImportarExcel = New Telerik.WinControls.UI.RadButton()
        Me.Button1 = New Telerik.WinControls.UI.RadButton()
        Me.BtnFacListoCS_SR = New Telerik.WinControls.UI.RadButton()
        Me.cmdImportarAF = New Telerik.WinControls.UI.RadButton()
        Me.btnFacturaListo = New Telerik.WinControls.UI.RadButton()
        Me.btnExportarListo = New Telerik.WinControls.UI.RadButton()
        Me.BtnEnviarListo = New Telerik.WinControls.UI.RadButton()
        Me.Button5 = New Telerik.WinControls.UI.RadButton()
        Me.ChannelStatusLB = New Telerik.WinControls.UI.RadListControl()
        Me.LinkUnselectAll = New System.Windows.Forms.LinkLabel()
        Me.LinkSelectAll = New System.Windows.Forms.LinkLabel()
        Me.MediationStatusLB = New Telerik.WinControls.UI.RadListControl()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.CustomerIdLB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbEnviadoAF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Label2.SuspendLayout()
        CType(Me.SupplierIdLB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CmbEstatusSAT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusIdLB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXTTotalAmount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chb_FilterByDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OrderTypeCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LoadFlagLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SearchTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChkFacturable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox5.SuspendLayout()
        CType(Me.ActionMerchantCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdImportarExcel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnFacListoCS_SR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdImportarAF, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnFacturaListo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.btnExportarListo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnEnviarListo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChannelStatusLB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MediationStatusLB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.DataGridView1)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 147)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1064, 275)
        Me.GroupBox2.TabIndex = 15
        Me.GroupBox2.TabStop = False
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
        Me.DataGridView1.Size = New System.Drawing.Size(1058, 254)
        Me.DataGridView1.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.OptTimbrado)
        Me.GroupBox3.Controls.Add(Me.optPedido)
        Me.GroupBox3.Controls.Add(Me.CustomerIdLB)
        Me.GroupBox3.Controls.Add(Me.cmbEnviadoAF)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.CmbEstatusSAT)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.Button5)
        Me.GroupBox3.Controls.Add(Me.StatusIdLB)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.TXTTotalAmount)
        Me.GroupBox3.Controls.Add(Me.chb_FilterByDate)
        Me.GroupBox3.Controls.Add(Me.DateTimePicker2)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.DateTimePicker1)
        Me.GroupBox3.Controls.Add(Me.OrderTypeCB)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.LoadFlagLbl)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.SearchTxt)
        Me.GroupBox3.Controls.Add(Me.Button3)
        Me.GroupBox3.Controls.Add(Me.ChkFacturable)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 10)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(791, 130)
        Me.GroupBox3.TabIndex = 11
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Busqueda"
        '
        'OptTimbrado
        '
        Me.OptTimbrado.AutoSize = True
        Me.OptTimbrado.Location = New System.Drawing.Point(672, 19)
        Me.OptTimbrado.Name = "OptTimbrado"
        Me.OptTimbrado.Size = New System.Drawing.Size(110, 17)
        Me.OptTimbrado.TabIndex = 40
        Me.OptTimbrado.Text = " Fecha Timbrado"
        Me.OptTimbrado.UseVisualStyleBackColor = True
        '
        'optPedido
        '
        Me.optPedido.AutoSize = True
        Me.optPedido.Checked = True
        Me.optPedido.Location = New System.Drawing.Point(554, 19)
        Me.optPedido.Name = "optPedido"
        Me.optPedido.Size = New System.Drawing.Size(97, 17)
        Me.optPedido.TabIndex = 39
        Me.optPedido.TabStop = True
        Me.optPedido.Text = " Fecha Pedido"
        Me.optPedido.UseVisualStyleBackColor = True
        '
        'CustomerIdLB
        '
        Me.CustomerIdLB.Location = New System.Drawing.Point(215, 26)
        Me.CustomerIdLB.Name = "CustomerIdLB"
        Me.CustomerIdLB.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.CustomerIdLB.Size = New System.Drawing.Size(100, 95)
        Me.CustomerIdLB.TabIndex = 25
        '
        'cmbEnviadoAF
        '
        Me.cmbEnviadoAF.DropDownAnimationEnabled = True
        Me.cmbEnviadoAF.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem1.Text = "--Todos--"
        RadListDataItem2.Text = "Afecta"
        RadListDataItem3.Text = "No Afecta"
        Me.cmbEnviadoAF.Items.Add(RadListDataItem1)
        Me.cmbEnviadoAF.Items.Add(RadListDataItem2)
        Me.cmbEnviadoAF.Items.Add(RadListDataItem3)
        Me.cmbEnviadoAF.Location = New System.Drawing.Point(77, 69)
        Me.cmbEnviadoAF.Name = "cmbEnviadoAF"
        Me.cmbEnviadoAF.Size = New System.Drawing.Size(121, 20)
        Me.cmbEnviadoAF.TabIndex = 37
        '
        'Label2
        '
        Me.Label2.Controls.Add(Me.SupplierIdLB)
        Me.Label2.Location = New System.Drawing.Point(659, 113)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 18)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Proveedor:"
        Me.Label2.Visible = False
        '
        'SupplierIdLB
        '
        Me.SupplierIdLB.Location = New System.Drawing.Point(42, 0)
        Me.SupplierIdLB.Name = "SupplierIdLB"
        Me.SupplierIdLB.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.SupplierIdLB.Size = New System.Drawing.Size(18, 18)
        Me.SupplierIdLB.TabIndex = 28
        Me.SupplierIdLB.Visible = False
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(6, 70)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(66, 18)
        Me.Label12.TabIndex = 36
        Me.Label12.Text = "Estatus Fac.:"
        '
        'CmbEstatusSAT
        '
        Me.CmbEstatusSAT.DropDownAnimationEnabled = True
        Me.CmbEstatusSAT.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem4.Text = "--Todos--"
        RadListDataItem5.Text = "Afecta"
        RadListDataItem6.Text = "No Afecta"
        Me.CmbEstatusSAT.Items.Add(RadListDataItem4)
        Me.CmbEstatusSAT.Items.Add(RadListDataItem5)
        Me.CmbEstatusSAT.Items.Add(RadListDataItem6)
        Me.CmbEstatusSAT.Location = New System.Drawing.Point(77, 95)
        Me.CmbEstatusSAT.Name = "CmbEstatusSAT"
        Me.CmbEstatusSAT.Size = New System.Drawing.Size(121, 20)
        Me.CmbEstatusSAT.TabIndex = 35
        '
        'Label11
        '
        Me.Label11.Enabled = False
        Me.Label11.Location = New System.Drawing.Point(5, 97)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(64, 18)
        Me.Label11.TabIndex = 34
        Me.Label11.Text = "Estatus SAT"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(216, 10)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(43, 18)
        Me.Label9.TabIndex = 31
        Me.Label9.Text = "Cliente:"
        '
        'StatusIdLB
        '
        Me.StatusIdLB.Location = New System.Drawing.Point(321, 26)
        Me.StatusIdLB.Name = "StatusIdLB"
        Me.StatusIdLB.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.StatusIdLB.Size = New System.Drawing.Size(131, 95)
        Me.StatusIdLB.TabIndex = 29
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(561, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 18)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "V.Totales:"
        '
        'TXTTotalAmount
        '
        Me.TXTTotalAmount.Location = New System.Drawing.Point(622, 93)
        Me.TXTTotalAmount.Name = "TXTTotalAmount"
        Me.TXTTotalAmount.ReadOnly = True
        Me.TXTTotalAmount.Size = New System.Drawing.Size(161, 20)
        Me.TXTTotalAmount.TabIndex = 26
        Me.TXTTotalAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chb_FilterByDate
        '
        Me.chb_FilterByDate.Location = New System.Drawing.Point(554, 44)
        Me.chb_FilterByDate.Name = "chb_FilterByDate"
        Me.chb_FilterByDate.Size = New System.Drawing.Size(15, 15)
        Me.chb_FilterByDate.TabIndex = 24
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker2.Location = New System.Drawing.Point(622, 68)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(97, 20)
        Me.DateTimePicker2.TabIndex = 23
        Me.DateTimePicker2.Value = New Date(2018, 2, 12, 13, 58, 14, 0)
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(578, 70)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(37, 18)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "Hasta:"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(575, 45)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 18)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "Desde:"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker1.Location = New System.Drawing.Point(622, 42)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(97, 20)
        Me.DateTimePicker1.TabIndex = 20
        Me.DateTimePicker1.Value = New Date(2018, 2, 12, 0, 0, 0, 0)
        '
        'OrderTypeCB
        '
        Me.OrderTypeCB.DropDownAnimationEnabled = True
        Me.OrderTypeCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.OrderTypeCB.Location = New System.Drawing.Point(77, 43)
        Me.OrderTypeCB.Name = "OrderTypeCB"
        Me.OrderTypeCB.Size = New System.Drawing.Size(121, 20)
        Me.OrderTypeCB.TabIndex = 14
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(41, 46)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(31, 18)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Tipo:"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(312, 10)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(79, 18)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Estatus Merch:"
        '
        'LoadFlagLbl
        '
        Me.LoadFlagLbl.Location = New System.Drawing.Point(767, 68)
        Me.LoadFlagLbl.Name = "LoadFlagLbl"
        Me.LoadFlagLbl.Size = New System.Drawing.Size(12, 18)
        Me.LoadFlagLbl.TabIndex = 10
        Me.LoadFlagLbl.Text = "0"
        Me.LoadFlagLbl.Visible = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(29, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 18)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Buscar:"
        '
        'SearchTxt
        '
        Me.SearchTxt.Location = New System.Drawing.Point(77, 17)
        Me.SearchTxt.Name = "SearchTxt"
        Me.SearchTxt.Size = New System.Drawing.Size(121, 20)
        Me.SearchTxt.TabIndex = 4
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(731, 42)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(52, 21)
        Me.Button3.TabIndex = 6
        Me.Button3.Text = "Buscar"
        '
        'ChkFacturable
        '
        Me.ChkFacturable.Location = New System.Drawing.Point(391, 9)
        Me.ChkFacturable.Name = "ChkFacturable"
        Me.ChkFacturable.Size = New System.Drawing.Size(72, 18)
        Me.ChkFacturable.TabIndex = 38
        Me.ChkFacturable.Text = "Facturable"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.ActionMerchantCB)
        Me.GroupBox5.Controls.Add(Me.Button2)
        Me.GroupBox5.Controls.Add(Me.cmdImportarExcel)
        Me.GroupBox5.Controls.Add(Me.Button1)
        Me.GroupBox5.Controls.Add(Me.BtnFacListoCS_SR)
        Me.GroupBox5.Controls.Add(Me.cmdImportarAF)
        Me.GroupBox5.Controls.Add(Me.btnFacturaListo)
        Me.GroupBox5.Controls.Add(Me.btnExportarListo)
        Me.GroupBox5.Controls.Add(Me.BtnEnviarListo)
        Me.GroupBox5.Controls.Add(Me.ChannelStatusLB)
        Me.GroupBox5.Controls.Add(Me.LinkUnselectAll)
        Me.GroupBox5.Controls.Add(Me.LinkSelectAll)
        Me.GroupBox5.Controls.Add(Me.MediationStatusLB)
        Me.GroupBox5.Location = New System.Drawing.Point(805, 12)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(253, 129)
        Me.GroupBox5.TabIndex = 13
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Acciones"
        '
        'ActionMerchantCB
        '
        Me.ActionMerchantCB.DropDownAnimationEnabled = True
        Me.ActionMerchantCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem7.Text = "Excel Listo"
        RadListDataItem8.Text = "Fac. Listo Global"
        RadListDataItem9.Enabled = False
        RadListDataItem9.Text = "Fac. Listo CS/SR"
        RadListDataItem10.Text = "Fac. Cliente Final"
        RadListDataItem11.Text = "Fac. Cliente Final/Descuento"
        RadListDataItem12.Text = "Nota de Credito"
        RadListDataItem13.Text = "Nota Credito/Cliente Final"
        RadListDataItem14.Text = "Nota Credito/Parcialidad"
        RadListDataItem15.Text = "Cancelacion Factura"
        RadListDataItem16.Text = "Fac. Listo Global/Masiva"
        RadListDataItem17.Text = "Factura Incidencias"
        RadListDataItem18.Text = "Fac. Caldemex/Masiva"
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
        Me.ActionMerchantCB.Location = New System.Drawing.Point(6, 31)
        Me.ActionMerchantCB.Name = "ActionMerchantCB"
        Me.ActionMerchantCB.Size = New System.Drawing.Size(241, 20)
        Me.ActionMerchantCB.TabIndex = 40
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(145, 60)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(102, 23)
        Me.Button2.TabIndex = 39
        Me.Button2.Text = "Aplicar"
        '
        'cmdImportarExcel
        '
        Me.cmdImportarExcel.Enabled = False
        Me.cmdImportarExcel.Location = New System.Drawing.Point(139, 102)
        Me.cmdImportarExcel.Name = "cmdImportarExcel"
        Me.cmdImportarExcel.Size = New System.Drawing.Size(21, 18)
        Me.cmdImportarExcel.TabIndex = 19
        Me.cmdImportarExcel.Text = "Impo. Excel"
        Me.cmdImportarExcel.Visible = False
        '
        'Button1
        '
        Me.Button1.Enabled = False
        Me.Button1.Location = New System.Drawing.Point(34, 102)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(21, 18)
        Me.Button1.TabIndex = 18
        Me.Button1.Text = "Enviar AF"
        Me.Button1.Visible = False
        '
        'BtnFacListoCS_SR
        '
        Me.BtnFacListoCS_SR.Enabled = False
        Me.BtnFacListoCS_SR.Location = New System.Drawing.Point(55, 102)
        Me.BtnFacListoCS_SR.Name = "BtnFacListoCS_SR"
        Me.BtnFacListoCS_SR.Size = New System.Drawing.Size(21, 18)
        Me.BtnFacListoCS_SR.TabIndex = 21
        Me.BtnFacListoCS_SR.Text = "Fac. Listo CS/SR"
        Me.BtnFacListoCS_SR.Visible = False
        '
        'cmdImportarAF
        '
        Me.cmdImportarAF.Enabled = False
        Me.cmdImportarAF.Location = New System.Drawing.Point(76, 102)
        Me.cmdImportarAF.Name = "cmdImportarAF"
        Me.cmdImportarAF.Size = New System.Drawing.Size(21, 18)
        Me.cmdImportarAF.TabIndex = 38
        Me.cmdImportarAF.Text = "Env. Exc. AF"
        Me.cmdImportarAF.Visible = False
        '
        'btnFacturaListo
        '
        Me.btnFacturaListo.Enabled = False
        Me.btnFacturaListo.Location = New System.Drawing.Point(97, 102)
        Me.btnFacturaListo.Name = "btnFacturaListo"
        Me.btnFacturaListo.Size = New System.Drawing.Size(21, 18)
        Me.btnFacturaListo.TabIndex = 19
        Me.btnFacturaListo.Text = "Fac. Listo Global"
        Me.btnFacturaListo.Visible = False
        '
        'btnExportarListo
        '
        Me.btnExportarListo.Enabled = False
        Me.btnExportarListo.Location = New System.Drawing.Point(118, 102)
        Me.btnExportarListo.Name = "btnExportarListo"
        Me.btnExportarListo.Size = New System.Drawing.Size(21, 18)
        Me.btnExportarListo.TabIndex = 18
        Me.btnExportarListo.Text = "Excel Listo"
        Me.btnExportarListo.Visible = False
        '
        'BtnEnviarListo
        '
        Me.BtnEnviarListo.Enabled = False
        Me.BtnEnviarListo.Location = New System.Drawing.Point(13, 102)
        Me.BtnEnviarListo.Name = "BtnEnviarListo"
        Me.BtnEnviarListo.Size = New System.Drawing.Size(21, 18)
        Me.BtnEnviarListo.TabIndex = 20
        Me.BtnEnviarListo.Text = "Enviar Listo"
        Me.BtnEnviarListo.Visible = False
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(458, 31)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(86, 23)
        Me.Button5.TabIndex = 17
        Me.Button5.Text = "Exportar"
        '
        'ChannelStatusLB
        '
        Me.ChannelStatusLB.Location = New System.Drawing.Point(121, 89)
        Me.ChannelStatusLB.Name = "ChannelStatusLB"
        Me.ChannelStatusLB.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.ChannelStatusLB.Size = New System.Drawing.Size(19, 19)
        Me.ChannelStatusLB.TabIndex = 30
        Me.ChannelStatusLB.Visible = False
        '
        'LinkUnselectAll
        '
        Me.LinkUnselectAll.AutoSize = True
        Me.LinkUnselectAll.Location = New System.Drawing.Point(50, 15)
        Me.LinkUnselectAll.Name = "LinkUnselectAll"
        Me.LinkUnselectAll.Size = New System.Drawing.Size(53, 13)
        Me.LinkUnselectAll.TabIndex = 14
        Me.LinkUnselectAll.TabStop = True
        Me.LinkUnselectAll.Text = "Ninguno"
        '
        'LinkSelectAll
        '
        Me.LinkSelectAll.AutoSize = True
        Me.LinkSelectAll.Location = New System.Drawing.Point(6, 15)
        Me.LinkSelectAll.Name = "LinkSelectAll"
        Me.LinkSelectAll.Size = New System.Drawing.Size(38, 13)
        Me.LinkSelectAll.TabIndex = 13
        Me.LinkSelectAll.TabStop = True
        Me.LinkSelectAll.Text = "Todos"
        '
        'MediationStatusLB
        '
        Me.MediationStatusLB.Location = New System.Drawing.Point(146, 89)
        Me.MediationStatusLB.Name = "MediationStatusLB"
        Me.MediationStatusLB.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.MediationStatusLB.Size = New System.Drawing.Size(20, 19)
        Me.MediationStatusLB.TabIndex = 32
        Me.MediationStatusLB.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox5)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1064, 147)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        '
        'BitacoraFacturacionListo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1064, 422)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "BitacoraFacturacionListo"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = " "
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.CustomerIdLB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbEnviadoAF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Label2.ResumeLayout(False)
        CType(Me.SupplierIdLB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmbEstatusSAT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusIdLB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXTTotalAmount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chb_FilterByDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OrderTypeCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LoadFlagLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SearchTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChkFacturable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.ActionMerchantCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdImportarExcel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnFacListoCS_SR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdImportarAF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnFacturaListo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.btnExportarListo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnEnviarListo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChannelStatusLB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MediationStatusLB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
