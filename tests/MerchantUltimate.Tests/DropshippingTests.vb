' The CTI CargoWise sender (ModelDropshippingCtiGroup: its Order/Receipt URL from
' ENDPOINT_CTIGROUP_CARGOWISE) through its callers: WarehouseDeliveryOrderList assigning an order to
' CTI (34) and PurchaseOrderList "Enviar a CTI-CW", against the stand-in server. Salidas' purchase
' order and dropshipping actions: CrearOC, DropMikels-*, Dropshipping and ReenvioDrop.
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

    ' Order n (2 pieces of product n, cost 116/100 from supplier 1, guide tracking, purchase order
    ' flag) as Salidas finds it by its id; the action Aplicar runs on that line, with the dropshipping
    ' warehouse chosen; its log row.
    Private Function Salidas(accion As String, tracking As String, Optional almacen As Integer = 0, Optional flag As Object = Nothing) As String()
        Sql("UPDATE product SET cost_tax_inc = 116, cost_tax_exc = 100 WHERE product_id = @p0", n)
        Sql("INSERT INTO sale_order_header (sale_order_id, customer_id, reference_order_number, tracking_number) VALUES (@p0, 27, CONCAT('R', @p0), @p1)", n, tracking)
        Sql("INSERT INTO sale_order_detail (sale_order_detail_id, sale_order_id, product_id, quantity, flag) VALUES (@p0, @p0, @p0, 2, @p1)", n, If(flag, DBNull.Value))
        Dim form As New Global.MerchantUltimate.WarehouseDeliveryOrderList With {.dropshipping_warehouse_id = almacen}
        form.Show()
        form.SearchTxt.Text = CStr(n)
        form.Button3.PerformClick()
        Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Clear()
        ' On the culture MDIParent1_Load gives the program.
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-MX")
        Try
            Return CType(Raise(form, "_AplicaAccion", accion, form.DataGridView1.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells("sale_order_id").Value) = CStr(n))), String())
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
            form.Close()
        End Try
    End Function

    Private Function Line() As String
        Return Sql("SELECT CONCAT(d.sale_order_status_id, '|', IFNULL(h.warehouse_id, '-'), '|', IFNULL(d.flag, '-')) FROM sale_order_detail d JOIN sale_order_header h ON h.sale_order_id = d.sale_order_id WHERE d.sale_order_id = @p0", n)
    End Function

    ' The Mikels delivery the stand-in keeps for a purchase order: its guide, item and quantity.
    Private Function Mikels(purchase_order_id As String) As String
        Dim d = Newtonsoft.Json.Linq.JObject.Parse(Http(Api & "/mikels/api/deliveries/FENVEVIA" & purchase_order_id)).SelectToken("history[0].detail.request")
        Return CStr(d("Docto_Anexo3")) & "|" & CStr(d.SelectToken("Detalle_Delivery[0].Item_Id")) & "|" & CStr(d.SelectToken("Detalle_Delivery[0].Cantidad"))
    End Function

    ' CrearOC: a purchase order from the line's supplier for its pieces at its cost; the line keeps it.
    <Fact>
    Public Sub CrearOCBuysTheLineFromItsSupplier()
        Dim log = Salidas("CrearOC", "7" & n)
        Dim po As String = Sql("SELECT flag FROM sale_order_detail WHERE sale_order_id = @p0", n)
        Assert.Equal({CStr(n), "OK", "Orden de compra " & po}, log)
        Assert.Equal("1|3|1|" & n & "|2|100.0000", Sql("SELECT CONCAT(h.supplier_id, '|', h.purchase_type_id, '|', h.purchase_order_status_id, '|', d.product_id, '|', d.quantity, '|', d.unit_cost_tax_exc) FROM purchase_order_header h JOIN purchase_order_detail d ON d.purchase_order_id = h.purchase_order_id WHERE h.purchase_order_id = @p0", po))
    End Sub

    ' DropMikels-CrearOC: the line is bought, Mikels gets the delivery under that purchase order with
    ' its guide, and the line is dropshipped (8) from Mikels (60).
    <Fact>
    Public Sub DropMikelsCrearOCSendsTheNewPurchaseOrderToMikels()
        Assert.Equal("OK", Salidas("DropMikels-CrearOC", "7" & n)(1))
        Dim po As String = Sql("SELECT flag FROM sale_order_detail WHERE sale_order_id = @p0", n)
        Assert.Equal("8|60|" & po, Line())
        Assert.Equal("7" & n & "|0|2", Mikels(po))
    End Sub

    ' DropMikels-Reenvio: Mikels gets the delivery again under the purchase order the line has; the
    ' line stays as it was.
    <Fact>
    Public Sub DropMikelsReenvioSendsTheLinesPurchaseOrderAgain()
        Assert.Equal("OK", Salidas("DropMikels-Reenvio", "7" & n, flag:=n)(1))
        Assert.Equal("1|-|" & n, Line())
        Assert.Equal("7" & n & "|0|2", Mikels(CStr(n)))
    End Sub

    ' An order without its guide: Mikels refuses it, the refusal is logged (screen, pcg_request) and
    ' the line stays pending.
    <Fact>
    Public Sub OrderWithoutGuideIsRefusedByMikels()
        Assert.Equal({CStr(n), "ERROR", "El almacen de dropshipping no recibio el pedido"}, Salidas("DropMikels-Reenvio", "", flag:=n))
        Assert.Contains("(400) Bad Request", CStr(Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows(0).Cells(2).Value))
        Assert.Equal(CStr(n), Sql("SELECT purchase_order_id FROM pcg_request WHERE sale_order_id = @p0 AND source = 'Mikels'", n))
        Assert.Equal("1|-|" & n, Line())
    End Sub

    ' The Naviplastic order the stand-in keeps under the folio its answer (pcg_request) gave.
    Private Function Naviplastic() As String
        Dim folio As String = Newtonsoft.Json.Linq.JObject.Parse(Sql("SELECT response_str FROM pcg_request WHERE sale_order_id = @p0 AND source = 'Naviplastic' ORDER BY id DESC LIMIT 1", n))("folio")
        Dim o = Newtonsoft.Json.Linq.JObject.Parse(Http(Api & "/naviplastic/pedidos/" & folio)).SelectToken("history[0].detail")
        Return CStr(o("pedido")) & "|" & CStr(o("sku")) & "|" & CStr(o("cantidad")) & "|" & CStr(o("guia"))
    End Function

    ' Dropshipping to Naviplastic (61): its partner gets the order with its guide, and the line is
    ' dropshipped (8) from that warehouse.
    <Fact>
    Public Sub DropshippingSendsTheOrderToTheWarehousesPartner()
        Assert.Equal("OK", Salidas("Dropshipping", "7" & n, 61)(1))
        Assert.Equal(n & "|SKU-" & n & "|2|7" & n, Naviplastic())
        Assert.Equal("8|61|-", Line())
    End Sub

    ' ReenvioDrop: the partner gets the order again; the line stays as it was.
    <Fact>
    Public Sub ReenvioDropSendsTheOrderAgain()
        Assert.Equal("OK", Salidas("ReenvioDrop", "7" & n, 61)(1))
        Assert.Equal(n & "|SKU-" & n & "|2|7" & n, Naviplastic())
        Assert.Equal("1|-|-", Line())
    End Sub

End Class
