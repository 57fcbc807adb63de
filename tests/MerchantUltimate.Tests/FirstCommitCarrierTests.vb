' The carrier clients of the first commit (#5) against the stand-in server, with CarrierTests'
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

End Class
