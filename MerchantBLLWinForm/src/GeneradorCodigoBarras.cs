/*
 * Builds a Letter-size PDF of Code 128 labels for the typed code, then either opens it or sends it
 * to the user's label printer. Both buttons go through Generar, which checks the text box and
 * calls GenerarPDF. GenerarPDF stores the written path in archivo, and the click handlers then
 * open or print that file, so archivo is only meaningful after a successful Generar. ds_userinfo
 * must be assigned by the caller before printing.
 */
using System;
using System.Data;
using System.IO;
using System.Windows.Forms;

using iTextSharp.text;
using iTextSharp.text.pdf;
using PdfPrintingNet;
using Telerik.WinControls;

namespace MerchantBLLWinForm
{
    /// <summary>
    /// Generador de códigos de barras: hoja PDF de etiquetas Code 128 del código capturado, que se
    /// abre o se manda a la impresora de etiquetas del usuario (printer1).
    /// </summary>
    public partial class GeneradorCodigoBarras : Telerik.WinControls.UI.RadForm
    {
        /// <summary>
        /// Filled by the caller; printing reads column printer1 from the first row of its first
        /// table.
        /// </summary>
        public DataSet ds_userinfo;
        /// <summary>
        /// Path of the last PDF written by GenerarPDF; empty until the first generation.
        /// </summary>
        public string archivo = string.Empty;

        public GeneradorCodigoBarras()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Escribe C:\MerchantExport\barcodes\CodigoBarras_[codigo].pdf con tantas etiquetas como
        /// copias, tres por renglón, y regresa su ruta.
        /// </summary>
        public string GenerarPDF(string codigo, int copias)
        {
            string dir = @"C:\MerchantExport\barcodes\";
            if (!Directory.Exists(dir)) Directory.CreateDirectory(dir);
            string ruta = dir + "CodigoBarras_" + codigo + ".pdf";
            // FileMode.Create overwrites an earlier sheet for the same code, so generating again
            // replaces that file.
            using (FileStream fs = new FileStream(ruta, FileMode.Create))
            {
                Document doc = new Document(PageSize.Letter, 20f, 20f, 30f, 30f);
                PdfWriter writer = PdfWriter.GetInstance(doc, fs);
                doc.Open();
                PdfPTable table = new PdfPTable(3);
                table.WidthPercentage = 100;
                // Each copy gets its own cell in the three-column table, so 7 copies fill two full
                // rows plus one cell of a third row.
                for (int i = 0; i < copias; i++)
                {
                    Barcode128 barcode = new Barcode128();
                    barcode.Code = codigo;
                    Image imagen = barcode.CreateImageWithBarcode(writer.DirectContent, BaseColor.Black, BaseColor.Black);
                    PdfPCell cell = new PdfPCell(imagen);
                    cell.Padding = 10;
                    cell.HorizontalAlignment = Element.ALIGN_CENTER;
                    table.AddCell(cell);
                }
                // Pads the last row with empty cells, because PdfPTable does not render an
                // incomplete row. Without this, the 7th label in the example above would be
                // dropped.
                table.CompleteRow();
                doc.Add(table);
                doc.Close();
            }
            archivo = ruta;
            return ruta;
        }

        private bool Generar()
        {
            string codigo = txtCodigo.Text.Trim();
            if (codigo == "")
            {
                RadMessageBox.Show("Capture el código a generar.", "Advertencia", MessageBoxButtons.OK, RadMessageIcon.Exclamation);
                return false;
            }
            // numCopias only allows values from 1 to 300, so the conversion stays within int
            // range.
            GenerarPDF(codigo, Convert.ToInt32(numCopias.Value));
            return true;
        }

        private void btnGenerar_Click(object sender, EventArgs e)
        {
            if (Generar()) System.Diagnostics.Process.Start(archivo);
        }

        private void btnImprimir_Click(object sender, EventArgs e)
        {
            if (!Generar()) return;
            PdfPrint pdfPrint = new PdfPrint("demoCompany", "demoKey");
            // The file printed is archivo, which GenerarPDF set during the Generar call above.
            pdfPrint.PrinterName = Convert.ToString(ds_userinfo.Tables[0].Rows[0]["printer1"]);
            pdfPrint.Copies = 1;
            pdfPrint.Scale = PdfPrint.ScaleTypes.Normal;
            pdfPrint.Print(archivo);
        }
    }
}
