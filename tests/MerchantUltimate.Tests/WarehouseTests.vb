' ModelWarehouse's labels, picking lists and shipment manifest and the delivery-order lists'
' Load and Aplicar, as the warehouse forms call them, against the MariaDB and stand-in server
' that .ci/run started. Each test makes its own order under a fresh id.
Public Class WarehouseTests

    Private ReadOnly so As Integer = 800000000 + Rnd.Next(100000000)

    Public Sub New()
        Global.MerchantUltimate.My.MyProject.Forms.MDIParent1.UserID_lbl.Text = "1"
        ' The user's row as the login leaves it (user 1: every warehouse, printer1 ZEBRA, printer2 LASER).
        ModelUser.ds_userinfo = ModelMain._GetDataSet(New MySqlCommand("SELECT * FROM `user` WHERE user_id = 1"), "ds_userinfo")
        ' Under Mono, MONO_IOMAP maps the program's C:\MerchantExport\... file paths onto C:/MerchantExport/...
        ' in the working directory, but Directory.CreateDirectory does not: the folders are made here.
        For Each folder As String In {"guias", "ptk", "barcodes", "picking"}
            IO.Directory.CreateDirectory(IO.Path.Combine("C:", "MerchantExport", folder))
        Next
    End Sub

    ' One order line (so) of product 1001 / LIC-001, assigned (6) today, of the customer given.
    Private Sub NewOrder(customer_id As Integer, shipping_id_number As String)
        Sql("INSERT INTO sale_order_header (sale_order_id, customer_id, shipping_id_number, reference_order_number, tracking_number, shipment_provider) VALUES (@p0, @p1, @p2, @p3, @p4, 'FEDEX')", so, customer_id, shipping_id_number, "REF" & so, "TRK" & so)
        Sql("INSERT INTO sale_order_detail (sale_order_detail_id, sale_order_id, product_id, sale_order_status_id, quantity) VALUES (@p0, @p0, 1001, 6, 2)", so)
        Sql("INSERT INTO sale_order_tracking (sale_order_id, sale_order_detail_id, sale_order_status_id, user_id) VALUES (@p0, @p0, 6, 1)", so)
    End Sub

    Private Shared Function PdfLabel(text As String, Optional letter As Boolean = False) As String
        Using ms As New IO.MemoryStream
            Dim doc As New iTextSharp.text.Document(If(letter, iTextSharp.text.PageSize.LETTER, New iTextSharp.text.Rectangle(288, 432)))
            iTextSharp.text.pdf.PdfWriter.GetInstance(doc, ms)
            doc.Open()
            doc.Add(New iTextSharp.text.Paragraph(text))
            doc.Close()
            Return Convert.ToBase64String(ms.ToArray())
        End Using
    End Function

    Private Shared Function PdfText(pdf As Byte(), page As Integer) As String
        Return iTextSharp.text.pdf.parser.PdfTextExtractor.GetTextFromPage(New iTextSharp.text.pdf.PdfReader(pdf), page, New iTextSharp.text.pdf.parser.SimpleTextExtractionStrategy())
    End Function

    ' The file the print stand-in copied for a document name, the newest one.
    Private Shared Function Printed(name As String) As String
        Dim dir As String = Environment.GetEnvironmentVariable("MERCHANT_PRINT_DIR")
        If String.IsNullOrEmpty(dir) Then dir = IO.Path.Combine(Environment.CurrentDirectory, "print")
        Return IO.Directory.GetFiles(dir, "*_" & name).OrderBy(Function(f) IO.File.GetLastWriteTime(f)).Last()
    End Function

    ' Runs a form action answering Yes/OK to the message boxes it shows, and the first reason to
    ' the cancel-reason list.
    Private Shared Sub Answering(action As Action)
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                   Dim reasons = TryCast(f, WarehouseCancelationList)
                                   If reasons IsNot Nothing AndAlso reasons.Modal Then
                                       reasons.ListBox1.SelectedIndex = 0
                                       reasons.Button1.PerformClick()
                                   ElseIf f.Modal Then
                                       f.DialogResult = DialogResult.Yes
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            action()
        Finally
            t.Stop()
        End Try
    End Sub

    ' Salidas x Almacén (New) shown with the order searched: the order's row.
    Private Function SearchByWarehouseNew(f As WarehouseDeliveryOrderListByWarehouseNew) As DataGridViewRow
        f.Show()
        f.SearchTxt.Text = CStr(so)
        Answering(Sub() f.Button3.PerformClick())
        Return f.DataGridView1.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells("sale_order_id").Value) = CStr(so))
    End Function

    ' Salidas x Almacén (New): the order searched and ticked, and the action applied to it (its
    ' label printed with ImprimirGuia).
    Private Function ApplyByWarehouseNew(Optional action As String = "ImprimirGuia") As WarehouseDeliveryOrderListByWarehouseNew
        Dim f As New WarehouseDeliveryOrderListByWarehouseNew
        SearchByWarehouseNew(f).Cells("chk").Value = True
        f.ActionMerchantCB.SelectedValue = action
        Answering(Sub() f.Button2.PerformClick())
        Return f
    End Function

    <Fact>
    Public Sub MercadoLibreLabelIsStampedWrittenAndReadBackAsBase64()
        NewOrder(27, CStr(10000000 + Rnd.Next(89999999)))
        Dim shipment As String = Sql("SELECT shipping_id_number FROM sale_order_header WHERE sale_order_id = @p0", so)

        Dim label As String = ModelWarehouse._downloadB64_MLLabel_BETA(so, shipment, 1001, "LIC-001", 2, "MEL Distribution")

        Assert.StartsWith("JVBER", label)
        Assert.Equal(label, Convert.ToBase64String(IO.File.ReadAllBytes("C:\MerchantExport\guias\" & so & ".pdf")))
        Dim text As String = PdfText(Convert.FromBase64String(label), 1)
        Assert.Contains(shipment, text)
        Assert.Contains("SELLER_SKU: LIC-001", text)
        ModelWarehouse._printLabel_Laser(so, 1, "x-x", False)
        Assert.StartsWith("LASER_", IO.Path.GetFileName(Printed(so & ".pdf")))
    End Sub

    <Fact>
    Public Sub MultiguiaLabelsAreMergedOldestFirst()
        NewOrder(81, "")
        Sql("INSERT INTO sale_order_tracking_number (sale_order_id, tracking_number, tracking_base64, label_type) VALUES (@p0, 'A', @p1, 1), (@p0, 'B', @p2, 1), (@p0, 'W', @p3, 3)", so, PdfLabel("GUIA A"), PdfLabel("GUIA B"), PdfLabel("GARANTIA"))

        Assert.Equal(2, ModelWarehouse._isMultiguia(so, 1))
        Dim merged As Byte() = Convert.FromBase64String(ModelWarehouse._mergeTrackingLabelBase4(so, 2, 1, "FEDEX"))
        Assert.Equal(2, New iTextSharp.text.pdf.PdfReader(merged).NumberOfPages)
        Assert.Contains("GUIA A", PdfText(merged, 1))
        Assert.Contains("GUIA B", PdfText(merged, 2))
        ' More labels than the order keeps: no merge.
        Assert.Equal("0", ModelWarehouse._mergeTrackingLabelBase4(so, 3, 1, "FEDEX"))
        Assert.Contains("GARANTIA", PdfText(Convert.FromBase64String(ModelWarehouse._getTrackingNumberBase64(so, 3, False)), 1))
    End Sub

    <Fact>
    Public Sub PickingListTakesAnOrderOnceAndIsPrinted()
        NewOrder(23, "")
        Dim batch As String = "T" & so

        Assert.Null(ModelWarehouse._CanAddPickingListNew(New String() {CStr(so)}))
        ModelWarehouse._addPickingListNew(New String() {CStr(so)}, batch, 1)
        Assert.False(ModelWarehouse._CanAddPickingList(so))
        Dim enOtro As DataSet = ModelWarehouse._CanAddPickingListNew(New String() {CStr(so), CStr(so + 1)})
        Assert.Equal(CStr(so), enOtro.Tables(0).Rows.Cast(Of DataRow)().Single()("sale_order_id").ToString())

        Assert.True(ModelWarehouse._CanPrintPickingList(batch))
        ModelWarehouse._printPickingListNew(batch)
        Dim text As String = PdfText(IO.File.ReadAllBytes(Printed("picking_" & batch & ".pdf")), 1)
        Assert.Contains(CStr(so), text)
        Assert.Contains("LIC-001", text)
    End Sub

    <Fact>
    Public Sub ShipmentManifestIsAddedAndPrintedForItsOperator()
        Dim batch As String = "M" & so
        ModelWarehouse._addShipmentManifest("TRK" & so, 1, 1, batch, "Juan Operador", "ABC123")
        ' The manifest query of WarehouseEmbarque's "Cerrar".
        Dim ds As DataSet = ModelMain._GetDataSet(New MySqlCommand("SELECT a.tracking_number, a.carrier_id, b.carrier_name, a.batch, c.reference, d.user_name, a.date_created, a.date_printed FROM shipment_manifest AS a INNER JOIN carrier AS b ON a.carrier_id = b.carrier_id INNER JOIN warehouse AS c ON a.warehouse_id = c.warehouse_id INNER JOIN `user` AS d ON a.user_id = d.user_id WHERE a.batch = '" & batch & "';"), "batch_ds")

        ModelWarehouse._printShipmentManifest("FEDEX", batch, ds)

        Dim text As String = PdfText(IO.File.ReadAllBytes(Printed("manifiesto_" & batch & ".pdf")), 1)
        Assert.Contains("TRK" & so, text)
        Assert.Contains("Juan Operador", text)
        Assert.Contains("Total: 1", text)
    End Sub

    ' A kit's pick ticket, as a kit warranty prints it: the channel code is the single-item
    ' label's (Elektra, 96: EK) and the ticked component is listed at its location.
    <Fact>
    Public Sub KitPickTicketNamesTheChannelAndTheComponent()
        Dim kit As New DataTable
        For Each columna As String In {"seller_sku", "product_name", "supplier_name", "P_quantity"}
            kit.Columns.Add(columna)
        Next
        kit.Rows.Add("LIC-001", "Producto", "Proveedor", 2)
        Dim items As New DataSet
        items.Tables.Add(kit)

        ModelWarehouse._getPTK_KIT_Laser_2(so, so, 96, "EK" & so, "LIC-001", "Kit", "Proveedor", Today, 1, "FEDEX", "TRK" & so, "Juan", items, New ArrayList From {"A-01"})

        Dim text As String = PdfText(IO.File.ReadAllBytes(Printed("ptk_0" & so & ".pdf")), 1)
        Assert.Contains(vbLf & "EK" & vbLf, text)
        Assert.Contains("A-01", text)
    End Sub

    ' WarehouseDeliveryOrderListByWarehouseNew as the older version's copy: its Load fills its own
    ' lists, Buscar fills its grid, and its Aplicar ships the ticked line.
    <Fact>
    Public Sub DeliveryOrdersByWarehouseNewSearchesAndShipsTheTickedLine()
        NewOrder(23, "")
        Dim f = ApplyByWarehouseNew("Embarcado")

        Assert.Equal("--Todos--", f.CustomerIdLB.Text)
        Assert.Equal("11", Sql("SELECT sale_order_status_id FROM sale_order_detail WHERE sale_order_id = @p0", so))
        f.Close()

        ' Agregar Alerta on a line with no tracking number or carrier yet records the alert.
        Sql("UPDATE sale_order_header SET tracking_number = NULL, shipment_provider = NULL WHERE sale_order_id = @p0", so)
        ApplyByWarehouseNew("Agregar Alerta").Close()
        Assert.Equal("1", Sql("SELECT COUNT(*) FROM sale_order_alert WHERE sale_order_id = @p0 AND tracking_number = ''", so))
    End Sub

    ' A Mercado Libre line whose order has no m_meliorderitem row is cancelled all the same; a kit
    ' with no kit location in a stock warehouse is not cancelled, and Mercado Libre is not told.
    <Fact>
    Public Sub DeliveryOrdersByWarehouseNewCancelsAMercadoLibreOrderWithoutItems()
        Dim feedbacks As String = "SELECT COUNT(*) FROM pcg_request WHERE request_str LIKE CONCAT('%/orders/REF', @p0, '/feedback%')"
        NewOrder(27, "")
        Sql("UPDATE sale_order_detail SET product_id = 1005 WHERE sale_order_id = @p0", so)
        Sql("UPDATE sale_order_header SET warehouse_id = 398 WHERE sale_order_id = @p0", so)
        ApplyByWarehouseNew("Cancelar").Close()
        Assert.Equal("6", Sql("SELECT sale_order_status_id FROM sale_order_detail WHERE sale_order_id = @p0", so))
        Assert.Equal("0", Sql(feedbacks, so))

        Sql("UPDATE sale_order_detail SET product_id = 1001 WHERE sale_order_id = @p0", so)
        Sql("UPDATE sale_order_header SET warehouse_id = NULL WHERE sale_order_id = @p0", so)
        Dim f = ApplyByWarehouseNew("Cancelar")

        Assert.Equal("5", Sql("SELECT sale_order_status_id FROM sale_order_detail WHERE sale_order_id = @p0", so))
        Assert.Equal("1", Sql(feedbacks, so))
        f.Close()
    End Sub

    ' Its grid colours the count of an 86/87 order whose count_items is null as any single item.
    <Fact>
    Public Sub DeliveryOrdersByWarehouseNewShowsANullItemCount()
        NewOrder(87, "")
        Dim f As New WarehouseDeliveryOrderListByWarehouseNew
        Dim row As DataGridViewRow = SearchByWarehouseNew(f)
        row.Cells("count_items").Value = DBNull.Value

        Assert.Equal("", CStr(row.Cells("count_items").FormattedValue))
        Assert.Equal(Drawing.Color.White, row.Cells("count_items").Style.BackColor)
        f.Close()
    End Sub

    ' Its ImprimirGuia on an order as Ventas > Nueva saves it (no shipping_type) with its label
    ' stored: the label is printed and the line marked printed (7).
    <Fact>
    Public Sub DeliveryOrdersByWarehouseNewPrintsTheLabelOfAnOrderWithoutShippingType()
        NewOrder(20, "")
        Sql("INSERT INTO sale_order_tracking_number (sale_order_id, tracking_number, tracking_base64, label_type) VALUES (@p0, @p1, @p2, 1)", so, "TRK" & so, PdfLabel("GUIA " & so))
        Dim f = ApplyByWarehouseNew()

        Assert.Contains("GUIA " & so, PdfText(IO.File.ReadAllBytes(Printed(so & ".pdf")), 1))
        Assert.Equal("7", Sql("SELECT sale_order_status_id FROM sale_order_detail WHERE sale_order_id = @p0", so))
        f.Close()

        ' A kit's label names each of its components, with its quantity.
        Sql("UPDATE sale_order_detail SET product_id = 1005, sale_order_status_id = 6 WHERE sale_order_id = @p0", so)
        ApplyByWarehouseNew().Close()
        Dim text As String = PdfText(IO.File.ReadAllBytes(Printed(so & ".pdf")), 1)
        Assert.Contains("SELLER_SKU: LIC-001+" & Sql("SELECT seller_sku FROM product WHERE product_id = 1002") & "+", text)
        Assert.Contains("QTY: 2+2+", text)

        ' A Claro Shop (80) multiguia whose labels don't merge is logged and the batch still ends.
        Sql("UPDATE sale_order_header SET customer_id = 80 WHERE sale_order_id = @p0", so)
        Sql("UPDATE sale_order_detail SET product_id = 1001, sale_order_status_id = 6 WHERE sale_order_id = @p0", so)
        Sql("INSERT INTO sale_order_tracking_number (sale_order_id, tracking_number, tracking_base64, label_type) VALUES (@p0, 'B', 'QUJD', 1)", so)
        f = ApplyByWarehouseNew()
        Assert.False(f.pgbImpresionGuias.Visible)
        f.Close()
    End Sub

    ' ImprimirGuia on a Shein (127) order sent by J&T Estandar: its label is stamped once.
    <Fact>
    Public Sub DeliveryOrdersByWarehouseNewStampsASheinJAndTLabelOnce()
        Sql("INSERT IGNORE INTO customer (customer_id, customer_name, enable) VALUES (127, 'Shein', 1)")
        NewOrder(127, "")
        Sql("UPDATE sale_order_header SET shipment_provider = 'J&T Estandar' WHERE sale_order_id = @p0", so)
        Sql("INSERT INTO sale_order_tracking_number (sale_order_id, tracking_number, tracking_base64, label_type) VALUES (@p0, @p1, @p2, 1)", so, "TRK" & so, PdfLabel("GUIA " & so))
        Dim f = ApplyByWarehouseNew()

        Dim text As String = PdfText(IO.File.ReadAllBytes(Printed(so & ".pdf")), 1)
        Assert.Equal(1, Split(text, "SELLER_SKU:").Length - 1)
        f.Close()

        ' And a Liverpool Marketplace (102) letter-size one sent by ESTAFETA or ESTAFETA LTL.
        For Each carrier As String In {"ESTAFETA", "ESTAFETA LTL"}
            Sql("UPDATE sale_order_header SET customer_id = 102, shipment_provider = @p1 WHERE sale_order_id = @p0", so, carrier)
            Sql("UPDATE sale_order_detail SET sale_order_status_id = 6 WHERE sale_order_id = @p0", so)
            Sql("UPDATE sale_order_tracking_number SET tracking_base64 = @p1 WHERE sale_order_id = @p0", so, PdfLabel("GUIA " & so, True))
            ApplyByWarehouseNew().Close()
            Assert.Equal(1, Split(PdfText(IO.File.ReadAllBytes(Printed(so & ".pdf")), 1), "SELLER_SKU:").Length - 1)
        Next
    End Sub

    ' "Guia" on a ticked Claro Shop (80) line: the label is asked for with the line's carrier
    ' and kept in guias.
    <Fact>
    Public Sub GuiaAsksClaroShopForTheLabelWithTheRowsCarrier()
        NewOrder(80, "")
        Dim f As New WarehouseDeliveryOrderList
        f.Show()
        f.SearchTxt.Text = CStr(so)
        Answering(Sub() f.Button3.PerformClick())
        f.DataGridView1.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells("sale_order_id").Value) = CStr(so)).Cells("chk").Value = True

        Answering(Sub() f.BtnPrintLabel.PerformClick())

        Assert.Contains("FEDEX", PdfText(IO.File.ReadAllBytes("C:\MerchantExport\guias\" & so & ".pdf"), 1))
        f.Close()
    End Sub

    <Fact>
    Public Sub AplicarWritesTheResultOfTheTickedRowToTheLog()
        NewOrder(23, "")
        Dim f As New WarehouseDeliveryOrderList
        f.Show()
        f.SearchTxt.Text = CStr(so)
        Answering(Sub() f.Button3.PerformClick())
        f.DataGridView1.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells("sale_order_id").Value) = CStr(so)).Cells("chk").Value = True
        f.ActionMerchantCB.SelectedValue = "Embarcado"

        Answering(Sub() f.Button2.PerformClick())

        Dim log As DataGridViewRow = Global.MerchantUltimate.My.MyProject.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows(0)
        Assert.Equal({CStr(so), "OK", "Embarcado"}, {CStr(log.Cells(0).Value), CStr(log.Cells(1).Value), CStr(log.Cells(2).Value)})
        Assert.Equal("11", Sql("SELECT sale_order_status_id FROM sale_order_detail WHERE sale_order_id = @p0", so))
        f.Close()
    End Sub

End Class
