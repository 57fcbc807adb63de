<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ProductFormfrm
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
        Me.Label1 = New Telerik.WinControls.UI.RadLabel()
        Me.TXTProductID = New Telerik.WinControls.UI.RadTextBox()
        Me.Label2 = New Telerik.WinControls.UI.RadLabel()
        Me.ProductNameTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label3 = New Telerik.WinControls.UI.RadLabel()
        Me.SellerSkuTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label4 = New Telerik.WinControls.UI.RadLabel()
        Me.PartNumberTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label5 = New Telerik.WinControls.UI.RadLabel()
        Me.CodebarTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label6 = New Telerik.WinControls.UI.RadLabel()
        Me.UpcTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label7 = New Telerik.WinControls.UI.RadLabel()
        Me.SupplierIdCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label8 = New Telerik.WinControls.UI.RadLabel()
        Me.CategoryIdCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label9 = New Telerik.WinControls.UI.RadLabel()
        Me.BrandIdCB = New Telerik.WinControls.UI.RadDropDownList()
        Me.Label20 = New Telerik.WinControls.UI.RadLabel()
        Me.CostTaxIncTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label21 = New Telerik.WinControls.UI.RadLabel()
        Me.DefaultPriceTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label22 = New Telerik.WinControls.UI.RadLabel()
        Me.WeightTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label23 = New Telerik.WinControls.UI.RadLabel()
        Me.HeightTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label24 = New Telerik.WinControls.UI.RadLabel()
        Me.WidthTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.Label25 = New Telerik.WinControls.UI.RadLabel()
        Me.LengthTxt = New Telerik.WinControls.UI.RadTextBox()
        Me.ActiveChk = New Telerik.WinControls.UI.RadCheckBox()
        Me.IsKitChk = New Telerik.WinControls.UI.RadCheckBox()
        Me.BtnSave = New Telerik.WinControls.UI.RadButton()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 18)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "SKU:"
        '
        'TXTProductID
        '
        Me.TXTProductID.Location = New System.Drawing.Point(107, 15)
        Me.TXTProductID.Name = "TXTProductID"
        Me.TXTProductID.ReadOnly = True
        Me.TXTProductID.Size = New System.Drawing.Size(260, 20)
        Me.TXTProductID.TabIndex = 1
        Me.TXTProductID.Text = "0"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 18)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Nombre:"
        '
        'ProductNameTxt
        '
        Me.ProductNameTxt.Location = New System.Drawing.Point(107, 41)
        Me.ProductNameTxt.Name = "ProductNameTxt"
        Me.ProductNameTxt.Size = New System.Drawing.Size(260, 20)
        Me.ProductNameTxt.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 69)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 18)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "SellerSku:"
        '
        'SellerSkuTxt
        '
        Me.SellerSkuTxt.Location = New System.Drawing.Point(107, 67)
        Me.SellerSkuTxt.Name = "SellerSkuTxt"
        Me.SellerSkuTxt.Size = New System.Drawing.Size(260, 20)
        Me.SellerSkuTxt.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 95)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 18)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "No. Parte:"
        '
        'PartNumberTxt
        '
        Me.PartNumberTxt.Location = New System.Drawing.Point(107, 93)
        Me.PartNumberTxt.Name = "PartNumberTxt"
        Me.PartNumberTxt.Size = New System.Drawing.Size(260, 20)
        Me.PartNumberTxt.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 121)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(90, 18)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Codigo barras:"
        '
        'CodebarTxt
        '
        Me.CodebarTxt.Location = New System.Drawing.Point(107, 119)
        Me.CodebarTxt.Name = "CodebarTxt"
        Me.CodebarTxt.Size = New System.Drawing.Size(260, 20)
        Me.CodebarTxt.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(12, 147)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 18)
        Me.Label6.TabIndex = 10
        Me.Label6.Text = "UPC:"
        '
        'UpcTxt
        '
        Me.UpcTxt.Location = New System.Drawing.Point(107, 145)
        Me.UpcTxt.Name = "UpcTxt"
        Me.UpcTxt.Size = New System.Drawing.Size(260, 20)
        Me.UpcTxt.TabIndex = 11
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(12, 173)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(90, 18)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Proveedor:"
        '
        'SupplierIdCB
        '
        Me.SupplierIdCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.SupplierIdCB.Location = New System.Drawing.Point(107, 171)
        Me.SupplierIdCB.Name = "SupplierIdCB"
        Me.SupplierIdCB.Size = New System.Drawing.Size(260, 20)
        Me.SupplierIdCB.TabIndex = 13
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(12, 199)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(90, 18)
        Me.Label8.TabIndex = 14
        Me.Label8.Text = "Clave SAT:"
        '
        'CategoryIdCB
        '
        Me.CategoryIdCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.CategoryIdCB.Location = New System.Drawing.Point(107, 197)
        Me.CategoryIdCB.Name = "CategoryIdCB"
        Me.CategoryIdCB.Size = New System.Drawing.Size(260, 20)
        Me.CategoryIdCB.TabIndex = 15
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(12, 225)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(90, 18)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Marca:"
        '
        'BrandIdCB
        '
        Me.BrandIdCB.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList
        Me.BrandIdCB.Location = New System.Drawing.Point(107, 223)
        Me.BrandIdCB.Name = "BrandIdCB"
        Me.BrandIdCB.Size = New System.Drawing.Size(260, 20)
        Me.BrandIdCB.TabIndex = 17
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(390, 17)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(90, 18)
        Me.Label20.TabIndex = 18
        Me.Label20.Text = "Costo (IVA inc):"
        '
        'CostTaxIncTxt
        '
        Me.CostTaxIncTxt.Location = New System.Drawing.Point(485, 15)
        Me.CostTaxIncTxt.Name = "CostTaxIncTxt"
        Me.CostTaxIncTxt.Size = New System.Drawing.Size(120, 20)
        Me.CostTaxIncTxt.TabIndex = 19
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(390, 43)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(90, 18)
        Me.Label21.TabIndex = 20
        Me.Label21.Text = "Precio:"
        '
        'DefaultPriceTxt
        '
        Me.DefaultPriceTxt.Location = New System.Drawing.Point(485, 41)
        Me.DefaultPriceTxt.Name = "DefaultPriceTxt"
        Me.DefaultPriceTxt.Size = New System.Drawing.Size(120, 20)
        Me.DefaultPriceTxt.TabIndex = 21
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(390, 69)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(90, 18)
        Me.Label22.TabIndex = 22
        Me.Label22.Text = "Peso (kg):"
        '
        'WeightTxt
        '
        Me.WeightTxt.Location = New System.Drawing.Point(485, 67)
        Me.WeightTxt.Name = "WeightTxt"
        Me.WeightTxt.Size = New System.Drawing.Size(120, 20)
        Me.WeightTxt.TabIndex = 23
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(390, 95)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(90, 18)
        Me.Label23.TabIndex = 24
        Me.Label23.Text = "Alto (cm):"
        '
        'HeightTxt
        '
        Me.HeightTxt.Location = New System.Drawing.Point(485, 93)
        Me.HeightTxt.Name = "HeightTxt"
        Me.HeightTxt.Size = New System.Drawing.Size(120, 20)
        Me.HeightTxt.TabIndex = 25
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(390, 121)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(90, 18)
        Me.Label24.TabIndex = 26
        Me.Label24.Text = "Ancho (cm):"
        '
        'WidthTxt
        '
        Me.WidthTxt.Location = New System.Drawing.Point(485, 119)
        Me.WidthTxt.Name = "WidthTxt"
        Me.WidthTxt.Size = New System.Drawing.Size(120, 20)
        Me.WidthTxt.TabIndex = 27
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(390, 147)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(90, 18)
        Me.Label25.TabIndex = 28
        Me.Label25.Text = "Largo (cm):"
        '
        'LengthTxt
        '
        Me.LengthTxt.Location = New System.Drawing.Point(485, 145)
        Me.LengthTxt.Name = "LengthTxt"
        Me.LengthTxt.Size = New System.Drawing.Size(120, 20)
        Me.LengthTxt.TabIndex = 29
        '
        'ActiveChk
        '
        Me.ActiveChk.Location = New System.Drawing.Point(485, 171)
        Me.ActiveChk.Name = "ActiveChk"
        Me.ActiveChk.Size = New System.Drawing.Size(120, 20)
        Me.ActiveChk.TabIndex = 30
        Me.ActiveChk.Text = "Activo"
        '
        'IsKitChk
        '
        Me.IsKitChk.Location = New System.Drawing.Point(485, 197)
        Me.IsKitChk.Name = "IsKitChk"
        Me.IsKitChk.Size = New System.Drawing.Size(120, 20)
        Me.IsKitChk.TabIndex = 31
        Me.IsKitChk.Text = "Kit"
        '
        'BtnSave
        '
        Me.BtnSave.Location = New System.Drawing.Point(560, 250)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(75, 23)
        Me.BtnSave.TabIndex = 32
        Me.BtnSave.Text = "Guardar"
        '
        'ProductFormfrm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(650, 285)
        Me.Controls.Add(Me.BtnSave)
        Me.Controls.Add(Me.IsKitChk)
        Me.Controls.Add(Me.ActiveChk)
        Me.Controls.Add(Me.LengthTxt)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.WidthTxt)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.HeightTxt)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.WeightTxt)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.DefaultPriceTxt)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.CostTaxIncTxt)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.BrandIdCB)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.CategoryIdCB)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.SupplierIdCB)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.UpcTxt)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.CodebarTxt)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.PartNumberTxt)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.SellerSkuTxt)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.ProductNameTxt)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TXTProductID)
        Me.Controls.Add(Me.Label1)
        Me.Name = "ProductFormfrm"
        Me.Text = "Producto"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents TXTProductID As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label2 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents ProductNameTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label3 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SellerSkuTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label4 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents PartNumberTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label5 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CodebarTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label6 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents UpcTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label7 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents SupplierIdCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label8 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CategoryIdCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label9 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents BrandIdCB As Telerik.WinControls.UI.RadDropDownList
    Friend WithEvents Label20 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents CostTaxIncTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label21 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents DefaultPriceTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label22 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents WeightTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label23 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents HeightTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label24 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents WidthTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents Label25 As Telerik.WinControls.UI.RadLabel
    Friend WithEvents LengthTxt As Telerik.WinControls.UI.RadTextBox
    Friend WithEvents ActiveChk As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents IsKitChk As Telerik.WinControls.UI.RadCheckBox
    Friend WithEvents BtnSave As Telerik.WinControls.UI.RadButton
End Class
