using Newtonsoft.Json;
using RestSharp;
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Cliente de Mercado Libre: token, pedidos, paquetes, envíos y la guía PDF, más los
    /// ManipulatePdf* que dejan la guía de cada paquetería lista para imprimir. La cuenta es TOML,
    /// la misma cuyo token lee ModelWarehouse._download_MLLabel (MLM_ACCESS_TOKEN_TOML).
    /// </summary>
    public class mdlMercadoLibre
    {
        const string Cuenta = "TOML";

        public string URL { get; set; }
        public string Token { get; set; }

        /// <summary>
        /// Renueva el access token con el refresh token guardado y guarda los dos en
        /// m_configuration. Si falla, Token queda con el último access token guardado.
        /// </summary>
        public void Login()
        {
            try
            {
                URL = clsMarketplace.Valor("ENDPOINT_ML_API");
                Token = clsMarketplace.Valor("MLM_ACCESS_TOKEN_" + Cuenta);

                var parameters = new Dictionary<string, string>
                {
                    { "grant_type", "refresh_token" },
                    { "client_id", clsMarketplace.Valor("MLM_CLIENT_ID_" + Cuenta) },
                    { "client_secret", clsMarketplace.Valor("MLM_CLIENT_SECRET_" + Cuenta) },
                    { "refresh_token", clsMarketplace.Valor("MLM_REFRESH_TOKEN_" + Cuenta) },
                };
                var headers = new Dictionary<string, string>
                {
                    { "Content-Type", "application/x-www-form-urlencoded" },
                    { "Accept", "application/json" },
                };

                IRestResponse response = UtilsHelper.ApiManager(URL + "/oauth/token", Method.POST, headers, parameters, null);
                if (response.StatusCode == HttpStatusCode.OK)
                {
                    ResponseTokenML Resultado = JsonConvert.DeserializeObject<ResponseTokenML>(response.Content);
                    Token = Resultado.access_token;
                    clsMarketplace.GuardaValor("MLM_ACCESS_TOKEN_" + Cuenta, Resultado.access_token);
                    clsMarketplace.GuardaValor("MLM_REFRESH_TOKEN_" + Cuenta, Resultado.refresh_token);
                }
            }
            catch (Exception)
            {
            }
        }

        /// <summary>GET con el token; regresa null si la respuesta no es 200 o si algo falla.</summary>
        T Consulta<T>(string recurso) where T : class
        {
            try
            {
                if (URL == null)
                    Login();
                var headers = new Dictionary<string, string>
                {
                    { "Authorization", "Bearer " + Token },
                    { "Accept", "application/json" },
                };
                IRestResponse response = UtilsHelper.ApiManager(URL + recurso, Method.GET, headers, null, null);
                if (response.StatusCode == HttpStatusCode.OK)
                    return JsonConvert.DeserializeObject<T>(response.Content);
                return null;
            }
            catch (Exception)
            {
                return null;
            }
        }

        /// <summary>El pedido; null cuando la referencia no es un pedido (p. ej. es un paquete).</summary>
        public clsPedidoMercadoLibre GetOrder(string reference_order_number)
        {
            return Consulta<clsPedidoMercadoLibre>("/orders/" + reference_order_number);
        }

        /// <summary>El paquete (carrito) con esa referencia; null si no existe.</summary>
        public clsPedidoMercadoLibre2 GetOrder2(string reference_order_number)
        {
            return Consulta<clsPedidoMercadoLibre2>("/packs/" + reference_order_number);
        }

        public clsShipmentMercadoLibre GetShipmentInfo(long shipment_id)
        {
            return Consulta<clsShipmentMercadoLibre>("/shipments/" + shipment_id);
        }

        /// <summary>
        /// Escribe el estatus del envío (y su guía y servicio) en el pedido. Sin pedido o sin envío
        /// no escribe nada.
        /// </summary>
        public void ActualizaEstatus(clsPedidoMercadoLibre order, clsShipmentMercadoLibre shipment)
        {
            if (order == null || shipment == null)
                return;
            clsMarketplace.ActualizaPedido(order.id.ToString(), shipment.Status, shipment.Substatus, shipment.TrackingNumber, shipment.TrackingMethod);
        }

        /// <summary>
        /// Lo mismo para un paquete: el pedido puede estar guardado con la referencia del paquete o
        /// con la de cada uno de sus pedidos.
        /// </summary>
        public void ActualizaEstatus2(clsPedidoMercadoLibre2 order, clsShipmentMercadoLibre shipment)
        {
            if (order == null || shipment == null)
                return;
            clsMarketplace.ActualizaPedido(order.id.ToString(), shipment.Status, shipment.Substatus, shipment.TrackingNumber, shipment.TrackingMethod);
            if (order.orders != null)
                foreach (clsPedidoMercadoLibre2.Pedido pedido in order.orders)
                    clsMarketplace.ActualizaPedido(pedido.id.ToString(), shipment.Status, shipment.Substatus, shipment.TrackingNumber, shipment.TrackingMethod);
        }

        /// <summary>
        /// Descarga la guía PDF del envío, la deja en guias\&lt;sale_order_id&gt;.pdf y la regresa en
        /// Base64; "0" si no se pudo descargar o lo recibido no es un PDF.
        /// </summary>
        public string GetLabelPDF(string shipping_id_number, string sale_order_id)
        {
            try
            {
                if (URL == null)
                    Login();
                var headers = new Dictionary<string, string>
                {
                    { "Authorization", "Bearer " + Token },
                };
                IRestResponse response = UtilsHelper.ApiManager(URL + "/shipment_labels?shipment_ids=" + shipping_id_number + "&response_type=pdf", Method.GET, headers, null, null);
                byte[] pdf = response.RawBytes;
                if (response.StatusCode != HttpStatusCode.OK || pdf == null || pdf.Length < 5 || System.Text.Encoding.ASCII.GetString(pdf, 0, 5) != "%PDF-")
                    return "0";
                if (!Directory.Exists(clsEtiquetaPdf.Folder))
                    Directory.CreateDirectory(clsEtiquetaPdf.Folder);
                File.WriteAllBytes(clsEtiquetaPdf.Folder + "\\" + sale_order_id + ".pdf", pdf);
                return Convert.ToBase64String(pdf);
            }
            catch (Exception)
            {
                return "0";
            }
        }

        // Guías por paquetería: mismo sello, distinto tamaño de hoja y lugar (ver clsEtiquetaPdf.Estampa).
        public string ManipulatePdf(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, 0, 0, -14, -14);
        public string ManipulatePdfMEL(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, 0, 0, -14, -14);
        public string Manipulate_SamsPdf(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, 0, 0, 14, -14);
        public string ManipulatePdfFedex(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, 0, 0, -14, -14);
        public string ManipulatePdfFedexAZ(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, 0, 0, 14, -14);
        public string ManipulatePdfFedexMP(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, 0, 0, -14, 14);
        public string ManipulatePdfDHL(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, 0, 0, 14, -14);
        public string ManipulatePdfEstafeta(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, 0, 0, -14, 14);
        public string ManipulatePdfEstafeta2(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, clsEtiquetaPdf.Ancho4x6, clsEtiquetaPdf.Alto4x6, -10, 10);
        public string ManipulatePdfEstafeta3Vivia(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, clsEtiquetaPdf.Ancho4x6, clsEtiquetaPdf.Alto4x6, -10, -10);
        public string ManipulatePdfPaqueteExpress(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, 0, 0, -14, 14);
        public string ManipulatePdfPaqueteExpress2(string StrLinkShipping, string sale_order_id, int ismultiguia) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, 0, 0, -14, 14, Math.Max(ismultiguia, 1));
        public string ManipulatePdfCodigoEnvio(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, clsEtiquetaPdf.Ancho4x6, clsEtiquetaPdf.Alto4x6, -10, -10);
        public string ManipulatePdfRedPack(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, clsEtiquetaPdf.Ancho4x6, clsEtiquetaPdf.Alto4x6, 10, -10);
        public string ManipulatePdf99Min(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, clsEtiquetaPdf.Ancho4x6, clsEtiquetaPdf.Alto4x6, -10, -10);
        public string ManipulatePdf99MinShopee(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, clsEtiquetaPdf.Ancho4x6, clsEtiquetaPdf.Alto4x6, -10, 10);
        public string ManipulatePdfIENVIOS(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, clsEtiquetaPdf.Ancho4x6, clsEtiquetaPdf.Alto4x6, 10, -10);
    }
}
