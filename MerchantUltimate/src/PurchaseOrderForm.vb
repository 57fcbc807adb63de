Imports MySqlConnector
''' <summary>
''' Purchase order (header and lines). The caller puts the order id in PurchaseOrderIdTXT before the
''' form loads: 0 opens a blank order, any other id loads that order. Only a new order (status 1)
''' can be saved; Guardar writes it through ModelPurchase and closes.
''' </summary>
Public Class PurchaseOrderForm

    Private Sub PurchaseOrderForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cmd As New MySqlCommand
        ' Row 0 is the "nothing chosen" entry that Guardar rejects.
        cmd.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        With SupplierIdCB
            .DataSource = _GetDataSet(cmd, "ds_supplier_list").Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            .SelectedIndex = 0
        End With

        ' This list has no placeholder row, so index 0 selects the purchase type with the lowest
        ' id.
        cmd.CommandText = "SELECT id_purchase_type, purchase_type_name FROM purchase_type ORDER BY 1"
        With PurchaseTypeCB
            .DataSource = _GetDataSet(cmd, "ds_purchase_type_list").Tables(0)
            .DisplayMember = "purchase_type_name"
            .ValueMember = "id_purchase_type"
            .SelectedIndex = 0
        End With

        cmd.CommandText = "SELECT company_id, company_name FROM company ORDER BY 1"
        With CompanyIdCB
            .DataSource = _GetDataSet(cmd, "ds_company_list").Tables(0)
            .DisplayMember = "company_name"
            .ValueMember = "company_id"
            .SelectedIndex = 0
        End With

        ' An id of 0 skips loading, leaving an empty grid and Guardar enabled.
        If CInt(PurchaseOrderIdTXT.Text) = 0 Then
            'new purchase order
            StatusLbl.Text = "Nueva"
            Exit Sub
        End If

        Dim cmdHeader As New MySqlCommand
        cmdHeader.CommandText = "SELECT a.*, b.status_name FROM purchase_order_header AS a LEFT JOIN purchase_order_status AS b ON b.purchase_order_status_id = a.purchase_order_status_id WHERE a.purchase_order_id = @purchase_order_id"
        cmdHeader.Parameters.AddWithValue("@purchase_order_id", PurchaseOrderIdTXT.Text)
        Dim dtHeader As DataTable = _GetDataTable(cmdHeader)
        ' A Nothing header table is treated as a missing order, and saving is turned off.
        If dtHeader Is Nothing Then
            MsgBox("No existe la orden de compra " & PurchaseOrderIdTXT.Text, MsgBoxStyle.Critical, "Error")
            BtnSave.Enabled = False
            Exit Sub
        End If
        Dim h As DataRow = dtHeader.Rows(0)
        SupplierIdCB.SelectedValue = h("supplier_id")
        If Not IsDBNull(h("purchase_type_id")) Then PurchaseTypeCB.SelectedValue = h("purchase_type_id")
        If Not IsDBNull(h("company_id")) Then CompanyIdCB.SelectedValue = h("company_id")
        ReferenceTxt.Text = If(IsDBNull(h("reference")), "", h("reference"))
        CommentsTxt.Text = If(IsDBNull(h("comments")), "", h("comments"))
        StatusLbl.Text = If(IsDBNull(h("status_name")), "", h("status_name"))
        ' Programmed, received or cancelled orders are shown read-only.
        BtnSave.Enabled = (h("purchase_order_status_id") = 1)

        Dim cmdDetail As New MySqlCommand
        ' Rows.Add(ItemArray) fills the cells by position, so this column order must match the
        ' grid: product_id, seller_sku, product_name, quantity, unit_cost_tax_inc,
        ' purchase_order_detail_id.
        cmdDetail.CommandText = "SELECT a.product_id, b.seller_sku, b.product_name, a.quantity, a.unit_cost_tax_inc, a.purchase_order_detail_id FROM purchase_order_detail AS a INNER JOIN product AS b ON b.product_id = a.product_id WHERE a.purchase_order_id = @purchase_order_id ORDER BY a.purchase_order_detail_id"
        cmdDetail.Parameters.AddWithValue("@purchase_order_id", PurchaseOrderIdTXT.Text)
        Dim dtDetail As DataTable = _GetDataTable(cmdDetail)
        If dtDetail IsNot Nothing Then
            For Each r As DataRow In dtDetail.Rows
                DataGridView1.Rows.Add(r.ItemArray)
            Next
        End If
        ' The total is computed once the saved lines are in the grid.
        _getTotal()
    End Sub

    ''' <summary>
    ''' Enter adds one line for the supplier's product whose seller sku or id was typed, with
    ''' quantity 1 at its current cost; both can be edited in the grid before saving.
    ''' </summary>
    Private Sub TxtSearchSellerSku_KeyDown(sender As Object, e As KeyEventArgs) Handles TxtSearchSellerSku.KeyDown
        ' Other keys pass through untouched.
        If e.KeyCode <> Keys.Enter Then Exit Sub
        If CInt(SupplierIdCB.SelectedValue) = 0 Then
            MsgBox("Seleccione el proveedor", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        Dim cmd As New MySqlCommand
        ' The typed text matches either the seller sku or the product id as text, but only among
        ' active products of the chosen supplier; LIMIT 1 keeps a single row.
        cmd.CommandText = "SELECT product_id, seller_sku, product_name, cost_tax_inc FROM v_getProductListFull_2 WHERE active = 1 AND supplier_id = @supplier_id AND (seller_sku = @search OR CAST(product_id AS CHAR) = @search) LIMIT 1"
        cmd.Parameters.AddWithValue("@supplier_id", SupplierIdCB.SelectedValue)
        cmd.Parameters.AddWithValue("@search", TxtSearchSellerSku.Text)
        Dim dt As DataTable = _GetDataTable(cmd)
        If dt Is Nothing Then
            MsgBox("Sin resultados en la busqueda", vbCritical, "Sin resultados")
        Else
            ' A detail id of 0 marks the line as unsaved, so Guardar inserts it. Entering the same
            ' product twice adds two separate lines.
            DataGridView1.Rows.Add({dt.Rows(0)("product_id"), dt.Rows(0)("seller_sku"), dt.Rows(0)("product_name"), 1, dt.Rows(0)("cost_tax_inc"), 0})
            _getTotal()
        End If
        TxtSearchSellerSku.Text = ""
        TxtSearchSellerSku.Focus()
    End Sub

    ''' <summary>
    ''' Recomputing after every edit keeps the total label in step with the quantity and cost cells.
    ''' </summary>
    Private Sub DataGridView1_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        _getTotal()
    End Sub

    Private Function _getTotal() As Decimal
        Dim total As Decimal = 0
        For Each row As DataGridViewRow In DataGridView1.Rows
            ' Val reads a non-numeric cell as 0, so such a line adds nothing; quantity 3 at 12.50
            ' adds 37.50.
            total += Val(row.Cells("quantity").Value) * Val(row.Cells("unit_cost_tax_inc").Value)
        Next
        ' For example, 1234.5 is shown as "Total: 1,234.50".
        TotalLbl.Text = "Total: " & Format(total, "#,##0.00")
        Return total
    End Function

    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        If CInt(SupplierIdCB.SelectedValue) = 0 Then
            MsgBox("Seleccione el proveedor", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        If DataGridView1.Rows.Count = 0 Then
            MsgBox("Agregue al menos un producto", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        For Each row As DataGridViewRow In DataGridView1.Rows
            ' OrElse makes sure CInt only sees numeric text. CInt rounds, so 0.4 becomes 0 and is
            ' rejected, and 2.5 becomes 2. The sign of the cost is not checked.
            If Not IsNumeric(row.Cells("quantity").Value) OrElse CInt(row.Cells("quantity").Value) <= 0 OrElse Not IsNumeric(row.Cells("unit_cost_tax_inc").Value) Then
                MsgBox("Revise la cantidad y el costo de " & row.Cells("seller_sku").Value, MsgBoxStyle.Information, "Aviso")
                Exit Sub
            End If
        Next

        ' The total is taken again from the grid after validation, so the header carries the same
        ' sum as the lines.
        Dim total As Decimal = _getTotal()
        Dim purchase_type_id As Integer = CInt(PurchaseTypeCB.SelectedValue)
        Dim purchase_order_id As Integer = CInt(PurchaseOrderIdTXT.Text)
        If purchase_order_id = 0 Then
            ' The header stores the total before tax rounded to two decimals, so 116 becomes
            ' 100.00. A returned id of 0 is taken as failure, and no lines are written.
            purchase_order_id = ModelPurchase._addPurchaseOderHeader(CompanyIdCB.SelectedValue, total, Math.Round(total / 1.16D, 2), SupplierIdCB.SelectedValue, ReferenceTxt.Text, CommentsTxt.Text, purchase_type_id, "", "", "")
            If purchase_order_id = 0 Then
                MsgBox("No se pudo crear la orden de compra", MsgBoxStyle.Critical, "Error")
                Exit Sub
            End If
        Else
            ' Only status 1 orders reach this branch, because Load disables Guardar for any other
            ' status.
            Dim cmd As New MySqlCommand
            cmd.CommandText = "UPDATE purchase_order_header SET company_id = @company_id, supplier_id = @supplier_id, purchase_type_id = @purchase_type_id, reference = @reference, comments = @comments, total_tax_inc = @total_tax_inc WHERE purchase_order_id = @purchase_order_id"
            cmd.Parameters.AddWithValue("@company_id", CompanyIdCB.SelectedValue)
            cmd.Parameters.AddWithValue("@supplier_id", SupplierIdCB.SelectedValue)
            cmd.Parameters.AddWithValue("@purchase_type_id", purchase_type_id)
            cmd.Parameters.AddWithValue("@reference", ReferenceTxt.Text)
            cmd.Parameters.AddWithValue("@comments", CommentsTxt.Text)
            cmd.Parameters.AddWithValue("@total_tax_inc", total)
            cmd.Parameters.AddWithValue("@purchase_order_id", purchase_order_id)
            _InsertUpdateData(cmd)
        End If

        For Each row As DataGridViewRow In DataGridView1.Rows
            ' Each line's cost before tax is rounded to four decimals, for example 10 becomes
            ' 8.6207.
            Dim cost As Decimal = CDec(row.Cells("unit_cost_tax_inc").Value)
            Dim quantity As Integer = CInt(row.Cells("quantity").Value)
            ' A detail id of 0 (a line added in this session) is inserted; any other id updates
            ' that existing line.
            If CInt(row.Cells("purchase_order_detail_id").Value) = 0 Then
                ' The grid row keeps detail id 0 after the insert; this does no harm only because
                ' the form is disposed right after the loop.
                ModelPurchase._addPurchaseOrderRow(quantity, cost, Math.Round(cost / 1.16D, 4), purchase_type_id, purchase_order_id, row.Cells("product_id").Value, 0, "", "", "0", 1)
            Else
                ModelPurchase._updPurchaseOrderRow(quantity, cost, Math.Round(cost / 1.16D, 4), purchase_type_id, purchase_order_id, row.Cells("product_id").Value, row.Cells("purchase_order_detail_id").Value, "0", "")
            End If
        Next

        ' The id is written back before the message and before Dispose, so a new order's number is
        ' shown.
        PurchaseOrderIdTXT.Text = purchase_order_id
        MsgBox("Se guardo la OC: " & purchase_order_id, MsgBoxStyle.Information, "Aviso")
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' The menu and the lists share the default instance; disposing it on close makes the next open
    ''' load the order it is given.
    ''' </summary>
    Private Sub PurchaseOrderForm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Me.Dispose()
    End Sub

End Class
