''' <summary>
''' Packing station. The label of a printed order (status 7) is scanned, its products are listed
''' (kits by their components) and each piece is scanned into the box. When every piece is in,
''' the order's lines become Empacado (2) and each product is recorded in packing_validator under
''' the station's batch, which WarehouseValidaEmpacado and the delayed-order searches read.
''' </summary>
Public Class WarehouseEmpaque
    ' Lines of the order being packed: sale_order_detail_id of each line in status 7.
    Dim _orderLines As New List(Of Integer)
    ''' <summary>
    ''' Packs one order at a time. _LoadOrder loads the order from the scanned label and rejects it
    ''' outright if any line is cancelled, packed or shipped, or if the marketplace status is
    ''' cancelled. It lists the pieces of each Printed line in DataGridView1, with kits broken into
    ''' components. Each scan through _Scan counts one piece, and the piece that completes the last
    ''' row triggers _Pack: every listed line gets status 2, one packing_validator row is written
    ''' per product, and the order is logged in DataGridView2. _clearOrder resets the grid and these
    ''' fields between orders. This field keeps the label text that loaded the order, because
    ''' TrackingNumberTXT is emptied right after the scan.
    ''' </summary>
    Dim _trackingNumber As String = ""
    ''' <summary>
    ''' The order's shipping_status, stored as mkp_status in packing_validator.
    ''' </summary>
    Dim _mkpStatus As String = ""

    Private Sub WarehouseEmpaque_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The batch is made only on load, so every order packed while the window stays open shares
        ' it.
        _newBatch()
        TrackingNumberTXT.Focus()
    End Sub

    Private Sub _newBatch()
        Randomize()
        ' Rnd is in [0,1), which gives 1 to 100000; for example EMP4821 followed by the
        ' eight-digit date.
        Dim keyGeneric As Integer = Int((100000 * Rnd()) + 1)
        BatchTxt.Text = "EMP" & keyGeneric & String.Format("{0:yyyyMMdd}", Date.Now)
    End Sub

    Private Sub TrackingNumberTXT_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TrackingNumberTXT.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            ' Every space is removed, not only those at the ends.
            _LoadOrder(TrackingNumberTXT.Text.Replace(" ", String.Empty))
            TrackingNumberTXT.Text = ""
        End If
    End Sub

    ''' <summary>Finds the order of a label (header tracking number, shipping id or any of its labels).</summary>
    Sub _LoadOrder(tracking_number As String)
        ' Clearing first means a failed lookup leaves no earlier order behind.
        _clearOrder()
        Try
            ' Each failure is thrown as an exception, and the Catch shows its message in ErrorLbl.
            If tracking_number = "" Then Throw New Exception("Guia invalida")
            Dim cmd As New MySqlConnector.MySqlCommand
            cmd.CommandText = "SELECT
                                    sod.sale_order_id,
                                    sod.sale_order_detail_id,
                                    sod.sale_order_status_id,
                                    sod.product_id,
                                    sod.quantity,
                                    p.seller_sku,
                                    p.product_name,
                                    p.codebar,
                                    p.is_kit,
                                    soh.reference_order_number,
                                    soh.shipping_status,
                                    (SELECT pl.batch FROM picking_list AS pl WHERE pl.sale_order_id = sod.sale_order_id LIMIT 1) AS picking_batch
                                FROM sale_order_detail AS sod
                                INNER JOIN sale_order_header AS soh ON soh.sale_order_id = sod.sale_order_id
                                INNER JOIN product AS p ON p.product_id = sod.product_id
                                WHERE soh.tracking_number = @tracking_number OR soh.shipping_id_number = @tracking_number
                                   OR soh.sale_order_id IN (SELECT sli.sale_order_id FROM shipping_label_info AS sli WHERE sli.tracking_number = @tracking_number)
                                ORDER BY sod.sale_order_detail_id"
            ' Matches the header's tracking number, its shipping id, or any label of the order in
            ' shipping_label_info.
            cmd.Parameters.AddWithValue("@tracking_number", tracking_number)
            Dim dt As DataTable = _GetDataTable(cmd)
            If dt Is Nothing OrElse dt.Rows.Count = 0 Then Throw New Exception("Guia No Existe")

            Dim mkp As String = dt.Rows(0).Item("shipping_status").ToString
            ' Only these five literal spellings count as cancelled; any other status passes.
            If mkp = "CANCELED" Or mkp = "canceled" Or mkp = "cancelled" Or mkp = "CLOSED" Or mkp = "REFUNDED" Then
                Throw New Exception("Pedido Cancelado MKP")
            End If

            For Each row As DataRow In dt.Rows
                ' One line in status 5, 2 or 11 rejects the whole order. Lines in any other status
                ' except Printed are skipped without a message.
                Select Case CInt(row.Item("sale_order_status_id"))
                    Case 5
                        Throw New Exception("Pedido Cancelado")
                    Case 2
                        Throw New Exception("Pedido previamente Empacado")
                    Case 11
                        Throw New Exception("Pedido previamente Embarcado")
                    Case SaleOrderDetailStatus.Printed
                        _orderLines.Add(CInt(row.Item("sale_order_detail_id")))
                        If CInt(row.Item("is_kit")) = 1 Then
                            Dim dsKit As DataSet = ModelWarehouse._getKitItemsWoStock(row.Item("product_id"))
                            For Each kitRow As DataRow In dsKit.Tables(0).Rows
                                ' Component pieces are the kit quantity times the line quantity: 2
                                ' of a component in a kit ordered 3 times gives 6.
                                _addItem(kitRow.Item("P_kit_product_id"), kitRow.Item("seller_sku"), kitRow.Item("product_name"), kitRow.Item("codebar"), CInt(kitRow.Item("P_quantity")) * CInt(row.Item("quantity")))
                            Next
                        Else
                            _addItem(row.Item("product_id"), row.Item("seller_sku"), row.Item("product_name"), row.Item("codebar"), CInt(row.Item("quantity")))
                        End If
                End Select
            Next
            ' An order found with no Printed lines is reported as a label not yet printed.
            If _orderLines.Count = 0 Then Throw New Exception("Guia sin imprimir")

            _trackingNumber = tracking_number
            _mkpStatus = mkp
            SaleOrderIdTxt.Text = dt.Rows(0).Item("sale_order_id").ToString
            ReferenceOrderNumberTxt.Text = dt.Rows(0).Item("reference_order_number").ToString
            ' picking_batch is the first picking_list batch of the order, or empty when there is
            ' none.
            PickingBatchTxt.Text = dt.Rows(0).Item("picking_batch").ToString
            GroupBox2.Text = "Total Items: " & DataGridView1.Rows.Count
            CodeBarTxt.Focus()
        Catch ex As Exception
            ' Rows added before a later line threw are removed here.
            _clearOrder()
            ErrorLbl.Text = ex.Message
            TrackingNumberTXT.Focus()
        End Try
    End Sub

    ' The same product on two lines is counted in one row.
    Private Sub _addItem(product_id, seller_sku, product_name, codebar, quantity)
        For Each row As DataGridViewRow In DataGridView1.Rows
            ' Merging is by product id, so a product ordered alone and also inside a kit fills one
            ' row with the summed quantity.
            If CStr(row.Cells("product_id").Value) = CStr(product_id) Then
                row.Cells("quantity").Value = CInt(row.Cells("quantity").Value) + quantity
                Exit Sub
            End If
        Next
        ' Grid column order: id, sku, name, code bar, quantity, and scanned_qty starting at 0.
        DataGridView1.Rows.Add({product_id, seller_sku, product_name, codebar, quantity, 0})
    End Sub

    Private Sub CodeBarTxt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles CodeBarTxt.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            _Scan(CodeBarTxt.Text.Trim)
            CodeBarTxt.Text = ""
        End If
    End Sub

    ''' <summary>One piece of the product whose code bar, seller sku or id is the scanned text.</summary>
    Sub _Scan(code As String)
        ErrorLbl.Text = ""
        ' _orderLines is empty until a label loads and again after packing, so a scan at those
        ' times asks for a label first.
        If _orderLines.Count = 0 Then
            ErrorLbl.Text = "Escanee primero la guia"
            TrackingNumberTXT.Focus()
            Exit Sub
        End If
        For Each row As DataGridViewRow In DataGridView1.Rows
            If CStr(row.Cells("codebar").Value) = code Or CStr(row.Cells("seller_sku").Value) = code Or CStr(row.Cells("product_id").Value) = code Then
                ' A piece beyond the row's quantity is refused, so scanned_qty never exceeds
                ' quantity.
                If CInt(row.Cells("scanned_qty").Value) >= CInt(row.Cells("quantity").Value) Then
                    ErrorLbl.Text = "Cantidad completa: " & row.Cells("seller_sku").Value
                    Exit Sub
                End If
                row.Cells("scanned_qty").Value = CInt(row.Cells("scanned_qty").Value) + 1
                ' Completeness is checked after every accepted piece, so the last piece packs the
                ' order at once without a button.
                If _isComplete() Then _Pack()
                Exit Sub
            End If
        Next
        ErrorLbl.Text = "El producto no pertenece al pedido: " & code
    End Sub

    Private Function _isComplete() As Boolean
        For Each row As DataGridViewRow In DataGridView1.Rows
            ' Any row short of its quantity keeps the order open.
            If CInt(row.Cells("scanned_qty").Value) < CInt(row.Cells("quantity").Value) Then Return False
        Next
        Return True
    End Function

    ''' <summary>Every piece is in the box: the order is packed and recorded.</summary>
    Sub _Pack()
        Dim sale_order_id As String = SaleOrderIdTxt.Text
        For Each sale_order_detail_id As Integer In _orderLines
            ' Only the lines that were Printed at load are set to 2.
            ModelSales._updSaleOrderStatus(sale_order_id, sale_order_detail_id, 2)
        Next
        ' One insert per grid row, that is per merged product, so kit lines are recorded by their
        ' components.
        For Each row As DataGridViewRow In DataGridView1.Rows
            Dim cmd As New MySqlConnector.MySqlCommand
            ' merch_status is fixed to 'Empacado'. batch is the station batch, and
            ' pickinglist_batch is the one shown on load.
            cmd.CommandText = "INSERT INTO packing_validator(`key`,batch,sale_order_id,product_id,seller_sku,quantity,tracking_number,pickinglist_batch,merch_status,mkp_status,date_created,user_id) 
                                VALUES(NULL,@batch,@sale_order_id,@product_id,@seller_sku,@quantity,@tracking_number,@pickinglist_batch,'Empacado',@mkp_status,NOW(),@user_id)"
            cmd.Parameters.AddWithValue("@batch", BatchTxt.Text)
            cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
            cmd.Parameters.AddWithValue("@product_id", row.Cells("product_id").Value)
            cmd.Parameters.AddWithValue("@seller_sku", row.Cells("seller_sku").Value)
            cmd.Parameters.AddWithValue("@quantity", row.Cells("quantity").Value)
            cmd.Parameters.AddWithValue("@tracking_number", _trackingNumber)
            cmd.Parameters.AddWithValue("@pickinglist_batch", PickingBatchTxt.Text)
            cmd.Parameters.AddWithValue("@mkp_status", _mkpStatus)
            cmd.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
            _InsertUpdateData(cmd)
        Next
        ' The history row counts product rows, not pieces.
        DataGridView2.Rows.Add({sale_order_id, _trackingNumber, DataGridView1.Rows.Count, Date.Now.ToString("HH:mm:ss")})
        TotalCountTXT.Text = DataGridView2.Rows.Count
        ' Clearing comes before the message because _clearOrder empties ErrorLbl.
        _clearOrder()
        ErrorLbl.Text = "Pedido " & sale_order_id & " empacado"
        TrackingNumberTXT.Focus()
    End Sub

    Private Sub _clearOrder()
        _orderLines.Clear()
        _trackingNumber = ""
        _mkpStatus = ""
        DataGridView1.Rows.Clear()
        SaleOrderIdTxt.Text = ""
        ReferenceOrderNumberTxt.Text = ""
        PickingBatchTxt.Text = ""
        ErrorLbl.Text = ""
        GroupBox2.Text = "Total Items: 0"
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Drops the order being packed without writing anything.
        _clearOrder()
        TrackingNumberTXT.Focus()
    End Sub
End Class
