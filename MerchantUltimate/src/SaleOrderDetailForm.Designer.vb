Partial Class SaleOrderDetailForm
    Inherits Telerik.WinControls.UI.RadForm

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim RadListDataItem1 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem2 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem3 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem4 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem5 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem6 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem7 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim RadListDataItem8 As Telerik.WinControls.UI.RadListDataItem = New Telerik.WinControls.UI.RadListDataItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SaleOrderDetailForm))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.MainTab = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.RadLabel1 = New Telerik.WinControls.UI.RadLabel()
        Me.CategoryIdTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.cmdFormaPago = New Telerik.WinControls.UI.RadButton()
        Me.BtnChangeTrackingNumber = New Telerik.WinControls.UI.RadButton()
        Me.SODateAddTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label13 = New Telerik.WinControls.UI.RadLabel()
        Me.Button14 = New Telerik.WinControls.UI.RadButton()
        Me.SyncBtn = New Telerik.WinControls.UI.RadButton()
        Me.ChangeCarrierBtn = New Telerik.WinControls.UI.RadButton()
        Me.ChangeStatusChannelBtn = New Telerik.WinControls.UI.RadButton()
        Me.PDFFilenameTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.AddPdfLblBtn = New Telerik.WinControls.UI.RadButton()
        Me.SupplierIdTxt = New Telerik.WinControls.UI.RadLabel()
        Me.ShippingStatus = New Telerik.WinControls.UI.RadTextBox()
        Me.Label10 = New Telerik.WinControls.UI.RadLabel()
        Me.PaymentNameTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label9 = New Telerik.WinControls.UI.RadLabel()
        Me.ShippingIdNumberTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.BtnChangeSku = New Telerik.WinControls.UI.RadButton()
        Me.ReferenceOrderTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.CarrierTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label4 = New Telerik.WinControls.UI.RadLabel()
        Me.ChannelTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.SupplierNameTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.QuantityTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label5 = New Telerik.WinControls.UI.RadLabel()
        Me.TrackingNumberTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label6 = New Telerik.WinControls.UI.RadLabel()
        Me.Label7 = New Telerik.WinControls.UI.RadLabel()
        Me.Label19 = New Telerik.WinControls.UI.RadLabel()
        Me.ProductIdTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.SellerSkuTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label8 = New Telerik.WinControls.UI.RadLabel()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.LBLShippingTypeAlert = New System.Windows.Forms.Label()
        Me.LBLShippingType = New System.Windows.Forms.Label()
        Me.UnlockBTN = New Telerik.WinControls.UI.RadButton()
        Me.MultiGuiaTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.TrackingLabelUploadButton = New Telerik.WinControls.UI.RadButton()
        Me.MultiguiaChkBox = New Telerik.WinControls.UI.RadCheckBox()
        Me.ForwardLabelsGridView = New System.Windows.Forms.DataGridView()
        Me.BtnShippmentList = New Telerik.WinControls.UI.RadButton()
        Me.StateCodeLBL = New Telerik.WinControls.UI.RadLabel()
        Me.Label27 = New Telerik.WinControls.UI.RadLabel()
        Me.Label28 = New Telerik.WinControls.UI.RadLabel()
        Me.Label29 = New Telerik.WinControls.UI.RadLabel()
        Me.Label30 = New Telerik.WinControls.UI.RadLabel()
        Me.WidthTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.LenghtTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.HeightTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.WeightTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.Label26 = New Telerik.WinControls.UI.RadLabel()
        Me.TxtComments = New Telerik.WinControls.UI.RadTextBox()
        Me.Label24 = New Telerik.WinControls.UI.RadLabel()
        Me.Button10 = New Telerik.WinControls.UI.RadButton()
        Me.TxtShippingNeighborhood = New Telerik.WinControls.UI.RadTextBox()
        Me.Label16 = New Telerik.WinControls.UI.RadLabel()
        Me.TxtShippingState = New Telerik.WinControls.UI.RadTextBox()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.TxtShippingPhone = New Telerik.WinControls.UI.RadTextBox()
        Me.TxtShippingPostalcode = New Telerik.WinControls.UI.RadTextBox()
        Me.TxtShippingCity = New Telerik.WinControls.UI.RadTextBox()
        Me.TxtShippingAddress2 = New Telerik.WinControls.UI.RadTextBox()
        Me.TxtShippingAddress1 = New Telerik.WinControls.UI.RadTextBox()
        Me.TxtShippingRecipient = New Telerik.WinControls.UI.RadTextBox()
        Me.Label12 = New Telerik.WinControls.UI.RadLabel()
        Me.Label14 = New Telerik.WinControls.UI.RadLabel()
        Me.Label15 = New Telerik.WinControls.UI.RadLabel()
        Me.Label18 = New Telerik.WinControls.UI.RadLabel()
        Me.Label21 = New Telerik.WinControls.UI.RadLabel()
        Me.Label23 = New Telerik.WinControls.UI.RadLabel()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.WarrantyDataGridView = New System.Windows.Forms.DataGridView()
        Me.GroupBox11 = New System.Windows.Forms.GroupBox()
        Me.SalesOrdersWarrantysDataGridView = New System.Windows.Forms.DataGridView()
        Me.RadLabel3 = New Telerik.WinControls.UI.RadLabel()
        Me.WarrantyCategoryIdTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.MultiguiaWarrantyQty = New Telerik.WinControls.UI.RadTextBox()
        Me.MultiguiaWarrantyChBox = New Telerik.WinControls.UI.RadCheckBox()
        Me.BtnGuiasGarantia = New Telerik.WinControls.UI.RadButton()
        Me.WarrantyTypeLbl = New Telerik.WinControls.UI.RadLabel()
        Me.WarrantyCommentsTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.WarrantyDatecreatedTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.WarrantyCreatedByTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.WarrantyTypeNameTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label60 = New Telerik.WinControls.UI.RadLabel()
        Me.Label59 = New Telerik.WinControls.UI.RadLabel()
        Me.Label58 = New Telerik.WinControls.UI.RadLabel()
        Me.Label17 = New Telerik.WinControls.UI.RadLabel()
        Me.BtnShippmentWarranty = New Telerik.WinControls.UI.RadButton()
        Me.Label53 = New Telerik.WinControls.UI.RadLabel()
        Me.Label54 = New Telerik.WinControls.UI.RadLabel()
        Me.Label55 = New Telerik.WinControls.UI.RadLabel()
        Me.Label56 = New Telerik.WinControls.UI.RadLabel()
        Me.WarrantyWidthTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.WarrantyLengthTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.WarrantyHeightTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.WarrantyWeightTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.BtnImprimirGarantia = New Telerik.WinControls.UI.RadButton()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.btnGuiasRetorno = New Telerik.WinControls.UI.RadButton()
        Me.RadLabel2 = New Telerik.WinControls.UI.RadLabel()
        Me.ShipperCategoryIdTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.DataGridViewReturnLabel = New System.Windows.Forms.DataGridView()
        Me.BtnShippmentReturnList = New Telerik.WinControls.UI.RadButton()
        Me.ShipperStateCodeLBL = New Telerik.WinControls.UI.RadLabel()
        Me.Label20 = New Telerik.WinControls.UI.RadLabel()
        Me.Label22 = New Telerik.WinControls.UI.RadLabel()
        Me.Label25 = New Telerik.WinControls.UI.RadLabel()
        Me.Label42 = New Telerik.WinControls.UI.RadLabel()
        Me.ShipperWidthTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.ShipperLengthTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.ShipperHeightTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.ShipperWeightTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label43 = New Telerik.WinControls.UI.RadLabel()
        Me.ShipperAddressReferenceTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label44 = New Telerik.WinControls.UI.RadLabel()
        Me.ShipperNeighborhoodTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label45 = New Telerik.WinControls.UI.RadLabel()
        Me.ShipperStateTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label46 = New Telerik.WinControls.UI.RadLabel()
        Me.ShipperPhoneTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.ShipperZipCodeTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.ShipperCityTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.ShipperAddressLine2Txt = New Telerik.WinControls.UI.RadTextBox()
        Me.ShipperAddressLine1Txt = New Telerik.WinControls.UI.RadTextBox()
        Me.ShipperNameTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label47 = New Telerik.WinControls.UI.RadLabel()
        Me.Label48 = New Telerik.WinControls.UI.RadLabel()
        Me.Label49 = New Telerik.WinControls.UI.RadLabel()
        Me.Label50 = New Telerik.WinControls.UI.RadLabel()
        Me.Label51 = New Telerik.WinControls.UI.RadLabel()
        Me.Label52 = New Telerik.WinControls.UI.RadLabel()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.DataGridViewKit = New System.Windows.Forms.DataGridView()
        Me.chk_kit = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.kit_product_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.kit_seller_sku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.kit_product_name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.kit_supplier_name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.kit_quantity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.qty_onhand_total = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.qty_onhand = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.qty_onhand_sydarex = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.qty_vallejo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.qty_onhand_amazoncti = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.qty_onhand_sydarex2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.kit_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.BtnAsignarKit = New Telerik.WinControls.UI.RadButton()
        Me.ActionSaleDetailCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.DataGridViewCart = New System.Windows.Forms.DataGridView()
        Me.GroupBox9 = New System.Windows.Forms.GroupBox()
        Me.BtnAsignarCarrito = New Telerik.WinControls.UI.RadButton()
        Me.ActionCartCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.TabReturns = New System.Windows.Forms.TabPage()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.DataGridViewReturns = New System.Windows.Forms.DataGridView()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.BtnCrearDev = New Telerik.WinControls.UI.RadButton()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.GroupBox14 = New System.Windows.Forms.GroupBox()
        Me.DataGridView3 = New System.Windows.Forms.DataGridView()
        Me.GroupBox15 = New System.Windows.Forms.GroupBox()
        Me.BtnReFactura = New Telerik.WinControls.UI.RadButton()
        Me.BtnAutofactura = New Telerik.WinControls.UI.RadButton()
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.GroupBox16 = New System.Windows.Forms.GroupBox()
        Me.DataGridViewMediation = New System.Windows.Forms.DataGridView()
        Me.GroupBox17 = New System.Windows.Forms.GroupBox()
        Me.CreatedByTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.DateCreatedTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label41 = New Telerik.WinControls.UI.RadLabel()
        Me.Label40 = New Telerik.WinControls.UI.RadLabel()
        Me.AreaSCTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.StatusCSTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.BtnMediaciones = New Telerik.WinControls.UI.RadButton()
        Me.Label39 = New Telerik.WinControls.UI.RadLabel()
        Me.RealReasonSCTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label38 = New Telerik.WinControls.UI.RadLabel()
        Me.Label37 = New Telerik.WinControls.UI.RadLabel()
        Me.DateClaimClosedTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label36 = New Telerik.WinControls.UI.RadLabel()
        Me.DateClaimOpenTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label35 = New Telerik.WinControls.UI.RadLabel()
        Me.MediationTagTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label34 = New Telerik.WinControls.UI.RadLabel()
        Me.ReasonClaimTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label33 = New Telerik.WinControls.UI.RadLabel()
        Me.ReasonDetailTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label32 = New Telerik.WinControls.UI.RadLabel()
        Me.MediationStatusTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label31 = New Telerik.WinControls.UI.RadLabel()
        Me.TabPage9 = New System.Windows.Forms.TabPage()
        Me.GroupBox18 = New System.Windows.Forms.GroupBox()
        Me.DataGridViewComments = New System.Windows.Forms.DataGridView()
        Me.GroupBox19 = New System.Windows.Forms.GroupBox()
        Me.CommentTypeCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.TxtSaleOrderComments = New Telerik.WinControls.UI.RadTextBox()
        Me.Button15 = New Telerik.WinControls.UI.RadButton()
        Me.TabMovements = New System.Windows.Forms.TabPage()
        Me.GroupBox20 = New System.Windows.Forms.GroupBox()
        Me.MovementsDataGridView = New System.Windows.Forms.DataGridView()
        Me.GroupBox21 = New System.Windows.Forms.GroupBox()
        Me.ProductAvgCostTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label63 = New Telerik.WinControls.UI.RadLabel()
        Me.ComisionTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label62 = New Telerik.WinControls.UI.RadLabel()
        Me.MovementsBalanceTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label61 = New Telerik.WinControls.UI.RadLabel()
        Me.BtnAsignarGarantia = New Telerik.WinControls.UI.RadButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.CostTaxExcTxt = New Telerik.WinControls.UI.RadLabel()
        Me.CostTaxIncTxt = New Telerik.WinControls.UI.RadLabel()
        Me.isCartLBL = New Telerik.WinControls.UI.RadLabel()
        Me.SaleOrderStatusIdTxt = New Telerik.WinControls.UI.RadLabel()
        Me.SaleOrderStatusNameTxt = New Telerik.WinControls.UI.RadLabel()
        Me.Label11 = New Telerik.WinControls.UI.RadLabel()
        Me.BtnCloseForm = New Telerik.WinControls.UI.RadButton()
        Me.isKitLBL = New Telerik.WinControls.UI.RadLabel()
        Me.CustomerIdLBL = New Telerik.WinControls.UI.RadLabel()
        Me.SaleOrderDetailIdLBL = New Telerik.WinControls.UI.RadLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ProductNameTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.SaleOrderIdTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Button3 = New Telerik.WinControls.UI.RadButton()
        Me.DataGridView2 = New System.Windows.Forms.DataGridView()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox2.SuspendLayout()
        Me.MainTab.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CategoryIdTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmdFormaPago, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnChangeTrackingNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SODateAddTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label13, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SyncBtn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChangeCarrierBtn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChangeStatusChannelBtn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PDFFilenameTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AddPdfLblBtn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SupplierIdTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ShippingStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PaymentNameTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ShippingIdNumberTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnChangeSku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReferenceOrderTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CarrierTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChannelTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SupplierNameTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.QuantityTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackingNumberTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label19, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProductIdTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SellerSkuTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage6.SuspendLayout()
        CType(Me.UnlockBTN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MultiGuiaTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackingLabelUploadButton, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MultiguiaChkBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ForwardLabelsGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnShippmentList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StateCodeLBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label27, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label28, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label29, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label30, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WidthTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LenghtTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeightTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WeightTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtComments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label24, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button10, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtShippingNeighborhood, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label16, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtShippingState, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtShippingPhone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtShippingPostalcode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtShippingCity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtShippingAddress2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtShippingAddress1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtShippingRecipient, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label15, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label21, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label23, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        CType(Me.WarrantyDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox11.SuspendLayout()
        CType(Me.SalesOrdersWarrantysDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WarrantyCategoryIdTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MultiguiaWarrantyQty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MultiguiaWarrantyChBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnGuiasGarantia, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WarrantyTypeLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WarrantyCommentsTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WarrantyDatecreatedTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WarrantyCreatedByTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WarrantyTypeNameTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label60, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label59, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label58, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label17, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnShippmentWarranty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label53, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label54, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label55, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label56, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WarrantyWidthTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WarrantyLengthTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WarrantyHeightTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WarrantyWeightTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnImprimirGarantia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage5.SuspendLayout()
        CType(Me.btnGuiasRetorno, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ShipperCategoryIdTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridViewReturnLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnShippmentReturnList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ShipperStateCodeLBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label20, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label22, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label25, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label42, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ShipperWidthTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ShipperLengthTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ShipperHeightTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ShipperWeightTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label43, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ShipperAddressReferenceTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label44, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ShipperNeighborhoodTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label45, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ShipperStateTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label46, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ShipperPhoneTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ShipperZipCodeTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ShipperCityTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ShipperAddressLine2Txt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ShipperAddressLine1Txt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ShipperNameTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label47, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label48, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label49, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label50, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label51, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label52, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        CType(Me.DataGridViewKit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        CType(Me.BtnAsignarKit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ActionSaleDetailCB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        CType(Me.DataGridViewCart, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox9.SuspendLayout()
        CType(Me.BtnAsignarCarrito, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ActionCartCB, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabReturns.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        CType(Me.DataGridViewReturns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox13.SuspendLayout()
        CType(Me.BtnCrearDev, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage7.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox15.SuspendLayout()
        CType(Me.BtnReFactura, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnAutofactura, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage8.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        CType(Me.DataGridViewMediation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox17.SuspendLayout()
        CType(Me.CreatedByTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateCreatedTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label41, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label40, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AreaSCTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusCSTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnMediaciones, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label39, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RealReasonSCTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label38, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label37, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateClaimClosedTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label36, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DateClaimOpenTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label35, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MediationTagTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label34, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReasonClaimTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label33, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ReasonDetailTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label32, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MediationStatusTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label31, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage9.SuspendLayout()
        Me.GroupBox18.SuspendLayout()
        CType(Me.DataGridViewComments, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox19.SuspendLayout()
        CType(Me.CommentTypeCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtSaleOrderComments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button15, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabMovements.SuspendLayout()
        Me.GroupBox20.SuspendLayout()
        CType(Me.MovementsDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox21.SuspendLayout()
        CType(Me.ProductAvgCostTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label63, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ComisionTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label62, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MovementsBalanceTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label61, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnAsignarGarantia, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.CostTaxExcTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CostTaxIncTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.isCartLBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SaleOrderStatusIdTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SaleOrderStatusNameTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnCloseForm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.isKitLBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CustomerIdLBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SaleOrderDetailIdLBL, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.ProductNameTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SaleOrderIdTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Button3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.MainTab)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 57)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(623, 324)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox2, "Cotizar envios con distintas paqueterias")
        '
        'MainTab
        '
        Me.MainTab.Controls.Add(Me.TabPage1)
        Me.MainTab.Controls.Add(Me.TabPage6)
        Me.MainTab.Controls.Add(Me.TabPage4)
        Me.MainTab.Controls.Add(Me.TabPage5)
        Me.MainTab.Controls.Add(Me.TabPage2)
        Me.MainTab.Controls.Add(Me.TabPage3)
        Me.MainTab.Controls.Add(Me.TabReturns)
        Me.MainTab.Controls.Add(Me.TabPage7)
        Me.MainTab.Controls.Add(Me.TabPage8)
        Me.MainTab.Controls.Add(Me.TabPage9)
        Me.MainTab.Controls.Add(Me.TabMovements)
        Me.MainTab.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainTab.Location = New System.Drawing.Point(3, 18)
        Me.MainTab.Name = "MainTab"
        Me.MainTab.SelectedIndex = 0
        Me.MainTab.Size = New System.Drawing.Size(617, 303)
        Me.MainTab.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox5)
        Me.TabPage1.Controls.Add(Me.GroupBox4)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(609, 277)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Informacion"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.DataGridView1)
        Me.GroupBox5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox5.Location = New System.Drawing.Point(3, 157)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(603, 117)
        Me.GroupBox5.TabIndex = 28
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Estatus Tracking"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(3, 18)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.RowHeadersWidth = 51
        Me.DataGridView1.Size = New System.Drawing.Size(597, 96)
        Me.DataGridView1.TabIndex = 0
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.RadLabel1)
        Me.GroupBox4.Controls.Add(Me.CategoryIdTXT)
        Me.GroupBox4.Controls.Add(Me.cmdFormaPago)
        Me.GroupBox4.Controls.Add(Me.BtnChangeTrackingNumber)
        Me.GroupBox4.Controls.Add(Me.SODateAddTxt)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.Button14)
        Me.GroupBox4.Controls.Add(Me.SyncBtn)
        Me.GroupBox4.Controls.Add(Me.ChangeCarrierBtn)
        Me.GroupBox4.Controls.Add(Me.ChangeStatusChannelBtn)
        Me.GroupBox4.Controls.Add(Me.PDFFilenameTxt)
        Me.GroupBox4.Controls.Add(Me.AddPdfLblBtn)
        Me.GroupBox4.Controls.Add(Me.SupplierIdTxt)
        Me.GroupBox4.Controls.Add(Me.ShippingStatus)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.PaymentNameTxt)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Controls.Add(Me.ShippingIdNumberTxt)
        Me.GroupBox4.Controls.Add(Me.Label3)
        Me.GroupBox4.Controls.Add(Me.BtnChangeSku)
        Me.GroupBox4.Controls.Add(Me.ReferenceOrderTxt)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Controls.Add(Me.CarrierTxt)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.ChannelTxt)
        Me.GroupBox4.Controls.Add(Me.SupplierNameTxt)
        Me.GroupBox4.Controls.Add(Me.QuantityTxt)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.TrackingNumberTxt)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.Label19)
        Me.GroupBox4.Controls.Add(Me.ProductIdTXT)
        Me.GroupBox4.Controls.Add(Me.SellerSkuTxt)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox4.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(603, 154)
        Me.GroupBox4.TabIndex = 27
        Me.GroupBox4.TabStop = False
        '
        'RadLabel1
        '
        Me.RadLabel1.Location = New System.Drawing.Point(498, 75)
        Me.RadLabel1.Name = "RadLabel1"
        Me.RadLabel1.Size = New System.Drawing.Size(38, 18)
        Me.RadLabel1.TabIndex = 33
        Me.RadLabel1.Text = "Cat Id:"
        '
        'CategoryIdTXT
        '
        Me.CategoryIdTXT.Enabled = False
        Me.CategoryIdTXT.Location = New System.Drawing.Point(538, 74)
        Me.CategoryIdTXT.Name = "CategoryIdTXT"
        Me.CategoryIdTXT.ReadOnly = True
        Me.CategoryIdTXT.Size = New System.Drawing.Size(49, 20)
        Me.CategoryIdTXT.TabIndex = 43
        '
        'cmdFormaPago
        '
        Me.cmdFormaPago.Image = My.Resources.Resources.arrow_switch
        Me.cmdFormaPago.Location = New System.Drawing.Point(207, 121)
        Me.cmdFormaPago.Name = "cmdFormaPago"
        Me.cmdFormaPago.Size = New System.Drawing.Size(25, 23)
        Me.cmdFormaPago.TabIndex = 44
        '
        'BtnChangeTrackingNumber
        '
        Me.BtnChangeTrackingNumber.Image = My.Resources.Resources.keyboard
        Me.BtnChangeTrackingNumber.Location = New System.Drawing.Point(468, 74)
        Me.BtnChangeTrackingNumber.Name = "BtnChangeTrackingNumber"
        Me.BtnChangeTrackingNumber.Size = New System.Drawing.Size(26, 20)
        Me.BtnChangeTrackingNumber.TabIndex = 43
        Me.BtnChangeTrackingNumber.Visible = False
        '
        'SODateAddTxt
        '
        Me.SODateAddTxt.Location = New System.Drawing.Point(468, 46)
        Me.SODateAddTxt.Name = "SODateAddTxt"
        Me.SODateAddTxt.ReadOnly = True
        Me.SODateAddTxt.Size = New System.Drawing.Size(121, 20)
        Me.SODateAddTxt.TabIndex = 42
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(422, 49)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(37, 18)
        Me.Label13.TabIndex = 41
        Me.Label13.Text = "Fecha:"
        '
        'Button14
        '
        Me.Button14.Image = My.Resources.Resources.if_Find_132785
        Me.Button14.Location = New System.Drawing.Point(2, 16)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(26, 23)
        Me.Button14.TabIndex = 40
        '
        'SyncBtn
        '
        Me.SyncBtn.Image = My.Resources.Resources.arrow_rotate_clockwise
        Me.SyncBtn.Location = New System.Drawing.Point(468, 123)
        Me.SyncBtn.Name = "SyncBtn"
        Me.SyncBtn.Size = New System.Drawing.Size(57, 20)
        Me.SyncBtn.TabIndex = 39
        Me.SyncBtn.Text = "Sync"
        Me.SyncBtn.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.SyncBtn, "Sincroniza pedido con plataforma")
        '
        'ChangeCarrierBtn
        '
        Me.ChangeCarrierBtn.Location = New System.Drawing.Point(405, 96)
        Me.ChangeCarrierBtn.Name = "ChangeCarrierBtn"
        Me.ChangeCarrierBtn.Size = New System.Drawing.Size(57, 20)
        Me.ChangeCarrierBtn.TabIndex = 38
        Me.ChangeCarrierBtn.Text = "Cambiar"
        '
        'ChangeStatusChannelBtn
        '
        Me.ChangeStatusChannelBtn.Location = New System.Drawing.Point(405, 71)
        Me.ChangeStatusChannelBtn.Name = "ChangeStatusChannelBtn"
        Me.ChangeStatusChannelBtn.Size = New System.Drawing.Size(57, 20)
        Me.ChangeStatusChannelBtn.TabIndex = 37
        Me.ChangeStatusChannelBtn.Text = "Cambiar"
        '
        'PDFFilenameTxt
        '
        Me.PDFFilenameTxt.Location = New System.Drawing.Point(468, 97)
        Me.PDFFilenameTxt.Name = "PDFFilenameTxt"
        Me.PDFFilenameTxt.ReadOnly = True
        Me.PDFFilenameTxt.Size = New System.Drawing.Size(57, 20)
        Me.PDFFilenameTxt.TabIndex = 36
        Me.PDFFilenameTxt.Visible = False
        '
        'AddPdfLblBtn
        '
        Me.AddPdfLblBtn.Image = My.Resources.Resources.plus_16px
        Me.AddPdfLblBtn.Location = New System.Drawing.Point(408, 123)
        Me.AddPdfLblBtn.Name = "AddPdfLblBtn"
        Me.AddPdfLblBtn.Size = New System.Drawing.Size(57, 20)
        Me.AddPdfLblBtn.TabIndex = 35
        Me.AddPdfLblBtn.Text = "PDF"
        Me.AddPdfLblBtn.TextAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.AddPdfLblBtn, "Cargar guia en formato PDF")
        Me.AddPdfLblBtn.Visible = False
        '
        'SupplierIdTxt
        '
        Me.SupplierIdTxt.Location = New System.Drawing.Point(0, 74)
        Me.SupplierIdTxt.Name = "SupplierIdTxt"
        Me.SupplierIdTxt.Size = New System.Drawing.Size(12, 18)
        Me.SupplierIdTxt.TabIndex = 34
        Me.SupplierIdTxt.Text = "0"
        Me.SupplierIdTxt.Visible = False
        '
        'ShippingStatus
        '
        Me.ShippingStatus.Location = New System.Drawing.Point(276, 71)
        Me.ShippingStatus.Name = "ShippingStatus"
        Me.ShippingStatus.ReadOnly = True
        Me.ShippingStatus.Size = New System.Drawing.Size(121, 20)
        Me.ShippingStatus.TabIndex = 33
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(200, 74)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(72, 18)
        Me.Label10.TabIndex = 32
        Me.Label10.Text = "EstatusCanal:"
        '
        'PaymentNameTxt
        '
        Me.PaymentNameTxt.Location = New System.Drawing.Point(77, 123)
        Me.PaymentNameTxt.Name = "PaymentNameTxt"
        Me.PaymentNameTxt.ReadOnly = True
        Me.PaymentNameTxt.Size = New System.Drawing.Size(121, 20)
        Me.PaymentNameTxt.TabIndex = 31
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(7, 127)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(66, 18)
        Me.Label9.TabIndex = 30
        Me.Label9.Text = "FormaPago:"
        '
        'ShippingIdNumberTxt
        '
        Me.ShippingIdNumberTxt.Location = New System.Drawing.Point(468, 20)
        Me.ShippingIdNumberTxt.Name = "ShippingIdNumberTxt"
        Me.ShippingIdNumberTxt.ReadOnly = True
        Me.ShippingIdNumberTxt.Size = New System.Drawing.Size(121, 20)
        Me.ShippingIdNumberTxt.TabIndex = 29
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(402, 23)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 18)
        Me.Label3.TabIndex = 28
        Me.Label3.Text = "ShippingId:"
        '
        'BtnChangeSku
        '
        Me.BtnChangeSku.Location = New System.Drawing.Point(28, 16)
        Me.BtnChangeSku.Name = "BtnChangeSku"
        Me.BtnChangeSku.Size = New System.Drawing.Size(43, 23)
        Me.BtnChangeSku.TabIndex = 27
        Me.BtnChangeSku.Text = "Sku"
        '
        'ReferenceOrderTxt
        '
        Me.ReferenceOrderTxt.Location = New System.Drawing.Point(276, 19)
        Me.ReferenceOrderTxt.Name = "ReferenceOrderTxt"
        Me.ReferenceOrderTxt.ReadOnly = True
        Me.ReferenceOrderTxt.Size = New System.Drawing.Size(121, 20)
        Me.ReferenceOrderTxt.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(204, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "OrdenCanal:"
        '
        'CarrierTxt
        '
        Me.CarrierTxt.Location = New System.Drawing.Point(276, 97)
        Me.CarrierTxt.Name = "CarrierTxt"
        Me.CarrierTxt.ReadOnly = True
        Me.CarrierTxt.Size = New System.Drawing.Size(121, 20)
        Me.CarrierTxt.TabIndex = 9
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(209, 100)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 18)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Paqueteria:"
        '
        'ChannelTxt
        '
        Me.ChannelTxt.Location = New System.Drawing.Point(276, 45)
        Me.ChannelTxt.Name = "ChannelTxt"
        Me.ChannelTxt.ReadOnly = True
        Me.ChannelTxt.Size = New System.Drawing.Size(121, 20)
        Me.ChannelTxt.TabIndex = 8
        '
        'SupplierNameTxt
        '
        Me.SupplierNameTxt.Location = New System.Drawing.Point(77, 71)
        Me.SupplierNameTxt.Name = "SupplierNameTxt"
        Me.SupplierNameTxt.ReadOnly = True
        Me.SupplierNameTxt.Size = New System.Drawing.Size(121, 20)
        Me.SupplierNameTxt.TabIndex = 6
        '
        'QuantityTxt
        '
        Me.QuantityTxt.Location = New System.Drawing.Point(77, 97)
        Me.QuantityTxt.Name = "QuantityTxt"
        Me.QuantityTxt.ReadOnly = True
        Me.QuantityTxt.Size = New System.Drawing.Size(121, 20)
        Me.QuantityTxt.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(238, 126)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(31, 18)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Guia:"
        '
        'TrackingNumberTxt
        '
        Me.TrackingNumberTxt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TrackingNumberTxt.Location = New System.Drawing.Point(276, 123)
        Me.TrackingNumberTxt.Name = "TrackingNumberTxt"
        Me.TrackingNumberTxt.ReadOnly = True
        Me.TrackingNumberTxt.Size = New System.Drawing.Size(121, 20)
        Me.TrackingNumberTxt.TabIndex = 10
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(12, 74)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 18)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "Proveedor:"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(19, 100)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(54, 18)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Cantidad:"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(19, 49)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(52, 18)
        Me.Label19.TabIndex = 18
        Me.Label19.Text = "SellerSku"
        '
        'ProductIdTXT
        '
        Me.ProductIdTXT.Location = New System.Drawing.Point(77, 19)
        Me.ProductIdTXT.Name = "ProductIdTXT"
        Me.ProductIdTXT.ReadOnly = True
        Me.ProductIdTXT.Size = New System.Drawing.Size(121, 20)
        Me.ProductIdTXT.TabIndex = 4
        '
        'SellerSkuTxt
        '
        Me.SellerSkuTxt.Location = New System.Drawing.Point(77, 45)
        Me.SellerSkuTxt.Name = "SellerSkuTxt"
        Me.SellerSkuTxt.ReadOnly = True
        Me.SellerSkuTxt.Size = New System.Drawing.Size(121, 20)
        Me.SellerSkuTxt.TabIndex = 5
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(233, 48)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(36, 18)
        Me.Label8.TabIndex = 15
        Me.Label8.Text = "Canal:"
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.LBLShippingTypeAlert)
        Me.TabPage6.Controls.Add(Me.LBLShippingType)
        Me.TabPage6.Controls.Add(Me.UnlockBTN)
        Me.TabPage6.Controls.Add(Me.MultiGuiaTxt)
        Me.TabPage6.Controls.Add(Me.TrackingLabelUploadButton)
        Me.TabPage6.Controls.Add(Me.MultiguiaChkBox)
        Me.TabPage6.Controls.Add(Me.ForwardLabelsGridView)
        Me.TabPage6.Controls.Add(Me.BtnShippmentList)
        Me.TabPage6.Controls.Add(Me.StateCodeLBL)
        Me.TabPage6.Controls.Add(Me.Label27)
        Me.TabPage6.Controls.Add(Me.Label28)
        Me.TabPage6.Controls.Add(Me.Label29)
        Me.TabPage6.Controls.Add(Me.Label30)
        Me.TabPage6.Controls.Add(Me.WidthTXT)
        Me.TabPage6.Controls.Add(Me.LenghtTXT)
        Me.TabPage6.Controls.Add(Me.HeightTXT)
        Me.TabPage6.Controls.Add(Me.WeightTXT)
        Me.TabPage6.Controls.Add(Me.Label26)
        Me.TabPage6.Controls.Add(Me.TxtComments)
        Me.TabPage6.Controls.Add(Me.Label24)
        Me.TabPage6.Controls.Add(Me.Button10)
        Me.TabPage6.Controls.Add(Me.TxtShippingNeighborhood)
        Me.TabPage6.Controls.Add(Me.Label16)
        Me.TabPage6.Controls.Add(Me.TxtShippingState)
        Me.TabPage6.Controls.Add(Me.Label2)
        Me.TabPage6.Controls.Add(Me.TxtShippingPhone)
        Me.TabPage6.Controls.Add(Me.TxtShippingPostalcode)
        Me.TabPage6.Controls.Add(Me.TxtShippingCity)
        Me.TabPage6.Controls.Add(Me.TxtShippingAddress2)
        Me.TabPage6.Controls.Add(Me.TxtShippingAddress1)
        Me.TabPage6.Controls.Add(Me.TxtShippingRecipient)
        Me.TabPage6.Controls.Add(Me.Label12)
        Me.TabPage6.Controls.Add(Me.Label14)
        Me.TabPage6.Controls.Add(Me.Label15)
        Me.TabPage6.Controls.Add(Me.Label18)
        Me.TabPage6.Controls.Add(Me.Label21)
        Me.TabPage6.Controls.Add(Me.Label23)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(609, 277)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "Info.Envio"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'LBLShippingTypeAlert
        '
        Me.LBLShippingTypeAlert.AutoSize = True
        Me.LBLShippingTypeAlert.ForeColor = System.Drawing.Color.Red
        Me.LBLShippingTypeAlert.Location = New System.Drawing.Point(257, 123)
        Me.LBLShippingTypeAlert.Name = "LBLShippingTypeAlert"
        Me.LBLShippingTypeAlert.Size = New System.Drawing.Size(300, 13)
        Me.LBLShippingTypeAlert.TabIndex = 66
        Me.LBLShippingTypeAlert.Text = "No se puede crear guia porque es gestionada por el MKP"
        Me.LBLShippingTypeAlert.Visible = False
        '
        'LBLShippingType
        '
        Me.LBLShippingType.AutoSize = True
        Me.LBLShippingType.Location = New System.Drawing.Point(562, 123)
        Me.LBLShippingType.Name = "LBLShippingType"
        Me.LBLShippingType.Size = New System.Drawing.Size(13, 13)
        Me.LBLShippingType.TabIndex = 65
        Me.LBLShippingType.Text = "0"
        Me.LBLShippingType.Visible = False
        '
        'UnlockBTN
        '
        Me.UnlockBTN.Image = My.Resources.Resources.lock_open
        Me.UnlockBTN.Location = New System.Drawing.Point(510, 138)
        Me.UnlockBTN.Name = "UnlockBTN"
        Me.UnlockBTN.Size = New System.Drawing.Size(25, 26)
        Me.UnlockBTN.TabIndex = 64
        '
        'MultiGuiaTxt
        '
        Me.MultiGuiaTxt.Location = New System.Drawing.Point(86, 141)
        Me.MultiGuiaTxt.Name = "MultiGuiaTxt"
        Me.MultiGuiaTxt.Size = New System.Drawing.Size(22, 20)
        Me.MultiGuiaTxt.TabIndex = 63
        '
        'TrackingLabelUploadButton
        '
        Me.TrackingLabelUploadButton.Image = My.Resources.Resources.page_add
        Me.TrackingLabelUploadButton.Location = New System.Drawing.Point(114, 139)
        Me.TrackingLabelUploadButton.Name = "TrackingLabelUploadButton"
        Me.TrackingLabelUploadButton.Size = New System.Drawing.Size(30, 23)
        Me.TrackingLabelUploadButton.TabIndex = 62
        '
        'MultiguiaChkBox
        '
        Me.MultiguiaChkBox.Location = New System.Drawing.Point(7, 145)
        Me.MultiguiaChkBox.Name = "MultiguiaChkBox"
        Me.MultiguiaChkBox.Size = New System.Drawing.Size(68, 18)
        Me.MultiguiaChkBox.TabIndex = 61
        Me.MultiguiaChkBox.Text = "Multiguia"
        '
        'ForwardLabelsGridView
        '
        Me.ForwardLabelsGridView.AllowUserToAddRows = False
        Me.ForwardLabelsGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ForwardLabelsGridView.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ForwardLabelsGridView.Location = New System.Drawing.Point(0, 168)
        Me.ForwardLabelsGridView.Name = "ForwardLabelsGridView"
        Me.ForwardLabelsGridView.ReadOnly = True
        Me.ForwardLabelsGridView.RowHeadersWidth = 51
        Me.ForwardLabelsGridView.Size = New System.Drawing.Size(609, 109)
        Me.ForwardLabelsGridView.TabIndex = 59
        '
        'BtnShippmentList
        '
        Me.BtnShippmentList.Image = My.Resources.Resources.lorry
        Me.BtnShippmentList.Location = New System.Drawing.Point(472, 141)
        Me.BtnShippmentList.Name = "BtnShippmentList"
        Me.BtnShippmentList.Size = New System.Drawing.Size(31, 23)
        Me.BtnShippmentList.TabIndex = 58
        '
        'StateCodeLBL
        '
        Me.StateCodeLBL.Location = New System.Drawing.Point(546, 16)
        Me.StateCodeLBL.Name = "StateCodeLBL"
        Me.StateCodeLBL.Size = New System.Drawing.Size(45, 18)
        Me.StateCodeLBL.TabIndex = 57
        Me.StateCodeLBL.Text = "Label31"
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(229, 146)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(41, 18)
        Me.Label27.TabIndex = 56
        Me.Label27.Text = "Ancho:"
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(147, 146)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(37, 18)
        Me.Label28.TabIndex = 55
        Me.Label28.Text = "Largo:"
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(316, 146)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(29, 18)
        Me.Label29.TabIndex = 54
        Me.Label29.Text = "Alto:"
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(390, 146)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(32, 18)
        Me.Label30.TabIndex = 53
        Me.Label30.Text = "Peso:"
        '
        'WidthTXT
        '
        Me.WidthTXT.Location = New System.Drawing.Point(272, 143)
        Me.WidthTXT.Name = "WidthTXT"
        Me.WidthTXT.Size = New System.Drawing.Size(43, 20)
        Me.WidthTXT.TabIndex = 10
        '
        'LenghtTXT
        '
        Me.LenghtTXT.Enabled = False
        Me.LenghtTXT.Location = New System.Drawing.Point(186, 143)
        Me.LenghtTXT.Name = "LenghtTXT"
        Me.LenghtTXT.Size = New System.Drawing.Size(43, 20)
        Me.LenghtTXT.TabIndex = 9
        '
        'HeightTXT
        '
        Me.HeightTXT.Location = New System.Drawing.Point(347, 143)
        Me.HeightTXT.Name = "HeightTXT"
        Me.HeightTXT.Size = New System.Drawing.Size(43, 20)
        Me.HeightTXT.TabIndex = 11
        '
        'WeightTXT
        '
        Me.WeightTXT.Location = New System.Drawing.Point(423, 143)
        Me.WeightTXT.Name = "WeightTXT"
        Me.WeightTXT.Size = New System.Drawing.Size(43, 20)
        Me.WeightTXT.TabIndex = 12
        '
        'Label26
        '
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(3, 120)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(109, 23)
        Me.Label26.TabIndex = 46
        Me.Label26.Text = "Dimensiones"
        '
        'TxtComments
        '
        Me.TxtComments.Location = New System.Drawing.Point(447, 35)
        Me.TxtComments.Multiline = True
        Me.TxtComments.Name = "TxtComments"
        Me.TxtComments.RootElement.StretchVertically = True
        Me.TxtComments.Size = New System.Drawing.Size(144, 78)
        Me.TxtComments.TabIndex = 4
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(444, 19)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(72, 18)
        Me.Label24.TabIndex = 45
        Me.Label24.Text = "Comentarios:"
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(541, 140)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(62, 23)
        Me.Button10.TabIndex = 13
        Me.Button10.Text = "Guardar"
        '
        'TxtShippingNeighborhood
        '
        Me.TxtShippingNeighborhood.Location = New System.Drawing.Point(294, 67)
        Me.TxtShippingNeighborhood.Name = "TxtShippingNeighborhood"
        Me.TxtShippingNeighborhood.Size = New System.Drawing.Size(144, 20)
        Me.TxtShippingNeighborhood.TabIndex = 7
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(243, 70)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(47, 18)
        Me.Label16.TabIndex = 42
        Me.Label16.Text = "Colonia:"
        '
        'TxtShippingState
        '
        Me.TxtShippingState.Location = New System.Drawing.Point(294, 42)
        Me.TxtShippingState.Name = "TxtShippingState"
        Me.TxtShippingState.ReadOnly = True
        Me.TxtShippingState.Size = New System.Drawing.Size(144, 20)
        Me.TxtShippingState.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(245, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 18)
        Me.Label2.TabIndex = 41
        Me.Label2.Text = "Estado:"
        '
        'TxtShippingPhone
        '
        Me.TxtShippingPhone.Location = New System.Drawing.Point(294, 93)
        Me.TxtShippingPhone.Name = "TxtShippingPhone"
        Me.TxtShippingPhone.Size = New System.Drawing.Size(144, 20)
        Me.TxtShippingPhone.TabIndex = 8
        '
        'TxtShippingPostalcode
        '
        Me.TxtShippingPostalcode.Location = New System.Drawing.Point(86, 93)
        Me.TxtShippingPostalcode.Name = "TxtShippingPostalcode"
        Me.TxtShippingPostalcode.Size = New System.Drawing.Size(144, 20)
        Me.TxtShippingPostalcode.TabIndex = 3
        '
        'TxtShippingCity
        '
        Me.TxtShippingCity.Location = New System.Drawing.Point(294, 16)
        Me.TxtShippingCity.Name = "TxtShippingCity"
        Me.TxtShippingCity.ReadOnly = True
        Me.TxtShippingCity.Size = New System.Drawing.Size(144, 20)
        Me.TxtShippingCity.TabIndex = 5
        '
        'TxtShippingAddress2
        '
        Me.TxtShippingAddress2.Location = New System.Drawing.Point(86, 67)
        Me.TxtShippingAddress2.Name = "TxtShippingAddress2"
        Me.TxtShippingAddress2.Size = New System.Drawing.Size(144, 20)
        Me.TxtShippingAddress2.TabIndex = 2
        '
        'TxtShippingAddress1
        '
        Me.TxtShippingAddress1.Location = New System.Drawing.Point(86, 42)
        Me.TxtShippingAddress1.Name = "TxtShippingAddress1"
        Me.TxtShippingAddress1.Size = New System.Drawing.Size(144, 20)
        Me.TxtShippingAddress1.TabIndex = 1
        '
        'TxtShippingRecipient
        '
        Me.TxtShippingRecipient.Location = New System.Drawing.Point(86, 16)
        Me.TxtShippingRecipient.Name = "TxtShippingRecipient"
        Me.TxtShippingRecipient.Size = New System.Drawing.Size(144, 20)
        Me.TxtShippingRecipient.TabIndex = 0
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(260, 96)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(26, 18)
        Me.Label12.TabIndex = 39
        Me.Label12.Text = "Tel.:"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(8, 96)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(75, 18)
        Me.Label14.TabIndex = 38
        Me.Label14.Text = "CódigoPostal:"
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(14, 19)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(69, 18)
        Me.Label15.TabIndex = 34
        Me.Label15.Text = "Destinatario:"
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(245, 19)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(44, 18)
        Me.Label18.TabIndex = 37
        Me.Label18.Text = "Ciudad:"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(47, 45)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(33, 18)
        Me.Label21.TabIndex = 35
        Me.Label21.Text = "Calle:"
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(16, 70)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(67, 18)
        Me.Label23.TabIndex = 36
        Me.Label23.Text = "No. Exterior:"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.GroupBox10)
        Me.TabPage4.Controls.Add(Me.GroupBox11)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(609, 277)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Garantia"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.WarrantyDataGridView)
        Me.GroupBox10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox10.Location = New System.Drawing.Point(0, 132)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(609, 145)
        Me.GroupBox10.TabIndex = 7
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "Items: 0"
        '
        'WarrantyDataGridView
        '
        Me.WarrantyDataGridView.AllowUserToAddRows = False
        Me.WarrantyDataGridView.AllowUserToDeleteRows = False
        Me.WarrantyDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.WarrantyDataGridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WarrantyDataGridView.Location = New System.Drawing.Point(3, 18)
        Me.WarrantyDataGridView.Name = "WarrantyDataGridView"
        Me.WarrantyDataGridView.ReadOnly = True
        Me.WarrantyDataGridView.RowHeadersWidth = 51
        Me.WarrantyDataGridView.Size = New System.Drawing.Size(603, 124)
        Me.WarrantyDataGridView.TabIndex = 0
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.SalesOrdersWarrantysDataGridView)
        Me.GroupBox11.Controls.Add(Me.RadLabel3)
        Me.GroupBox11.Controls.Add(Me.WarrantyCategoryIdTXT)
        Me.GroupBox11.Controls.Add(Me.MultiguiaWarrantyQty)
        Me.GroupBox11.Controls.Add(Me.MultiguiaWarrantyChBox)
        Me.GroupBox11.Controls.Add(Me.BtnGuiasGarantia)
        Me.GroupBox11.Controls.Add(Me.WarrantyTypeLbl)
        Me.GroupBox11.Controls.Add(Me.WarrantyCommentsTxt)
        Me.GroupBox11.Controls.Add(Me.WarrantyDatecreatedTxt)
        Me.GroupBox11.Controls.Add(Me.WarrantyCreatedByTxt)
        Me.GroupBox11.Controls.Add(Me.WarrantyTypeNameTxt)
        Me.GroupBox11.Controls.Add(Me.Label60)
        Me.GroupBox11.Controls.Add(Me.Label59)
        Me.GroupBox11.Controls.Add(Me.Label58)
        Me.GroupBox11.Controls.Add(Me.Label17)
        Me.GroupBox11.Controls.Add(Me.BtnShippmentWarranty)
        Me.GroupBox11.Controls.Add(Me.Label53)
        Me.GroupBox11.Controls.Add(Me.Label54)
        Me.GroupBox11.Controls.Add(Me.Label55)
        Me.GroupBox11.Controls.Add(Me.Label56)
        Me.GroupBox11.Controls.Add(Me.WarrantyWidthTxt)
        Me.GroupBox11.Controls.Add(Me.WarrantyLengthTxt)
        Me.GroupBox11.Controls.Add(Me.WarrantyHeightTxt)
        Me.GroupBox11.Controls.Add(Me.WarrantyWeightTxt)
        Me.GroupBox11.Controls.Add(Me.BtnImprimirGarantia)
        Me.GroupBox11.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox11.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox11.Name = "GroupBox11"
        Me.GroupBox11.Size = New System.Drawing.Size(609, 132)
        Me.GroupBox11.TabIndex = 6
        Me.GroupBox11.TabStop = False
        '
        'SalesOrdersWarrantysDataGridView
        '
        Me.SalesOrdersWarrantysDataGridView.AllowUserToAddRows = False
        Me.SalesOrdersWarrantysDataGridView.AllowUserToDeleteRows = False
        Me.SalesOrdersWarrantysDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.SalesOrdersWarrantysDataGridView.Location = New System.Drawing.Point(446, 15)
        Me.SalesOrdersWarrantysDataGridView.Name = "SalesOrdersWarrantysDataGridView"
        Me.SalesOrdersWarrantysDataGridView.ReadOnly = True
        Me.SalesOrdersWarrantysDataGridView.RowHeadersWidth = 51
        Me.SalesOrdersWarrantysDataGridView.Size = New System.Drawing.Size(156, 70)
        Me.SalesOrdersWarrantysDataGridView.TabIndex = 102
        '
        'RadLabel3
        '
        Me.RadLabel3.Location = New System.Drawing.Point(239, 63)
        Me.RadLabel3.Name = "RadLabel3"
        Me.RadLabel3.Size = New System.Drawing.Size(38, 18)
        Me.RadLabel3.TabIndex = 100
        Me.RadLabel3.Text = "Cat Id:"
        '
        'WarrantyCategoryIdTXT
        '
        Me.WarrantyCategoryIdTXT.Enabled = False
        Me.WarrantyCategoryIdTXT.Location = New System.Drawing.Point(281, 62)
        Me.WarrantyCategoryIdTXT.Name = "WarrantyCategoryIdTXT"
        Me.WarrantyCategoryIdTXT.ReadOnly = True
        Me.WarrantyCategoryIdTXT.Size = New System.Drawing.Size(49, 20)
        Me.WarrantyCategoryIdTXT.TabIndex = 101
        '
        'MultiguiaWarrantyQty
        '
        Me.MultiguiaWarrantyQty.Location = New System.Drawing.Point(93, 98)
        Me.MultiguiaWarrantyQty.Name = "MultiguiaWarrantyQty"
        Me.MultiguiaWarrantyQty.Size = New System.Drawing.Size(22, 20)
        Me.MultiguiaWarrantyQty.TabIndex = 99
        '
        'MultiguiaWarrantyChBox
        '
        Me.MultiguiaWarrantyChBox.Location = New System.Drawing.Point(14, 100)
        Me.MultiguiaWarrantyChBox.Name = "MultiguiaWarrantyChBox"
        Me.MultiguiaWarrantyChBox.Size = New System.Drawing.Size(68, 18)
        Me.MultiguiaWarrantyChBox.TabIndex = 98
        Me.MultiguiaWarrantyChBox.Text = "Multiguia"
        '
        'BtnGuiasGarantia
        '
        Me.BtnGuiasGarantia.Image = My.Resources.Resources.page_add
        Me.BtnGuiasGarantia.Location = New System.Drawing.Point(573, 96)
        Me.BtnGuiasGarantia.Name = "BtnGuiasGarantia"
        Me.BtnGuiasGarantia.Size = New System.Drawing.Size(30, 23)
        Me.BtnGuiasGarantia.TabIndex = 97
        '
        'WarrantyTypeLbl
        '
        Me.WarrantyTypeLbl.Location = New System.Drawing.Point(242, 15)
        Me.WarrantyTypeLbl.Name = "WarrantyTypeLbl"
        Me.WarrantyTypeLbl.Size = New System.Drawing.Size(12, 18)
        Me.WarrantyTypeLbl.TabIndex = 96
        Me.WarrantyTypeLbl.Text = "0"
        Me.WarrantyTypeLbl.Visible = False
        '
        'WarrantyCommentsTxt
        '
        Me.WarrantyCommentsTxt.Location = New System.Drawing.Point(338, 15)
        Me.WarrantyCommentsTxt.Multiline = True
        Me.WarrantyCommentsTxt.Name = "WarrantyCommentsTxt"
        Me.WarrantyCommentsTxt.ReadOnly = True
        Me.WarrantyCommentsTxt.RootElement.StretchVertically = True
        Me.WarrantyCommentsTxt.Size = New System.Drawing.Size(101, 72)
        Me.WarrantyCommentsTxt.TabIndex = 95
        '
        'WarrantyDatecreatedTxt
        '
        Me.WarrantyDatecreatedTxt.Location = New System.Drawing.Point(101, 65)
        Me.WarrantyDatecreatedTxt.Name = "WarrantyDatecreatedTxt"
        Me.WarrantyDatecreatedTxt.ReadOnly = True
        Me.WarrantyDatecreatedTxt.Size = New System.Drawing.Size(135, 20)
        Me.WarrantyDatecreatedTxt.TabIndex = 94
        '
        'WarrantyCreatedByTxt
        '
        Me.WarrantyCreatedByTxt.Location = New System.Drawing.Point(101, 39)
        Me.WarrantyCreatedByTxt.Name = "WarrantyCreatedByTxt"
        Me.WarrantyCreatedByTxt.ReadOnly = True
        Me.WarrantyCreatedByTxt.Size = New System.Drawing.Size(135, 20)
        Me.WarrantyCreatedByTxt.TabIndex = 93
        '
        'WarrantyTypeNameTxt
        '
        Me.WarrantyTypeNameTxt.Location = New System.Drawing.Point(101, 13)
        Me.WarrantyTypeNameTxt.Name = "WarrantyTypeNameTxt"
        Me.WarrantyTypeNameTxt.ReadOnly = True
        Me.WarrantyTypeNameTxt.Size = New System.Drawing.Size(135, 20)
        Me.WarrantyTypeNameTxt.TabIndex = 92
        '
        'Label60
        '
        Me.Label60.Location = New System.Drawing.Point(11, 68)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(84, 18)
        Me.Label60.TabIndex = 91
        Me.Label60.Text = "Fecha Creacion:"
        '
        'Label59
        '
        Me.Label59.Location = New System.Drawing.Point(264, 18)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(72, 18)
        Me.Label59.TabIndex = 90
        Me.Label59.Text = "Comentarios:"
        '
        'Label58
        '
        Me.Label58.Location = New System.Drawing.Point(33, 42)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(64, 18)
        Me.Label58.TabIndex = 89
        Me.Label58.Text = "Creada por:"
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(6, 16)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(91, 18)
        Me.Label17.TabIndex = 88
        Me.Label17.Text = "Tipo de Garantia:"
        '
        'BtnShippmentWarranty
        '
        Me.BtnShippmentWarranty.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BtnShippmentWarranty.Image = My.Resources.Resources.lorry
        Me.BtnShippmentWarranty.Location = New System.Drawing.Point(533, 96)
        Me.BtnShippmentWarranty.Name = "BtnShippmentWarranty"
        Me.BtnShippmentWarranty.Size = New System.Drawing.Size(31, 23)
        Me.BtnShippmentWarranty.TabIndex = 87
        '
        'Label53
        '
        Me.Label53.Location = New System.Drawing.Point(269, 101)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(41, 18)
        Me.Label53.TabIndex = 85
        Me.Label53.Text = "Ancho:"
        '
        'Label54
        '
        Me.Label54.Location = New System.Drawing.Point(180, 101)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(37, 18)
        Me.Label54.TabIndex = 84
        Me.Label54.Text = "Largo:"
        '
        'Label55
        '
        Me.Label55.Location = New System.Drawing.Point(361, 101)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(29, 18)
        Me.Label55.TabIndex = 83
        Me.Label55.Text = "Alto:"
        '
        'Label56
        '
        Me.Label56.Location = New System.Drawing.Point(444, 101)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(32, 18)
        Me.Label56.TabIndex = 82
        Me.Label56.Text = "Peso:"
        '
        'WarrantyWidthTxt
        '
        Me.WarrantyWidthTxt.Location = New System.Drawing.Point(312, 98)
        Me.WarrantyWidthTxt.Name = "WarrantyWidthTxt"
        Me.WarrantyWidthTxt.Size = New System.Drawing.Size(43, 20)
        Me.WarrantyWidthTxt.TabIndex = 69
        '
        'WarrantyLengthTxt
        '
        Me.WarrantyLengthTxt.Location = New System.Drawing.Point(220, 98)
        Me.WarrantyLengthTxt.Name = "WarrantyLengthTxt"
        Me.WarrantyLengthTxt.Size = New System.Drawing.Size(43, 20)
        Me.WarrantyLengthTxt.TabIndex = 68
        '
        'WarrantyHeightTxt
        '
        Me.WarrantyHeightTxt.Location = New System.Drawing.Point(395, 98)
        Me.WarrantyHeightTxt.Name = "WarrantyHeightTxt"
        Me.WarrantyHeightTxt.Size = New System.Drawing.Size(43, 20)
        Me.WarrantyHeightTxt.TabIndex = 70
        '
        'WarrantyWeightTxt
        '
        Me.WarrantyWeightTxt.Location = New System.Drawing.Point(484, 98)
        Me.WarrantyWeightTxt.Name = "WarrantyWeightTxt"
        Me.WarrantyWeightTxt.Size = New System.Drawing.Size(43, 20)
        Me.WarrantyWeightTxt.TabIndex = 71
        '
        'BtnImprimirGarantia
        '
        Me.BtnImprimirGarantia.Image = My.Resources.Resources.disk
        Me.BtnImprimirGarantia.Location = New System.Drawing.Point(132, 95)
        Me.BtnImprimirGarantia.Name = "BtnImprimirGarantia"
        Me.BtnImprimirGarantia.Size = New System.Drawing.Size(30, 23)
        Me.BtnImprimirGarantia.TabIndex = 0
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.btnGuiasRetorno)
        Me.TabPage5.Controls.Add(Me.RadLabel2)
        Me.TabPage5.Controls.Add(Me.ShipperCategoryIdTXT)
        Me.TabPage5.Controls.Add(Me.DataGridViewReturnLabel)
        Me.TabPage5.Controls.Add(Me.BtnShippmentReturnList)
        Me.TabPage5.Controls.Add(Me.ShipperStateCodeLBL)
        Me.TabPage5.Controls.Add(Me.Label20)
        Me.TabPage5.Controls.Add(Me.Label22)
        Me.TabPage5.Controls.Add(Me.Label25)
        Me.TabPage5.Controls.Add(Me.Label42)
        Me.TabPage5.Controls.Add(Me.ShipperWidthTxt)
        Me.TabPage5.Controls.Add(Me.ShipperLengthTxt)
        Me.TabPage5.Controls.Add(Me.ShipperHeightTxt)
        Me.TabPage5.Controls.Add(Me.ShipperWeightTxt)
        Me.TabPage5.Controls.Add(Me.Label43)
        Me.TabPage5.Controls.Add(Me.ShipperAddressReferenceTxt)
        Me.TabPage5.Controls.Add(Me.Label44)
        Me.TabPage5.Controls.Add(Me.ShipperNeighborhoodTxt)
        Me.TabPage5.Controls.Add(Me.Label45)
        Me.TabPage5.Controls.Add(Me.ShipperStateTxt)
        Me.TabPage5.Controls.Add(Me.Label46)
        Me.TabPage5.Controls.Add(Me.ShipperPhoneTxt)
        Me.TabPage5.Controls.Add(Me.ShipperZipCodeTxt)
        Me.TabPage5.Controls.Add(Me.ShipperCityTxt)
        Me.TabPage5.Controls.Add(Me.ShipperAddressLine2Txt)
        Me.TabPage5.Controls.Add(Me.ShipperAddressLine1Txt)
        Me.TabPage5.Controls.Add(Me.ShipperNameTxt)
        Me.TabPage5.Controls.Add(Me.Label47)
        Me.TabPage5.Controls.Add(Me.Label48)
        Me.TabPage5.Controls.Add(Me.Label49)
        Me.TabPage5.Controls.Add(Me.Label50)
        Me.TabPage5.Controls.Add(Me.Label51)
        Me.TabPage5.Controls.Add(Me.Label52)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(609, 279)
        Me.TabPage5.TabIndex = 9
        Me.TabPage5.Text = "Guia Retorno"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'btnGuiasRetorno
        '
        Me.btnGuiasRetorno.Image = My.Resources.Resources.page_add
        Me.btnGuiasRetorno.Location = New System.Drawing.Point(528, 138)
        Me.btnGuiasRetorno.Name = "btnGuiasRetorno"
        Me.btnGuiasRetorno.Size = New System.Drawing.Size(30, 23)
        Me.btnGuiasRetorno.TabIndex = 98
        '
        'RadLabel2
        '
        Me.RadLabel2.Location = New System.Drawing.Point(43, 120)
        Me.RadLabel2.Name = "RadLabel2"
        Me.RadLabel2.Size = New System.Drawing.Size(38, 18)
        Me.RadLabel2.TabIndex = 92
        Me.RadLabel2.Text = "Cat Id:"
        '
        'ShipperCategoryIdTXT
        '
        Me.ShipperCategoryIdTXT.Enabled = False
        Me.ShipperCategoryIdTXT.Location = New System.Drawing.Point(85, 119)
        Me.ShipperCategoryIdTXT.Name = "ShipperCategoryIdTXT"
        Me.ShipperCategoryIdTXT.ReadOnly = True
        Me.ShipperCategoryIdTXT.Size = New System.Drawing.Size(49, 20)
        Me.ShipperCategoryIdTXT.TabIndex = 93
        '
        'DataGridViewReturnLabel
        '
        Me.DataGridViewReturnLabel.AllowUserToAddRows = False
        Me.DataGridViewReturnLabel.AllowUserToDeleteRows = False
        Me.DataGridViewReturnLabel.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewReturnLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.DataGridViewReturnLabel.Location = New System.Drawing.Point(0, 170)
        Me.DataGridViewReturnLabel.Name = "DataGridViewReturnLabel"
        Me.DataGridViewReturnLabel.ReadOnly = True
        Me.DataGridViewReturnLabel.RowHeadersWidth = 51
        Me.DataGridViewReturnLabel.Size = New System.Drawing.Size(609, 109)
        Me.DataGridViewReturnLabel.TabIndex = 91
        '
        'BtnShippmentReturnList
        '
        Me.BtnShippmentReturnList.Image = My.Resources.Resources.lorry
        Me.BtnShippmentReturnList.Location = New System.Drawing.Point(465, 139)
        Me.BtnShippmentReturnList.Name = "BtnShippmentReturnList"
        Me.BtnShippmentReturnList.Size = New System.Drawing.Size(31, 23)
        Me.BtnShippmentReturnList.TabIndex = 88
        '
        'ShipperStateCodeLBL
        '
        Me.ShipperStateCodeLBL.Location = New System.Drawing.Point(545, 19)
        Me.ShipperStateCodeLBL.Name = "ShipperStateCodeLBL"
        Me.ShipperStateCodeLBL.Size = New System.Drawing.Size(45, 18)
        Me.ShipperStateCodeLBL.TabIndex = 87
        Me.ShipperStateCodeLBL.Text = "Label31"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(194, 144)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(41, 18)
        Me.Label20.TabIndex = 86
        Me.Label20.Text = "Ancho:"
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(109, 144)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(37, 18)
        Me.Label22.TabIndex = 85
        Me.Label22.Text = "Largo:"
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(283, 144)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(29, 18)
        Me.Label25.TabIndex = 84
        Me.Label25.Text = "Alto:"
        '
        'Label42
        '
        Me.Label42.Location = New System.Drawing.Point(363, 144)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(32, 18)
        Me.Label42.TabIndex = 83
        Me.Label42.Text = "Peso:"
        '
        'ShipperWidthTxt
        '
        Me.ShipperWidthTxt.Location = New System.Drawing.Point(237, 141)
        Me.ShipperWidthTxt.Name = "ShipperWidthTxt"
        Me.ShipperWidthTxt.Size = New System.Drawing.Size(43, 20)
        Me.ShipperWidthTxt.TabIndex = 69
        '
        'ShipperLengthTxt
        '
        Me.ShipperLengthTxt.Location = New System.Drawing.Point(148, 141)
        Me.ShipperLengthTxt.Name = "ShipperLengthTxt"
        Me.ShipperLengthTxt.Size = New System.Drawing.Size(43, 20)
        Me.ShipperLengthTxt.TabIndex = 68
        '
        'ShipperHeightTxt
        '
        Me.ShipperHeightTxt.Location = New System.Drawing.Point(317, 141)
        Me.ShipperHeightTxt.Name = "ShipperHeightTxt"
        Me.ShipperHeightTxt.Size = New System.Drawing.Size(43, 20)
        Me.ShipperHeightTxt.TabIndex = 70
        '
        'ShipperWeightTxt
        '
        Me.ShipperWeightTxt.Location = New System.Drawing.Point(403, 141)
        Me.ShipperWeightTxt.Name = "ShipperWeightTxt"
        Me.ShipperWeightTxt.Size = New System.Drawing.Size(43, 20)
        Me.ShipperWeightTxt.TabIndex = 71
        '
        'Label43
        '
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label43.Location = New System.Drawing.Point(6, 141)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(96, 19)
        Me.Label43.TabIndex = 82
        Me.Label43.Text = "Dimensiones:"
        '
        'ShipperAddressReferenceTxt
        '
        Me.ShipperAddressReferenceTxt.Location = New System.Drawing.Point(446, 35)
        Me.ShipperAddressReferenceTxt.Multiline = True
        Me.ShipperAddressReferenceTxt.Name = "ShipperAddressReferenceTxt"
        Me.ShipperAddressReferenceTxt.RootElement.StretchVertically = True
        Me.ShipperAddressReferenceTxt.Size = New System.Drawing.Size(144, 78)
        Me.ShipperAddressReferenceTxt.TabIndex = 63
        '
        'Label44
        '
        Me.Label44.Location = New System.Drawing.Point(443, 19)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(72, 18)
        Me.Label44.TabIndex = 81
        Me.Label44.Text = "Comentarios:"
        '
        'ShipperNeighborhoodTxt
        '
        Me.ShipperNeighborhoodTxt.Location = New System.Drawing.Point(293, 67)
        Me.ShipperNeighborhoodTxt.Name = "ShipperNeighborhoodTxt"
        Me.ShipperNeighborhoodTxt.Size = New System.Drawing.Size(144, 20)
        Me.ShipperNeighborhoodTxt.TabIndex = 66
        '
        'Label45
        '
        Me.Label45.Location = New System.Drawing.Point(242, 70)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(47, 18)
        Me.Label45.TabIndex = 80
        Me.Label45.Text = "Colonia:"
        '
        'ShipperStateTxt
        '
        Me.ShipperStateTxt.Location = New System.Drawing.Point(293, 42)
        Me.ShipperStateTxt.Name = "ShipperStateTxt"
        Me.ShipperStateTxt.ReadOnly = True
        Me.ShipperStateTxt.Size = New System.Drawing.Size(144, 20)
        Me.ShipperStateTxt.TabIndex = 65
        '
        'Label46
        '
        Me.Label46.Location = New System.Drawing.Point(244, 45)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(42, 18)
        Me.Label46.TabIndex = 79
        Me.Label46.Text = "Estado:"
        '
        'ShipperPhoneTxt
        '
        Me.ShipperPhoneTxt.Location = New System.Drawing.Point(293, 93)
        Me.ShipperPhoneTxt.Name = "ShipperPhoneTxt"
        Me.ShipperPhoneTxt.Size = New System.Drawing.Size(144, 20)
        Me.ShipperPhoneTxt.TabIndex = 67
        '
        'ShipperZipCodeTxt
        '
        Me.ShipperZipCodeTxt.Location = New System.Drawing.Point(85, 93)
        Me.ShipperZipCodeTxt.Name = "ShipperZipCodeTxt"
        Me.ShipperZipCodeTxt.Size = New System.Drawing.Size(144, 20)
        Me.ShipperZipCodeTxt.TabIndex = 62
        '
        'ShipperCityTxt
        '
        Me.ShipperCityTxt.Location = New System.Drawing.Point(293, 16)
        Me.ShipperCityTxt.Name = "ShipperCityTxt"
        Me.ShipperCityTxt.ReadOnly = True
        Me.ShipperCityTxt.Size = New System.Drawing.Size(144, 20)
        Me.ShipperCityTxt.TabIndex = 64
        '
        'ShipperAddressLine2Txt
        '
        Me.ShipperAddressLine2Txt.Location = New System.Drawing.Point(85, 67)
        Me.ShipperAddressLine2Txt.Name = "ShipperAddressLine2Txt"
        Me.ShipperAddressLine2Txt.Size = New System.Drawing.Size(144, 20)
        Me.ShipperAddressLine2Txt.TabIndex = 61
        '
        'ShipperAddressLine1Txt
        '
        Me.ShipperAddressLine1Txt.Location = New System.Drawing.Point(85, 42)
        Me.ShipperAddressLine1Txt.Name = "ShipperAddressLine1Txt"
        Me.ShipperAddressLine1Txt.Size = New System.Drawing.Size(144, 20)
        Me.ShipperAddressLine1Txt.TabIndex = 60
        '
        'ShipperNameTxt
        '
        Me.ShipperNameTxt.Location = New System.Drawing.Point(85, 16)
        Me.ShipperNameTxt.Name = "ShipperNameTxt"
        Me.ShipperNameTxt.Size = New System.Drawing.Size(144, 20)
        Me.ShipperNameTxt.TabIndex = 59
        '
        'Label47
        '
        Me.Label47.Location = New System.Drawing.Point(259, 96)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(26, 18)
        Me.Label47.TabIndex = 78
        Me.Label47.Text = "Tel.:"
        '
        'Label48
        '
        Me.Label48.Location = New System.Drawing.Point(7, 96)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(75, 18)
        Me.Label48.TabIndex = 77
        Me.Label48.Text = "CódigoPostal:"
        '
        'Label49
        '
        Me.Label49.Location = New System.Drawing.Point(13, 19)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(60, 18)
        Me.Label49.TabIndex = 73
        Me.Label49.Text = "Remitente:"
        '
        'Label50
        '
        Me.Label50.Location = New System.Drawing.Point(244, 19)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(44, 18)
        Me.Label50.TabIndex = 76
        Me.Label50.Text = "Ciudad:"
        '
        'Label51
        '
        Me.Label51.Location = New System.Drawing.Point(46, 45)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(33, 18)
        Me.Label51.TabIndex = 74
        Me.Label51.Text = "Calle:"
        '
        'Label52
        '
        Me.Label52.Location = New System.Drawing.Point(15, 70)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(67, 18)
        Me.Label52.TabIndex = 75
        Me.Label52.Text = "No. Exterior:"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox6)
        Me.TabPage2.Controls.Add(Me.GroupBox7)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(609, 279)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Kit"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.DataGridViewKit)
        Me.GroupBox6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox6.Location = New System.Drawing.Point(0, 54)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(609, 225)
        Me.GroupBox6.TabIndex = 5
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Items: 0"
        '
        'DataGridViewKit
        '
        Me.DataGridViewKit.AllowUserToAddRows = False
        Me.DataGridViewKit.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewKit.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.chk_kit, Me.kit_product_id, Me.kit_seller_sku, Me.kit_product_name, Me.kit_supplier_name, Me.kit_quantity, Me.qty_onhand_total, Me.qty_onhand, Me.qty_onhand_sydarex, Me.qty_vallejo, Me.qty_onhand_amazoncti, Me.qty_onhand_sydarex2, Me.kit_id})
        Me.DataGridViewKit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewKit.Location = New System.Drawing.Point(3, 18)
        Me.DataGridViewKit.Name = "DataGridViewKit"
        Me.DataGridViewKit.RowHeadersWidth = 51
        Me.DataGridViewKit.Size = New System.Drawing.Size(603, 204)
        Me.DataGridViewKit.TabIndex = 0
        '
        'chk_kit
        '
        Me.chk_kit.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.chk_kit.HeaderText = "chk"
        Me.chk_kit.MinimumWidth = 6
        Me.chk_kit.Name = "chk_kit"
        Me.chk_kit.Width = 31
        '
        'kit_product_id
        '
        Me.kit_product_id.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.kit_product_id.HeaderText = "Sku"
        Me.kit_product_id.MinimumWidth = 6
        Me.kit_product_id.Name = "kit_product_id"
        Me.kit_product_id.ReadOnly = True
        Me.kit_product_id.Width = 51
        '
        'kit_seller_sku
        '
        Me.kit_seller_sku.HeaderText = "SellerSku"
        Me.kit_seller_sku.MinimumWidth = 6
        Me.kit_seller_sku.Name = "kit_seller_sku"
        Me.kit_seller_sku.ReadOnly = True
        Me.kit_seller_sku.Width = 125
        '
        'kit_product_name
        '
        Me.kit_product_name.HeaderText = "Item"
        Me.kit_product_name.MinimumWidth = 6
        Me.kit_product_name.Name = "kit_product_name"
        Me.kit_product_name.ReadOnly = True
        Me.kit_product_name.Width = 125
        '
        'kit_supplier_name
        '
        Me.kit_supplier_name.HeaderText = "Proveedor"
        Me.kit_supplier_name.MinimumWidth = 6
        Me.kit_supplier_name.Name = "kit_supplier_name"
        Me.kit_supplier_name.ReadOnly = True
        Me.kit_supplier_name.Width = 125
        '
        'kit_quantity
        '
        Me.kit_quantity.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.kit_quantity.HeaderText = "Cantidad"
        Me.kit_quantity.MinimumWidth = 6
        Me.kit_quantity.Name = "kit_quantity"
        Me.kit_quantity.ReadOnly = True
        Me.kit_quantity.Width = 79
        '
        'qty_onhand_total
        '
        Me.qty_onhand_total.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.qty_onhand_total.HeaderText = "InvTotal"
        Me.qty_onhand_total.MinimumWidth = 6
        Me.qty_onhand_total.Name = "qty_onhand_total"
        Me.qty_onhand_total.ReadOnly = True
        Me.qty_onhand_total.Width = 72
        '
        'qty_onhand
        '
        Me.qty_onhand.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.qty_onhand.HeaderText = "InvFenvevia"
        Me.qty_onhand.MinimumWidth = 6
        Me.qty_onhand.Name = "qty_onhand"
        Me.qty_onhand.ReadOnly = True
        Me.qty_onhand.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.qty_onhand.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.qty_onhand.Width = 49
        '
        'qty_onhand_sydarex
        '
        Me.qty_onhand_sydarex.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.qty_onhand_sydarex.HeaderText = "InvSydarex"
        Me.qty_onhand_sydarex.MinimumWidth = 6
        Me.qty_onhand_sydarex.Name = "qty_onhand_sydarex"
        Me.qty_onhand_sydarex.ReadOnly = True
        Me.qty_onhand_sydarex.Width = 77
        '
        'qty_vallejo
        '
        Me.qty_vallejo.HeaderText = "InvCTI"
        Me.qty_vallejo.MinimumWidth = 6
        Me.qty_vallejo.Name = "qty_vallejo"
        Me.qty_vallejo.ReadOnly = True
        Me.qty_vallejo.Width = 125
        '
        'qty_onhand_amazoncti
        '
        Me.qty_onhand_amazoncti.HeaderText = "InvAmzCTI"
        Me.qty_onhand_amazoncti.MinimumWidth = 6
        Me.qty_onhand_amazoncti.Name = "qty_onhand_amazoncti"
        Me.qty_onhand_amazoncti.ReadOnly = True
        Me.qty_onhand_amazoncti.Width = 125
        '
        'qty_onhand_sydarex2
        '
        Me.qty_onhand_sydarex2.HeaderText = "InvSydarex2"
        Me.qty_onhand_sydarex2.MinimumWidth = 6
        Me.qty_onhand_sydarex2.Name = "qty_onhand_sydarex2"
        Me.qty_onhand_sydarex2.ReadOnly = True
        Me.qty_onhand_sydarex2.Width = 125
        '
        'kit_id
        '
        Me.kit_id.HeaderText = "kit_id"
        Me.kit_id.MinimumWidth = 6
        Me.kit_id.Name = "kit_id"
        Me.kit_id.ReadOnly = True
        Me.kit_id.Visible = False
        Me.kit_id.Width = 125
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.BtnAsignarKit)
        Me.GroupBox7.Controls.Add(Me.ActionSaleDetailCB)
        Me.GroupBox7.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox7.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(609, 54)
        Me.GroupBox7.TabIndex = 4
        Me.GroupBox7.TabStop = False
        '
        'BtnAsignarKit
        '
        Me.BtnAsignarKit.Location = New System.Drawing.Point(144, 19)
        Me.BtnAsignarKit.Name = "BtnAsignarKit"
        Me.BtnAsignarKit.Size = New System.Drawing.Size(75, 23)
        Me.BtnAsignarKit.TabIndex = 1
        Me.BtnAsignarKit.Text = "Aplicar"
        '
        'ActionSaleDetailCB
        '
        Me.ActionSaleDetailCB.DropDownAnimationEnabled = True
        Me.ActionSaleDetailCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem1.Text = "Asignar"
        RadListDataItem2.Text = "OnHold"
        RadListDataItem3.Text = "UnHold"
        RadListDataItem4.Text = "CrearOC"
        Me.ActionSaleDetailCB.Items.Add(RadListDataItem1)
        Me.ActionSaleDetailCB.Items.Add(RadListDataItem2)
        Me.ActionSaleDetailCB.Items.Add(RadListDataItem3)
        Me.ActionSaleDetailCB.Items.Add(RadListDataItem4)
        Me.ActionSaleDetailCB.Location = New System.Drawing.Point(11, 19)
        Me.ActionSaleDetailCB.Name = "ActionSaleDetailCB"
        Me.ActionSaleDetailCB.Size = New System.Drawing.Size(121, 20)
        Me.ActionSaleDetailCB.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox8)
        Me.TabPage3.Controls.Add(Me.GroupBox9)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(609, 279)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Carrito"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.DataGridViewCart)
        Me.GroupBox8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox8.Location = New System.Drawing.Point(0, 54)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(609, 225)
        Me.GroupBox8.TabIndex = 7
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Items: 0"
        '
        'DataGridViewCart
        '
        Me.DataGridViewCart.AllowUserToAddRows = False
        Me.DataGridViewCart.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewCart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewCart.Location = New System.Drawing.Point(3, 18)
        Me.DataGridViewCart.Name = "DataGridViewCart"
        Me.DataGridViewCart.RowHeadersWidth = 51
        Me.DataGridViewCart.Size = New System.Drawing.Size(603, 204)
        Me.DataGridViewCart.TabIndex = 0
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.BtnAsignarCarrito)
        Me.GroupBox9.Controls.Add(Me.ActionCartCB)
        Me.GroupBox9.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox9.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(609, 54)
        Me.GroupBox9.TabIndex = 6
        Me.GroupBox9.TabStop = False
        '
        'BtnAsignarCarrito
        '
        Me.BtnAsignarCarrito.Location = New System.Drawing.Point(144, 19)
        Me.BtnAsignarCarrito.Name = "BtnAsignarCarrito"
        Me.BtnAsignarCarrito.Size = New System.Drawing.Size(75, 23)
        Me.BtnAsignarCarrito.TabIndex = 1
        Me.BtnAsignarCarrito.Text = "Aplicar"
        '
        'ActionCartCB
        '
        Me.ActionCartCB.DropDownAnimationEnabled = True
        Me.ActionCartCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        RadListDataItem5.Text = "Asignar"
        RadListDataItem6.Text = "OnHold"
        RadListDataItem7.Text = "UnHold"
        RadListDataItem8.Text = "CrearOC"
        Me.ActionCartCB.Items.Add(RadListDataItem5)
        Me.ActionCartCB.Items.Add(RadListDataItem6)
        Me.ActionCartCB.Items.Add(RadListDataItem7)
        Me.ActionCartCB.Items.Add(RadListDataItem8)
        Me.ActionCartCB.Location = New System.Drawing.Point(11, 19)
        Me.ActionCartCB.Name = "ActionCartCB"
        Me.ActionCartCB.Size = New System.Drawing.Size(121, 20)
        Me.ActionCartCB.TabIndex = 0
        '
        'TabReturns
        '
        Me.TabReturns.Controls.Add(Me.GroupBox12)
        Me.TabReturns.Controls.Add(Me.GroupBox13)
        Me.TabReturns.Location = New System.Drawing.Point(4, 22)
        Me.TabReturns.Name = "TabReturns"
        Me.TabReturns.Size = New System.Drawing.Size(609, 279)
        Me.TabReturns.TabIndex = 10
        Me.TabReturns.Text = "Devoluciones"
        Me.TabReturns.UseVisualStyleBackColor = True
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.DataGridViewReturns)
        Me.GroupBox12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox12.Location = New System.Drawing.Point(0, 57)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(609, 222)
        Me.GroupBox12.TabIndex = 9
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Items: 0"
        '
        'DataGridViewReturns
        '
        Me.DataGridViewReturns.AllowUserToAddRows = False
        Me.DataGridViewReturns.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewReturns.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewReturns.Location = New System.Drawing.Point(3, 18)
        Me.DataGridViewReturns.Name = "DataGridViewReturns"
        Me.DataGridViewReturns.RowHeadersWidth = 51
        Me.DataGridViewReturns.Size = New System.Drawing.Size(603, 201)
        Me.DataGridViewReturns.TabIndex = 0
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.BtnCrearDev)
        Me.GroupBox13.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox13.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(609, 57)
        Me.GroupBox13.TabIndex = 8
        Me.GroupBox13.TabStop = False
        '
        'BtnCrearDev
        '
        Me.BtnCrearDev.Location = New System.Drawing.Point(528, 19)
        Me.BtnCrearDev.Name = "BtnCrearDev"
        Me.BtnCrearDev.Size = New System.Drawing.Size(75, 23)
        Me.BtnCrearDev.TabIndex = 0
        Me.BtnCrearDev.Text = "Crear"
        Me.BtnCrearDev.Visible = False
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.GroupBox14)
        Me.TabPage7.Controls.Add(Me.GroupBox15)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(609, 279)
        Me.TabPage7.TabIndex = 6
        Me.TabPage7.Text = "Facturacion"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.DataGridView3)
        Me.GroupBox14.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox14.Location = New System.Drawing.Point(3, 57)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(603, 219)
        Me.GroupBox14.TabIndex = 7
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Items: 0"
        '
        'DataGridView3
        '
        Me.DataGridView3.AllowUserToAddRows = False
        Me.DataGridView3.AllowUserToDeleteRows = False
        Me.DataGridView3.AllowUserToOrderColumns = True
        Me.DataGridView3.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView3.Location = New System.Drawing.Point(3, 18)
        Me.DataGridView3.Name = "DataGridView3"
        Me.DataGridView3.ReadOnly = True
        Me.DataGridView3.RowHeadersWidth = 51
        Me.DataGridView3.Size = New System.Drawing.Size(597, 198)
        Me.DataGridView3.TabIndex = 0
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.BtnReFactura)
        Me.GroupBox15.Controls.Add(Me.BtnAutofactura)
        Me.GroupBox15.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox15.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(603, 54)
        Me.GroupBox15.TabIndex = 6
        Me.GroupBox15.TabStop = False
        '
        'BtnReFactura
        '
        Me.BtnReFactura.Enabled = False
        Me.BtnReFactura.Location = New System.Drawing.Point(522, 19)
        Me.BtnReFactura.Name = "BtnReFactura"
        Me.BtnReFactura.Size = New System.Drawing.Size(75, 23)
        Me.BtnReFactura.TabIndex = 2
        Me.BtnReFactura.Text = "Refacturar"
        Me.BtnReFactura.Visible = False
        '
        'BtnAutofactura
        '
        Me.BtnAutofactura.Enabled = False
        Me.BtnAutofactura.Location = New System.Drawing.Point(6, 19)
        Me.BtnAutofactura.Name = "BtnAutofactura"
        Me.BtnAutofactura.Size = New System.Drawing.Size(75, 23)
        Me.BtnAutofactura.TabIndex = 1
        Me.BtnAutofactura.Text = "Enviar AF"
        Me.BtnAutofactura.Visible = False
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.GroupBox16)
        Me.TabPage8.Controls.Add(Me.GroupBox17)
        Me.TabPage8.Location = New System.Drawing.Point(4, 22)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(609, 279)
        Me.TabPage8.TabIndex = 7
        Me.TabPage8.Text = "Mediaciones"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'GroupBox16
        '
        Me.GroupBox16.Controls.Add(Me.DataGridViewMediation)
        Me.GroupBox16.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox16.Location = New System.Drawing.Point(3, 186)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(603, 90)
        Me.GroupBox16.TabIndex = 9
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "Envios: 0"
        '
        'DataGridViewMediation
        '
        Me.DataGridViewMediation.AllowUserToAddRows = False
        Me.DataGridViewMediation.AllowUserToDeleteRows = False
        Me.DataGridViewMediation.AllowUserToOrderColumns = True
        Me.DataGridViewMediation.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewMediation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewMediation.Location = New System.Drawing.Point(3, 18)
        Me.DataGridViewMediation.Name = "DataGridViewMediation"
        Me.DataGridViewMediation.ReadOnly = True
        Me.DataGridViewMediation.RowHeadersWidth = 51
        Me.DataGridViewMediation.Size = New System.Drawing.Size(597, 69)
        Me.DataGridViewMediation.TabIndex = 0
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.CreatedByTxt)
        Me.GroupBox17.Controls.Add(Me.DateCreatedTxt)
        Me.GroupBox17.Controls.Add(Me.Label41)
        Me.GroupBox17.Controls.Add(Me.Label40)
        Me.GroupBox17.Controls.Add(Me.AreaSCTxt)
        Me.GroupBox17.Controls.Add(Me.StatusCSTxt)
        Me.GroupBox17.Controls.Add(Me.BtnMediaciones)
        Me.GroupBox17.Controls.Add(Me.Label39)
        Me.GroupBox17.Controls.Add(Me.RealReasonSCTxt)
        Me.GroupBox17.Controls.Add(Me.Label38)
        Me.GroupBox17.Controls.Add(Me.Label37)
        Me.GroupBox17.Controls.Add(Me.DateClaimClosedTxt)
        Me.GroupBox17.Controls.Add(Me.Label36)
        Me.GroupBox17.Controls.Add(Me.DateClaimOpenTxt)
        Me.GroupBox17.Controls.Add(Me.Label35)
        Me.GroupBox17.Controls.Add(Me.MediationTagTxt)
        Me.GroupBox17.Controls.Add(Me.Label34)
        Me.GroupBox17.Controls.Add(Me.ReasonClaimTxt)
        Me.GroupBox17.Controls.Add(Me.Label33)
        Me.GroupBox17.Controls.Add(Me.ReasonDetailTxt)
        Me.GroupBox17.Controls.Add(Me.Label32)
        Me.GroupBox17.Controls.Add(Me.MediationStatusTxt)
        Me.GroupBox17.Controls.Add(Me.Label31)
        Me.GroupBox17.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox17.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(603, 183)
        Me.GroupBox17.TabIndex = 8
        Me.GroupBox17.TabStop = False
        '
        'CreatedByTxt
        '
        Me.CreatedByTxt.Location = New System.Drawing.Point(332, 91)
        Me.CreatedByTxt.Name = "CreatedByTxt"
        Me.CreatedByTxt.ReadOnly = True
        Me.CreatedByTxt.Size = New System.Drawing.Size(121, 20)
        Me.CreatedByTxt.TabIndex = 24
        '
        'DateCreatedTxt
        '
        Me.DateCreatedTxt.Location = New System.Drawing.Point(332, 117)
        Me.DateCreatedTxt.Name = "DateCreatedTxt"
        Me.DateCreatedTxt.ReadOnly = True
        Me.DateCreatedTxt.Size = New System.Drawing.Size(121, 20)
        Me.DateCreatedTxt.TabIndex = 23
        '
        'Label41
        '
        Me.Label41.Location = New System.Drawing.Point(286, 120)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(37, 18)
        Me.Label41.TabIndex = 22
        Me.Label41.Text = "Fecha:"
        '
        'Label40
        '
        Me.Label40.Location = New System.Drawing.Point(264, 94)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(65, 18)
        Me.Label40.TabIndex = 21
        Me.Label40.Text = "Creado por:"
        '
        'AreaSCTxt
        '
        Me.AreaSCTxt.Location = New System.Drawing.Point(332, 65)
        Me.AreaSCTxt.Name = "AreaSCTxt"
        Me.AreaSCTxt.ReadOnly = True
        Me.AreaSCTxt.Size = New System.Drawing.Size(121, 20)
        Me.AreaSCTxt.TabIndex = 20
        '
        'StatusCSTxt
        '
        Me.StatusCSTxt.Location = New System.Drawing.Point(332, 13)
        Me.StatusCSTxt.Name = "StatusCSTxt"
        Me.StatusCSTxt.ReadOnly = True
        Me.StatusCSTxt.Size = New System.Drawing.Size(121, 20)
        Me.StatusCSTxt.TabIndex = 19
        '
        'BtnMediaciones
        '
        Me.BtnMediaciones.Location = New System.Drawing.Point(375, 154)
        Me.BtnMediaciones.Name = "BtnMediaciones"
        Me.BtnMediaciones.Size = New System.Drawing.Size(75, 23)
        Me.BtnMediaciones.TabIndex = 18
        Me.BtnMediaciones.Text = "Cambiar"
        '
        'Label39
        '
        Me.Label39.Location = New System.Drawing.Point(294, 68)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(32, 18)
        Me.Label39.TabIndex = 16
        Me.Label39.Text = "Area:"
        '
        'RealReasonSCTxt
        '
        Me.RealReasonSCTxt.Location = New System.Drawing.Point(332, 39)
        Me.RealReasonSCTxt.Name = "RealReasonSCTxt"
        Me.RealReasonSCTxt.ReadOnly = True
        Me.RealReasonSCTxt.Size = New System.Drawing.Size(121, 20)
        Me.RealReasonSCTxt.TabIndex = 15
        '
        'Label38
        '
        Me.Label38.Location = New System.Drawing.Point(259, 42)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(68, 18)
        Me.Label38.TabIndex = 14
        Me.Label38.Text = "Motivo Real:"
        '
        'Label37
        '
        Me.Label37.Location = New System.Drawing.Point(19, 160)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(70, 18)
        Me.Label37.TabIndex = 13
        Me.Label37.Text = "Fecha Cierre:"
        '
        'DateClaimClosedTxt
        '
        Me.DateClaimClosedTxt.Location = New System.Drawing.Point(95, 157)
        Me.DateClaimClosedTxt.Name = "DateClaimClosedTxt"
        Me.DateClaimClosedTxt.ReadOnly = True
        Me.DateClaimClosedTxt.Size = New System.Drawing.Size(142, 20)
        Me.DateClaimClosedTxt.TabIndex = 12
        '
        'Label36
        '
        Me.Label36.Location = New System.Drawing.Point(264, 16)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(60, 18)
        Me.Label36.TabIndex = 10
        Me.Label36.Text = "Estatus SC:"
        '
        'DateClaimOpenTxt
        '
        Me.DateClaimOpenTxt.Location = New System.Drawing.Point(95, 131)
        Me.DateClaimOpenTxt.Name = "DateClaimOpenTxt"
        Me.DateClaimOpenTxt.ReadOnly = True
        Me.DateClaimOpenTxt.Size = New System.Drawing.Size(142, 20)
        Me.DateClaimOpenTxt.TabIndex = 9
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(6, 134)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(84, 18)
        Me.Label35.TabIndex = 8
        Me.Label35.Text = "Fecha Apertura:"
        '
        'MediationTagTxt
        '
        Me.MediationTagTxt.Location = New System.Drawing.Point(95, 91)
        Me.MediationTagTxt.Multiline = True
        Me.MediationTagTxt.Name = "MediationTagTxt"
        Me.MediationTagTxt.ReadOnly = True
        Me.MediationTagTxt.RootElement.StretchVertically = True
        Me.MediationTagTxt.Size = New System.Drawing.Size(142, 34)
        Me.MediationTagTxt.TabIndex = 7
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(55, 94)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(32, 18)
        Me.Label34.TabIndex = 6
        Me.Label34.Text = "Tags:"
        '
        'ReasonClaimTxt
        '
        Me.ReasonClaimTxt.Location = New System.Drawing.Point(95, 65)
        Me.ReasonClaimTxt.Name = "ReasonClaimTxt"
        Me.ReasonClaimTxt.ReadOnly = True
        Me.ReasonClaimTxt.Size = New System.Drawing.Size(142, 20)
        Me.ReasonClaimTxt.TabIndex = 5
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(2, 68)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(90, 18)
        Me.Label33.TabIndex = 4
        Me.Label33.Text = "Motivo Reclamo:"
        '
        'ReasonDetailTxt
        '
        Me.ReasonDetailTxt.Location = New System.Drawing.Point(95, 39)
        Me.ReasonDetailTxt.Name = "ReasonDetailTxt"
        Me.ReasonDetailTxt.ReadOnly = True
        Me.ReasonDetailTxt.Size = New System.Drawing.Size(142, 20)
        Me.ReasonDetailTxt.TabIndex = 3
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(12, 42)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(77, 18)
        Me.Label32.TabIndex = 2
        Me.Label32.Text = "Detalle Razon:"
        '
        'MediationStatusTxt
        '
        Me.MediationStatusTxt.Location = New System.Drawing.Point(95, 13)
        Me.MediationStatusTxt.Name = "MediationStatusTxt"
        Me.MediationStatusTxt.ReadOnly = True
        Me.MediationStatusTxt.Size = New System.Drawing.Size(142, 20)
        Me.MediationStatusTxt.TabIndex = 1
        Me.MediationStatusTxt.Text = "0"
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(44, 16)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(44, 18)
        Me.Label31.TabIndex = 0
        Me.Label31.Text = "Estatus:"
        '
        'TabPage9
        '
        Me.TabPage9.Controls.Add(Me.GroupBox18)
        Me.TabPage9.Controls.Add(Me.GroupBox19)
        Me.TabPage9.Location = New System.Drawing.Point(4, 22)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage9.Size = New System.Drawing.Size(609, 279)
        Me.TabPage9.TabIndex = 8
        Me.TabPage9.Text = "Comentarios"
        Me.TabPage9.UseVisualStyleBackColor = True
        '
        'GroupBox18
        '
        Me.GroupBox18.Controls.Add(Me.DataGridViewComments)
        Me.GroupBox18.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox18.Location = New System.Drawing.Point(3, 67)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(603, 209)
        Me.GroupBox18.TabIndex = 9
        Me.GroupBox18.TabStop = False
        Me.GroupBox18.Text = "Registros: 0"
        '
        'DataGridViewComments
        '
        Me.DataGridViewComments.AllowUserToAddRows = False
        Me.DataGridViewComments.AllowUserToDeleteRows = False
        Me.DataGridViewComments.AllowUserToOrderColumns = True
        Me.DataGridViewComments.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridViewComments.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridViewComments.Location = New System.Drawing.Point(3, 18)
        Me.DataGridViewComments.Name = "DataGridViewComments"
        Me.DataGridViewComments.ReadOnly = True
        Me.DataGridViewComments.RowHeadersWidth = 51
        Me.DataGridViewComments.Size = New System.Drawing.Size(597, 188)
        Me.DataGridViewComments.TabIndex = 0
        '
        'GroupBox19
        '
        Me.GroupBox19.Controls.Add(Me.CommentTypeCB)
        Me.GroupBox19.Controls.Add(Me.TxtSaleOrderComments)
        Me.GroupBox19.Controls.Add(Me.Button15)
        Me.GroupBox19.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox19.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Size = New System.Drawing.Size(603, 64)
        Me.GroupBox19.TabIndex = 8
        Me.GroupBox19.TabStop = False
        '
        'CommentTypeCB
        '
        Me.CommentTypeCB.DropDownAnimationEnabled = True
        Me.CommentTypeCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.CommentTypeCB.Location = New System.Drawing.Point(6, 19)
        Me.CommentTypeCB.Name = "CommentTypeCB"
        Me.CommentTypeCB.Size = New System.Drawing.Size(121, 20)
        Me.CommentTypeCB.TabIndex = 3
        '
        'TxtSaleOrderComments
        '
        Me.TxtSaleOrderComments.Location = New System.Drawing.Point(133, 19)
        Me.TxtSaleOrderComments.Multiline = True
        Me.TxtSaleOrderComments.Name = "TxtSaleOrderComments"
        Me.TxtSaleOrderComments.RootElement.StretchVertically = True
        Me.TxtSaleOrderComments.Size = New System.Drawing.Size(169, 39)
        Me.TxtSaleOrderComments.TabIndex = 2
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(308, 19)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(75, 23)
        Me.Button15.TabIndex = 1
        Me.Button15.Text = "Agregar"
        '
        'TabMovements
        '
        Me.TabMovements.Controls.Add(Me.GroupBox20)
        Me.TabMovements.Controls.Add(Me.GroupBox21)
        Me.TabMovements.Location = New System.Drawing.Point(4, 22)
        Me.TabMovements.Name = "TabMovements"
        Me.TabMovements.Size = New System.Drawing.Size(609, 279)
        Me.TabMovements.TabIndex = 11
        Me.TabMovements.Text = "Cargos"
        Me.TabMovements.UseVisualStyleBackColor = True
        '
        'GroupBox20
        '
        Me.GroupBox20.Controls.Add(Me.MovementsDataGridView)
        Me.GroupBox20.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox20.Location = New System.Drawing.Point(0, 44)
        Me.GroupBox20.Name = "GroupBox20"
        Me.GroupBox20.Size = New System.Drawing.Size(609, 235)
        Me.GroupBox20.TabIndex = 11
        Me.GroupBox20.TabStop = False
        Me.GroupBox20.Text = "Items: 0"
        '
        'MovementsDataGridView
        '
        Me.MovementsDataGridView.AllowUserToAddRows = False
        Me.MovementsDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.MovementsDataGridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MovementsDataGridView.Location = New System.Drawing.Point(3, 18)
        Me.MovementsDataGridView.Name = "MovementsDataGridView"
        Me.MovementsDataGridView.RowHeadersWidth = 51
        Me.MovementsDataGridView.Size = New System.Drawing.Size(603, 214)
        Me.MovementsDataGridView.TabIndex = 0
        '
        'GroupBox21
        '
        Me.GroupBox21.Controls.Add(Me.ProductAvgCostTxt)
        Me.GroupBox21.Controls.Add(Me.Label63)
        Me.GroupBox21.Controls.Add(Me.ComisionTxt)
        Me.GroupBox21.Controls.Add(Me.Label62)
        Me.GroupBox21.Controls.Add(Me.MovementsBalanceTxt)
        Me.GroupBox21.Controls.Add(Me.Label61)
        Me.GroupBox21.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox21.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox21.Name = "GroupBox21"
        Me.GroupBox21.Size = New System.Drawing.Size(609, 44)
        Me.GroupBox21.TabIndex = 10
        Me.GroupBox21.TabStop = False
        '
        'ProductAvgCostTxt
        '
        Me.ProductAvgCostTxt.Location = New System.Drawing.Point(504, 13)
        Me.ProductAvgCostTxt.Name = "ProductAvgCostTxt"
        Me.ProductAvgCostTxt.ReadOnly = True
        Me.ProductAvgCostTxt.Size = New System.Drawing.Size(100, 20)
        Me.ProductAvgCostTxt.TabIndex = 5
        '
        'Label63
        '
        Me.Label63.Location = New System.Drawing.Point(437, 16)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(64, 18)
        Me.Label63.TabIndex = 4
        Me.Label63.Text = "CostoProm:"
        '
        'ComisionTxt
        '
        Me.ComisionTxt.Location = New System.Drawing.Point(225, 13)
        Me.ComisionTxt.Name = "ComisionTxt"
        Me.ComisionTxt.ReadOnly = True
        Me.ComisionTxt.Size = New System.Drawing.Size(100, 20)
        Me.ComisionTxt.TabIndex = 3
        '
        'Label62
        '
        Me.Label62.Location = New System.Drawing.Point(167, 16)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(55, 18)
        Me.Label62.TabIndex = 2
        Me.Label62.Text = "Comision:"
        '
        'MovementsBalanceTxt
        '
        Me.MovementsBalanceTxt.Location = New System.Drawing.Point(61, 13)
        Me.MovementsBalanceTxt.Name = "MovementsBalanceTxt"
        Me.MovementsBalanceTxt.ReadOnly = True
        Me.MovementsBalanceTxt.Size = New System.Drawing.Size(100, 20)
        Me.MovementsBalanceTxt.TabIndex = 1
        '
        'Label61
        '
        Me.Label61.Location = New System.Drawing.Point(6, 16)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(47, 18)
        Me.Label61.TabIndex = 0
        Me.Label61.Text = "Balance:"
        '
        'BtnAsignarGarantia
        '
        Me.BtnAsignarGarantia.Enabled = False
        Me.BtnAsignarGarantia.Location = New System.Drawing.Point(242, 15)
        Me.BtnAsignarGarantia.Name = "BtnAsignarGarantia"
        Me.BtnAsignarGarantia.Size = New System.Drawing.Size(75, 23)
        Me.BtnAsignarGarantia.TabIndex = 1
        Me.BtnAsignarGarantia.Text = "Asignar"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CostTaxExcTxt)
        Me.GroupBox3.Controls.Add(Me.CostTaxIncTxt)
        Me.GroupBox3.Controls.Add(Me.isCartLBL)
        Me.GroupBox3.Controls.Add(Me.SaleOrderStatusIdTxt)
        Me.GroupBox3.Controls.Add(Me.SaleOrderStatusNameTxt)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.BtnCloseForm)
        Me.GroupBox3.Controls.Add(Me.isKitLBL)
        Me.GroupBox3.Controls.Add(Me.CustomerIdLBL)
        Me.GroupBox3.Controls.Add(Me.SaleOrderDetailIdLBL)
        Me.GroupBox3.Controls.Add(Me.BtnAsignarGarantia)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox3.Location = New System.Drawing.Point(0, 381)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(623, 46)
        Me.GroupBox3.TabIndex = 5
        Me.GroupBox3.TabStop = False
        '
        'CostTaxExcTxt
        '
        Me.CostTaxExcTxt.Location = New System.Drawing.Point(382, 20)
        Me.CostTaxExcTxt.Name = "CostTaxExcTxt"
        Me.CostTaxExcTxt.Size = New System.Drawing.Size(12, 18)
        Me.CostTaxExcTxt.TabIndex = 11
        Me.CostTaxExcTxt.Text = "0"
        '
        'CostTaxIncTxt
        '
        Me.CostTaxIncTxt.Location = New System.Drawing.Point(360, 21)
        Me.CostTaxIncTxt.Name = "CostTaxIncTxt"
        Me.CostTaxIncTxt.Size = New System.Drawing.Size(12, 18)
        Me.CostTaxIncTxt.TabIndex = 10
        Me.CostTaxIncTxt.Text = "0"
        Me.CostTaxIncTxt.Visible = False
        '
        'isCartLBL
        '
        Me.isCartLBL.Location = New System.Drawing.Point(399, 21)
        Me.isCartLBL.Name = "isCartLBL"
        Me.isCartLBL.Size = New System.Drawing.Size(12, 18)
        Me.isCartLBL.TabIndex = 9
        Me.isCartLBL.Text = "0"
        '
        'SaleOrderStatusIdTxt
        '
        Me.SaleOrderStatusIdTxt.Location = New System.Drawing.Point(415, 21)
        Me.SaleOrderStatusIdTxt.Name = "SaleOrderStatusIdTxt"
        Me.SaleOrderStatusIdTxt.Size = New System.Drawing.Size(12, 18)
        Me.SaleOrderStatusIdTxt.TabIndex = 8
        Me.SaleOrderStatusIdTxt.Text = "0"
        Me.SaleOrderStatusIdTxt.Visible = False
        '
        'SaleOrderStatusNameTxt
        '
        Me.SaleOrderStatusNameTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaleOrderStatusNameTxt.Location = New System.Drawing.Point(93, 15)
        Me.SaleOrderStatusNameTxt.Name = "SaleOrderStatusNameTxt"
        Me.SaleOrderStatusNameTxt.Size = New System.Drawing.Size(87, 23)
        Me.SaleOrderStatusNameTxt.TabIndex = 7
        Me.SaleOrderStatusNameTxt.Text = "Pendiente"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(6, 20)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(82, 18)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "Estatus Pedido:"
        '
        'BtnCloseForm
        '
        Me.BtnCloseForm.Location = New System.Drawing.Point(535, 10)
        Me.BtnCloseForm.Name = "BtnCloseForm"
        Me.BtnCloseForm.Size = New System.Drawing.Size(75, 23)
        Me.BtnCloseForm.TabIndex = 0
        Me.BtnCloseForm.Text = "Cerrar"
        '
        'isKitLBL
        '
        Me.isKitLBL.Location = New System.Drawing.Point(469, 21)
        Me.isKitLBL.Name = "isKitLBL"
        Me.isKitLBL.Size = New System.Drawing.Size(12, 18)
        Me.isKitLBL.TabIndex = 3
        Me.isKitLBL.Text = "0"
        Me.isKitLBL.Visible = False
        '
        'CustomerIdLBL
        '
        Me.CustomerIdLBL.Location = New System.Drawing.Point(450, 21)
        Me.CustomerIdLBL.Name = "CustomerIdLBL"
        Me.CustomerIdLBL.Size = New System.Drawing.Size(12, 18)
        Me.CustomerIdLBL.TabIndex = 5
        Me.CustomerIdLBL.Text = "0"
        Me.CustomerIdLBL.Visible = False
        '
        'SaleOrderDetailIdLBL
        '
        Me.SaleOrderDetailIdLBL.Location = New System.Drawing.Point(431, 21)
        Me.SaleOrderDetailIdLBL.Name = "SaleOrderDetailIdLBL"
        Me.SaleOrderDetailIdLBL.Size = New System.Drawing.Size(12, 18)
        Me.SaleOrderDetailIdLBL.TabIndex = 4
        Me.SaleOrderDetailIdLBL.Text = "0"
        Me.SaleOrderDetailIdLBL.Visible = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.ProductNameTxt)
        Me.GroupBox1.Controls.Add(Me.SaleOrderIdTxt)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(623, 57)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        '
        'ProductNameTxt
        '
        Me.ProductNameTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ProductNameTxt.Location = New System.Drawing.Point(124, 19)
        Me.ProductNameTxt.Name = "ProductNameTxt"
        Me.ProductNameTxt.ReadOnly = True
        Me.ProductNameTxt.Size = New System.Drawing.Size(492, 24)
        Me.ProductNameTxt.TabIndex = 6
        '
        'SaleOrderIdTxt
        '
        Me.SaleOrderIdTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaleOrderIdTxt.Location = New System.Drawing.Point(7, 18)
        Me.SaleOrderIdTxt.Name = "SaleOrderIdTxt"
        Me.SaleOrderIdTxt.ReadOnly = True
        Me.SaleOrderIdTxt.Size = New System.Drawing.Size(111, 24)
        Me.SaleOrderIdTxt.TabIndex = 1
        Me.SaleOrderIdTxt.Text = "0"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(6, 19)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(120, 23)
        Me.Button3.TabIndex = 0
        Me.Button3.Text = "Nueva Publicacion"
        '
        'DataGridView2
        '
        Me.DataGridView2.AllowUserToAddRows = False
        Me.DataGridView2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView2.Location = New System.Drawing.Point(3, 16)
        Me.DataGridView2.Name = "DataGridView2"
        Me.DataGridView2.RowHeadersWidth = 51
        Me.DataGridView2.Size = New System.Drawing.Size(631, 188)
        Me.DataGridView2.TabIndex = 0
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ToolTip1
        '
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "Este es el title"
        '
        'SaleOrderDetailForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(623, 427)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SaleOrderDetailForm"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "Detalle de Venta"
        Me.GroupBox2.ResumeLayout(False)
        Me.MainTab.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.RadLabel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CategoryIdTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmdFormaPago, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnChangeTrackingNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SODateAddTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SyncBtn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChangeCarrierBtn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChangeStatusChannelBtn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PDFFilenameTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AddPdfLblBtn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SupplierIdTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ShippingStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PaymentNameTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ShippingIdNumberTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnChangeSku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReferenceOrderTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CarrierTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChannelTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SupplierNameTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.QuantityTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackingNumberTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProductIdTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SellerSkuTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        CType(Me.UnlockBTN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MultiGuiaTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackingLabelUploadButton, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MultiguiaChkBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ForwardLabelsGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnShippmentList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StateCodeLBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label29, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label30, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WidthTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LenghtTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HeightTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WeightTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtComments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtShippingNeighborhood, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtShippingState, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtShippingPhone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtShippingPostalcode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtShippingCity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtShippingAddress2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtShippingAddress1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtShippingRecipient, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label21, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label23, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage4.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        CType(Me.WarrantyDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        CType(Me.SalesOrdersWarrantysDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WarrantyCategoryIdTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MultiguiaWarrantyQty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MultiguiaWarrantyChBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnGuiasGarantia, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WarrantyTypeLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WarrantyCommentsTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WarrantyDatecreatedTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WarrantyCreatedByTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WarrantyTypeNameTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label60, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label59, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label58, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnShippmentWarranty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label53, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label54, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label55, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label56, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WarrantyWidthTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WarrantyLengthTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WarrantyHeightTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WarrantyWeightTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnImprimirGarantia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        CType(Me.btnGuiasRetorno, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ShipperCategoryIdTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridViewReturnLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnShippmentReturnList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ShipperStateCodeLBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label42, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ShipperWidthTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ShipperLengthTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ShipperHeightTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ShipperWeightTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label43, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ShipperAddressReferenceTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label44, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ShipperNeighborhoodTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label45, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ShipperStateTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label46, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ShipperPhoneTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ShipperZipCodeTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ShipperCityTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ShipperAddressLine2Txt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ShipperAddressLine1Txt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ShipperNameTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label47, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label48, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label49, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label50, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label51, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label52, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        CType(Me.DataGridViewKit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        CType(Me.BtnAsignarKit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ActionSaleDetailCB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        CType(Me.DataGridViewCart, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        CType(Me.BtnAsignarCarrito, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ActionCartCB, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabReturns.ResumeLayout(False)
        Me.GroupBox12.ResumeLayout(False)
        CType(Me.DataGridViewReturns, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox13.ResumeLayout(False)
        CType(Me.BtnCrearDev, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage7.ResumeLayout(False)
        Me.GroupBox14.ResumeLayout(False)
        CType(Me.DataGridView3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox15.ResumeLayout(False)
        CType(Me.BtnReFactura, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnAutofactura, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage8.ResumeLayout(False)
        Me.GroupBox16.ResumeLayout(False)
        CType(Me.DataGridViewMediation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox17.ResumeLayout(False)
        Me.GroupBox17.PerformLayout()
        CType(Me.CreatedByTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateCreatedTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label41, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label40, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AreaSCTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusCSTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnMediaciones, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label39, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RealReasonSCTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label38, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label37, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateClaimClosedTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label36, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DateClaimOpenTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label35, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MediationTagTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label34, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReasonClaimTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label33, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ReasonDetailTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MediationStatusTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label31, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage9.ResumeLayout(False)
        Me.GroupBox18.ResumeLayout(False)
        CType(Me.DataGridViewComments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox19.ResumeLayout(False)
        Me.GroupBox19.PerformLayout()
        CType(Me.CommentTypeCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtSaleOrderComments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button15, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabMovements.ResumeLayout(False)
        Me.GroupBox20.ResumeLayout(False)
        CType(Me.MovementsDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox21.ResumeLayout(False)
        Me.GroupBox21.PerformLayout()
        CType(Me.ProductAvgCostTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label63, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ComisionTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label62, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MovementsBalanceTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label61, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnAsignarGarantia, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.CostTaxExcTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CostTaxIncTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.isCartLBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SaleOrderStatusIdTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SaleOrderStatusNameTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnCloseForm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.isKitLBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CustomerIdLBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SaleOrderDetailIdLBL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.ProductNameTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SaleOrderIdTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Button3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DataGridView2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
