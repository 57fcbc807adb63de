' The program modules (#11) as the forms call them, against the MariaDB that .ci/run loaded.
' Each test makes its own order/purchase/transfer rows under fresh ids.
Public Class ProgramModulesTests

    Private Shared ReadOnly Rnd As New Random()
    Private ReadOnly so As Integer = 700000000 + Rnd.Next(100000000)

    Public Sub New()
        ' The modules take the current user from the main window's label.
        Global.MerchantUltimate.My.MyProject.Forms.MDIParent1.UserID_lbl.Text = "1"
    End Sub

    Private Shared Function Sql(text As String, ParamArray values() As Object) As String
        Using cn As New MySqlConnection(System.Configuration.ConfigurationManager.ConnectionStrings("db_conn").ConnectionString)
            cn.Open()
            Using cmd As New MySqlCommand(text, cn)
                For i As Integer = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, values(i))
                Next
                Return Convert.ToString(cmd.ExecuteScalar())
            End Using
        End Using
    End Function

    ' An order with two lines (so, so+1) in status 1.
    Private Sub NewOrder()
        Sql("INSERT INTO sale_order_header (sale_order_id, customer_id, shipping_id_number) VALUES (@p0, 27, '')", so)
        Sql("INSERT INTO sale_order_detail (sale_order_detail_id, sale_order_id, product_id, sale_order_status_id) VALUES (@p0, @p0, 1, 1), (@p0 + 1, @p0, 2, 1)", so)
    End Sub

    <Fact>
    Public Sub PrintedLineIsTrackedAndAReprintOnlyAddsHistory()
        NewOrder()
        ModelSales._updSaleOrderStatus(so, so, 7)
        ModelSales._addSaleTracking(so, so, 7)
        Assert.Equal("7", Sql("SELECT sale_order_status_id FROM sale_order_detail WHERE sale_order_detail_id = @p0", so))
        Assert.Equal("1", Sql("SELECT sale_order_status_id FROM sale_order_detail WHERE sale_order_detail_id = @p0 + 1", so))
        Assert.Equal("7,7|1", Sql("SELECT CONCAT(GROUP_CONCAT(sale_order_status_id), '|', MAX(user_id)) FROM sale_order_tracking WHERE sale_order_detail_id = @p0", so))
    End Sub

    <Fact>
    Public Sub DropshippingLineShipsFromTheChosenLocation()
        NewOrder()
        ModelSales._updSaleOrderStatus(so, so, 8)
        ModelSales._updSaleOrderDropshipping(so, 31)
        Assert.Equal("31", Sql("SELECT warehouse_id FROM sale_order_header WHERE sale_order_id = @p0", so))
    End Sub

    <Fact>
    Public Sub ShippingInfoIsSavedAndTheChangeLogged()
        NewOrder()
        ModelSales._updSaleOrderHeaderShippingInfo("Juan Perez", "Calle 1", "Int 2", "Culiacan", "80000", "6671234567", "porteria", so, "Sinaloa", "Centro", "SIN", 2)
        ModelSales._insertPcgModificShippingInfo("Juan Perez", "Calle 1", "Int 2", "Culiacan", "80000", "6671234567", so, "Sinaloa", "Centro", "SIN", 1, 1.5D, 10D, 20D, 30D)
        Assert.Equal("Juan Perez|80000|SIN|2", Sql("SELECT CONCAT(shipping_recipient, '|', shipping_zipcode, '|', shippinig_statecode, '|', multiguia_flag) FROM sale_order_header WHERE sale_order_id = @p0", so))
        Assert.Equal("Culiacan|1", Sql("SELECT CONCAT(shipping_city, '|', user_id) FROM pcg_modific_shipping_info WHERE sale_order_id = @p0", so))
    End Sub

    <Fact>
    Public Sub SkuChangeCommentIsListedWithItsType()
        NewOrder()
        ModelSales._addSaleOrderComments(so, "Cambio de Sku:1 -> 2", 1)
        ' The join SaleOrderDetailForm._loadComments makes.
        Assert.Equal("General|Cambio de Sku:1 -> 2", Sql("SELECT CONCAT(c.comment_type, '|', a.comments) FROM sale_order_comments AS a INNER JOIN `user` AS b ON a.user_id = b.user_id INNER JOIN comment_type AS c ON a.comment_type_id = c.comment_type_id WHERE a.sale_order_id = @p0", so))
    End Sub

    ' PurchaseSaleOrderList "Crear OC" and PurchaseOrderList "Cancelar".
    <Fact>
    Public Sub CancelledPurchaseOrderReleasesOnlyItsPendingSaleLines()
        NewOrder()
        Dim po As Integer = ModelPurchase._addPurchaseOderHeader(1, 116D, 100D, 1, "", "", 3, "", "", "")
        ModelPurchase._addPurchaseOrderRow(2, 58D, 50D, 3, po, 1, 0, "REF", "", "0", 1)
        ModelPurchase._updSaleRowtoPurchase(po, so, False)
        ModelPurchase._updSaleRowtoPurchase(po, so + 1, False)
        Assert.Equal("1|116.00|2", Sql("SELECT CONCAT(h.purchase_order_status_id, '|', h.total_tax_inc, '|', d.quantity) FROM purchase_order_header h JOIN purchase_order_detail d ON d.purchase_order_id = h.purchase_order_id WHERE h.purchase_order_id = @p0", po))
        ModelSales._updSaleOrderStatus(so, so, 6)

        ModelPurchase._updPurchaseOrderHeaderStatus(po, 4)
        ModelPurchase._updPurchaseOrderRowStatus(po, 4)
        ModelPurchase._cancelPurchaseOrderHeaderStatus(po, 2, "1", "sin stock")
        ModelPurchase._updSaleRowtoPurchase(po, 1, True)

        Assert.Equal("4|4|2|1|sin stock", Sql("SELECT CONCAT(h.purchase_order_status_id, '|', d.purchase_order_status_id, '|', h.cancel_type, '|', h.canceled_by, '|', h.cancel_reason) FROM purchase_order_header h JOIN purchase_order_detail d ON d.purchase_order_id = h.purchase_order_id WHERE h.purchase_order_id = @p0", po))
        ' The line already assigned (6) stays on the purchase order; the pending one is free again.
        Assert.Equal(po & "|-", Sql("SELECT CONCAT(IFNULL(MAX(IF(sale_order_detail_id = @p0, flag, NULL)), '-'), '|', IFNULL(MAX(IF(sale_order_detail_id = @p0 + 1, flag, NULL)), '-')) FROM sale_order_detail WHERE sale_order_id = @p0", so))
    End Sub

    ' PurchaseOrderList "Enviar a CTI-CW" and WarehousePurchaseOrderList "En Ruta".
    <Fact>
    Public Sub PurchaseOrderSentToWarehouseAndOnItsWay()
        Dim po As Integer = ModelPurchase._addPurchaseOderHeader(1, 0, 0, 1, "", "", 10, "", "", "")
        ModelPurchase._addPurchaseOrderRow(1, 0, 0, 10, po, 1, 0, "REF", "", 31, 1)
        ModelPurchase._updPurchaseOrderHeaderStatusSendWS(po, 2)
        ModelPurchase._updPurchaseOrderRowStatusSendWS(po, 2)
        ModelPurchase._updPurchaseOrderHeaderStatus(po, 6)
        ModelPurchase._updPurchaseOrderRowStatus(po, 6)
        ModelPurchase._updPurchaseOrderOperator(po, 3)
        Assert.Equal("Confirmada|6|3|2|6", Sql("SELECT CONCAT(s.substatus_name, '|', h.purchase_order_status_id, '|', h.operator_id, '|', d.purchase_order_substatus_id, '|', d.purchase_order_status_id) FROM purchase_order_header h JOIN purchase_order_substatus s ON s.purchase_order_substatus_id = h.purchase_order_substatus_id JOIN purchase_order_detail d ON d.purchase_order_id = h.purchase_order_id WHERE h.purchase_order_id = @p0", po))
    End Sub

    ' WarehouseTransferForm saving an existing transfer: header updated, old lines replaced.
    <Fact>
    Public Sub SavingATransferAgainReplacesItsLines()
        Dim t As Integer = ModelWarehouse._addTransferHeader("T1", "rack 3", 10, 11)
        ModelWarehouse._addTransferDetailRow(t, 1, 2, 10, 11)
        ModelWarehouse._addTransferDetailRow(t, 2, 1, 10, 11)
        ModelWarehouse._updTransferHeader(t, "T2", "rack 4", 10, 12)
        ModelWarehouse._cleanTransferDetailRows(t)
        ModelWarehouse._addTransferDetailRow(t, 1, 3, 10, 12)
        Assert.Equal("T2|1|1|3", Sql("SELECT CONCAT(reference, '|', current_status, '|', total_items, '|', total_qty) FROM mu_v_transferheaderinfo WHERE transfer_id = @p0", t))
    End Sub

    <Fact>
    Public Sub InStockNeedsTheWholeQuantityAtTheSourceLocation()
        Dim product As Integer = so
        Sql("INSERT INTO product_location (product_id, location_id, quantity) VALUES (@p0, 10, 5)", product)
        Assert.True(ModelWarehouse._inStock(product, 10, 5))
        Assert.False(ModelWarehouse._inStock(product, 10, 6))
        Assert.False(ModelWarehouse._inStock(product, 11, 1))
    End Sub

    <Fact>
    Public Sub OnlyUsersWithThePermissionMayCancel()
        Sql("UPDATE `user` SET warehouse_cancel = IF(user_id = 1, 1, 0) WHERE user_id IN (1, 2)")
        Assert.True(ModelUser._CanCancel("1"))
        Assert.False(ModelUser._CanCancel("2"))
        Assert.False(ModelUser._CanCancel("-1"))
    End Sub

    ' ShippmentReturnList: label and carta porte of a 99Minutos shipment (stand-in server).
    <Fact>
    Public Sub NinetyNineMinutosLabelAndReturnCartaPorte()
        NewOrder()
        Dim order As RestSharp.IRestResponse = New RestSharp.RestClient("http://127.0.0.1:8089/99minutos/api/v1/autorization/order").Execute(
            New RestSharp.RestRequest(RestSharp.Method.POST).AddJsonBody("{""apikey"":""k"",""deliveryType"":""CO2"",""packageSize"":""xs"",""origin"":{""codePostalOrigin"":""80000"",""sender"":""A""},""destination"":{""codePostalDestination"":""80010"",""receiver"":""B""}}"))
        Dim counter As String = CStr(Newtonsoft.Json.Linq.JObject.Parse(order.Content).SelectToken("message[0].reason.counter"))

        Dim label As String = Model99Minutos._99Minutos_getLabel_Base64(counter)
        Assert.StartsWith("%PDF", Text.Encoding.ASCII.GetString(Convert.FromBase64String(label)))

        Dim info As New DataSet
        info.Tables.Add(New DataTable)
        info.Tables(0).Columns.Add("product_name")
        info.Tables(0).Columns.Add("shipping_recipient")
        info.Tables(0).Rows.Add("Silla", "Juan Perez")
        Model99Minutos._99Minutos_Create_CartaPorte_Return(info, info, 2500.0, 10, 20, 30, "Calle 1, Culiacan", so, 1160, counter, 1, "56101700")
        Assert.Equal("27|OK", Sql("SELECT CONCAT(customer_id, '|', estatus) FROM pcg_carta_porte WHERE sale_order_id = @p0 AND tracking_number = @p1", so, counter))
    End Sub

End Class
