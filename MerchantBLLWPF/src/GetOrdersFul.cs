using System.Collections.Generic;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Respuesta de Shopify a GET orders/{id}/fulfillment_orders.json: solo lo que leen los
    /// clientes de tienda (PostFull): el id de cada línea y el de su fulfillment order.
    /// </summary>
    public class GetOrdersFul
    {
        public List<FulfillmentOrder> fulfillment_orders { get; set; }

        public class FulfillmentOrder
        {
            public List<LineItem> line_items { get; set; }
        }

        public class LineItem
        {
            public long id { get; set; }
            public long fulfillment_order_id { get; set; }
        }
    }
}
