' The carriers through their classes, as ShippmentReturnList (quote, then the chosen row's label),
' ShippmentQuoteSKU and ShipmentMonitorService (tracking) use them, against the stand-in server.
' Each test makes its own order and writes the carrier's credentials pointing at the server.
Partial Public Class CarrierTests
    Implements IDisposable

    Private ReadOnly so As Integer = 710000000 + Rnd.Next(10000000)

    Public Sub New()
        ' Awaited calls go on in the thread pool: a form created here must not make this thread wait
        ' for a message loop that a test doesn't run.
        WindowsFormsSynchronizationContext.AutoInstall = False
        ' The carriers take the current user from the main window's label.
        Global.MerchantUltimate.My.MyProject.Forms.MDIParent1.UserID_lbl.Text = "1"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        WindowsFormsSynchronizationContext.AutoInstall = True
    End Sub

    ' The carrier's credentials (title, value; a value starting with "/" is a path on the server),
    ' customer 27 among the customers the carrier serves and its fatal API errors (GetErrorsDic: a
    ' carrier without any creates no label).
    Private Shared Sub Credentials(carrier As String, carrierId As Integer, ParamArray pairs() As String)
        Sql("INSERT INTO normalized_api_errors (api_source_id, keyword_error, normalized_error, error_code, severity) SELECT @p0, 'Unauthorized', 'Credenciales invalidas', 'E002', 'FATAL' FROM DUAL " &
            "WHERE NOT EXISTS (SELECT 1 FROM normalized_api_errors WHERE api_source_id = @p0 AND keyword_error = 'Unauthorized')", carrierId)
        For i As Integer = 0 To pairs.Length - 1 Step 2
            Sql("INSERT INTO carrier_credentials (carrier_name, title, value) VALUES (@p0, @p1, @p2) ON DUPLICATE KEY UPDATE value = @p2",
                carrier, pairs(i), If(pairs(i + 1).StartsWith("/"), Api & pairs(i + 1), pairs(i + 1)))
        Next
        Sql("INSERT IGNORE INTO m_configuration (name, value, date_upd) VALUES (@p0, '27', NOW())", $"ACTIVE_CUSTOMERS_{carrier}_MERCH")
    End Sub

    ' An order of product 1002 (1.1 kg, 20 x 15 x 10 cm) to Culiacan as SP_Merch_Get_Shippment_Info gives
    ' it, sent from warehouse 34, one guide, forward label that updates the header.
    Private Function Prepare(Of T As {IGeneralCarrier, New})(Optional zipcode As String = "80000") As T
        Sql("INSERT INTO sale_order_header (sale_order_id, customer_id, reference_order_number, shipping_recipient, shipping_address1, shipping_address2, shipping_neighborhood, shipping_city, shipping_state, shipping_zipcode, shipping_phone, comments) " &
            "VALUES (@p0, 27, @p1, 'Juan Perez', 'Av. Obregon 100', '12', 'Centro', 'Culiacan', 'Sinaloa', @p2, '6671234567', 'Porton negro')", so, "REF-" & so, zipcode)
        Sql("INSERT INTO sale_order_detail (sale_order_id, product_id, quantity) VALUES (@p0, 1002, 1)", so)
        Dim carrier As New T()
        Dim cmd As New MySqlCommand("CALL SP_Merch_Get_Shippment_Info(@orderId)")
        cmd.Parameters.AddWithValue("@orderId", so)
        carrier.Order = New MerchantUltimate.Models.DB.RequiredCarriersProps(ModelMain._GetDataTable(cmd))
        carrier.Sender = New MerchantUltimate.Models.DB.TableWarehouse(ModelMain._GetDataTable(New MySqlCommand("select * from warehouse where warehouse_id = 34")))
        carrier.Order.Guides = 1
        carrier.Order.LabelType = 1
        carrier.Order.UpdateHeader = 1
        carrier.Order.QuoteByZip = False
        Return carrier
    End Function

    ' As btnCreateLabel_Click: the chosen quote row goes into the order, then CreateLabel
    ' (T1Envios doesn't put its guide on the order's screen: shown = False).
    Private Function CreateLabel(carrier As IGeneralCarrier, quote As String(), Optional shown As Boolean = True) As String
        ' After an Await the test goes on in another thread, whose main window is another one.
        Global.MerchantUltimate.My.MyProject.Forms.MDIParent1.UserID_lbl.Text = "1"
        carrier.Order.ServiceType = quote(2)
        carrier.Order.FinalCarrier = quote(1)
        carrier.Order.FinalCarrierId = quote(5)
        carrier.Order.AmountQuote = Double.Parse(quote(4))
        Assert.True(carrier.CreateLabel())
        ' The label is registered with the quoted amount and becomes the order's guide.
        Dim tracking As String = Sql("SELECT tracking_number FROM sale_order_header WHERE sale_order_id = @p0", so)
        If shown Then Assert.Equal(tracking, Global.MerchantUltimate.My.MyProject.Forms.SaleOrderDetailForm.TrackingNumberTxt.Text)
        Assert.Equal(Double.Parse(quote(4)), Double.Parse(Sql("SELECT shipment_cost FROM shipping_label_info WHERE sale_order_id = @p0 AND tracking_number = @p1", so, tracking)), 2)
        Dim pdf As Byte() = Convert.FromBase64String(Sql("SELECT tracking_base64 FROM sale_order_tracking_number WHERE sale_order_id = @p0 AND tracking_number = @p1", so, tracking))
        Assert.Equal("%PDF", Text.Encoding.ASCII.GetString(pdf, 0, 4))
        Return tracking
    End Function

    <Fact>
    Public Async Function FedexQuoteRenewsTheExpiredTokenThenLabelAndTracking() As Task
        Credentials("FEDEX", 1, "ApiAccount", "000123456", "UrlQuotes", "/fedex/rate/v1/rates/quotes",
                    "UrlShipments", "/fedex/ship/v1/shipments", "UrlTracking", "/fedex/track/v1/trackingnumbers")
        Sql("UPDATE m_configuration SET value = 'fedex-token-expired' WHERE name = 'TOKEN-REFRESH-FEDEX'")
        Dim fedex = Prepare(Of Fedex)()

        Dim quotes = Await fedex.QuoteListAsync()
        Assert.NotEqual("fedex-token-expired", Sql("SELECT value FROM m_configuration WHERE name = 'TOKEN-REFRESH-FEDEX'"))
        Dim saver = quotes.First(Function(q) q(2) = "FEDEX_EXPRESS_SAVER")
        Assert.Equal("1", saver(5))

        fedex.Order.tracking_number = CreateLabel(fedex, saver)
        Assert.Equal("Fedex|1", Sql("SELECT CONCAT(shipment_provider, '|', carrier_id) FROM sale_order_header WHERE sale_order_id = @p0", so))
        Dim response As Newtonsoft.Json.Linq.JObject = Await fedex.GetTrackingStatus()
        Assert.Equal("Información de envío enviada a FedEx", CStr(response("output")("completeTrackResults")(0)("trackResults")(0)("scanEvents")(0)("eventDescription")))
    End Function

    ' ShippmentReturnList: a return label (type 2) goes from the customer to the warehouse and opens a return.
    <Fact>
    Public Async Function SrEnviosReturnLabelOfTheChosenProviderOpensAReturn() As Task
        Credentials("SRENVIOS", 13, "ApiToken", "srenvios-token-local", "UrlQuotes", "/skydropx/v1/quotations", "UrlShipments", "/skydropx/v1/shipments",
                    "UrlLabels", "/skydropx/v1/labels", "UrlTracking", "/skydropx/v1/tracking/#trackingNumber")
        Dim srEnvios = Prepare(Of SrEnvios)()
        srEnvios.Order.LabelType = 2
        Sql("INSERT IGNORE INTO carrier (carrier_id, carrier_name, active) VALUES (13, 'ESTAFETA SR', 1)")

        Dim quotes = Await srEnvios.QuoteListAsync()
        Dim estafeta = quotes.First(Function(q) q(1) = "ESTAFETA")
        ' The return takes its product from the order's detail screen.
        Global.MerchantUltimate.My.MyProject.Forms.SaleOrderDetailForm.ProductIdTXT.Text = "1002"
        Dim tracking As String = CreateLabel(srEnvios, estafeta)

        Assert.Equal("ESTAFETA|2", Sql("SELECT CONCAT(carrier_name, '|', shipment_type) FROM shipping_label_info WHERE tracking_number = @p0", tracking))
        Assert.Equal("1002|" & tracking, Sql("SELECT CONCAT(d.product_id, '|', d.trackingNumber_return) FROM return_header h JOIN return_detail d ON d.id_return = h.id_return WHERE h.sale_order_id = @p0", so))
        srEnvios.Order.tracking_number = tracking
        Dim events As Newtonsoft.Json.Linq.JArray = Await srEnvios.GetTrackingStatus()
        Assert.Equal("Guia Generada", CStr(events(0)("status")))
    End Function

    ' CreaDevolucion: a return that can't be written (no carrier 999999) is rolled back whole and
    ' its caller is told, so the label is not reported as opening a return.
    <Fact>
    Public Sub AReturnThatCannotBeWrittenFailsItsCaller()
        Sql("INSERT INTO sale_order_header (sale_order_id, customer_id, user_id, reference_order_number) VALUES (@p0, 27, 1, CONCAT('REF-', @p0))", so)
        Sql("INSERT INTO shipping_label_info (sale_order_id, tracking_number, carrier_name, user_id) VALUES (@p0, CONCAT('F', @p0), 'AMPM', 1)", so)
        Dim carrier As New MerchantUltimate.Models.Interfaces.GeneralCarrier()
        Assert.ThrowsAny(Of Exception)(Sub() carrier.CreaDevolucion(so, 1, 8, 999999, 1002, "D" & so, "", 1))
        Assert.Equal("0", Sql("SELECT COUNT(*) FROM return_header WHERE sale_order_id = @p0", so))
    End Sub

    <Fact>
    Public Async Function SrEnviosUnknownGuideHasNoTracking() As Task
        Credentials("SRENVIOS", 13, "ApiToken", "srenvios-token-local", "UrlTracking", "/skydropx/v1/tracking/#trackingNumber")
        Dim srEnvios As New SrEnvios With {.Order = New MerchantUltimate.Models.DB.RequiredCarriersProps With {.tracking_number = "0000000000"}}
        Assert.Null(Await srEnvios.GetTrackingStatus())
    End Function

    ' The monitor strips the package's two digits from a Castores guide before tracking it.
    <Fact>
    Public Async Function CastoresQuoteLabelAndTrackingOfTheGuide() As Task
        Credentials("CASTORES", 55, "ApiUser", "merchant", "ApiPassword", "castores-local", "UrlToken", "/castores/api/token",
                    "UrlQuotes", "/castores/api/quotes", "UrlShipments", "/castores/api/shipments", "UrlTracking", "/castores/api/tracking")
        Dim castores = Prepare(Of Castores)()

        Dim quotes = castores.QuoteList()
        Dim tracking As String = CreateLabel(castores, quotes.First(Function(q) q(2) = "TERRESTRE"))
        Assert.Equal("01", tracking.Substring(tracking.Length - 2))

        castores.Order.tracking_number = tracking.Substring(0, tracking.Length - 2)
        Dim response As Newtonsoft.Json.Linq.JObject = Await castores.GetTrackingStatus()
        Assert.Equal("DOCUMENTADO", CStr(response("data")("shipments")(0)("shipment_history")(0)("estatus")))
    End Function

    <Fact>
    Public Sub CastoresRefusesATooHeavyParcel()
        Credentials("CASTORES", 55, "ApiUser", "merchant", "ApiPassword", "castores-local", "UrlToken", "/castores/api/token", "UrlQuotes", "/castores/api/quotes")
        Dim castores = Prepare(Of Castores)()
        castores.Order.weight = "650"
        Assert.Null(castores.QuoteList())
    End Sub

    ' EnvioClick quotes several carriers; the row's "EC-" rate id is what CreateLabel ships.
    <Fact>
    Public Async Function EnvioClickLabelOfADhlRateIsTrackedThroughDhl() As Task
        Credentials("ENVIOCLICK", 61, "ApiToken", "envioclick-key-local", "UrlQuotes", "/envioclick/api/v1/quotation", "UrlShipments", "/envioclick/api/v1/shipment/request",
                    "UrlTracking", "/envioclick/api/v1/track", "UrlTrackingDHL", "/envioclick/api/v1/track/dhl")
        Dim envioClick = Prepare(Of EnvioClick)()

        Dim quotes = Await envioClick.QuoteListAsync()
        Dim dhl = quotes.First(Function(q) q(1) = "DHL")
        Assert.StartsWith("EC-", dhl(5))
        envioClick.Order.tracking_number = CreateLabel(envioClick, dhl)

        Dim response As Newtonsoft.Json.Linq.JObject = Await envioClick.GetTrackingStatusDHL()
        Assert.Equal("Guia generada", CStr(response("data")("events")(envioClick.Order.tracking_number)(0)("eventDescription")))
        response = Await envioClick.GetTrackingStatus()
        Assert.Equal("Guia generada", CStr(response("EventInfo")(0)("Description")))
    End Function

    ' ShipmentMonitorService reads an EventId with "no history" as a guide not yet moving.
    <Fact>
    Public Async Function EnvioClickUnknownGuideHasNoHistory() As Task
        Credentials("ENVIOCLICK", 61, "ApiToken", "envioclick-key-local", "UrlTracking", "/envioclick/api/v1/track")
        Dim envioClick As New EnvioClick With {.Order = New MerchantUltimate.Models.DB.RequiredCarriersProps With {.tracking_number = "1234567890"}}
        Dim response As Newtonsoft.Json.Linq.JObject = Await envioClick.GetTrackingStatus()
        Assert.Contains("no history", CStr(response("EventId")))
    End Function

    <Fact>
    Public Async Function TresGuerrasQuoteAndLabelWithCartaPorte() As Task
        Credentials("TRESGUERRAS", 56, "ApiUser", "merchant", "ApiPassword", "tg-local", "UrlQuotes", "/tresguerras/api/cotizar",
                    "UrlShipments", "/tresguerras/api/documentar", "UrlTracking", "/tresguerras/api/rastreo")
        Dim tresGuerras = Prepare(Of TresGuerras)()

        Dim quote = (Await tresGuerras.QuoteListAsync()).Single()
        tresGuerras.Order.tracking_number = CreateLabel(tresGuerras, quote)
        Assert.StartsWith("TG", tresGuerras.Order.tracking_number)
        Dim response As Newtonsoft.Json.Linq.JObject = Await tresGuerras.GetTrackingStatus()
        Assert.Equal("DOCUMENTADO", CStr(response("estatus")))
    End Function

    <Fact>
    Public Sub TresGuerrasWithoutCoverageGivesNoQuote()
        Credentials("TRESGUERRAS", 56, "ApiUser", "merchant", "ApiPassword", "tg-local", "UrlQuotes", "/tresguerras/api/cotizar")
        Dim tresGuerras = Prepare(Of TresGuerras)(zipcode:="0000")
        Assert.Null(tresGuerras.QuoteList())
    End Sub

    ' CODIGO ENVIO's guide is the shipping's id (36 characters), as the warehouse screens expect.
    <Fact>
    Public Async Function CodigoEnvioQuoteLabelAndStatus() As Task
        Credentials("CODIGOENVIO", 54, "ApiToken", "codigoenvio-key-local", "UrlQuotes", "/codigoenvio/b2b/budgets", "UrlShipments", "/codigoenvio/b2b/shippings",
                    "UrlLabels", "/codigoenvio/b2b/shippings/#id/label", "UrlTracking", "/codigoenvio/b2b/shippings/#id")
        Dim codigoEnvio = Prepare(Of CodigoEnvio)()

        Dim quote = (Await codigoEnvio.QuoteListAsync()).Single()
        Assert.Equal("S", quote(2))
        codigoEnvio.Order.tracking_number = CreateLabel(codigoEnvio, quote)
        Assert.Equal(36, codigoEnvio.Order.tracking_number.Length)
        Dim response As Newtonsoft.Json.Linq.JObject = Await codigoEnvio.GetTrackingStatus()
        Assert.Equal("READY", CStr(response("status")))
    End Function

    <Fact>
    Public Sub CodigoEnvioHasNoSizeForAHeavyParcel()
        Credentials("CODIGOENVIO", 54, "ApiToken", "codigoenvio-key-local", "UrlQuotes", "/codigoenvio/b2b/budgets")
        Dim codigoEnvio = Prepare(Of CodigoEnvio)()
        codigoEnvio.Order.weight = "31"
        Assert.Null(codigoEnvio.QuoteList())
    End Sub

    ' ShippmentQuoteSKU quotes a SKU by zip code with the library's Tres Guerras and Codigo Envio clients.
    <Fact>
    Public Sub QuoteBySkuWithTresGuerrasAndCodigoEnvio()
        Credentials("TRESGUERRAS", 56, "ApiUser", "merchant", "ApiPassword", "tg-local", "UrlQuotes", "/tresguerras/api/cotizar")
        Credentials("CODIGOENVIO", 54, "ApiToken", "codigoenvio-key-local", "UrlQuotes", "/codigoenvio/b2b/budgets")
        Dim dictFedex As New Dictionary(Of String, String) From {
            {"SKU", "BAT-002"}, {"ToPostalcode", "80000"}, {"ToStateCode", "SIN"}, {"Weight", "1.1"}, {"Length", "10"}, {"Width", "15"}, {"Height", "20"},
            {"FromPhonenumber", "5550000004"}, {"FromCity", "Azcapotzalco"}, {"FromStateorprovincecode", "Ciudad de Mexico"}, {"FromPostalcode", "02300"},
            {"FromStreetlines", "Poniente 140 No. 600 Industrial Vallejo"}, {"WarehouseName", "CTI"}, {"WarehouseID", "34"}
        }
        Dim tresGuerras As String() = New MerchantBLLWPF.Modelos.mdlTresGuerras(dictFedex).QuoteByZip
        Assert.Equal("3 Guerras", tresGuerras(0))
        Assert.True(Double.Parse(tresGuerras(3), Globalization.CultureInfo.InvariantCulture) > 0)

        Dim moova As New MerchantBLLWPF.Modelos.mdlCodigoEnvio
        Dim codigoEnvio As String() = moova.QuoteByZip(moova.GenerateRatesRequest(dictFedex))
        Assert.Equal({"CODIGO ENVIO", "S"}, codigoEnvio.Take(2).ToArray())
    End Sub

End Class
