<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class SaleOrderFormfrm
    Inherits Telerik.WinControls.UI.RadForm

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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.TxtSaleOrderId = New Telerik.WinControls.UI.RadTextBox()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.CustomerIdCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.OrderTypeCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label4 = New Telerik.WinControls.UI.RadLabel()
        Me.PaymentIdCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label5 = New Telerik.WinControls.UI.RadLabel()
        Me.ReferenceOrderTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.SourceLBL = New Telerik.WinControls.UI.RadLabel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label10 = New Telerik.WinControls.UI.RadLabel()
        Me.RecipientTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label11 = New Telerik.WinControls.UI.RadLabel()
        Me.Address1Txt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label12 = New Telerik.WinControls.UI.RadLabel()
        Me.Address2Txt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label13 = New Telerik.WinControls.UI.RadLabel()
        Me.CityTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label14 = New Telerik.WinControls.UI.RadLabel()
        Me.StateTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label15 = New Telerik.WinControls.UI.RadLabel()
        Me.ZipCodeTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label16 = New Telerik.WinControls.UI.RadLabel()
        Me.PhoneTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label17 = New Telerik.WinControls.UI.RadLabel()
        Me.CommentsTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label20 = New Telerik.WinControls.UI.RadLabel()
        Me.TxtSearchSellerSku = New Telerik.WinControls.UI.RadTextBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.product_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.seller_sku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.product_name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.quantity = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.unit_price_tax_inc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sale_order_detail_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TotalLbl = New Telerik.WinControls.UI.RadLabel()
        Me.BtnSave = New Telerik.WinControls.UI.RadButton()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.SourceLBL)
        Me.GroupBox1.Controls.Add(Me.ReferenceOrderTxt)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.PaymentIdCB)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.OrderTypeCB)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.CustomerIdCB)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.TxtSaleOrderId)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(430, 230)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Orden"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 18)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "#SO:"
        '
        'TxtSaleOrderId
        '
        Me.TxtSaleOrderId.Location = New System.Drawing.Point(107, 20)
        Me.TxtSaleOrderId.Name = "TxtSaleOrderId"
        Me.TxtSaleOrderId.ReadOnly = True
        Me.TxtSaleOrderId.Size = New System.Drawing.Size(300, 20)
        Me.TxtSaleOrderId.TabIndex = 2
        Me.TxtSaleOrderId.Text = "0"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 18)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Cliente:"
        '
        'CustomerIdCB
        '
        Me.CustomerIdCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.CustomerIdCB.Location = New System.Drawing.Point(107, 46)
        Me.CustomerIdCB.Name = "CustomerIdCB"
        Me.CustomerIdCB.Size = New System.Drawing.Size(300, 20)
        Me.CustomerIdCB.TabIndex = 4
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 18)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Tipo:"
        '
        'OrderTypeCB
        '
        Me.OrderTypeCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.OrderTypeCB.Location = New System.Drawing.Point(107, 72)
        Me.OrderTypeCB.Name = "OrderTypeCB"
        Me.OrderTypeCB.Size = New System.Drawing.Size(300, 20)
        Me.OrderTypeCB.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 100)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 18)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Forma de pago:"
        '
        'PaymentIdCB
        '
        Me.PaymentIdCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.PaymentIdCB.Location = New System.Drawing.Point(107, 98)
        Me.PaymentIdCB.Name = "PaymentIdCB"
        Me.PaymentIdCB.Size = New System.Drawing.Size(300, 20)
        Me.PaymentIdCB.TabIndex = 8
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 126)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(90, 18)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Orden canal:"
        '
        'ReferenceOrderTxt
        '
        Me.ReferenceOrderTxt.Location = New System.Drawing.Point(107, 124)
        Me.ReferenceOrderTxt.Name = "ReferenceOrderTxt"
        Me.ReferenceOrderTxt.Size = New System.Drawing.Size(300, 20)
        Me.ReferenceOrderTxt.TabIndex = 10
        '
        'SourceLBL
        '
        Me.SourceLBL.Location = New System.Drawing.Point(12, 200)
        Me.SourceLBL.Name = "SourceLBL"
        Me.SourceLBL.Visible = False
        Me.SourceLBL.Size = New System.Drawing.Size(10, 18)
        Me.SourceLBL.TabIndex = 11
        Me.SourceLBL.Text = "0"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.CommentsTxt)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.PhoneTxt)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.ZipCodeTxt)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.StateTxt)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.CityTxt)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.Address2Txt)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.Address1Txt)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.RecipientTxt)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Location = New System.Drawing.Point(445, 5)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(445, 230)
        Me.GroupBox2.TabIndex = 12
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Envio"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(12, 22)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(90, 18)
        Me.Label10.TabIndex = 13
        Me.Label10.Text = "Destinatario:"
        '
        'RecipientTxt
        '
        Me.RecipientTxt.Location = New System.Drawing.Point(107, 20)
        Me.RecipientTxt.Name = "RecipientTxt"
        Me.RecipientTxt.Size = New System.Drawing.Size(320, 20)
        Me.RecipientTxt.TabIndex = 14
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(12, 48)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(90, 18)
        Me.Label11.TabIndex = 15
        Me.Label11.Text = "Calle:"
        '
        'Address1Txt
        '
        Me.Address1Txt.Location = New System.Drawing.Point(107, 46)
        Me.Address1Txt.Name = "Address1Txt"
        Me.Address1Txt.Size = New System.Drawing.Size(320, 20)
        Me.Address1Txt.TabIndex = 16
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(12, 74)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(90, 18)
        Me.Label12.TabIndex = 17
        Me.Label12.Text = "Colonia:"
        '
        'Address2Txt
        '
        Me.Address2Txt.Location = New System.Drawing.Point(107, 72)
        Me.Address2Txt.Name = "Address2Txt"
        Me.Address2Txt.Size = New System.Drawing.Size(320, 20)
        Me.Address2Txt.TabIndex = 18
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(12, 100)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(90, 18)
        Me.Label13.TabIndex = 19
        Me.Label13.Text = "Ciudad:"
        '
        'CityTxt
        '
        Me.CityTxt.Location = New System.Drawing.Point(107, 98)
        Me.CityTxt.Name = "CityTxt"
        Me.CityTxt.Size = New System.Drawing.Size(320, 20)
        Me.CityTxt.TabIndex = 20
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(12, 126)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(90, 18)
        Me.Label14.TabIndex = 21
        Me.Label14.Text = "Estado:"
        '
        'StateTxt
        '
        Me.StateTxt.Location = New System.Drawing.Point(107, 124)
        Me.StateTxt.Name = "StateTxt"
        Me.StateTxt.Size = New System.Drawing.Size(320, 20)
        Me.StateTxt.TabIndex = 22
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(12, 152)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(90, 18)
        Me.Label15.TabIndex = 23
        Me.Label15.Text = "CP:"
        '
        'ZipCodeTxt
        '
        Me.ZipCodeTxt.Location = New System.Drawing.Point(107, 150)
        Me.ZipCodeTxt.Name = "ZipCodeTxt"
        Me.ZipCodeTxt.Size = New System.Drawing.Size(320, 20)
        Me.ZipCodeTxt.TabIndex = 24
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(12, 178)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(90, 18)
        Me.Label16.TabIndex = 25
        Me.Label16.Text = "Telefono:"
        '
        'PhoneTxt
        '
        Me.PhoneTxt.Location = New System.Drawing.Point(107, 176)
        Me.PhoneTxt.Name = "PhoneTxt"
        Me.PhoneTxt.Size = New System.Drawing.Size(320, 20)
        Me.PhoneTxt.TabIndex = 26
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(12, 204)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(90, 18)
        Me.Label17.TabIndex = 27
        Me.Label17.Text = "Comentarios:"
        '
        'CommentsTxt
        '
        Me.CommentsTxt.Location = New System.Drawing.Point(107, 202)
        Me.CommentsTxt.Name = "CommentsTxt"
        Me.CommentsTxt.Size = New System.Drawing.Size(320, 20)
        Me.CommentsTxt.TabIndex = 28
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.DataGridView1)
        Me.GroupBox3.Controls.Add(Me.TxtSearchSellerSku)
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 240)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(882, 270)
        Me.GroupBox3.TabIndex = 29
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Productos"
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(12, 20)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(90, 18)
        Me.Label20.TabIndex = 30
        Me.Label20.Text = "SellerSku:"
        '
        'TxtSearchSellerSku
        '
        Me.TxtSearchSellerSku.Location = New System.Drawing.Point(107, 18)
        Me.TxtSearchSellerSku.Name = "TxtSearchSellerSku"
        Me.TxtSearchSellerSku.Size = New System.Drawing.Size(200, 20)
        Me.TxtSearchSellerSku.TabIndex = 31
        '
        'DataGridView1
        '
        Me.DataGridView1.AllowUserToAddRows = False
        Me.DataGridView1.AllowUserToDeleteRows = False
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.product_id, Me.seller_sku, Me.product_name, Me.quantity, Me.unit_price_tax_inc, Me.sale_order_detail_id})
        Me.DataGridView1.Location = New System.Drawing.Point(6, 45)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.Size = New System.Drawing.Size(870, 218)
        Me.DataGridView1.TabIndex = 32
        '
        'product_id
        '
        Me.product_id.HeaderText = "SKU"
        Me.product_id.Name = "product_id"
        Me.product_id.ReadOnly = True
        '
        'seller_sku
        '
        Me.seller_sku.HeaderText = "SellerSku"
        Me.seller_sku.Name = "seller_sku"
        Me.seller_sku.ReadOnly = True
        '
        'product_name
        '
        Me.product_name.HeaderText = "Producto"
        Me.product_name.Name = "product_name"
        Me.product_name.ReadOnly = True
        Me.product_name.Width = 350
        '
        'quantity
        '
        Me.quantity.HeaderText = "Cantidad"
        Me.quantity.Name = "quantity"
        '
        'unit_price_tax_inc
        '
        Me.unit_price_tax_inc.HeaderText = "Precio"
        Me.unit_price_tax_inc.Name = "unit_price_tax_inc"
        '
        'sale_order_detail_id
        '
        Me.sale_order_detail_id.HeaderText = "sale_order_detail_id"
        Me.sale_order_detail_id.Name = "sale_order_detail_id"
        Me.sale_order_detail_id.Visible = False
        '
        'TotalLbl
        '
        Me.TotalLbl.Location = New System.Drawing.Point(12, 522)
        Me.TotalLbl.Name = "TotalLbl"
        Me.TotalLbl.Size = New System.Drawing.Size(120, 18)
        Me.TotalLbl.TabIndex = 33
        Me.TotalLbl.Text = "Total: 0.00"
        '
        'BtnSave
        '
        Me.BtnSave.Location = New System.Drawing.Point(815, 518)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(75, 23)
        Me.BtnSave.TabIndex = 34
        Me.BtnSave.Text = "Guardar"
        '
        'SaleOrderFormfrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 550)
        Me.Controls.Add(Me.BtnSave)
        Me.Controls.Add(Me.TotalLbl)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "SaleOrderFormfrm"
        Me.Text = "Orden de Venta (SO)"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TxtSaleOrderId As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CustomerIdCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents OrderTypeCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents PaymentIdCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ReferenceOrderTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents SourceLBL As Telerik.WinControls.UI.RadLabel
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents RecipientTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label11 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Address1Txt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label12 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents Address2Txt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label13 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CityTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label14 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents StateTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label15 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ZipCodeTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label16 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents PhoneTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label17 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CommentsTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label20 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TxtSearchSellerSku As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents product_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents seller_sku As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents product_name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents quantity As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents unit_price_tax_inc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sale_order_detail_id As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TotalLbl As Telerik.WinControls.UI.RadLabel
    Friend WithEvents BtnSave As Telerik.WinControls.UI.RadButton
End Class
