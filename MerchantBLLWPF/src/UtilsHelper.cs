using RestSharp;
using System.Collections.Generic;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Llamadas HTTP de los clientes de marketplaces (mismo papel que ModelMain._ApiHandler en el
    /// programa). Regresa la respuesta tal cual; el llamador revisa StatusCode / StatusDescription
    /// y Content. Un error de red llega como respuesta con StatusCode 0 y ErrorException.
    /// </summary>
    public class UtilsHelper
    {
        /// <param name="parametros">campos de formulario (x-www-form-urlencoded), o null</param>
        /// <param name="body">cuerpo JSON ya serializado, se envía tal cual, o null</param>
        public static IRestResponse ApiManager(string url, Method method, Dictionary<string, string> headers, Dictionary<string, string> parametros, string body)
        {
            RestClient client = new RestClient(url);
            RestRequest request = new RestRequest("", method, DataFormat.Json);

            if (headers != null)
                request.AddHeaders(headers);

            if (parametros != null)
                foreach (KeyValuePair<string, string> param in parametros)
                    request.AddParameter(param.Key, param.Value);

            if (!string.IsNullOrEmpty(body))
                request.AddParameter("application/json", body, ParameterType.RequestBody);

            return client.Execute(request);
        }
    }
}
