' MerchantBLLWinForm: the pallet and return forms, created as MDIParent1's menu handlers
' create them (New, then UserId/UserName/ds_userinfo or User_ID), with their data access
' (AD_ControlPiasPiras, AD_DetallePallet, AD_ListadoPallets, AD_BuscaFenvevia) against the MariaDB
' that .ci/run loaded. Each test makes its own rows under fresh ids; the forms' message boxes are
' answered by Dialogs.
Public Class PalletsAndReturnsTests

    Private ReadOnly n As Integer = 700000000 + Rnd.Next(100000000)
    Private ReadOnly UserInfo As DataSet

    Public Sub New()
        LogIn()
        UserInfo = ModelUser.ds_userinfo
    End Sub

    ' A control or field the library keeps internal or private.
    Private Shared Function Field(Of T)(form As Object, name As String) As T
        Return CType(form.GetType().GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance).GetValue(form), T)
    End Function

    ' A handler that ends by opening the file or folder it wrote with the desktop: under Mono 6.8
    ' that Process.Start throws Win32Exception, which is accepted here.
    Private Shared Sub RaiseAndOpen(form As Object, handler As String)
        Try
            Raise(form, handler, form, EventArgs.Empty)
        Catch ex As Reflection.TargetInvocationException When TypeOf ex.InnerException Is ComponentModel.Win32Exception
        End Try
    End Sub

    ' A scanner: the text and then Enter.
    Private Shared Sub Scan(form As Object, box As String, handler As String, code As String)
        Field(Of TextBox)(form, box).Text = code
        Raise(form, handler, form, New KeyPressEventArgs(ChrW(Keys.Return)))
    End Sub

    ' A product with a 11-digit barcode "75<n>" and seller SKU "S-<n>".
    Private Function NewProduct(id As Integer, supplier_id As Integer) As String
        Sql("INSERT INTO product (product_id, supplier_id, product_name, seller_sku, codebar, cost_tax_inc, cost_tax_exc) VALUES (@p0, @p1, 'Batidora', CONCAT('S-', @p0), CONCAT('75', @p0), 116, 100)", id, supplier_id)
        Return "75" & id
    End Function

    ' Control de Scrap: two scans of one code make one line of 2; the pallet is saved once, the
    ' same batch is refused; the detail it opens exports its PDF.
    <Fact>
    Public Sub ScrapPalletIsSavedOnceAndItsDetailExportsToPdf()
        Dim code As String = NewProduct(n, 1)
        Dim form As New Global.MerchantBLLWinForm.Scrap
        form.UserId = "1"
        form.UserName = "admin@merchant.mx"
        form.ds_userinfo = UserInfo
        Using boxes As New Dialogs
            form.Show()
            Scan(form, "txtCodigo", "txtCodigo_KeyPress", code)
            Scan(form, "txtCodigo", "txtCodigo_KeyPress", "S-" & n)
            Field(Of ComboBox)(form, "cmbUsers").SelectedValue = 187
            Dim batch As String = form.batch
            Raise(form, "btnGuardar_Click", form, EventArgs.Empty)

            Dim id As String = Sql("SELECT id FROM pallet_header WHERE batch = @p0", batch)
            Assert.Contains(boxes.Shown, Function(t) t.Contains("Pallet de Scrap No. " & id & " guardado."))
            Assert.Equal("4|1|187|0|1", Sql("SELECT CONCAT(id_pallet_type, '|', user_id_entrega, '|', user_id_recibe, '|', warehouse_id, '|', pallet_status_id) FROM pallet_header WHERE id = @p0", id))
            Assert.Equal(code & "|S-" & n & "|2|200.00", Sql("SELECT CONCAT(codebar, '|', seller_sku, '|', cantidad, '|', costo_total) FROM pallet_detail WHERE id_pallet_header = @p0", id))
            Assert.NotEqual(batch, form.batch)

            form.batch = batch
            Scan(form, "txtCodigo", "txtCodigo_KeyPress", code)
            Raise(form, "btnGuardar_Click", form, EventArgs.Empty)
            Assert.Contains(boxes.Shown, Function(t) t.Contains("Ya existe información almacenada con el batch: " & batch))
            Assert.Equal("1", Sql("SELECT COUNT(*) FROM pallet_header WHERE batch = @p0", batch))

            Dim detail As Global.MerchantBLLWinForm.DetallePallet = Application.OpenForms.OfType(Of Global.MerchantBLLWinForm.DetallePallet)().Single(Function(d) d.Pallet = batch)
            Field(Of ComboBox)(detail, "CbmAcciones").SelectedItem = "Exportar PDF"
            Field(Of Button)(detail, "btnAplicar").PerformClick()
            Assert.StartsWith("%PDF", IO.File.ReadAllText("C:\MerchantExport\SCRAP_" & batch & ".pdf").Substring(0, 4))
            detail.Close()
        End Using
        form.Close()
    End Sub

    ' Listado de pallets: the pallet is found by its batch and opened; its checked line is moved
    ' from the cancelled location 412 to Sydarex stock (4) and the pallet becomes transferred (3).
    <Fact>
    Public Sub PalletFromTheListIsTransferredToStock()
        Dim code As String = NewProduct(n, 86)
        Sql("INSERT INTO product_location (product_id, location_id, quantity) VALUES (@p0, 412, 5)", n)
        Dim pallet As String = NewPallet()
        Sql("INSERT INTO pallet_detail (id_pallet_header, codebar, sku, seller_sku, supplier_id, cantidad, product_name) VALUES (@p0, @p1, @p2, CONCAT('S-', @p2), 86, 3, 'Batidora')", pallet, code, n)

        Using boxes As New Dialogs
            TransferToSydarexStock()
            Assert.Contains(boxes.Shown, Function(t) t.Contains("La transferencia terminó correctamente."))
        End Using

        Assert.Equal("2|3", Sql("SELECT CONCAT(SUM(IF(location_id = 412, quantity, 0)), '|', SUM(IF(location_id = 4, quantity, 0))) FROM product_location WHERE product_id = @p0", n))
        Assert.Equal("-3,3", Sql("SELECT GROUP_CONCAT(quantity ORDER BY stock_move_id) FROM stock_move WHERE product_id = @p0 AND source = @p1 AND move_type_id = 2", n, pallet))
        Assert.Equal("412|4|Transferido Correctamente|3", Sql("SELECT CONCAT(d.source_location_id, '|', d.destination_location_id, '|', d.transfer_status, '|', h.pallet_status_id) FROM pallet_detail d JOIN pallet_header h ON h.id = d.id_pallet_header WHERE h.id = @p0", pallet))
    End Sub

    ' A cancelled pallet "B<n>" delivered by user 1 to user 187 at warehouse 34; its id.
    Private Function NewPallet() As String
        Return Sql("INSERT INTO pallet_header (id_pallet_type, batch, fecha_recepcion, user_id_entrega, user_id_recibe, warehouse_id) VALUES (3, CONCAT('B', @p0), NOW(), 1, 187, 34); SELECT LAST_INSERT_ID()", n)
    End Function

    ' Listado de pallets: pallet "B<n>" found by its batch and opened with a double-click; its lines
    ' ticked with Seleccionar and moved to Sydarex stock with Transferir, after the given actions.
    Private Sub TransferToSydarexStock(ParamArray before() As String)
        Dim batch As String = "B" & n
        Dim list As New Global.MerchantUltimate.WarehouseListPalletsCancelled
        list.UserId = "1"
        list.UserName = "admin@merchant.mx"
        list.ds_userinfo = UserInfo
        list.Show()
        Assert.True(list.WarehouseIdCB.Items.Count > 0)
        list.chb_FilterByAll.Checked = True
        list.chb_FilterByDate.Checked = False
        list.SearchTxt.Text = batch
        list.BtnBuscarPallets.PerformClick()
        Assert.Equal(batch, list.dgvPalletsList.Rows(0).Cells("#Pallet").Value)
        Raise(list.dgvPalletsList, "OnCellDoubleClick", New DataGridViewCellEventArgs(0, 0))

        Dim detail As Global.MerchantBLLWinForm.DetallePallet = Application.OpenForms.OfType(Of Global.MerchantBLLWinForm.DetallePallet)().Single(Function(d) d.Pallet = batch)
        Field(Of ComboBox)(detail, "cmbAlmacen").SelectedItem = "Sydarex Stock"
        For Each action In before.Concat({"Seleccionar", "Transferir"})
            Field(Of ComboBox)(detail, "CbmAcciones").SelectedItem = action
            Field(Of Button)(detail, "btnAplicar").PerformClick()
        Next
        detail.Close()
        list.Close()
    End Sub

    ' After Exportar PDF (which takes the tick column off the grid while it writes), a line whose bar
    ' code no product has shows its error and the next line goes on: a line of another supplier than
    ' 86 is moved from the location that holds its stock (413); the pallet stays open.
    <Fact>
    Public Sub PalletLinesAreTransferredFromTheirStockAfterAnExport()
        Dim code As String = NewProduct(n, 1)
        Sql("INSERT INTO product_location (product_id, location_id, quantity) VALUES (@p0, 413, 5)", n)
        Dim pallet As String = NewPallet()
        Sql("INSERT INTO pallet_detail (id_pallet_header, codebar, sku, seller_sku, supplier_id, cantidad, product_name) VALUES (@p0, CONCAT('X', @p2), @p2, '', 1, 1, 'Batidora'), (@p0, @p1, @p2, CONCAT('S-', @p2), 1, 3, 'Batidora')", pallet, code, n)

        Using boxes As New Dialogs
            TransferToSydarexStock("Exportar PDF")
            Assert.Contains(boxes.Shown, Function(t) t.Contains("There is no row at position 0"))
        End Using

        Assert.Equal("2|3", Sql("SELECT CONCAT(SUM(IF(location_id = 413, quantity, 0)), '|', SUM(IF(location_id = 4, quantity, 0))) FROM product_location WHERE product_id = @p0", n))
        Assert.Equal("413|4|Transferido Correctamente|1", Sql("SELECT CONCAT(d.source_location_id, '|', d.destination_location_id, '|', d.transfer_status, '|', h.pallet_status_id) FROM pallet_detail d JOIN pallet_header h ON h.id = d.id_pallet_header WHERE h.id = @p0 AND d.codebar = @p1", pallet, code))
    End Sub

    ' A pallet whose one line has no stock at the returns locations keeps its status; the line keeps why.
    <Fact>
    Public Sub PalletWhoseLineHasNoStockStaysOpen()
        Dim code As String = NewProduct(n, 1)
        Dim pallet As String = NewPallet()
        Sql("INSERT INTO pallet_detail (id_pallet_header, codebar, sku, seller_sku, supplier_id, cantidad, product_name) VALUES (@p0, @p1, @p2, CONCAT('S-', @p2), 1, 3, 'Batidora')", pallet, code, n)

        Using New Dialogs
            TransferToSydarexStock()
        End Using

        Assert.Equal("El producto" & n & "No cuenta con stock en Sydarex Garantias, ni CTI Garantias|1", Sql("SELECT CONCAT(d.transfer_status, '|', h.pallet_status_id) FROM pallet_detail d JOIN pallet_header h ON h.id = d.id_pallet_header WHERE h.id = @p0", pallet))
    End Sub

    ' Control de PIAS y PIRAS: a cancelled order's scan lists its lines; Guardar saves them as a
    ' cancelled pallet (type 3) of the chosen warehouse, each line with its product's supplier, and
    ' the pallet's PDF holds every line.
    <Fact>
    Public Sub CancelledOrderIsSavedAsAPalletWithItsPdf()
        Dim code As String = NewProduct(n, 1)
        Dim code2 As String = NewProduct(n + 1, 2)
        Sql("INSERT INTO sale_order_header (sale_order_id, customer_id, user_id, reference_order_number, tracking_number, shipping_status) VALUES (@p0, 27, 1, CONCAT('R-', @p0), CONCAT('CX', @p0), 'cancelled')", n)
        Sql("INSERT INTO sale_order_detail (sale_order_id, product_id, quantity, sale_order_status_id) VALUES (@p0, @p0, 2, 5), (@p0, @p0 + 1, 1, 5)", n)

        Dim form As New Global.MerchantUltimate.WareHouseControlCancelados
        form.UserId = "1"
        form.UserName = "admin@merchant.mx"
        form.ds_userinfo = UserInfo
        ' The guide scanned, warehouse 34 and user 187 chosen, and Guardar.
        Dim scanAndSave = Sub()
                              form.TrackingNumberTXT.Text = "CX" & n
                              Raise(form, "TrackingNumberTXT_KeyPress", form, New KeyPressEventArgs(ChrW(Keys.Return)))
                              form.WarehouseIdCB.SelectedValue = 34
                              form.cmbUsers.SelectedValue = 187
                              Raise(form, "BtnGuardarPallet_Click", form, EventArgs.Empty)
                          End Sub
        Using boxes As New Dialogs
            form.Show()
            scanAndSave()
            Assert.Contains(boxes.Shown, Function(t) t.Contains("La información se guardo correctammente."))
        End Using
        Dim id As String = Sql("SELECT id FROM pallet_header WHERE batch = @p0", form.batch)
        Assert.Equal("3|1|187|34", Sql("SELECT CONCAT_WS('|', id_pallet_type, user_id_entrega, user_id_recibe, warehouse_id) FROM pallet_header WHERE id = @p0", id))
        Assert.Equal(code & "|" & n & "|S-" & n & "|1|2|Batidora;" & code2 & "|" & (n + 1) & "|S-" & (n + 1) & "|2|1|Batidora", Sql("SELECT GROUP_CONCAT(CONCAT_WS('|', codebar, sku, seller_sku, supplier_id, cantidad, product_name) ORDER BY id SEPARATOR ';') FROM pallet_detail WHERE id_pallet_header = @p0", id))
        Dim pdf As String = iTextSharp.text.pdf.parser.PdfTextExtractor.GetTextFromPage(New iTextSharp.text.pdf.PdfReader("C:\MerchantExport\CANCELADOS_" & form.batch & ".pdf"), 1, New iTextSharp.text.pdf.parser.SimpleTextExtractionStrategy())
        Assert.Contains(code2, pdf)
        ' The batch is a random five-digit number followed by the date; Limpiar starts a new one,
        ' under which the next order is saved.
        Assert.Matches("^\d{5}" & Today.ToString("yyyyMMdd") & "$", form.batch)
        Using boxes As New Dialogs
            Raise(form, "lnkLimpiar_Click", form, EventArgs.Empty)
            scanAndSave()
            Assert.Contains(boxes.Shown, Function(t) t.Contains("La información se guardo correctammente."))
        End Using
        Assert.NotEqual(id, Sql("SELECT id FROM pallet_header WHERE batch = @p0", form.batch))
        form.Close()
    End Sub

    ' Cancelaciones (WarehouseCanceledOrdersvb): a cancelled order's kit line is listed as its
    ' components and its other line as it is; a second scan of the guide adds nothing; the button
    ' saves the lines once as a cancelled pallet and empties the list.
    <Fact>
    Public Sub CancelledGuideIsListedOnceWithItsKitAndSavedAsAPallet()
        NewProduct(n, 1)
        NewProduct(n + 1, 1)
        NewProduct(n + 2, 2)
        Sql("UPDATE product SET is_kit = 1 WHERE product_id = @p0", n)
        Sql("INSERT INTO product_kit (product_id, kit_product_id, quantity) VALUES (@p0, @p0 + 1, 3)", n)
        Sql("INSERT INTO sale_order_header (sale_order_id, customer_id, user_id, reference_order_number, tracking_number, shipping_status) VALUES (@p0, 27, 1, CONCAT('R-', @p0), CONCAT('CX', @p0), 'cancelled')", n)
        Sql("INSERT INTO sale_order_detail (sale_order_id, product_id, quantity, sale_order_status_id) VALUES (@p0, @p0, 2, 5), (@p0, @p0 + 2, 1, 5)", n)

        Dim form As New Global.MerchantUltimate.WarehouseCanceledOrdersvb
        Using boxes As New Dialogs
            form.Show()
            For scans As Integer = 1 To 2
                form.TrackingNumberTXT.Text = "CX" & n
                Raise(form, "TrackingNumberTXT_KeyPress", form, New KeyPressEventArgs(ChrW(Keys.Return)))
            Next
            Assert.Equal("Guia Duplicada", form.ErrorLbl.Text)
            Raise(form, "Button1_Click", form, EventArgs.Empty)
            Assert.Equal(0, form.DataGridView1.Rows.Count)
            Dim id As String = boxes.Shown.Single(Function(t) t.StartsWith("Pallet de Cancelacion: ")).Substring(23)
            Assert.Equal((n + 1) & "|6;" & (n + 2) & "|1", Sql("SELECT GROUP_CONCAT(CONCAT_WS('|', sku, cantidad) ORDER BY id SEPARATOR ';') FROM pallet_detail WHERE id_pallet_header = @p0", id))
        End Using
        form.Close()
    End Sub

    ' Listado de pallets, Almacén: the list offers the warehouses; a pallet is found under its own
    ' warehouse and not under another.
    <Fact>
    Public Sub PalletListFindsAPalletUnderItsWarehouseOnly()
        Sql("INSERT INTO pallet_header (id_pallet_type, batch, fecha_recepcion, user_id_entrega, user_id_recibe, warehouse_id) VALUES (3, CONCAT('W', @p0), NOW(), 1, 187, 11)", n)
        Dim list As New Global.MerchantUltimate.WarehouseListPalletsCancelled
        list.UserId = "1"
        list.UserName = "admin@merchant.mx"
        list.ds_userinfo = UserInfo
        Using boxes As New Dialogs
            list.Show()
            list.chb_FilterByAll.Checked = False
            list.chb_FilterByDate.Checked = False
            list.SearchTxt.Text = "W" & n
            list.WarehouseIdCB.SelectedValue = 11
            Assert.Equal("Sydarex", list.WarehouseIdCB.Text)
            list.BtnBuscarPallets.PerformClick()
            Assert.Equal("W" & n & "|Sydarex", list.dtPallets.Rows(0)("#Pallet") & "|" & list.dtPallets.Rows(0)("Almacen"))
            list.WarehouseIdCB.SelectedValue = 34
            list.BtnBuscarPallets.PerformClick()
            Assert.Equal(0, list.dtPallets.Rows.Count)
        End Using
        list.Close()
    End Sub

    ' Búsqueda masiva: codes found by barcode or seller SKU are listed, the others named.
    <Fact>
    Public Sub MassSearchListsFoundCodesAndNamesTheMissing()
        Dim code As String = NewProduct(n, 1)
        NewProduct(n + 1, 1)
        Dim form As New Global.MerchantBLLWinForm.FormBusquedaMasiva(UserInfo)
        form.ds_userinfo = UserInfo
        form.Show()
        Field(Of TextBox)(form, "txtCodigos").Lines = {code, " S-" & (n + 1), "NO" & n}
        Field(Of Button)(form, "btnBuscar").PerformClick()
        Assert.Equal({n, n + 1}, Field(Of DataGridView)(form, "dgvResultado").Rows.Cast(Of DataGridViewRow)().Select(Function(r) CInt(r.Cells("product_id").Value)).OrderBy(Function(x) x).ToArray())
        Assert.Equal("NO" & n, Field(Of TextBox)(form, "txtNoEncontrados").Text.Trim())
        form.Close()
    End Sub

    ' Generador de códigos de barras: the sheet is written as a PDF and printed on the user's printer1.
    <Fact>
    Public Sub BarcodeSheetIsWrittenAndPrinted()
        Dim form As New Global.MerchantBLLWinForm.GeneradorCodigoBarras
        form.ds_userinfo = UserInfo
        form.Show()
        Field(Of TextBox)(form, "txtCodigo").Text = "CB" & n
        Field(Of NumericUpDown)(form, "numCopias").Value = 4
        RaiseAndOpen(form, "btnGenerar_Click")
        Assert.StartsWith("%PDF", IO.File.ReadAllText("C:\MerchantExport\barcodes\CodigoBarras_CB" & n & ".pdf").Substring(0, 4))

        Dim printDir As String = If(Environment.GetEnvironmentVariable("MERCHANT_PRINT_DIR"), IO.Path.Combine(Environment.CurrentDirectory, "print"))
        Raise(form, "btnImprimir_Click", form, EventArgs.Empty)
        Assert.Single(IO.Directory.GetFiles(printDir, "ZEBRA_*_CodigoBarras_CB" & n & ".pdf"))
        form.Close()
    End Sub

    ' Listado de devoluciones finds a registered return by its tracking number; Recepción de
    ' paquetes receives it once (status 2, one track row), the second scan is refused.
    <Fact>
    Public Sub ReturnIsListedAndReceivedOnce()
        Dim guia As String = "G" & n
        Sql("INSERT INTO `return` (product_id, seller_sku, reference_order_number, channel_id, tracking_number, carrier_id, current_status, reason_id, quantity, user_id) VALUES (1001, 'LIC-001', CONCAT('R-', @p0), 1, @p1, 47, 1, 1, 1, 1)", n, guia)

        Dim list As New Global.MerchantBLLWinForm.ListadoDevoluciones
        list.User_ID = "1"
        list.Show()
        Field(Of TextBox)(list, "txtBuscar").Text = guia
        Raise(list, "btnBuscar_Click", list, EventArgs.Empty)
        Assert.Equal("R-" & n & "|Registrada|AMPM", String.Join("|", list.dtDevoluciones.Rows.Cast(Of DataRow)().Select(Function(r) r("reference_order_number") & "|" & r("return_status_name") & "|" & r("carrier_name"))))

        Dim reception As New Global.MerchantBLLWinForm.RetunrsReception
        reception.User_ID = "1"
        Using boxes As New Dialogs
            reception.Show()
            Scan(reception, "txtGuia", "txtGuia_KeyPress", guia)
            Assert.Empty(boxes.Shown)
            Scan(reception, "txtGuia", "txtGuia_KeyPress", guia)
            Application.DoEvents()
            Assert.Contains(boxes.Shown, Function(t) t.Contains("No hay devoluciones por recibir con la guía " & guia))
        End Using
        Assert.Equal({"Recibida", "Ya recibida"}, reception.dtRecibidas.Rows.Cast(Of DataRow)().Select(Function(r) r("Resultado").ToString()).ToArray())
        Assert.Equal("2|1|1", Sql("SELECT CONCAT(r.current_status, '|', r.date_received IS NOT NULL, '|', COUNT(t.id)) FROM `return` r JOIN return_track t ON t.return_id = r.id_return AND t.status_id = 2 WHERE r.tracking_number = @p0", guia))
        reception.Close()

        Raise(list, "btnBuscar_Click", list, EventArgs.Empty)
        Assert.Equal("Recibida", list.dtDevoluciones.Rows(0)("return_status_name"))
        list.Close()
    End Sub

    ' Busqueda de devoluciones: a scanned FedEx barcode (34 characters, the tracking number from
    ' the 23rd) finds the order; a double-click on its empty #DevID creates the return with FedEx
    ' as its carrier.
    <Fact>
    Public Sub ReturnFromAFedexScanGetsFedexAsCarrier()
        Dim guia As String = "81" & n & "0"
        Sql("INSERT INTO sale_order_header (sale_order_id, customer_id, user_id, reference_order_number, tracking_number) VALUES (@p0, 27, 1, CONCAT('D-', @p0), @p1)", n, guia)
        Sql("INSERT INTO sale_order_detail (sale_order_id, product_id, quantity) VALUES (@p0, 1001, 1)", n)
        Dim search As New Global.MerchantUltimate.ReturnSearchbyTrackingNumber
        search.Show()
        search.TrackingNumberTxt.Text = New String("0"c, 22) & guia
        search.Button1.PerformClick()
        Using New Dialogs("Yes", "OK")
            Raise(search, "DataGridView1_CellDoubleClick", search.DataGridView1, New DataGridViewCellEventArgs(7, 0))
        End Using
        Assert.Equal("1|FEDEX", Sql("SELECT CONCAT(r.carrier_id, '|', d.carrierName_return) FROM `return` r JOIN return_header h ON h.sale_order_id = @p0 JOIN return_detail d ON d.id_return = h.id_return WHERE r.reference_order_number = CONCAT('D-', @p0)", n))
        Forms.ReturnsForm.Close()
        search.Close()
    End Sub

    ' A warranty label uploaded on the order's Garantia tab (BtnGuiasGarantia: the PDF, its tracking
    ' number, the carrier) is stored as the PDF file is, byte for byte.
    <Fact>
    Public Sub WarrantyLabelIsStoredAsItsPdf()
        Sql("INSERT INTO sale_order_header (sale_order_id, customer_id, user_id, reference_order_number) VALUES (@p0, 27, 1, CONCAT('G-', @p0))", n)
        Sql("INSERT INTO sale_order_detail (sale_order_id, product_id, quantity) VALUES (@p0, 1001, 1)", n)
        Sql("INSERT INTO sale_order_warranty (sale_order_id, warranty_type_id, comments, user_id) VALUES (@p0, 1, 'Llego roto', 1)", n)
        Forms.SaleOrderDetailForm = Nothing
        Dim order = Forms.SaleOrderDetailForm
        order.SaleOrderIdTxt.Text = n
        order.ProductIdTXT.Text = 1001
        order.ReferenceOrderTxt.Text = "G-" & n
        Dim pdf As String = IO.Path.Combine(IO.Path.GetTempPath(), "GT" & n & ".pdf")
        IO.File.WriteAllText(pdf, "%PDF-1.4 guia de garantia")
        UploadLabel(order, order.TabPage4, order.BtnGuiasGarantia, pdf, "GT" & n)
        Assert.Equal(Convert.ToBase64String(IO.File.ReadAllBytes(pdf)), Sql("SELECT tracking_base64 FROM sale_order_tracking_number WHERE sale_order_id = @p0 AND label_type = 3", n))
    End Sub

    ' The order's tab uploads the PDF with the tracking number answered, the carrier list
    ' (WarehouseCancelationList) picking carrier 1, and says the document was loaded.
    Private Shared Sub UploadLabel(order As Global.MerchantUltimate.SaleOrderDetailForm, tab As TabPage, button As Telerik.WinControls.UI.RadButton, pdf As String, tracking As String)
        Dim carrier As New Timer With {.Interval = 100, .Enabled = True}
        AddHandler carrier.Tick, Sub()
                                     For Each f In Application.OpenForms.OfType(Of Global.MerchantUltimate.WarehouseCancelationList)().ToList()
                                         f.ListBox1.SelectedValue = 1
                                         f.Button1.PerformClick()
                                     Next
                                 End Sub
        Using boxes As New Dialogs With {.FileName = pdf, .Answer = tracking}
            order.Show()
            order.MainTab.SelectedTab = tab
            button.PerformClick()
            Assert.Contains("Se cargo correctamente documento.", boxes.Shown)
        End Using
        carrier.Dispose()
        order.Close()
    End Sub

    ' A return label uploaded on the order's Guia Retorno tab (btnGuiasRetorno: the PDF, its tracking
    ' number, the carrier) is listed by Sincronizar devoluciones, which creates its return; the order,
    ' having a return, is no longer listed. Recepción de paquete (return_header) receives it once.
    <Fact>
    Public Sub SyncedReturnIsCreatedAndReceivedOnce()
        Sql("INSERT INTO sale_order_header (sale_order_id, customer_id, user_id, reference_order_number) VALUES (@p0, 27, 1, CONCAT('R-', @p0))", n)
        Sql("INSERT INTO sale_order_detail (sale_order_id, product_id, quantity) VALUES (@p0, 1001, 2)", n)
        Forms.SaleOrderDetailForm = Nothing
        Dim order = Forms.SaleOrderDetailForm
        order.SaleOrderIdTxt.Text = n
        order.ReferenceOrderTxt.Text = "R-" & n
        Dim pdf As String = IO.Path.Combine(IO.Path.GetTempPath(), "RT" & n & ".pdf")
        IO.File.WriteAllText(pdf, "%PDF-1.4 guia de retorno")
        UploadLabel(order, order.TabPage5, order.btnGuiasRetorno, pdf, "RT" & n)

        Dim sync As New Global.MerchantBLLWinForm.ReturnsSync
        sync.User_ID = "1"
        Using boxes As New Dialogs
            sync.Show()
            Raise(sync, "btnBuscar_Click", sync, EventArgs.Empty)
            Assert.Contains("RT" & n, sync.dtPendientes.Rows.Cast(Of DataRow)().Select(Function(r) r("return_tracking_number").ToString()))
            Raise(sync, "btnSincronizar_Click", sync, EventArgs.Empty)
            Assert.Contains(boxes.Shown, Function(t) t.Contains("devoluciones sincronizadas."))
        End Using
        Assert.DoesNotContain("RT" & n, sync.dtPendientes.Rows.Cast(Of DataRow)().Select(Function(r) r("return_tracking_number").ToString()))
        Assert.Equal("1|1001|2|1", Sql("SELECT CONCAT(h.status_id, '|', d.product_id, '|', d.quantity, '|', t.status_id) FROM return_header h JOIN return_detail d ON d.id_return = h.id_return JOIN return_tracking t ON t.id_return = h.id_return WHERE h.sale_order_id = @p0 AND d.trackingNumber_return = CONCAT('RT', @p0)", n))
        sync.Close()

        Dim reception As New Global.MerchantBLLWinForm.RecepcionPaquete
        reception.User_ID = "1"
        Using boxes As New Dialogs
            reception.Show()
            Scan(reception, "txtGuia", "txtGuia_KeyPress", "RT" & n)
            Scan(reception, "txtGuia", "txtGuia_KeyPress", "RT" & n)
            Application.DoEvents()
            Assert.Contains(boxes.Shown, Function(t) t.Contains("No hay devoluciones por recibir con la guía RT" & n))
        End Using
        Assert.Equal({"Recibida", "Ya recibida"}, reception.dtRecibidas.Rows.Cast(Of DataRow)().Select(Function(r) r("Resultado").ToString()).ToArray())
        Assert.Equal("2|1,2", Sql("SELECT CONCAT(h.status_id, '|', GROUP_CONCAT(t.status_id ORDER BY t.id)) FROM return_header h JOIN return_tracking t ON t.id_return = h.id_return WHERE h.sale_order_id = @p0 GROUP BY h.id_return", n))
        reception.Close()
    End Sub

    ' Conciliación de facturación, only differences: the order invoiced in full is left out; the
    ' other shows sold minus its active invoices (a cancelled one does not count).
    <Fact>
    Public Sub BillingReconciliationShowsTheDifference()
        For Each so As Integer In {n, n + 1}
            Sql("INSERT INTO sale_order_header (sale_order_id, customer_id, user_id, reference_order_number) VALUES (@p0, 27, 1, CONCAT('R-', @p0))", so)
        Next
        Sql("INSERT INTO sale_order_detail (sale_order_id, product_id, quantity, unit_price_tax_inc) VALUES (@p0, 1001, 2, 116), (@p0 + 1, 1002, 1, 500)", n)
        Sql("INSERT INTO listo_request (sale_order_id, invoice_total, serie, folio, status) VALUES (@p0, 232, 'A', '1', 1), (@p0 + 1, 300, 'A', '2', 1), (@p0 + 1, 200, 'A', '3', 0)", n)

        Dim form As New Global.MerchantBLLWinForm.ConciliacionFacturacion
        form.Show()
        Field(Of CheckBox)(form, "chkDiferencias").Checked = True
        Raise(form, "btnBuscar_Click", form, EventArgs.Empty)
        Dim mine = form.dtConciliacion.Rows.Cast(Of DataRow)().Where(Function(r) CInt(r("sale_order_id")) >= n AndAlso CInt(r("sale_order_id")) <= n + 1).ToList()
        Assert.Equal((n + 1) & "|500.00|300.00|A2|200.00", String.Join(";", mine.Select(Function(r) String.Join("|", r("sale_order_id"), CDec(r("total_venta")).ToString("0.00"), CDec(r("total_facturado")).ToString("0.00"), r("facturas"), CDec(r("diferencia")).ToString("0.00")))))
        form.Close()
    End Sub

End Class
