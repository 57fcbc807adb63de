''' <summary>
''' Shipping of a retail order in boxes. The order is found by its reference (or its SO), each
''' scanned product asks WarehouseEmbarqueRetailBoxes for boxes and pieces per box, which come back
''' through _AddItemsToGrid as one row per box. Closing the shipment stores the boxes in
''' retail_shipment_box under the batch and marks the fully boxed lines Embarcado (11).
''' </summary>
Public Class WarehouseEmbarqueRetail
    ''' <summary>
    ''' Ships a retail order in boxes. _LoadOrder fills DataGridView1 with the order's open lines,
    ''' and _Scan opens WarehouseEmbarqueRetailBoxes for the scanned product. That dialog calls
    ''' _AddItemsToGrid once per box, which adds a row to DataGridView2 and raises the line's
    ''' scanned quantity. Button1 runs _CloseShipment, which inserts each box under BatchTxt, marks
    ''' only fully boxed lines Embarcado, and resets with a new batch. _saleOrderId holds the loaded
    ''' order's id and is empty when no order is loaded, which Button1 checks.
    ''' </summary>
    Dim _saleOrderId As String = ""

    Private Sub WarehouseEmbarqueRetail_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        _newBatch()
    End Sub

    Private Sub _newBatch()
        Randomize()
        ' Rnd is in [0,1), so this gives 1 to 100000. For example, 4821 gives R4821 followed by
        ' the eight digits of today's date; the number has no padding, so the batch length varies.
        Dim Batch As Integer = Int((100000 * Rnd()) + 1)
        BatchTxt.Text = "R" & Batch & String.Format("{0:yyyyMMdd}", Date.Now)
    End Sub

    Private Sub ReferenceOrderNumberTxt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles ReferenceOrderNumberTxt.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            _LoadOrder()
        End If
    End Sub

    Sub _LoadOrder()
        Dim cmd As New MySqlConnector.MySqlCommand
        ' Clearing both grids drops any boxes not yet closed from an earlier order.
        DataGridView1.Rows.Clear()
        DataGridView2.Rows.Clear()
        _saleOrderId = ""
        ErrorLbl.Text = ""

        ' Lines still to ship: neither cancelled nor shipped.
        cmd.CommandText = "SELECT
                                sod.sale_order_id,
                                sod.sale_order_detail_id,
                                sod.product_id,
                                p.seller_sku,
                                p.product_name,
                                p.codebar,
                                sod.quantity
                            FROM sale_order_detail AS sod
                            INNER JOIN sale_order_header AS soh ON soh.sale_order_id = sod.sale_order_id
                            INNER JOIN product AS p ON p.product_id = sod.product_id
                            WHERE (soh.reference_order_number = @reference OR soh.sale_order_id = @reference)
                              AND sod.sale_order_status_id NOT IN (5, 11)
                            ORDER BY sod.sale_order_detail_id"
        ' The typed text matches either the reference order number or the sale order id.
        cmd.Parameters.AddWithValue("@reference", ReferenceOrderNumberTxt.Text.Trim)
        Dim dt As DataTable = _GetDataTable(cmd)
        ' Orders that are fully shipped or cancelled also land here, since those lines are
        ' excluded.
        If dt Is Nothing OrElse dt.Rows.Count = 0 Then
            ErrorLbl.Text = "Pedido no encontrado o sin lineas por embarcar"
            Exit Sub
        End If

        ' The order id is taken from the first line returned.
        _saleOrderId = dt.Rows(0).Item("sale_order_id").ToString
        SaleOrderIdTxt.Text = _saleOrderId
        For Each row As DataRow In dt.Rows
            ' Values follow the grid's column order: detail id, product id, sku, name, code bar,
            ' quantity, and scanned_qty starting at 0.
            DataGridView1.Rows.Add({row.Item("sale_order_detail_id"), row.Item("product_id"), row.Item("seller_sku"), row.Item("product_name"), row.Item("codebar"), row.Item("quantity"), 0})
        Next
        GroupBox2.Text = "Lineas: " & dt.Rows.Count
        CodeBarTxt.Focus()
    End Sub

    Private Sub CodeBarTxt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CodeBarTxt.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            _Scan(CodeBarTxt.Text.Trim)
            CodeBarTxt.Text = ""
        End If
    End Sub

    ''' <summary>Asks for the boxes of the scanned product (code bar, seller sku or id).</summary>
    Sub _Scan(code As String)
        ErrorLbl.Text = ""
        For Each row As DataGridViewRow In DataGridView1.Rows
            ' The first line whose code bar, seller sku or product id equals the text is used, and
            ' Exit Sub keeps it to one dialog.
            If CStr(row.Cells("codebar").Value) = code Or CStr(row.Cells("seller_sku").Value) = code Or CStr(row.Cells("product_id").Value) = code Then
                Dim boxes As New WarehouseEmbarqueRetailBoxes
                boxes.ProductIDTxt.Text = row.Cells("product_id").Value
                boxes.SellerSkuTxt.Text = row.Cells("seller_sku").Value
                boxes.BatchLbl.Text = BatchTxt.Text
                boxes.ReferenceOrderNumberLbl.Text = ReferenceOrderNumberTxt.Text
                boxes.CodebarLbl.Text = row.Cells("codebar").Value
                boxes.TotalQuantityRequestedLbl.Text = row.Cells("quantity").Value
                boxes.ScannedQuantityLbl.Text = row.Cells("scanned_qty").Value
                boxes.StartPosition = FormStartPosition.CenterScreen
                ' ShowDialog is modal, so the boxes the dialog adds through _AddItemsToGrid are
                ' already in the grids when _Scan returns.
                boxes.ShowDialog()
                Exit Sub
            End If
        Next
        ErrorLbl.Text = "El producto no pertenece al pedido: " & code
    End Sub

    ''' <summary>
    ''' One box of the product with this code bar and its pieces (called by
    ''' WarehouseEmbarqueRetailBoxes once per box).
    ''' </summary>
    Public Sub _AddItemsToGrid(CodebarText As String, MasterCartonQuantity As Integer)
        For Each row As DataGridViewRow In DataGridView1.Rows
            ' Matches by code bar only, on the first line that has it.
            If CStr(row.Cells("codebar").Value) = CodebarText Then
                ' Example: two boxes of 12 on a 24-piece line bring scanned_qty to 24,
                ' DataGridView2 gains box rows 1 and 2, and TotalBoxesTxt shows 2.
                row.Cells("scanned_qty").Value = CInt(row.Cells("scanned_qty").Value) + MasterCartonQuantity
                ' The box number is the row count plus one, so boxes are numbered 1, 2, 3 in the
                ' order they are added.
                DataGridView2.Rows.Add({DataGridView2.Rows.Count + 1, row.Cells("sale_order_detail_id").Value, row.Cells("product_id").Value, row.Cells("seller_sku").Value, CodebarText, MasterCartonQuantity})
                TotalBoxesTxt.Text = DataGridView2.Rows.Count
                Exit Sub
            End If
        Next
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Closing needs a loaded order and at least one box.
        If _saleOrderId = "" OrElse DataGridView2.Rows.Count = 0 Then
            MsgBox("No hay cajas por embarcar", MsgBoxStyle.Exclamation, "Aviso")
            Exit Sub
        End If
        If MsgBox("¿Esta seguro que desea cerrar este EMBARQUE?", MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
            _CloseShipment()
        End If
    End Sub

    Sub _CloseShipment()
        For Each box As DataGridViewRow In DataGridView2.Rows
            Dim cmd As New MySqlConnector.MySqlCommand
            ' One insert per box, each with its own command. The reference is the trimmed typed
            ' text and the user id comes from MDIParent1.
            cmd.CommandText = "INSERT INTO retail_shipment_box (batch, sale_order_id, reference_order_number, box_number, product_id, codebar, quantity, user_id, date_created) VALUES (@batch, @sale_order_id, @reference, @box_number, @product_id, @codebar, @quantity, @user_id, NOW());"
            cmd.Parameters.AddWithValue("@batch", BatchTxt.Text)
            cmd.Parameters.AddWithValue("@sale_order_id", _saleOrderId)
            cmd.Parameters.AddWithValue("@reference", ReferenceOrderNumberTxt.Text.Trim)
            cmd.Parameters.AddWithValue("@box_number", box.Cells("box_number").Value)
            cmd.Parameters.AddWithValue("@product_id", box.Cells("box_product_id").Value)
            cmd.Parameters.AddWithValue("@codebar", box.Cells("box_codebar").Value)
            cmd.Parameters.AddWithValue("@quantity", box.Cells("box_quantity").Value)
            cmd.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
            _InsertUpdateData(cmd)
        Next
        ' A line leaves as Embarcado only when all its pieces are boxed.
        For Each row As DataGridViewRow In DataGridView1.Rows
            ' A line with 24 requested and 12 boxed keeps its status, so loading the same
            ' reference again lists it with scanned_qty back at 0.
            If CInt(row.Cells("scanned_qty").Value) >= CInt(row.Cells("quantity").Value) Then
                ModelSales._updSaleOrderStatus(_saleOrderId, row.Cells("sale_order_detail_id").Value, 11)
            End If
        Next
        MsgBox("Embarque " & BatchTxt.Text & " cerrado: " & DataGridView2.Rows.Count & " cajas", MsgBoxStyle.Information, "Aviso")
        DataGridView1.Rows.Clear()
        DataGridView2.Rows.Clear()
        _saleOrderId = ""
        SaleOrderIdTxt.Text = ""
        ReferenceOrderNumberTxt.Text = ""
        TotalBoxesTxt.Text = "0"
        ' A new batch keeps the next shipment's boxes apart from this one.
        _newBatch()
    End Sub
End Class
