<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class WareHouseControlCancelados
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WareHouseControlCancelados))
        Me.dgvControlcancelados = New System.Windows.Forms.DataGridView()
        Me.product_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.seller_sku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.product_name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.quantity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.codebar = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sale_order_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sale_order_detail_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.groupBox1 = New System.Windows.Forms.GroupBox()
        Me.lnkTerminar = New System.Windows.Forms.LinkLabel()
        Me.lblGuiatext = New System.Windows.Forms.Label()
        Me.chkMultiguia = New System.Windows.Forms.CheckBox()
        Me.lblGuia = New System.Windows.Forms.Label()
        Me.chkNormal = New System.Windows.Forms.CheckBox()
        Me.chkCart = New System.Windows.Forms.CheckBox()
        Me.chkKit = New System.Windows.Forms.CheckBox()
        Me.MultiguiaFlagTextLbl = New System.Windows.Forms.Label()
        Me.MultiguiaContLbl = New System.Windows.Forms.Label()
        Me.MultiguiaFlagLbl = New System.Windows.Forms.Label()
        Me.AvoidPackingCountFlagLbl = New System.Windows.Forms.Label()
        Me.ReferenceOrderNumberLBL = New System.Windows.Forms.Label()
        Me.CarrierNameLbl = New System.Windows.Forms.Label()
        Me.TotalQuantityLbl = New System.Windows.Forms.Label()
        Me.WarehouseIdCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.cmbUsers = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.lnkLimpiar = New System.Windows.Forms.LinkLabel()
        Me.lnkBorrar = New System.Windows.Forms.LinkLabel()
        Me.lblRecepcion = New System.Windows.Forms.Label()
        Me.BtnGuardarPallet = New System.Windows.Forms.Button()
        Me.lblNoPira = New System.Windows.Forms.Label()
        Me.txtbatchControl = New System.Windows.Forms.TextBox()
        Me.TotalCountTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.ErrorLbl = New Telerik.WinControls.UI.RadLabel()
        Me.TrackingNumberTXT = New Telerik.WinControls.UI.RadTextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.dgvBatchCancelados = New System.Windows.Forms.DataGridView()
        Me.Numero_guia = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.is_kit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.is_Cart = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.is_multiguia = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ItemTxt = New Telerik.WinControls.UI.RadTextBox()
        CType(Me.dgvControlcancelados, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.groupBox1.SuspendLayout()
        CType(Me.WarehouseIdCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TotalCountTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ErrorLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackingNumberTXT, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgvBatchCancelados, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ItemTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvControlcancelados
        '
        Me.dgvControlcancelados.AllowUserToAddRows = False
        Me.dgvControlcancelados.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvControlcancelados.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.dgvControlcancelados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvControlcancelados.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.product_id, Me.seller_sku, Me.product_name, Me.quantity, Me.codebar, Me.sale_order_id, Me.sale_order_detail_id})
        Me.dgvControlcancelados.Location = New System.Drawing.Point(0, 26)
        Me.dgvControlcancelados.Name = "dgvControlcancelados"
        Me.dgvControlcancelados.RowHeadersWidth = 51
        Me.dgvControlcancelados.RowTemplate.Height = 24
        Me.dgvControlcancelados.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvControlcancelados.Size = New System.Drawing.Size(663, 319)
        Me.dgvControlcancelados.TabIndex = 27
        '
        'product_id
        '
        Me.product_id.HeaderText = "product_id"
        Me.product_id.MinimumWidth = 6
        Me.product_id.Name = "product_id"
        Me.product_id.Width = 125
        '
        'seller_sku
        '
        Me.seller_sku.HeaderText = "seller_sku"
        Me.seller_sku.MinimumWidth = 6
        Me.seller_sku.Name = "seller_sku"
        Me.seller_sku.Width = 125
        '
        'product_name
        '
        Me.product_name.HeaderText = "product_name"
        Me.product_name.MinimumWidth = 6
        Me.product_name.Name = "product_name"
        Me.product_name.Width = 125
        '
        'quantity
        '
        Me.quantity.HeaderText = "quantity"
        Me.quantity.MinimumWidth = 6
        Me.quantity.Name = "quantity"
        Me.quantity.Width = 125
        '
        'codebar
        '
        Me.codebar.HeaderText = "codebar"
        Me.codebar.MinimumWidth = 6
        Me.codebar.Name = "codebar"
        Me.codebar.Width = 125
        '
        'sale_order_id
        '
        Me.sale_order_id.HeaderText = "sale_order_id"
        Me.sale_order_id.MinimumWidth = 6
        Me.sale_order_id.Name = "sale_order_id"
        Me.sale_order_id.Width = 125
        '
        'sale_order_detail_id
        '
        Me.sale_order_detail_id.HeaderText = "sale_order_detail_id"
        Me.sale_order_detail_id.MinimumWidth = 6
        Me.sale_order_detail_id.Name = "sale_order_detail_id"
        Me.sale_order_detail_id.Width = 125
        '
        'groupBox1
        '
        Me.groupBox1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.groupBox1.Controls.Add(Me.lnkTerminar)
        Me.groupBox1.Controls.Add(Me.lblGuiatext)
        Me.groupBox1.Controls.Add(Me.chkMultiguia)
        Me.groupBox1.Controls.Add(Me.lblGuia)
        Me.groupBox1.Controls.Add(Me.chkNormal)
        Me.groupBox1.Controls.Add(Me.chkCart)
        Me.groupBox1.Controls.Add(Me.chkKit)
        Me.groupBox1.Controls.Add(Me.MultiguiaFlagTextLbl)
        Me.groupBox1.Controls.Add(Me.MultiguiaContLbl)
        Me.groupBox1.Controls.Add(Me.MultiguiaFlagLbl)
        Me.groupBox1.Controls.Add(Me.AvoidPackingCountFlagLbl)
        Me.groupBox1.Controls.Add(Me.ReferenceOrderNumberLBL)
        Me.groupBox1.Controls.Add(Me.CarrierNameLbl)
        Me.groupBox1.Controls.Add(Me.TotalQuantityLbl)
        Me.groupBox1.Controls.Add(Me.WarehouseIdCB)
        Me.groupBox1.Controls.Add(Me.cmbUsers)
        Me.groupBox1.Controls.Add(Me.Label2)
        Me.groupBox1.Controls.Add(Me.lnkLimpiar)
        Me.groupBox1.Controls.Add(Me.lnkBorrar)
        Me.groupBox1.Controls.Add(Me.lblRecepcion)
        Me.groupBox1.Controls.Add(Me.BtnGuardarPallet)
        Me.groupBox1.Controls.Add(Me.lblNoPira)
        Me.groupBox1.Controls.Add(Me.txtbatchControl)
        Me.groupBox1.Controls.Add(Me.TotalCountTXT)
        Me.groupBox1.Controls.Add(Me.ErrorLbl)
        Me.groupBox1.Controls.Add(Me.TrackingNumberTXT)
        Me.groupBox1.Location = New System.Drawing.Point(50, 2)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(1305, 189)
        Me.groupBox1.TabIndex = 26
        Me.groupBox1.TabStop = False
        '
        'lnkTerminar
        '
        Me.lnkTerminar.AutoSize = True
        Me.lnkTerminar.Location = New System.Drawing.Point(659, 119)
        Me.lnkTerminar.Name = "lnkTerminar"
        Me.lnkTerminar.Size = New System.Drawing.Size(76, 16)
        Me.lnkTerminar.TabIndex = 62
        Me.lnkTerminar.TabStop = True
        Me.lnkTerminar.Text = "Nueva guia"
        '
        'lblGuiatext
        '
        Me.lblGuiatext.AutoSize = True
        Me.lblGuiatext.Location = New System.Drawing.Point(705, 94)
        Me.lblGuiatext.Name = "lblGuiatext"
        Me.lblGuiatext.Size = New System.Drawing.Size(16, 16)
        Me.lblGuiatext.TabIndex = 61
        Me.lblGuiatext.Text = "..."
        '
        'chkMultiguia
        '
        Me.chkMultiguia.AutoSize = True
        Me.chkMultiguia.Location = New System.Drawing.Point(208, 129)
        Me.chkMultiguia.Name = "chkMultiguia"
        Me.chkMultiguia.Size = New System.Drawing.Size(82, 20)
        Me.chkMultiguia.TabIndex = 60
        Me.chkMultiguia.Text = "Multiguia"
        Me.chkMultiguia.UseVisualStyleBackColor = True
        '
        'lblGuia
        '
        Me.lblGuia.AutoSize = True
        Me.lblGuia.Location = New System.Drawing.Point(659, 95)
        Me.lblGuia.Name = "lblGuia"
        Me.lblGuia.Size = New System.Drawing.Size(38, 16)
        Me.lblGuia.TabIndex = 59
        Me.lblGuia.Text = "Guia:"
        '
        'chkNormal
        '
        Me.chkNormal.AutoSize = True
        Me.chkNormal.Location = New System.Drawing.Point(11, 133)
        Me.chkNormal.Name = "chkNormal"
        Me.chkNormal.Size = New System.Drawing.Size(104, 20)
        Me.chkNormal.TabIndex = 58
        Me.chkNormal.Text = "Guia Normal"
        Me.chkNormal.UseVisualStyleBackColor = True
        '
        'chkCart
        '
        Me.chkCart.AutoSize = True
        Me.chkCart.Location = New System.Drawing.Point(11, 98)
        Me.chkCart.Name = "chkCart"
        Me.chkCart.Size = New System.Drawing.Size(68, 20)
        Me.chkCart.TabIndex = 57
        Me.chkCart.Text = "Carrito"
        Me.chkCart.UseVisualStyleBackColor = True
        '
        'chkKit
        '
        Me.chkKit.AutoSize = True
        Me.chkKit.Location = New System.Drawing.Point(208, 98)
        Me.chkKit.Name = "chkKit"
        Me.chkKit.Size = New System.Drawing.Size(42, 20)
        Me.chkKit.TabIndex = 56
        Me.chkKit.Text = "kit"
        Me.chkKit.UseVisualStyleBackColor = True
        '
        'MultiguiaFlagTextLbl
        '
        Me.MultiguiaFlagTextLbl.AutoSize = True
        Me.MultiguiaFlagTextLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MultiguiaFlagTextLbl.Location = New System.Drawing.Point(890, 131)
        Me.MultiguiaFlagTextLbl.Name = "MultiguiaFlagTextLbl"
        Me.MultiguiaFlagTextLbl.Size = New System.Drawing.Size(21, 20)
        Me.MultiguiaFlagTextLbl.TabIndex = 55
        Me.MultiguiaFlagTextLbl.Text = "..."
        '
        'MultiguiaContLbl
        '
        Me.MultiguiaContLbl.AutoSize = True
        Me.MultiguiaContLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MultiguiaContLbl.Location = New System.Drawing.Point(863, 98)
        Me.MultiguiaContLbl.Name = "MultiguiaContLbl"
        Me.MultiguiaContLbl.Size = New System.Drawing.Size(21, 20)
        Me.MultiguiaContLbl.TabIndex = 54
        Me.MultiguiaContLbl.Text = "..."
        '
        'MultiguiaFlagLbl
        '
        Me.MultiguiaFlagLbl.AutoSize = True
        Me.MultiguiaFlagLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MultiguiaFlagLbl.Location = New System.Drawing.Point(890, 151)
        Me.MultiguiaFlagLbl.Name = "MultiguiaFlagLbl"
        Me.MultiguiaFlagLbl.Size = New System.Drawing.Size(21, 20)
        Me.MultiguiaFlagLbl.TabIndex = 53
        Me.MultiguiaFlagLbl.Text = "..."
        '
        'AvoidPackingCountFlagLbl
        '
        Me.AvoidPackingCountFlagLbl.AutoSize = True
        Me.AvoidPackingCountFlagLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AvoidPackingCountFlagLbl.Location = New System.Drawing.Point(890, 98)
        Me.AvoidPackingCountFlagLbl.Name = "AvoidPackingCountFlagLbl"
        Me.AvoidPackingCountFlagLbl.Size = New System.Drawing.Size(21, 20)
        Me.AvoidPackingCountFlagLbl.TabIndex = 52
        Me.AvoidPackingCountFlagLbl.Text = "..."
        '
        'ReferenceOrderNumberLBL
        '
        Me.ReferenceOrderNumberLBL.AutoSize = True
        Me.ReferenceOrderNumberLBL.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ReferenceOrderNumberLBL.Location = New System.Drawing.Point(890, 115)
        Me.ReferenceOrderNumberLBL.Name = "ReferenceOrderNumberLBL"
        Me.ReferenceOrderNumberLBL.Size = New System.Drawing.Size(21, 20)
        Me.ReferenceOrderNumberLBL.TabIndex = 51
        Me.ReferenceOrderNumberLBL.Text = "..."
        '
        'CarrierNameLbl
        '
        Me.CarrierNameLbl.AutoSize = True
        Me.CarrierNameLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CarrierNameLbl.Location = New System.Drawing.Point(89, 96)
        Me.CarrierNameLbl.Name = "CarrierNameLbl"
        Me.CarrierNameLbl.Size = New System.Drawing.Size(20, 17)
        Me.CarrierNameLbl.TabIndex = 50
        Me.CarrierNameLbl.Text = "..."
        '
        'TotalQuantityLbl
        '
        Me.TotalQuantityLbl.AutoSize = True
        Me.TotalQuantityLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TotalQuantityLbl.Location = New System.Drawing.Point(863, 115)
        Me.TotalQuantityLbl.Name = "TotalQuantityLbl"
        Me.TotalQuantityLbl.Size = New System.Drawing.Size(21, 20)
        Me.TotalQuantityLbl.TabIndex = 48
        Me.TotalQuantityLbl.Text = "..."
        '
        'WarehouseIdCB
        '
        Me.WarehouseIdCB.DropDownAnimationEnabled = True
        Me.WarehouseIdCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.WarehouseIdCB.Location = New System.Drawing.Point(1010, 13)
        Me.WarehouseIdCB.Name = "WarehouseIdCB"
        Me.WarehouseIdCB.Size = New System.Drawing.Size(160, 24)
        Me.WarehouseIdCB.TabIndex = 47
        '
        'cmbUsers
        '
        Me.cmbUsers.DropDownAnimationEnabled = True
        Me.cmbUsers.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.cmbUsers.Location = New System.Drawing.Point(1010, 50)
        Me.cmbUsers.Name = "cmbUsers"
        Me.cmbUsers.Size = New System.Drawing.Size(160, 24)
        Me.cmbUsers.TabIndex = 46
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(947, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 18)
        Me.Label2.TabIndex = 45
        Me.Label2.Text = "Almacen:"
        '
        'lnkLimpiar
        '
        Me.lnkLimpiar.AutoSize = True
        Me.lnkLimpiar.Location = New System.Drawing.Point(1052, 133)
        Me.lnkLimpiar.Name = "lnkLimpiar"
        Me.lnkLimpiar.Size = New System.Drawing.Size(51, 16)
        Me.lnkLimpiar.TabIndex = 43
        Me.lnkLimpiar.TabStop = True
        Me.lnkLimpiar.Text = "Limpiar"
        '
        'lnkBorrar
        '
        Me.lnkBorrar.AutoSize = True
        Me.lnkBorrar.Location = New System.Drawing.Point(1134, 133)
        Me.lnkBorrar.Name = "lnkBorrar"
        Me.lnkBorrar.Size = New System.Drawing.Size(44, 16)
        Me.lnkBorrar.TabIndex = 42
        Me.lnkBorrar.TabStop = True
        Me.lnkBorrar.Text = "Borrar"
        '
        'lblRecepcion
        '
        Me.lblRecepcion.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRecepcion.AutoSize = True
        Me.lblRecepcion.Location = New System.Drawing.Point(914, 57)
        Me.lblRecepcion.Name = "lblRecepcion"
        Me.lblRecepcion.Size = New System.Drawing.Size(86, 16)
        Me.lblRecepcion.TabIndex = 40
        Me.lblRecepcion.Text = "Quien recibe:"
        '
        'BtnGuardarPallet
        '
        Me.BtnGuardarPallet.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.BtnGuardarPallet.Location = New System.Drawing.Point(1184, 118)
        Me.BtnGuardarPallet.Name = "BtnGuardarPallet"
        Me.BtnGuardarPallet.Size = New System.Drawing.Size(107, 31)
        Me.BtnGuardarPallet.TabIndex = 39
        Me.BtnGuardarPallet.Text = "Guardar"
        Me.BtnGuardarPallet.UseVisualStyleBackColor = True
        '
        'lblNoPira
        '
        Me.lblNoPira.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblNoPira.AutoSize = True
        Me.lblNoPira.Location = New System.Drawing.Point(1134, 96)
        Me.lblNoPira.Name = "lblNoPira"
        Me.lblNoPira.Size = New System.Drawing.Size(44, 16)
        Me.lblNoPira.TabIndex = 38
        Me.lblNoPira.Text = "Batch:"
        '
        'txtbatchControl
        '
        Me.txtbatchControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtbatchControl.Location = New System.Drawing.Point(1184, 92)
        Me.txtbatchControl.Name = "txtbatchControl"
        Me.txtbatchControl.Size = New System.Drawing.Size(107, 22)
        Me.txtbatchControl.TabIndex = 37
        '
        'TotalCountTXT
        '
        Me.TotalCountTXT.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TotalCountTXT.BackColor = System.Drawing.Color.Black
        Me.TotalCountTXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 35.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TotalCountTXT.ForeColor = System.Drawing.Color.White
        Me.TotalCountTXT.Location = New System.Drawing.Point(1184, 13)
        Me.TotalCountTXT.Name = "TotalCountTXT"
        Me.TotalCountTXT.Size = New System.Drawing.Size(107, 72)
        Me.TotalCountTXT.TabIndex = 33
        Me.TotalCountTXT.Text = "0"
        Me.TotalCountTXT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ErrorLbl
        '
        Me.ErrorLbl.BackColor = System.Drawing.Color.Red
        Me.ErrorLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 30.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ErrorLbl.ForeColor = System.Drawing.Color.White
        Me.ErrorLbl.Location = New System.Drawing.Point(11, 90)
        Me.ErrorLbl.Name = "ErrorLbl"
        Me.ErrorLbl.Size = New System.Drawing.Size(2, 2)
        Me.ErrorLbl.TabIndex = 12
        '
        'TrackingNumberTXT
        '
        Me.TrackingNumberTXT.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.TrackingNumberTXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 35.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TrackingNumberTXT.Location = New System.Drawing.Point(9, 16)
        Me.TrackingNumberTXT.Name = "TrackingNumberTXT"
        Me.TrackingNumberTXT.Size = New System.Drawing.Size(902, 72)
        Me.TrackingNumberTXT.TabIndex = 3
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.dgvBatchCancelados)
        Me.GroupBox2.Controls.Add(Me.ItemTxt)
        Me.GroupBox2.Controls.Add(Me.dgvControlcancelados)
        Me.GroupBox2.Location = New System.Drawing.Point(5, 196)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1396, 351)
        Me.GroupBox2.TabIndex = 28
        Me.GroupBox2.TabStop = False
        '
        'dgvBatchCancelados
        '
        Me.dgvBatchCancelados.AllowUserToAddRows = False
        Me.dgvBatchCancelados.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvBatchCancelados.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.dgvBatchCancelados.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvBatchCancelados.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Numero_guia, Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.is_kit, Me.is_Cart, Me.is_multiguia})
        Me.dgvBatchCancelados.Location = New System.Drawing.Point(669, 104)
        Me.dgvBatchCancelados.Name = "dgvBatchCancelados"
        Me.dgvBatchCancelados.RowHeadersWidth = 51
        Me.dgvBatchCancelados.RowTemplate.Height = 24
        Me.dgvBatchCancelados.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvBatchCancelados.Size = New System.Drawing.Size(721, 241)
        Me.dgvBatchCancelados.TabIndex = 28
        '
        'Numero_guia
        '
        Me.Numero_guia.HeaderText = "No. Guia"
        Me.Numero_guia.MinimumWidth = 6
        Me.Numero_guia.Name = "Numero_guia"
        Me.Numero_guia.Width = 125
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "product_id"
        Me.DataGridViewTextBoxColumn1.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Width = 125
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "seller_sku"
        Me.DataGridViewTextBoxColumn2.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Width = 125
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "product_name"
        Me.DataGridViewTextBoxColumn3.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.Width = 125
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "quantity"
        Me.DataGridViewTextBoxColumn4.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.Width = 125
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "codebar"
        Me.DataGridViewTextBoxColumn5.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.Width = 125
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "sale_order_id"
        Me.DataGridViewTextBoxColumn6.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.Width = 125
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "sale_order_detail_id"
        Me.DataGridViewTextBoxColumn7.MinimumWidth = 6
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.Width = 125
        '
        'is_kit
        '
        Me.is_kit.HeaderText = "is kit"
        Me.is_kit.MinimumWidth = 6
        Me.is_kit.Name = "is_kit"
        Me.is_kit.Width = 125
        '
        'is_Cart
        '
        Me.is_Cart.HeaderText = "is cart"
        Me.is_Cart.MinimumWidth = 6
        Me.is_Cart.Name = "is_Cart"
        Me.is_Cart.Width = 125
        '
        'is_multiguia
        '
        Me.is_multiguia.HeaderText = "multiguia"
        Me.is_multiguia.MinimumWidth = 6
        Me.is_multiguia.Name = "is_multiguia"
        Me.is_multiguia.Width = 125
        '
        'ItemTxt
        '
        Me.ItemTxt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ItemTxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 35.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ItemTxt.Location = New System.Drawing.Point(669, 26)
        Me.ItemTxt.Name = "ItemTxt"
        Me.ItemTxt.Size = New System.Drawing.Size(721, 72)
        Me.ItemTxt.TabIndex = 4
        '
        'WareHouseControlCancelados
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1413, 559)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.groupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "WareHouseControlCancelados"
        Me.Text = "Control de Pedidos Cancelados"
        CType(Me.dgvControlcancelados, System.ComponentModel.ISupportInitialize).EndInit()
        Me.groupBox1.ResumeLayout(False)
        Me.groupBox1.PerformLayout()
        CType(Me.WarehouseIdCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbUsers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TotalCountTXT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ErrorLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackingNumberTXT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.dgvBatchCancelados, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ItemTxt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents dgvControlcancelados As DataGridView
    Private WithEvents groupBox1 As GroupBox
    Friend WithEvents WarehouseIdCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents cmbUsers As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Private WithEvents lnkLimpiar As LinkLabel
    Private WithEvents lnkBorrar As LinkLabel
    Private WithEvents lblRecepcion As Label
    Private WithEvents BtnGuardarPallet As Button
    Private WithEvents lblNoPira As Label
    Private WithEvents txtbatchControl As TextBox
    Friend WithEvents TotalCountTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents ErrorLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TrackingNumberTXT As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents TotalQuantityLbl As Label
    Friend WithEvents CarrierNameLbl As Label
    Friend WithEvents ReferenceOrderNumberLBL As Label
    Friend WithEvents AvoidPackingCountFlagLbl As Label
    Friend WithEvents MultiguiaFlagLbl As Label
    Friend WithEvents MultiguiaFlagTextLbl As Label
    Friend WithEvents MultiguiaContLbl As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents ItemTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents product_id As DataGridViewTextBoxColumn
    Friend WithEvents seller_sku As DataGridViewTextBoxColumn
    Friend WithEvents product_name As DataGridViewTextBoxColumn
    Friend WithEvents quantity As DataGridViewTextBoxColumn
    Friend WithEvents codebar As DataGridViewTextBoxColumn
    Friend WithEvents sale_order_id As DataGridViewTextBoxColumn
    Friend WithEvents sale_order_detail_id As DataGridViewTextBoxColumn
    Friend WithEvents chkNormal As CheckBox
    Friend WithEvents chkCart As CheckBox
    Friend WithEvents chkKit As CheckBox
    Friend WithEvents lblGuia As Label
    Friend WithEvents chkMultiguia As CheckBox
    Friend WithEvents lblGuiatext As Label
    Private WithEvents dgvBatchCancelados As DataGridView
    Friend WithEvents lnkTerminar As LinkLabel
    Friend WithEvents Numero_guia As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As DataGridViewTextBoxColumn
    Friend WithEvents is_kit As DataGridViewTextBoxColumn
    Friend WithEvents is_Cart As DataGridViewTextBoxColumn
    Friend WithEvents is_multiguia As DataGridViewTextBoxColumn
End Class
