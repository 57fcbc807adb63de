using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using RestSharp;
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Claro Shop y sus tiendas de la misma plataforma (customer_id 80 Claro Shop, 103 Sears,
    /// 132 Sanborns): cada tienda tiene su llave TOKEN_CS_&lt;customer_id&gt; y todas usan
    /// ENDPOINT_CS_API. Estatus de pedido, guía PDF y los ManipulatePdf* de sus paqueterías.
    /// </summary>
    public class mdlClaro
    {
        const int ClaroShop = 80;

        IRestResponse Consulta(int customer_id, string recurso)
        {
            string url = clsMarketplace.Valor("ENDPOINT_CS_API");
            var headers = new Dictionary<string, string>
            {
                { "Authorization", clsMarketplace.Valor("TOKEN_CS_" + customer_id) },
                { "Accept", "application/json" },
            };
            return UtilsHelper.ApiManager(url + recurso, Method.GET, headers, null, null);
        }

        /// <summary>El pedido de Claro Shop, o null si no existe o algo falla.</summary>
        public clsPedidoClaro GetOrder(string reference_order_number)
        {
            try
            {
                IRestResponse response = Consulta(ClaroShop, "/pedidos?action=detallepedido&nopedido=" + Uri.EscapeDataString(reference_order_number));
                if (response.StatusCode == HttpStatusCode.OK)
                    return JsonConvert.DeserializeObject<clsPedidoClaro>(response.Content);
                return null;
            }
            catch (Exception)
            {
                return null;
            }
        }

        public void ActualizaEstatus(clsPedidoClaro order, string reference_order_number)
        {
            if (order == null || order.estatuspedido == null)
                return;
            string guia = order.productos != null && order.productos.Count > 0 ? order.productos[0].guia : null;
            clsMarketplace.ActualizaPedido(reference_order_number, order.estatuspedido.estatus, null, guia, null);
        }

        /// <summary>
        /// Pide a la tienda la guía del pedido con la guía ya asignada (trk) y la paquetería, la deja
        /// en guias\&lt;sale_order_id&gt;.pdf (ModelWarehouse._download_CSLabel la abre de ahí) y la
        /// regresa en Base64; null si la tienda no la entrega.
        /// </summary>
        public string GetLabel(string reference_order_number, int customer_id, string sale_order_id, string carrier_name, string trk)
        {
            try
            {
                IRestResponse response = Consulta(customer_id, "/pedidos?action=guia&nopedido=" + Uri.EscapeDataString(reference_order_number) +
                    "&guia=" + Uri.EscapeDataString(trk ?? "") + "&paqueteria=" + Uri.EscapeDataString(carrier_name ?? ""));
                if (response.StatusCode != HttpStatusCode.OK)
                    return null;
                string label = (string)JObject.Parse(response.Content)["label"];
                if (string.IsNullOrEmpty(label))
                    return null;
                if (!Directory.Exists(clsEtiquetaPdf.Folder))
                    Directory.CreateDirectory(clsEtiquetaPdf.Folder);
                File.WriteAllBytes(clsEtiquetaPdf.Folder + "\\" + sale_order_id + ".pdf", Convert.FromBase64String(label));
                return label;
            }
            catch (Exception)
            {
                return null;
            }
        }

        public string ManipulatePdf(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, 0, 0, -14, -14);
        public string ManipulatePdfFedexClaro(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, 0, 0, -14, 14);
        public string ManipulatePdfSears(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, 0, 0, 14, -14);
        public string ManipulatePdfDHL(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, 0, 0, 14, -14);
        public string ManipulatePdfPaqueteExpress(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, 0, 0, -14, 14);
        public string ManipulatePdfCodigoEnvio(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, clsEtiquetaPdf.Ancho4x6, clsEtiquetaPdf.Alto4x6, -10, -10);
        public string ManipulatePdfShopeeEstafeta(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, clsEtiquetaPdf.Ancho4x6, clsEtiquetaPdf.Alto4x6, -10, 10);
        public string ManipulatePdfShopeeExpress(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, clsEtiquetaPdf.Ancho4x6, clsEtiquetaPdf.Alto4x6, 10, -10);
    }
}
