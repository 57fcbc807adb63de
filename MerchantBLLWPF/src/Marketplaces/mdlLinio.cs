/*
 * Reads a Linio order from the label service and writes its status through
 * clsMarketplace.ActualizaPedido. A null from GetOrder means that service has no record, and the
 * caller can then try mdlLinio2. The ManipulatePdf* methods stamp the carrier labels through
 * clsEtiquetaPdf.Estampa, each choosing only the page size and where the stamp goes.
 */
using Newtonsoft.Json;
using RestSharp;
using System;
using System.Net;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Linio: estatus del pedido en el servicio de guías de Linio, y los ManipulatePdf* de sus
    /// paqueterías (ver clsEtiquetaPdf.Estampa). Los pedidos que ese servicio no conoce se buscan
    /// con mdlLinio2 (Seller Center).
    /// </summary>
    public class mdlLinio
    {
        /// <summary>El pedido, o null si el servicio no lo tiene o no responde.</summary>
        public clsPedidoLinio GetOrder(string reference_order_number)
        {
            try
            {
                string url = clsMarketplace.Valor("ENDPOINT_LN_GETORDER");
                // The order number goes in the query string, and the call sends no headers at all,
                // so no authorization header is included.
                IRestResponse response = UtilsHelper.ApiManager(url + "?reference_order_number=" + Uri.EscapeDataString(reference_order_number), Method.GET, null, null, null);
                if (response.StatusCode == HttpStatusCode.OK)
                    return JsonConvert.DeserializeObject<clsPedidoLinio>(response.Content);
                return null;
            }
            catch (Exception)
            {
                return null;
            }
        }

        public void ActualizaEstatus(clsPedidoLinio order, string reference_order_number)
        {
            // An empty status returns early, so a blank reply never overwrites shipping_status.
            // The substatus is cleared only when an update actually happens.
            if (order == null || string.IsNullOrEmpty(order.status))
                return;
            clsMarketplace.ActualizaPedido(reference_order_number, order.status, null, null, null);
        }

        public string ManipulatePdf(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, 0, 0, -14, -14);
        public string ManipulatePdfClubPremier(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, 0, 0, 14, -14);
        /// <summary>
        /// The 4x6 variants rescale each page to 288 x 432 pt and center it. With x = -10 and a
        /// stamp of width w, the stamp's left edge is at 288 - 10 - w, and y = 10 keeps it 10 pt
        /// below the top.
        /// </summary>
        public string ManipularPdfEstafetaNew(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, clsEtiquetaPdf.Ancho4x6, clsEtiquetaPdf.Alto4x6, -10, 10);
        public string ManipulateLinio99minutos(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, clsEtiquetaPdf.Ancho4x6, clsEtiquetaPdf.Alto4x6, -10, -10);
        public string ManipulatePdfFlechaAmarilla(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, clsEtiquetaPdf.Ancho4x6, clsEtiquetaPdf.Alto4x6, 10, -10);
        public string ManipulatePdfLinio(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, clsEtiquetaPdf.Ancho4x6, clsEtiquetaPdf.Alto4x6, -10, 10);
    }
}
