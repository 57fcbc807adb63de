/*
 * Gets a Walmart order by its customer order number, copies its status and tracking number into
 * the stored order, and stamps carrier labels. Login stores Token, and GetOrder sends it in the
 * WM_SEC.ACCESS_TOKEN header. GetOrder never calls Login, so Login must run first; otherwise the
 * request goes out with an empty token. Every request gets fresh headers from Headers().
 */
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using RestSharp;
using System;
using System.Collections.Generic;
using System.Net;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Walmart Marketplace (Pangea): token client_credentials (ENDPOINT_WM_PANGEA_TOKEN, el mismo de
    /// ModelWalmart._getWMToken) y la orden por número de pedido (ENDPOINT_WM_PANGEA_ORDERS), más los
    /// ManipulatePdf* de sus paqueterías.
    /// </summary>
    public class mdlWalmart
    {
        public string Token { get; set; }

        /// <summary>
        /// Returns a new dictionary on each call, so GetOrder can add the token without changing
        /// other requests, and every request gets its own correlation GUID.
        /// </summary>
        Dictionary<string, string> Headers()
        {
            return new Dictionary<string, string>
            {
                { "Authorization", "Basic " + clsMarketplace.Valor("AUTHORIZATION_WM") },
                { "Accept", "application/json" },
                { "WM_SVC.NAME", "Walmart Marketplace" },
                { "WM_QOS.CORRELATION_ID", Guid.NewGuid().ToString() },
                { "WM_MARKET", "mx" },
            };
        }

        /// <summary>Pide el token; si falla, Token queda null.</summary>
        public void Login()
        {
            try
            {
                var parameters = new Dictionary<string, string> { { "grant_type", "client_credentials" } };
                // grant_type travels as a form field through ApiManager's parametros argument,
                // with the Basic credentials taken from AUTHORIZATION_WM.
                IRestResponse response = UtilsHelper.ApiManager(clsMarketplace.Valor("ENDPOINT_WM_PANGEA_TOKEN"), Method.POST, Headers(), parameters, null);
                // A non-200 response sets Token to null. An exception, such as a body that fails
                // to deserialize, does the same in the catch below.
                Token = response.StatusCode == HttpStatusCode.OK ? JsonConvert.DeserializeObject<clsWalmart>(response.Content).access_token : null;
            }
            catch (Exception)
            {
                Token = null;
            }
        }

        /// <summary>La orden de ese pedido, o null si no hay o algo falla.</summary>
        public clsPedidoWalmart GetOrder(string reference_order_number)
        {
            try
            {
                var headers = Headers();
                // If Login has not run or has failed, the header is sent as an empty string rather
                // than a null value.
                headers.Add("WM_SEC.ACCESS_TOKEN", Token ?? "");
                // The reference is escaped, so a character such as & cannot split the query
                // string.
                IRestResponse response = UtilsHelper.ApiManager(clsMarketplace.Valor("ENDPOINT_WM_PANGEA_ORDERS") + "?customerOrderId=" + Uri.EscapeDataString(reference_order_number), Method.GET, headers, null, null);
                if (response.StatusCode != HttpStatusCode.OK)
                    return null;
                // Takes the first element of the "order" array. If the body is {"order":[]} or has
                // no "order" key, SelectToken gives null and the method returns null.
                JToken order = JObject.Parse(response.Content).SelectToken("order[0]");
                return order == null ? null : order.ToObject<clsPedidoWalmart>();
            }
            catch (Exception)
            {
                return null;
            }
        }

        /// <summary>
        /// Passes null for the substatus and the tracking method. Only status and trackingNumber
        /// come from the Walmart order.
        /// </summary>
        public void ActualizaEstatus(clsPedidoWalmart order, string reference_order_number)
        {
            // A missing order or an empty status leaves the stored order untouched.
            if (order == null || string.IsNullOrEmpty(order.status))
                return;
            clsMarketplace.ActualizaPedido(reference_order_number, order.status, null, order.trackingNumber, null);
        }

        public string ManipulatePdf(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, 0, 0, -14, -14);
        public string ManipulatePdfWM(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, 0, 0, -14, 14);
        public string ManipulatePdfEstafeta(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, 0, 0, -14, 14);
        public string ManipulatePdfDHL(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, 0, 0, 14, -14);
        /// <summary>
        /// ismultiguia is raised to at least 1: 0 or -2 become 1, while 3 stays 3.
        /// </summary>
        public string ManipulatePdfPaqueteExpress(string StrLinkShipping, string sale_order_id, int ismultiguia) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, 0, 0, -14, 14, Math.Max(ismultiguia, 1));
        public string ManipulatePdfCodigoEnvio(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, clsEtiquetaPdf.Ancho4x6, clsEtiquetaPdf.Alto4x6, -10, -10);
        public string ManipulatePdfRedPack(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, clsEtiquetaPdf.Ancho4x6, clsEtiquetaPdf.Alto4x6, 10, -10);
        public string ManipulatePdf99Min(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, clsEtiquetaPdf.Ancho4x6, clsEtiquetaPdf.Alto4x6, -10, -10);
    }
}
