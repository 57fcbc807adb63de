<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Warehouse_Outs_ShipmentMonitor
    Inherits Telerik.WinControls.UI.RadForm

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
        Me.GBX_filters = New System.Windows.Forms.GroupBox()
        Me.LBL_customer = New Telerik.WinControls.UI.RadLabel()
        Me.RLT_customer = New Telerik.WinControls.UI.RadListControl()
        Me.LBL_carrier = New Telerik.WinControls.UI.RadLabel()
        Me.RLT_carrier = New Telerik.WinControls.UI.RadListControl()
        Me.LBL_statusMerch = New Telerik.WinControls.UI.RadLabel()
        Me.RLT_statusMerch = New Telerik.WinControls.UI.RadListControl()
        Me.LBL_statusMkp = New Telerik.WinControls.UI.RadLabel()
        Me.RLT_statusMkp = New Telerik.WinControls.UI.RadListControl()
        Me.LBL_statusCarrier = New Telerik.WinControls.UI.RadLabel()
        Me.RLT_statusCarrier = New Telerik.WinControls.UI.RadListControl()
        Me.LBL_search = New Telerik.WinControls.UI.RadLabel()
        Me.TBX_search = New Telerik.WinControls.UI.RadTextBox()
        Me.LBL_warehouse = New Telerik.WinControls.UI.RadLabel()
        Me.CBX_warehouse = New Telerik.WinControls.UI.RadDropDownList()
        Me.CHK_batch = New Telerik.WinControls.UI.RadCheckBox()
        Me.TBX_batch = New Telerik.WinControls.UI.RadTextBox()
        Me.CHK_dates = New Telerik.WinControls.UI.RadCheckBox()
        Me.DTP_from = New System.Windows.Forms.DateTimePicker()
        Me.DTP_to = New System.Windows.Forms.DateTimePicker()
        Me.RB_normalType = New Telerik.WinControls.UI.RadRadioButton()
        Me.RB_returnType = New Telerik.WinControls.UI.RadRadioButton()
        Me.RB_warrantyType = New Telerik.WinControls.UI.RadRadioButton()
        Me.BTN_search = New Telerik.WinControls.UI.RadButton()
        Me.GBX_actions = New System.Windows.Forms.GroupBox()
        Me.CHK_selectAll = New Telerik.WinControls.UI.RadCheckBox()
        Me.CBX_actions = New Telerik.WinControls.UI.RadDropDownList()
        Me.BTN_apply = New Telerik.WinControls.UI.RadButton()
        Me.BTN_export = New Telerik.WinControls.UI.RadButton()
        Me.GBX_results = New System.Windows.Forms.GroupBox()
        Me.DGV_results = New System.Windows.Forms.DataGridView()
        Me.GBX_filters.SuspendLayout()
        Me.GBX_actions.SuspendLayout()
        Me.GBX_results.SuspendLayout()
        CType(Me.DGV_results, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GBX_filters
        '
        Me.GBX_filters.Controls.Add(Me.LBL_customer)
        Me.GBX_filters.Controls.Add(Me.RLT_customer)
        Me.GBX_filters.Controls.Add(Me.LBL_carrier)
        Me.GBX_filters.Controls.Add(Me.RLT_carrier)
        Me.GBX_filters.Controls.Add(Me.LBL_statusMerch)
        Me.GBX_filters.Controls.Add(Me.RLT_statusMerch)
        Me.GBX_filters.Controls.Add(Me.LBL_statusMkp)
        Me.GBX_filters.Controls.Add(Me.RLT_statusMkp)
        Me.GBX_filters.Controls.Add(Me.LBL_statusCarrier)
        Me.GBX_filters.Controls.Add(Me.RLT_statusCarrier)
        Me.GBX_filters.Controls.Add(Me.LBL_search)
        Me.GBX_filters.Controls.Add(Me.TBX_search)
        Me.GBX_filters.Controls.Add(Me.LBL_warehouse)
        Me.GBX_filters.Controls.Add(Me.CBX_warehouse)
        Me.GBX_filters.Controls.Add(Me.CHK_batch)
        Me.GBX_filters.Controls.Add(Me.TBX_batch)
        Me.GBX_filters.Controls.Add(Me.CHK_dates)
        Me.GBX_filters.Controls.Add(Me.DTP_from)
        Me.GBX_filters.Controls.Add(Me.DTP_to)
        Me.GBX_filters.Controls.Add(Me.RB_normalType)
        Me.GBX_filters.Controls.Add(Me.RB_returnType)
        Me.GBX_filters.Controls.Add(Me.RB_warrantyType)
        Me.GBX_filters.Controls.Add(Me.BTN_search)
        Me.GBX_filters.Controls.Add(Me.GBX_actions)
        Me.GBX_filters.Dock = System.Windows.Forms.DockStyle.Top
        Me.GBX_filters.Location = New System.Drawing.Point(0, 0)
        Me.GBX_filters.Name = "GBX_filters"
        Me.GBX_filters.Size = New System.Drawing.Size(1100, 180)
        Me.GBX_filters.TabIndex = 0
        Me.GBX_filters.TabStop = False
        Me.GBX_filters.Text = "Busqueda"
        '
        'LBL_customer
        '
        Me.LBL_customer.AutoSize = True
        Me.LBL_customer.Location = New System.Drawing.Point(10, 18)
        Me.LBL_customer.Name = "LBL_customer"
        Me.LBL_customer.Size = New System.Drawing.Size(42, 13)
        Me.LBL_customer.TabIndex = 0
        Me.LBL_customer.Text = "Cliente:"
        '
        'RLT_customer
        '
        Me.RLT_customer.FormattingEnabled = True
        Me.RLT_customer.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.RLT_customer.Location = New System.Drawing.Point(10, 34)
        Me.RLT_customer.Name = "RLT_customer"
        Me.RLT_customer.Size = New System.Drawing.Size(150, 95)
        Me.RLT_customer.TabIndex = 1
        '
        'LBL_carrier
        '
        Me.LBL_carrier.AutoSize = True
        Me.LBL_carrier.Location = New System.Drawing.Point(170, 18)
        Me.LBL_carrier.Name = "LBL_carrier"
        Me.LBL_carrier.Size = New System.Drawing.Size(60, 13)
        Me.LBL_carrier.TabIndex = 2
        Me.LBL_carrier.Text = "Paqueteria:"
        '
        'RLT_carrier
        '
        Me.RLT_carrier.FormattingEnabled = True
        Me.RLT_carrier.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.RLT_carrier.Location = New System.Drawing.Point(170, 34)
        Me.RLT_carrier.Name = "RLT_carrier"
        Me.RLT_carrier.Size = New System.Drawing.Size(130, 95)
        Me.RLT_carrier.TabIndex = 3
        '
        'LBL_statusMerch
        '
        Me.LBL_statusMerch.AutoSize = True
        Me.LBL_statusMerch.Location = New System.Drawing.Point(310, 18)
        Me.LBL_statusMerch.Name = "LBL_statusMerch"
        Me.LBL_statusMerch.Size = New System.Drawing.Size(72, 13)
        Me.LBL_statusMerch.TabIndex = 4
        Me.LBL_statusMerch.Text = "EstatusMerch:"
        '
        'RLT_statusMerch
        '
        Me.RLT_statusMerch.FormattingEnabled = True
        Me.RLT_statusMerch.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.RLT_statusMerch.Location = New System.Drawing.Point(310, 34)
        Me.RLT_statusMerch.Name = "RLT_statusMerch"
        Me.RLT_statusMerch.Size = New System.Drawing.Size(120, 95)
        Me.RLT_statusMerch.TabIndex = 5
        '
        'LBL_statusMkp
        '
        Me.LBL_statusMkp.AutoSize = True
        Me.LBL_statusMkp.Location = New System.Drawing.Point(440, 18)
        Me.LBL_statusMkp.Name = "LBL_statusMkp"
        Me.LBL_statusMkp.Size = New System.Drawing.Size(67, 13)
        Me.LBL_statusMkp.TabIndex = 6
        Me.LBL_statusMkp.Text = "EstatusCanal:"
        '
        'RLT_statusMkp
        '
        Me.RLT_statusMkp.FormattingEnabled = True
        Me.RLT_statusMkp.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.RLT_statusMkp.Location = New System.Drawing.Point(440, 34)
        Me.RLT_statusMkp.Name = "RLT_statusMkp"
        Me.RLT_statusMkp.Size = New System.Drawing.Size(120, 95)
        Me.RLT_statusMkp.TabIndex = 7
        '
        'LBL_statusCarrier
        '
        Me.LBL_statusCarrier.AutoSize = True
        Me.LBL_statusCarrier.Location = New System.Drawing.Point(570, 18)
        Me.LBL_statusCarrier.Name = "LBL_statusCarrier"
        Me.LBL_statusCarrier.Size = New System.Drawing.Size(92, 13)
        Me.LBL_statusCarrier.TabIndex = 8
        Me.LBL_statusCarrier.Text = "EstatusPaqueteria:"
        '
        'RLT_statusCarrier
        '
        Me.RLT_statusCarrier.FormattingEnabled = True
        Me.RLT_statusCarrier.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.RLT_statusCarrier.Location = New System.Drawing.Point(570, 34)
        Me.RLT_statusCarrier.Name = "RLT_statusCarrier"
        Me.RLT_statusCarrier.Size = New System.Drawing.Size(120, 95)
        Me.RLT_statusCarrier.TabIndex = 9
        '
        'LBL_search
        '
        Me.LBL_search.AutoSize = True
        Me.LBL_search.Location = New System.Drawing.Point(710, 18)
        Me.LBL_search.Name = "LBL_search"
        Me.LBL_search.Size = New System.Drawing.Size(43, 13)
        Me.LBL_search.TabIndex = 10
        Me.LBL_search.Text = "Buscar:"
        '
        'TBX_search
        '
        Me.TBX_search.Location = New System.Drawing.Point(770, 15)
        Me.TBX_search.Name = "TBX_search"
        Me.TBX_search.Size = New System.Drawing.Size(200, 20)
        Me.TBX_search.TabIndex = 11
        '
        'LBL_warehouse
        '
        Me.LBL_warehouse.AutoSize = True
        Me.LBL_warehouse.Location = New System.Drawing.Point(710, 46)
        Me.LBL_warehouse.Name = "LBL_warehouse"
        Me.LBL_warehouse.Size = New System.Drawing.Size(47, 13)
        Me.LBL_warehouse.TabIndex = 12
        Me.LBL_warehouse.Text = "Almacen:"
        '
        'CBX_warehouse
        '
        Me.CBX_warehouse.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.CBX_warehouse.FormattingEnabled = True
        Me.CBX_warehouse.Location = New System.Drawing.Point(770, 43)
        Me.CBX_warehouse.Name = "CBX_warehouse"
        Me.CBX_warehouse.Size = New System.Drawing.Size(200, 21)
        Me.CBX_warehouse.TabIndex = 13
        '
        'CHK_batch
        '
        Me.CHK_batch.AutoSize = True
        Me.CHK_batch.Location = New System.Drawing.Point(710, 74)
        Me.CHK_batch.Name = "CHK_batch"
        Me.CHK_batch.Size = New System.Drawing.Size(54, 17)
        Me.CHK_batch.TabIndex = 14
        Me.CHK_batch.Text = "Batch:"
        '
        'TBX_batch
        '
        Me.TBX_batch.Location = New System.Drawing.Point(770, 71)
        Me.TBX_batch.Name = "TBX_batch"
        Me.TBX_batch.Size = New System.Drawing.Size(200, 20)
        Me.TBX_batch.TabIndex = 15
        '
        'CHK_dates
        '
        Me.CHK_dates.AutoSize = True
        Me.CHK_dates.Location = New System.Drawing.Point(710, 102)
        Me.CHK_dates.Name = "CHK_dates"
        Me.CHK_dates.Size = New System.Drawing.Size(59, 17)
        Me.CHK_dates.TabIndex = 16
        Me.CHK_dates.Text = "Fechas:"
        '
        'DTP_from
        '
        Me.DTP_from.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTP_from.Location = New System.Drawing.Point(770, 99)
        Me.DTP_from.Name = "DTP_from"
        Me.DTP_from.Size = New System.Drawing.Size(97, 20)
        Me.DTP_from.TabIndex = 17
        '
        'DTP_to
        '
        Me.DTP_to.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTP_to.Location = New System.Drawing.Point(873, 99)
        Me.DTP_to.Name = "DTP_to"
        Me.DTP_to.Size = New System.Drawing.Size(97, 20)
        Me.DTP_to.TabIndex = 18
        '
        'RB_normalType
        '
        Me.RB_normalType.AutoSize = True
        Me.RB_normalType.Checked = True
        Me.RB_normalType.Location = New System.Drawing.Point(710, 132)
        Me.RB_normalType.Name = "RB_normalType"
        Me.RB_normalType.Size = New System.Drawing.Size(58, 17)
        Me.RB_normalType.TabIndex = 19
        Me.RB_normalType.Text = "Normal"
        '
        'RB_returnType
        '
        Me.RB_returnType.AutoSize = True
        Me.RB_returnType.Location = New System.Drawing.Point(780, 132)
        Me.RB_returnType.Name = "RB_returnType"
        Me.RB_returnType.Size = New System.Drawing.Size(77, 17)
        Me.RB_returnType.TabIndex = 20
        Me.RB_returnType.Text = "Devolucion"
        '
        'RB_warrantyType
        '
        Me.RB_warrantyType.AutoSize = True
        Me.RB_warrantyType.Location = New System.Drawing.Point(865, 132)
        Me.RB_warrantyType.Name = "RB_warrantyType"
        Me.RB_warrantyType.Size = New System.Drawing.Size(67, 17)
        Me.RB_warrantyType.TabIndex = 21
        Me.RB_warrantyType.Text = "Garantia"
        '
        'BTN_search
        '
        Me.BTN_search.Location = New System.Drawing.Point(985, 13)
        Me.BTN_search.Name = "BTN_search"
        Me.BTN_search.Size = New System.Drawing.Size(90, 23)
        Me.BTN_search.TabIndex = 22
        Me.BTN_search.Text = "Buscar"
        '
        'GBX_actions
        '
        Me.GBX_actions.Controls.Add(Me.CHK_selectAll)
        Me.GBX_actions.Controls.Add(Me.CBX_actions)
        Me.GBX_actions.Controls.Add(Me.BTN_apply)
        Me.GBX_actions.Controls.Add(Me.BTN_export)
        Me.GBX_actions.Location = New System.Drawing.Point(985, 42)
        Me.GBX_actions.Name = "GBX_actions"
        Me.GBX_actions.Size = New System.Drawing.Size(105, 130)
        Me.GBX_actions.TabIndex = 23
        Me.GBX_actions.TabStop = False
        Me.GBX_actions.Text = "Acciones"
        '
        'CHK_selectAll
        '
        Me.CHK_selectAll.AutoSize = True
        Me.CHK_selectAll.Location = New System.Drawing.Point(6, 18)
        Me.CHK_selectAll.Name = "CHK_selectAll"
        Me.CHK_selectAll.Size = New System.Drawing.Size(56, 17)
        Me.CHK_selectAll.TabIndex = 0
        Me.CHK_selectAll.Text = "Todos"
        '
        'CBX_actions
        '
        Me.CBX_actions.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.CBX_actions.FormattingEnabled = True
        Me.CBX_actions.Location = New System.Drawing.Point(6, 41)
        Me.CBX_actions.Name = "CBX_actions"
        Me.CBX_actions.Size = New System.Drawing.Size(93, 21)
        Me.CBX_actions.TabIndex = 1
        '
        'BTN_apply
        '
        Me.BTN_apply.Location = New System.Drawing.Point(6, 68)
        Me.BTN_apply.Name = "BTN_apply"
        Me.BTN_apply.Size = New System.Drawing.Size(93, 23)
        Me.BTN_apply.TabIndex = 2
        Me.BTN_apply.Text = "Aplicar"
        '
        'BTN_export
        '
        Me.BTN_export.Location = New System.Drawing.Point(6, 97)
        Me.BTN_export.Name = "BTN_export"
        Me.BTN_export.Size = New System.Drawing.Size(93, 23)
        Me.BTN_export.TabIndex = 3
        Me.BTN_export.Text = "Exportar"
        '
        'GBX_results
        '
        Me.GBX_results.Controls.Add(Me.DGV_results)
        Me.GBX_results.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GBX_results.Location = New System.Drawing.Point(0, 180)
        Me.GBX_results.Name = "GBX_results"
        Me.GBX_results.Size = New System.Drawing.Size(1100, 380)
        Me.GBX_results.TabIndex = 1
        Me.GBX_results.TabStop = False
        Me.GBX_results.Text = "Resultado:"
        '
        'DGV_results
        '
        Me.DGV_results.AllowUserToAddRows = False
        Me.DGV_results.AllowUserToDeleteRows = False
        Me.DGV_results.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.DGV_results.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_results.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_results.Location = New System.Drawing.Point(3, 16)
        Me.DGV_results.Name = "DGV_results"
        Me.DGV_results.Size = New System.Drawing.Size(1094, 361)
        Me.DGV_results.TabIndex = 0
        '
        'Warehouse_Outs_ShipmentMonitor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1100, 560)
        Me.Controls.Add(Me.GBX_results)
        Me.Controls.Add(Me.GBX_filters)
        Me.Name = "Warehouse_Outs_ShipmentMonitor"
        Me.Text = "Monitor de Paquetes"
        Me.GBX_filters.ResumeLayout(False)
        Me.GBX_filters.PerformLayout()
        Me.GBX_actions.ResumeLayout(False)
        Me.GBX_actions.PerformLayout()
        Me.GBX_results.ResumeLayout(False)
        CType(Me.DGV_results, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GBX_filters As GroupBox
    Friend WithEvents LBL_customer As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RLT_customer As Telerik.WinControls.UI.RadListControl
    Friend WithEvents LBL_carrier As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RLT_carrier As Telerik.WinControls.UI.RadListControl
    Friend WithEvents LBL_statusMerch As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RLT_statusMerch As Telerik.WinControls.UI.RadListControl
    Friend WithEvents LBL_statusMkp As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RLT_statusMkp As Telerik.WinControls.UI.RadListControl
    Friend WithEvents LBL_statusCarrier As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RLT_statusCarrier As Telerik.WinControls.UI.RadListControl
    Friend WithEvents LBL_search As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TBX_search As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents LBL_warehouse As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CBX_warehouse As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents CHK_batch As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents TBX_batch As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents CHK_dates As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents DTP_from As DateTimePicker
    Friend WithEvents DTP_to As DateTimePicker
    Friend WithEvents RB_normalType As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents RB_returnType As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents RB_warrantyType As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents BTN_search As Telerik.WinControls.UI.RadButton
    Friend WithEvents GBX_actions As GroupBox
    Friend WithEvents CHK_selectAll As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents CBX_actions As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents BTN_apply As Telerik.WinControls.UI.RadButton
    Friend WithEvents BTN_export As Telerik.WinControls.UI.RadButton
    Friend WithEvents GBX_results As GroupBox
    Friend WithEvents DGV_results As DataGridView
End Class
