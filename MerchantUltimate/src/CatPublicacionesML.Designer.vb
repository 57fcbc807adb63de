<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CatPublicacionesML
    Inherits Telerik.WinControls.UI.RadForm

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CatPublicacionesML))
        GroupBox2 = New System.Windows.Forms.GroupBox()
        DataGridView1 = New System.Windows.Forms.DataGridView()
        GroupBox1 = New System.Windows.Forms.GroupBox()
        GroupBox5 = New System.Windows.Forms.GroupBox()
        Button5 = New Telerik.WinControls.UI.RadButton()
        LinkUnselectAll = New System.Windows.Forms.LinkLabel()
        LinkSelectAll = New System.Windows.Forms.LinkLabel()
        GroupBox3 = New System.Windows.Forms.GroupBox()
        ChannelStatusLB = New Telerik.WinControls.UI.RadListControl()
        SupplierIdLB = New Telerik.WinControls.UI.RadListControl()
        Label6 = New Telerik.WinControls.UI.RadLabel()
        Label1 = New Telerik.WinControls.UI.RadLabel()
        SearchTxt = New Telerik.WinControls.UI.RadTextBox()
        Button3 = New Telerik.WinControls.UI.RadButton()
        Label2 = New Telerik.WinControls.UI.RadLabel()
        InventoryAllRB = New Telerik.WinControls.UI.RadRadioButton()
        Inventory0RB = New Telerik.WinControls.UI.RadRadioButton()
        Inventory1RB = New Telerik.WinControls.UI.RadRadioButton()
        ActionMerchantCB = New Telerik.WinControls.UI.RadDropDownList()
        Button2 = New Telerik.WinControls.UI.RadButton()
        LoadFlagLbl = New Telerik.WinControls.UI.RadLabel()
        Label3 = New Telerik.WinControls.UI.RadLabel()
        LogisticTypeCB = New Telerik.WinControls.UI.RadDropDownList()
        GroupBox2.SuspendLayout()
        CType(DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        GroupBox1.SuspendLayout()
        GroupBox5.SuspendLayout()
        GroupBox3.SuspendLayout()
        SuspendLayout()
        ' 
        ' GroupBox2
        ' 
        GroupBox2.Controls.Add(DataGridView1)
        GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        GroupBox2.Location = New System.Drawing.Point(0, 132)
        GroupBox2.Name = "GroupBox2"
        GroupBox2.Size = New System.Drawing.Size(1061, 290)
        GroupBox2.TabIndex = 15
        GroupBox2.TabStop = False
        ' 
        ' DataGridView1
        ' 
        DataGridView1.AllowUserToAddRows = False
        DataGridView1.AllowUserToDeleteRows = False
        DataGridView1.AllowUserToOrderColumns = True
        DataGridView1.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells
        DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        DataGridView1.Location = New System.Drawing.Point(3, 16)
        DataGridView1.Name = "DataGridView1"
        DataGridView1.Size = New System.Drawing.Size(1055, 271)
        DataGridView1.TabIndex = 0
        ' 
        ' GroupBox1
        ' 
        GroupBox1.Controls.Add(GroupBox5)
        GroupBox1.Controls.Add(GroupBox3)
        GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        GroupBox1.Location = New System.Drawing.Point(0, 0)
        GroupBox1.Name = "GroupBox1"
        GroupBox1.Size = New System.Drawing.Size(1061, 132)
        GroupBox1.TabIndex = 14
        GroupBox1.TabStop = False
        ' 
        ' GroupBox5
        ' 
        GroupBox5.Controls.Add(ActionMerchantCB)
        GroupBox5.Controls.Add(Button2)
        GroupBox5.Controls.Add(Button5)
        GroupBox5.Controls.Add(LinkUnselectAll)
        GroupBox5.Controls.Add(LinkSelectAll)
        GroupBox5.Location = New System.Drawing.Point(863, 12)
        GroupBox5.Name = "GroupBox5"
        GroupBox5.Size = New System.Drawing.Size(192, 114)
        GroupBox5.TabIndex = 13
        GroupBox5.TabStop = False
        GroupBox5.Text = "Acciones"
        ' 
        ' Button5
        ' 
        Button5.Location = New System.Drawing.Point(68, 83)
        Button5.Name = "Button5"
        Button5.Size = New System.Drawing.Size(75, 23)
        Button5.TabIndex = 17
        Button5.Text = "Exportar"
        ' 
        ' LinkUnselectAll
        ' 
        LinkUnselectAll.AutoSize = True
        LinkUnselectAll.Location = New System.Drawing.Point(129, 59)
        LinkUnselectAll.Name = "LinkUnselectAll"
        LinkUnselectAll.Size = New System.Drawing.Size(47, 13)
        LinkUnselectAll.TabIndex = 14
        LinkUnselectAll.TabStop = True
        LinkUnselectAll.Text = "Ninguno"
        ' 
        ' LinkSelectAll
        ' 
        LinkSelectAll.AutoSize = True
        LinkSelectAll.Location = New System.Drawing.Point(34, 57)
        LinkSelectAll.Name = "LinkSelectAll"
        LinkSelectAll.Size = New System.Drawing.Size(37, 13)
        LinkSelectAll.TabIndex = 13
        LinkSelectAll.TabStop = True
        LinkSelectAll.Text = "Todos"
        ' 
        ' GroupBox3
        ' 
        GroupBox3.Controls.Add(LogisticTypeCB)
        GroupBox3.Controls.Add(Label3)
        GroupBox3.Controls.Add(LoadFlagLbl)
        GroupBox3.Controls.Add(InventoryAllRB)
        GroupBox3.Controls.Add(Inventory0RB)
        GroupBox3.Controls.Add(Inventory1RB)
        GroupBox3.Controls.Add(ChannelStatusLB)
        GroupBox3.Controls.Add(SupplierIdLB)
        GroupBox3.Controls.Add(Label6)
        GroupBox3.Controls.Add(Label1)
        GroupBox3.Controls.Add(SearchTxt)
        GroupBox3.Controls.Add(Button3)
        GroupBox3.Controls.Add(Label2)
        GroupBox3.Location = New System.Drawing.Point(6, 12)
        GroupBox3.Name = "GroupBox3"
        GroupBox3.Size = New System.Drawing.Size(851, 114)
        GroupBox3.TabIndex = 11
        GroupBox3.TabStop = False
        GroupBox3.Text = "Busqueda"
        ' 
        ' ChannelStatusLB
        ' 
        ChannelStatusLB.FormattingEnabled = True
        ChannelStatusLB.Location = New System.Drawing.Point(343, 26)
        ChannelStatusLB.Name = "ChannelStatusLB"
        ChannelStatusLB.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        ChannelStatusLB.Size = New System.Drawing.Size(120, 82)
        ChannelStatusLB.TabIndex = 30
        ' 
        ' SupplierIdLB
        ' 
        SupplierIdLB.FormattingEnabled = True
        SupplierIdLB.Location = New System.Drawing.Point(184, 26)
        SupplierIdLB.Name = "SupplierIdLB"
        SupplierIdLB.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        SupplierIdLB.Size = New System.Drawing.Size(120, 82)
        SupplierIdLB.TabIndex = 28
        ' 
        ' Label6
        ' 
        Label6.AutoSize = True
        Label6.Location = New System.Drawing.Point(340, 10)
        Label6.Name = "Label6"
        Label6.Size = New System.Drawing.Size(71, 13)
        Label6.TabIndex = 15
        Label6.Text = "Estatus MKP:"
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New System.Drawing.Point(8, 28)
        Label1.Name = "Label1"
        Label1.Size = New System.Drawing.Size(43, 13)
        Label1.TabIndex = 3
        Label1.Text = "Buscar:"
        ' 
        ' SearchTxt
        ' 
        SearchTxt.Location = New System.Drawing.Point(57, 25)
        SearchTxt.Name = "SearchTxt"
        SearchTxt.Size = New System.Drawing.Size(121, 20)
        SearchTxt.TabIndex = 4
        ' 
        ' Button3
        ' 
        Button3.Location = New System.Drawing.Point(496, 24)
        Button3.Name = "Button3"
        Button3.Size = New System.Drawing.Size(90, 21)
        Button3.TabIndex = 6
        Button3.Text = "Buscar"
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Location = New System.Drawing.Point(181, 10)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(59, 13)
        Label2.TabIndex = 7
        Label2.Text = "Proveedor:"
        ' 
        ' InventoryAllRB
        ' 
        InventoryAllRB.AutoSize = True
        InventoryAllRB.IsChecked = True
        InventoryAllRB.Location = New System.Drawing.Point(496, 90)
        InventoryAllRB.Name = "InventoryAllRB"
        InventoryAllRB.Size = New System.Drawing.Size(55, 17)
        InventoryAllRB.TabIndex = 33
        InventoryAllRB.TabStop = True
        InventoryAllRB.Text = "Todos"
        ' 
        ' Inventory0RB
        ' 
        Inventory0RB.AutoSize = True
        Inventory0RB.Location = New System.Drawing.Point(496, 72)
        Inventory0RB.Name = "Inventory0RB"
        Inventory0RB.Size = New System.Drawing.Size(90, 17)
        Inventory0RB.TabIndex = 32
        Inventory0RB.Text = "Sin Inventario"
        ' 
        ' Inventory1RB
        ' 
        Inventory1RB.AutoSize = True
        Inventory1RB.Location = New System.Drawing.Point(496, 55)
        Inventory1RB.Name = "Inventory1RB"
        Inventory1RB.Size = New System.Drawing.Size(94, 17)
        Inventory1RB.TabIndex = 31
        Inventory1RB.Text = "Con Inventario"
        ' 
        ' ActionMerchantCB
        ' 
        ActionMerchantCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        ActionMerchantCB.FormattingEnabled = True
        ActionMerchantCB.Items.AddRange(New String() {"Pausar", "Activar", "-------", "StockUpd"})
        ActionMerchantCB.Location = New System.Drawing.Point(6, 25)
        ActionMerchantCB.Name = "ActionMerchantCB"
        ActionMerchantCB.Size = New System.Drawing.Size(120, 21)
        ActionMerchantCB.TabIndex = 19
        ' 
        ' Button2
        ' 
        Button2.Location = New System.Drawing.Point(132, 25)
        Button2.Name = "Button2"
        Button2.Size = New System.Drawing.Size(51, 23)
        Button2.TabIndex = 18
        Button2.Text = "Aplicar"
        ' 
        ' LoadFlagLbl
        ' 
        LoadFlagLbl.AutoSize = True
        LoadFlagLbl.Location = New System.Drawing.Point(38, 15)
        LoadFlagLbl.Name = "LoadFlagLbl"
        LoadFlagLbl.Size = New System.Drawing.Size(13, 13)
        LoadFlagLbl.TabIndex = 34
        LoadFlagLbl.Text = "0"
        LoadFlagLbl.Visible = False
        ' 
        ' Label3
        ' 
        Label3.AutoSize = True
        Label3.Location = New System.Drawing.Point(16, 54)
        Label3.Name = "Label3"
        Label3.Size = New System.Drawing.Size(35, 13)
        Label3.TabIndex = 35
        Label3.Text = "Logis:"
        ' 
        ' LogisticTypeCB
        ' 
        LogisticTypeCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        LogisticTypeCB.FormattingEnabled = True
        LogisticTypeCB.Items.AddRange(New String() {"--Todos--", "drop_off", "fulfillment"})
        LogisticTypeCB.Location = New System.Drawing.Point(57, 51)
        LogisticTypeCB.Name = "LogisticTypeCB"
        LogisticTypeCB.Size = New System.Drawing.Size(121, 21)
        LogisticTypeCB.TabIndex = 36
        ' 
        ' CatPublicacionesML
        ' 
        AutoScaleDimensions = New System.Drawing.SizeF(6.0F, 13.0F)
        AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        ClientSize = New System.Drawing.Size(1061, 422)
        Controls.Add(GroupBox2)
        Controls.Add(GroupBox1)
        Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Name = "CatPublicacionesML"
        Text = "Catalogo - Publicaciones ML"
        GroupBox2.ResumeLayout(False)
        CType(DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        GroupBox1.ResumeLayout(False)
        GroupBox5.ResumeLayout(False)
        GroupBox5.PerformLayout()
        GroupBox3.ResumeLayout(False)
        GroupBox3.PerformLayout()
        ResumeLayout(False)
    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Button5 As Telerik.WinControls.UI.RadButton
    Friend WithEvents LinkUnselectAll As System.Windows.Forms.LinkLabel
    Friend WithEvents LinkSelectAll As System.Windows.Forms.LinkLabel
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ChannelStatusLB As Telerik.WinControls.UI.RadListControl
    Friend WithEvents SupplierIdLB As Telerik.WinControls.UI.RadListControl
    Friend WithEvents Label6 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SearchTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Button3 As Telerik.WinControls.UI.RadButton
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents InventoryAllRB As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents Inventory0RB As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents Inventory1RB As Telerik.WinControls.UI.RadRadioButton
    Friend WithEvents ActionMerchantCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Button2 As Telerik.WinControls.UI.RadButton
    Friend WithEvents LoadFlagLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents LogisticTypeCB As Telerik.WinControls.UI.RadDropDownList
End Class
