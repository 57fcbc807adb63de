' Downloads shipping label PDFs for sale orders from endpoint URLs kept in the m_configuration
' table and saves them under C:\MerchantExport\guias, creating that folder when it is missing.
' Most functions read their endpoint with _execScalar, append query parameters built from their
' arguments, and fetch the response to disk with WebClient.DownloadFile. The _BETA variants and
' _download_CSLabel then reopen the saved PDF and stamp each page with a barcode image plus SKU,
' seller SKU and quantity lines. The barcode must therefore be generated before the page loop
' reads it. Failures surface as a message box, a log grid row, or only a False return, depending
' on the function.
Imports MerchantBLLWPF
Imports System.IO
Partial Module ModelWarehouse
    ''' <summary>
    ''' Saves the label for one shipment id as a PDF and returns True, or shows a message box and
    ''' returns False when the endpoint lookup or download throws. The sale_order_detail_id and
    ''' customer_id arguments do not affect the request.
    ''' </summary>
    Public Function _download_MLLabel(sale_order_id As Object, sale_order_detail_id As Object, shipment_id As Object, rename As Object, customer_id As Object) As Boolean
        Dim cmd As New MySqlConnector.MySqlCommand
        Dim folder_path, label_pdf, access_token, endpoint_url As String
        folder_path = "C:\MerchantExport\guias"
        ' The file name is the order id alone when rename is "NA", otherwise prefixed: rename
        ' "BOX" and order 1234 give BOX_1234.pdf. The same rule appears in the other rename-aware
        ' functions.
        If rename = "NA" Then
            label_pdf = sale_order_id & ".pdf"
        Else
            label_pdf = (rename & "_") & sale_order_id & ".pdf"
        End If
        If Not System.IO.Directory.Exists(folder_path) Then
            System.IO.Directory.CreateDirectory(folder_path)
        End If
        Dim mlAccount As String
        ' The account suffix is fixed, so the token is always read from the row named
        ' MLM_ACCESS_TOKEN_TOML. This lookup sits outside the Try, so a database error here
        ' propagates to the caller instead of reaching the message box.
        mlAccount = "TOML"
        cmd.CommandText = "select `value` from m_configuration where `name` = 'MLM_ACCESS_TOKEN_" & mlAccount & "'"
        access_token = _execScalar(cmd)
        ' The same command object is reused; only its text changes between the two scalar queries.
        cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_ML_GETLABEL';"
        Try
            ' The token travels as a query parameter, alongside the shipment id and
            ' response_type=pdf.
            endpoint_url = _execScalar(cmd) & "?shipment_ids=" & shipment_id & "&response_type=pdf&access_token=" & access_token
            Dim myClient_I As New System.Net.WebClient
            myClient_I.DownloadFile(endpoint_url, folder_path + "\" + label_pdf)
            ' Pauses a quarter second after the file is written, before reporting success.
            System.Threading.Thread.Sleep(250)
            Return True
        Catch ex As Exception
            MsgBox("No se pudo generar guia de mercadoenvios: " & ex.Message, MsgBoxStyle.Information, "Aviso")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Downloads the label for one order and overlays a barcode and item details on every page. It
    ''' returns True on every path that does not throw.
    ''' </summary>
    Public Function _download_LNLabel_BETA(sale_order_id As Object, shippment_id As Object, reference_order_number As Object, product_id As Object, seller_sku As Object, quantity As Object) As String
        Dim cmd As New MySqlConnector.MySqlCommand
        Dim folder_path, label_pdf, endpoint_base, endpoint_url As String
        Dim x As Integer
        cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LN_GETLABEL';"
        endpoint_base = _execScalar(cmd)
        folder_path = "C:\MerchantExport\guias"
        label_pdf = sale_order_id & ".pdf"
        If Not System.IO.Directory.Exists(folder_path) Then
            System.IO.Directory.CreateDirectory(folder_path)
        End If
        ' The page loop later reads bc_0 plus the order id from the barcodes folder, matching the
        ' "0"-prefixed value passed here.
        _generateBarCode("0" & sale_order_id)
        Try
            endpoint_url = endpoint_base & "?shippment_id=" & shippment_id & "&reference_order_number=" & reference_order_number
            Dim myClient_I As New System.Net.WebClient
            myClient_I.DownloadFile(endpoint_url, folder_path + "\" + label_pdf)


            Dim pdfDoc As New PdfEdit.Pdf.PdfDocument
            ' Reopens the just-downloaded file in Modify mode so drawing can happen in place. Save
            ' later writes it back to the same path.
            pdfDoc = PdfEdit.Pdf.IO.PdfReader.Open(folder_path + "\" + label_pdf, PdfEdit.Pdf.IO.PdfDocumentOpenMode.Modify)
            Dim font As New PdfEdit.Drawing.XFont("Arial", 9)
            For Each pagePDF As PdfEdit.Pdf.PdfPage In pdfDoc.Pages
                Dim gfx As PdfEdit.Drawing.XGraphics = PdfEdit.Drawing.XGraphics.FromPdfPage(pagePDF)
                Dim myPDFsize As Object = pagePDF.Width.Point
                ' The overlay column depends on page width. An 842-point page gives x = 842 - 470
                ' = 372, while a 612-point page gives x = 612 - 400 = 212.
                If myPDFsize > 800 Then
                    x = myPDFsize - 470
                Else
                    x = myPDFsize - 400
                End If
                ' The image is loaded and disposed once per page, so it is not held open across
                ' pages.
                Dim image = PdfEdit.Drawing.XImage.FromFile("C:\MerchantExport\barcodes\bc_0" & sale_order_id & ".jpg")
                gfx.DrawImage(image, New Point(x, 10))
                image.Dispose()
                ' The barcode is drawn at y = 10, and the three text lines follow at y = 65, 75
                ' and 85 in the same column.
                gfx.DrawString("SKU: " & product_id, font, PdfEdit.Drawing.XBrushes.Black, New Point(x, 65))
                gfx.DrawString("SELLER_SKU: " & seller_sku, font, PdfEdit.Drawing.XBrushes.Black, New Point(x, 75))
                gfx.DrawString("QTY: " & quantity, font, PdfEdit.Drawing.XBrushes.Black, New Point(x, 85))

                gfx.Dispose()
            Next
            pdfDoc.SetLicenseInfo("companyName", "licenseKey")
            pdfDoc.Save(folder_path + "\" + label_pdf)

            Return True
        Catch ex As Exception
            ' Both branches do the same thing: they download the label again over the same file,
            ' dropping any partial overlay, and return True. So an owner-password-protected PDF
            ' still yields a plain label.
            If ex.Message = "To modify the document the owner password is required" Then
                endpoint_url = endpoint_base & "?shippment_id=" & shippment_id & "&reference_order_number=" & reference_order_number
                Dim myClient_I As New System.Net.WebClient
                myClient_I.DownloadFile(endpoint_url, folder_path + "\" + label_pdf)
                Return True
            Else
                endpoint_url = endpoint_base & "?shippment_id=" & shippment_id & "&reference_order_number=" & reference_order_number
                Dim myClient_I As New System.Net.WebClient
                myClient_I.DownloadFile(endpoint_url, folder_path + "\" + label_pdf)
                Return True
            End If


        End Try
    End Function
    ''' <summary>
    ''' Plain label download without overlay. On failure it shows a message box and returns False.
    ''' </summary>
    Public Function _download_LNLabel(sale_order_id As Object, sale_order_detail_id As Object, rename As Object, shippment_id As Object, reference_order_number As Object) As Boolean
        Dim cmd As New MySqlConnector.MySqlCommand
        Dim folder_path, label_pdf, endpoint_url As String
        folder_path = "C:\MerchantExport\guias"
        If rename = "NA" Then
            label_pdf = sale_order_id & ".pdf"
        Else
            label_pdf = (rename & "_") & sale_order_id & ".pdf"
        End If

        If Not System.IO.Directory.Exists(folder_path) Then
            System.IO.Directory.CreateDirectory(folder_path)
        End If

        Try
            ' The endpoint lookup is inside the Try here, so database errors are also turned into
            ' the message box and a False return.
            cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LN_GETLABEL';"
            endpoint_url = _execScalar(cmd)
            endpoint_url = endpoint_url & "?shippment_id=" & shippment_id & "&reference_order_number=" & reference_order_number
            Dim myClient_I As New System.Net.WebClient
            myClient_I.DownloadFile(endpoint_url, folder_path + "\" + label_pdf)

            Return True
        Catch ex As Exception
            MsgBox("No se pudo generar guia automatica: " & ex.Message, MsgBoxStyle.Information, "Aviso")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Calls the ready-to-ship confirmation endpoint and writes its response to the label file
    ''' name. A label already saved under that name is replaced. Errors are swallowed and only
    ''' reported through the False return.
    ''' </summary>
    Public Function _download_LNLabel_update_status_mkp(sale_order_id As Object, sale_order_detail_id As Object, rename As Object, shippment_id As Object, reference_order_number As Object) As Boolean
        Dim cmd As New MySqlConnector.MySqlCommand
        Dim folder_path, label_pdf, endpoint_url As String
        folder_path = "C:\MerchantExport\guias"
        If rename = "NA" Then
            label_pdf = sale_order_id & ".pdf"
        Else
            label_pdf = (rename & "_") & sale_order_id & ".pdf"
        End If
        If Not System.IO.Directory.Exists(folder_path) Then
            System.IO.Directory.CreateDirectory(folder_path)
        End If
        Try
            cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LN_CONFIRM_READY_TO_SHIP';"
            endpoint_url = _execScalar(cmd)
            endpoint_url = endpoint_url & "?shippment_id=" & shippment_id & "&reference_order_number=" & reference_order_number
            Dim myClient_I As New System.Net.WebClient
            myClient_I.DownloadFile(endpoint_url, folder_path + "\" + label_pdf)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Same request and file handling as _download_LNLabel_update_status_mkp, reading the same
    ''' configuration row.
    ''' </summary>
    Public Function _linio_update_status_mkp(sale_order_id As Object, sale_order_detail_id As Object, rename As Object, shippment_id As Object, reference_order_number As Object) As Boolean
        Dim cmd As New MySqlConnector.MySqlCommand
        Dim folder_path, label_pdf, endpoint_url As String
        folder_path = "C:\MerchantExport\guias"
        If rename = "NA" Then
            label_pdf = sale_order_id & ".pdf"
        Else
            label_pdf = (rename & "_") & sale_order_id & ".pdf"
        End If
        If Not System.IO.Directory.Exists(folder_path) Then
            System.IO.Directory.CreateDirectory(folder_path)
        End If
        Try
            cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LN_CONFIRM_READY_TO_SHIP';"
            endpoint_url = _execScalar(cmd)
            endpoint_url = endpoint_url & "?shippment_id=" & shippment_id & "&reference_order_number=" & reference_order_number
            Dim myClient_I As New System.Net.WebClient
            myClient_I.DownloadFile(endpoint_url, folder_path + "\" + label_pdf)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Downloads the label, then calls the shipping confirmation endpoint, then stamps each page.
    ''' An exception at any of these steps sends control to the tracking-number fallback in the
    ''' Catch.
    ''' </summary>
    Public Function _download_WMLabel_BETA(sale_order_id As Object, reference_order_number As Object, product_id As Object, seller_sku As Object, quantity As Object) As String
        Dim cmd As New MySqlConnector.MySqlCommand
        Dim folder_path, label_pdf, endpoint_base, endpoint_url As String
        Dim x As Integer
        folder_path = "C:\MerchantExport\guias"
        label_pdf = sale_order_id & ".pdf"
        If Not System.IO.Directory.Exists(folder_path) Then
            System.IO.Directory.CreateDirectory(folder_path)
        End If
        _generateBarCode("0" & sale_order_id)
        Try
            cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_WM_GETLABEL';"
            endpoint_base = _execScalar(cmd)
            ' The reference number gets a fixed "-A" suffix, so reference 5501 is sent as
            ' order_id=5501-A. The confirmation call below uses the same form.
            endpoint_url = endpoint_base & "?order_id=" & reference_order_number & "-A"

            Dim myClient_I As New System.Net.WebClient
            myClient_I.DownloadFile(endpoint_url, folder_path + "\" + label_pdf)

            'SI DESCARGÓ EL TIQUETE ENTONCES TOCA REGISTRERLO EN EL SHIPPING DE WM

            cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_WM_CONFIRMSHIPPING';"
            endpoint_base = _execScalar(cmd)
            endpoint_url = endpoint_base & "?order_id=" & reference_order_number & "-A"

            ' The confirmation response goes to a separate file with an extra .xx extension, so
            ' the label PDF downloaded above is left intact for the overlay.
            myClient_I.DownloadFile(endpoint_url, folder_path + "\" + label_pdf + ".xx")

            Dim pdfDoc As New PdfEdit.Pdf.PdfDocument
            pdfDoc = PdfEdit.Pdf.IO.PdfReader.Open(folder_path + "\" + label_pdf, PdfEdit.Pdf.IO.PdfDocumentOpenMode.Modify)
            Dim font As New PdfEdit.Drawing.XFont("Arial", 9)
            For Each pagePDF As PdfEdit.Pdf.PdfPage In pdfDoc.Pages
                Dim gfx As PdfEdit.Drawing.XGraphics = PdfEdit.Drawing.XGraphics.FromPdfPage(pagePDF)
                Dim myPDFsize As Object = pagePDF.Width.Point
                ' A page wider than 790 points uses x = width - 170 (842 gives 672); narrower
                ' pages use width - 240 (612 gives 372).
                If myPDFsize > 790 Then
                    x = myPDFsize - 170
                Else
                    x = myPDFsize - 240
                End If

                Dim image = PdfEdit.Drawing.XImage.FromFile("C:\MerchantExport\barcodes\bc_0" & sale_order_id & ".jpg")
                gfx.DrawImage(image, New Point(x, 10))
                image.Dispose()
                ' The text lines sit closer to the barcode here, at y = 45, 55 and 65.
                gfx.DrawString("SKU: " & product_id, font, PdfEdit.Drawing.XBrushes.Black, New Point(x, 45))
                gfx.DrawString("SELLER_SKU: " & seller_sku, font, PdfEdit.Drawing.XBrushes.Black, New Point(x, 55))
                gfx.DrawString("QTY: " & quantity, font, PdfEdit.Drawing.XBrushes.Black, New Point(x, 65))

                gfx.Dispose()
            Next
            pdfDoc.SetLicenseInfo("companyName", "licenseKey")
            pdfDoc.Save(folder_path + "\" + label_pdf)
            Return True
        Catch ex As Exception
            ' When any step above fails, the code tries to build the label from a base64 tracking
            ' number for this order.
            Dim tracking_number_base64_wm As String
            tracking_number_base64_wm = _getTrackingNumberBase64(CStr(sale_order_id), CStr(1), False)
            ' A result of "0" or Nothing counts as no tracking data. The order is then logged as
            ' an error row in the delivery log grid and the function returns False.
            If tracking_number_base64_wm = "0" Or IsNothing(tracking_number_base64_wm) Then
                Dim row_rbb As String() = New String() {CStr(sale_order_id), "ERROR", "No se puede asignar, se pudo descargar guia"}
                WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row_rbb)
                Return False
            Else
                ' Passes the order and item details to _base64converter with a fixed carrier name
                ' and code, then returns True. The converter's result is stored but not otherwise
                ' used.
                tracking_number_base64_wm = _base64converter(tracking_number_base64_wm, sale_order_id, product_id, seller_sku, quantity, "Fedex", "81", reference_order_number)
                Return True
            End If
        End Try
    End Function
    ''' <summary>
    ''' Gets the label through mdlClaro.GetLabel, then stamps each page with the barcode and item
    ''' details. It returns False on any exception without user feedback.
    ''' </summary>
    Public Function _download_CSLabel(sale_order_id As String, reference_order_number As String, product_id As Int32, seller_sku As String, quantity As Int32, location_name As String, customer_id As Int32, carrier_name As String) As Boolean
        Dim cmd As New MySqlConnector.MySqlCommand
        Dim folder_path, label_pdf, rs As String
        Dim trk As String
        Try
            folder_path = "C:\MerchantExport\guias"
            label_pdf = sale_order_id & ".pdf"
            Dim objClaro As New Modelos.mdlClaro()
            ' The stored tracking number is read with a bound parameter and passed on to GetLabel.
            cmd.CommandText = "SELECT tracking_number FROM sale_order_header WHERE sale_order_id IN(@sale_order_id);"
            cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
            trk = _execScalar(cmd)
            ' The code never downloads the file itself. It opens guias\<order id>.pdf right after
            ' this call and a half-second pause, so the label must already exist at that path.
            rs = objClaro.GetLabel(reference_order_number, customer_id, sale_order_id, carrier_name, trk)
            System.Threading.Thread.Sleep(500)
            Dim pdfDoc As New PdfEdit.Pdf.PdfDocument
            pdfDoc = PdfEdit.Pdf.IO.PdfReader.Open(System.IO.Path.Combine(folder_path, label_pdf), PdfEdit.Pdf.IO.PdfDocumentOpenMode.Modify)
            Dim font As New PdfEdit.Drawing.XFont("Arial", 8)

            _generateBarCode("0" & sale_order_id)

            Dim x As Integer
            For Each page As PdfEdit.Pdf.PdfPage In pdfDoc.Pages
                Dim gfx As PdfEdit.Drawing.XGraphics = PdfEdit.Drawing.XGraphics.FromPdfPage(page)
                Dim myPDFsize As Object = page.Width.Point
                ' Uses the same threshold as the other overlays but a closer right margin for
                ' narrow pages: 612 points gives x = 612 - 120 = 492.
                If myPDFsize > 790 Then
                    x = myPDFsize - 170
                Else
                    x = myPDFsize - 120
                End If

                Dim image = PdfEdit.Drawing.XImage.FromFile("C:\MerchantExport\barcodes\bc_0" & sale_order_id & ".jpg")
                gfx.DrawImage(image, New Point(x, 10))
                image.Dispose()
                ' A smaller 8-point font is used here, with the text lines at y = 75, 85 and 95
                ' below the barcode drawn at y = 10.
                gfx.DrawString("SKU: " & product_id, font, PdfEdit.Drawing.XBrushes.Black, New Point(x, 75))
                gfx.DrawString("SELLER_SKU: " & seller_sku, font, PdfEdit.Drawing.XBrushes.Black, New Point(x, 85))
                gfx.DrawString("QTY: " & quantity, font, PdfEdit.Drawing.XBrushes.Black, New Point(x, 95))
                gfx.Dispose()
            Next
            pdfDoc.SetLicenseInfo("companyName", "licenseKey")
            pdfDoc.Save(System.IO.Path.Combine(folder_path, label_pdf))
            System.Threading.Thread.Sleep(500)
            Return True
        Catch ex As Exception
            Return False
        End Try


    End Function


End Module
