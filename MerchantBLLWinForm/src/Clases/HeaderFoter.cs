/*
 * Header and footer for pallet PDFs, drawn by an iText page event. As each page ends, OnEndPage
 * builds a three-column header with the title and the current time, and writes it above the top
 * margin. It then builds a four-column footer with the "entrega" and "recibe" names and the page
 * number, and writes it below the bottom margin. The fields are protected so that
 * HeaderFoterDetail can replace titulo once the base constructor has set it.
 */
using System;
using iTextSharp.text;
using iTextSharp.text.pdf;

namespace MerchantBLLWinForm.Clases
{
    /// <summary>
    /// iText calls OnEndPage as each page finishes, so every page gets both tables: the header
    /// "tipo_batch  fecha" and the footer "entrega / recibe / Página n".
    /// </summary>
    public class HeaderFoter : PdfPageEventHelper
    {
        protected string batch = string.Empty;
        protected string username = string.Empty;
        protected string namerecibe = string.Empty;
        protected string tipopallet = string.Empty;
        /// <summary>
        /// The header reads only titulo; batch and tipopallet reach the header only through it.
        /// </summary>
        protected string titulo = string.Empty;

        public HeaderFoter(string batch, string username, string namerecibe, string tipopallet)
        {
            this.batch = batch;
            this.username = username;
            this.namerecibe = namerecibe;
            this.tipopallet = tipopallet;
            this.titulo = tipopallet + "_" + batch;
        }

        public override void OnEndPage(PdfWriter writer, Document document)
        {
            PdfPCell cell;

            PdfPTable tableHeader = new PdfPTable(3);
            // Absolute tables need a width before they are written.
            tableHeader.TotalWidth = document.PageSize.Width - document.LeftMargin - document.RightMargin;

            tableHeader.DefaultCell.Border = 0;
            // The empty cells on both sides keep the title in the middle of three equal columns.
            tableHeader.AddCell(new Paragraph());

            // The time is read again on every page, so each page shows when that page was
            // finished.
            cell = new PdfPCell(new Paragraph(titulo + "    " + DateTime.Now.ToString("G")));
            cell.HorizontalAlignment = Element.ALIGN_CENTER;
            cell.Border = 0;
            tableHeader.AddCell(cell);

            tableHeader.AddCell(new Paragraph());

            // Rows 0 through -1 means every row. The y value is the table's top edge, set 40
            // points above the top-margin line.
            tableHeader.WriteSelectedRows(0, -1, document.LeftMargin, writer.PageSize.GetTop(document.TopMargin) + 40, writer.DirectContent);

            // Foot
            PdfPTable tableFooter = new PdfPTable(4);
            tableFooter.TotalWidth = document.PageSize.Width - document.LeftMargin - document.RightMargin;

            tableFooter.DefaultCell.Border = 0;
            tableFooter.AddCell(new Paragraph());

            cell = new PdfPCell(new Paragraph("entrega: " + username));
            cell.HorizontalAlignment = Element.ALIGN_CENTER;
            cell.Border = 0;
            tableFooter.AddCell(cell);

            cell = new PdfPCell(new Paragraph("recibe: " + namerecibe));
            cell.HorizontalAlignment = Element.ALIGN_CENTER;
            cell.Border = 0;
            tableFooter.AddCell(cell);

            // PageNumber is the page being closed; on page 3 this cell reads "Página3".
            cell = new PdfPCell(new Paragraph("Página" + writer.PageNumber.ToString()));
            cell.HorizontalAlignment = Element.ALIGN_RIGHT;
            cell.Border = 0;
            tableFooter.AddCell(cell);

            // The footer's top edge sits 5 points below the bottom-margin line.
            tableFooter.WriteSelectedRows(0, -1, document.LeftMargin, writer.PageSize.GetBottom(document.BottomMargin) - 5, writer.DirectContent);
        }
    }

    /// <summary>
    /// Same header and footer, with the pallet id in the header title.
    /// </summary>
    public class HeaderFoterDetail : HeaderFoter
    {
        public HeaderFoterDetail(string batch, string username, string namerecibe, string tipopallet, string id)
            : base(batch, username, namerecibe, tipopallet)
        {
            // With tipopallet "A", batch "B1" and id "7", the title becomes "A_B1  Pallet No.7".
            this.titulo = tipopallet + "_" + batch + "  Pallet No." + id;
        }
    }
}
