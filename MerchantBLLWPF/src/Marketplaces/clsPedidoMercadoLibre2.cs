using Newtonsoft.Json;
using System.Collections.Generic;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// La "estructura diferente" de Mercado Libre: un paquete (carrito, GET /packs/{id}) con varios
    /// pedidos y un solo envío. El envío llega como "shipment" y aquí se llama shipping, igual que en
    /// clsPedidoMercadoLibre, porque los llamadores leen shipping.id de los dos.
    /// </summary>
    public class clsPedidoMercadoLibre2
    {
        public long id { get; set; }
        public string status { get; set; }

        [JsonProperty("shipment")]
        public Envio shipping { get; set; }

        public List<Pedido> orders { get; set; }

        public class Envio
        {
            public long id { get; set; }
        }

        public class Pedido
        {
            public long id { get; set; }
        }
    }
}
