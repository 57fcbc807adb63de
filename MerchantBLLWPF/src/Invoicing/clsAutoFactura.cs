using Newtonsoft.Json;
using RestSharp;
using System;
using System.Collections.Generic;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Respuesta del portal de AutoFactura: msg con "OK" (en cualquier parte, sin importar
    /// mayúsculas) es éxito; cualquier otro texto es el motivo del rechazo.
    /// </summary>
    public class RespuestaAutoFactura
    {
        public string msg { get; set; }
    }

    /// <summary>
    /// Registra un ticket en el portal de AutoFactura (donde el cliente se factura solo): POST
    /// form-urlencoded a m_configuration ENDPOINT_IXVARIOAUTOFACTURA con el texto que arma el
    /// llamador: "ref=...&amp;items[0][stock_id]=...&amp;items[0][description]=...&amp;items[0][price]=...
    /// &amp;items[0][discount]=0&amp;items[0][qty]=...". El portal rechaza una ref ya registrada
    /// (por eso los llamadores le agregan un índice al refacturar).
    /// </summary>
    public class clsAutoFactura
    {
        /// <summary>
        /// Sin respuesta del portal (o una que no trae msg) lanza la excepción; los llamadores la
        /// registran como ERROR.
        /// </summary>
        public RespuestaAutoFactura Enviar(string datos)
        {
            string url = clsConfiguracion.Valor("ENDPOINT_IXVARIOAUTOFACTURA");

            RestClient client = new RestClient(url);
            RestRequest request = new RestRequest("", Method.POST);
            request.AddHeader("Accept", "application/json");
            request.AddParameter("application/x-www-form-urlencoded", datos ?? "", ParameterType.RequestBody);
            IRestResponse response = client.Execute(request);

            if (response.StatusCode == 0)
                throw new Exception(response.ErrorMessage ?? "Sin respuesta de AutoFactura");

            RespuestaAutoFactura respuesta = null;
            try
            {
                respuesta = JsonConvert.DeserializeObject<RespuestaAutoFactura>(response.Content);
            }
            catch (JsonException)
            {
            }
            if (respuesta == null || respuesta.msg == null)
                throw new Exception("AutoFactura respondio " + (int)response.StatusCode + " " + response.StatusDescription);
            return respuesta;
        }
    }
}
