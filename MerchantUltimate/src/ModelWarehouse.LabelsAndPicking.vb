Partial Module ModelWarehouse

#Region "Guias"

    ''' <summary>
    ''' Writes a base64 PDF label to C:\MerchantExport\guias\&lt;order&gt;.pdf, stamps every page
    ''' with the order barcode (barcodes\bc_0&lt;order&gt;.jpg), SKU, SELLER_SKU and QTY as the
    ''' _download_*_BETA labels are stamped, and returns the stamped file as base64. That file is
    ''' what _printLabel_* prints afterwards. A label that cannot be modified stays as received;
    ''' text that is not base64 returns "0".
    ''' </summary>
    Public Function _base64converter(label_base64, sale_order_id, product_id, seller_sku, quantity, carrier_name, customer_id, reference_order_number) As String
        Dim folder_path As String = "C:\MerchantExport\guias"
        Dim label_pdf As String = folder_path & "\" & sale_order_id & ".pdf"
        If Not System.IO.Directory.Exists(folder_path) Then
            System.IO.Directory.CreateDirectory(folder_path)
        End If
        Try
            System.IO.File.WriteAllBytes(label_pdf, Convert.FromBase64String(label_base64))
        Catch ex As Exception
            Return "0"
        End Try

        _generateBarCode("0" & sale_order_id)
        Try
            Dim pdfDoc As PdfEdit.Pdf.PdfDocument = PdfEdit.Pdf.IO.PdfReader.Open(label_pdf, PdfEdit.Pdf.IO.PdfDocumentOpenMode.Modify)
            Dim font As New PdfEdit.Drawing.XFont("Arial", 8)
            For Each pagePDF As PdfEdit.Pdf.PdfPage In pdfDoc.Pages
                Dim gfx As PdfEdit.Drawing.XGraphics = PdfEdit.Drawing.XGraphics.FromPdfPage(pagePDF)
                ' The stamp sits 170 points from the right edge (at the left edge on narrow labels).
                Dim x As Integer = Math.Max(10, CInt(pagePDF.Width.Point) - 170)
                Dim image = PdfEdit.Drawing.XImage.FromFile("C:\MerchantExport\barcodes\bc_0" & sale_order_id & ".jpg")
                gfx.DrawImage(image, New Point(x, 10))
                image.Dispose()
                gfx.DrawString("SKU: " & product_id, font, PdfEdit.Drawing.XBrushes.Black, New Point(x, 62))
                gfx.DrawString("SELLER_SKU: " & seller_sku, font, PdfEdit.Drawing.XBrushes.Black, New Point(x, 72))
                gfx.DrawString("QTY: " & quantity, font, PdfEdit.Drawing.XBrushes.Black, New Point(x, 82))
                gfx.Dispose()
            Next
            pdfDoc.SetLicenseInfo("companyName", "licenseKey")
            pdfDoc.Save(label_pdf)
        Catch ex As Exception
            ' Same rule as _download_LNLabel_BETA: a label that cannot be stamped (e.g. protected by
            ' an owner password) is printed as it came.
        End Try
        Return Convert.ToBase64String(System.IO.File.ReadAllBytes(label_pdf))
    End Function

    ''' <summary>
    ''' ZPL counterpart of _base64converter: decodes a base64 ZPL label and adds the SKU, SELLER_SKU
    ''' and QTY fields at its foot (before the last ^XZ). Returns the ZPL text, ready for
    ''' RAWPOSPrinter, or "0" when the text is not base64.
    ''' </summary>
    Public Function _base64converterZPL(label_base64, sale_order_id, product_id, seller_sku, quantity, carrier_name, customer_id, reference_order_number) As String
        Dim zpl As String
        Try
            zpl = System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(label_base64))
        Catch ex As Exception
            Return "0"
        End Try
        Dim datos As String = "^FO30,1120^A0N,24,24^FDSKU: " & product_id & "   SO: " & sale_order_id & "^FS" &
                              "^FO30,1150^A0N,24,24^FDSELLER_SKU: " & seller_sku & "^FS" &
                              "^FO30,1180^A0N,24,24^FDQTY: " & quantity & "^FS"
        Dim fin As Integer = zpl.LastIndexOf("^XZ")
        If fin < 0 Then
            Return zpl & datos
        End If
        Return zpl.Insert(fin, datos)
    End Function

    ''' <summary>
    ''' Draws the Code 128 barcode of a text as C:\MerchantExport\barcodes\bc_&lt;text&gt;.jpg (the
    ''' image the pick tickets and label stamps load), with the text printed under the bars.
    ''' </summary>
    Sub _generateBarCode(ByVal code As Object)
        Dim barcode_path As String = "C:\MerchantExport\barcodes"
        If Not System.IO.Directory.Exists(barcode_path) Then
            System.IO.Directory.CreateDirectory(barcode_path)
        End If
        ' Bar and space widths in modules, alternating, starting with a bar.
        Dim barras() As Byte = iTextSharp.text.pdf.Barcode128.GetBarsCode128Raw(iTextSharp.text.pdf.Barcode128.GetRawText(CStr(code), False))
        Dim ancho As Integer = 20
        For Each b As Byte In barras
            ancho += b
        Next
        Using bmp As New Bitmap(ancho, 44)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.Clear(Color.White)
                Dim x As Integer = 10
                For i As Integer = 0 To barras.Length - 1
                    If i Mod 2 = 0 Then
                        g.FillRectangle(Brushes.Black, x, 2, barras(i), 30)
                    End If
                    x += barras(i)
                Next
                g.DrawString(CStr(code), New Font("Arial", 7), Brushes.Black, 10, 32)
            End Using
            Using archivo As New System.IO.FileStream(barcode_path & "\bc_" & code & ".jpg", System.IO.FileMode.Create)
                bmp.Save(archivo, System.Drawing.Imaging.ImageFormat.Jpeg)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' How many labels of a type (1 forward, 3 warranty) the order keeps in
    ''' sale_order_tracking_number; more than one is a multiguia.
    ''' </summary>
    Public Function _isMultiguia(sale_order_id, label_type) As Integer
        Dim cmd As New MySqlConnector.MySqlCommand
        cmd.CommandText = "SELECT COUNT(*) FROM sale_order_tracking_number WHERE sale_order_id = @sale_order_id AND label_type = @label_type AND IFNULL(tracking_base64, '') <> ''"
        cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        cmd.Parameters.AddWithValue("@label_type", label_type)
        Return CInt(_execScalar(cmd))
    End Function

    ''' <summary>
    ''' The newest stored label (base64) of the order for the type, or "0" when it has none. With
    ''' guardar True (the callers pass False) it is also written to guias\&lt;order&gt;.pdf.
    ''' </summary>
    Public Function _getTrackingNumberBase64(sale_order_id, label_type, guardar) As String
        Dim cmd As New MySqlConnector.MySqlCommand
        cmd.CommandText = "SELECT tracking_base64 FROM sale_order_tracking_number WHERE sale_order_id = @sale_order_id AND label_type = @label_type AND IFNULL(tracking_base64, '') <> '' ORDER BY `key` DESC LIMIT 1"
        cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        cmd.Parameters.AddWithValue("@label_type", label_type)
        Dim label As String = _execScalar(cmd)
        If CBool(guardar) And label <> "0" Then
            System.IO.File.WriteAllBytes("C:\MerchantExport\guias\" & sale_order_id & ".pdf", Convert.FromBase64String(label))
        End If
        Return label
    End Function

    ''' <summary>
    ''' Joins the first page of each of the order's last multiguia_count labels of the type into
    ''' one PDF, oldest first, and returns it as base64; "0" when fewer labels are stored or one is
    ''' not a PDF.
    ''' </summary>
    Public Function _mergeTrackingLabelBase4(sale_order_id, multiguia_count, label_type, carrier_name) As String
        Return _mergeTrackingLabels(sale_order_id, multiguia_count, label_type, False)
    End Function

    ''' <summary>
    ''' As _mergeTrackingLabelBase4, keeping every page of each label (carriers such as CODIGO ENVIO
    ''' send a label of several pages).
    ''' </summary>
    Public Function _mergeTrackingLabelBaseMultis(sale_order_id, multiguia_count, label_type, carrier_name) As String
        Return _mergeTrackingLabels(sale_order_id, multiguia_count, label_type, True)
    End Function

    Private Function _mergeTrackingLabels(sale_order_id As Object, multiguia_count As Object, label_type As Object, todas_las_paginas As Boolean) As String
        Dim cmd As New MySqlConnector.MySqlCommand
        cmd.CommandText = "SELECT tracking_base64 FROM sale_order_tracking_number WHERE sale_order_id = @sale_order_id AND label_type = @label_type AND IFNULL(tracking_base64, '') <> '' ORDER BY `key` DESC LIMIT @cont"
        cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        cmd.Parameters.AddWithValue("@label_type", label_type)
        cmd.Parameters.AddWithValue("@cont", CInt(multiguia_count))
        Dim ds As DataSet = _GetDataSet(cmd, "ds_multiguia")
        If ds.Tables(0).Rows.Count < CInt(multiguia_count) Then
            Return "0"
        End If
        Try
            Dim ms As New System.IO.MemoryStream
            Dim doc As New iTextSharp.text.Document()
            Dim copy As New iTextSharp.text.pdf.PdfCopy(doc, ms)
            doc.Open()
            For i As Integer = ds.Tables(0).Rows.Count - 1 To 0 Step -1
                Dim reader As New iTextSharp.text.pdf.PdfReader(Convert.FromBase64String(ds.Tables(0).Rows(i)("tracking_base64")))
                For page As Integer = 1 To If(todas_las_paginas, reader.NumberOfPages, 1)
                    copy.AddPage(copy.GetImportedPage(reader, page))
                Next
            Next
            doc.Close()
            Return Convert.ToBase64String(ms.ToArray())
        Catch ex As Exception
            Return "0"
        End Try
    End Function

    ''' <summary>
    ''' Text of the file C:\MerchantExport\guias\&lt;order&gt;.pdf as base64, or "0".
    ''' </summary>
    Private Function _guiaBase64(sale_order_id) As String
        Try
            Return Convert.ToBase64String(System.IO.File.ReadAllBytes("C:\MerchantExport\guias\" & sale_order_id & ".pdf"))
        Catch ex As Exception
            Return "0"
        End Try
    End Function

    ''' <summary>
    ''' Mercado Libre label: downloaded by _download_MLLabel (ENDPOINT_ML_GETLABEL) and stamped; the
    ''' base64 of the stamped label, or "0".
    ''' </summary>
    Public Function _downloadB64_MLLabel_BETA(sale_order_id, shipping_id_number, product_id, seller_sku, quantity, carrier_name) As String
        If Not _download_MLLabel(sale_order_id, 0, shipping_id_number, "NA", 27) Then
            Return "0"
        End If
        Return _base64converter(_guiaBase64(sale_order_id), sale_order_id, product_id, seller_sku, quantity, carrier_name, 27, "")
    End Function

    Public Function _download_MLLabel_BETA(sale_order_id, shipping_id_number, product_id, seller_sku, quantity, carrier_name) As Boolean
        Return _downloadB64_MLLabel_BETA(sale_order_id, shipping_id_number, product_id, seller_sku, quantity, carrier_name) <> "0"
    End Function

    ''' <summary>
    ''' Linio label of _download_LNLabel_BETA as base64, or "0".
    ''' </summary>
    Public Function _downloadB64_LNLabel_BETA(sale_order_id, shippment_id, reference_order_number, product_id, seller_sku, quantity) As String
        Try
            If _download_LNLabel_BETA(sale_order_id, shippment_id, reference_order_number, product_id, seller_sku, quantity) Then
                Return _guiaBase64(sale_order_id)
            End If
        Catch ex As Exception
        End Try
        Return "0"
    End Function

    ''' <summary>
    ''' A Linio order shipped by Moova: the Linio label service gives its label by the Moova
    ''' tracking number.
    ''' </summary>
    Public Function _downloadB64_LNMoova_BETA(sale_order_id, shippment_id, reference_order_number, product_id, seller_sku, quantity, tracking_number) As String
        Return _downloadB64_LNLabel_BETA(sale_order_id, tracking_number, reference_order_number, product_id, seller_sku, quantity)
    End Function

    ''' <summary>
    ''' Walmart label of _download_WMLabel_BETA as base64, or "0".
    ''' </summary>
    Public Function _downloadB64_WMLabel_BETA(sale_order_id, reference_order_number, product_id, seller_sku, quantity) As String
        If _download_WMLabel_BETA(sale_order_id, reference_order_number, product_id, seller_sku, quantity) Then
            Return _guiaBase64(sale_order_id)
        End If
        Return "0"
    End Function

    ''' <summary>
    ''' Walmart Marketplace (Pangea) order: the label comes from the Walmart label service and the
    ''' shipment is confirmed on Pangea (ModelWalmart._confirmShippingWM) once there is a label.
    ''' </summary>
    Public Function _downloadB64_WMLabel_PANGEA(sale_order_id, reference_order_number, product_id, seller_sku, quantity, tracking_number, shipping_id_number) As String
        Dim label As String = _downloadB64_WMLabel_BETA(sale_order_id, reference_order_number, product_id, seller_sku, quantity)
        If label <> "0" Then
            ModelWalmart._confirmShippingWM(reference_order_number, shipping_id_number, sale_order_id)
        End If
        Return label
    End Function

    ''' <summary>
    ''' Coppel sells on the same marketplace platform as Liverpool (the callers use mdlLiverpool for
    ''' its labels), so its label is the one of _downloadB64_LPLabel_BETA.
    ''' </summary>
    Public Function _downloadB64_CoppelLabel_BETA(sale_order_id, reference_order_number, product_id, seller_sku, quantity, carrier_name) As String
        Return _downloadB64_LPLabel_BETA(sale_order_id, reference_order_number, product_id, seller_sku, quantity, carrier_name)
    End Function

    ''' <summary>
    ''' BigTicket label (ZPL) of an order of which only the tracking number is known.
    ''' </summary>
    Public Function _getGuiaBigticket(sale_order_id, tracking_number, reference_order_number) As String
        Return _CreaGuiaBigticket(sale_order_id, reference_order_number, 0, "", 0, "BigTicket", False, 0, tracking_number, Date.Today)
    End Function

    ''' <summary>
    ''' BigTicket labels in ZPL, one per piece of the order ("n of m" at ^FO136,879, which
    ''' ObtienePosicionZPL reads), joined by "$|$" as the callers split them. The sender is the
    ''' warehouse the order ships from (warehouse_id 0: the one of its location); tracking_number
    ''' empty: the order's.
    ''' </summary>
    Public Function _CreateLabelBigTicket(sale_order_id, sale_order_detail_id, carrier_name, remitente, es_pdf, ByRef warehouse_id, reference_order_number, ByRef tracking_number, product_id, fecha_reception) As String
        Dim cmd As New MySqlConnector.MySqlCommand
        cmd.CommandText = "SELECT soh.shipping_recipient, soh.shipping_address1, soh.shipping_address2, soh.shipping_neighborhood, soh.shipping_city, soh.shipping_state, soh.shipping_zipcode, soh.shipping_phone, soh.tracking_number, " &
                          "w.warehouse_id, w.company, w.address_1, w.city, w.state, w.zipcode, (SELECT SUM(d.quantity) FROM sale_order_detail d WHERE d.sale_order_id = soh.sale_order_id AND (@product_id = 0 OR d.product_id = @product_id)) AS piezas " &
                          "FROM sale_order_header soh LEFT JOIN mu_v_locationinfo li ON li.location_id = soh.warehouse_id " &
                          "LEFT JOIN warehouse w ON w.warehouse_id = IF(@warehouse_id = 0, li.warehouse_id, @warehouse_id) WHERE soh.sale_order_id = @sale_order_id"
        cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        cmd.Parameters.AddWithValue("@warehouse_id", CInt(warehouse_id))
        cmd.Parameters.AddWithValue("@product_id", CInt(product_id))
        Dim o As DataRow = _GetDataTable(cmd).Rows(0)
        If CInt(warehouse_id) = 0 And Not IsDBNull(o("warehouse_id")) Then warehouse_id = o("warehouse_id")
        If String.IsNullOrEmpty(tracking_number & "") Then tracking_number = o("tracking_number") & ""

        Dim piezas As Integer = If(IsDBNull(o("piezas")), 1, Math.Max(1, CInt(o("piezas"))))
        Dim labels As String = ""
        For n As Integer = 1 To piezas
            labels &= "^XA^CI28" &
                "^FO40,40^A0N,40,40^FD" & remitente & "  " & carrier_name & "^FS" &
                "^FO40,100^A0N,26,26^FDDE: " & o("company") & "^FS" &
                "^FO40,132^A0N,26,26^FD" & o("address_1") & ", " & o("city") & ", " & o("state") & " CP " & o("zipcode") & "^FS" &
                "^FO40,200^A0N,34,34^FDPARA: " & o("shipping_recipient") & "^FS" &
                "^FO40,242^A0N,26,26^FD" & o("shipping_address1") & " " & o("shipping_address2") & "^FS" &
                "^FO40,274^A0N,26,26^FD" & o("shipping_neighborhood") & ", " & o("shipping_city") & ", " & o("shipping_state") & "^FS" &
                "^FO40,306^A0N,26,26^FDCP " & o("shipping_zipcode") & "  TEL " & o("shipping_phone") & "^FS" &
                "^FO60,400^BY3^BCN,200,Y,N,N^FD" & tracking_number & "^FS" &
                "^FO40,700^A0N,30,30^FDPEDIDO: " & reference_order_number & "  SO: " & sale_order_id & "^FS" &
                "^FO40,740^A0N,26,26^FDFECHA: " & String.Format("{0:yyyy-MM-dd}", fecha_reception) & "^FS" &
                "^FO136,879^A0N,27,36^FWN^FH^FD" & n & " of " & piezas & "^FS^XZ"
            labels &= "$|$"
        Next
        Return labels
    End Function

#End Region

#Region "Impresion"

    ''' <summary>
    ''' Prints a PDF through PdfPrintingNet on the user's printer (ds_userinfo printer1: the Zebra,
    ''' printer2: the laser). A range "x-x" prints every page; one label per page is fitted to it,
    ''' two per page keep their size.
    ''' </summary>
    Private Sub _printPDF(fileName As String, printer As String, bLandscape As Boolean, strPrinteRange As String, intPrinterSize As Integer)
        Dim printDoc As New PdfPrintingNet.PdfPrint("demoCompany", "demoKey")
        printDoc.Copies = 1
        printDoc.IsLandscape = bLandscape
        printDoc.Scale = If(intPrinterSize > 1, PdfPrintingNet.PdfPrint.ScaleTypes.Normal, PdfPrintingNet.PdfPrint.ScaleTypes.FitToPage)
        printDoc.IsContentCentered = True
        If strPrinteRange <> "x-x" Then
            printDoc.Pages = strPrinteRange
        End If
        printDoc.PrinterName = ModelUser.ds_userinfo.Tables(0).Rows(0)(printer) & ""
        printDoc.Print(fileName)
    End Sub

    Sub _printLabel_Laser(sale_order_id, intPrinterSize, strPrinteRange, bPrinterType)
        _printPDF("C:\MerchantExport\guias\" & sale_order_id & ".pdf", "printer2", CBool(bPrinterType), strPrinteRange, intPrinterSize)
    End Sub

    Sub _printLabel_Laser_moova(sale_order_id, intPrinterSize, strPrinteRange, bPrinterType)
        _printLabel_Laser(sale_order_id, intPrinterSize, strPrinteRange, bPrinterType)
    End Sub

    Sub _printLabel_Zebra(sale_order_id, intPrinterSize, strPrinteRange)
        _printPDF("C:\MerchantExport\guias\" & sale_order_id & ".pdf", "printer1", False, strPrinteRange, intPrinterSize)
    End Sub

    Sub _printLabel_Zebra_Horizontal(sale_order_id, intPrinterSize, strPrinteRange)
        _printPDF("C:\MerchantExport\guias\" & sale_order_id & ".pdf", "printer1", True, strPrinteRange, intPrinterSize)
    End Sub

    ''' <summary>
    ''' A table of rows as a landscape Letter PDF with the HeaderFoter header and footer (tipo_batch
    ''' and date, who hands over and who receives) and a total line.
    ''' </summary>
    Private Sub _ListaPDF(ruta As String, dt As DataTable, batch As String, recibe As String, tipo As String)
        If System.IO.Path.GetDirectoryName(ruta) <> "" AndAlso Not System.IO.Directory.Exists(System.IO.Path.GetDirectoryName(ruta)) Then
            System.IO.Directory.CreateDirectory(System.IO.Path.GetDirectoryName(ruta))
        End If
        Dim tabla_pdf As New iTextSharp.text.pdf.PdfPTable(dt.Columns.Count)
        tabla_pdf.WidthPercentage = 100
        Dim fuente As iTextSharp.text.Font = iTextSharp.text.FontFactory.GetFont("Arial", 9)
        Dim fuente2 As iTextSharp.text.Font = iTextSharp.text.FontFactory.GetFont("Arial", 8)
        For Each columna As DataColumn In dt.Columns
            Dim celda As New iTextSharp.text.pdf.PdfPCell(New iTextSharp.text.Phrase(columna.ColumnName, fuente))
            celda.BackgroundColor = New iTextSharp.text.BaseColor(240, 240, 240)
            tabla_pdf.AddCell(celda)
        Next
        For Each fila As DataRow In dt.Rows
            For Each valor As Object In fila.ItemArray
                tabla_pdf.AddCell(New iTextSharp.text.Phrase(valor.ToString(), fuente2))
            Next
        Next
        Using stream As New System.IO.FileStream(ruta, System.IO.FileMode.Create)
            Dim pdfDoc As New iTextSharp.text.Document(iTextSharp.text.PageSize.Letter.Rotate, 30.0F, 20.0F, 50.0F, 40.0F)
            Dim pw = iTextSharp.text.pdf.PdfWriter.GetInstance(pdfDoc, stream)
            pw.PageEvent = New HeaderFoter(batch, ModelUser.ds_userinfo.Tables(0).Rows(0)("user_fullname") & "", recibe, tipo)
            pdfDoc.Open()
            pdfDoc.Add(tabla_pdf)
            pdfDoc.Add(New iTextSharp.text.Paragraph("Total: " & dt.Rows.Count, fuente))
            pdfDoc.Close()
        End Using
    End Sub

#End Region

#Region "Kits y ubicaciones"

    ''' <summary>
    ''' Components of a kit (product_kit): P_kit_product_id / product_id, seller_sku, product_name,
    ''' supplier_name, codebar, P_quantity / quantity per kit, and qty_onhand, the component's
    ''' stock in own warehouses (mu_v_productinfo).
    ''' </summary>
    Public Function _getKitItems(product_id) As DataSet
        Dim cmd As New MySqlConnector.MySqlCommand
        cmd.CommandText = "SELECT k.kit_product_id AS P_kit_product_id, k.kit_product_id AS product_id, p.seller_sku, p.product_name, p.supplier_name, p.codebar, k.quantity AS P_quantity, k.quantity, p.qty_onhand " &
                          "FROM product_kit k INNER JOIN mu_v_productinfo p ON p.product_id = k.kit_product_id WHERE k.product_id = @product_id ORDER BY k.kit_id"
        cmd.Parameters.AddWithValue("@product_id", product_id)
        Return _GetDataSet(cmd, "ds_kititems")
    End Function

    ''' <summary>
    ''' The same components without the stock column (mu_v_productinfo_wo_stock).
    ''' </summary>
    Public Function _getKitItemsWoStock(product_id) As DataSet
        Dim cmd As New MySqlConnector.MySqlCommand
        cmd.CommandText = "SELECT k.kit_product_id AS P_kit_product_id, k.kit_product_id AS product_id, p.seller_sku, p.product_name, p.codebar, k.quantity AS P_quantity, k.quantity " &
                          "FROM product_kit k INNER JOIN mu_v_productinfo_wo_stock p ON p.product_id = k.kit_product_id WHERE k.product_id = @product_id ORDER BY k.kit_id"
        cmd.Parameters.AddWithValue("@product_id", product_id)
        Return _GetDataSet(cmd, "ds_kititems")
    End Function

    ''' <summary>
    ''' Locations of a warehouse holding at least product_qty of the product, fullest first
    ''' (location_id, reference, location_name, barcode, quantity).
    ''' </summary>
    Public Function _getLocation(warehouse_id, product_id, product_qty) As DataSet
        Dim cmd As New MySqlConnector.MySqlCommand
        cmd.CommandText = "SELECT location_id, reference, location_name, barcode, quantity FROM mu_v_product_to_location " &
                          "WHERE warehouse_id = @warehouse_id AND product_id = @product_id AND quantity >= @product_qty ORDER BY quantity DESC"
        cmd.Parameters.AddWithValue("@warehouse_id", warehouse_id)
        cmd.Parameters.AddWithValue("@product_id", product_id)
        cmd.Parameters.AddWithValue("@product_qty", product_qty)
        Return _GetDataSet(cmd, "ds_location")
    End Function

    ''' <summary>
    ''' _getPTK_KIT_Laser from the component rows of _getKitItems: the component being assigned
    ''' (seller_sku) is ticked and takes the locations given, in order.
    ''' </summary>
    Sub _getPTK_KIT_Laser_2(ByVal sale_order_id As Object, ByVal sale_order_detail_id As Object, ByVal customer_id As Object, ByVal reference_order_number As Object, ByVal seller_sku As Object, ByVal product_name As Object, ByVal supplier_name As Object, ByVal date_add As Object, ByVal quantity As Object, ByVal carrier_name As Object, ByVal tracking_number As Object, ByVal shipping_recipient As Object, ByVal KitItems As DataSet, ByVal array_location_name As Object)
        Dim grid As New DataGridView With {.AllowUserToAddRows = False}
        grid.Columns.Add(New DataGridViewCheckBoxColumn With {.Name = "chk_kit"})
        For Each columna As String In {"kit_seller_sku", "kit_product_name", "kit_supplier_name", "kit_quantity"}
            grid.Columns.Add(columna, columna)
        Next
        Dim ubicaciones As New List(Of String)
        Dim k As Integer = 0
        For Each row As DataRow In KitItems.Tables(0).Rows
            Dim marcado As Boolean = row("seller_sku").ToString = CStr(seller_sku) AndAlso k < array_location_name.Count
            grid.Rows.Add(marcado, row("seller_sku"), row("product_name"), row("supplier_name"), row("P_quantity") * quantity)
            ubicaciones.Add(If(marcado, CStr(array_location_name(k)), ""))
            If marcado Then k += 1
        Next
        _getPTK_KIT_Laser(sale_order_id, sale_order_detail_id, customer_id, reference_order_number, seller_sku, product_name, supplier_name, date_add, quantity, carrier_name, tracking_number, shipping_recipient, grid, ubicaciones.ToArray())
    End Sub

#End Region

#Region "Estatus"

    ''' <summary>
    ''' True when the order was cancelled at some point (status 5 in sale_order_tracking).
    ''' </summary>
    Public Function _CheckSaleStatusTrack(sale_order_id) As Boolean
        Dim cmd As New MySqlConnector.MySqlCommand
        cmd.CommandText = "SELECT COUNT(*) FROM sale_order_tracking WHERE sale_order_id = @sale_order_id AND sale_order_status_id = 5"
        cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        Return CInt(_execScalar(cmd)) > 0
    End Function

    ''' <summary>
    ''' True when the last status recorded for the order is Cancelado (5).
    ''' </summary>
    Public Function _loadSaleStatusTrack(sale_order_id) As Boolean
        Dim cmd As New MySqlConnector.MySqlCommand
        cmd.CommandText = "SELECT sale_order_status_id FROM sale_order_tracking WHERE sale_order_id = @sale_order_id ORDER BY date_created DESC, id DESC LIMIT 1"
        cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        Return _execScalar(cmd) = "5"
    End Function

#End Region

#Region "Picking list"

    ''' <summary>
    ''' True when the order is in no picking list yet.
    ''' </summary>
    Public Function _CanAddPickingList(sale_order_id) As Boolean
        Dim cmd As New MySqlConnector.MySqlCommand
        cmd.CommandText = "SELECT COUNT(*) FROM picking_list WHERE sale_order_id = @sale_order_id"
        cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        Return CInt(_execScalar(cmd)) = 0
    End Function

    ''' <summary>
    ''' The orders of the list that are already in a picking list (column sale_order_id), or
    ''' Nothing when none is.
    ''' </summary>
    Public Function _CanAddPickingListNew(arrSaleOrders) As DataSet
        If arrSaleOrders.Length = 0 Then Return Nothing
        Dim cmd As New MySqlConnector.MySqlCommand
        cmd.CommandText = "SELECT DISTINCT sale_order_id FROM picking_list WHERE sale_order_id IN (" & _ListParameters(cmd, "so", arrSaleOrders) & ")"
        Dim ds As DataSet = _GetDataSet(cmd, "ds_picking")
        If ds.Tables(0).Rows.Count = 0 Then Return Nothing
        Return ds
    End Function

    Public Sub _addPickingList(sale_order_id, batch, warehouse_id)
        Dim cmd As New MySqlConnector.MySqlCommand
        cmd.CommandText = "INSERT INTO picking_list (batch, sale_order_id, warehouse_id, user_id, date_created) VALUES (@batch, @sale_order_id, @warehouse_id, @user_id, NOW())"
        cmd.Parameters.AddWithValue("@batch", batch)
        cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        cmd.Parameters.AddWithValue("@warehouse_id", warehouse_id)
        cmd.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
        _InsertUpdateData(cmd)
    End Sub

    Public Sub _addPickingListNew(arrSaleOrders, batch, warehouse_id)
        For Each sale_order_id In arrSaleOrders
            _addPickingList(sale_order_id, batch, warehouse_id)
        Next
    End Sub

    ''' <summary>
    ''' True when the batch has orders to print.
    ''' </summary>
    Public Function _CanPrintPickingList(batch) As Boolean
        Dim cmd As New MySqlConnector.MySqlCommand
        cmd.CommandText = "SELECT COUNT(*) FROM picking_list WHERE batch = @batch"
        cmd.Parameters.AddWithValue("@batch", batch)
        Return CInt(_execScalar(cmd)) > 0
    End Function

    Public Sub _updBatchAdicional(batch, adittional_batch)
        Dim cmd As New MySqlConnector.MySqlCommand
        cmd.CommandText = "UPDATE picking_list SET adittional_batch = @adittional_batch WHERE batch = @batch"
        cmd.Parameters.AddWithValue("@adittional_batch", adittional_batch)
        cmd.Parameters.AddWithValue("@batch", batch)
        _InsertUpdateData(cmd)
    End Sub

    Private Function _ListParameters(cmd As MySqlConnector.MySqlCommand, prefix As String, values As IEnumerable) As String
        Dim names As New List(Of String)
        For Each value In values
            names.Add("@" & prefix & names.Count)
            cmd.Parameters.AddWithValue(names(names.Count - 1), value)
        Next
        Return String.Join(",", names)
    End Function

    ''' <summary>
    ''' The lines to pick of one or more batches, by location: one row per order line, or with
    ''' consolidado one row per location and product with the pieces of all the orders (retail).
    ''' </summary>
    Private Function _PickingListLines(batches As String(), consolidado As Boolean) As DataTable
        Dim cmd As New MySqlConnector.MySqlCommand
        Dim desde As String = " FROM picking_list pl INNER JOIN sale_order_header soh ON soh.sale_order_id = pl.sale_order_id " &
                              "INNER JOIN sale_order_detail sod ON sod.sale_order_id = pl.sale_order_id INNER JOIN product p ON p.product_id = sod.product_id " &
                              "LEFT JOIN customer c ON c.customer_id = soh.customer_id LEFT JOIN mu_v_locationinfo li ON li.location_id = soh.warehouse_id " &
                              "WHERE pl.batch IN (" & _ListParameters(cmd, "batch", batches) & ")"
        If consolidado Then
            cmd.CommandText = "SELECT li.location_name AS Ubicacion, sod.product_id AS SKU, p.seller_sku AS SellerSku, p.product_name AS Producto, SUM(sod.quantity) AS Cant, COUNT(DISTINCT pl.sale_order_id) AS Pedidos" &
                              desde & " GROUP BY li.location_name, sod.product_id ORDER BY li.location_name, p.seller_sku"
        Else
            cmd.CommandText = "SELECT pl.batch AS Batch, pl.sale_order_id AS SO, soh.reference_order_number AS OrdenCanal, c.customer_name AS Canal, li.location_name AS Ubicacion, sod.product_id AS SKU, " &
                              "p.seller_sku AS SellerSku, p.product_name AS Producto, sod.quantity AS Cant, soh.shipment_provider AS Paqueteria, soh.tracking_number AS Guia" &
                              desde & " ORDER BY li.location_name, p.seller_sku, pl.sale_order_id"
        End If
        Return _GetDataSet(cmd, "ds_picking").Tables(0)
    End Function

    ''' <summary>
    ''' The batch's lines as C:\MerchantExport\picking\picking_&lt;batch&gt;.pdf, printed on the laser.
    ''' </summary>
    Public Sub _printPickingListNew(batch)
        Dim ruta As String = "C:\MerchantExport\picking\picking_" & batch & ".pdf"
        _ListaPDF(ruta, _PickingListLines({CStr(batch)}, False), batch, "", "PickingList")
        _printPDF(ruta, "printer2", True, "x-x", 1)
    End Sub

    ''' <summary>
    ''' Retail picking: the batch's pieces summed by location and product, printed on the laser.
    ''' </summary>
    Public Sub _PrintPickingListRetail(batch)
        Dim ruta As String = "C:\MerchantExport\picking\picking_retail_" & batch & ".pdf"
        _ListaPDF(ruta, _PickingListLines({CStr(batch)}, True), batch, "", "PickingListRetail")
        _printPDF(ruta, "printer2", True, "x-x", 1)
    End Sub

    Public Sub _PickingListExcel(batch)
        Dim ruta As String = "C:\MerchantExport\picking\picking_" & batch & ".xlsx"
        If Not System.IO.Directory.Exists("C:\MerchantExport\picking") Then
            System.IO.Directory.CreateDirectory("C:\MerchantExport\picking")
        End If
        Dim expPicking As New MerchantBLLWinForm.Exporta_dt_to_excel
        expPicking.GeneraExcel(_PickingListLines({CStr(batch)}, False), ruta)
    End Sub

    ''' <summary>
    ''' The lines of the batches "b1,b2,..." as one ;-separated file under C:\MerchantExport\picking.
    ''' </summary>
    Public Sub _PickingListDetailCSV(batches)
        Dim dt As DataTable = _PickingListLines(CStr(batches).Split(","c), False)
        Dim d As DateTime = DateTime.Now
        If Not System.IO.Directory.Exists("C:\MerchantExport\picking") Then
            System.IO.Directory.CreateDirectory("C:\MerchantExport\picking")
        End If
        Dim lineas As New List(Of String)
        lineas.Add(String.Join(";", dt.Columns.Cast(Of DataColumn).Select(Function(col) col.ColumnName)))
        For Each row As DataRow In dt.Rows
            lineas.Add(String.Join(";", row.ItemArray.Select(Function(v) v.ToString().Replace(";", "").Replace(vbCr, "").Replace(vbLf, ""))))
        Next
        System.IO.File.WriteAllLines("C:\MerchantExport\picking\picking_detalle_" & d.ToString("yyyyMMdd_HHmmss") & ".csv", lineas)
    End Sub

#End Region

#Region "Manifiesto"

    Public Sub _addShipmentManifest(tracking_number, carrier_id, warehouse_id, batch, operador, placas)
        Dim cmd As New MySqlConnector.MySqlCommand
        cmd.CommandText = "INSERT INTO shipment_manifest (tracking_number, carrier_id, warehouse_id, batch, user_id, date_created, operator_name, placas_unidad) " &
                          "VALUES (@tracking_number, @carrier_id, @warehouse_id, @batch, @user_id, NOW(), @operador, @placas)"
        cmd.Parameters.AddWithValue("@tracking_number", tracking_number)
        cmd.Parameters.AddWithValue("@carrier_id", carrier_id)
        cmd.Parameters.AddWithValue("@warehouse_id", warehouse_id)
        cmd.Parameters.AddWithValue("@batch", batch)
        cmd.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
        cmd.Parameters.AddWithValue("@operador", operador)
        cmd.Parameters.AddWithValue("@placas", placas)
        _InsertUpdateData(cmd)
    End Sub

    ''' <summary>
    ''' The batch's labels (rows of WarehouseEmbarque's manifest query) as
    ''' C:\MerchantExport\manifiesto_&lt;batch&gt;.pdf, handed to the operator written with the
    ''' batch, printed on the laser.
    ''' </summary>
    Public Sub _printShipmentManifest(carrier_name As Object, batch As Object, sqlDs As DataSet)
        Dim cmd As New MySqlConnector.MySqlCommand
        cmd.CommandText = "SELECT operator_name FROM shipment_manifest WHERE batch = @batch ORDER BY id DESC LIMIT 1"
        cmd.Parameters.AddWithValue("@batch", batch)
        Dim ruta As String = "C:\MerchantExport\manifiesto_" & batch & ".pdf"
        _ListaPDF(ruta, sqlDs.Tables(0).DefaultView.ToTable(False, "tracking_number", "carrier_name", "reference", "user_name", "date_created"), batch, _execScalar(cmd), "Manifiesto " & carrier_name)
        _printPDF(ruta, "printer2", True, "x-x", 1)
    End Sub

#End Region

End Module
