Imports MySqlConnector
''' <summary>
''' Product card. The caller puts the product id in TXTProductID before the form loads; "0" with
''' EsNuevo = True opens a blank card that Guardar inserts (ModelProduct._addProduct), any other id
''' is loaded and Guardar overwrites it (ModelProduct._ProductFullUpdate).
''' </summary>
Public Class ProductFormfrm
    ''' <summary>
    ''' True, or an id of "0", sends both Load and Guardar down the new-product path; after a
    ''' successful insert it is set back to False.
    ''' </summary>
    Public EsNuevo As Boolean = False
    ''' <summary>
    ''' The loaded row. _ProductFullUpdate overwrites every column, so the ones this card does not
    ''' show are passed back with their loaded values.
    ''' </summary>
    Private _product As DataRow

    Private Sub ProductFormfrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cmd As New MySqlCommand
        ' Row 0 carries supplier_id 0, which Guardar rejects as no supplier chosen; after sorting
        ' by name, SelectedIndex 0 picks the first row.
        cmd.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        With SupplierIdCB
            .DataSource = _GetDataSet(cmd, "ds_supplier_list").Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            .SelectedIndex = 0
        End With

        ' The placeholder's value is the empty string, which Guardar turns into DBNull for
        ' category_id; ORDER BY 1 sorts by the code.
        cmd.CommandText = "SELECT '' AS 'c_ClaveProdServ', '--Elija una opcion--' AS 'description' UNION SELECT c_ClaveProdServ, CONCAT(c_ClaveProdServ, ' ', IFNULL(description, '')) FROM category ORDER BY 1"
        With CategoryIdCB
            .DataSource = _GetDataSet(cmd, "ds_category_list").Tables(0)
            .DisplayMember = "description"
            .ValueMember = "c_ClaveProdServ"
            .SelectedIndex = 0
        End With

        ' A brand value of 0 is saved as DBNull (see brand_id in Guardar).
        cmd.CommandText = "SELECT 0 AS 'official_store_id', '--Elija una opcion--' AS 'name' UNION SELECT official_store_id, name FROM brands ORDER BY 2"
        With BrandIdCB
            .DataSource = _GetDataSet(cmd, "ds_brand_list").Tables(0)
            .DisplayMember = "name"
            .ValueMember = "official_store_id"
            .SelectedIndex = 0
        End With

        ' Leaving here keeps _product as Nothing, which is fine because the insert branch of
        ' Guardar never reads it.
        If EsNuevo Or TXTProductID.Text = "0" Then
            'new product
            ActiveChk.Checked = True
            Exit Sub
        End If

        Dim cmdProduct As New MySqlCommand
        cmdProduct.CommandText = "SELECT * FROM product WHERE product_id = @product_id"
        cmdProduct.Parameters.AddWithValue("@product_id", TXTProductID.Text)
        ' The code treats a Nothing table as a missing product; disabling Guardar keeps the update
        ' branch from running without _product.
        Dim dt As DataTable = _GetDataTable(cmdProduct)
        If dt Is Nothing Then
            MsgBox("No existe el producto " & TXTProductID.Text, MsgBoxStyle.Critical, "Error")
            BtnSave.Enabled = False
            Exit Sub
        End If
        _product = dt.Rows(0)
        ' Only partnumber, upc, category_id and brand_id are checked for DBNull; the other columns
        ' are read as if they always hold a value.
        ProductNameTxt.Text = _product("product_name")
        SellerSkuTxt.Text = _product("seller_sku")
        PartNumberTxt.Text = If(IsDBNull(_product("partnumber")), "", _product("partnumber"))
        CodebarTxt.Text = _product("codebar")
        UpcTxt.Text = If(IsDBNull(_product("upc")), "", _product("upc"))
        SupplierIdCB.SelectedValue = _product("supplier_id")
        If Not IsDBNull(_product("category_id")) Then CategoryIdCB.SelectedValue = _product("category_id")
        If Not IsDBNull(_product("brand_id")) Then BrandIdCB.SelectedValue = _product("brand_id")
        CostTaxIncTxt.Text = _product("cost_tax_inc")
        DefaultPriceTxt.Text = _product("default_price")
        WeightTxt.Text = _product("weight")
        HeightTxt.Text = _product("height")
        WidthTxt.Text = _product("width")
        LengthTxt.Text = _product("length")
        ' Any value other than 1 leaves the box unticked.
        ActiveChk.Checked = (_product("active") = 1)
        IsKitChk.Checked = (_product("is_kit") = 1)
    End Sub

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        If Len(ProductNameTxt.Text) = 0 Or Len(SellerSkuTxt.Text) = 0 Then
            MsgBox("Escriba el nombre y el seller sku del producto", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        If CInt(SupplierIdCB.SelectedValue) = 0 Then
            MsgBox("Seleccione el proveedor", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        ' A blank box becomes "0" before the numeric test, so an empty cost saves as 0. The first
        ' non-numeric box gets focus and stops the save, and boxes before it may already have been
        ' set to "0".
        For Each box As Telerik.WinControls.UI.RadTextBox In {CostTaxIncTxt, DefaultPriceTxt, WeightTxt, HeightTxt, WidthTxt, LengthTxt}
            If Len(box.Text) = 0 Then box.Text = "0"
            If Not IsNumeric(box.Text) Then
                MsgBox("El valor debe ser numerico", MsgBoxStyle.Information, "Aviso")
                box.Focus()
                Exit Sub
            End If
        Next

        Dim cost_tax_inc As Decimal = CDec(CostTaxIncTxt.Text)
        ' Four decimals are kept; for example 116 becomes 100.0000 and 10 becomes 8.6207.
        Dim cost_tax_exc As Decimal = Math.Round(cost_tax_inc / 1.16D, 4)
        Dim category_id As Object = If(CStr(CategoryIdCB.SelectedValue) = "", DBNull.Value, CategoryIdCB.SelectedValue)
        Dim brand_id As Object = If(CInt(BrandIdCB.SelectedValue) = 0, DBNull.Value, BrandIdCB.SelectedValue)
        ' A blank barcode is stored as "0".
        Dim codebar As String = If(Len(CodebarTxt.Text) = 0, "0", CodebarTxt.Text)
        Dim active As Integer = If(ActiveChk.Checked, 1, 0)
        Dim is_kit As Integer = If(IsKitChk.Checked, 1, 0)

        If EsNuevo Or TXTProductID.Text = "0" Then
            ' The seller sku duplicate test runs only on insert; the update branch does not repeat
            ' it.
            If ModelProduct._ProductSearchBySellerSku(SellerSkuTxt.Text) <> 0 Then
                MsgBox("Ya existe un producto con el seller sku " & SellerSkuTxt.Text, MsgBoxStyle.Critical, "Error")
                Exit Sub
            End If
            ' Cost with and without tax are passed a second time in the later positions, next to
            ' the full cost fields. Length comes before width here, in the same order as the
            ' update call.
            Dim product_id As Integer = ModelProduct._addProduct(ProductNameTxt.Text, DBNull.Value, "", PartNumberTxt.Text, SellerSkuTxt.Text, brand_id, codebar, UpcTxt.Text, active, category_id, SupplierIdCB.SelectedValue,
                                                                 cost_tax_inc, cost_tax_exc, CDec(DefaultPriceTxt.Text), 0, CDec(WeightTxt.Text), CDec(HeightTxt.Text), CDec(LengthTxt.Text), CDec(WidthTxt.Text), MDIParent1.UserID_lbl.Text,
                                                                 cost_tax_inc, cost_tax_exc, 0, is_kit, 0, 0, 0, 0, 0, 0, 0)
            ' The new id and EsNuevo are set on the form before Dispose.
            TXTProductID.Text = product_id
            EsNuevo = False
            MsgBox("Se creo el producto: " & product_id, MsgBoxStyle.Information, "Aviso")
        Else
            ' Columns this card does not edit (product_type_id, v_weight, the full costs, discount
            ' and the package and box fields) are passed back with the values read in Load.
            Dim p As DataRow = _product
            If ModelProduct._ProductFullUpdate(ProductNameTxt.Text, p("product_type_id"), "", PartNumberTxt.Text, SellerSkuTxt.Text, brand_id, codebar, UpcTxt.Text, active, category_id, SupplierIdCB.SelectedValue,
                                               cost_tax_inc, cost_tax_exc, CDec(DefaultPriceTxt.Text), p("v_weight"), CDec(WeightTxt.Text), CDec(HeightTxt.Text), CDec(LengthTxt.Text), CDec(WidthTxt.Text), MDIParent1.UserID_lbl.Text, TXTProductID.Text,
                                               p("full_cost_tax_inc"), p("full_cost_tax_exc"), p("discount"), is_kit, p("package_quantity"), p("avoid_packing_count"), p("box_weight"), p("box_height"), p("box_length"), p("box_width"), p("box_quantity")) = False Then
                MsgBox("No se pudo actualizar el producto", MsgBoxStyle.Critical, "Error")
                Exit Sub
            End If
            MsgBox("Producto actualizado", MsgBoxStyle.Information, "Aviso")
        End If
        ' Both paths end by disposing the form, the same as the FormClosed handler does.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' The lists open the shared instance as a dialog; disposing it on close makes the next open
    ''' load the product it is given.
    ''' </summary>
    Private Sub ProductFormfrm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Me.Dispose()
    End Sub

End Class
