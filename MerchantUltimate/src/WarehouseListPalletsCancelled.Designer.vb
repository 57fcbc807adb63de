<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class WarehouseListPalletsCancelled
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WarehouseListPalletsCancelled))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.dgvPalletsList = New System.Windows.Forms.DataGridView()
        Me.tipo_pallet = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.almacen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.User_deliver = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.user_recived = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.fecha_creacion = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.total = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chb_FilterByAll = New Telerik.WinControls.UI.RadCheckBox()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.WarehouseIdCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.chb_FilterByDate = New Telerik.WinControls.UI.RadCheckBox()
        Me.dtpFechaFin = New System.Windows.Forms.DateTimePicker()
        Me.Label7 = New Telerik.WinControls.UI.RadLabel()
        Me.Label8 = New Telerik.WinControls.UI.RadLabel()
        Me.dtpFechaInicio = New System.Windows.Forms.DateTimePicker()
        Me.LoadFlagLbl = New Telerik.WinControls.UI.RadLabel()
        Me.BtnBuscarPallets = New Telerik.WinControls.UI.RadButton()
        Me.SearchTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgvPalletsList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.chb_FilterByAll, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.WarehouseIdCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chb_FilterByDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LoadFlagLbl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnBuscarPallets, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SearchTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.dgvPalletsList)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 74)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(800, 376)
        Me.GroupBox2.TabIndex = 14
        Me.GroupBox2.TabStop = False
        '
        'dgvPalletsList
        '
        Me.dgvPalletsList.AllowUserToAddRows = False
        Me.dgvPalletsList.AllowUserToDeleteRows = False
        Me.dgvPalletsList.AllowUserToOrderColumns = True
        Me.dgvPalletsList.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        Me.dgvPalletsList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPalletsList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.tipo_pallet, Me.almacen, Me.User_deliver, Me.user_recived, Me.fecha_creacion, Me.total})
        Me.dgvPalletsList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvPalletsList.Location = New System.Drawing.Point(3, 22)
        Me.dgvPalletsList.Name = "dgvPalletsList"
        Me.dgvPalletsList.RowHeadersVisible = False
        Me.dgvPalletsList.RowHeadersWidth = 51
        Me.dgvPalletsList.Size = New System.Drawing.Size(794, 351)
        Me.dgvPalletsList.TabIndex = 0
        '
        'tipo_pallet
        '
        Me.tipo_pallet.HeaderText = "Tipo"
        Me.tipo_pallet.MinimumWidth = 6
        Me.tipo_pallet.Name = "tipo_pallet"
        Me.tipo_pallet.ReadOnly = True
        Me.tipo_pallet.Width = 64
        '
        'almacen
        '
        Me.almacen.HeaderText = "Almacen"
        Me.almacen.MinimumWidth = 6
        Me.almacen.Name = "almacen"
        Me.almacen.ReadOnly = True
        Me.almacen.Width = 90
        '
        'User_deliver
        '
        Me.User_deliver.HeaderText = "Entrego"
        Me.User_deliver.MinimumWidth = 6
        Me.User_deliver.Name = "User_deliver"
        Me.User_deliver.ReadOnly = True
        Me.User_deliver.Width = 86
        '
        'user_recived
        '
        Me.user_recived.HeaderText = "Recibio"
        Me.user_recived.MinimumWidth = 6
        Me.user_recived.Name = "user_recived"
        Me.user_recived.ReadOnly = True
        Me.user_recived.Width = 81
        '
        'fecha_creacion
        '
        Me.fecha_creacion.HeaderText = "FechaCreacion"
        Me.fecha_creacion.MinimumWidth = 6
        Me.fecha_creacion.Name = "fecha_creacion"
        Me.fecha_creacion.ReadOnly = True
        Me.fecha_creacion.Width = 126
        '
        'total
        '
        Me.total.HeaderText = "Total"
        Me.total.MinimumWidth = 6
        Me.total.Name = "total"
        Me.total.ReadOnly = True
        Me.total.Width = 67
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chb_FilterByAll)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.WarehouseIdCB)
        Me.GroupBox1.Controls.Add(Me.chb_FilterByDate)
        Me.GroupBox1.Controls.Add(Me.dtpFechaFin)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.dtpFechaInicio)
        Me.GroupBox1.Controls.Add(Me.LoadFlagLbl)
        Me.GroupBox1.Controls.Add(Me.BtnBuscarPallets)
        Me.GroupBox1.Controls.Add(Me.SearchTxt)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(800, 74)
        Me.GroupBox1.TabIndex = 13
        Me.GroupBox1.TabStop = False
        '
        'chb_FilterByAll
        '
        Me.chb_FilterByAll.Location = New System.Drawing.Point(436, 45)
        Me.chb_FilterByAll.Name = "chb_FilterByAll"
        Me.chb_FilterByAll.Size = New System.Drawing.Size(51, 18)
        Me.chb_FilterByAll.TabIndex = 40
        Me.chb_FilterByAll.Text = "Todos"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 18)
        Me.Label2.TabIndex = 39
        Me.Label2.Text = "Almacen:"
        '
        'WarehouseIdCB
        '
        Me.WarehouseIdCB.DropDownAnimationEnabled = True
        Me.WarehouseIdCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.WarehouseIdCB.Location = New System.Drawing.Point(71, 44)
        Me.WarehouseIdCB.Name = "WarehouseIdCB"
        Me.WarehouseIdCB.Size = New System.Drawing.Size(160, 24)
        Me.WarehouseIdCB.TabIndex = 38
        '
        'chb_FilterByDate
        '
        Me.chb_FilterByDate.Location = New System.Drawing.Point(249, 17)
        Me.chb_FilterByDate.Name = "chb_FilterByDate"
        Me.chb_FilterByDate.Size = New System.Drawing.Size(15, 15)
        Me.chb_FilterByDate.TabIndex = 37
        '
        'dtpFechaFin
        '
        Me.dtpFechaFin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFechaFin.Location = New System.Drawing.Point(317, 43)
        Me.dtpFechaFin.Name = "dtpFechaFin"
        Me.dtpFechaFin.Size = New System.Drawing.Size(97, 22)
        Me.dtpFechaFin.TabIndex = 36
        Me.dtpFechaFin.Value = New Date(2018, 2, 12, 13, 58, 14, 0)
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(273, 45)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(37, 18)
        Me.Label7.TabIndex = 35
        Me.Label7.Text = "Hasta:"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(270, 15)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 18)
        Me.Label8.TabIndex = 34
        Me.Label8.Text = "Desde:"
        '
        'dtpFechaInicio
        '
        Me.dtpFechaInicio.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFechaInicio.Location = New System.Drawing.Point(317, 12)
        Me.dtpFechaInicio.Name = "dtpFechaInicio"
        Me.dtpFechaInicio.Size = New System.Drawing.Size(97, 22)
        Me.dtpFechaInicio.TabIndex = 33
        Me.dtpFechaInicio.Value = New Date(2018, 2, 12, 0, 0, 0, 0)
        '
        'LoadFlagLbl
        '
        Me.LoadFlagLbl.Location = New System.Drawing.Point(666, 50)
        Me.LoadFlagLbl.Name = "LoadFlagLbl"
        Me.LoadFlagLbl.Size = New System.Drawing.Size(12, 18)
        Me.LoadFlagLbl.TabIndex = 10
        Me.LoadFlagLbl.Text = "0"
        Me.LoadFlagLbl.Visible = False
        '
        'BtnBuscarPallets
        '
        Me.BtnBuscarPallets.Location = New System.Drawing.Point(514, 35)
        Me.BtnBuscarPallets.Name = "BtnBuscarPallets"
        Me.BtnBuscarPallets.Size = New System.Drawing.Size(84, 33)
        Me.BtnBuscarPallets.TabIndex = 6
        Me.BtnBuscarPallets.Text = "Buscar"
        '
        'SearchTxt
        '
        Me.SearchTxt.Location = New System.Drawing.Point(71, 13)
        Me.SearchTxt.Name = "SearchTxt"
        Me.SearchTxt.Size = New System.Drawing.Size(121, 24)
        Me.SearchTxt.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 18)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Buscar:"
        '
        'WarehouseListPalletsCancelled
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 450)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "WarehouseListPalletsCancelled"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "Listado de Pallets Cancelados"
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.dgvPalletsList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.chb_FilterByAll, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.WarehouseIdCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chb_FilterByDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LoadFlagLbl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnBuscarPallets, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SearchTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents dgvPalletsList As DataGridView
    Private WithEvents tipo_pallet As DataGridViewTextBoxColumn
    Private WithEvents almacen As DataGridViewTextBoxColumn
    Private WithEvents User_deliver As DataGridViewTextBoxColumn
    Private WithEvents user_recived As DataGridViewTextBoxColumn
    Private WithEvents fecha_creacion As DataGridViewTextBoxColumn
    Private WithEvents total As DataGridViewTextBoxColumn
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents chb_FilterByAll As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents WarehouseIdCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents chb_FilterByDate As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents dtpFechaFin As DateTimePicker
    Friend WithEvents Label7 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label8 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents dtpFechaInicio As DateTimePicker
    Friend WithEvents LoadFlagLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents BtnBuscarPallets As Telerik.WinControls.UI.RadButton
    Friend WithEvents SearchTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
End Class
