<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WarehouseValidaEmpacado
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WarehouseValidaEmpacado))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CarrierIdCB = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.chb_FilterByDate = New System.Windows.Forms.CheckBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Button5 = New Telerik.WinControls.UI.RadButton()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.StatusCarrierLbl = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.product_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.seller_sku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.product_name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.quantity_requested = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.code_bar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv1_sale_order_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgv1_tracking_number = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.status_merch = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.status_mkp = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.status_carrier = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.status_carrier_date = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.StatusMerchLbl = New System.Windows.Forms.Label()
        Me.StatusMKPLbl = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ValidTrackingNumberTxt = New System.Windows.Forms.TextBox()
        Me.ErrorLbl = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.PickingBatchTxt = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CustomerNameTxt = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CarrierNameTxt = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ReferenceOrderNumberTxt = New System.Windows.Forms.TextBox()
        Me.sale_order_id = New System.Windows.Forms.Label()
        Me.SaleOrderIdTxt = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TrackingNumberTXT = New System.Windows.Forms.TextBox()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.DataGridView4 = New System.Windows.Forms.DataGridView()
        Me.SOiD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EstatusMerchant = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.EstatusCanal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Sku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SellerSku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Item = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Cant = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Plataforma = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Paqueteria = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TrackingNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Button5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox7.SuspendLayout()
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CarrierIdCB)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.chb_FilterByDate)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.DateTimePicker2)
        Me.GroupBox1.Controls.Add(Me.DateTimePicker1)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Button5)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.StatusCarrierLbl)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.StatusMerchLbl)
        Me.GroupBox1.Controls.Add(Me.StatusMKPLbl)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.ValidTrackingNumberTxt)
        Me.GroupBox1.Controls.Add(Me.ErrorLbl)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.PickingBatchTxt)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.CustomerNameTxt)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.CarrierNameTxt)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.ReferenceOrderNumberTxt)
        Me.GroupBox1.Controls.Add(Me.sale_order_id)
        Me.GroupBox1.Controls.Add(Me.SaleOrderIdTxt)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.TrackingNumberTXT)
        Me.GroupBox1.Controls.Add(Me.GroupBox7)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1410, 751)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Informacion del Pedido"
        '
        'CarrierIdCB
        '
        Me.CarrierIdCB.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CarrierIdCB.FormattingEnabled = True
        Me.CarrierIdCB.Location = New System.Drawing.Point(695, 82)
        Me.CarrierIdCB.Name = "CarrierIdCB"
        Me.CarrierIdCB.Size = New System.Drawing.Size(121, 21)
        Me.CarrierIdCB.TabIndex = 33
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(664, 66)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(61, 13)
        Me.Label10.TabIndex = 32
        Me.Label10.Text = "Paqueteria:"
        '
        'chb_FilterByDate
        '
        Me.chb_FilterByDate.AutoSize = True
        Me.chb_FilterByDate.Checked = True
        Me.chb_FilterByDate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chb_FilterByDate.Location = New System.Drawing.Point(640, 18)
        Me.chb_FilterByDate.Name = "chb_FilterByDate"
        Me.chb_FilterByDate.Size = New System.Drawing.Size(15, 14)
        Me.chb_FilterByDate.TabIndex = 31
        Me.chb_FilterByDate.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(832, 19)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 30
        Me.Button2.Text = "Buscar"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(664, 46)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(38, 13)
        Me.Label8.TabIndex = 29
        Me.Label8.Text = "Hasta:"
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker2.Location = New System.Drawing.Point(708, 43)
        Me.DateTimePicker2.Name = "DateTimePicker2"
        Me.DateTimePicker2.Size = New System.Drawing.Size(108, 20)
        Me.DateTimePicker2.TabIndex = 28
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTimePicker1.Location = New System.Drawing.Point(708, 12)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(108, 20)
        Me.DateTimePicker1.TabIndex = 27
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(661, 16)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(41, 13)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = "Desde:"
        '
        'Button5
        '
        Me.Button5.Image = My.Resources.Resources.page_add
        Me.Button5.Location = New System.Drawing.Point(841, 48)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(54, 23)
        Me.Button5.TabIndex = 23
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(502, 343)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(64, 13)
        Me.Label9.TabIndex = 22
        Me.Label9.Text = "EstatusPaq:"
        '
        'StatusCarrierLbl
        '
        Me.StatusCarrierLbl.AutoSize = True
        Me.StatusCarrierLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusCarrierLbl.ForeColor = System.Drawing.Color.Red
        Me.StatusCarrierLbl.Location = New System.Drawing.Point(572, 341)
        Me.StatusCarrierLbl.Name = "StatusCarrierLbl"
        Me.StatusCarrierLbl.Size = New System.Drawing.Size(20, 17)
        Me.StatusCarrierLbl.TabIndex = 21
        Me.StatusCarrierLbl.Text = "..."
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.DataGridView1)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox2.Location = New System.Drawing.Point(3, 359)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1404, 159)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Productos"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.product_id, Me.seller_sku, Me.product_name, Me.quantity_requested, Me.code_bar, Me.dgv1_sale_order_id, Me.dgv1_tracking_number, Me.status_merch, Me.status_mkp, Me.status_carrier, Me.status_carrier_date})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(3, 16)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.Size = New System.Drawing.Size(1398, 140)
        Me.DataGridView1.TabIndex = 0
        '
        'product_id
        '
        Me.product_id.HeaderText = "Sku"
        Me.product_id.Name = "product_id"
        Me.product_id.ReadOnly = True
        Me.product_id.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.product_id.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.product_id.Width = 70
        '
        'seller_sku
        '
        Me.seller_sku.HeaderText = "SellerSku"
        Me.seller_sku.Name = "seller_sku"
        Me.seller_sku.ReadOnly = True
        '
        'product_name
        '
        Me.product_name.HeaderText = "Item"
        Me.product_name.Name = "product_name"
        Me.product_name.ReadOnly = True
        '
        'quantity_requested
        '
        Me.quantity_requested.HeaderText = "Cant"
        Me.quantity_requested.Name = "quantity_requested"
        Me.quantity_requested.ReadOnly = True
        Me.quantity_requested.Width = 50
        '
        'code_bar
        '
        Me.code_bar.HeaderText = "EAN"
        Me.code_bar.Name = "code_bar"
        Me.code_bar.ReadOnly = True
        '
        'dgv1_sale_order_id
        '
        Me.dgv1_sale_order_id.HeaderText = "SOiD"
        Me.dgv1_sale_order_id.Name = "dgv1_sale_order_id"
        Me.dgv1_sale_order_id.ReadOnly = True
        Me.dgv1_sale_order_id.Width = 80
        '
        'dgv1_tracking_number
        '
        Me.dgv1_tracking_number.HeaderText = "NoGuia"
        Me.dgv1_tracking_number.Name = "dgv1_tracking_number"
        Me.dgv1_tracking_number.ReadOnly = True
        '
        'status_merch
        '
        Me.status_merch.HeaderText = "Estatus Merch"
        Me.status_merch.Name = "status_merch"
        Me.status_merch.ReadOnly = True
        '
        'status_mkp
        '
        Me.status_mkp.HeaderText = "Estatus MKP"
        Me.status_mkp.Name = "status_mkp"
        Me.status_mkp.ReadOnly = True
        '
        'status_carrier
        '
        Me.status_carrier.HeaderText = "EstatusPaqueteria"
        Me.status_carrier.Name = "status_carrier"
        Me.status_carrier.ReadOnly = True
        '
        'status_carrier_date
        '
        Me.status_carrier_date.HeaderText = "FechaActPaq"
        Me.status_carrier_date.Name = "status_carrier_date"
        Me.status_carrier_date.ReadOnly = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(226, 343)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 13)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "Estatus MKP:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(17, 343)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(78, 13)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "Estatus Merch:"
        '
        'StatusMerchLbl
        '
        Me.StatusMerchLbl.AutoSize = True
        Me.StatusMerchLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusMerchLbl.ForeColor = System.Drawing.Color.Red
        Me.StatusMerchLbl.Location = New System.Drawing.Point(101, 341)
        Me.StatusMerchLbl.Name = "StatusMerchLbl"
        Me.StatusMerchLbl.Size = New System.Drawing.Size(20, 17)
        Me.StatusMerchLbl.TabIndex = 14
        Me.StatusMerchLbl.Text = "..."
        '
        'StatusMKPLbl
        '
        Me.StatusMKPLbl.AutoSize = True
        Me.StatusMKPLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusMKPLbl.ForeColor = System.Drawing.Color.Red
        Me.StatusMKPLbl.Location = New System.Drawing.Point(303, 339)
        Me.StatusMKPLbl.Name = "StatusMKPLbl"
        Me.StatusMKPLbl.Size = New System.Drawing.Size(20, 17)
        Me.StatusMKPLbl.TabIndex = 15
        Me.StatusMKPLbl.Text = "..."
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(247, 213)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(52, 13)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "No. Guia:"
        '
        'ValidTrackingNumberTxt
        '
        Me.ValidTrackingNumberTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ValidTrackingNumberTxt.Location = New System.Drawing.Point(247, 232)
        Me.ValidTrackingNumberTxt.Name = "ValidTrackingNumberTxt"
        Me.ValidTrackingNumberTxt.ReadOnly = True
        Me.ValidTrackingNumberTxt.Size = New System.Drawing.Size(278, 35)
        Me.ValidTrackingNumberTxt.TabIndex = 14
        '
        'ErrorLbl
        '
        Me.ErrorLbl.AutoSize = True
        Me.ErrorLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ErrorLbl.ForeColor = System.Drawing.Color.Red
        Me.ErrorLbl.Location = New System.Drawing.Point(12, 270)
        Me.ErrorLbl.Name = "ErrorLbl"
        Me.ErrorLbl.Size = New System.Drawing.Size(53, 46)
        Me.ErrorLbl.TabIndex = 13
        Me.ErrorLbl.Text = "..."
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(254, 145)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(45, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Picking:"
        '
        'PickingBatchTxt
        '
        Me.PickingBatchTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PickingBatchTxt.Location = New System.Drawing.Point(250, 164)
        Me.PickingBatchTxt.Name = "PickingBatchTxt"
        Me.PickingBatchTxt.ReadOnly = True
        Me.PickingBatchTxt.Size = New System.Drawing.Size(275, 35)
        Me.PickingBatchTxt.TabIndex = 11
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 145)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(33, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "MKP:"
        '
        'CustomerNameTxt
        '
        Me.CustomerNameTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CustomerNameTxt.Location = New System.Drawing.Point(12, 164)
        Me.CustomerNameTxt.Name = "CustomerNameTxt"
        Me.CustomerNameTxt.ReadOnly = True
        Me.CustomerNameTxt.Size = New System.Drawing.Size(229, 35)
        Me.CustomerNameTxt.TabIndex = 9
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 213)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Paqueteria:"
        '
        'CarrierNameTxt
        '
        Me.CarrierNameTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CarrierNameTxt.Location = New System.Drawing.Point(12, 232)
        Me.CarrierNameTxt.Name = "CarrierNameTxt"
        Me.CarrierNameTxt.ReadOnly = True
        Me.CarrierNameTxt.Size = New System.Drawing.Size(229, 35)
        Me.CarrierNameTxt.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(226, 85)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(114, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Reference Order Num:"
        '
        'ReferenceOrderNumberTxt
        '
        Me.ReferenceOrderNumberTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReferenceOrderNumberTxt.Location = New System.Drawing.Point(152, 101)
        Me.ReferenceOrderNumberTxt.Name = "ReferenceOrderNumberTxt"
        Me.ReferenceOrderNumberTxt.ReadOnly = True
        Me.ReferenceOrderNumberTxt.Size = New System.Drawing.Size(373, 35)
        Me.ReferenceOrderNumberTxt.TabIndex = 5
        '
        'sale_order_id
        '
        Me.sale_order_id.AutoSize = True
        Me.sale_order_id.Location = New System.Drawing.Point(12, 82)
        Me.sale_order_id.Name = "sale_order_id"
        Me.sale_order_id.Size = New System.Drawing.Size(42, 13)
        Me.sale_order_id.TabIndex = 4
        Me.sale_order_id.Text = "#SOiD:"
        '
        'SaleOrderIdTxt
        '
        Me.SaleOrderIdTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SaleOrderIdTxt.Location = New System.Drawing.Point(11, 101)
        Me.SaleOrderIdTxt.Name = "SaleOrderIdTxt"
        Me.SaleOrderIdTxt.ReadOnly = True
        Me.SaleOrderIdTxt.Size = New System.Drawing.Size(135, 35)
        Me.SaleOrderIdTxt.TabIndex = 3
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(539, 40)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(100, 23)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Limpiar"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TrackingNumberTXT
        '
        Me.TrackingNumberTXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 35.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TrackingNumberTXT.Location = New System.Drawing.Point(12, 19)
        Me.TrackingNumberTXT.Name = "TrackingNumberTXT"
        Me.TrackingNumberTXT.Size = New System.Drawing.Size(521, 60)
        Me.TrackingNumberTXT.TabIndex = 0
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.DataGridView4)
        Me.GroupBox7.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.GroupBox7.Location = New System.Drawing.Point(3, 518)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(1404, 230)
        Me.GroupBox7.TabIndex = 20
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "..."
        '
        'DataGridView4
        '
        Me.DataGridView4.AllowUserToAddRows = False
        Me.DataGridView4.AllowUserToDeleteRows = False
        Me.DataGridView4.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView4.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.SOiD, Me.EstatusMerchant, Me.EstatusCanal, Me.Sku, Me.SellerSku, Me.Item, Me.Cant, Me.Plataforma, Me.Paqueteria, Me.TrackingNumber})
        Me.DataGridView4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView4.Location = New System.Drawing.Point(3, 16)
        Me.DataGridView4.Name = "DataGridView4"
        Me.DataGridView4.Size = New System.Drawing.Size(1398, 211)
        Me.DataGridView4.TabIndex = 0
        '
        'SOiD
        '
        Me.SOiD.HeaderText = "SOiD"
        Me.SOiD.Name = "SOiD"
        '
        'EstatusMerchant
        '
        Me.EstatusMerchant.HeaderText = "EstatusMerchant"
        Me.EstatusMerchant.Name = "EstatusMerchant"
        '
        'EstatusCanal
        '
        Me.EstatusCanal.HeaderText = "EstatusCanal"
        Me.EstatusCanal.Name = "EstatusCanal"
        '
        'Sku
        '
        Me.Sku.HeaderText = "Sku"
        Me.Sku.Name = "Sku"
        '
        'SellerSku
        '
        Me.SellerSku.HeaderText = "SellerSku"
        Me.SellerSku.Name = "SellerSku"
        '
        'Item
        '
        Me.Item.HeaderText = "Item"
        Me.Item.Name = "Item"
        '
        'Cant
        '
        Me.Cant.HeaderText = "Cant"
        Me.Cant.Name = "Cant"
        '
        'Plataforma
        '
        Me.Plataforma.HeaderText = "Plataforma"
        Me.Plataforma.Name = "Plataforma"
        '
        'Paqueteria
        '
        Me.Paqueteria.HeaderText = "Paqueteria"
        Me.Paqueteria.Name = "Paqueteria"
        '
        'TrackingNumber
        '
        Me.TrackingNumber.HeaderText = "TrackingNumber"
        Me.TrackingNumber.Name = "TrackingNumber"
        '
        'WarehouseValidaEmpacado
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1410, 751)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "WarehouseValidaEmpacado"
        Me.Text = "Validador de Empacado"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.Button5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox7.ResumeLayout(False)
        CType(Me.DataGridView4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chb_FilterByDate As System.Windows.Forms.CheckBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Button5 As Telerik.WinControls.UI.RadButton
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents StatusCarrierLbl As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents product_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents seller_sku As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents product_name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents quantity_requested As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents code_bar As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgv1_sale_order_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgv1_tracking_number As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents status_merch As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents status_mkp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents status_carrier As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents status_carrier_date As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents StatusMerchLbl As System.Windows.Forms.Label
    Friend WithEvents StatusMKPLbl As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ValidTrackingNumberTxt As System.Windows.Forms.TextBox
    Friend WithEvents ErrorLbl As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents PickingBatchTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CustomerNameTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CarrierNameTxt As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ReferenceOrderNumberTxt As System.Windows.Forms.TextBox
    Friend WithEvents sale_order_id As System.Windows.Forms.Label
    Friend WithEvents SaleOrderIdTxt As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TrackingNumberTXT As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView4 As DataGridView
    Friend WithEvents SOiD As DataGridViewTextBoxColumn
    Friend WithEvents EstatusMerchant As DataGridViewTextBoxColumn
    Friend WithEvents EstatusCanal As DataGridViewTextBoxColumn
    Friend WithEvents Sku As DataGridViewTextBoxColumn
    Friend WithEvents SellerSku As DataGridViewTextBoxColumn
    Friend WithEvents Item As DataGridViewTextBoxColumn
    Friend WithEvents Cant As DataGridViewTextBoxColumn
    Friend WithEvents Plataforma As DataGridViewTextBoxColumn
    Friend WithEvents Paqueteria As DataGridViewTextBoxColumn
    Friend WithEvents TrackingNumber As DataGridViewTextBoxColumn
    Friend WithEvents CarrierIdCB As ComboBox
    Friend WithEvents Label10 As Label
End Class
