' Builds printable PDF sheets of warehouse locations for one aisle and opens them in the default
' PDF viewer. Clicking the print button runs GenerarPDF3. It queries the locations of the selected
' warehouse and aisle and writes them 35 to a page into a four-column table whose code and
' quantity columns stay blank. It also starts a new page whenever the level in column y changes.
' Pages repeat the same logo, a FOLIO number that starts from the folio text box and grows by one
' per page, the grey header table and a footer image. GenerarPDF4 lays out the same kind of page
' with three columns and a fixed run of blank rows, and both write into C:\MerchantExport under a
' name stamped with the aisle and the current time.
Imports System.Data.Common
Imports System.IO
Imports Newtonsoft.Json
Imports iTextSharp.text
Imports iTextSharp.text.html
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html.simpleparser

Public Class InventoryPrintLocation

    ''' <summary>
    ''' The button produces the location report through GenerarPDF3; GenerarPDF4 is not reached from
    ''' this handler.
    ''' </summary>
    Private Sub BtnImprimir_Click(sender As Object, e As EventArgs) Handles BtnImprimir.Click
        GenerarPDF3()
    End Sub

    ''' <summary>
    ''' Builds the whole report in one pass. The detail table pdfTabl collects the rows of the
    ''' current page and is added and then cleared at each page break, while pdfTabl2 holds only the
    ''' grey header row and is added again at the top of every page. Any exception, from a locked
    ''' output file, a missing image, a non-numeric folio or a failed query, lands in the single
    ''' Catch and shows the same message.
    ''' </summary>
    Private Sub GenerarPDF3()
        ' A4 portrait with 15-point left and right margins and 10-point top and bottom margins.
        Dim doc As New Document(PageSize.A4, 15.0F, 15.0F, 10.0F, 10.0F)

        Dim writer As PdfWriter
        Dim contentByte As PdfContentByte

        Dim baseFontNormal As BaseFont
        Dim fechaDespliegePDF As Date = Date.Now
        Dim Nombre_PDF As String = ""
        Dim CarpetaExistePDF = ""

        CarpetaExistePDF = "C:\MerchantExport"
        ' Creates the export folder on first use so the FileStream below can open a file inside
        ' it.
        If Directory.Exists(CarpetaExistePDF) Then

        Else
            Directory.CreateDirectory(CarpetaExistePDF)
        End If

        ' The stamp joins year, month, day, hour, minute and second, so 5 March 2024 at
        ' 14:09:02 gives "20240305140902".
        Nombre_PDF = CarpetaExistePDF & "\IMPRESION_UBICACIONES_PASILLO_ " & Me.CmbPasillo.Text & "_" & fechaDespliegePDF.ToString("yyyyMMddHHmmss") & ".pdf"
        Dim fsPDF As FileStream = Nothing

        Try
            ' FileMode.Create overwrites a file of the same name, and FileShare.None makes the
            ' open fail while another program holds the file, which is the situation the Catch
            ' message describes.
            fsPDF = New FileStream(Nombre_PDF, FileMode.Create, FileAccess.Write, FileShare.None)
            writer = PdfWriter.GetInstance(doc, fsPDF)

            doc.Open()

            ' Both images are read from the application folder; if either file is missing,
            ' GetInstance throws and the Catch reports it.
            Dim gif As Image = Image.GetInstance(Path.Combine(Application.StartupPath, "LOGO4.JPG"))
            Dim gifFooter As Image = Image.GetInstance(Path.Combine(Application.StartupPath, "PIE_HOJA.JPG"))
            ' CInt throws on empty or non-numeric folio text, which also ends in the Catch.
            Dim lFolio As Integer = CInt(Me.TexFolio.Text)
            contentByte = writer.DirectContent
            doc.NewPage()
            ' Each NewPage below is preceded by EndText and followed by BeginText, so one text
            ' block stays open on the direct content for each page.
            contentByte.BeginText()
            baseFontNormal = FontFactory.GetFont(FontFactory.HELVETICA_BOLD, 12, iTextSharp.text.Font.NORMAL).BaseFont
            ' The logo is scaled to 450 by 90 points and pinned at x 10, y 735 from the
            ' bottom-left corner, so it always sits at the top of the page; the blank paragraphs
            ' around it only push the following content down below it.
            gif.ScaleAbsolute(450.0F, 90.0F)
            gif.SetAbsolutePosition(10, 735)
            doc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, 1, BaseColor.BLACK)))
            ' The run of leading spaces pushes the folio text toward the right side of the line,
            ' beside the logo.
            doc.Add(New Paragraph("                                                                              FOLIO " & lFolio & "", FontFactory.GetFont("Code 128", 18, True, 20, 1, BaseColor.BLACK)))
            doc.Add(gif)
            doc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, 1, BaseColor.BLACK)))
            doc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, 1, BaseColor.BLACK)))
            doc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, 1, BaseColor.BLACK)))
            doc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, 1, BaseColor.BLACK)))
            doc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, 1, BaseColor.BLACK)))
            Dim pdfTabl2 As New PdfPTable(4)

            ' SetWidthPercentage keeps 80:100:280:60 as relative column widths; the percentage it
            ' derives from the rotated A4 width is replaced by WidthPercentage = 100 below, so
            ' only the ratio matters, about 15%, 19%, 54% and 12% of the 520 total.
            pdfTabl2.SetWidthPercentage({80.0F, 100.0F, 280.0F, 60.0F}, PageSize.A4.Rotate)

            ' Header cells are grey and centred (alignment 1), in the same column order the detail
            ' rows use below.
            Dim Hcell2 As New PdfPCell(New Phrase("Id_Ubic", FontFactory.GetFont("Arial", 12, True, 10, 1, BaseColor.BLACK)))
            Hcell2.BackgroundColor = BaseColor.LightGray
            Hcell2.HorizontalAlignment = 1
            pdfTabl2.AddCell(Hcell2)
            Hcell2 = New PdfPCell(New Phrase("UBICACION", FontFactory.GetFont("Arial", 12, True, 10, 1, BaseColor.BLACK)))
            Hcell2.BackgroundColor = BaseColor.LightGray
            Hcell2.HorizontalAlignment = 1
            pdfTabl2.AddCell(Hcell2)
            Hcell2 = New PdfPCell(New Phrase("CODIGO/SKU/DESCRIPCION", FontFactory.GetFont("Arial", 12, True, 10, 1, BaseColor.BLACK)))
            Hcell2.HorizontalAlignment = 1
            Hcell2.BackgroundColor = BaseColor.LightGray
            pdfTabl2.AddCell(Hcell2)
            Hcell2 = New PdfPCell(New Phrase("CANT.", FontFactory.GetFont("Arial", 12, True, 10, 1, BaseColor.BLACK)))
            Hcell2.HorizontalAlignment = 1
            Hcell2.BackgroundColor = BaseColor.LightGray
            pdfTabl2.AddCell(Hcell2)
            pdfTabl2.WidthPercentage = 100
            doc.Add(pdfTabl2)

            ' The detail table has the same column ratio as the header, so its columns line up
            ' under the header cells.
            Dim pdfTabl As New PdfPTable(4)

            pdfTabl.SetWidthPercentage({80.0F, 100.0F, 280.0F, 60.0F}, PageSize.A4.Rotate)

            Dim dtInfo As DataTable

            Dim sSQL As New MySqlConnector.MySqlCommand
            ' Only levels with y of 2 or more are listed, in descending OrderID order. The level
            ' breaks below compare each row's y only with the previous row, so a level that
            ' reappears later in this ordering starts another new page.
            sSQL.CommandText = "SELECT LOCATION, inventoriers_locations_Id, y FROM inventories_locations WHERE warehouse_id =@almacen AND Y >= 2 AND PASILLO =@pasillo ORDER BY  OrderID desc;"
            ' Sends only the first two characters, e.g. "11" from "11-SYDAREX". Text shorter than
            ' two characters throws, and the Catch reports it.
            sSQL.Parameters.AddWithValue("@almacen", Me.CmbAlmacen.Text.Substring(0, 2))
            sSQL.Parameters.AddWithValue("@pasillo", Me.CmbPasillo.Text)

            dtInfo = ModelMain._GetDataTable(sSQL)
            ' The Return still passes through Finally, which disposes the file stream; a table
            ' with zero rows is not Nothing and continues past this check.
            If IsNothing(dtInfo) Then
                contentByte.EndText()
                doc.Close()
                MsgBox("Sin registros encontrados", MsgBoxStyle.Information)
                Return
            End If

            ' contador counts rows processed across the whole result; contador4 tracks the
            ' position toward the next 35-row break and starts at 1 for the first row.
            Dim contador As Integer

            Dim contador4 As Integer = 1
            ' Set when the loop stops right after a page break, so the trailing table and footer
            ' are not added a second time.
            Dim bFinEnSalto As Boolean = False
            ' The first row's level goes onto the page already opened above.
            Dim yanterior As String = If(dtInfo.Rows.Count > 0, dtInfo.Rows(0)("y").ToString, "6")

            For Each xRow As DataRow In dtInfo.Rows

                contador += 1
                ' When y differs from the previous row, the page so far is closed before the
                ' current row is added, so the new level begins at the top of a fresh page.
                If yanterior = xRow("y").ToString Then
                Else
                    yanterior = xRow("y").ToString
                    ' Setting 71 restarts the 35-row count for the new page: the row added next
                    ' has contador4 71 (71 Mod 35 = 1), and the next break fires at 105, after 35
                    ' rows, then at 140, 175 and so on.
                    contador4 = 71
                    pdfTabl.WidthPercentage = 100

                    doc.Add(pdfTabl)
                    gifFooter.ScaleAbsolute(450.0F, 70.0F)
                    gifFooter.SetAbsolutePosition(65, 10)
                    doc.Add(gifFooter)
                    ' One step per closed page, so with folio text 500 the second page reads FOLIO
                    ' 501.
                    lFolio = lFolio + 1
                    contentByte.EndText()
                    doc.NewPage()
                    contentByte.BeginText()
                    ' The current row is still to be added, so this ends the loop only when no row is left.
                    If contador > dtInfo.Rows.Count Then
                        Exit For
                    End If
                    gif.ScaleAbsolute(450.0F, 90.0F)
                    gif.SetAbsolutePosition(10, 735)
                    ' Here the logo is added before the folio line, while the first page adds it
                    ' after; since its position is absolute, both orders place it in the same
                    ' spot.
                    doc.Add(gif)
                    doc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, 1, BaseColor.BLACK)))
                    doc.Add(New Paragraph("                                                                              FOLIO " & lFolio & "", FontFactory.GetFont("Code 128", 18, True, 20, 1, BaseColor.BLACK)))
                    doc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, 1, BaseColor.BLACK)))
                    doc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, 1, BaseColor.BLACK)))
                    doc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, 1, BaseColor.BLACK)))
                    doc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, 1, BaseColor.BLACK)))
                    doc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, 1, BaseColor.BLACK)))
                    pdfTabl2.WidthPercentage = 100
                    doc.Add(pdfTabl2)

                    ' Empties the detail table that was just written, so the new page starts with
                    ' only the current row.
                    pdfTabl.Rows.Clear()
                End If


                ' Column order matches the header: location id, location, then two cells left
                ' empty.
                Hcell2 = New PdfPCell(New Phrase(xRow("inventoriers_locations_Id").ToString, FontFactory.GetFont("Arial", 13, True, 13, 1, BaseColor.BLACK)))
                Hcell2.HorizontalAlignment = 1
                pdfTabl.AddCell(Hcell2)

                Hcell2 = New PdfPCell(New Phrase(xRow("LOCATION").ToString, FontFactory.GetFont("Arial", 13, True, 13, 1, BaseColor.BLACK)))
                Hcell2.HorizontalAlignment = 1
                pdfTabl.AddCell(Hcell2)
                Hcell2 = New PdfPCell(New Phrase("", FontFactory.GetFont("Arial", 14, True, 14, 1, BaseColor.BLACK)))
                Hcell2.HorizontalAlignment = 1
                pdfTabl.AddCell(Hcell2)
                Hcell2 = New PdfPCell(New Phrase("", FontFactory.GetFont("Arial", 14, True, 14, 1, BaseColor.BLACK)))
                Hcell2.HorizontalAlignment = 1
                pdfTabl.AddCell(Hcell2)

                ' Because contador4 only grows or is reset to 71, this test matches at most once,
                ' on the 35th row of the first page; the row has already been added, so unlike a
                ' level change it stays on the page being closed.
                If contador4 = 35 Then
                    pdfTabl.WidthPercentage = 100

                    doc.Add(pdfTabl)
                    gifFooter.ScaleAbsolute(450.0F, 70.0F)
                    gifFooter.SetAbsolutePosition(65, 10)
                    doc.Add(gifFooter)
                    lFolio = lFolio + 1
                    contentByte.EndText()
                    doc.NewPage()
                    contentByte.BeginText()
                    ' When the row that filled the page is the last row, the loop stops with the
                    ' new page still empty and bFinEnSalto set.
                    If contador = dtInfo.Rows.Count Then
                        bFinEnSalto = True
                        Exit For
                    End If
                    gif.ScaleAbsolute(450.0F, 90.0F)
                    gif.SetAbsolutePosition(10, 735)
                    doc.Add(gif)
                    doc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, 1, BaseColor.BLACK)))
                    doc.Add(New Paragraph("                                                                              FOLIO " & lFolio & "", FontFactory.GetFont("Code 128", 18, True, 20, 1, BaseColor.BLACK)))
                    doc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, 1, BaseColor.BLACK)))
                    doc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, 1, BaseColor.BLACK)))
                    doc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, 1, BaseColor.BLACK)))
                    doc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, 1, BaseColor.BLACK)))
                    doc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, 1, BaseColor.BLACK)))
                    pdfTabl2.WidthPercentage = 100
                    doc.Add(pdfTabl2)

                    pdfTabl.Rows.Clear()
                End If
                ' Covers every later multiple of 35 (70, 105, 140, ...), so pages after the first
                ' also hold 35 rows each; VB's And evaluates all three tests every time.
                If contador4 Mod 35 = 0 And Not contador4 = 35 And contador4 <> 0 Then

                    pdfTabl.WidthPercentage = 100
                    doc.Add(pdfTabl)
                    gifFooter.ScaleAbsolute(450.0F, 70.0F)
                    gifFooter.SetAbsolutePosition(65, 10)
                    doc.Add(gifFooter)
                    lFolio = lFolio + 1
                    contentByte.EndText()
                    doc.NewPage()
                    contentByte.BeginText()
                    If contador = dtInfo.Rows.Count Then
                        bFinEnSalto = True
                        Exit For
                    End If
                    gif.ScaleAbsolute(450.0F, 90.0F)
                    gif.SetAbsolutePosition(10, 735)
                    doc.Add(gif)
                    doc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, 1, BaseColor.BLACK)))
                    doc.Add(New Paragraph("                                                                                FOLIO " & lFolio & "", FontFactory.GetFont("Code 128", 18, True, 20, 1, BaseColor.BLACK)))
                    doc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, 1, BaseColor.BLACK)))
                    doc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, 1, BaseColor.BLACK)))
                    doc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, 1, BaseColor.BLACK)))
                    doc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, 1, BaseColor.BLACK)))
                    doc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, 1, BaseColor.BLACK)))

                    pdfTabl2.WidthPercentage = 100
                    doc.Add(pdfTabl2)

                    pdfTabl.Rows.Clear()
                End If


                ' Incremented after the break checks, so a break at 35 is followed by 36 for the
                ' first row of the next page.
                contador4 += 1

            Next

            ' The trailing table and footer are added only when the loop did not end at a page
            ' break.
            If bFinEnSalto Then


            Else
                ' Writes the rows gathered since the last break and the footer of the final page.
                pdfTabl.WidthPercentage = 100

                doc.Add(pdfTabl)
                gifFooter.ScaleAbsolute(450.0F, 70.0F)
                gifFooter.SetAbsolutePosition(65, 10)
                doc.Add(gifFooter)
                lFolio = lFolio + 1

            End If

            ' These resets only touch locals of this call, so each click starts from the folio box
            ' and fresh counters.
            pdfTabl.Rows.Clear()
            pdfTabl2.Rows.Clear()
            contador = 0
            contador4 = 0
            contentByte.EndText()
            writer.Flush()
            doc.Close()

            ' Opens the finished file with the program associated with PDF files.
            Process.Start(Nombre_PDF)
        Catch ex As Exception
            ' Every failure inside the Try shows this message, whatever its actual cause.
            MsgBox("Error al crear el PDF, verifique que el Documento no se encuentre abierto", MsgBoxStyle.Critical)
        Finally
            ' Only the stream is disposed explicitly; the document and writer references are just
            ' set to Nothing.
            If fsPDF IsNot Nothing Then fsPDF.Dispose()
            contentByte = Nothing
            writer = Nothing
            doc = Nothing

        End Try

    End Sub

    ''' <summary>
    ''' Lays out a blank three-column sheet for location, code/SKU/description and quantity. The
    ''' query result only decides whether anything is printed, because the loop writes a fixed count
    ''' of empty rows instead of the returned rows. There are no level breaks, the tables use 95
    ''' percent width, and the FileStream is passed straight to the writer.
    ''' </summary>
    Private Sub GenerarPDF4()
        Dim doc As New Document(PageSize.A4, 15.0F, 15.0F, 10.0F, 10.0F)

        Dim writer As PdfWriter
        Dim contentByte As PdfContentByte

        Dim baseFontNormal As BaseFont
        Dim fechaDespliegePDF As Date = Date.Now
        Dim Nombre_PDF As String = ""
        Dim CarpetaExistePDF = ""

        CarpetaExistePDF = "C:\MerchantExport"
        If Directory.Exists(CarpetaExistePDF) Then

        Else
            Directory.CreateDirectory(CarpetaExistePDF)
        End If

        ' Same folder and time stamp as the location report, but a different prefix, so the two
        ' reports never share a file name.
        Nombre_PDF = CarpetaExistePDF & "\IMPRESION_GENERICO_" & Me.CmbPasillo.Text & "_" & fechaDespliegePDF.ToString("yyyyMMddHHmmss") & ".pdf"

        Try
            writer = PdfWriter.GetInstance(doc, New FileStream(Nombre_PDF, FileMode.Create, FileAccess.Write, FileShare.None))

            doc.Open()

            Dim gif As Image = Image.GetInstance(Path.Combine(Application.StartupPath, "LOGO4.JPG"))
            Dim gifFooter As Image = Image.GetInstance(Path.Combine(Application.StartupPath, "PIE_HOJA.JPG"))
            Dim lFolio As Integer = CInt(Me.TexFolio.Text)
            contentByte = writer.DirectContent
            doc.NewPage()
            contentByte.BeginText()
            baseFontNormal = FontFactory.GetFont(FontFactory.HELVETICA_BOLD, 12, iTextSharp.text.Font.NORMAL).BaseFont
            ' Same logo size and position as the location report, but only three blank paragraphs
            ' of size 10 follow it on the first page.
            gif.ScaleAbsolute(450.0F, 90.0F)
            gif.SetAbsolutePosition(10, 735)
            doc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, 1, BaseColor.BLACK)))
            doc.Add(New Paragraph("                                                                              FOLIO " & lFolio & "", FontFactory.GetFont("Code 128", 18, True, 20, 1, BaseColor.BLACK)))
            doc.Add(gif)
            doc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 10, True, 10, 1, BaseColor.BLACK)))
            doc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 10, True, 10, 1, BaseColor.BLACK)))
            doc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 10, True, 10, 1, BaseColor.BLACK)))


            Dim pdfTabl2 As New PdfPTable(3)

            ' Relative widths 120:320:70 of 510, about 24%, 63% and 14%, spread over 95 percent of
            ' the page width set below.
            pdfTabl2.SetWidthPercentage({120.0F, 320.0F, 70.0F}, PageSize.A4.Rotate)

            Dim Hcell2 As New PdfPCell(New Phrase("UBICACION", FontFactory.GetFont("Arial", 12, True, 10, 1, BaseColor.BLACK)))
            Hcell2.BackgroundColor = BaseColor.LightGray
            Hcell2.HorizontalAlignment = 1
            pdfTabl2.AddCell(Hcell2)
            Hcell2 = New PdfPCell(New Phrase("CODIGO/SKU/DESCRIPCION", FontFactory.GetFont("Arial", 12, True, 10, 1, BaseColor.BLACK)))
            Hcell2.HorizontalAlignment = 1
            Hcell2.BackgroundColor = BaseColor.LightGray
            pdfTabl2.AddCell(Hcell2)
            Hcell2 = New PdfPCell(New Phrase("CANT.", FontFactory.GetFont("Arial", 12, True, 10, 1, BaseColor.BLACK)))
            Hcell2.HorizontalAlignment = 1
            Hcell2.BackgroundColor = BaseColor.LightGray
            pdfTabl2.AddCell(Hcell2)
            pdfTabl2.WidthPercentage = 95
            doc.Add(pdfTabl2)

            Dim pdfTabl As New PdfPTable(3)

            pdfTabl.SetWidthPercentage({120.0F, 320.0F, 70.0F}, PageSize.A4.Rotate)

            Dim dtInfo As DataTable

            Dim sSQL As New MySqlConnector.MySqlCommand
            ' Adds inventoriers_locations_Id > 11000 and ascending OrderID, but only the Nothing
            ' check below depends on the result.
            sSQL.CommandText = "SELECT LOCATION, inventoriers_locations_Id, y FROM inventories_locations WHERE warehouse_id =@almacen AND Y >= 2 AND PASILLO =@pasillo AND inventoriers_locations_Id > 11000 ORDER BY  OrderID;"
            sSQL.Parameters.AddWithValue("@almacen", Me.CmbAlmacen.Text.Substring(0, 2))
            sSQL.Parameters.AddWithValue("@pasillo", Me.CmbPasillo.Text)

            dtInfo = ModelMain._GetDataTable(sSQL)

            If IsNothing(dtInfo) Then
                MsgBox("Sin registros encontrados", MsgBoxStyle.Information)
                Return
            End If

            Dim contador As Integer

            Dim contador4 As Integer = 1
            ' 12250 rows at 35 per page give exactly 350 breaks, at contador4 35, 70, ..., 12250.
            ' The last row lands on a break, so a final page gets the logo, folio and header, and
            ' after the loop it receives a table with no rows and the footer.
            For ii = 1 To 12250
                contador += 1


                Hcell2 = New PdfPCell(New Phrase("", FontFactory.GetFont("Arial", 13, True, 13, 1, BaseColor.BLACK)))
                Hcell2.HorizontalAlignment = 1
                pdfTabl.AddCell(Hcell2)

                Hcell2 = New PdfPCell(New Phrase("", FontFactory.GetFont("Arial", 14, True, 14, 1, BaseColor.BLACK)))
                Hcell2.HorizontalAlignment = 1
                pdfTabl.AddCell(Hcell2)
                Hcell2 = New PdfPCell(New Phrase(" ", FontFactory.GetFont("Arial", 14, True, 14, 1, BaseColor.BLACK)))
                Hcell2.HorizontalAlignment = 1
                pdfTabl.AddCell(Hcell2)

                ' With no end-of-data test here, every break opens a new page and adds the logo,
                ' folio line and header straight away.
                If contador4 = 35 Then
                    pdfTabl.WidthPercentage = 95

                    doc.Add(pdfTabl)
                    gifFooter.ScaleAbsolute(450.0F, 70.0F)
                    gifFooter.SetAbsolutePosition(65, 10)
                    doc.Add(gifFooter)
                    lFolio = lFolio + 1
                    contentByte.EndText()
                    doc.NewPage()
                    contentByte.BeginText()

                    gif.ScaleAbsolute(450.0F, 90.0F)
                    gif.SetAbsolutePosition(10, 735)
                    doc.Add(gif)
                    doc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, 1, BaseColor.BLACK)))
                    doc.Add(New Paragraph("                                                                              FOLIO " & lFolio & "", FontFactory.GetFont("Code 128", 18, True, 20, 1, BaseColor.BLACK)))
                    doc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, 1, BaseColor.BLACK)))
                    doc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, 1, BaseColor.BLACK)))
                    doc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, 1, BaseColor.BLACK)))
                    doc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, 1, BaseColor.BLACK)))
                    pdfTabl2.WidthPercentage = 95
                    doc.Add(pdfTabl2)

                    pdfTabl.Rows.Clear()
                End If
                ' Handles 70, 105, 140 and every later multiple of 35, so each page holds 35 blank
                ' rows.
                If contador4 Mod 35 = 0 And Not contador4 = 35 And contador4 <> 0 Then

                    pdfTabl.WidthPercentage = 95
                    doc.Add(pdfTabl)
                    gifFooter.ScaleAbsolute(450.0F, 70.0F)
                    gifFooter.SetAbsolutePosition(65, 10)
                    doc.Add(gifFooter)
                    lFolio = lFolio + 1
                    contentByte.EndText()
                    doc.NewPage()
                    contentByte.BeginText()


                    gif.ScaleAbsolute(450.0F, 90.0F)
                    gif.SetAbsolutePosition(10, 735)
                    doc.Add(gif)
                    doc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, 1, BaseColor.BLACK)))
                    doc.Add(New Paragraph("                                                                                FOLIO " & lFolio & "", FontFactory.GetFont("Code 128", 18, True, 20, 1, BaseColor.BLACK)))
                    doc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, 1, BaseColor.BLACK)))
                    doc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, 1, BaseColor.BLACK)))
                    doc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, 1, BaseColor.BLACK)))
                    doc.Add(New Paragraph(" ", FontFactory.GetFont("Arial", 8, True, 10, 1, BaseColor.BLACK)))

                    pdfTabl2.WidthPercentage = 95
                    doc.Add(pdfTabl2)

                    pdfTabl.Rows.Clear()
                End If


                contador4 += 1
            Next

            ' Added unconditionally, unlike GenerarPDF3, which skips this step when the data ended
            ' at a break.
            pdfTabl.WidthPercentage = 95

            doc.Add(pdfTabl)
            gifFooter.ScaleAbsolute(450.0F, 70.0F)
            gifFooter.SetAbsolutePosition(65, 10)
            doc.Add(gifFooter)
            lFolio = lFolio + 1

            pdfTabl.Rows.Clear()
            pdfTabl2.Rows.Clear()
            contador = 0
            contador4 = 0
            contentByte.EndText()
            writer.Flush()
            doc.Close()

            ' Opens the finished file with the program associated with PDF files; errors before
            ' this point show the same message as the location report.
            Process.Start(Nombre_PDF)
        Catch ex As Exception
            MsgBox("Error al crear el PDF, verifique que el Documento no se encuentre abierto", MsgBoxStyle.Critical)
        Finally
            contentByte = Nothing
            writer = Nothing
            doc = Nothing

        End Try

    End Sub

End Class
