/*
 * Talks to Elektra's VTEX store. Login trades the configured app key and app token for a session
 * token, which it keeps in Token. GetOrder reads one order with that token, and ActualizaEstatus
 * copies the order's status into sale_order_header through clsMarketplace. Because GetOrder relies
 * on Token, Login has to run first on the same instance. The ManipulatePdf* methods only choose
 * where clsEtiquetaPdf.Estampa stamps the order on the carrier label.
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
    /// Elektra (VTEX): token de app (ENDPOINT_EK_LOGIN con APPKEY_EK / APPTOKEN_EK), el pedido en
    /// ENDPOINT_EK_ORDERS (el mismo de ModelElektra._EK_starthandling) y los ManipulatePdf* de sus
    /// paqueterías.
    /// </summary>
    public class mdlElektra
    {
        public string Token { get; set; }

        /// <summary>Regresa el token (también queda en Token), o null si la tienda no lo da.</summary>
        public string Login()
        {
            try
            {
                var headers = new Dictionary<string, string>
                {
                    { "Content-Type", "application/json" },
                    { "Accept", "application/json" },
                };
                string body = JsonConvert.SerializeObject(new
                {
                    appkey = clsMarketplace.Valor("APPKEY_EK"),
                    apptoken = clsMarketplace.Valor("APPTOKEN_EK"),
                });
                IRestResponse response = UtilsHelper.ApiManager(clsMarketplace.Valor("ENDPOINT_EK_LOGIN"), Method.POST, headers, null, body);
                // Only an HTTP 200 body is parsed, and the token is accepted only when authStatus
                // is exactly "Success". Any other reply leaves Token null instead of keeping an
                // earlier value.
                JObject result = response.StatusCode == HttpStatusCode.OK ? JObject.Parse(response.Content) : null;
                Token = result != null && (string)result["authStatus"] == "Success" ? (string)result["token"] : null;
            }
            catch (Exception)
            {
                Token = null;
            }
            return Token;
        }

        /// <summary>El pedido, o null si la tienda no lo tiene o algo falla.</summary>
        public clsPedidoElektra GetOrder(string reference_order_number)
        {
            try
            {
                var headers = new Dictionary<string, string>
                {
                    { "Authorization", "Bearer " + Token },
                    { "Accept", "application/json" },
                };
                // The escaped order number is appended directly to the configured
                // ENDPOINT_EK_ORDERS value; no separator is added here.
                IRestResponse response = UtilsHelper.ApiManager(clsMarketplace.Valor("ENDPOINT_EK_ORDERS") + Uri.EscapeDataString(reference_order_number), Method.GET, headers, null, null);
                if (response.StatusCode == HttpStatusCode.OK)
                    return JsonConvert.DeserializeObject<clsPedidoElektra>(response.Content);
                return null;
            }
            catch (Exception)
            {
                return null;
            }
        }

        public void ActualizaEstatus(clsPedidoElektra order)
        {
            if (order == null || string.IsNullOrEmpty(order.status))
                return;
            // The row is matched by the orderId the store returned, not by the number used to
            // fetch it. The null tracking number and provider keep the stored values, while the
            // null substatus clears it.
            clsMarketplace.ActualizaPedido(order.orderId, order.status, null, null, null);
        }

        /// <summary>
        /// A size of zero keeps each page as it is. With -14, -14 the stamp sits 14 pt in from the
        /// right and bottom edges; the -14, 14 below puts it at the top right instead.
        /// </summary>
        public string ManipulatePdfNew(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, 0, 0, -14, -14);
        public string ManipulatePdfEstafeta(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, 0, 0, -14, 14);
        public string ManipulatePdfPaqueteExpress(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, 0, 0, -14, 14);
    }
}
