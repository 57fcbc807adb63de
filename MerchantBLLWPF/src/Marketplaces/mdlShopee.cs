using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using RestSharp;
using System;
using System.Collections.Generic;
using System.Net;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Shopee Open Platform v2 (ENDPOINT_SHOPEE, PARTNER_ID_SHOPEE, SHOP_ID_SHOPEE, TOKEN_SHOPEE):
    /// crear el documento de envío de un pedido con su guía y descargarlo en PDF.
    /// </summary>
    public class mdlShopee
    {
        IRestResponse Logistics(string accion, object body)
        {
            string url = clsMarketplace.Valor("ENDPOINT_SHOPEE") + "/api/v2/logistics/" + accion +
                "?partner_id=" + Uri.EscapeDataString(clsMarketplace.Valor("PARTNER_ID_SHOPEE")) +
                "&shop_id=" + Uri.EscapeDataString(clsMarketplace.Valor("SHOP_ID_SHOPEE")) +
                "&access_token=" + Uri.EscapeDataString(clsMarketplace.Valor("TOKEN_SHOPEE")) +
                "&timestamp=" + DateTimeOffset.UtcNow.ToUnixTimeSeconds();
            var headers = new Dictionary<string, string> { { "Content-Type", "application/json" } };
            return UtilsHelper.ApiManager(url, Method.POST, headers, null, JsonConvert.SerializeObject(body));
        }

        /// <summary>
        /// Crea el documento de envío del pedido con esa guía. Regresa la guía que quedó en el
        /// documento, o null si Shopee responde con error.
        /// </summary>
        public string CreateShipping(string reference_order_number, string tracking_number)
        {
            try
            {
                IRestResponse response = Logistics("create_shipping_document", new
                {
                    order_list = new[] { new { order_sn = reference_order_number, tracking_number = tracking_number } }
                });
                JObject result = JObject.Parse(response.Content);
                if (response.StatusCode != HttpStatusCode.OK || !string.IsNullOrEmpty((string)result["error"]))
                    return null;
                return (string)result.SelectToken("response.result_list[0].tracking_number");
            }
            catch (Exception)
            {
                return null;
            }
        }

        /// <summary>El documento de envío (guía PDF) en Base64, o null si no se pudo descargar.</summary>
        public string GetLabel(string reference_order_number, string tracking_number, string sale_order_id)
        {
            try
            {
                IRestResponse response = Logistics("download_shipping_document", new
                {
                    order_list = new[] { new { order_sn = reference_order_number, tracking_number = tracking_number } }
                });
                if (response.StatusCode != HttpStatusCode.OK || !(response.ContentType ?? "").Contains("pdf"))
                    return null;
                return Convert.ToBase64String(response.RawBytes);
            }
            catch (Exception)
            {
                return null;
            }
        }
    }
}
