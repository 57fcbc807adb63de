<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Warehouse_Outs_ShipmentMonitor_HistoryTracking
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
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Warehouse_Outs_ShipmentMonitor_HistoryTracking))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.DGV_results = New System.Windows.Forms.DataGridView()
        Me.sale_order_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.carrier = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tracking_number = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.status_tracking = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.date_tracking = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.date_created = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.shipment_type = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1.SuspendLayout()
        CType(Me.DGV_results, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.DGV_results)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(762, 308)
        Me.Panel1.TabIndex = 0
        '
        'DGV_results
        '
        Me.DGV_results.AllowUserToAddRows = False
        Me.DGV_results.AllowUserToDeleteRows = False
        Me.DGV_results.AllowUserToOrderColumns = True
        Me.DGV_results.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_results.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.DGV_results.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_results.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sale_order_id, Me.carrier, Me.tracking_number, Me.status_tracking, Me.date_tracking, Me.date_created, Me.shipment_type})
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DGV_results.DefaultCellStyle = DataGridViewCellStyle11
        Me.DGV_results.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_results.Location = New System.Drawing.Point(0, 0)
        Me.DGV_results.Name = "DGV_results"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_results.RowHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.DGV_results.Size = New System.Drawing.Size(762, 308)
        Me.DGV_results.TabIndex = 17
        '
        'sale_order_id
        '
        Me.sale_order_id.HeaderText = "SO"
        Me.sale_order_id.Name = "sale_order_id"
        Me.sale_order_id.Width = 47
        '
        'carrier
        '
        Me.carrier.HeaderText = "Paqueteria"
        Me.carrier.Name = "carrier"
        Me.carrier.Width = 83
        '
        'tracking_number
        '
        Me.tracking_number.HeaderText = "Guia"
        Me.tracking_number.Name = "tracking_number"
        Me.tracking_number.Width = 54
        '
        'status_tracking
        '
        Me.status_tracking.HeaderText = "Estatus"
        Me.status_tracking.Name = "status_tracking"
        Me.status_tracking.Width = 67
        '
        'date_tracking
        '
        Me.date_tracking.HeaderText = "FechaEstatus"
        Me.date_tracking.Name = "date_tracking"
        Me.date_tracking.Width = 97
        '
        'date_created
        '
        Me.date_created.HeaderText = "FechaCreacion"
        Me.date_created.Name = "date_created"
        Me.date_created.Width = 104
        '
        'shipment_type
        '
        Me.shipment_type.HeaderText = "Tipo"
        Me.shipment_type.Name = "shipment_type"
        Me.shipment_type.Width = 53
        '
        'Warehouse_Outs_ShipmentMonitor_HistoryTracking
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(762, 308)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Warehouse_Outs_ShipmentMonitor_HistoryTracking"
        Me.Text = "Historial de rastreos"
        Me.Panel1.ResumeLayout(False)
        CType(Me.DGV_results, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As Panel
    Friend WithEvents DGV_results As DataGridView
    Friend WithEvents sale_order_id As DataGridViewTextBoxColumn
    Friend WithEvents carrier As DataGridViewTextBoxColumn
    Friend WithEvents tracking_number As DataGridViewTextBoxColumn
    Friend WithEvents status_tracking As DataGridViewTextBoxColumn
    Friend WithEvents date_tracking As DataGridViewTextBoxColumn
    Friend WithEvents date_created As DataGridViewTextBoxColumn
    Friend WithEvents shipment_type As DataGridViewTextBoxColumn
End Class
