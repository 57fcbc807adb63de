' The program modules as the forms call them, against the MariaDB that .ci/run loaded.
' Each test makes its own order/purchase/transfer rows under fresh ids.
Public Class ProgramModulesTests

    ''' <summary>
    ''' Shared id base for every row a test writes: 700000000 plus Rnd.Next(100000000). xUnit builds
    ''' a new instance for each Fact, so each test draws its own value. Tests also write so + 1, so
    ''' both ids must be unused. The same number is reused as order id, detail id, product id,
    ''' variation id and inside listing and order ids.
    ''' </summary>
    Private ReadOnly so As Integer = 700000000 + Rnd.Next(100000000)

    ''' <summary>
    ''' The expected user_id of 1 in the tracking and shipping-log assertions comes from this label
    ''' value.
    ''' </summary>
    Public Sub New()
        ' The modules take the current user from the main window's label.
        Global.MerchantUltimate.My.MyProject.Forms.MDIParent1.UserID_lbl.Text = "1"
    End Sub

    ' An order with two lines (so, so+1) in status 1.
    Private Sub NewOrder()
        ' Customer 27 is what the carta porte assertion later reads back, and shipping_id_number
        ' starts empty.
        Sql("INSERT INTO sale_order_header (sale_order_id, customer_id, shipping_id_number) VALUES (@p0, 27, '')", so)
        ' @p0 + 1 is added in SQL, so the second detail row gets id so + 1. Both rows start at
        ' status 1 and hang off header so.
        Sql("INSERT INTO sale_order_detail (sale_order_detail_id, sale_order_id, product_id, sale_order_status_id) VALUES (@p0, @p0, 1, 1), (@p0 + 1, @p0, 2, 1)", so)
    End Sub

    <Fact>
    Public Sub PrintedLineIsTrackedAndAReprintOnlyAddsHistory()
        NewOrder()
        ' The order id and the detail id are both so, so only the first line changes status.
        ModelSales._updSaleOrderStatus(so, so, 7)
        ' The expected "7,7" in the tracking table means two rows at status 7 for line so, one per
        ' call here. The untouched line keeps status 1.
        ModelSales._addSaleTracking(so, so, 7)
        Assert.Equal("7", Sql("SELECT sale_order_status_id FROM sale_order_detail WHERE sale_order_detail_id = @p0", so))
        Assert.Equal("1", Sql("SELECT sale_order_status_id FROM sale_order_detail WHERE sale_order_detail_id = @p0 + 1", so))
        Assert.Equal("7,7|1", Sql("SELECT CONCAT(GROUP_CONCAT(sale_order_status_id), '|', MAX(user_id)) FROM sale_order_tracking WHERE sale_order_detail_id = @p0", so))
    End Sub

    <Fact>
    Public Sub DropshippingLineShipsFromTheChosenLocation()
        NewOrder()
        ModelSales._updSaleOrderStatus(so, so, 8)
        ' Only the header's warehouse_id is checked. The line's status 8 set just before is not
        ' read back.
        ModelSales._updSaleOrderDropshipping(so, 31)
        Assert.Equal("31", Sql("SELECT warehouse_id FROM sale_order_header WHERE sale_order_id = @p0", so))
    End Sub

    <Fact>
    Public Sub ShippingInfoIsSavedAndTheChangeLogged()
        NewOrder()
        ' The final 2 ends up in multiguia_flag. The column name shippinig_statecode is used as
        ' the schema spells it.
        ModelSales._updSaleOrderHeaderShippingInfo("Juan Perez", "Calle 1", "Int 2", "Culiacan", "80000", "6671234567", "porteria", so, "Sinaloa", "Centro", "SIN", 2)
        ' The logged row's user_id of 1 matches both the label set in New and the value passed
        ' here.
        ModelSales._insertPcgModificShippingInfo("Juan Perez", "Calle 1", "Int 2", "Culiacan", "80000", "6671234567", so, "Sinaloa", "Centro", "SIN", 1, 1.5D, 10D, 20D, 30D)
        Assert.Equal("Juan Perez|80000|SIN|2", Sql("SELECT CONCAT(shipping_recipient, '|', shipping_zipcode, '|', shippinig_statecode, '|', multiguia_flag) FROM sale_order_header WHERE sale_order_id = @p0", so))
        Assert.Equal("Culiacan|1", Sql("SELECT CONCAT(shipping_city, '|', user_id) FROM pcg_modific_shipping_info WHERE sale_order_id = @p0", so))
    End Sub

    <Fact>
    Public Sub SkuChangeCommentIsListedWithItsType()
        NewOrder()
        ' The comment type id 1 comes back as "General" through comment_type.
        ModelSales._addSaleOrderComments(so, "Cambio de Sku:1 -> 2", 1)
        ' The join SaleOrderDetailForm._loadComments makes.
        Assert.Equal("General|Cambio de Sku:1 -> 2", Sql("SELECT CONCAT(c.comment_type, '|', a.comments) FROM sale_order_comments AS a INNER JOIN `user` AS b ON a.user_id = b.user_id INNER JOIN comment_type AS c ON a.comment_type_id = c.comment_type_id WHERE a.sale_order_id = @p0", so))
    End Sub

    ' PurchaseSaleOrderList "Crear OC" under "--Todos--" types: a checked line without quantity
    ' stops it before any purchase order is written.
    <Fact>
    Public Sub PurchaseOrderIsNotStartedWhenACheckedLineHasNoQuantity()
        ' Type 3 and the reference PO-<so> let the form's search find exactly this order.
        Sql("INSERT INTO sale_order_header (sale_order_id, customer_id, user_id, sale_order_type_id, reference_order_number, shipping_id_number) VALUES (@p0, 27, 1, 3, CONCAT('PO-', @p0), '')", so)
        ' The second line has quantity 0, and that zero is what stops the purchase order. Products
        ' 1001 and 1005 are looked up under supplier 1.
        Sql("INSERT INTO sale_order_detail (sale_order_detail_id, sale_order_id, product_id, sale_order_status_id, quantity, date_add) VALUES (@p0, @p0, 1001, 1, 2, NOW()), (@p0 + 1, @p0, 1005, 1, 0, NOW())", so)
        ' The header count is taken before the form runs, so an unchanged count at the end shows
        ' nothing was written.
        Dim headers As String = Sql("SELECT COUNT(*) FROM purchase_order_header")
        Dim form = Forms.PurchaseSaleOrderList
        ' Dialogs answers every message box with OK and records its text in Shown.
        Using boxes As New Dialogs("OK")
            form.Show()
            form.SearchTxt.Text = "PO-" & so
            form.CBSupplier_id.SelectedValue = 1
            form.Button3.PerformClick()
            ' Both lines must be listed, so that the zero-quantity one is among the checked rows.
            Assert.Equal(2, form.DataGridView1.Rows.Count)
            For Each row As DataGridViewRow In form.DataGridView1.Rows
                row.Cells("chk").Value = True
            Next
            form.Button2.PerformClick()
            Assert.Contains(boxes.Shown, Function(t) t.Contains("no puede ser menor a cero"))
            form.Close()
        End Using
        ' Compared as strings because Sql returns the scalar as text.
        Assert.Equal(headers, Sql("SELECT COUNT(*) FROM purchase_order_header"))
    End Sub

    ' PurchaseSaleOrderList "Crear OC" and PurchaseOrderList "Cancelar".
    <Fact>
    Public Sub CancelledPurchaseOrderReleasesOnlyItsPendingSaleLines()
        NewOrder()
        ' The header totals are 116 with tax and 100 without, matching the row below: 2 units × 58
        ' = 116 and 2 × 50 = 100.
        Dim po As Integer = ModelPurchase._addPurchaseOderHeader(1, 116D, 100D, 1, "", "", 3, "", "", "")
        ModelPurchase._addPurchaseOrderRow(2, 58D, 50D, 3, po, 1, 0, "REF", "", "0", 1)
        ' Both sale lines get flag = po. The False argument marks assignment rather than release.
        ModelPurchase._updSaleRowtoPurchase(po, so, False)
        ModelPurchase._updSaleRowtoPurchase(po, so + 1, False)
        ' The expected string shows the header status 1, total_tax_inc 116.00 (the column keeps
        ' two decimals) and the row's quantity 2.
        Assert.Equal("1|116.00|2", Sql("SELECT CONCAT(h.purchase_order_status_id, '|', h.total_tax_inc, '|', d.quantity) FROM purchase_order_header h JOIN purchase_order_detail d ON d.purchase_order_id = h.purchase_order_id WHERE h.purchase_order_id = @p0", po))
        ' Moving line so to 6 before the cancel is what separates it from the still-pending line
        ' so + 1.
        ModelSales._updSaleOrderStatus(so, so, 6)

        ' Header and rows are both set to 4 before the cancel data is written. The assertion
        ' expects 4 on each.
        ModelPurchase._updPurchaseOrderHeaderStatus(po, 4)
        ModelPurchase._updPurchaseOrderRowStatus(po, 4)
        ' Cancel type 2, canceled_by "1" and the reason are read back verbatim.
        ModelPurchase._cancelPurchaseOrderHeaderStatus(po, 2, "1", "sin stock")
        ' With True, the second argument is 1 rather than a sale line id. Which lines are freed
        ' depends on their status, as the assertion below shows.
        ModelPurchase._updSaleRowtoPurchase(po, 1, True)

        Assert.Equal("4|4|2|1|sin stock", Sql("SELECT CONCAT(h.purchase_order_status_id, '|', d.purchase_order_status_id, '|', h.cancel_type, '|', h.canceled_by, '|', h.cancel_reason) FROM purchase_order_header h JOIN purchase_order_detail d ON d.purchase_order_id = h.purchase_order_id WHERE h.purchase_order_id = @p0", po))
        ' The line already assigned (6) stays on the purchase order; the pending one is free again.
        Assert.Equal(po & "|-", Sql("SELECT CONCAT(IFNULL(MAX(IF(sale_order_detail_id = @p0, flag, NULL)), '-'), '|', IFNULL(MAX(IF(sale_order_detail_id = @p0 + 1, flag, NULL)), '-')) FROM sale_order_detail WHERE sale_order_id = @p0", so))
    End Sub

    ' PurchaseOrderList "Enviar a CTI-CW" and WarehousePurchaseOrderList "En Ruta".
    <Fact>
    Public Sub PurchaseOrderSentToWarehouseAndOnItsWay()
        ' Zero totals are enough here, because only statuses, substatus and operator are checked.
        Dim po As Integer = ModelPurchase._addPurchaseOderHeader(1, 0, 0, 1, "", "", 10, "", "", "")
        ModelPurchase._addPurchaseOrderRow(1, 0, 0, 10, po, 1, 0, "REF", "", 31, 1)
        ' The SendWS pair sets substatus 2 on header and rows. The header's substatus is read back
        ' through purchase_order_substatus as "Confirmada".
        ModelPurchase._updPurchaseOrderHeaderStatusSendWS(po, 2)
        ModelPurchase._updPurchaseOrderRowStatusSendWS(po, 2)
        ' Setting status 6 after the substatus must leave the substatus as it is, since both are
        ' asserted together.
        ModelPurchase._updPurchaseOrderHeaderStatus(po, 6)
        ModelPurchase._updPurchaseOrderRowStatus(po, 6)
        ' operator_id 3 is stored on the header.
        ModelPurchase._updPurchaseOrderOperator(po, 3)
        Assert.Equal("Confirmada|6|3|2|6", Sql("SELECT CONCAT(s.substatus_name, '|', h.purchase_order_status_id, '|', h.operator_id, '|', d.purchase_order_substatus_id, '|', d.purchase_order_status_id) FROM purchase_order_header h JOIN purchase_order_substatus s ON s.purchase_order_substatus_id = h.purchase_order_substatus_id JOIN purchase_order_detail d ON d.purchase_order_id = h.purchase_order_id WHERE h.purchase_order_id = @p0", po))
    End Sub

    ' WarehouseTransferForm saving an existing transfer: header updated, old lines replaced.
    <Fact>
    Public Sub SavingATransferAgainReplacesItsLines()
        ' The header goes from location 10 to 11, then gets lines of 2 and 1 units.
        Dim t As Integer = ModelWarehouse._addTransferHeader("T1", "rack 3", 10, 11)
        ModelWarehouse._addTransferDetailRow(t, 1, 2, 10, 11)
        ModelWarehouse._addTransferDetailRow(t, 2, 1, 10, 11)
        ' Only reference, the note and the destination change, so the later lines use 12.
        ModelWarehouse._updTransferHeader(t, "T2", "rack 4", 10, 12)
        ' Without this clean, the old lines would remain and the view would report 3 items and 6
        ' units instead of 1 and 3.
        ModelWarehouse._cleanTransferDetailRows(t)
        ModelWarehouse._addTransferDetailRow(t, 1, 3, 10, 12)
        Assert.Equal("T2|1|1|3", Sql("SELECT CONCAT(reference, '|', current_status, '|', total_items, '|', total_qty) FROM mu_v_transferheaderinfo WHERE transfer_id = @p0", t))
    End Sub

    <Fact>
    Public Sub InStockNeedsTheWholeQuantityAtTheSourceLocation()
        ' No product row is needed, because _inStock is checked only against product_location.
        Dim product As Integer = so
        Sql("INSERT INTO product_location (product_id, location_id, quantity) VALUES (@p0, 10, 5)", product)
        ' With 5 at location 10, a request for 5 passes and 6 fails. Location 11 has no row at
        ' all, so 1 unit fails.
        Assert.True(ModelWarehouse._inStock(product, 10, 5))
        Assert.False(ModelWarehouse._inStock(product, 10, 6))
        Assert.False(ModelWarehouse._inStock(product, 11, 1))
    End Sub

    <Fact>
    Public Sub OnlyUsersWithThePermissionMayCancel()
        ' User 1 gets warehouse_cancel 1 and user 2 gets 0. These shared rows are left changed
        ' after the test.
        Sql("UPDATE `user` SET warehouse_cancel = IF(user_id = 1, 1, 0) WHERE user_id IN (1, 2)")
        Assert.True(ModelUser._CanCancel("1"))
        Assert.False(ModelUser._CanCancel("2"))
        ' An id with no user row is refused as well.
        Assert.False(ModelUser._CanCancel("-1"))
    End Sub

    ' ShippmentReturnList: label and carta porte of a 99Minutos shipment (stand-in server).
    <Fact>
    Public Sub NinetyNineMinutosLabelAndReturnCartaPorte()
        NewOrder()
        ' The local server on port 8089 creates the shipment. Its response carries the counter
        ' used as the tracking number below.
        Dim order As RestSharp.IRestResponse = New RestSharp.RestClient("http://127.0.0.1:8089/99minutos/api/v1/autorization/order").Execute(
            New RestSharp.RestRequest(RestSharp.Method.POST).AddJsonBody("{""apikey"":""k"",""deliveryType"":""CO2"",""packageSize"":""xs"",""origin"":{""codePostalOrigin"":""80000"",""sender"":""A""},""destination"":{""codePostalDestination"":""80010"",""receiver"":""B""}}"))
        ' The counter is read from message[0].reason.counter in the JSON reply.
        Dim counter As String = CStr(Newtonsoft.Json.Linq.JObject.Parse(order.Content).SelectToken("message[0].reason.counter"))

        Dim label As String = Model99Minutos._99Minutos_getLabel_Base64(counter)
        ' The label comes back as Base64. Decoded, it must begin with the PDF header bytes.
        Assert.StartsWith("%PDF", Text.Encoding.ASCII.GetString(Convert.FromBase64String(label)))

        ' One table with product_name and shipping_recipient is passed as both of the first two
        ' arguments.
        Dim info As New DataSet
        info.Tables.Add(New DataTable)
        info.Tables(0).Columns.Add("product_name")
        info.Tables(0).Columns.Add("shipping_recipient")
        info.Tables(0).Rows.Add("Silla", "Juan Perez")
        Model99Minutos._99Minutos_Create_CartaPorte_Return(info, info, 2500.0, 10, 20, 30, "Calle 1, Culiacan", so, 1160, counter, 1, "56101700")
        ' @p1 is the counter, so the row must be stored under that tracking number. Customer 27
        ' comes from NewOrder's header.
        Assert.Equal("27|OK", Sql("SELECT CONCAT(customer_id, '|', estatus) FROM pcg_carta_porte WHERE sale_order_id = @p0 AND tracking_number = @p1", so, counter))
    End Sub

    ' CatPublicacionesML "Aplicar" on the checked listings: paused, then activated with the stock we
    ' have (a listing with variations gets it per variation); Mercado Libre refuses a listing it
    ' doesn't have. Its side is read back from the stand-in server.
    <Fact>
    Public Sub ListingsArePausedThenActivatedWithOurStock()
        ' The login must run before any listing call and before reading the token from
        ' m_configuration.
        Call New MerchantBLLWPF.Modelos.mdlMercadoLibre().Login()
        ' The seller_sku values ML-<so> and ML-<so + 1> are what the listings below point to.
        Sql("INSERT INTO product (product_id, supplier_id, product_name, seller_sku) VALUES (@p0, 1, 'Batidora', CONCAT('ML-', @p0)), (@p0 + 1, 1, 'Licuadora', CONCAT('ML-', @p0 + 1))", so)
        ' 5 units at location 7 and 3 at location 9 are the stock the activation is expected to
        ' send.
        Sql("INSERT INTO product_location (product_id, location_id, quantity) VALUES (@p0, 7, 5), (@p0 + 1, 9, 3)", so)
        ' MLM<so> carries the sku on the item itself. MLM<so + 1> has NULL there and relies on its
        ' variation. MLX<so> shares the first sku, but the server answers 404 for it.
        Sql("INSERT INTO m_meliitems (item_id, seller_custom_field, status) VALUES (CONCAT('MLM', @p0), CONCAT('ML-', @p0), 'active'), (CONCAT('MLM', @p0 + 1), NULL, 'active'), (CONCAT('MLX', @p0), CONCAT('ML-', @p0), 'active')", so)
        ' The variation id is so, which is the id the assertion expects in variations(0).
        Sql("INSERT INTO m_meliitemvariations (variation_id, item_id, seller_custom_field) VALUES (@p0, CONCAT('MLM', @p0 + 1), CONCAT('ML-', @p0 + 1))", so)
        LogIn()
        Dim form As New Global.MerchantUltimate.CatPublicacionesML
        form.Show()
        ' All three listing ids are searched at once, separated by commas.
        form.SearchTxt.Text = $"MLM{so},MLM{so + 1},MLX{so}"
        form.Button3.PerformClick()
        ' Reads a listing back from the server's item endpoint as JSON.
        Dim item = Function(id As String) Newtonsoft.Json.Linq.JObject.Parse(Http(Api & "/mercadolibre/items/" & id))

        ' Apply sorts its rows, so the expected order is fixed: MLM<so>, MLM<so + 1>, then MLX.
        Assert.Equal({$"MLM{so}|Pausar|200 OK", $"MLM{so + 1}|Pausar|200 OK", $"MLX{so}|Pausar|404 NotFound"}, Apply(form, "Pausar"))
        Assert.Equal("paused|paused", item("MLM" & so)("status").ToString & "|" & item("MLM" & (so + 1))("status").ToString)

        Assert.Equal({$"MLM{so}|Activar|200 OK", $"MLM{so + 1}|Activar|200 OK", $"MLX{so}|Activar|404 NotFound"}, Apply(form, "Activar"))
        ' The plain listing gets the 5 units from location 7.
        Assert.Equal("active|5", item("MLM" & so)("status").ToString & "|" & item("MLM" & so)("available_quantity").ToString)
        ' The listing with a variation gets its 3 units on variation so, not on the item.
        Assert.Equal("active|" & so & "|3", item("MLM" & (so + 1))("status").ToString & "|" & item("MLM" & (so + 1))("variations")(0)("id").ToString & "|" & item("MLM" & (so + 1))("variations")(0)("available_quantity").ToString)
        form.Close()
    End Sub

    ' The action on every listing found, confirmed; what ProductApiResponseList then shows.
    Private Shared Function Apply(form As Global.MerchantUltimate.CatPublicacionesML, action As String) As String()
        ' Every found row is checked, including the one the server will refuse.
        For Each row As DataGridViewRow In form.DataGridView1.Rows
            row.Cells("chk").Value = True
        Next
        ' The action is chosen by its item text. If the text is missing, IndexOf gives -1 and no
        ' action is selected.
        form.ActionMerchantCB.SelectedIndex = form.ActionMerchantCB.Items.Select(Function(i) i.Text).ToList().IndexOf(action)
        ' The confirmation is answered Yes. The timer checks every 100 ms and closes
        ' ProductApiResponseList once it becomes visible.
        Using boxes As New Dialogs("Yes"), closer As New Timer With {.Interval = 100, .Enabled = True}
            AddHandler closer.Tick, Sub() If Forms.ProductApiResponseList.Visible Then Forms.ProductApiResponseList.Close()
            form.Button2.PerformClick()
        End Using
        ' The new-row placeholder is skipped. Cells 1–3 are joined with | and sorted, so the
        ' result does not depend on the order the responses arrived in.
        Return Forms.ProductApiResponseList.DataGridView1.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).
            Select(Function(r) CStr(r.Cells(1).Value & "|" & r.Cells(2).Value & "|" & r.Cells(3).Value)).OrderBy(Function(t) t).ToArray()
    End Function

    ' WarehouseDeliveryOrderListByWarehouseNew "Cancelar" on a Mercado Libre order for lack of stock:
    ' the sale gets the seller's feedback (Mercado Libre cancels it) and its listing's variation no
    ' stock, as the cancel flow calls them.
    <Fact>
    Public Sub OrderCancelledForLackOfStockGetsFeedbackAndItsListingNoStock()
        Call New MerchantBLLWPF.Modelos.mdlMercadoLibre().Login()
        ' The same access token the module stored is sent on the direct reads of the order.
        Dim token As String = Sql("SELECT value FROM m_configuration WHERE name = 'MLM_ACCESS_TOKEN_TOML'")
        Dim order As String = "2" & so
        ' The order is read once before the feedback is sent.
        Http(Api & "/mercadolibre/orders/" & order, , token)

        ModelMeli._Meli_feedback(order, "Falta de Stock")
        ' Setting stock 0 on MLM<so> returns the HTTP status text, which is expected to be "200
        ' OK".
        Assert.Equal("200 OK", ModelMeli._Meli_ItemStockChange("MLM" & so, 0, so, so))

        Assert.Equal("cancelled", CStr(Newtonsoft.Json.Linq.JObject.Parse(Http(Api & "/mercadolibre/orders/" & order, , token))("status")))
        ' The feedback call is found in pcg_request by its source and by the order's /feedback
        ' URL, and its response must carry OUT_OF_STOCK.
        Assert.Contains("""reason"":""OUT_OF_STOCK""", Sql("SELECT response_str FROM pcg_request WHERE source = 'Merch - Meli Feedback' AND request_str LIKE CONCAT('%/orders/', @p0, '/feedback%')", order))
        Dim item = Newtonsoft.Json.Linq.JObject.Parse(Http(Api & "/mercadolibre/items/MLM" & so))
        ' The listing ends up paused with sub_status out_of_stock, and its first variation is at
        ' 0.
        Assert.Equal("paused|out_of_stock|0", item("status").ToString & "|" & item("sub_status")(0).ToString & "|" & item("variations")(0)("available_quantity").ToString)
    End Sub

    ' SaleOrderDetailForm "Sync" (Mercado Libre orders): the order's guide becomes the one Mercado
    ' Libre has for its shipment; a shipment it doesn't know leaves the guide as it was. (SyncBtn then
    ' asks an outside host for the order, so the module is called as SyncBtn calls it.)
    <Fact>
    Public Sub MercadoLibreGuideReplacesTheOrdersOwn()
        Call New MerchantBLLWPF.Modelos.mdlMercadoLibre().Login()
        Dim token As String = Sql("SELECT value FROM m_configuration WHERE name = 'MLM_ACCESS_TOKEN_TOML'")
        ' The shipment id is taken from the server's copy of order 2<so>.
        Dim shipment As String = CStr(Newtonsoft.Json.Linq.JObject.Parse(Http(Api & "/mercadolibre/orders/2" & so, , token))("shipping")("id"))
        NewOrder()
        ' GUIA-1 is the guide that must be replaced in the first case and kept in the second.
        Sql("UPDATE sale_order_header SET shipping_id_number = @p1, tracking_number = 'GUIA-1' WHERE sale_order_id = @p0", so, shipment)

        ' The new guide is MEL followed by the shipment id. It is both returned and written to the
        ' header.
        Assert.Equal("MEL" & shipment, ModelMeli._Meli_getForceTrackingNumber(so))
        Assert.Equal("MEL" & shipment, Sql("SELECT tracking_number FROM sale_order_header WHERE sale_order_id = @p0", so))

        ' Shipment '1' gets a 404, so the module returns "" and reports the status in a message
        ' box.
        Sql("UPDATE sale_order_header SET shipping_id_number = '1', tracking_number = 'GUIA-1' WHERE sale_order_id = @p0", so)
        Using boxes As New Dialogs("OK")
            Assert.Equal("", ModelMeli._Meli_getForceTrackingNumber(so))
            Assert.Contains(boxes.Shown, Function(t) t.Contains("404 NotFound"))
        End Using
        Assert.Equal("GUIA-1", Sql("SELECT tracking_number FROM sale_order_header WHERE sale_order_id = @p0", so))
    End Sub

    ' WarehouseWeeklyDemandExctractionsReport's new extraction renews Zoho's token first; a refresh
    ' token Zoho refuses leaves the stored one.
    <Fact>
    Public Sub ZohoTokenIsRenewedBeforeAnExtraction()
        ' The stored token is overwritten first, so a renewed one can be told apart from it.
        Sql("UPDATE m_configuration SET value = 'zoho-access-expired' WHERE name = 'TOKEN-REFRESH-ZOHO'")
        Call New Global.MerchantUltimate.WarehouseWeeklyDemandExctractionsReport()._NewG1()
        Dim token As String = Sql("SELECT value FROM m_configuration WHERE name = 'TOKEN-REFRESH-ZOHO'")
        ' Only the prefix of the renewed token is checked.
        Assert.StartsWith("1000.", token)

        ' The refresh token is kept, so the Finally block can restore it for the tests that
        ' follow.
        Dim refresh As String = Sql("SELECT value FROM m_configuration WHERE name = 'refresh_token_zoho'")
        Try
            Sql("UPDATE m_configuration SET value = '' WHERE name = 'refresh_token_zoho'")
            ' With an empty refresh token the call returns "" instead of a token.
            Assert.Equal("", ModelZoho._RefreshZohoToken())
        Finally
            Sql("UPDATE m_configuration SET value = @p0 WHERE name = 'refresh_token_zoho'", refresh)
        End Try
        ' The failed refresh must leave the token renewed above as it was.
        Assert.Equal(token, Sql("SELECT value FROM m_configuration WHERE name = 'TOKEN-REFRESH-ZOHO'"))
    End Sub

    ' AMPM's ZPL labels, one PDF per tracking number: a piece without one and a tracking number sent
    ' twice leave the other labels.
    <Fact>
    Public Sub ZplLabelsPastOneWithoutOrWithARepeatedTrackingNumberAreKept()
        ' Four labels separated by spaces. The second has "Caja 2" instead of a number, and the
        ' third and fourth repeat 990000000012. Only two keys are expected.
        Dim zpl As String = "^XA^FO50,50^FD990000000011^FS^XZ ^XA^FO50,50^FDCaja 2^FS^XZ ^XA^FO50,50^FD990000000012^FS^XZ ^XA^FO50,50^FD990000000012^FS^XZ"
        ' Any message raised for the skipped pieces is answered with OK.
        Using boxes As New Dialogs("OK")
            Assert.Equal({"990000000011", "990000000012"}, ModelMain._SplitZplNConvertBase64(zpl).Keys.ToArray())
        End Using
    End Sub

    ' A stock adjustment (move type 4) sets the product's stock and that of its location 1; a stock
    ' entry (move type 5) adds to the product's stock and sets that of its location 1.
    <Fact>
    Public Sub StockAdjustmentSetsTheProductAndItsLocation()
        Sql("INSERT INTO product (product_id, supplier_id, product_name, seller_sku, qty_onhand) VALUES (@p0, 1, 'Batidora', CONCAT('AJ-', @p0), 3)", so)
        Sql("INSERT INTO product_location (product_id, location_id, quantity) VALUES (@p0, 1, 3)", so)
        ' Move type 4 with quantity 7 on a product holding 3 sets both the product and location 1
        ' to 7.
        ModelStock._NewProductStockUpdate(so, 7, 4, so, "ajuste", 1)
        Assert.Equal("7|7", Sql("SELECT CONCAT(p.qty_onhand, '|', l.quantity) FROM product p JOIN product_location l ON l.product_id = p.product_id AND l.location_id = 1 WHERE p.product_id = @p0", so))
        ' Move type 5 with quantity 2 takes the product from 7 to 9 and sets location 1 to 2.
        ModelStock._NewProductStockUpdate(so, 2, 5, so, "entrada", 1)
        Assert.Equal("9|2", Sql("SELECT CONCAT(p.qty_onhand, '|', l.quantity) FROM product p JOIN product_location l ON l.product_id = p.product_id AND l.location_id = 1 WHERE p.product_id = @p0", so))
        ' An entry (5) of 4 through _ProductStockAdjust on location 7 holding 5 adds them, sums the
        ' product's stock again and traces the 4 added.
        Sql("INSERT INTO product_location (product_id, location_id, quantity) VALUES (@p0, 7, 5)", so)
        Using d As New Dialogs("OK")
            ' The entry adds 4 to the 5 already at location 7, giving 9. The stock_move row for
            ' destination 7 records the 4.
            Assert.True(ModelStock._ProductStockAdjust(so, 6, 7, 5, 4, so, "entrada"))
        End Using
        Assert.Equal("9|9|4", Sql("SELECT CONCAT(p.qty_onhand, '|', l.quantity, '|', m.quantity) FROM product p JOIN product_location l ON l.product_id = p.product_id AND l.location_id = 7 JOIN stock_move m ON m.product_id = p.product_id AND m.destination_location_id = 7 WHERE p.product_id = @p0", so))
    End Sub

    ' Elektra's start-handling says whether the store took it: an order already in handling is refused.
    <Fact>
    Public Sub ElektraStartHandlingTellsWhetherTheStoreTookIt()
        ' The order id EK<so> is fresh for each test, so the first call finds it not yet in
        ' handling.
        Dim token As String = New MerchantBLLWPF.Modelos.mdlElektra().Login()
        Assert.True(ModelElektra._EK_starthandling("EK" & so, token))
        Assert.False(ModelElektra._EK_starthandling("EK" & so, token))
    End Sub

End Class
