using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using RestSharp;
using System;
using System.Collections.Generic;
using System.Net;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Cotizacion por codigo postal con Tres Guerras para ShippmentQuoteSKU, con los datos del
    /// SKU y del almacen que recibe al crearse. URL, usuario y contraseña de las credenciales
    /// TRESGUERRAS (UrlQuotes, ApiUser, ApiPassword).
    /// </summary>
    public class mdlTresGuerras
    {
        private readonly Dictionary<string, string> datos;

        public mdlTresGuerras(Dictionary<string, string> datos)
        {
            this.datos = datos;
        }

        /// <summary>
        /// Tres Guerras cotiza por clase de bulto, no por peso: la clase sale del peso cobrable, el
        /// mayor entre el real y el volumetrico (largo × ancho × alto / 5000, en cm y kg).
        /// </summary>
        public static string ClaseBulto(double peso, double largo, double ancho, double alto)
        {
            double cobrable = Math.Max(peso, largo * ancho * alto / 5000);
            if (cobrable <= 5) return "CAJA CHICA";
            if (cobrable <= 20) return "CAJA MEDIANA";
            if (cobrable <= 50) return "CAJA GRANDE";
            return "TARIMA";
        }

        /// <summary>
        /// {"3 Guerras", "Terrestre", dias de transito, total}; null si la API responde con error
        /// o no se pudo cotizar.
        /// </summary>
        public string[] QuoteByZip()
        {
            try
            {
                Dictionary<string, string> credenciales = clsCredencialesCarrier.Trae("TRESGUERRAS");
                var request = new JObject
                {
                    ["no_bultos_1"] = "1",
                    ["contenido_1"] = datos["SKU"],
                    ["clase_bultos_1"] = ClaseBulto(double.Parse(datos["Weight"]), double.Parse(datos["Length"]), double.Parse(datos["Width"]), double.Parse(datos["Height"])),
                    ["cp_origen"] = datos["FromPostalcode"],
                    ["cp_destino"] = datos["ToPostalcode"],
                    ["bandera_recoleccion"] = "N",
                    ["bandera_ead"] = "S",
                    ["retencion_iva_cliente"] = "N",
                    ["valor_declarado"] = "0",
                    ["colonia_rem"] = "",
                    ["colonia_des"] = "",
                    ["Access_Usr"] = credenciales["ApiUser"],
                    ["Access_Pass"] = credenciales["ApiPassword"]
                };
                var headers = new Dictionary<string, string> { { "Content-Type", "application/json" } };
                IRestResponse response = UtilsHelper.ApiManager(credenciales["UrlQuotes"], Method.POST, headers, null, request.ToString(Formatting.None));
                if (response.StatusCode != HttpStatusCode.OK)
                    return null;

                JObject cotizacion = JObject.Parse(response.Content);
                if ((string)cotizacion["error"] != "0")
                    return null;
                return new string[] { "3 Guerras", "Terrestre", (string)cotizacion["dias_transito"], (string)cotizacion["total"] };
            }
            catch (Exception)
            {
                return null;
            }
        }
    }
}
