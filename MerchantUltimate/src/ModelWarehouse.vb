' Builds a one-page landscape Letter PDF pick label for a sale order, saves it under
' C:\MerchantExport\ptk, and sends it straight to the default printer. The single-item and kit
' routines follow the same sequence: prefix the order id, generate its barcode, draw a header,
' draw the customer and product blocks, stamp the printing user and time, save, then print. The
' header shows the barcode image, order date, reference number, marketplace acronym, carrier and
' tracking number. Both routines read the shared ds_userinfo dataset, whose first table must hold
' at least one row with a user_fullname column.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.IO
Imports System.IO.Directory
Imports Telerik.WinControls.UI


Partial Module ModelWarehouse


#Region "PTK"



    ''' <summary>
    ''' Draws a label for one product line, using the values from one sale order detail, then prints
    ''' it. The arguments are typed Object, so DBNull values can be passed in; only carrier,
    ''' tracking and recipient are checked for DBNull.
    ''' </summary>
    Sub _getPTK_Laser(ByVal sale_order_id As Object, ByVal sale_order_detail_id As Object, ByVal customer_id As Object, ByVal reference_order_number As Object, ByVal seller_sku As Object, ByVal product_name As Object, ByVal supplier_name As Object, ByVal date_add As Object, ByVal quantity As Object, ByVal carrier_name As Object, ByVal tracking_number As Object, ByVal shipping_recipient As Object, ByVal location_name As Object)


        ' The zero prefix is part of the id from here on, so the barcode, the image path and the
        ' PDF name all use the same form. For example, id 1234 becomes "01234", giving
        ' bc_01234.jpg and ptk_01234.pdf.
        sale_order_id = "0" & sale_order_id
        _generateBarCode(sale_order_id)

        ' With True, the barcode image is drawn in the top-left corner; the Else branch would
        ' print the plain text "SO:" plus the id at the same spot.
        Dim includebarcode As Boolean = True
        ' Labels for the same order id get the same file name here, so printing an order again
        ' writes to the same path.
        Dim ptk_path As String = "C:\MerchantExport\ptk"
        Dim ptk_filename As String = "ptk_" & sale_order_id & ".pdf"
        ' Check directory
        If Not Directory.Exists(ptk_path) Then
            Directory.CreateDirectory(ptk_path)
        End If

        ' creamos las nuevo objeto PdfDocument
        Dim pdf As New PdfEdit.Pdf.PdfDocument()
        ' creamos las fuentes que se han de usar
        Dim fontBarCode As New PdfEdit.Drawing.XFont("Code 128", 70)
        Dim fontBarCode_number As New PdfEdit.Drawing.XFont("Arial", 6)
        Dim font As New PdfEdit.Drawing.XFont("Arial", 9)
        Dim fontBig As New PdfEdit.Drawing.XFont("Arial", 12)
        Dim fontBigBig As New PdfEdit.Drawing.XFont("Arial", 15)
        ' creamos los objetos XPen para dibujar las lineas
        Dim pen As New PdfEdit.Drawing.XPen(System.Drawing.Color.Black, 1)

        ' creamos una nueva pagina en el documento PDF
        Dim myPage1 As PdfEdit.Pdf.PdfPage = pdf.AddPage()
        ' Orientation is set before Size, and the printer settings below also ask for landscape,
        ' so the drawing coordinates and the printout agree.
        myPage1.Orientation = PdfEdit.PageOrientation.Landscape
        myPage1.Size = PdfEdit.PageSize.Letter

        ' creamos el objeto XGraphics para poder dibujar sobre la pagina
        Dim gfx As PdfEdit.Drawing.XGraphics = PdfEdit.Drawing.XGraphics.FromPdfPage(myPage1)

        '--------------------------------------------------------------------------------------------------------------------------------------------------

        If includebarcode = True Then
            ' The image path is built from the same prefixed id that was just passed to
            ' _generateBarCode. The header uses negative y values, which places it above the y = 0
            ' line that the body starts from.
            Dim bc As PdfEdit.Drawing.XImage = PdfEdit.Drawing.XImage.FromFile("C:\MerchantExport\barcodes\bc_" & sale_order_id & ".jpg")
            gfx.DrawImage(bc, New Point(5, - 60))
        Else
            gfx.DrawString("SO:" & sale_order_id, font, PdfEdit.Drawing.XBrushes.Black, New Point(5, - 60))
        End If
        ' The yyyy-MM-dd pattern is only applied when date_add holds a formattable value such as a
        ' Date; other values are written by their own text form.
        Dim date_add_format As String = String.Format("{0:yyyy-MM-dd}", date_add)
        gfx.DrawString("*" & date_add_format & "*", font, PdfEdit.Drawing.XBrushes.Black, New System.Drawing.Point(150, - 40))

        '--------------------------------------------------------------------------------------------------------------------------------------------------
        ' PREPARE CUSTOMER NAME
        Dim supplierAcronym As String
        Dim supplierNameFull As String
        ' The late-bound Select maps a fixed set of numeric customer ids to two-letter acronyms.
        ' Any id not listed, including one that fails to match numerically, falls to "OT". Only
        ' the acronym is drawn on the label.
        Select Case customer_id
            Case 14
                supplierAcronym = "GP"
                supplierNameFull = "Groupon"
            Case 20
                supplierAcronym = "FB"
                supplierNameFull = "Facebook"
            Case 23
                supplierAcronym = "LN"
                supplierNameFull = "Linio"
            Case 27
                supplierAcronym = "ML"
                supplierNameFull = "Mercadolibre"
            Case 53
                supplierAcronym = "AZ"
                supplierNameFull = "Amazon"
            Case 80
                supplierAcronym = "CS"
                supplierNameFull = "Claroshop"
            Case 81
                supplierAcronym = "WM"
                supplierNameFull = "Walmart"
            Case 96
                supplierAcronym = "EK"
                supplierNameFull = "Elektra"
            Case 100
                supplierAcronym = "LP"
                supplierNameFull = "LiverPool"
            Case 102
                supplierAcronym = "CP"
                supplierNameFull = "Coppel"
            Case Else
                supplierAcronym = "OT"
                supplierNameFull = "Groupon"
        End Select
        '--------------------------------------------------------------------------------------------------------------------------------------------------
        gfx.DrawString("* " & reference_order_number & "*", font, PdfEdit.Drawing.XBrushes.Black, New System.Drawing.Point(150, - 30))
        ' The acronym is printed in the larger font just below the reference number, so the
        ' channel can be read at a glance.
        gfx.DrawString(supplierAcronym, fontBig, PdfEdit.Drawing.XBrushes.Black, New System.Drawing.Point(150, - 10))
        '--------------------------------------------------------------------------------------------------------------------------------------------------

        If IsDBNull(carrier_name) Then
            ' Only DBNull is replaced with "NA"; a Nothing value is passed to DrawString
            ' unchanged.
            carrier_name = "NA"
        End If
        gfx.DrawString(carrier_name, font, PdfEdit.Drawing.XBrushes.Black, New System.Drawing.Point(150, 0))
        If IsDBNull(tracking_number) Then
            tracking_number = "NA"
        End If
        gfx.DrawString(tracking_number, font, PdfEdit.Drawing.XBrushes.Black, New System.Drawing.Point(150, 15))


        '--------------------------------------------------------------------------------------------------------------------------------------------------
        'Line separator
        gfx.DrawLine(pen, New Point(5, 30), New Point(300, 30))
        '--------------------------------------------------------------------------------------------------------------------------------------------------

        gfx.DrawString("Informacion del Cliente", fontBig, PdfEdit.Drawing.XBrushes.Black, New Point(5, 60))

        If IsDBNull(shipping_recipient) Then
            ' Same DBNull-to-"NA" rule as the carrier and tracking fields. location_name,
            ' seller_sku and the other product fields get no such check.
            shipping_recipient = "NA"
        End If

        gfx.DrawString(shipping_recipient, fontBig, PdfEdit.Drawing.XBrushes.Black, New Point(5, 80))

        '--------------------------------------------------------------------------------------------------------------------------------------------------
        'Line separator
        gfx.DrawLine(pen, New Point(5, 100), New Point(300, 100))
        '--------------------------------------------------------------------------------------------------------------------------------------------------

        gfx.DrawString("Informacion del Producto", fontBig, PdfEdit.Drawing.XBrushes.Black, New Point(5, 120))
        gfx.DrawString("Ubicacion", font, PdfEdit.Drawing.XBrushes.Black, New Point(5, 140))

        gfx.DrawString("Item", font, PdfEdit.Drawing.XBrushes.Black, New Point(75, 140))

        gfx.DrawString("Cantidad", font, PdfEdit.Drawing.XBrushes.Black, New Point(200, 140))

        'Line separator
        gfx.DrawLine(pen, New Point(5, 145), New Point(300, 145))

        ' The columns sit at x = 5 (location), 75 (item) and 230 (quantity); the quantity value is
        ' drawn right of its 200 heading so the larger font lines up under it.
        gfx.DrawString(location_name, font, PdfEdit.Drawing.XBrushes.Black, New Point(5, 160))

        gfx.DrawString(seller_sku, fontBig, PdfEdit.Drawing.XBrushes.Black, New Point(75, 160))
        ' The product name and supplier name use the 6-point font, stacked 10 and 20 units below
        ' the SKU, so long names fit in the narrow item column.
        gfx.DrawString(product_name, fontBarCode_number, PdfEdit.Drawing.XBrushes.Black, New Point(75, 170))
        gfx.DrawString(supplier_name, fontBarCode_number, PdfEdit.Drawing.XBrushes.Black, New Point(75, 180))

        ' quantity is an Object and is converted to text implicitly, so a number prints as its
        ' plain digits.
        gfx.DrawString(quantity, fontBigBig, PdfEdit.Drawing.XBrushes.Black, New Point(230, 160))
        '--------------------------------------------------------------------------------------------------------------------------------------------------
        'Line separator
        gfx.DrawLine(pen, New Point(5, 190), New Point(300, 190))
        Dim dateprinted = DateTime.Now
        ' The footer reads row 0 of table 0 of ds_userinfo, so that dataset must already be loaded
        ' before a label is printed.
        gfx.DrawString(ds_userinfo.Tables(0).Rows(0)("user_fullname"), fontBarCode_number, PdfEdit.Drawing.XBrushes.Black, New Point(5, 200))
        ' The "u" format gives the universal sortable pattern, date then time with a trailing Z.
        ' DateTime.Now is local time and is not converted to UTC first.
        gfx.DrawString(dateprinted.ToString("u"), fontBarCode_number, PdfEdit.Drawing.XBrushes.Black, New Point(75, 200))
        '--------------------------------------------------------------------------------------------------------------------------------------------------
        ' salvamos el PDF
        gfx.Dispose()

        pdf.SetLicenseInfo("companyName", "licenseKey")
        ' The document is written to disk before printing because the print component takes a file
        ' path, not the in-memory document.
        pdf.Save(ptk_path & "\" & ptk_filename)

        ' INIT Printing
        Dim printDoc As New PdfPrintingNet.PdfPrint("demoCompany", "demoKey")
        ' This is the same path the PDF was just saved to.
        Dim fileName As String = ptk_path & "\" & ptk_filename
        printDoc.Copies = 1
        printDoc.IsLandscape = True
        ' FitToPage scaling, together with centering, lets the printer scale the whole drawn area,
        ' including the header drawn at negative y, onto the sheet.
        printDoc.Scale = PdfPrintingNet.PdfPrint.ScaleTypes.FitToPage
        printDoc.IsContentCentered = True

        ' A new PrinterSettings reports the system default printer as its PrinterName. If reading
        ' it throws, an empty name is passed to the print component instead.
        Dim pd As New System.Drawing.Printing.PrinterSettings()
        Dim defPrinter As String
        Try
            defPrinter = pd.PrinterName
        Catch ex As Exception
            defPrinter = ""
        Finally
            pd = Nothing
        End Try

        printDoc.PrinterName = defPrinter
        ' Printing is synchronous from this routine's point of view, and the returned status is
        ' not reported to the caller.
        Dim result As PdfPrintingNet.PdfPrint.Status = printDoc.Print(fileName)

        If result = PdfPrintingNet.PdfPrint.Status.OK Then
        Else
        End If

        ' FIN Printing


    End Sub

    ''' <summary>
    ''' Draws a label for a kit: the header and customer block match the single-item label, but the
    ''' product block lists each selected row of KitItems. array_location_name is indexed by the
    ''' same row position as KitItems.Rows, so it must have an entry for every row index that is
    ''' checked.
    ''' </summary>
    Sub _getPTK_KIT_Laser(ByVal sale_order_id As Object, ByVal sale_order_detail_id As Object, ByVal customer_id As Object, ByVal reference_order_number As Object, ByVal seller_sku As Object, ByVal product_name As Object, ByVal supplier_name As Object, ByVal date_add As Object, ByVal quantity As Object, ByVal carrier_name As Object, ByVal tracking_number As Object, ByVal shipping_recipient As Object, ByVal KitItems As Object, ByVal array_location_name As Object)

        ' As in the single-item label, the zero-prefixed id is used for the barcode, the image
        ' path and the PDF name alike.
        sale_order_id = "0" & sale_order_id
        _generateBarCode(sale_order_id)

        Dim ptk_path As String = "C:\MerchantExport\ptk"
        Dim ptk_filename As String = "ptk_" & sale_order_id & ".pdf"
        ' Check directory
        If Not Directory.Exists(ptk_path) Then
            Directory.CreateDirectory(ptk_path)
        End If

        ' creamos las nuevo objeto PdfDocument
        Dim pdf As New PdfEdit.Pdf.PdfDocument()
        ' creamos las fuentes que se han de usar
        Dim fontBarCode As New PdfEdit.Drawing.XFont("Code 128", 70)
        Dim fontBarCode_number As New PdfEdit.Drawing.XFont("Arial", 6)
        Dim font As New PdfEdit.Drawing.XFont("Arial", 9)
        Dim fontBig As New PdfEdit.Drawing.XFont("Arial", 12)
        Dim fontBigBig As New PdfEdit.Drawing.XFont("Arial", 15)

        ' creamos los objetos XPen para dibujar las lineas
        Dim pen As New PdfEdit.Drawing.XPen(System.Drawing.Color.Black, 1)
        Dim penThin As New PdfEdit.Drawing.XPen(System.Drawing.Color.Black, 0.5)

        ' creamos una nueva pagina en el documento PDF
        Dim myPage1 As PdfEdit.Pdf.PdfPage = pdf.AddPage()
        myPage1.Orientation = PdfEdit.PageOrientation.Landscape
        myPage1.Size = PdfEdit.PageSize.Letter

        ' creamos el objeto XGraphics para poder dibujar sobre la pagina
        Dim gfx As PdfEdit.Drawing.XGraphics = PdfEdit.Drawing.XGraphics.FromPdfPage(myPage1)
        ' Here the barcode is always drawn; it sits at y = -40, which is 20 units lower than on
        ' the single-item label, on the same line as the date.
        Dim bc As PdfEdit.Drawing.XImage = PdfEdit.Drawing.XImage.FromFile("C:\MerchantExport\barcodes\bc_" & sale_order_id & ".jpg")

        gfx.DrawImage(bc, New Point(5, - 40))
        Dim date_add_format As String = String.Format("{0:yyyy-MM-dd}", date_add)
        gfx.DrawString("*" & date_add_format & "*", font, PdfEdit.Drawing.XBrushes.Black, New System.Drawing.Point(150, - 40))

        '--------------------------------------------------------------------------------------------------------------------------------------------------
        ' PREPARE CUSTOMER NAME
        Dim supplierAcronym As String
        ' Filled by the If chain below, but only the acronym is printed.
        Dim supplierNameFull As String
        ' Same ids and acronyms as the single-item label; any other id prints "OT".
        If customer_id = 14 Then
            supplierAcronym = "GP"
            supplierNameFull = "Groupon"
        ElseIf customer_id = 20 Then
            supplierAcronym = "FB"
            supplierNameFull = "Facebook"
        ElseIf customer_id = 23 Then
            supplierAcronym = "LN"
            supplierNameFull = "Linio"
        ElseIf customer_id = 27 Then
            supplierAcronym = "ML"
            supplierNameFull = "Mercadolibre"
        ElseIf customer_id = 53 Then
            supplierAcronym = "AZ"
            supplierNameFull = "Amazon"
        ElseIf customer_id = 80 Then
            supplierAcronym = "CS"
            supplierNameFull = "Claroshop"
        ElseIf customer_id = 81 Then
            supplierAcronym = "WM"
            supplierNameFull = "Walmart"
        ElseIf customer_id = 96 Then
            supplierAcronym = "EK"
            supplierNameFull = "Elektra"
        ElseIf customer_id = 100 Then
            supplierAcronym = "LP"
            supplierNameFull = "LiverPool"
        ElseIf customer_id = 102 Then
            supplierAcronym = "CP"
            supplierNameFull = "Coppel"
        Else
            supplierAcronym = "OT"
            supplierNameFull = "Groupon"
        End If
        '--------------------------------------------------------------------------------------------------------------------------------------------------
        gfx.DrawString("* " & reference_order_number & "*", font, PdfEdit.Drawing.XBrushes.Black, New System.Drawing.Point(150, - 30))
        gfx.DrawString(supplierAcronym, fontBig, PdfEdit.Drawing.XBrushes.Black, New System.Drawing.Point(150, - 10))

        If IsDBNull(carrier_name) Then
            carrier_name = "NA"
        End If
        gfx.DrawString(carrier_name, font, PdfEdit.Drawing.XBrushes.Black, New System.Drawing.Point(150, 0))
        If IsDBNull(tracking_number) Then
            tracking_number = "NA"
        End If
        gfx.DrawString(tracking_number, font, PdfEdit.Drawing.XBrushes.Black, New System.Drawing.Point(150, 15))

        '--------------------------------------------------------------------------------------------------------------------------------------------------
        'Line separator
        gfx.DrawLine(pen, New Point(5, 30), New Point(300, 30))
        '--------------------------------------------------------------------------------------------------------------------------------------------------

        gfx.DrawString("Informacion del Cliente", fontBig, PdfEdit.Drawing.XBrushes.Black, New Point(5, 60))

        If IsDBNull(shipping_recipient) Then
            shipping_recipient = "NA"
        End If

        gfx.DrawString(shipping_recipient, fontBig, PdfEdit.Drawing.XBrushes.Black, New Point(5, 80))

        '--------------------------------------------------------------------------------------------------------------------------------------------------
        'Line separator
        gfx.DrawLine(pen, New Point(5, 100), New Point(300, 100))
        '--------------------------------------------------------------------------------------------------------------------------------------------------

        gfx.DrawString("Informacion del Kit", fontBig, PdfEdit.Drawing.XBrushes.Black, New Point(5, 120))
        gfx.DrawString("Ubicacion", font, PdfEdit.Drawing.XBrushes.Black, New Point(5, 140))

        gfx.DrawString("Item", font, PdfEdit.Drawing.XBrushes.Black, New Point(75, 140))
        gfx.DrawString("Cantidad", font, PdfEdit.Drawing.XBrushes.Black, New Point(200, 140))

        'Line separator
        gfx.DrawLine(pen, New Point(5, 145), New Point(300, 145))

        ' pos_y is the top of the next kit row; it starts just under the column headings and their
        ' separator at 145.
        Dim pos_y As Integer = 160
        ' KitItems is late-bound and read as grid rows, each with named cells. An empty grid draws
        ' no rows and leaves pos_y at 160.
        For x As Integer = 0 To KitItems.Rows.Count() - 1
            ' Only rows whose chk_kit cell is true are drawn; unchecked rows are skipped and do
            ' not use any vertical space.
            If KitItems.Rows(x).Cells("chk_kit").Value Then
                ' The location comes from array_location_name at the grid row index x, not from a
                ' running count of checked rows.
                gfx.DrawString(array_location_name(x), font, PdfEdit.Drawing.XBrushes.Black, New Point(5, pos_y))
                gfx.DrawString(KitItems.Rows(x).Cells("kit_seller_sku").Value, fontBig, PdfEdit.Drawing.XBrushes.Black, New Point(75, pos_y))
                gfx.DrawString(KitItems.Rows(x).Cells("kit_product_name").Value, fontBarCode_number, PdfEdit.Drawing.XBrushes.Black, New Point(75, pos_y + 10))
                gfx.DrawString(KitItems.Rows(x).Cells("kit_supplier_name").Value, fontBarCode_number, PdfEdit.Drawing.XBrushes.Black, New Point(75, pos_y + 20))
                gfx.DrawString(KitItems.Rows(x).Cells("kit_quantity").Value, fontBigBig, PdfEdit.Drawing.XBrushes.Black, New Point(230, pos_y))
                ' The thin separator sits 30 units under the row top, below the two small-font
                ' lines at +10 and +20.
                gfx.DrawLine(penThin, New Point(5, pos_y + 30), New Point(300, pos_y + 30))
                ' Each checked row takes 50 units. For example, with two checked rows they are
                ' drawn at y = 160 and 210, pos_y ends at 260, and the footer goes to 265. Nothing
                ' starts a second page, so many checked rows run past the page height.
                pos_y = pos_y + 50
            End If
        Next

        Dim dateprinted = DateTime.Now
        ' The footer follows the last drawn row (pos_y + 5) instead of a fixed y, so it moves down
        ' as more kit items are checked.
        gfx.DrawString(ds_userinfo.Tables(0).Rows(0)("user_fullname"), fontBarCode_number, PdfEdit.Drawing.XBrushes.Black, New Point(5, pos_y + 5))
        gfx.DrawString(dateprinted.ToString("u"), fontBarCode_number, PdfEdit.Drawing.XBrushes.Black, New Point(75, pos_y + 5))


        '--------------------------------------------------------------------------------------------------------------------------------------------------
        ' salvamos el PDF
        gfx.Dispose()

        pdf.SetLicenseInfo("companyName", "licenseKey")
        pdf.Save(ptk_path & "\" & ptk_filename)


        ' INIT Printing
        Dim printDoc As New PdfPrintingNet.PdfPrint("demoCompany", "demoKey")
        Dim fileName As String = ptk_path & "\" & ptk_filename
        printDoc.Copies = 1
        printDoc.IsLandscape = True
        printDoc.Scale = PdfPrintingNet.PdfPrint.ScaleTypes.FitToPage
        printDoc.IsContentCentered = True


        Dim pd As New System.Drawing.Printing.PrinterSettings()
        Dim defPrinter As String
        Try
            defPrinter = pd.PrinterName
        Catch ex As Exception
            defPrinter = ""
        Finally
            pd = Nothing
        End Try

        printDoc.PrinterName = defPrinter
        ' The same default-printer lookup and print settings as the single-item label apply here,
        ' so both label types print alike.
        Dim result As PdfPrintingNet.PdfPrint.Status = printDoc.Print(fileName)

        If result = PdfPrintingNet.PdfPrint.Status.OK Then
        Else
        End If

        ' FIN Printing
    End Sub

#End Region

End Module
