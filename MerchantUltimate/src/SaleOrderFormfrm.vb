Imports MySqlConnector
''' <summary>
''' Sale order (header and lines). The caller puts the order id in TxtSaleOrderId before the form
''' loads: 0 opens a blank order, any other id loads that order. Guardar writes the header and the
''' lines into sale_order_header / sale_order_detail (new lines in status 1, Pendiente) and closes.
''' </summary>
Public Class SaleOrderFormfrm

    Private Sub SaleOrderFormfrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cmd As New MySqlCommand
        ' Row 0 of each list is the "nothing chosen" entry that Guardar rejects.
        cmd.CommandText = "SELECT 0 AS 'customer_id', '--Elija una opcion--' AS 'customer_name' UNION SELECT customer_id, customer_name FROM customer WHERE enable = 1 ORDER BY 2"
        With CustomerIdCB
            .DataSource = _GetDataSet(cmd, "ds_customer_list").Tables(0)
            .DisplayMember = "customer_name"
            .ValueMember = "customer_id"
            .SelectedIndex = 0
        End With

        ' This list has no placeholder row, so SelectedIndex 0 preselects the type with the lowest
        ' id, and Guardar never rejects it.
        cmd.CommandText = "SELECT sale_order_type_id, order_sale_name FROM sale_order_type ORDER BY 1"
        With OrderTypeCB
            .DataSource = _GetDataSet(cmd, "ds_sale_order_type_list").Tables(0)
            .DisplayMember = "order_sale_name"
            .ValueMember = "sale_order_type_id"
            .SelectedIndex = 0
        End With

        cmd.CommandText = "SELECT 0 AS 'payment_id', '--Elija una opcion--' AS 'payment_name' UNION SELECT payment_id, payment_name FROM sale_order_payment_list ORDER BY 2"
        With PaymentIdCB
            .DataSource = _GetDataSet(cmd, "ds_payment_list").Tables(0)
            .DisplayMember = "payment_name"
            .ValueMember = "payment_id"
            .SelectedIndex = 0
        End With

        If CInt(TxtSaleOrderId.Text) = 0 Then
            'new order
            Exit Sub
        End If

        Dim cmdHeader As New MySqlCommand
        cmdHeader.CommandText = "SELECT * FROM sale_order_header WHERE sale_order_id = @sale_order_id"
        cmdHeader.Parameters.AddWithValue("@sale_order_id", TxtSaleOrderId.Text)
        Dim dtHeader As DataTable = _GetDataTable(cmdHeader)
        ' A Nothing result is taken to mean the order does not exist. Disabling BtnSave stops this
        ' blank form from saving a header under that id.
        If dtHeader Is Nothing Then
            MsgBox("No existe la orden de venta " & TxtSaleOrderId.Text, MsgBoxStyle.Critical, "Error")
            BtnSave.Enabled = False
            Exit Sub
        End If
        ' Only the first row is read; the filter is on a single sale_order_id.
        Dim h As DataRow = dtHeader.Rows(0)
        CustomerIdCB.SelectedValue = h("customer_id")
        OrderTypeCB.SelectedValue = h("sale_order_type_id")
        If Not IsDBNull(h("payment_id")) Then PaymentIdCB.SelectedValue = h("payment_id")
        ReferenceOrderTxt.Text = h("reference_order_number")
        RecipientTxt.Text = If(IsDBNull(h("shipping_recipient")), "", h("shipping_recipient"))
        Address1Txt.Text = If(IsDBNull(h("shipping_address1")), "", h("shipping_address1"))
        Address2Txt.Text = If(IsDBNull(h("shipping_address2")), "", h("shipping_address2"))
        CityTxt.Text = If(IsDBNull(h("shipping_city")), "", h("shipping_city"))
        StateTxt.Text = If(IsDBNull(h("shipping_state")), "", h("shipping_state"))
        ZipCodeTxt.Text = If(IsDBNull(h("shipping_zipcode")), "", h("shipping_zipcode"))
        PhoneTxt.Text = If(IsDBNull(h("shipping_phone")), "", h("shipping_phone"))
        CommentsTxt.Text = If(IsDBNull(h("comments")), "", h("comments"))

        Dim cmdDetail As New MySqlCommand
        ' The column order must match the grid's columns, because Rows.Add(ItemArray) places
        ' values by position. The trailing sale_order_detail_id is what Guardar uses to tell saved
        ' lines from new ones.
        cmdDetail.CommandText = "SELECT a.product_id, b.seller_sku, b.product_name, a.quantity, a.unit_price_tax_inc, a.sale_order_detail_id FROM sale_order_detail AS a INNER JOIN product AS b ON b.product_id = a.product_id WHERE a.sale_order_id = @sale_order_id ORDER BY a.sale_order_detail_id"
        cmdDetail.Parameters.AddWithValue("@sale_order_id", TxtSaleOrderId.Text)
        Dim dtDetail As DataTable = _GetDataTable(cmdDetail)
        If dtDetail IsNot Nothing Then
            For Each r As DataRow In dtDetail.Rows
                DataGridView1.Rows.Add(r.ItemArray)
            Next
        End If
        _getTotal()
    End Sub

    ''' <summary>
    ''' Enter adds one line for the active product whose seller sku or id was typed, with quantity
    ''' 1 at its default price; both can be edited in the grid before saving.
    ''' </summary>
    Private Sub TxtSearchSellerSku_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtSearchSellerSku.KeyDown
        If e.KeyCode <> Keys.Enter Then Exit Sub
        Dim cmd As New MySqlCommand
        ' The typed text matches either a seller sku or a product id compared as text. LIMIT 1
        ' keeps a single row if both kinds of match exist.
        cmd.CommandText = "SELECT product_id, seller_sku, product_name, default_price FROM product WHERE active = 1 AND (seller_sku = @search OR CAST(product_id AS CHAR) = @search) LIMIT 1"
        cmd.Parameters.AddWithValue("@search", TxtSearchSellerSku.Text)
        Dim dt As DataTable = _GetDataTable(cmd)
        If dt Is Nothing Then
            MsgBox("Sin resultados en la busqueda", vbCritical, "Sin resultados")
        Else
            ' The six values follow the same column order as the detail query. The final 0 marks
            ' the line as unsaved, so Guardar inserts it.
            DataGridView1.Rows.Add({dt.Rows(0)("product_id"), dt.Rows(0)("seller_sku"), dt.Rows(0)("product_name"), 1, dt.Rows(0)("default_price"), 0})
            _getTotal()
        End If
        ' The box is cleared and refocused whether or not a product was found, ready for the next
        ' entry.
        TxtSearchSellerSku.Text = ""
        TxtSearchSellerSku.Focus()
    End Sub

    ''' <summary>
    ''' Recomputing after every edited cell keeps the label in step with quantity and price changes.
    ''' </summary>
    Private Sub DataGridView1_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        _getTotal()
    End Sub

    ''' <summary>
    ''' Val reads the leading number of each cell and gives 0 for empty or non-numeric text, so a
    ''' bad cell adds nothing instead of throwing. Example: quantity 3 and price 12.50 give 37.50.
    ''' Guardar uses the returned value as the header total.
    ''' </summary>
    Private Function _getTotal() As Decimal
        Dim total As Decimal = 0
        For Each row As DataGridViewRow In DataGridView1.Rows
            total += Val(row.Cells("quantity").Value) * Val(row.Cells("unit_price_tax_inc").Value)
        Next
        TotalLbl.Text = "Total: " & Format(total, "#,##0.00")
        Return total
    End Function

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        ' Value 0 is the "--Elija una opcion--" row added in Load.
        If CInt(CustomerIdCB.SelectedValue) = 0 Then
            MsgBox("Seleccione el cliente", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        If DataGridView1.Rows.Count = 0 Then
            MsgBox("Agregue al menos un producto", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        For Each row As DataGridViewRow In DataGridView1.Rows
            ' OrElse stops at the first failing test, so CInt only runs on numeric quantities.
            ' CInt rounds, so a quantity of 0.4 becomes 0 and is rejected.
            If Not IsNumeric(row.Cells("quantity").Value) OrElse CInt(row.Cells("quantity").Value) <= 0 OrElse Not IsNumeric(row.Cells("unit_price_tax_inc").Value) Then
                MsgBox("Revise la cantidad y el precio de " & row.Cells("seller_sku").Value, MsgBoxStyle.Information, "Aviso")
                Exit Sub
            End If
        Next

        Dim sale_order_id As Integer = CInt(TxtSaleOrderId.Text)
        Dim cmd As New MySqlCommand
        If sale_order_id = 0 Then
            cmd.CommandText = "INSERT INTO sale_order_header (customer_id, user_id, sale_order_type_id, sale_order_status_id, reference_order_number, shipping_recipient, shipping_address1, shipping_address2, shipping_city, shipping_state, shipping_zipcode, shipping_phone, total_cost_tax_inc, payment_id, comments, date_add) " &
                              "VALUES (@customer_id, @user_id, @sale_order_type_id, 1, @reference_order_number, @shipping_recipient, @shipping_address1, @shipping_address2, @shipping_city, @shipping_state, @shipping_zipcode, @shipping_phone, @total_cost_tax_inc, @payment_id, @comments, NOW()); SELECT LAST_INSERT_ID()"
        Else
            cmd.CommandText = "UPDATE sale_order_header SET customer_id = @customer_id, sale_order_type_id = @sale_order_type_id, reference_order_number = @reference_order_number, shipping_recipient = @shipping_recipient, shipping_address1 = @shipping_address1, shipping_address2 = @shipping_address2, " &
                              "shipping_city = @shipping_city, shipping_state = @shipping_state, shipping_zipcode = @shipping_zipcode, shipping_phone = @shipping_phone, total_cost_tax_inc = @total_cost_tax_inc, payment_id = @payment_id, comments = @comments WHERE sale_order_id = @sale_order_id"
            ' The id parameter is only needed by the UPDATE; the INSERT gets its id from the
            ' database.
            cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        End If
        cmd.Parameters.AddWithValue("@customer_id", CustomerIdCB.SelectedValue)
        ' Only the INSERT text uses @user_id, so an edited order keeps the user who created it.
        cmd.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
        cmd.Parameters.AddWithValue("@sale_order_type_id", OrderTypeCB.SelectedValue)
        cmd.Parameters.AddWithValue("@reference_order_number", ReferenceOrderTxt.Text)
        cmd.Parameters.AddWithValue("@shipping_recipient", RecipientTxt.Text)
        cmd.Parameters.AddWithValue("@shipping_address1", Address1Txt.Text)
        cmd.Parameters.AddWithValue("@shipping_address2", Address2Txt.Text)
        cmd.Parameters.AddWithValue("@shipping_city", CityTxt.Text)
        cmd.Parameters.AddWithValue("@shipping_state", StateTxt.Text)
        cmd.Parameters.AddWithValue("@shipping_zipcode", ZipCodeTxt.Text)
        cmd.Parameters.AddWithValue("@shipping_phone", PhoneTxt.Text)
        cmd.Parameters.AddWithValue("@total_cost_tax_inc", _getTotal())
        ' The placeholder payment 0 is stored as NULL rather than as an id.
        cmd.Parameters.AddWithValue("@payment_id", If(CInt(PaymentIdCB.SelectedValue) = 0, DBNull.Value, PaymentIdCB.SelectedValue))
        cmd.Parameters.AddWithValue("@comments", CommentsTxt.Text)
        If sale_order_id = 0 Then
            ' From here on, sale_order_id holds the real id, which every detail line below is
            ' written against.
            sale_order_id = CInt(_execScalar(cmd))
        Else
            _InsertUpdateData(cmd)
        End If

        For Each row As DataGridViewRow In DataGridView1.Rows
            Dim price As Decimal = CDec(row.Cells("unit_price_tax_inc").Value)
            Dim cmdRow As New MySqlCommand
            ' A detail id of 0 means the line has not been saved yet, so it is inserted. Any other
            ' id updates that existing line.
            If CInt(row.Cells("sale_order_detail_id").Value) = 0 Then
                ' The line keeps the product's cost at the time of the sale.
                cmdRow.CommandText = "INSERT INTO sale_order_detail (sale_order_id, product_id, sale_order_status_id, quantity, unit_price_tax_inc, unit_price_tax_exc, unit_cost_tax_inc, unit_cost_tax_exc, date_add) " &
                                     "SELECT @sale_order_id, product_id, 1, @quantity, @unit_price_tax_inc, @unit_price_tax_exc, cost_tax_inc, cost_tax_exc, NOW() FROM product WHERE product_id = @product_id; SELECT LAST_INSERT_ID()"
                ' The product is only set on insert; saved lines keep their product and change
                ' only quantity and price.
                cmdRow.Parameters.AddWithValue("@product_id", row.Cells("product_id").Value)
            Else
                ' Matching on sale_order_id as well as the line id limits the update to lines of
                ' this order.
                cmdRow.CommandText = "UPDATE sale_order_detail SET quantity = @quantity, unit_price_tax_inc = @unit_price_tax_inc, unit_price_tax_exc = @unit_price_tax_exc WHERE sale_order_detail_id = @sale_order_detail_id AND sale_order_id = @sale_order_id"
                cmdRow.Parameters.AddWithValue("@sale_order_detail_id", row.Cells("sale_order_detail_id").Value)
            End If
            cmdRow.Parameters.AddWithValue("@sale_order_id", sale_order_id)
            cmdRow.Parameters.AddWithValue("@quantity", CInt(row.Cells("quantity").Value))
            cmdRow.Parameters.AddWithValue("@unit_price_tax_inc", price)
            ' The tax-exclusive price is the entered price divided by 1.16 and rounded to four
            ' decimals. Example: 50 becomes 43.1034, and 116 becomes 100.0000.
            cmdRow.Parameters.AddWithValue("@unit_price_tax_exc", Math.Round(price / 1.16D, 4))
            If CInt(row.Cells("sale_order_detail_id").Value) = 0 Then
                Dim sale_order_detail_id As Integer = CInt(_execScalar(cmdRow))
                ' Writing the new id back into the cell marks the row as saved.
                row.Cells("sale_order_detail_id").Value = sale_order_detail_id
                ' A tracking entry with status 1 is added only for newly inserted lines; updated
                ' lines get none.
                ModelSales._addSaleTracking(sale_order_id, sale_order_detail_id, 1)
            Else
                _InsertUpdateData(cmdRow)
            End If
        Next

        ' The id, new or existing, is put back in the text box before the confirmation message
        ' shows it.
        TxtSaleOrderId.Text = sale_order_id
        MsgBox("Se guardo la orden de venta: " & sale_order_id, MsgBoxStyle.Information, "Aviso")
        ' Disposing closes the form, so the next open starts from a fresh instance.
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' The menu and the list share the default instance; disposing it on close makes the next open
    ''' load the order it is given.
    ''' </summary>
    Private Sub SaleOrderFormfrm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Me.Dispose()
    End Sub

End Class
