<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WarehouseOldOrders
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WarehouseOldOrders))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.ErrorLbl = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.TrackingNumberTXT = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.chk = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.tracking_number = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sale_order_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.hours_delayed = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.carrier_name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.date_add = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.date_assigned = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.date_printed = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.date_packed = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.date_shipped = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.carrier_shipping_status = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.additional_batch = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LinkLabel2)
        Me.GroupBox1.Controls.Add(Me.LinkLabel1)
        Me.GroupBox1.Controls.Add(Me.ErrorLbl)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.TrackingNumberTXT)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(1370, 123)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.Location = New System.Drawing.Point(773, 19)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(47, 13)
        Me.LinkLabel2.TabIndex = 5
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Ninguno"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(699, 19)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(37, 13)
        Me.LinkLabel1.TabIndex = 4
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Todos"
        '
        'ErrorLbl
        '
        Me.ErrorLbl.AutoSize = True
        Me.ErrorLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ErrorLbl.ForeColor = System.Drawing.Color.Red
        Me.ErrorLbl.Location = New System.Drawing.Point(13, 86)
        Me.ErrorLbl.Name = "ErrorLbl"
        Me.ErrorLbl.Size = New System.Drawing.Size(19, 25)
        Me.ErrorLbl.TabIndex = 3
        Me.ErrorLbl.Text = "."
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(721, 44)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Exportar"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'TrackingNumberTXT
        '
        Me.TrackingNumberTXT.Font = New System.Drawing.Font("Microsoft Sans Serif", 35.0!)
        Me.TrackingNumberTXT.Location = New System.Drawing.Point(12, 19)
        Me.TrackingNumberTXT.Name = "TrackingNumberTXT"
        Me.TrackingNumberTXT.Size = New System.Drawing.Size(648, 60)
        Me.TrackingNumberTXT.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.DataGridView1)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 123)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1370, 400)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Listado"
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.chk, Me.tracking_number, Me.sale_order_id, Me.hours_delayed, Me.carrier_name, Me.date_add, Me.date_assigned, Me.date_printed, Me.date_packed, Me.date_shipped, Me.carrier_shipping_status, Me.additional_batch})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(3, 16)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.ReadOnly = True
        Me.DataGridView1.Size = New System.Drawing.Size(1364, 381)
        Me.DataGridView1.TabIndex = 0
        '
        'chk
        '
        Me.chk.HeaderText = "chk"
        Me.chk.Name = "chk"
        Me.chk.ReadOnly = True
        Me.chk.Width = 40
        '
        'tracking_number
        '
        Me.tracking_number.HeaderText = "Tracking Number"
        Me.tracking_number.Name = "tracking_number"
        Me.tracking_number.ReadOnly = True
        Me.tracking_number.Width = 180
        '
        'sale_order_id
        '
        Me.sale_order_id.HeaderText = "#SO"
        Me.sale_order_id.Name = "sale_order_id"
        Me.sale_order_id.ReadOnly = True
        Me.sale_order_id.Width = 70
        '
        'hours_delayed
        '
        Me.hours_delayed.HeaderText = "Horas Retraso"
        Me.hours_delayed.Name = "hours_delayed"
        Me.hours_delayed.ReadOnly = True
        Me.hours_delayed.Width = 120
        '
        'carrier_name
        '
        Me.carrier_name.HeaderText = "Carrier"
        Me.carrier_name.Name = "carrier_name"
        Me.carrier_name.ReadOnly = True
        '
        'date_add
        '
        Me.date_add.HeaderText = "Fecha Creacion"
        Me.date_add.Name = "date_add"
        Me.date_add.ReadOnly = True
        Me.date_add.Width = 150
        '
        'date_assigned
        '
        Me.date_assigned.HeaderText = "Fecha Asignado"
        Me.date_assigned.Name = "date_assigned"
        Me.date_assigned.ReadOnly = True
        Me.date_assigned.Width = 150
        '
        'date_printed
        '
        Me.date_printed.HeaderText = "Fecha Impresa"
        Me.date_printed.Name = "date_printed"
        Me.date_printed.ReadOnly = True
        Me.date_printed.Width = 150
        '
        'date_packed
        '
        Me.date_packed.HeaderText = "Fecha Empacado"
        Me.date_packed.Name = "date_packed"
        Me.date_packed.ReadOnly = True
        Me.date_packed.Width = 150
        '
        'date_shipped
        '
        Me.date_shipped.HeaderText = "Fecha Embarcado"
        Me.date_shipped.Name = "date_shipped"
        Me.date_shipped.ReadOnly = True
        Me.date_shipped.Width = 150
        '
        'carrier_shipping_status
        '
        Me.carrier_shipping_status.HeaderText = "Estatus Paqueteria"
        Me.carrier_shipping_status.Name = "carrier_shipping_status"
        Me.carrier_shipping_status.ReadOnly = True
        Me.carrier_shipping_status.Width = 150
        '
        'additional_batch
        '
        Me.additional_batch.HeaderText = "PickingBatch"
        Me.additional_batch.Name = "additional_batch"
        Me.additional_batch.ReadOnly = True
        '
        'WarehouseOldOrders
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1370, 523)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "WarehouseOldOrders"
        Me.Text = "Pedidos Retrasados"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents DataGridView1 As DataGridView
    Friend WithEvents TrackingNumberTXT As TextBox
    Friend WithEvents ErrorLbl As Label
    Friend WithEvents Button1 As Button
    Friend WithEvents LinkLabel2 As LinkLabel
    Friend WithEvents LinkLabel1 As LinkLabel
    Friend WithEvents chk As DataGridViewCheckBoxColumn
    Friend WithEvents tracking_number As DataGridViewTextBoxColumn
    Friend WithEvents sale_order_id As DataGridViewTextBoxColumn
    Friend WithEvents hours_delayed As DataGridViewTextBoxColumn
    Friend WithEvents carrier_name As DataGridViewTextBoxColumn
    Friend WithEvents date_add As DataGridViewTextBoxColumn
    Friend WithEvents date_assigned As DataGridViewTextBoxColumn
    Friend WithEvents date_printed As DataGridViewTextBoxColumn
    Friend WithEvents date_packed As DataGridViewTextBoxColumn
    Friend WithEvents date_shipped As DataGridViewTextBoxColumn
    Friend WithEvents carrier_shipping_status As DataGridViewTextBoxColumn
    Friend WithEvents additional_batch As DataGridViewTextBoxColumn
End Class
