using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using RestSharp;
using System;
using System.Collections.Generic;
using System.Net;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Cotizacion por codigo postal con CODIGO ENVIO (API de Moova) para ShippmentQuoteSKU: el
    /// presupuesto de un paquete del almacen al codigo postal destino. URL y llave de las
    /// credenciales CODIGOENVIO (UrlQuotes, ApiToken).
    /// </summary>
    public class mdlCodigoEnvio
    {
        /// <summary>
        /// El cuerpo del presupuesto con los datos de la pantalla (FromStreetlines, FromCity,
        /// FromStateorprovincecode, FromPostalcode, ToPostalcode, SKU, Weight, Length, Width,
        /// Height). Un dato que falta o no es numero regresa null.
        /// </summary>
        public JObject GenerateRatesRequest(Dictionary<string, string> datos)
        {
            try
            {
                return new JObject
                {
                    ["from"] = new JObject
                    {
                        ["street"] = datos["FromStreetlines"],
                        ["city"] = datos["FromCity"],
                        ["state"] = datos["FromStateorprovincecode"],
                        ["postalCode"] = datos["FromPostalcode"],
                        ["country"] = "MEX"
                    },
                    ["to"] = new JObject { ["postalCode"] = datos["ToPostalcode"], ["country"] = "MEX" },
                    ["conf"] = new JObject { ["assurance"] = false, ["backAndForth"] = false },
                    ["items"] = new JArray(new JObject
                    {
                        ["description"] = datos["SKU"],
                        ["price"] = 0,
                        ["currency"] = "MXN",
                        ["weight"] = double.Parse(datos["Weight"]),
                        ["length"] = (int)Math.Ceiling(double.Parse(datos["Length"])),
                        ["width"] = (int)Math.Ceiling(double.Parse(datos["Width"])),
                        ["height"] = (int)Math.Ceiling(double.Parse(datos["Height"])),
                        ["quantity"] = 1
                    }),
                    ["shipping_type_id"] = 1
                };
            }
            catch (Exception)
            {
                return null;
            }
        }

        /// <summary>
        /// {"CODIGO ENVIO", tamaño del paquete, dias, precio}; null si no hay presupuesto (sin
        /// cobertura, paquete fuera de medida, error de la API).
        /// </summary>
        public string[] QuoteByZip(JObject request)
        {
            if (request == null)
                return null;
            try
            {
                Dictionary<string, string> credenciales = clsCredencialesCarrier.Trae("CODIGOENVIO");
                var headers = new Dictionary<string, string>
                {
                    { "Authorization", credenciales["ApiToken"] },
                    { "Content-Type", "application/json" }
                };
                IRestResponse response = UtilsHelper.ApiManager(credenciales["UrlQuotes"], Method.POST, headers, null, request.ToString(Formatting.None));
                if (response.StatusCode != HttpStatusCode.OK)
                    return null;

                JObject presupuesto = JObject.Parse(response.Content);
                return new string[] { "CODIGO ENVIO", (string)presupuesto["size_name"], "1", (string)presupuesto["price"] };
            }
            catch (Exception)
            {
                return null;
            }
        }
    }
}
