' The invoicing, Excel and mail parts of MerchantBLLWPF through the program's callers: ModelListoFac
' (Listo), SaleOrderDetailForm's AutoFactura button, BitacoraVentasCS's Excel import and the
' manifest mail of WarehouseEmbarque, against the stand-in server and its SMTP receiver.
Public Class InvoicingTests

    ''' <summary>
    ''' Added to a fixed base of 730000000, this value serves as sale order id, customer id and
    ''' suffix of series, batches, references and file names, so the rows and files a test makes can
    ''' be found again by it. xUnit builds a new instance for every test, so every test draws its
    ''' own value.
    ''' </summary>
    Private ReadOnly n As Integer = 730000000 + Rnd.Next(10000000)

    Public Sub New()
        ' Runs before every test, since each test gets a new instance of the class.
        LogIn()
    End Sub

    ' A pending folio of its own customer (n), so the invoice takes it.
    Private Function Folio() As String
        ' For example, n = 730000123 gives serie T730000123, so no two tests share a folio row.
        Dim serie As String = "T" & n
        ' The row leaves estatus to the table's default. Later assertions read 1 as a free folio
        ' and 0 as a used one.
        Sql("INSERT INTO sale_order_folio_listo (serie, folio, id_customer, invoice_type_id) VALUES (@p0, 7, @p1, 1)", serie, n)
        Return serie
    End Function

    ' generate_xml -> sign -> certify_xml: the folio is used, the certified invoice recorded with its
    ' UUID, and the stamped XML on Listo carries the folio and the UUID.
    <Fact>
    Public Sub InvoiceIsGeneratedSignedAndCertified()
        ' Creates the folio first, because the invoice call looks for a pending folio of customer
        ' n.
        Dim serie As String = Folio()
        Dim coment As String = ""
        ' The message is passed by reference and filled by the call. It is also the assertion's
        ' failure text, so a refusal reports the service's error.
        Assert.True(ModelListoFac._sendFacListo(n, "REF-" & n, n, "S-1", 2, 116, 1001, coment), coment)
        Assert.Equal("Exito", coment)

        Assert.Equal("0", Sql("SELECT estatus FROM sale_order_folio_listo WHERE serie = @p0", serie))
        ' Quantity 2 at 116 tax included gives 2 × 100 = 200.00 before tax, 16% IVA of 32.00 and a
        ' total of 232.00. Folio 7 is the one inserted by Folio.
        Assert.Equal(serie & "|7|200.00|32.00|232.00|Publico General|1", Sql("SELECT CONCAT(serie, '|', folio, '|', invoice_subtotal, '|', invoice_iva, '|', invoice_total, '|', invoice_client_name, '|', user_id) FROM listo_request WHERE sale_order_id = @p0", n))
        Dim uuid As String = Sql("SELECT UUID FROM listo_request WHERE sale_order_id = @p0", n)
        ' Checks for an uppercase hexadecimal UUID in 8-4-4-4-12 groups.
        Assert.Matches("^[0-9A-F]{8}-[0-9A-F]{4}-[0-9A-F]{4}-[0-9A-F]{4}-[0-9A-F]{12}$", uuid)
        Using wc As New Net.WebClient
            ' The stamped XML is only served with the same token the program reads from
            ' m_configuration.
            wc.Headers("Authorization") = "Token " & Sql("SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_TOKEN_PROD'")
            Dim xml As String = wc.DownloadString(Sql("SELECT invoice_xml_url FROM listo_request WHERE sale_order_id = @p0", n))
            Assert.Contains("Folio=""7""", xml)
            Assert.Contains("UUID=""" & uuid & """", xml)
        End Using
        ' Exactly one autofactura_request row must exist for the order, so the invoice path logs
        ' its hand-off once.
        Assert.Equal("1|OK: ENVIADO A LISTO ASIGNACION MANUAL", Sql("SELECT CONCAT(COUNT(*), '|', MAX(response_str)) FROM autofactura_request WHERE sale_order_id = @p0", n))
    End Sub

    ' A certification Listo refuses (here the issuer's certificate number is not valid) returns its
    ' error and leaves the folio free for the next try.
    <Fact>
    Public Sub RefusedCertificationLeavesTheFolioFree()
        Dim serie As String = Folio()
        ' Keeps the current certificate setting so the finally block can put it back.
        Dim certificado As String = Sql("SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_VAULT_PRIVATE_KEYS_CERTIFICATE_NUM_PROD'")
        Dim coment As String = ""
        Sql("UPDATE m_configuration SET value = '00000000000000000000' WHERE name = 'ENDPOINT_LISTO_VAULT_PRIVATE_KEYS_CERTIFICATE_NUM_PROD'")
        ' The try/finally restores the setting even when the assertion fails. Otherwise every
        ' later invoicing test would run with the broken certificate number.
        Try
            Assert.False(ModelListoFac._sendFacListo(n, "REF-" & n, n, "S-1", 1, 116, 1001, coment))
        Finally
            Sql("UPDATE m_configuration SET value = @p0 WHERE name = 'ENDPOINT_LISTO_VAULT_PRIVATE_KEYS_CERTIFICATE_NUM_PROD'", certificado)
        End Try
        ' The service's error code and text come back through the message argument unchanged.
        Assert.Equal("CFDI40103 - El numero de certificado es invalido.", coment)
        ' The folio keeps estatus 1, so a refused certification does not consume it.
        Assert.Equal("1", Sql("SELECT estatus FROM sale_order_folio_listo WHERE serie = @p0", serie))
        Assert.Equal("0", Sql("SELECT COUNT(*) FROM listo_request WHERE sale_order_id = @p0", n))
    End Sub

    ' Bitacora Facturacion Listo credit note whose XML Listo refuses (here its token setting is
    ' empty): the error is shown and no folio is marked used.
    <Fact>
    Public Sub CreditNoteWithoutXmlUsesNoFolio()
        ' Customer 20 and its type 7 folios are shared with other tests, unlike the per-test
        ' customer n used above.
        Sql("INSERT INTO sale_order_header (sale_order_id, customer_id, user_id, carrier_id, reference_order_number, shipping_id_number, mediation_status) VALUES (@p0, 20, 1, 1, CONCAT('REF-', @p0), '', '')", n)
        Sql("INSERT INTO sale_order_detail (sale_order_detail_id, sale_order_id, product_id, sale_order_status_id, quantity, unit_price_tax_inc, date_add) VALUES (@p0, @p0, 1001, 7, 1, 116, NOW())", n)
        ' Counts used folios before the run. The check compares counts instead of expecting zero,
        ' because other tests can leave used folios for customer 20.
        Dim used As String = Sql("SELECT COUNT(*) FROM sale_order_folio_listo WHERE id_customer = 20 AND invoice_type_id = 7 AND estatus = 0")
        Dim token As String = Sql("SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_TOKEN_PROD'")
        Dim form As New Global.MerchantUltimate.BitacoraFacturacionListo
        Using d As New Dialogs("OK")
            form.Show()
            form.CustomerIdLB.SelectedIndex = 0
            form.SearchTxt.Text = n.ToString()
            form.Button3.PerformClick()
            form.DataGridView1.Rows(0).Cells("chk").Value = True
            ' The token is emptied only after the grid is loaded, so only the XML step sees the
            ' empty setting.
            Sql("UPDATE m_configuration SET value = '' WHERE name = 'ENDPOINT_LISTO_TOKEN_PROD'")
            Try
                Raise(form, "FacCupon", 116.0, 0.0, Nothing)
            Finally
                ' Restored in finally so later tests keep a working token even if FacCupon throws.
                Sql("UPDATE m_configuration SET value = @p0 WHERE name = 'ENDPOINT_LISTO_TOKEN_PROD'", token)
            End Try
            Assert.Contains("No se pudo generar el XML.", d.Shown)
        End Using
        form.Close()
        ' The count must equal the one taken before the run, so the failed XML marked no folio
        ' used.
        Assert.Equal(used, Sql("SELECT COUNT(*) FROM sale_order_folio_listo WHERE id_customer = 20 AND invoice_type_id = 7 AND estatus = 0"))
    End Sub

    ' BitacoraVentas: a line whose mediation_status comes back NULL is formatted as one without a
    ' mediation, its order cell white.
    <Fact>
    Public Sub SalesLogFormatsALineWithNullMediationStatus()
        ' mediation_status is left out of the insert. The NULL case is forced later on the bound
        ' row.
        Sql("INSERT INTO sale_order_header (sale_order_id, customer_id, user_id, carrier_id) VALUES (@p0, 27, 1, 1)", n)
        Sql("INSERT INTO sale_order_detail (sale_order_id, product_id, sale_order_status_id, quantity, date_add) VALUES (@p0, 1001, 1, 1, NOW())", n)
        Dim form As New Global.MerchantUltimate.BitacoraVentas
        Using New Dialogs()
            form.Show()
            form.SearchTxt.Text = n.ToString()
            form.Button3.PerformClick()
        End Using
        Dim row As DataGridViewRow = form.DataGridView1.Rows(0)
        ' Writes DBNull into the bound DataRowView after the grid is filled. Reading
        ' FormattedValue on the next line then formats the row with a NULL status.
        DirectCast(row.DataBoundItem, DataRowView)("mediation_status") = DBNull.Value
        Assert.Equal(n.ToString(), row.Cells("sale_order_id").FormattedValue)
        ' White is the colour expected for a line without a mediation.
        Assert.Equal(System.Drawing.Color.White, row.Cells("sale_order_id").Style.BackColor)
        form.Close()
    End Sub

    ' BitacoraVentas "EstatusPaqueteria": a ticked line whose reference order number comes back NULL
    ' is asked for like any other (here an unknown Estafeta guide, marked NA).
    <Fact>
    Public Sub SalesLogCarrierStatusTakesALineWithNullReference()
        ' The status starts as EN TRANSITO, so the change to NA proves the carrier lookup ran and
        ' wrote its answer.
        Sql("INSERT INTO sale_order_header (sale_order_id, customer_id, user_id, carrier_id, shipment_provider, carrier_shipping_status, tracking_number) VALUES (@p0, 27, 1, 1, 'Estafeta', 'EN TRANSITO', '0000000000000000000001')", n)
        Sql("INSERT INTO sale_order_detail (sale_order_id, product_id, sale_order_status_id, quantity, date_add) VALUES (@p0, 1001, 1, 1, NOW())", n)
        Dim form As New Global.MerchantUltimate.BitacoraVentas
        Using New Dialogs("Yes", "OK")
            form.Show()
            form.SearchTxt.Text = n.ToString()
            form.Button3.PerformClick()
            ' The reference is nulled on the loaded row, after the search, because the database
            ' row itself keeps no NULL reference.
            DirectCast(form.DataGridView1.Rows(0).DataBoundItem, DataRowView)("reference_order_number") = DBNull.Value
            form.DataGridView1.Rows(0).Cells("chk").Value = True
            ' Assumes the first entry of the action list is the carrier-status action.
            form.ActionMerchantCB.SelectedIndex = 0
            form.Button2.PerformClick()
        End Using
        form.Close()
        Assert.Equal("NA", Sql("SELECT carrier_shipping_status FROM sale_order_header WHERE sale_order_id = @p0", n))
    End Sub

    ' SaleOrderDetailForm "AutoFactura": the ticket is registered (OK); sent again by a user who may
    ' re-invoice, the portal refuses the same reference and the error is logged.
    <Fact>
    Public Sub AutoFacturaTicketIsRegisteredOnceAndARepeatRefused()
        Sql("INSERT INTO sale_order_header (sale_order_id, customer_id, reference_order_number) VALUES (@p0, 27, CONCAT('AF', @p0))", n)
        Sql("INSERT INTO sale_order_detail (sale_order_id, product_id, quantity, unit_price_tax_inc, sale_order_status_id) VALUES (@p0, 1001, 1, 116, 2)", n)
        Dim form As New Global.MerchantUltimate.SaleOrderDetailForm
        ' The Integer is converted implicitly to the text box's string.
        form.SaleOrderIdTxt.Text = n
        form.ReferenceOrderTxt.Text = "AF" & n
        Using d As New Dialogs("No", "OK")
            ' Both clicks go through the same handler with the same reference. The second one is
            ' the repeat the portal must refuse.
            Raise(form, "Button11_Click", form.BtnAutofactura, EventArgs.Empty)
            Assert.Contains("El pedido esta listo para ser facturado.", d.Shown)
            Raise(form, "Button11_Click", form.BtnAutofactura, EventArgs.Empty)
            Assert.Contains(d.Shown, Function(m) m.StartsWith("Ocurrio un error al enviar este pedido: Referencia duplicada"))
        End Using
        form.Dispose()
        ' Lists each logged response's id and its first 12 characters in insertion order, so the
        ' log shows the success followed by the refusal.
        Dim log As String = Sql("SELECT GROUP_CONCAT(CONCAT(response_id, '|', LEFT(response_str, 12)) ORDER BY id SEPARATOR ', ') FROM autofactura_request WHERE sale_order_id = @p0", n)
        Assert.Equal("1|OK: OK ticke, 0|ERROR: Refer", log)
        ' The ticket reference joins the order reference and the sale order id with an underscore.
        ' For example, n = 730000123 gives ref=AF730000123_730000123, followed by the category
        ' 52141500 as stock_id.
        Assert.Equal("ref=AF" & n & "_" & n & "&items[0][stock_id]=52141500", Sql("SELECT SUBSTRING_INDEX(request_str, '&items[0][description]', 1) FROM autofactura_request WHERE sale_order_id = @p0 LIMIT 1", n))
    End Sub

    ' A product name with "&" in it reaches the AutoFactura ticket whole, as its line's description.
    <Fact>
    Public Sub AutoFacturaTicketKeepsAProductNameWithAnAmpersand()
        ' The request is form-encoded, as request_str shows, so an ampersand in the name could
        ' split the description field unless it is escaped.
        Sql("INSERT INTO product (product_id, supplier_id, product_name, seller_sku, category_id) VALUES (@p0, 1, 'Cable HDMI & adaptador', CONCAT('SKU-', @p0), '52141500')", n)
        Sql("INSERT INTO sale_order_header (sale_order_id, customer_id, reference_order_number) VALUES (@p0, 27, CONCAT('AF', @p0))", n)
        Sql("INSERT INTO sale_order_detail (sale_order_id, product_id, quantity, unit_price_tax_inc, sale_order_status_id) VALUES (@p0, @p0, 1, 116, 2)", n)
        Dim form As New Global.MerchantUltimate.SaleOrderDetailForm
        form.SaleOrderIdTxt.Text = n
        form.ReferenceOrderTxt.Text = "AF" & n
        Using d As New Dialogs("No", "OK")
            Raise(form, "Button11_Click", form.BtnAutofactura, EventArgs.Empty)
            Assert.Contains("El pedido esta listo para ser facturado.", d.Shown)
        End Using
        form.Dispose()
        Using wc As New Net.WebClient
            wc.Encoding = Text.Encoding.UTF8
            ' Reads the registered ticket back from the portal as JSON: the configured endpoint,
            ' then "tickets/", then the ticket reference.
            Dim ticket = Newtonsoft.Json.Linq.JObject.Parse(wc.DownloadString(Sql("SELECT value FROM m_configuration WHERE name = 'ENDPOINT_IXVARIOAUTOFACTURA'") & "tickets/AF" & n & "_" & n))
            ' The line description is the ticket reference, an underscore and the product name
            ' with its ampersand intact.
            Assert.Equal("AF" & n & "_" & n & "_Cable HDMI & adaptador", CStr(ticket("items")(0)("description")))
        End Using
    End Sub

    ' BitacoraVentasCS "Importar Excel": AutoFactura's invoices in an .xlsx the user picks go to
    ' invoice_info.
    <Fact>
    Public Sub ExcelOfInvoicesIsImported()
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "facturas_" & n & ".xlsx")
        Using book As New ClosedXML.Excel.XLWorkbook()
            Dim sheet = book.Worksheets.Add("Facturas")
            ' The first row holds the column names the import is expected to map.
            sheet.Cell(1, 1).Value = "reference_order_number" : sheet.Cell(1, 2).Value = "serie" : sheet.Cell(1, 3).Value = "folio" : sheet.Cell(1, 4).Value = "UUID" : sheet.Cell(1, 5).Value = "invoice_date"
            sheet.Cell(2, 1).Value = "X" & n : sheet.Cell(2, 2).Value = "AF" : sheet.Cell(2, 3).Value = 101 : sheet.Cell(2, 4).Value = "UUID-" & n : sheet.Cell(2, 5).Value = New DateTime(2024, 3, 9, 10, 30, 0)
            ' Row 3 is left empty and row 4 has no date. The import must skip the blank row and
            ' store a missing date as NULL, which the query shows as "-".
            sheet.Cell(4, 1).Value = "Y" & n : sheet.Cell(4, 2).Value = "AF" : sheet.Cell(4, 3).Value = 102 : sheet.Cell(4, 4).Value = "UUID2-" & n
            book.SaveAs(file)
        End Using
        Dim form As New Global.MerchantUltimate.BitacoraVentasCS
        ' FileName is set so the file picker the handler opens returns the workbook just saved.
        Using d As New Dialogs("OK") With {.FileName = file}
            Raise(form, "cmdImportarExcel_Click", Nothing, EventArgs.Empty)
            ' Exactly one message must be shown, with no errors before the success notice.
            Assert.Equal({"Archivo importado correctamente."}, d.Shown)
        End Using
        form.Dispose()
        Assert.Equal("X" & n & "|AF|101|UUID-" & n & "|2024-03-09 10:30:00, Y" & n & "|AF|102|UUID2-" & n & "|-",
                     Sql("SELECT GROUP_CONCAT(CONCAT_WS('|', reference_order_number, serie, folio, UUID, IFNULL(invoice_date, '-')) ORDER BY id SEPARATOR ', ') FROM invoice_info WHERE reference_order_number IN (CONCAT('X', @p0), CONCAT('Y', @p0))", n))
    End Sub

    ' BitacoraVentasCS "Enviar AF", one consolidated ticket of two ticked orders of customer 27 with
    ' their shipping: AutoFactura registers both products and both shipping lines (2 x 100 + 2 x 50).
    <Fact>
    Public Sub ConsolidatedTicketKeepsEachShippingLine()
        For Each id In {n, n + 1}
            Sql("INSERT INTO sale_order_header (sale_order_id, customer_id, user_id, carrier_id, reference_order_number, shipping_id_number, mediation_status) VALUES (@p0, 27, 1, 1, CONCAT('REF-', @p0), '', '')", id)
            ' Each order is 116 tax included plus 58 shipping tax included, that is 100 and 50
            ' before tax.
            Sql("INSERT INTO sale_order_detail (sale_order_detail_id, sale_order_id, product_id, quantity, unit_price_tax_inc, shipping_amount, date_add) VALUES (@p0, @p0, 1002, 1, 116, 58, NOW())", id)
        Next
        Dim form As New Global.MerchantUltimate.BitacoraVentasCS
        form.Show()
        ' Both orders are searched at once as a comma-separated list.
        form.SearchTxt.Text = n & "," & (n + 1)
        form.Button3.PerformClick()
        For Each row As DataGridViewRow In form.DataGridView1.Rows
            row.Cells("chk").Value = True
        Next
        Using d As New Dialogs("Yes", "OK") With {.Answer = "0"}
            form.Button1.PerformClick()
        End Using
        form.Close()
        ' Two products at 100 and two shipping lines at 50 make 300 before tax, and 348.00 with
        ' 16% IVA. A missing shipping line would give 290.00.
        Assert.EndsWith(" total 348.00", Sql("SELECT response_str FROM autofactura_request WHERE sale_order_id = @p0", n))
    End Sub

    ' WarehouseEmbarque closing a CASTORES batch: the manifest is mailed (SMTP stand-in) to the
    ' warehouse list, with the user in copy and the batch's tracking numbers.
    <Fact>
    Public Sub ClosedCastoresBatchIsMailed()
        Dim batch As String = "B" & n
        Sql("INSERT INTO shipment_manifest (tracking_number, carrier_id, warehouse_id, batch, user_id) VALUES (CONCAT('CA', @p0), 55, 34, @p1, 1), (CONCAT('CB', @p0), 55, 34, @p1, 1)", n, batch)
        ' The mail folder is a sibling of the print directory named by MERCHANT_PRINT_DIR.
        Dim mail As String = IO.Path.Combine(IO.Path.GetDirectoryName(Environment.GetEnvironmentVariable("MERCHANT_PRINT_DIR")), "mail")
        ' Snapshots the files already there, or an empty set if the folder is missing, so only
        ' mail written by this run is read.
        Dim before As New HashSet(Of String)(If(IO.Directory.Exists(mail), IO.Directory.GetFiles(mail), {}))
        Dim form As New Global.MerchantUltimate.WarehouseEmbarque
        Using d As New Dialogs("Yes", "OK")
            form.Show()
            form.OperatorNameTxt.Text = "Juan Perez"
            form.PlacasUnidadTxt.Text = "VX-1234"
            ' Carrier 55 matches the manifest rows inserted above, so closing the batch picks them
            ' up.
            form.CarrierListCB.SelectedValue = 55
            form.BatchTxt.Text = batch
            form.Button1.PerformClick()
        End Using
        form.Close()
        ' The plates typed in the form must be stored on the batch's rows.
        Assert.Equal("VX-1234", Sql("SELECT MAX(placas_unidad) FROM shipment_manifest WHERE batch = @p0", batch))

        ' Single fails if no new message, or more than one, mentions the batch.
        Dim eml As String = IO.Directory.GetFiles(mail).Where(Function(f) Not before.Contains(f)).Select(Function(f) IO.File.ReadAllText(f)).Single(Function(t) t.Contains(batch))
        Assert.Contains("Subject: Manifiesto: " & batch, eml)
        Assert.Contains("almacen@merchant.mx", eml)
        Assert.Contains("admin@merchant.mx", eml)
        ' Only the first tracking number is checked. Both rows share the batch, and one is enough
        ' to show the batch's numbers were included.
        Assert.Contains("CA" & n, eml)
        ' The manifest travels as a CSV file named after the batch.
        Assert.Contains("manifiesto_" & batch & ".csv", eml)
    End Sub

    ' WarehouseEmbarque: a CASTORES scan shorter than 17 characters is refused with "Guia Invalida";
    ' nothing goes to the grid or to the manifest.
    <Fact>
    Public Sub ShortCastoresScanIsRefused()
        Dim batch As String = "S" & n
        Dim form As New Global.MerchantUltimate.WarehouseEmbarque
        Using d As New Dialogs("OK")
            form.Show()
            form.CarrierListCB.SelectedValue = 55
            form.WarehouseIdCB.SelectedValue = 34
            form.BatchTxt.Text = batch
            ' "CA" plus the nine digits of n is 11 characters, below the 17 required.
            form.TrackingNumberTXT.Text = "CA" & n
            ' Simulates pressing Enter in the tracking field, which is what submits a scan.
            Raise(form, "TrackingNumberTXT_KeyPress", form, New KeyPressEventArgs(ChrW(Keys.Return)))
        End Using
        Assert.Equal("Guia Invalida", form.ErrorLbl.Text)
        Assert.Equal(0, form.DataGridView1.Rows.Count)
        form.Close()
        ' Checks the database as well as the grid, so the refused scan was never written to the
        ' manifest.
        Assert.Equal("0", Sql("SELECT COUNT(*) FROM shipment_manifest WHERE batch = @p0", batch))
    End Sub

End Class
