using Newtonsoft.Json;
using RestSharp;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Cliente de la API de facturación Listo. Cada llamada recibe la URL base del API (termina en
    /// "/", m_configuration ENDPOINT_LISTO_API_URL_*) y el token (ENDPOINT_LISTO_TOKEN_*), que va
    /// como "Authorization: Token ...". generate_xml y export_json los llama el programa mismo.
    /// Una respuesta HTTP que no es de éxito se lanza como excepción con el texto del servicio;
    /// los llamadores la registran (pcg_request) y siguen con Nothing.
    /// </summary>
    public class clsListo
    {
        /// <summary>
        /// Cliente a facturar capturado en AltaClienteListo (listo_customer guarda nombre, RFC,
        /// correo, dirección, CP y régimen; forma/método de pago, uso CFDI y comentario solo viajan aquí).
        /// </summary>
        public class ClienteListo
        {
            public string NameCust { get; set; }
            public string Rfc { get; set; }
            public string mail { get; set; }
            public string Address { get; set; }
            public string CpCustomer { get; set; }
            public string reg_fis_customer { get; set; }
            public string f_forma_pago { get; set; }
            public string f_metodo_pago { get; set; }
            public string f_uso_cfdi { get; set; }
            public string f_comentario { get; set; }
        }

        private static Dictionary<string, string> Headers(string token)
        {
            return new Dictionary<string, string>
            {
                {"Authorization", "Token " + token},
                {"cache-control", "no-cache"},
            };
        }

        private static bool Exito(IRestResponse response)
        {
            return response.StatusCode == HttpStatusCode.OK || response.StatusCode == HttpStatusCode.Created || response.StatusCode == HttpStatusCode.Accepted;
        }

        private static Exception Error(IRestResponse response)
        {
            if (response.StatusCode == 0)
                return new Exception(response.ErrorMessage ?? "Sin respuesta de Listo");
            return new Exception((int)response.StatusCode + " " + response.StatusDescription + ": " + response.Content);
        }

        /// <summary>
        /// Firma el mensaje con la llave privada private_key_id del RFC rfc_id guardada en Listo.
        /// </summary>
        public AtributosResponseGenerateSignUsingPrivateKey Generatesignusingprivatekey(string url_listo, string token, string rfc_id, string private_key_id, string message)
        {
            string url = url_listo + "vault/rfcs/" + rfc_id + "/private_keys/" + private_key_id + "/sign";
            string body = JsonConvert.SerializeObject(new Dictionary<string, string> { { "message", message } });

            var response = UtilsHelper.ApiManager(url, Method.POST, Headers(token), null, body);
            if (!Exito(response))
                throw Error(response);
            return JsonConvert.DeserializeObject<AtributosResponseGenerateSignUsingPrivateKey>(response.Content);
        }

        /// <summary>
        /// Timbra el XML (base64) con su firma, el número y el certificado (base64) del emisor;
        /// data es la solicitud JSON con que se generó el XML.
        /// </summary>
        public AtributosResponseCertify Certify(string url_listo, string token, string xml, string data, string certificate_num, string signature, string certificate)
        {
            string url = url_listo + "invoicing/certify_xml";
            string body = JsonConvert.SerializeObject(new Dictionary<string, string>
            {
                {"xml", xml},
                {"certificate_num", certificate_num},
                {"certificate", certificate},
                {"signature", signature},
                {"data", data},
            });

            var response = UtilsHelper.ApiManager(url, Method.POST, Headers(token), null, body);
            if (!Exito(response))
                throw Error(response);
            return JsonConvert.DeserializeObject<AtributosResponseCertify>(response.Content);
        }

        /// <summary>
        /// Solicita la cancelación de la factura invoice_id; json_request lleva el motivo (y el UUID
        /// que la sustituye, si lo hay). Regresa la respuesta de Listo tal cual. sale_order_id es el
        /// pedido con que el llamador registra la llamada.
        /// </summary>
        public string cancelacion(string url_listo, string token, string sale_order_id, string json_request, string invoice_id)
        {
            string url = url_listo + "invoicing/cancel/invoice/" + invoice_id + "/";
            var response = UtilsHelper.ApiManager(url, Method.POST, Headers(token), null, string.IsNullOrEmpty(json_request) ? "{}" : json_request);
            if (!Exito(response))
                throw Error(response);
            return response.Content;
        }

        /// <summary>
        /// Pide a Listo enviar la factura por correo; mail_to puede llevar varias direcciones
        /// separadas por coma o punto y coma. Regresa la respuesta de Listo tal cual.
        /// </summary>
        public string sendMail(string url_listo, string token, string mail_to, string invoice_id)
        {
            string url = url_listo + "invoices/" + invoice_id + "/send_by_email";
            List<string> correos = (mail_to ?? "").Split(new[] { ',', ';' }, StringSplitOptions.RemoveEmptyEntries)
                .Select(m => m.Trim()).Where(m => m.Length > 0).ToList();
            string body = JsonConvert.SerializeObject(new Dictionary<string, List<string>> { { "emails", correos } });

            var response = UtilsHelper.ApiManager(url, Method.POST, Headers(token), null, body);
            if (!Exito(response))
                throw Error(response);
            return response.Content;
        }

        /// <summary>
        /// Baja el archivo IdDocumento (Tipo "PDF" o "XML") de la factura a
        /// C:\MerchantExport\facturas\ y lo abre.
        /// </summary>
        public void ObtieneFacturaListo(string url_listo, string token, string Tipo, string IdDocumento)
        {
            string url = url_listo + "files/" + IdDocumento;
            var response = UtilsHelper.ApiManager(url, Method.GET, Headers(token), null, null);
            if (!Exito(response) || response.RawBytes == null || response.RawBytes.Length == 0)
                throw Error(response);

            string carpeta = "C:\\MerchantExport\\facturas";
            if (!Directory.Exists(carpeta))
                Directory.CreateDirectory(carpeta);
            string archivo = Path.Combine(carpeta, IdDocumento + "." + (Tipo ?? "pdf").ToLower());
            File.WriteAllBytes(archivo, response.RawBytes);

            Process.Start(archivo);
        }
    }
}
