using iTextSharp.text;
using iTextSharp.text.pdf;
using System;
using System.IO;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// La única implementación de los ManipulatePdf* de los clientes de marketplaces: toma la guía
    /// de la paquetería (PDF en Base64, como la traen _getTrackingNumberBase64 / _base64converter),
    /// le pone el pedido (código de barras Code 128 del sale_order_id y el texto "SO id") y la deja
    /// en C:\MerchantExport\guias\&lt;sale_order_id&gt;.pdf, que es el archivo que imprimen
    /// _printLabel_Zebra / _printLabel_Laser. Regresa el PDF nuevo en Base64.
    /// Cada paquetería sólo cambia el tamaño de hoja y dónde va el sello.
    /// </summary>
    internal static class clsEtiquetaPdf
    {
        internal const string Folder = "C:\\MerchantExport\\guias";

        /// <summary>Guía térmica de 4x6 pulgadas, en puntos.</summary>
        internal const float Ancho4x6 = 288f, Alto4x6 = 432f;

        /// <param name="ancho">ancho de la hoja de salida en puntos; 0 conserva el tamaño de cada página</param>
        /// <param name="alto">alto de la hoja de salida (con ancho &gt; 0 la página se escala para caber, centrada)</param>
        /// <param name="x">distancia de la orilla izquierda de la hoja a la del sello; negativo = de la
        /// orilla derecha de la hoja a la del sello</param>
        /// <param name="y">distancia de la orilla de arriba de la hoja a la del sello; negativo = de la
        /// orilla de abajo de la hoja a la del sello</param>
        /// <param name="paginas">cuántas páginas llevan sello (multiguía); 0 = todas</param>
        /// <returns>el PDF sellado en Base64; si lo recibido no es un PDF en Base64 ("0", vacío,
        /// dañado) regresa lo recibido sin tocar nada, igual que cuando el PDF no se deja leer</returns>
        internal static string Estampa(string base64, string sale_order_id, float ancho, float alto, float x, float y, int paginas = 0)
        {
            if (string.IsNullOrEmpty(base64) || base64 == "0")
                return base64;
            try
            {
                PdfReader reader = new PdfReader(Convert.FromBase64String(base64));
                byte[] pdf;
                using (MemoryStream ms = new MemoryStream())
                {
                    Document doc = new Document(Hoja(reader.GetPageSize(1), ancho, alto), 0, 0, 0, 0);
                    PdfWriter writer = PdfWriter.GetInstance(doc, ms);
                    doc.Open();
                    PdfContentByte cb = writer.DirectContent;
                    BaseFont font = BaseFont.CreateFont(BaseFont.HELVETICA_BOLD, BaseFont.WINANSI, BaseFont.NOT_EMBEDDED);
                    for (int i = 1; i <= reader.NumberOfPages; i++)
                    {
                        Rectangle original = reader.GetPageSize(i);
                        Rectangle hoja = Hoja(original, ancho, alto);
                        doc.SetPageSize(hoja);
                        doc.NewPage();
                        float escala = ancho > 0 ? Math.Min(hoja.Width / original.Width, hoja.Height / original.Height) : 1f;
                        cb.AddTemplate(writer.GetImportedPage(reader, i), escala, 0, 0, escala,
                            (hoja.Width - original.Width * escala) / 2 - original.Left * escala,
                            (hoja.Height - original.Height * escala) / 2 - original.Bottom * escala);
                        if (paginas <= 0 || i <= paginas)
                            Sello(cb, font, hoja, sale_order_id, x, y);
                    }
                    doc.Close();
                    pdf = ms.ToArray();
                }
                reader.Close();
                if (!Directory.Exists(Folder))
                    Directory.CreateDirectory(Folder);
                File.WriteAllBytes(Folder + "\\" + sale_order_id + ".pdf", pdf);
                return Convert.ToBase64String(pdf);
            }
            catch (Exception)
            {
                return base64;
            }
        }

        /// <summary>
        /// True cuando la primera página es tamaño carta/A4 (el lado corto pasa de 500 pt) y no una
        /// guía térmica; false también si no es un PDF que se pueda leer.
        /// </summary>
        internal static bool EsCarta(string base64)
        {
            try
            {
                PdfReader reader = new PdfReader(Convert.FromBase64String(base64));
                Rectangle size = reader.GetPageSizeWithRotation(1);
                reader.Close();
                return Math.Min(size.Width, size.Height) > 500f;
            }
            catch (Exception)
            {
                return false;
            }
        }

        static Rectangle Hoja(Rectangle original, float ancho, float alto)
        {
            return ancho > 0 ? new Rectangle(ancho, alto) : new Rectangle(original.Width, original.Height);
        }

        /// <summary>Recuadro blanco con el código de barras del pedido y su número debajo.</summary>
        static void Sello(PdfContentByte cb, BaseFont font, Rectangle hoja, string sale_order_id, float x, float y)
        {
            Barcode128 barcode = new Barcode128 { Code = sale_order_id, BarHeight = 26f, X = 0.9f, Font = null };
            Image image = barcode.CreateImageWithBarcode(cb, null, null);
            float ancho = Math.Max(image.Width, font.GetWidthPoint("SO " + sale_order_id, 9f));
            float alto = image.Height + 12f;
            float left = x >= 0 ? x : hoja.Width + x - ancho;
            float bottom = y >= 0 ? hoja.Height - y - alto : -y;

            cb.SaveState();
            cb.SetGrayFill(1f);
            cb.Rectangle(left - 3, bottom - 3, ancho + 6, alto + 6);
            cb.Fill();
            cb.RestoreState();

            image.SetAbsolutePosition(left, bottom + 12f);
            cb.AddImage(image);
            cb.BeginText();
            cb.SetFontAndSize(font, 9f);
            cb.ShowTextAligned(PdfContentByte.ALIGN_LEFT, "SO " + sale_order_id, left, bottom + 2f, 0);
            cb.EndText();
        }
    }
}
