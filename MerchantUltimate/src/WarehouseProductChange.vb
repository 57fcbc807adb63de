' Moves a quantity of stock from one product to another within a single location. Loading the form
' fills the location list. Button2 checks that the source product has enough stock at that
' location, then unlocks the target product field, the comments field and Button1, and shows the
' latest costs. Button1 checks the stock again, lowers the source product's stock and raises the
' target product's stock. It puts the source's stock back if the second update fails, then writes
' the shown costs onto today's type 9 stock moves of the target product.
Imports MySqlConnector

Public Class WarehouseProductChange
    Private Sub WarehouseProductChange_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim cmd As New MySqlCommand
        ' Only these three location ids are offered, each shown as reference/name and sorted by
        ' that text. The id is the combo value that both buttons read.
        cmd.CommandText = "SELECT location_id,CONCAT(reference,'/',location_name) AS location_name_concat FROM mu_v_locationinfo WHERE location_id in (4,430,398) ORDER BY 2"
        Dim ds As DataSet = _GetDataSet(cmd, "ds_location_list")
        With LocationNameCB
            .DataSource = ds.Tables(0)
            .DisplayMember = "location_name_concat"
            .ValueMember = "location_id"
        End With

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' CInt throws on empty or non-numeric text, so the ID and quantity fields must hold whole
        ' numbers before validating.
        Dim product_idORG As Integer = CInt(ProductIDORGTxt.Text)
        Dim qty_requested As Integer = CInt(QuantityORGTxt.Text)
        Dim location_id As Integer = CInt(LocationNameCB.SelectedValue.ToString)
        Dim _stock_actual As Integer = _getStockbyLocation(product_idORG, location_id, qty_requested)
        ' Equal stock passes: with 5 on hand and 5 requested, the edit fields and the save button
        ' are unlocked.
        If _stock_actual >= qty_requested Then
            ProductIDNewTxt.ReadOnly = False
            CommentsTxt.ReadOnly = False
            Button1.Enabled = True
            CurrentStockTxt.Text = CStr(_stock_actual)
            ' The cost fields are filled from the source product, so the target product later
            ' receives the source's costs.
            _LastAvgCPP(product_idORG)
        Else
            MsgBox("Back Off!!! ...El sku que intenta cambiar no tiene suficiente stock")
        End If
    End Sub
    Private Function _getStockbyLocation(product_id As Object, location_id As Object, qty_requested As Object) As Integer
        Dim cmd As New MySqlCommand
        ' ifnull turns a product with no rows at this location into 0 instead of null, so CInt
        ' never meets DBNull. The sum adds every row for the product and location pair.
        cmd.CommandText = "SELECT ifnull(sum(quantity),0) AS stock FROM product_location WHERE product_id= @product_id AND location_id = @location_id;"
        cmd.Parameters.AddWithValue("@product_id", product_id)
        cmd.Parameters.AddWithValue("@location_id", location_id)
        Return CInt(_execScalar(cmd))
    End Function
    Private Sub _LastAvgCPP(product_id As Object)
        Dim cmd As New MySqlCommand
        ' Only the newest row by date_created is read. If there is none, all three costs fall back
        ' to 0.
        cmd.CommandText = "SELECT * FROM ver4_0_product_avg_cost WHERE product_id = @product_id ORDER BY date_created DESC LIMIT 1;"
        cmd.Parameters.AddWithValue("@product_id", product_id)
        Dim ds As DataSet = _GetDataSet(cmd, "ds_cpp")
        Dim v1, v2, v3 As Decimal
        Dim num_rows As Integer
        num_rows = ds.Tables(0).Rows.Count
        If num_rows > 0 Then
            v1 = CDec(ds.Tables(0).Rows(0)("cpp1"))
            v2 = CDec(ds.Tables(0).Rows(0)("cpp2"))
            v3 = CDec(ds.Tables(0).Rows(0)("cpp3"))
        Else
            v1 = 0D
            v2 = 0D
            v3 = 0D
        End If
        CPP1NewTxt.Text = CStr(v1)
        CPP2NewTxt.Text = CStr(v2)
        CPP3NewTxt.Text = CStr(v3)
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim product_idNew As Integer = CInt(ProductIDNewTxt.Text)
        Dim product_idORG As Integer = CInt(ProductIDORGTxt.Text)
        Dim qty_requested As Integer = CInt(QuantityORGTxt.Text)
        Dim location_id As Integer = CInt(LocationNameCB.SelectedValue.ToString)
        Dim _stock_actual, _stock_new As Integer
        Dim comments As String = CommentsTxt.Text
        ' Stock is read again before saving, not taken from the figure shown when Validar was
        ' clicked.
        _stock_actual = _getStockbyLocation(product_idORG, location_id, qty_requested)
        If _stock_actual < qty_requested Then
            MsgBox("Back Off!!! ...El sku que intenta cambiar no tiene suficiente stock")
            Exit Sub
        End If
        Dim _cpp1n, _cpp2n, _cpp3n As Decimal
        ' These costs come from the text boxes filled during validation. CDec throws if they are
        ' empty or not numeric.
        _cpp1n = CDec(CPP1NewTxt.Text)
        _cpp2n = CDec(CPP2NewTxt.Text)
        _cpp3n = CDec(CPP3NewTxt.Text)
        ' Example: 10 on hand and 3 requested leaves 7 for the source product.
        _stock_new = _stock_actual - qty_requested
        'Funcion para cambiar el stock actual , por el stock sin sku resultante
        If _ProductStockUpdate(product_idORG, _stock_new, 9, "0", comments, location_id, location_id) = False Then
            MsgBox("UPS! algo salio mal... pero no te preocupes, un ejercito de simios voladores ya fue alertado y pronto lo resolveran.", MsgBoxStyle.Critical, "Error")
            Exit Sub
        Else
            'Funcion para agregar al stock al nuevo sku
            If _ProductStockUpdate(product_idNew, _getStockbyLocation(product_idNew, location_id, qty_requested) + qty_requested, 9, "0", comments, location_id, location_id) = False Then
                ' The original code gets back the stock it had, so no units are lost.
                _ProductStockUpdate(product_idORG, _stock_actual, 9, "0", comments, location_id, location_id)
                MsgBox("UPS! algo salio mal... pero no te preocupes, un ejercito de simios voladores ya fue alertado y pronto lo resolveran.", MsgBoxStyle.Critical, "Error")
                Exit Sub
            Else
                Dim cmd As New MySqlCommand
                ' The filter is product, move type 9 and today's date, so every such move of the
                ' target product from today gets these costs.
                cmd.CommandText = "UPDATE stock_move SET c1 = @c1, c2 = @c2, c3 = @c3 WHERE product_id = @product_id AND move_type_id = 9 AND date_created>=CURDATE();"
                cmd.Parameters.AddWithValue("@c1", _cpp1n)
                cmd.Parameters.AddWithValue("@c2", _cpp2n)
                cmd.Parameters.AddWithValue("@c3", _cpp3n)
                cmd.Parameters.AddWithValue("@product_id", product_idNew)
                _InsertUpdateData(cmd)
                MsgBox("El proceso termino correctamente")
                ' The form closes only after success. On each failure path it stays open.
                Dispose()
            End If
        End If
    End Sub

End Class
