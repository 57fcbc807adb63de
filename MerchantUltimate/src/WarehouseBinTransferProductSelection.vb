' Lets the user pick a supplier, fills two autocomplete search boxes with that supplier's active
' products, and hands the chosen product back to the WarehouseBinTransfer form. Load binds the
' supplier combo and then sets LblLoadComplete to 1. That label acts as a flag that lets the
' selection handler run queries. Each supplier change rebuilds both suggestion lists, one led by
' product name and one by seller SKU, with the product id embedded in each entry. Pressing Enter
' in either box takes the id back out of the text. It looks up the product, copies its id and name
' into WarehouseBinTransfer, unlocks the quantity box there and disposes this form.
Imports MySqlConnector

Public Class WarehouseBinTransferProductSelection

    Private Sub WarehouseBinTransferProductSelection_Load(sender As Object, e As EventArgs) _
        Handles MyBase.Load

        Dim cmd As New MySqlCommand
        ' The UNION adds a prompt row with id 0 ahead of the real suppliers, and ORDER BY 2 sorts
        ' the whole union by the name column.
        cmd.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        Dim ds_supplier_list As DataSet = ModelMain._GetDataSet(cmd, "ds_supplier_list")

        With CBSupplier_id
            .DataSource = ds_supplier_list.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            .SelectedIndex = 0
        End With

        ' Set only after binding, so the SelectedValueChanged events raised while DataSource and
        ' SelectedIndex are assigned do not trigger product queries.
        LblLoadComplete.Text = 1

    End Sub

    Private Sub CBSupplier_id_SelectedValueChanged(sender As Object, e As EventArgs) _
        Handles CBSupplier_id.SelectedValueChanged

        If LblLoadComplete.Text = 1 Then

            ' Both lists are rebuilt from the same supplier id; choosing the prompt row passes
            ' "0".
            Call LoadProductListSuggestByProductName(CBSupplier_id.SelectedValue.ToString)
            Call LoadProductListSuggestBySellerSku(CBSupplier_id.SelectedValue.ToString)

        End If

    End Sub

    Private Sub LoadProductListSuggestByProductName(supplier_id As String)

        Dim cmd As New MySqlCommand
        cmd.CommandText = "SELECT a.product_id, a.product_name, a.seller_sku, a.supplier_id, a.supplier_name FROM v_getProductListFull_2 AS a WHERE a.active = 1 AND a.supplier_id = @supplier_id"
        cmd.Parameters.AddWithValue("@supplier_id", supplier_id)
        Dim ds_product_suggest As DataSet = ModelMain._GetDataSet(cmd, "ds_product_list")

        Dim acsc As New AutoCompleteStringCollection
        For i As Integer = 0 To ds_product_suggest.Tables(0).Rows.Count - 1
            ' For example, name "Widget", id 15 and SKU "AB-1" give "Widget *15 -> AB-1". The
            ' Enter handlers rely on this " *id -> " layout to recover the id.
            acsc.Add(ds_product_suggest.Tables(0).Rows(i)("product_name").ToString + " *" + ds_product_suggest.Tables(0).Rows(i)("product_id").ToString + " -> " + ds_product_suggest.Tables(0).Rows(i)("seller_sku").ToString)
        Next

        With TxtSearchProductName
            .AutoCompleteSource = AutoCompleteSource.CustomSource
            .AutoCompleteCustomSource = acsc
            .AutoCompleteMode = AutoCompleteMode.Suggest
        End With

    End Sub

    Private Sub LoadProductListSuggestBySellerSku(supplier_id As String)

        Dim cmd As New MySqlCommand
        cmd.CommandText = "SELECT a.product_id, a.product_name, a.seller_sku, a.supplier_id, a.supplier_name FROM v_getProductListFull_2 AS a WHERE a.active = 1 AND a.supplier_id = @supplier_id"
        cmd.Parameters.AddWithValue("@supplier_id", supplier_id)
        Dim ds_product_suggest As DataSet = ModelMain._GetDataSet(cmd, "ds_product_list")

        Dim acsc As New AutoCompleteStringCollection
        For i As Integer = 0 To ds_product_suggest.Tables(0).Rows.Count - 1
            ' Same layout with the SKU first, giving "AB-1 *15 -> Widget", so the id still sits
            ' between "*" and " -" as in the name list.
            acsc.Add(ds_product_suggest.Tables(0).Rows(i)("seller_sku").ToString + " *" + ds_product_suggest.Tables(0).Rows(i)("product_id").ToString + " -> " + ds_product_suggest.Tables(0).Rows(i)("product_name").ToString)
        Next

        With TxtSearchSellerSku
            .AutoCompleteSource = AutoCompleteSource.CustomSource
            .AutoCompleteCustomSource = acsc
            .AutoCompleteMode = AutoCompleteMode.Suggest
        End With

    End Sub

    Private Sub TxtSearchSellerSku_KeyDown(sender As Object, e As KeyEventArgs) _
        Handles TxtSearchSellerSku.KeyDown

        If e.KeyCode = Keys.Enter Then

            Dim cmd As New MySqlCommand
            ' The id is recovered from the suggestion text using the markers that bracket it.
            ' Changing the suggestion layout above means changing these markers too.
            Dim product_id As String = ModelMain._ScrapBetween(TxtSearchSellerSku.Text, "*", " -")
            cmd.CommandText = "SELECT * FROM v_getProductListFull_2 WHERE product_id = @product_id"
            cmd.Parameters.AddWithValue("@product_id", product_id)
            Dim ds_product_info As DataSet = ModelMain._GetDataSet(cmd, "ds_product_info")
            Dim ds_product_info_rows_count As Integer = ds_product_info.Tables(0).Rows.Count

            If ds_product_info_rows_count <= 0 Then
                MsgBox("Sin resultados en la busqueda", vbCritical, "Sin resultados")
            Else

                ' Only the first returned row is used. It fills the WarehouseBinTransfer default
                ' instance, whose quantity box is unlocked and focused before this form is
                ' disposed.
                WarehouseBinTransfer.ProductIdLbl.Text = ds_product_info.Tables(0).Rows(0)("product_id")
                WarehouseBinTransfer.ProductNameTxt.Text = ds_product_info.Tables(0).Rows(0)("product_name")
                WarehouseBinTransfer.QuantityTxt.ReadOnly = False
                WarehouseBinTransfer.QuantityTxt.Focus()
                Me.Dispose()

            End If

        End If

    End Sub

    Private Sub TxtSearchProductName_KeyDown(sender As Object, e As KeyEventArgs) _
        Handles TxtSearchProductName.KeyDown

        If e.KeyCode = Keys.Enter Then

            Dim cmd As New MySqlCommand
            ' Mirrors the seller-SKU handler, since both suggestion formats put the id in the same
            ' place between the markers.
            Dim product_id As String = ModelMain._ScrapBetween(TxtSearchProductName.Text, "*", " -")
            cmd.CommandText = "SELECT * FROM v_getProductListFull_2 WHERE product_id = @product_id"
            cmd.Parameters.AddWithValue("@product_id", product_id)
            Dim ds_product_info As DataSet = ModelMain._GetDataSet(cmd, "ds_product_info")
            Dim ds_product_info_rows_count As Integer = ds_product_info.Tables(0).Rows.Count

            If ds_product_info_rows_count <= 0 Then
                MsgBox("Sin resultados en la busqueda", vbCritical, "Sin resultados")
            Else

                WarehouseBinTransfer.ProductIdLbl.Text = ds_product_info.Tables(0).Rows(0)("product_id")
                WarehouseBinTransfer.ProductNameTxt.Text = ds_product_info.Tables(0).Rows(0)("product_name")
                WarehouseBinTransfer.QuantityTxt.ReadOnly = False
                WarehouseBinTransfer.QuantityTxt.Focus()
                Me.Dispose()

            End If

        End If

    End Sub

End Class
