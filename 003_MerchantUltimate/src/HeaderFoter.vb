Imports iTextSharp.text
Imports iTextSharp.text.pdf
''' <summary>
''' iText calls OnEndPage as each page finishes, so every page gets both tables.
''' </summary>
Public Class HeaderFoter
    Inherits PdfPageEventHelper

    Dim batch As String = String.Empty
    Dim username As String = String.Empty
    Dim namerecibe As String = String.Empty
    Dim tipopallet As String = String.Empty
    Public Sub New(ByVal batch As String, ByVal username As String, ByVal namerecibe As String, ByVal tipopallet As String)

        Me.batch = batch
        Me.username = username
        Me.namerecibe = namerecibe
        Me.tipopallet = tipopallet

    End Sub

    Public Overrides Sub OnEndPage(ByVal writer As iTextSharp.text.pdf.PdfWriter, ByVal document As iTextSharp.text.Document)
        Dim cell As PdfPCell

        Dim tableHeader As PdfPTable = New PdfPTable(3)
        ' Absolute tables need a width before they are written; a 595-point page with 36-point
        ' margins gives 523.
        tableHeader.TotalWidth = document.PageSize.Width - document.LeftMargin - document.RightMargin

        tableHeader.DefaultCell.Border = 0
        ' Empty side cells centre the text across three equal columns.
        tableHeader.AddCell(New Paragraph())

        cell = New PdfPCell(New Paragraph(tipopallet + "_" + batch + "    " & Date.Now.ToString("G")))
        cell.HorizontalAlignment = Element.ALIGN_CENTER
        cell.Border = 0
        tableHeader.AddCell(cell)

        tableHeader.AddCell(New Paragraph())

        ' Y is the table top, 40 points above the top margin, so the header sits in the margin.
        tableHeader.WriteSelectedRows(0, -1, document.LeftMargin, writer.PageSize.GetTop(document.TopMargin) + 40, writer.DirectContent)
        '************************************************************************************************************************************'
        ' Foot

        Dim tableFooter As PdfPTable = New PdfPTable(4)
        tableFooter.TotalWidth = document.PageSize.Width - document.LeftMargin - document.RightMargin

        tableFooter.DefaultCell.Border = 0
        tableFooter.AddCell(New Paragraph())

        cell = New PdfPCell(New Paragraph("entrega: " + username))
        cell.HorizontalAlignment = Element.ALIGN_CENTER
        cell.Border = 0
        tableFooter.AddCell(cell)

        cell = New PdfPCell(New Paragraph("recibe: " + namerecibe))
        cell.HorizontalAlignment = Element.ALIGN_CENTER
        cell.Border = 0
        tableFooter.AddCell(cell)

        cell = New PdfPCell(New Paragraph("Página" & CType(writer.PageNumber, String)))
        cell.HorizontalAlignment = Element.ALIGN_RIGHT
        cell.Border = 0
        tableFooter.AddCell(cell)

        ' The footer's top edge is 5 points below the bottom margin line.
        tableFooter.WriteSelectedRows(0, -1, document.LeftMargin, writer.PageSize.GetBottom(document.BottomMargin) - 5, writer.DirectContent)
    End Sub

End Class
