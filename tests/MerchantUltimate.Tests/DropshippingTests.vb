' The CTI CargoWise sender (ModelDropshippingCtiGroup, #5: its Order/Receipt URL from
' ENDPOINT_CTIGROUP_CARGOWISE) through its callers: WarehouseDeliveryOrderList assigning an order to
' CTI (34) and PurchaseOrderList "Enviar a CTI-CW", against the stand-in server.
Public Class DropshippingTests

    Private ReadOnly n As Integer = 740000000 + Rnd.Next(10000000)

    Public Sub New()
        LogIn()
        Sql("INSERT INTO product (product_id, supplier_id, product_name, seller_sku) VALUES (@p0, 1, 'Silla', CONCAT('SKU-', @p0))", n)
    End Sub

    ' An order line of 2 pieces with its stored label; 5 pieces at CTI/GENERAL (398, warehouse 34).
    Private Function Assign(tracking As String) As String()
        Sql("INSERT INTO sale_order_header (sale_order_id, customer_id, reference_order_number, tracking_number) VALUES (@p0, 27, CONCAT('R', @p0), @p1)", n, tracking)
        Sql("INSERT INTO sale_order_detail (sale_order_detail_id, sale_order_id, product_id, quantity) VALUES (@p0, @p0, @p0, 2)", n)
        Sql("INSERT INTO sale_order_tracking_number (sale_order_id, tracking_number, tracking_base64) VALUES (@p0, @p1, 'JVBERi0xLjQK')", n, tracking)
        Sql("INSERT INTO product_location (product_id, location_id, quantity) VALUES (@p0, 398, 5)", n)
        Dim grid As New DataGridView With {.AllowUserToAddRows = False}
        grid.Columns.Add("seller_sku", "seller_sku")
        grid.Rows.Add("SKU-" & n)
        Dim form As New Global.MerchantUltimate.WarehouseDeliveryOrderList With {.asignar_warehouse_id = 34}
        Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Clear()
        Return CType(Raise(form, "_AsignaPedido", grid.Rows(0), CStr(n), n, n, 2, "FedEx Express Saver", tracking, 0), String())
    End Function

    ' CTI takes the order with its label's tracking number; the stock leaves CTI's location and the
    ' line is assigned (6) shipping from it.
    <Fact>
    Public Sub OrderAssignedToCtiIsSentToCargoWise()
        Assert.Equal({CStr(n), "OK", "Asignado"}, Assign("7" & n))
        Dim cti = Newtonsoft.Json.Linq.JObject.Parse(Http(Api & "/cti/orders/" & n))
        Assert.Equal("7" & n & "|FEDEX|" & n & "|2", CStr(cti.SelectToken("detail.request.num_guia")) & "|" & CStr(cti.SelectToken("detail.request.carrier")) & "|" &
                     CStr(cti.SelectToken("detail.request.items[0].SKU")) & "|" & CStr(cti.SelectToken("detail.request.items[0].Cantidad")))
        Assert.Equal("6|398|3", Sql("SELECT CONCAT(d.sale_order_status_id, '|', h.warehouse_id, '|', l.quantity) FROM sale_order_detail d JOIN sale_order_header h ON h.sale_order_id = d.sale_order_id JOIN product_location l ON l.product_id = d.product_id AND l.location_id = 398 WHERE d.sale_order_id = @p0", n))
    End Sub

    ' An order CargoWise refuses (no tracking number) stays pending with its stock, and the refusal is
    ' logged on screen and in pcg_request.
    <Fact>
    Public Sub OrderCargoWiseRefusesStaysWithItsStock()
        Assert.Equal("ERROR", Assign("")(1))
        Assert.Contains("Error: num_guia es requerido", CStr(Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows(0).Cells(2).Value))
        Assert.Contains("num_guia es requerido", Sql("SELECT response_str FROM pcg_request WHERE sale_order_id = @p0 AND source = 'CTI-CargoWise'", n))
        Assert.Equal("1|5", Sql("SELECT CONCAT(d.sale_order_status_id, '|', l.quantity) FROM sale_order_detail d JOIN product_location l ON l.product_id = d.product_id AND l.location_id = 398 WHERE d.sale_order_id = @p0", n))
    End Sub

    ' PurchaseOrderList "Enviar a CTI-CW": the purchase order's lines go to CTI as an expected
    ' receipt (the order id as container) and the order is marked sent.
    <Fact>
    Public Sub PurchaseOrderReceiptIsSentToCargoWise()
        Dim po As Integer = ModelPurchase._addPurchaseOderHeader(1, 0, 0, 1, "", "", 1, "", "", "")
        ModelPurchase._addPurchaseOrderRow(4, 0, 0, 1, po, n, 0, "", "", 398, 1)
        ModelPurchase._addPurchaseOrderRow(6, 0, 0, 1, po, 1001, 0, "", "", 398, 1)
        Dim form As New Global.MerchantUltimate.PurchaseOrderList
        Using d As New Dialogs("Yes", "OK")
            form.Show()
            form.SearchTxt.Text = CStr(po)
            form.Button3.PerformClick()
            form.DataGridView1.Rows(0).Cells("chk").Value = True
            form.ActionMerchantCB.SelectedIndex = form.ActionMerchantCB.Items.Cast(Of Object).ToList().FindIndex(Function(i) i.Text = "Enviar a CTI-CW")
            form.Button2.PerformClick()
            Assert.Equal("Se aplicaron los cambios correctamente", d.Shown.Last())
        End Using
        form.Close()
        Dim cti = Newtonsoft.Json.Linq.JObject.Parse(Http(Api & "/cti/receipts/" & po))
        Assert.Equal(po & "|" & n & ":4,1001:6", CStr(cti.SelectToken("detail.request.contenedores[0].num_contenedor")) & "|" &
                     String.Join(",", cti.SelectToken("detail.request.items").Select(Function(i) CStr(i("SKU")) & ":" & CStr(i("Cantidad")))))
        Assert.Equal("Confirmada", Sql("SELECT substatus_name FROM mu_v_getPurchaseOrderHeaderByID WHERE purchase_order_id = @p0", po))
    End Sub

End Class
