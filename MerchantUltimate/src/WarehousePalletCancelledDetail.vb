' A form shows a pallet's detail rows in a grid and turns them into a landscape PDF, a printed
' copy or a CSV file, all under C:\MerchantExport. The constructor receives the rows, the batch
' text and the type, and the load handler binds the rows to the grid. The PDF export and the print
' routine build the same table from the grid's columns and cells. Both fetch the delivering and
' receiving user names for the batch and pass them to the page event, and both write the same file
' name.
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports iTextSharp.text.html
Imports iTextSharp.text.xml
Imports System.IO
Imports System.Net.Mail
Imports MerchantBLLWinForm
Imports PdfPrintingNet
Public Class WarehousePalletCancelledDetail
    Dim dtDetail As DataTable
    Dim dtUsers As DataTable
    Public Pallets As String = String.Empty
    Public Tipos As String = String.Empty
    Dim UserName As String = String.Empty
    Dim namerecibe As String = String.Empty
    Dim range As String = ""
    Dim id As String = String.Empty
    ''' <summary>
    ''' The data-access object that supplies the delivering and receiving users for a batch in both
    ''' the PDF export and the print routine.
    ''' </summary>
    Public palletdetail As New AccessData.AD_DetallePallet
    ''' <summary>
    ''' Stores the rows, batch and type before InitializeComponent, so they are already set when the
    ''' Load event fires.
    ''' </summary>
    Public Sub New(data As DataTable, pallet As String, tipo As String)
        dtDetail = data
        Pallets = pallet
        Tipos = tipo
        InitializeComponent()
    End Sub
    Private Sub WarehousePalletCancelledDetail_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Reads the pallet id from the first row's "Id Pallet" column to build the title.
            id = dtDetail.Rows.Item(0).Item("Id Pallet").ToString
            Me.lblDescripcion.Text = "Detalle del pallet " + Tipos + " No." + id

            Me.lblDesc.Text = "Batch No. " + Pallets


            If Not dtDetail Is Nothing AndAlso dtDetail.Rows.Count > 0 Then
                Me.dgvPalletDetail.DataSource = dtDetail
            End If

        Catch ex As Exception
            ' Rethrows the original exception unchanged, so a load failure reaches the caller.
            Throw
        End Try
    End Sub
    Public Sub ExportarPDF(ByVal dgw As DataGridView)
        ' Only the first returned row is used: "Entrega" becomes the delivering name and "Recibe"
        ' the receiving name.
        dtUsers = palletdetail.GetUsersDeliveryReceptPallet(Pallets)

        UserName = dtUsers.Rows.Item(0).Item("Entrega").ToString
        namerecibe = dtUsers.Rows.Item(0).Item("Recibe").ToString
        Dim bfArialUniCode As BaseFont = BaseFont.CreateFont("Helvetica", "Cp1250", True)
        ' There is one PDF column per grid column, so each header and each row fills exactly one
        ' table row.
        Dim tabla_pdf As New PdfPTable(dgw.ColumnCount)
        tabla_pdf.DefaultCell.Padding = 3
        tabla_pdf.WidthPercentage = 100
        tabla_pdf.HorizontalAlignment = 0
        tabla_pdf.DefaultCell.BorderWidth = 1
        Dim fuente As Font = FontFactory.GetFont("Arial", 10)
        Dim fuente2 As Font = FontFactory.GetFont("Arial", 8)
        'encabezado
        For Each columna As DataGridViewColumn In dgw.Columns
            Dim celda As New PdfPCell(New Phrase(columna.HeaderText, fuente))
            ' Header cells get a light grey fill and the 10-point font, while data cells use the
            ' 8-point font.
            celda.BackgroundColor = New BaseColor(240, 240, 240)
            tabla_pdf.AddCell(celda)
        Next

        For Each fila As DataGridViewRow In dgw.Rows

            For Each col As DataGridViewCell In fila.Cells
                Try
                    ' A cell whose Value is Nothing throws at ToString and is skipped without
                    ' adding a cell.
                    tabla_pdf.AddCell(New Phrase(col.Value.ToString(), fuente2))
                Catch

                End Try
            Next
        Next
        Dim exportDir = "C:\" + "MerchantExport\"
        If Not Directory.Exists(exportDir) Then Directory.CreateDirectory(exportDir)

        ' FileMode.Create overwrites an earlier file, so type B with batch 7 always writes
        ' C:\MerchantExport\B_7.pdf.
        Using stream As New FileStream(exportDir + Tipos + "_" + Pallets + ".pdf", FileMode.Create)
            ' Uses a rotated Letter page, giving landscape, with margins of 30 left, 20 right, 50
            ' top and 40 bottom points.
            Dim pdfDoc As New Document(iTextSharp.text.PageSize.LETTER.Rotate, 30.0F, 20.0F, 50.0F, 40.0F)
            Dim pw = PdfWriter.GetInstance(pdfDoc, stream)

            ' The page event is attached before Open, so it is already in place for the first
            ' page.
            pw.PageEvent = New HeaderFoter(Pallets, UserName, namerecibe, Tipos)

            pdfDoc.Open()
            pdfDoc.Add(tabla_pdf)
            ' Closing the document flushes the PDF into the stream before the Using block disposes
            ' it.
            pdfDoc.Close()
            stream.Close()
        End Using

        ' Opens the export folder in the shell rather than the PDF itself.
        System.Diagnostics.Process.Start("C:\MerchantExport")
    End Sub
    Private Sub BtnExportar_Click(sender As Object, e As EventArgs) Handles BtnExportar.Click
        ExportarPDF(dgvPalletDetail)
    End Sub

    Private Sub BtnImprimir_Click(sender As Object, e As EventArgs) Handles BtnImprimir.Click
        PrintPDF(dgvPalletDetail)
    End Sub

    Private Sub btnExportcsv_Click(sender As Object, e As EventArgs) Handles btnExportcsv.Click
        Dim fecha As DateTime = DateTime.Now()
        Dim exportDir = "C:\" + "MerchantExport"

        If Not Directory.Exists(exportDir) Then Directory.CreateDirectory(exportDir)
        ' Including header text puts the column names as the first CSV line.
        dgvPalletDetail.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText
        ' Every cell must be selected, because GetClipboardContent copies only the selection.
        dgvPalletDetail.SelectAll()
        Dim dataobj As DataObject = dgvPalletDetail.GetClipboardContent()
        ' The date and time down to the second follow the batch, padded, so type A, batch 12, on
        ' March 5 2024 at 10:07:09 gives Detalle_A-1220240305100709.csv.
        File.WriteAllText(exportDir + "\Detalle_" + Tipos & ("-" & Pallets & fecha.ToString("yyyyMMddHHmmss")) & ".csv", dataobj.GetText(TextDataFormat.CommaSeparatedValue))
        MsgBox("Se exporto correctamente")
        Process.Start("C:\MerchantExport")
    End Sub
    ''' <summary>
    ''' Builds and saves the same PDF as ExportarPDF, overwriting that export, and then sends the
    ''' file to the default printer.
    ''' </summary>
    Public Sub PrintPDF(ByVal dgw As DataGridView)

        Dim printer As New PdfPrint("demoCompany", "demoKey")


        dtUsers = palletdetail.GetUsersDeliveryReceptPallet(Pallets)

        UserName = dtUsers.Rows.Item(0).Item("Entrega").ToString
        namerecibe = dtUsers.Rows.Item(0).Item("Recibe").ToString
        Dim bfArialUniCode As BaseFont = BaseFont.CreateFont("Helvetica", "Cp1250", True)
        Dim tabla_pdf As New PdfPTable(dgw.ColumnCount)
        tabla_pdf.DefaultCell.Padding = 3
        tabla_pdf.WidthPercentage = 100
        tabla_pdf.HorizontalAlignment = 0
        tabla_pdf.DefaultCell.BorderWidth = 1
        Dim fuente As Font = FontFactory.GetFont("Arial", 10)
        Dim fuente2 As Font = FontFactory.GetFont("Arial", 8)
        'encabezado
        For Each columna As DataGridViewColumn In dgw.Columns
            Dim celda As New PdfPCell(New Phrase(columna.HeaderText, fuente))
            celda.BackgroundColor = New BaseColor(240, 240, 240)
            tabla_pdf.AddCell(celda)
        Next

        For Each fila As DataGridViewRow In dgw.Rows

            For Each col As DataGridViewCell In fila.Cells
                Try
                    tabla_pdf.AddCell(New Phrase(col.Value.ToString(), fuente2))
                Catch

                End Try
            Next
        Next
        Dim exportDir = "C:\" + "MerchantExport\"
        If Not Directory.Exists(exportDir) Then Directory.CreateDirectory(exportDir)

        Using stream As New FileStream(exportDir + Tipos + "_" + Pallets + ".pdf", FileMode.Create)
            Dim pdfDoc As New Document(iTextSharp.text.PageSize.LETTER.Rotate, 30.0F, 20.0F, 50.0F, 40.0F)
            Dim pw = PdfWriter.GetInstance(pdfDoc, stream)

            pw.PageEvent = New HeaderFoter(Pallets, UserName, namerecibe, Tipos)

            pdfDoc.Open()
            pdfDoc.Add(tabla_pdf)

            pdfDoc.Close()
            stream.Close()
        End Using
        Dim p As New System.Drawing.Printing.PrinterSettings
        Dim printerName As String
        Try

            ' A new PrinterSettings reports the system default printer, and any failure here falls
            ' back to an empty name.
            printerName = p.PrinterName

        Catch ex As Exception
            printerName = ""
        Finally
            p = Nothing
        End Try

        printer.PrinterName = printerName
        printer.Copies = 1
        printer.IsLandscape = True
        ' Pages is set only when range holds a page list, so otherwise every page prints.
        If range <> "" Then
            printer.Pages = range

        End If

        ' Fit scaling together with landscape mode matches the rotated Letter layout of the saved
        ' file.
        printer.Scale = PdfPrint.ScaleTypes.Fit
        printer.IsContentCentered = False
        printer.PrinterName = printerName

        Dim state As PdfPrint.Status = printer.Print(exportDir + Tipos + "_" + Pallets + ".pdf")

        If state = PdfPrint.Status.Printed Then


        Else

        End If
    End Sub
End Class
