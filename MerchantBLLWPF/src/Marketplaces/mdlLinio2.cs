/*
 * Looks up a Linio order in Seller Center by its number and writes the status of its first item
 * into sale_order_header. The caller uses this when mdlLinio returns null.
 */
using Newtonsoft.Json.Linq;
using RestSharp;
using System;
using System.Net;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Linio Seller Center (ENDPOINT_LN2_API, usuario USER_ID_LN2): Action=GetOrder por número de
    /// pedido, para los pedidos que mdlLinio no encuentra.
    /// </summary>
    public class mdlLinio2
    {
        /// <summary>El pedido, o null con ErrorResponse, sin pedidos o si algo falla.</summary>
        public clsPedidoLinio2 GetOrder(string reference_order_number)
        {
            try
            {
                string url = clsMarketplace.Valor("ENDPOINT_LN2_API") +
                    "?Action=GetOrder&Format=JSON&Version=1.0" +
                    "&UserID=" + Uri.EscapeDataString(clsMarketplace.Valor("USER_ID_LN2")) +
                    "&OrderId=" + Uri.EscapeDataString(reference_order_number) +
                    "&Timestamp=" + Uri.EscapeDataString(DateTime.Now.ToString("yyyy-MM-ddTHH:mm:sszzz"));
                IRestResponse response = UtilsHelper.ApiManager(url, Method.GET, null, null, null);
                if (response.StatusCode != HttpStatusCode.OK)
                    return null;
                // A missing path, as with an ErrorResponse or an empty Orders list, gives null
                // instead of throwing.
                JToken order = JObject.Parse(response.Content).SelectToken("SuccessResponse.Body.Orders.Order[0]");
                return order == null ? null : order.ToObject<clsPedidoLinio2>();
            }
            catch (Exception)
            {
                return null;
            }
        }

        public void ActualizaEstatus(clsPedidoLinio2 order, string reference_order_number)
        {
            if (order == null || order.Statuses == null || order.Statuses.Count == 0)
                return;
            // Only the first item's status is written, even when Statuses holds one status per
            // item.
            clsMarketplace.ActualizaPedido(reference_order_number, order.Statuses[0], null, null, null);
        }
    }
}
