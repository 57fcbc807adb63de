using MySqlConnector;
using RestSharp;
using System;
using System.Collections.Generic;
using System.Data;
using System.Net;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Liverpool (y Coppel, customer 102, con las mismas guías): la guía del pedido en
    /// ENDPOINT_LP_API con la llave TOKEN_LP, en PDF o en ZPL, con la guía (tracking_number) que
    /// el pedido ya tiene; y los ManipulatePdf* de sus paqueterías.
    /// </summary>
    public class mdlLiverpool
    {
        /// <summary>
        /// Pide la guía en el formato dado; regresa null si no llega. IsPDF dice qué llegó: la
        /// tienda da ZPL sólo a las paqueterías que lo manejan y PDF a las demás.
        /// </summary>
        string Guia(string reference_order_number, string sale_order_id, string carrier_name, string format, out bool IsPDF)
        {
            IsPDF = true;
            clsConexion cone = new clsConexion();
            DataTable dt = cone.TraeDataTable("SELECT tracking_number FROM sale_order_header WHERE sale_order_id = @sale_order_id;", new MySqlParameter[] {
                new MySqlParameter("@sale_order_id", sale_order_id),
            }, CommandType.Text);
            string tracking_number = dt.Rows.Count > 0 ? dt.Rows[0]["tracking_number"].ToString() : "";

            var headers = new Dictionary<string, string>
            {
                { "Authorization", clsMarketplace.Valor("TOKEN_LP") },
            };
            IRestResponse response = UtilsHelper.ApiManager(clsMarketplace.Valor("ENDPOINT_LP_API") + "/orders/" + Uri.EscapeDataString(reference_order_number) +
                "/shipping_label?carrier=" + Uri.EscapeDataString(carrier_name ?? "") + "&tracking_number=" + Uri.EscapeDataString(tracking_number) +
                "&format=" + format, Method.GET, headers, null, null);
            if (response.StatusCode != HttpStatusCode.OK || response.RawBytes == null || response.RawBytes.Length == 0)
                return null;
            IsPDF = (response.ContentType ?? "").Contains("pdf");
            return IsPDF ? Convert.ToBase64String(response.RawBytes) : response.Content;
        }

        /// <summary>La guía PDF en Base64, o null.</summary>
        public string GetLabel(string reference_order_number, string sale_order_id, string carrier_name)
        {
            try
            {
                return Guia(reference_order_number, sale_order_id, carrier_name, "PDF", out _);
            }
            catch (Exception)
            {
                return null;
            }
        }

        /// <summary>
        /// La guía en ZPL (texto) cuando la paquetería lo maneja, si no en PDF (Base64); IsPDF queda
        /// en lo que llegó. null si no llega.
        /// </summary>
        public string GetLabelZPLNew(string reference_order_number, string sale_order_id, string carrier_name, ref bool IsPDF)
        {
            try
            {
                string label = Guia(reference_order_number, sale_order_id, carrier_name, "ZPL", out bool pdf);
                IsPDF = pdf;
                return label;
            }
            catch (Exception)
            {
                return null;
            }
        }

        /// <summary>True si la guía viene en hoja carta (no en etiqueta térmica).</summary>
        public bool _ifLetter(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.EsCarta(StrLinkShipping);

        public string ManipulatePdfFedex(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, 0, 0, -14, -14);
        public string ManipulatePdfDHL(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, 0, 0, 14, -14);
        public string ManipulatePdfPaqueteExpress(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, 0, 0, -14, 14);
        public string ManipulatePdfEstafeta(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, clsEtiquetaPdf.Ancho4x6, clsEtiquetaPdf.Alto4x6, -10, 10);
        public string ManipulatePdfEstafetaSizeNew(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, clsEtiquetaPdf.Ancho4x6, clsEtiquetaPdf.Alto4x6, -10, -10);
        public string ManipulatePdfFedexCoppel(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, 0, 0, 14, -14);
        public string ManipulatePdfFedexCoppelNew(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, 0, 0, -14, 14);
        public string ManipulatePdfFedexCoppelSizeNew(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, clsEtiquetaPdf.Ancho4x6, clsEtiquetaPdf.Alto4x6, -10, -10);
        public string ManipulatePdf99Min(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, clsEtiquetaPdf.Ancho4x6, clsEtiquetaPdf.Alto4x6, -10, -10);
        public string ManipulatePdfIenvios(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, clsEtiquetaPdf.Ancho4x6, clsEtiquetaPdf.Alto4x6, 10, -10);
        public string ManipulatePdfRedpack(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, clsEtiquetaPdf.Ancho4x6, clsEtiquetaPdf.Alto4x6, 10, -10);
    }
}
