' The marketplace clients of MerchantBLLWPF through the program's callers: BitacoraVentasBalance's
' "ActualizarInfoML", WarehouseDeliveryOrderList's ActualizaEstatus and ModelWarehouse's label
' downloads, against the stand-in server. Each test makes its own orders under fresh ids.
Public Class MarketplaceClientsTests

    Private ReadOnly n As Integer = 720000000 + Rnd.Next(10000000)

    Public Sub New()
        LogIn()
    End Sub

    ' One order per (customer, reference) under n, n+1, …, one line of product 1001.
    Private Sub Orders(ParamArray rows() As Object)
        For i As Integer = 0 To rows.Length - 1 Step 2
            Sql("INSERT INTO sale_order_header (sale_order_id, customer_id, reference_order_number, shipment_provider) VALUES (@p0, @p1, @p2, 'FEDEX')", n + i \ 2, rows(i), rows(i + 1))
            Sql("INSERT INTO sale_order_detail (sale_order_detail_id, sale_order_id, product_id, quantity) VALUES (@p0, @p0, 1001, 1)", n + i \ 2)
        Next
    End Sub

    Private Function Status(first As Integer, count As Integer) As String
        Return Sql("SELECT GROUP_CONCAT(CONCAT_WS('|', customer_id, shipping_status, shipping_substatus) ORDER BY sale_order_id SEPARATOR ', ') FROM sale_order_header WHERE sale_order_id BETWEEN @p0 AND @p1", first, first + count - 1)
    End Function

    ' Each marketplace's order status as its client reads it; Linio's label service doesn't know an
    ' order that never went through it, so that one is read from the Seller Center (mdlLinio2).
    <Fact>
    Public Sub ActualizarInfoMLWritesEachMarketplacesStatus()
        Dim ml As String = "2" & n, ln As String = "LN" & n
        Orders(27, ml, 23, ln, 23, "LS" & n, 80, "CS" & n, 81, "WM" & n, 96, "EK" & n)
        Assert.True(ModelWarehouse._linio_update_status_mkp(n + 1, n + 1, "NA", n + 1, ln))
        ModelElektra._EK_starthandling("EK" & n, New MerchantBLLWPF.Modelos.mdlElektra().Login())

        Dim form As New Global.MerchantUltimate.BitacoraVentasBalance
        Using d As New Dialogs("Yes", "OK")
            form.Show()
            form.CustomerIdLB.SelectedIndex = 0
            form.SearchTxt.Text = String.Join(",", Enumerable.Range(n, 6))
            form.Button3.PerformClick()
            Assert.Equal(6, form.DataGridView1.Rows.Count)
            For Each r As DataGridViewRow In form.DataGridView1.Rows
                r.Cells("chk").Value = True
            Next
            form.ActionMerchantCB.SelectedValue = "ActualizarInfoML"
            form.Button2.PerformClick()
            Assert.Equal({"¿Esta a punto de hacer un cambio masivo en MERCHANT, desea continuar?", "El proceso termino con exito"}, d.Shown)
        End Using
        form.Close()

        Assert.Equal("27|ready_to_ship|ready_to_print, 23|ready_to_ship, 23|pending, 80|Pendiente, 81|Created, 96|handling", Status(n, 6))
        Dim shipment As String = Sql("SELECT CONCAT(tracking_number, '|', shipment_provider) FROM sale_order_header WHERE sale_order_id = @p0", n)
        Assert.Matches("^MEL\d+\|MEL Distribution$", shipment)
    End Sub

    ' WarehouseDeliveryOrderList "ActualizaEstatusMkp" on a Mercado Libre cart: the pack id is no
    ' order, so the pack and each of its orders get the shipment's status.
    <Fact>
    Public Sub MercadoLibrePackStatusReachesThePackAndItsOrders()
        Dim token As String = CStr(Newtonsoft.Json.Linq.JObject.Parse(Http(Api & "/mercadolibre/oauth/token", "grant_type=refresh_token&client_id=c&client_secret=s&refresh_token=r", , "application/x-www-form-urlencoded"))("access_token"))
        Dim o1 As String = "3" & n, o2 As String = "4" & n
        Dim pack As String = CStr(Newtonsoft.Json.Linq.JObject.Parse(Http(Api & "/mercadolibre/packs", "{""orders"":[" & o1 & "," & o2 & "]}", token))("id"))
        Orders(86, pack, 86, o1, 86, o2)

        Raise(New Global.MerchantUltimate.WarehouseDeliveryOrderList, "ActualizaEstatus", New MerchantBLLWPF.Modelos.mdlMercadoLibre, pack)

        Assert.Equal("86|ready_to_ship|ready_to_print, 86|ready_to_ship|ready_to_print, 86|ready_to_ship|ready_to_print", Status(n, 3))
        Assert.Equal("1", Sql("SELECT COUNT(DISTINCT tracking_number) FROM sale_order_header WHERE sale_order_id BETWEEN @p0 AND @p0 + 2 AND tracking_number LIKE 'MEL%'", n))
    End Sub

    ' ModelWarehouse._downloadB64_CSLabel: Claro Shop's label for the order's tracking number is kept
    ' with the order; a store without a key gets no label ("0").
    <Fact>
    Public Sub ClaroShopLabelIsKeptWithTheOrder()
        Orders(80, "CS" & n, 999, "XX" & n)
        Sql("UPDATE sale_order_header SET tracking_number = CONCAT('77', @p0) WHERE sale_order_id = @p0", n)

        Dim label As String = ModelWarehouse._downloadB64_CSLabel(n, "CS" & n, 1, "S-1", 1, "FEDEX", 80)
        Assert.StartsWith("%PDF", Text.Encoding.ASCII.GetString(Convert.FromBase64String(label)))
        Assert.Equal("77" & n & "|" & label, Sql("SELECT CONCAT(tracking_number, '|', tracking_base64) FROM sale_order_tracking_number WHERE sale_order_id = @p0", n))

        Assert.Equal("0", ModelWarehouse._downloadB64_CSLabel(n + 1, "XX" & n, 1, "S-1", 1, "FEDEX", 999))
        Assert.Equal("0", Sql("SELECT COUNT(*) FROM sale_order_tracking_number WHERE sale_order_id = @p0", n + 1))
    End Sub

    ' ModelWarehouse._downloadB64_shopee: the shipping document is created and its PDF stored, in
    ' a labels folder it makes when missing; an order Shopee refuses is logged as an API error on
    ' the order and on screen.
    <Fact>
    Public Sub ShopeeDocumentIsCreatedAndStored()
        Orders(120, "SP" & n, 120, "")
        If IO.Directory.Exists("C:\MerchantExport\guias") Then IO.Directory.Delete("C:\MerchantExport\guias", True)
        Dim label As String = ModelWarehouse._downloadB64_shopee("SP" & n, "SPX" & n, n, "SPX", 1, "S-1", 1, 120)
        Assert.StartsWith("%PDF", Text.Encoding.ASCII.GetString(Convert.FromBase64String(label)))
        Assert.Equal("SPX" & n & "|Asignado", Sql("SELECT CONCAT(t.tracking_number, '|', c.comments) FROM sale_order_tracking_number t JOIN sale_order_comments c ON c.sale_order_id = t.sale_order_id WHERE t.sale_order_id = @p0", n))

        Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Clear()
        Assert.Equal("0", ModelWarehouse._downloadB64_shopee("", "", n + 1, "SPX", 1, "S-1", 1, 120))
        Assert.Equal("Base64 corrupto, error de API", Sql("SELECT comments FROM sale_order_comments WHERE sale_order_id = @p0", n + 1))
        Assert.Equal("ERROR", Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows(0).Cells(1).Value)
    End Sub

    ' ModelWarehouse._downloadB64_LPLabel_BETA / _BETAZPL: Liverpool's PDF label (its tracking
    ' number read off the label into shipping_label_info) and its ZPL label for Fedex, each with
    ' the order's data; without a carrier Liverpool gives no label.
    <Fact>
    Public Sub LiverpoolLabelsInPdfAndZpl()
        Orders(100, "LP" & n, 100, "LQ" & n, 100, "LR" & n)
        Sql("UPDATE sale_order_header SET tracking_number = CONCAT('88', sale_order_id), shipment_provider = 'DHL' WHERE sale_order_id BETWEEN @p0 AND @p0 + 2", n)

        Dim pdf As String = ModelWarehouse._downloadB64_LPLabel_BETA(n, "LP" & n, 1, "S-1", 2, "DHL")
        Assert.StartsWith("%PDF", Text.Encoding.ASCII.GetString(Convert.FromBase64String(pdf)))
        Assert.Equal("88" & n, Sql("SELECT tracking_number FROM shipping_label_info WHERE sale_order_id = @p0", n))

        Dim isPdf As Boolean = True
        Dim zpl As String = Text.Encoding.UTF8.GetString(Convert.FromBase64String(ModelWarehouse._downloadB64_LPLabel_BETAZPL(n + 1, "LQ" & n, 1, "S-1", 2, "FEDEX", isPdf)))
        Assert.False(isPdf)
        Assert.Contains("88" & (n + 1), zpl)
        Assert.Contains("^FDSKU: 1^FS^FO40,1095^A0N,28,28^FDSELLER_SKU: S-1^FS^FO40,1130^A0N,28,28^FDQTY: 2^FS", zpl)

        Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Clear()
        Assert.Equal("0", ModelWarehouse._downloadB64_LPLabel_BETA(n + 2, "LR" & n, 1, "S-1", 1, ""))
        Assert.Equal("Base64 corrupto, error de API", Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows(0).Cells(2).Value)
    End Sub

    ' The Shopify stores' PostFull: every fulfillment order given is posted with the tracking
    ' number (the store answers 201 Created) and that is success; a post the store refuses is not.
    <Fact>
    Public Sub ShopifyFulfillmentIsPostedForEachFulfillmentOrder()
        Dim monkey As New MerchantBLLWPF.Modelos.mdlMonkey
        Dim fo As MerchantBLLWPF.Modelos.GetOrdersFul = monkey.GetOrdersFul(CStr(n))
        fo.fulfillment_orders.AddRange(monkey.GetOrdersFul(CStr(n + 1)).fulfillment_orders)
        Assert.True(monkey.PostFull(fo, "T" & n, "1", ""))
        Assert.False(monkey.PostFull(monkey.GetOrdersFul(CStr(n + 1)), "T" & n, "1", ""))

        Dim dordevio As New MerchantBLLWPF.Modelos.mdlDordevio
        fo = dordevio.GetOrdersFul(CStr(n))
        fo.fulfillment_orders.AddRange(dordevio.GetOrdersFul(CStr(n + 1)).fulfillment_orders)
        Assert.True(dordevio.PostFull(fo, "T" & n, "1", ""))
        Assert.False(dordevio.PostFull(dordevio.GetOrdersFul(CStr(n + 1)), "T" & n, "1", ""))
    End Sub

    ' A Mercado Libre shipment's sender address keeps its fractional coordinates.
    <Fact>
    Public Sub MercadoLibreShipmentKeepsTheSenderCoordinates()
        Dim shipment = Newtonsoft.Json.JsonConvert.DeserializeObject(Of MerchantBLLWPF.Modelos.clsShipmentMercadoLibre)("{""sender_address"":{""latitude"":19.4326,""longitude"":-99.1332}}")
        Assert.Equal(19.4326D, shipment.SenderAddress.Latitude)
        Assert.Equal(-99.1332D, shipment.SenderAddress.Longitude)
    End Sub

End Class
