using iTextSharp.text;
using iTextSharp.text.pdf;
using MySqlConnector;
using System;
using System.Data;
using System.IO;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Guías de envío en PDF o ZPL (base64) para surtir: les pone los datos del pedido (como los
    /// _download_*Label de ModelWarehouse: "SKU:", "SELLER_SKU:", "QTY:" arriba a la derecha y el
    /// código de barras "0" + pedido), agrega la hoja del kit, lee la guía de la etiqueta y la
    /// busca en shipping_label_info. Con iTextSharp. Si una guía no se puede leer como PDF, se
    /// regresa tal como llegó (igual que los vecinos, que imprimen la guía sin los datos).
    /// </summary>
    public class clsPDF
    {
        /// <summary>
        /// La guía PDF con SKU, SELLER_SKU, QTY y la referencia del pedido en cada página.
        /// </summary>
        public string Base64Converter(string Base64String, string sale_order_id, string product_id, string seller_sku, string quantity, string carrier_name, string customer_id, string reference_order_number)
        {
            return Estampa(Base64String, (cb, pagina) =>
            {
                float x = pagina.Right - 150;
                float y = pagina.Top - 75;
                Texto(cb, "SKU: " + product_id, x, y);
                Texto(cb, "SELLER_SKU: " + seller_sku, x, y - 10);
                Texto(cb, "QTY: " + quantity, x, y - 20);
                Texto(cb, "REF: " + reference_order_number, x, y - 30);
            });
        }

        /// <summary>
        /// Lo mismo para una guía ZPL (base64): los datos van como campos antes de cada ^XZ.
        /// Regresa el ZPL en base64.
        /// </summary>
        public string Base64ConverterZPL(string Base64String, string sale_order_id, string product_id, string seller_sku, string quantity, string carrier_name, string customer_id, string reference_order_number)
        {
            string zpl = ZplDe(Base64String);
            string datos = "^FO40,1060^A0N,28,28^FDSKU: " + Campo(product_id) + "^FS" +
                           "^FO40,1095^A0N,28,28^FDSELLER_SKU: " + Campo(seller_sku) + "^FS" +
                           "^FO40,1130^A0N,28,28^FDQTY: " + Campo(quantity) + "^FS" +
                           "^FO40,1165^A0N,28,28^FDREF: " + Campo(reference_order_number) + "^FS";
            zpl = Regex.Replace(zpl, @"\^XZ", datos + "^XZ", RegexOptions.IgnoreCase);
            return Convert.ToBase64String(Encoding.UTF8.GetBytes(zpl));
        }

        /// <summary>Escribe la etiqueta ZPL (texto) al archivo, creando la carpeta.</summary>
        public bool CreateFileZPL(string zplLabel, string zplFilePath)
        {
            try
            {
                string carpeta = Path.GetDirectoryName(zplFilePath);
                if (!string.IsNullOrEmpty(carpeta) && !Directory.Exists(carpeta))
                    Directory.CreateDirectory(carpeta);
                File.WriteAllText(zplFilePath, zplLabel);
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// Lee de la guía PDF su número ("Guia: ..." junto al código de barras) y, si el pedido no la
        /// tiene aún, la registra en shipping_label_info con la paquetería del pedido y el usuario.
        /// Regresa la guía tal cual.
        /// </summary>
        public string LeeCodigoBarrasDePDF(string Base64String, string sale_order_id, string user_id)
        {
            try
            {
                string guia = BuscaGuia(TextoDePDF(Convert.FromBase64String(Base64String)));
                if (guia != null && !BuscaShippingLabelInfoNew(sale_order_id, guia, 0, 0))
                {
                    clsConexion conc = new clsConexion();
                    conc.EjecutaConsulta("INSERT INTO shipping_label_info (sale_order_id, tracking_number, carrier_name, service_type, shipment_cost, shipment_type, user_id, date_created) " +
                                         "SELECT sale_order_id, @tracking_number, shipment_provider, 'Guia del marketplace', 0, 1, @user_id, NOW() FROM sale_order_header WHERE sale_order_id = @sale_order_id;",
                        new MySqlParameter[]
                        {
                            new MySqlParameter("@tracking_number", guia),
                            new MySqlParameter("@user_id", user_id),
                            new MySqlParameter("@sale_order_id", sale_order_id),
                        }, CommandType.Text);
                }
            }
            catch (Exception)
            {
            }
            return Base64String;
        }

        /// <summary>
        /// El número de guía de una etiqueta ZPL (Fedex, Estafeta, Liverpool): los datos del primer
        /// código de barras Code 128 (^BC), sin los cambios de juego de caracteres (">;", ">:").
        /// Nothing si no tiene.
        /// </summary>
        public string BuscaGuiaZPLFedexEstafetaLV(string zplLabel)
        {
            if (string.IsNullOrEmpty(zplLabel))
                return null;
            Match m = Regex.Match(zplLabel, @"\^BC[^\^]*(?:\^[A-Z]{2}[^\^]*)*?\^FD(.*?)\^FS", RegexOptions.IgnoreCase | RegexOptions.Singleline);
            if (!m.Success)
                return null;
            string guia = Regex.Replace(m.Groups[1].Value, ">[0-9:;<=]", "").Trim();
            return guia.Length == 0 ? null : guia;
        }

        /// <summary>
        /// True si la guía está registrada para el pedido en shipping_label_info. Si aún no está
        /// (otro paso la registra), vuelve a buscar cada medio segundo hasta maxIntentos veces.
        /// </summary>
        public bool BuscaShippingLabelInfoNew(string sale_order_id, string tracking_number, int intento, int maxIntentos)
        {
            clsConexion conc = new clsConexion();
            DataTable dt = conc.TraeDataTable("SELECT COUNT(*) AS total FROM shipping_label_info WHERE sale_order_id = @sale_order_id AND tracking_number = @tracking_number;",
                new MySqlParameter[]
                {
                    new MySqlParameter("@sale_order_id", sale_order_id),
                    new MySqlParameter("@tracking_number", (tracking_number ?? "").Trim()),
                }, CommandType.Text);
            if (Convert.ToInt32(dt.Rows[0]["total"]) > 0)
                return true;
            if (intento >= maxIntentos)
                return false;
            Thread.Sleep(500);
            return BuscaShippingLabelInfoNew(sale_order_id, tracking_number, intento + 1, maxIntentos);
        }

        /// <summary>
        /// El código de barras del pedido ("0" + pedido, el que escanea empaque) abajo a la
        /// izquierda de cada página.
        /// </summary>
        public string AgregaImagen(string Base64String, string sale_order_id, string product_id, string seller_sku, string quantity, string carrier_name, string customer_id)
        {
            return Estampa(Base64String, (cb, pagina) =>
            {
                Barcode128 bc = new Barcode128 { Code = "0" + sale_order_id, BarHeight = 28, X = 0.9f };
                PdfTemplate codigo = bc.CreateTemplateWithBarcode(cb, BaseColor.Black, BaseColor.Black);
                cb.AddTemplate(codigo, pagina.Left + 10, pagina.Bottom + 10);
            });
        }

        /// <summary>
        /// Con habilita = 1, agrega al final una hoja con los componentes del kit (product_kit) y
        /// las piezas de cada uno para la cantidad del pedido; si no, regresa la guía igual.
        /// </summary>
        public string Manipulate_PDF_Add_Page_Info_Kit(string Base64String, string sale_order_id, string product_id, string seller_sku, string quantity, string carrier_name, string customer_id, string reference_order_number, int habilita_impresion_detalle_kit)
        {
            if (habilita_impresion_detalle_kit != 1)
                return Base64String;
            try
            {
                clsConexion conc = new clsConexion();
                DataTable kit = conc.TraeDataTable("SELECT p.product_id, p.seller_sku, p.product_name, k.quantity FROM product_kit k INNER JOIN product p ON p.product_id = k.kit_product_id WHERE k.product_id = @product_id ORDER BY p.seller_sku;",
                    new MySqlParameter[] { new MySqlParameter("@product_id", product_id) }, CommandType.Text);
                int piezas;
                if (!int.TryParse(quantity, out piezas))
                    piezas = 1;

                PdfReader reader = new PdfReader(Convert.FromBase64String(Base64String));
                using (MemoryStream ms = new MemoryStream())
                {
                    PdfStamper stamper = new PdfStamper(reader, ms);
                    Rectangle tam = reader.GetPageSize(1);
                    int nueva = reader.NumberOfPages + 1;
                    stamper.InsertPage(nueva, tam);
                    PdfContentByte cb = stamper.GetOverContent(nueva);
                    float x = tam.Left + 15;
                    float y = tam.Top - 30;
                    Texto(cb, "DETALLE DE KIT - PEDIDO " + sale_order_id, x, y, 11);
                    Texto(cb, "REF: " + reference_order_number + "   PAQUETERIA: " + carrier_name, x, y - 15);
                    Texto(cb, "KIT SKU: " + product_id + "   SELLER_SKU: " + seller_sku + "   QTY: " + quantity, x, y - 27);
                    y -= 50;
                    foreach (DataRow r in kit.Rows)
                    {
                        int total = Convert.ToInt32(r["quantity"]) * piezas;
                        Texto(cb, r["product_id"] + "  " + r["seller_sku"] + "  x" + total, x, y);
                        Texto(cb, Corta(r["product_name"].ToString(), 70), x + 10, y - 10, 7);
                        y -= 24;
                    }
                    stamper.Close();
                    reader.Close();
                    return Convert.ToBase64String(ms.ToArray());
                }
            }
            catch (Exception)
            {
                return Base64String;
            }
        }

        // ---- ayudantes -------------------------------------------------------------------------

        private static string Estampa(string Base64String, Action<PdfContentByte, Rectangle> dibuja)
        {
            try
            {
                PdfReader reader = new PdfReader(Convert.FromBase64String(Base64String));
                using (MemoryStream ms = new MemoryStream())
                {
                    PdfStamper stamper = new PdfStamper(reader, ms);
                    for (int i = 1; i <= reader.NumberOfPages; i++)
                        dibuja(stamper.GetOverContent(i), reader.GetPageSizeWithRotation(i));
                    stamper.Close();
                    reader.Close();
                    return Convert.ToBase64String(ms.ToArray());
                }
            }
            catch (Exception)
            {
                return Base64String;
            }
        }

        private static void Texto(PdfContentByte cb, string texto, float x, float y, float tam = 8)
        {
            BaseFont fuente = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1252, false);
            cb.BeginText();
            cb.SetFontAndSize(fuente, tam);
            cb.ShowTextAligned(Element.ALIGN_LEFT, texto ?? "", x, y, 0);
            cb.EndText();
        }

        private static string Corta(string texto, int largo)
        {
            return texto.Length <= largo ? texto : texto.Substring(0, largo);
        }

        /// <summary>El ZPL de un base64; si no es base64, el texto ya es ZPL.</summary>
        private static string ZplDe(string texto)
        {
            try
            {
                return Encoding.UTF8.GetString(Convert.FromBase64String(texto));
            }
            catch (FormatException)
            {
                return texto;
            }
        }

        private static string Campo(string s)
        {
            return (s ?? "").Replace("^", " ").Replace("~", " ");
        }

        /// <summary>Las cadenas que dibuja la primera página (operadores Tj / TJ).</summary>
        private static string TextoDePDF(byte[] pdf)
        {
            PdfReader reader = new PdfReader(pdf);
            StringBuilder sb = new StringBuilder();
            PrTokeniser tok = new PrTokeniser(reader.GetPageContent(1));
            while (tok.NextToken())
            {
                if (tok.TokenType == PrTokeniser.TK_STRING)
                    sb.Append(tok.StringValue);
                else if (tok.TokenType == PrTokeniser.TK_OTHER && (tok.StringValue == "Tj" || tok.StringValue == "'" || tok.StringValue == "\""))
                    sb.Append('\n');
            }
            reader.Close();
            return sb.ToString();
        }

        private static string BuscaGuia(string texto)
        {
            Match m = Regex.Match(texto, @"Gu[ií]a\s*:?\s*([A-Za-z0-9]{8,})", RegexOptions.IgnoreCase);
            return m.Success ? m.Groups[1].Value : null;
        }
    }
}
