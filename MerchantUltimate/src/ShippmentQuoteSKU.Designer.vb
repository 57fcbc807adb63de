<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ShippmentQuoteSKU
    Inherits Telerik.WinControls.UI.RadForm

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ShippmentQuoteSKU))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ShippmentQuoteDataGridView = New System.Windows.Forms.DataGridView()
        Me.SKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CP = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.provider = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.servicetype = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.days = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.amount = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label18 = New Telerik.WinControls.UI.RadLabel()
        Me.Label14 = New Telerik.WinControls.UI.RadLabel()
        Me.TxtShippingCity = New Telerik.WinControls.UI.RadTextBox()
        Me.TxtShippingPostalcode = New Telerik.WinControls.UI.RadTextBox()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.TxtShippingState = New Telerik.WinControls.UI.RadTextBox()
        Me.BtnShippmentQuote = New Telerik.WinControls.UI.RadButton()
        Me.Label26 = New Telerik.WinControls.UI.RadLabel()
        Me.StateCodeLBL = New Telerik.WinControls.UI.RadLabel()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.ShipmentFormCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label4 = New Telerik.WinControls.UI.RadLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.RadLabel2 = New Telerik.WinControls.UI.RadLabel()
        Me.registros = New Telerik.WinControls.UI.RadLabel()
        Me.GroupBox2.SuspendLayout()
        CType(Me.ShippmentQuoteDataGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label18, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label14, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtShippingCity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtShippingPostalcode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtShippingState, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BtnShippmentQuote, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label26, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StateCodeLBL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ShipmentFormCB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.registros, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ShippmentQuoteDataGridView)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox2.Location = New System.Drawing.Point(194, 0)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(892, 449)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Resultados"
        '
        'ShippmentQuoteDataGridView
        '
        Me.ShippmentQuoteDataGridView.AllowUserToAddRows = False
        Me.ShippmentQuoteDataGridView.AllowUserToDeleteRows = False
        Me.ShippmentQuoteDataGridView.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ShippmentQuoteDataGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ShippmentQuoteDataGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.SKU, Me.CP, Me.provider, Me.servicetype, Me.days, Me.amount})
        Me.ShippmentQuoteDataGridView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ShippmentQuoteDataGridView.Location = New System.Drawing.Point(3, 18)
        Me.ShippmentQuoteDataGridView.Name = "ShippmentQuoteDataGridView"
        Me.ShippmentQuoteDataGridView.ReadOnly = True
        Me.ShippmentQuoteDataGridView.Size = New System.Drawing.Size(886, 428)
        Me.ShippmentQuoteDataGridView.TabIndex = 0
        '
        'SKU
        '
        Me.SKU.HeaderText = "SKU"
        Me.SKU.Name = "SKU"
        Me.SKU.ReadOnly = True
        '
        'CP
        '
        Me.CP.HeaderText = "CP"
        Me.CP.Name = "CP"
        Me.CP.ReadOnly = True
        '
        'provider
        '
        Me.provider.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.provider.HeaderText = "Paqueteria"
        Me.provider.Name = "provider"
        Me.provider.ReadOnly = True
        Me.provider.Width = 87
        '
        'servicetype
        '
        Me.servicetype.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.servicetype.HeaderText = "TipoServicio"
        Me.servicetype.Name = "servicetype"
        Me.servicetype.ReadOnly = True
        Me.servicetype.Width = 94
        '
        'days
        '
        Me.days.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.days.HeaderText = "Dias"
        Me.days.Name = "days"
        Me.days.ReadOnly = True
        Me.days.Width = 54
        '
        'amount
        '
        Me.amount.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.amount.HeaderText = "Monto"
        Me.amount.Name = "amount"
        Me.amount.ReadOnly = True
        Me.amount.Width = 67
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(33, 110)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(44, 18)
        Me.Label18.TabIndex = 76
        Me.Label18.Text = "Ciudad:"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(51, 84)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(24, 18)
        Me.Label14.TabIndex = 77
        Me.Label14.Text = "Zip:"
        '
        'TxtShippingCity
        '
        Me.TxtShippingCity.Location = New System.Drawing.Point(82, 107)
        Me.TxtShippingCity.Name = "TxtShippingCity"
        Me.TxtShippingCity.ReadOnly = True
        Me.TxtShippingCity.Size = New System.Drawing.Size(80, 20)
        Me.TxtShippingCity.TabIndex = 5
        '
        'TxtShippingPostalcode
        '
        Me.TxtShippingPostalcode.Location = New System.Drawing.Point(82, 81)
        Me.TxtShippingPostalcode.Name = "TxtShippingPostalcode"
        Me.TxtShippingPostalcode.Size = New System.Drawing.Size(80, 20)
        Me.TxtShippingPostalcode.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(33, 136)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(42, 18)
        Me.Label2.TabIndex = 79
        Me.Label2.Text = "Estado:"
        '
        'TxtShippingState
        '
        Me.TxtShippingState.Location = New System.Drawing.Point(82, 133)
        Me.TxtShippingState.Name = "TxtShippingState"
        Me.TxtShippingState.ReadOnly = True
        Me.TxtShippingState.Size = New System.Drawing.Size(80, 20)
        Me.TxtShippingState.TabIndex = 6
        '
        'BtnShippmentQuote
        '
        Me.BtnShippmentQuote.Location = New System.Drawing.Point(82, 318)
        Me.BtnShippmentQuote.Name = "BtnShippmentQuote"
        Me.BtnShippmentQuote.Size = New System.Drawing.Size(80, 23)
        Me.BtnShippmentQuote.TabIndex = 12
        Me.BtnShippmentQuote.Text = "Cotizar"
        '
        'Label26
        '
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.Location = New System.Drawing.Point(6, 184)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(114, 23)
        Me.Label26.TabIndex = 82
        Me.Label26.Text = "Dimensiones:"
        '
        'StateCodeLBL
        '
        Me.StateCodeLBL.Location = New System.Drawing.Point(82, 159)
        Me.StateCodeLBL.Name = "StateCodeLBL"
        Me.StateCodeLBL.Size = New System.Drawing.Size(12, 18)
        Me.StateCodeLBL.TabIndex = 87
        Me.StateCodeLBL.Text = "0"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.25!, System.Drawing.FontStyle.Bold)
        Me.Label1.Location = New System.Drawing.Point(6, 58)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 23)
        Me.Label1.TabIndex = 88
        Me.Label1.Text = "Destino:"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.25!, System.Drawing.FontStyle.Bold)
        Me.Label3.Location = New System.Drawing.Point(9, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 23)
        Me.Label3.TabIndex = 89
        Me.Label3.Text = "Origen:"
        '
        'ShipmentFormCB
        '
        Me.ShipmentFormCB.DropDownAnimationEnabled = True
        Me.ShipmentFormCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        '
        '
        '
        Me.ShipmentFormCB.Location = New System.Drawing.Point(82, 34)
        Me.ShipmentFormCB.Name = "ShipmentFormCB"
        Me.ShipmentFormCB.Size = New System.Drawing.Size(80, 20)
        Me.ShipmentFormCB.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(35, 37)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 18)
        Me.Label4.TabIndex = 91
        Me.Label4.Text = "Origen:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadLabel2)
        Me.GroupBox1.Controls.Add(Me.registros)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.ShipmentFormCB)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.StateCodeLBL)
        Me.GroupBox1.Controls.Add(Me.Label26)
        Me.GroupBox1.Controls.Add(Me.BtnShippmentQuote)
        Me.GroupBox1.Controls.Add(Me.TxtShippingState)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.TxtShippingPostalcode)
        Me.GroupBox1.Controls.Add(Me.TxtShippingCity)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Left
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(194, 449)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'RadLabel2
        '
        Me.RadLabel2.Location = New System.Drawing.Point(22, 284)
        Me.RadLabel2.Name = "RadLabel2"
        Me.RadLabel2.Size = New System.Drawing.Size(55, 18)
        Me.RadLabel2.TabIndex = 93
        Me.RadLabel2.Text = "Registros:"
        '
        'registros
        '
        Me.registros.Location = New System.Drawing.Point(82, 284)
        Me.registros.Name = "registros"
        Me.registros.Size = New System.Drawing.Size(12, 18)
        Me.registros.TabIndex = 92
        Me.registros.Text = "0"
        '
        'ShippmentQuoteSKU
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1086, 449)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(689, 377)
        Me.Name = "ShippmentQuoteSKU"
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "Cotiza Envios"
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.ShippmentQuoteDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtShippingCity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtShippingPostalcode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtShippingState, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BtnShippmentQuote, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StateCodeLBL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ShipmentFormCB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.RadLabel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.registros, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents ShippmentQuoteDataGridView As DataGridView
    Friend WithEvents Label18 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label14 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TxtShippingCity As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents TxtShippingPostalcode As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TxtShippingState As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents BtnShippmentQuote As Telerik.WinControls.UI.RadButton
    Friend WithEvents Label26 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents StateCodeLBL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ShipmentFormCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents RadLabel2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents registros As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SKU As DataGridViewTextBoxColumn
    Friend WithEvents CP As DataGridViewTextBoxColumn
    Friend WithEvents provider As DataGridViewTextBoxColumn
    Friend WithEvents servicetype As DataGridViewTextBoxColumn
    Friend WithEvents days As DataGridViewTextBoxColumn
    Friend WithEvents amount As DataGridViewTextBoxColumn
End Class
