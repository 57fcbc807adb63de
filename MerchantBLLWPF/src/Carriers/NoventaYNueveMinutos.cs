using System;
using System.Collections.Generic;
using Newtonsoft.Json;

// Respuestas de 99 Minutos que el programa lee con estos nombres: el rastreo completo de una orden
// (_99Minutos.Rest_99Min) y la orden creada desde las guias de garantia y de retorno
// (ShipmentWarranty / ShippmentReturnList: message[0].message = "Creado", reason.counter = guia).
namespace MerchantBLLWPF.Modelos.Response_99Min
{
    public class Response_99Min
    {
        public string counter { get; set; }
        public string trackingid { get; set; }
        public string status { get; set; }
        public string statusDescription { get; set; }
    }
}

namespace MerchantBLLWPF.Modelos
{
    public class AttributesRespuestaEtiqueta99Minutos
    {
        [JsonProperty("message")]
        public List<Mensaje> Message { get; set; }

        public class Mensaje
        {
            [JsonProperty("message")]
            public string MessageMessage { get; set; }

            [JsonProperty("reason")]
            public Razon Reason { get; set; }
        }

        public class Razon
        {
            [JsonProperty("counter")]
            public string Counter { get; set; }

            [JsonProperty("trackingid")]
            public string Trackingid { get; set; }

            [JsonProperty("clienid")]
            public string Clienid { get; set; }

            [JsonProperty("created")]
            public DateTimeOffset Created { get; set; }
        }
    }
}
