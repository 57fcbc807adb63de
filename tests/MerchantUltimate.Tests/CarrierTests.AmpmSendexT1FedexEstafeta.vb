' AMPM, Sendex, T1Envios, Fedex and Estafeta against the stand-in server, with CarrierTests'
' helpers: AMPM, Sendex and T1Envios through their classes as ShippmentReturnList uses them (quote,
' then the chosen row's label) and the guide's status as the shipment monitor reads it
' (TemplatePaqueteras); ShippmentQuoteSKU's quote by zip code (ModelFedex, ModelSrEnvios, 99 Minutos,
' T1Envios, AMPM); ModelFedex's and ModelEstafeta's rate and label, whose guides BitacoraVentas'
' "EstatusPaqueteria" then tracks with ModelSrEnvios' radar. 99 Minutos' quote and label through
' its class: SalesFormsTests (ShippmentList).
Partial Public Class CarrierTests

    <Fact>
    Public Async Function AmpmQuoteLabelAndTheMonitorsStatusOfTheGuide() As Task
        Dim ampm = Prepare(Of AMPM)()

        Dim quotes = Await ampm.QuoteListAsync()
        Dim tracking As String = CreateLabel(ampm, quotes.First(Function(q) q(2) = "1,TERRESTRE"))

        Assert.Equal("AMPM|47|TERRESTRE", Sql("SELECT CONCAT(h.shipment_provider, '|', h.carrier_id, '|', l.service_type) FROM sale_order_header h JOIN shipping_label_info l ON l.sale_order_id = h.sale_order_id WHERE h.sale_order_id = @p0", so))
        Assert.Equal("DOCUMENTADA", New Global.MerchantUltimate.TemplatePaqueteras()._Paqueteras("AMPM", tracking, so))
    End Function

    <Fact>
    Public Async Function AmpmWithoutCoverageGivesNoQuote() As Task
        Dim ampm = Prepare(Of AMPM)(zipcode:="0000")
        Assert.Null(Await ampm.QuoteListAsync())
    End Function

    ' Sendex refuses the stored token: the quote renews it, the label and the monitor use the new one.
    <Fact>
    Public Async Function SendexQuoteRenewsTheExpiredTokenThenLabelAndStatus() As Task
        Sql("UPDATE m_configuration SET value = 'sendex-token-expired' WHERE name = 'TOKEN_SENDEX'")
        Dim sendex = Prepare(Of Sendex)()

        Dim quote = (Await sendex.QuoteListAsync()).Single()
        Assert.NotEqual("sendex-token-expired", Sql("SELECT value FROM m_configuration WHERE name = 'TOKEN_SENDEX'"))
        Dim tracking As String = CreateLabel(sendex, quote)

        Assert.Equal("SENDEX|10|CM(1/1)", Sql("SELECT CONCAT(shipment_provider, '|', carrier_id, '|', count_label) FROM sale_order_header WHERE sale_order_id = @p0", so))
        Assert.Equal("DOCUMENTADA", New Global.MerchantUltimate.TemplatePaqueteras()._Paqueteras("SENDEX", tracking, so))
    End Function

    ' The destination state goes to Sendex as its code, whatever its letter case.
    <Fact>
    Public Async Function SendexLabelSendsTheStateCodeOfCoahuila() As Task
        Dim sendex = Prepare(Of Sendex)()
        sendex.Order.shipping_state = "Coahuila"

        CreateLabel(sendex, (Await sendex.QuoteListAsync()).Single())
        Assert.Contains("""stateOrProvinceCode"":""CO""", CStr(Sql("SELECT request_str FROM pcg_request WHERE sale_order_id = @p0 AND source = 'Merch - Guia Sendex' ORDER BY id DESC LIMIT 1", so)))
    End Function

    ' T1Envios quotes several carriers; the label is registered under the chosen one.
    <Fact>
    Public Sub T1EnviosQuoteRenewsTheExpiredTokenThenLabel()
        Sql("UPDATE m_configuration SET value = 't1-token-expired' WHERE name = 'TOKEN_T1ENVIOS'")
        Dim t1 = Prepare(Of T1Envios)()

        Dim quotes = t1.QuoteList()
        Assert.NotEqual("t1-token-expired", Sql("SELECT value FROM m_configuration WHERE name = 'TOKEN_T1ENVIOS'"))
        Dim fedex = quotes.First(Function(q) q(1) = "FEDEX T1" AndAlso q(2) = "STANDARD")
        Assert.StartsWith("T1-", fedex(5))
        Dim tracking As String = CreateLabel(t1, fedex, shown:=False)

        Assert.Equal(12, tracking.Length)
        Assert.Equal("FEDEX T1|STANDARD|50", Sql("SELECT CONCAT(l.carrier_name, '|', l.service_type, '|', h.carrier_id) FROM shipping_label_info l JOIN sale_order_header h ON h.sale_order_id = l.sale_order_id WHERE l.sale_order_id = @p0", so))
    End Sub

    ' As ShippmentReturnList quotes every carrier at once: the awaited quote renews the refused
    ' token before its second try.
    <Fact>
    Public Async Function T1EnviosAwaitedQuoteRenewsTheExpiredToken() As Task
        Sql("UPDATE m_configuration SET value = 't1-token-expired' WHERE name = 'TOKEN_T1ENVIOS'")
        Dim t1 = Prepare(Of T1Envios)()

        Dim quotes = Await t1.QuoteListAsync()
        Assert.Contains(quotes, Function(q) q(1) = "FEDEX T1" AndAlso q(2) = "STANDARD")
    End Function

    <Fact>
    Public Async Function NinetyNineMinutosUnknownGuideHasNoTracking() As Task
        Dim minutos As New _99Minutos With {.Order = New MerchantUltimate.Models.DB.RequiredCarriersProps With {.tracking_number = "0000000000"}}
        Assert.Null(Await minutos.GetTrackingStatus())
    End Function

    ' ShippmentQuoteSKU: each SKU asked for a zip code is quoted by Fedex (whose expired token is
    ' renewed), SrEnvios, 99 Minutos, T1Envios and AMPM, from the chosen warehouse.
    <Fact>
    Public Sub QuoteBySkuWithFedexSrEnviosNinetyNineMinutosT1AndAmpm()
        Dim zip As String = "8" & (so Mod 10000).ToString("0000")
        Sql("INSERT INTO QuoteSKU (CP, seller_sku) VALUES (@p0, 'BAT-002')", zip)
        Sql("UPDATE m_configuration SET value = 'fedex-token-expired' WHERE name = 'TOKEN-REFRESH-FEDEX'")
        Dim form As New Global.MerchantUltimate.ShippmentQuoteSKU
        Using boxes As New Dialogs("OK")
            form.Show()
            form.TxtShippingPostalcode.Text = zip
            form.BtnShippmentQuote.PerformClick()
            Assert.Contains("Proceso terminado con exito ", boxes.Shown)
        End Using

        Dim rows = form.ShippmentQuoteDataGridView.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).
            Select(Function(r) String.Join("|", r.Cells.Cast(Of DataGridViewCell).Take(4).Select(Function(c) CStr(c.Value)))).ToList()
        form.Close()
        Assert.NotEqual("fedex-token-expired", Sql("SELECT value FROM m_configuration WHERE name = 'TOKEN-REFRESH-FEDEX'"))
        For Each carrier In {"Fedex|FEDEX_EXPRESS_SAVER", "FEDEX|Express Saver", "ESTAFETA|Terrestre", "99 Minutos|", "FEDEX T1|STANDARD", "ESTAFETA T1|EXPRESS", "AMPM|1,TERRESTRE"}
            Assert.Contains(rows, Function(r) r.StartsWith("BAT-002|" & zip & "|" & carrier))
        Next
    End Sub

    ' ModelFedex's proxy (the rate as ShippmentReturnList asks it, the label as SaleOrderDetailForm's
    ' return label) and ModelEstafeta's SOAP rate and label; then BitacoraVentas "EstatusPaqueteria"
    ' reads each order's guide: Fedex's from its proxy, Estafeta's from its tracking service and, for
    ' an Estafeta guide sold by SrEnvios, from ModelSrEnvios' radar. An unknown Estafeta guide is
    ' marked NA; an unknown radar guide keeps its status.
    <Fact>
    Public Sub FedexAndEstafetaRateAndLabelThenTheSalesLogReadsTheirStatus()
        Dim rate = Newtonsoft.Json.Linq.JObject.Parse(ModelFedex._getFedexRate("{""weight"":""2"", ""length"":""40"", ""width"":""30"", ""height"":""20"", ""to_personname"":"" "", ""to_postalcode"":""80000"", ""from_stateorprovincecode"":""DF"", ""from_postalcode"":""02300"", ""service_type"": ""FEDEX_EXPRESS_SAVER""}"))
        Assert.Equal("0", CStr(rate("error")))
        Assert.True(CDbl(rate("amount")) > 0)
        Dim fedex = Newtonsoft.Json.Linq.JObject.Parse(ModelFedex._createFedexLabel("{""weight"":""2"", ""length"":""40"", ""width"":""30"", ""height"":""20"", ""shipper_name"":""Juan Perez"", ""shipper_phone"":""6671234567"", ""shipper_streetlines"":""Av. Obregon 100"", ""shipper_city"":""Culiacan"", ""shipper_statecode"":""SIN"", ""shipper_zipcode"":""80000"", " &
            """shipping_recipient"":""Ana Lopez"", ""shipping_company"":""Merchant SA de CV"", ""shipping_phone"":""5550000003"", ""shipping_address1"":""Av. Universidad 200"", ""shipping_city"":""Ciudad de Mexico"", ""shippinig_statecode"":""DF"", ""shipping_zipcode"":""03020"", ""reference_order_number"":""REF-" & so & """, ""sale_order_id"":""" & so & """, ""user_id"":""1""}"))
        Assert.Equal("0", CStr(fedex("error")))

        ' Five orders of customer 27, which name their provider in the header.
        Dim providers = {"FEDEX", "Estafeta", "ESTAFETA SR", "Estafeta", "PAQUETEXPRESS"}
        For i As Integer = 0 To 4
            Sql("INSERT INTO sale_order_header (sale_order_id, customer_id, user_id, carrier_id, shipment_provider, carrier_shipping_status, shipping_recipient, shipping_address1, shipping_address2, shipping_neighborhood, shipping_city, shipping_state, shipping_zipcode, shipping_phone) " &
                "VALUES (@p0, 27, 1, 1, @p1, 'EN TRANSITO', 'Juan Perez', 'Av. Obregon 100', '12', 'Centro', 'Culiacan', 'Sinaloa', '80000', '6671234567')", so + i, providers(i))
            Sql("INSERT INTO sale_order_detail (sale_order_id, product_id, quantity) VALUES (@p0, 1002, 1)", so + i)
        Next

        Dim services = ModelEstafeta._getEstafetaRate(so, 20, 15, 10, 1.1, "02300", "80000")
        Assert.Equal({"Terrestre", "Dia Siguiente", "Dos Dias"}, services.Cast(Of Xml.XmlNode).Select(Function(x) x("DescripcionServicio").InnerText))
        Dim label As New Xml.XmlDocument
        label.LoadXml(ModelEstafeta._createEstafetaLabel(so, Rows("SELECT * FROM sale_order_header WHERE sale_order_id = @p0", so), Rows("SELECT * FROM warehouse WHERE warehouse_id = @p0", 28), Rows("SELECT * FROM product WHERE product_id = @p0", 1002), 1))
        Assert.StartsWith("%PDF", Text.Encoding.ASCII.GetString(Convert.FromBase64String(label.GetElementsByTagName("labelPDF")(0).InnerText), 0, 4))
        Dim estafeta As String = label.GetElementsByTagName("labelResult")(0)("resultDescription").InnerText

        Dim guides = {CStr(fedex("tracking_number")), estafeta, estafeta, "0000000000000000000001", "7000000001"}
        For i As Integer = 0 To 4
            Sql("UPDATE sale_order_header SET tracking_number = @p1 WHERE sale_order_id = @p0", so + i, guides(i))
        Next
        Dim form As New Global.MerchantUltimate.BitacoraVentas
        Using boxes As New Dialogs("Yes", "OK")
            form.Show()
            form.CustomerIdLB.SelectedIndex = 0
            form.SearchTxt.Text = String.Join(",", Enumerable.Range(so, 5))
            form.Button3.PerformClick()
            For Each row As DataGridViewRow In form.DataGridView1.Rows
                row.Cells("chk").Value = True
            Next
            form.ActionMerchantCB.SelectedIndex = 0
            form.Button2.PerformClick()
            Assert.Contains("El proceso termino con exito", boxes.Shown)
        End Using
        form.Close()
        Assert.Equal("Información de envío enviada a FedEx|DOCUMENTADO|CREATED|NA|EN TRANSITO", Sql("SELECT GROUP_CONCAT(carrier_shipping_status ORDER BY sale_order_id SEPARATOR '|') FROM sale_order_header WHERE sale_order_id BETWEEN @p0 AND @p0 + 4", so))
    End Sub

    Private Shared Function Rows(text As String, value As Object) As DataSet
        Dim cmd As New MySqlCommand(text)
        cmd.Parameters.AddWithValue("@p0", value)
        Return ModelMain._GetDataSet(cmd, "rows")
    End Function

End Class
