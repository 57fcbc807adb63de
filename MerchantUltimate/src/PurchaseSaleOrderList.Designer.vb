<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PurchaseSaleOrderList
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PurchaseSaleOrderList))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.ActionMerchantCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Button1 = New Telerik.WinControls.UI.RadButton()
        Me.Button5 = New Telerik.WinControls.UI.RadButton()
        Me.LinkUnselectAll = New System.Windows.Forms.LinkLabel()
        Me.Button2 = New Telerik.WinControls.UI.RadButton()
        Me.LinkSelectAll = New System.Windows.Forms.LinkLabel()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.OCTodos = New Telerik.WinControls.UI.RadRadioButton()
        Me.SinOCRB = New Telerik.WinControls.UI.RadRadioButton()
        Me.ConOCRB = New Telerik.WinControls.UI.RadRadioButton()
        Me.InventoryAllRB = New Telerik.WinControls.UI.RadRadioButton()
        Me.Inventory0RB = New Telerik.WinControls.UI.RadRadioButton()
        Me.Inventory1RB = New Telerik.WinControls.UI.RadRadioButton()
        Me.OrderTypeCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label5 = New Telerik.WinControls.UI.RadLabel()
        Me.CustomerIdCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.LoadFlagLbl = New Telerik.WinControls.UI.RadLabel()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.SearchTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Button3 = New Telerik.WinControls.UI.RadButton()
        Me.CBSupplier_id = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.GroupBox2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.DataGridView1)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(0, 122)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(876, 300)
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
        Me.DataGridView1.Location = New System.Drawing.Point(3, 16)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(870, 281)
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
        Me.GroupBox1.Size = New System.Drawing.Size(876, 122)
        Me.GroupBox1.TabIndex = 14
        Me.GroupBox1.TabStop = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.ActionMerchantCB)
        Me.GroupBox5.Controls.Add(Me.Button1)
        Me.GroupBox5.Controls.Add(Me.Button5)
        Me.GroupBox5.Controls.Add(Me.LinkUnselectAll)
        Me.GroupBox5.Controls.Add(Me.Button2)
        Me.GroupBox5.Controls.Add(Me.LinkSelectAll)
        Me.GroupBox5.Location = New System.Drawing.Point(480, 12)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(198, 104)
        Me.GroupBox5.TabIndex = 13
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Acciones Merchant"
        '
        'ActionMerchantCB
        '
        Me.ActionMerchantCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.ActionMerchantCB.FormattingEnabled = True
        Me.ActionMerchantCB.Items.AddRange(New String() {"Asignar", "Dropshipping"})
        Me.ActionMerchantCB.Location = New System.Drawing.Point(6, 16)
        Me.ActionMerchantCB.Name = "ActionMerchantCB"
        Me.ActionMerchantCB.Size = New System.Drawing.Size(123, 21)
        Me.ActionMerchantCB.TabIndex = 19
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(135, 14)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(51, 23)
        Me.Button1.TabIndex = 18
        Me.Button1.Text = "Aplicar"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(6, 72)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(87, 23)
        Me.Button5.TabIndex = 17
        Me.Button5.Text = "Exportar"
        '
        'LinkUnselectAll
        '
        Me.LinkUnselectAll.AutoSize = True
        Me.LinkUnselectAll.Location = New System.Drawing.Point(46, 55)
        Me.LinkUnselectAll.Name = "LinkUnselectAll"
        Me.LinkUnselectAll.Size = New System.Drawing.Size(47, 13)
        Me.LinkUnselectAll.TabIndex = 14
        Me.LinkUnselectAll.TabStop = True
        Me.LinkUnselectAll.Text = "Ninguno"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(99, 72)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(87, 23)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "Crear OC"
        '
        'LinkSelectAll
        '
        Me.LinkSelectAll.AutoSize = True
        Me.LinkSelectAll.Location = New System.Drawing.Point(6, 55)
        Me.LinkSelectAll.Name = "LinkSelectAll"
        Me.LinkSelectAll.Size = New System.Drawing.Size(37, 13)
        Me.LinkSelectAll.TabIndex = 13
        Me.LinkSelectAll.TabStop = True
        Me.LinkSelectAll.Text = "Todos"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Panel1)
        Me.GroupBox3.Controls.Add(Me.InventoryAllRB)
        Me.GroupBox3.Controls.Add(Me.Inventory0RB)
        Me.GroupBox3.Controls.Add(Me.Inventory1RB)
        Me.GroupBox3.Controls.Add(Me.OrderTypeCB)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.CustomerIdCB)
        Me.GroupBox3.Controls.Add(Me.LoadFlagLbl)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.SearchTxt)
        Me.GroupBox3.Controls.Add(Me.Button3)
        Me.GroupBox3.Controls.Add(Me.CBSupplier_id)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(468, 104)
        Me.GroupBox3.TabIndex = 11
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Busqueda"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.OCTodos)
        Me.Panel1.Controls.Add(Me.SinOCRB)
        Me.Panel1.Controls.Add(Me.ConOCRB)
        Me.Panel1.Location = New System.Drawing.Point(380, 39)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(79, 56)
        Me.Panel1.TabIndex = 18
        '
        'OCTodos
        '
        Me.OCTodos.AutoSize = True
        Me.OCTodos.IsChecked = True
        Me.OCTodos.Location = New System.Drawing.Point(10, 35)
        Me.OCTodos.Name = "OCTodos"
        Me.OCTodos.Size = New System.Drawing.Size(55, 17)
        Me.OCTodos.TabIndex = 2
        Me.OCTodos.TabStop = True
        Me.OCTodos.Text = "Todos"
        '
        'SinOCRB
        '
        Me.SinOCRB.AutoSize = True
        Me.SinOCRB.Location = New System.Drawing.Point(10, 18)
        Me.SinOCRB.Name = "SinOCRB"
        Me.SinOCRB.Size = New System.Drawing.Size(58, 17)
        Me.SinOCRB.TabIndex = 1
        Me.SinOCRB.Text = "Sin OC"
        '
        'ConOCRB
        '
        Me.ConOCRB.AutoSize = True
        Me.ConOCRB.Location = New System.Drawing.Point(10, 1)
        Me.ConOCRB.Name = "ConOCRB"
        Me.ConOCRB.Size = New System.Drawing.Size(62, 17)
        Me.ConOCRB.TabIndex = 0
        Me.ConOCRB.Text = "Con OC"
        '
        'InventoryAllRB
        '
        Me.InventoryAllRB.AutoSize = True
        Me.InventoryAllRB.IsChecked = True
        Me.InventoryAllRB.Location = New System.Drawing.Point(244, 76)
        Me.InventoryAllRB.Name = "InventoryAllRB"
        Me.InventoryAllRB.Size = New System.Drawing.Size(55, 17)
        Me.InventoryAllRB.TabIndex = 17
        Me.InventoryAllRB.TabStop = True
        Me.InventoryAllRB.Text = "Todos"
        '
        'Inventory0RB
        '
        Me.Inventory0RB.AutoSize = True
        Me.Inventory0RB.Location = New System.Drawing.Point(244, 59)
        Me.Inventory0RB.Name = "Inventory0RB"
        Me.Inventory0RB.Size = New System.Drawing.Size(90, 17)
        Me.Inventory0RB.TabIndex = 16
        Me.Inventory0RB.Text = "Sin Inventario"
        '
        'Inventory1RB
        '
        Me.Inventory1RB.AutoSize = True
        Me.Inventory1RB.Location = New System.Drawing.Point(244, 43)
        Me.Inventory1RB.Name = "Inventory1RB"
        Me.Inventory1RB.Size = New System.Drawing.Size(94, 17)
        Me.Inventory1RB.TabIndex = 15
        Me.Inventory1RB.Text = "Con Inventario"
        '
        'OrderTypeCB
        '
        Me.OrderTypeCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.OrderTypeCB.FormattingEnabled = True
        Me.OrderTypeCB.Location = New System.Drawing.Point(244, 16)
        Me.OrderTypeCB.Name = "OrderTypeCB"
        Me.OrderTypeCB.Size = New System.Drawing.Size(112, 21)
        Me.OrderTypeCB.TabIndex = 14
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(207, 19)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(31, 13)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Tipo:"
        '
        'CustomerIdCB
        '
        Me.CustomerIdCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.CustomerIdCB.FormattingEnabled = True
        Me.CustomerIdCB.Location = New System.Drawing.Point(74, 74)
        Me.CustomerIdCB.Name = "CustomerIdCB"
        Me.CustomerIdCB.Size = New System.Drawing.Size(121, 21)
        Me.CustomerIdCB.TabIndex = 9
        '
        'LoadFlagLbl
        '
        Me.LoadFlagLbl.AutoSize = True
        Me.LoadFlagLbl.Location = New System.Drawing.Point(9, 24)
        Me.LoadFlagLbl.Name = "LoadFlagLbl"
        Me.LoadFlagLbl.Size = New System.Drawing.Size(13, 13)
        Me.LoadFlagLbl.TabIndex = 10
        Me.LoadFlagLbl.Text = "0"
        Me.LoadFlagLbl.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(25, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Buscar:"
        '
        'SearchTxt
        '
        Me.SearchTxt.Location = New System.Drawing.Point(74, 21)
        Me.SearchTxt.Name = "SearchTxt"
        Me.SearchTxt.Size = New System.Drawing.Size(121, 20)
        Me.SearchTxt.TabIndex = 4
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(380, 16)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 21)
        Me.Button3.TabIndex = 6
        Me.Button3.Text = "Buscar"
        '
        'CBSupplier_id
        '
        Me.CBSupplier_id.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.CBSupplier_id.FormattingEnabled = True
        Me.CBSupplier_id.Items.AddRange(New String() {"Actualizar", "Activar", "Desactivar"})
        Me.CBSupplier_id.Location = New System.Drawing.Point(74, 47)
        Me.CBSupplier_id.Name = "CBSupplier_id"
        Me.CBSupplier_id.Size = New System.Drawing.Size(121, 21)
        Me.CBSupplier_id.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Proveedor:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(26, 77)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(42, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Cliente:"
        '
        'PurchaseSaleOrderList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(876, 422)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "PurchaseSaleOrderList"
        Me.Text = "Ordenes de Venta (SO)"
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Button5 As Telerik.WinControls.UI.RadButton
    Friend WithEvents LinkUnselectAll As Windows.Forms.LinkLabel
    Friend WithEvents Button2 As Telerik.WinControls.UI.RadButton
    Friend WithEvents LinkSelectAll As Windows.Forms.LinkLabel
    Friend WithEvents GroupBox3 As Windows.Forms.GroupBox
    Friend WithEvents OrderTypeCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CustomerIdCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents LoadFlagLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SearchTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Button3 As Telerik.WinControls.UI.RadButton
    Friend WithEvents CBSupplier_id As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents InventoryAllRB As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents Inventory0RB As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents Inventory1RB As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents Panel1 As Windows.Forms.Panel
    Friend WithEvents OCTodos As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents SinOCRB As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents ConOCRB As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents ActionMerchantCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Button1 As Telerik.WinControls.UI.RadButton
End Class
