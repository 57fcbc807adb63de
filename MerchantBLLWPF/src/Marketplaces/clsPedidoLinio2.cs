using System.Collections.Generic;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Un pedido del Seller Center de Linio (Action=GetOrder): el elemento
    /// SuccessResponse.Body.Orders.Order[0] de la respuesta. Statuses trae un estatus por artículo.
    /// </summary>
    public class clsPedidoLinio2
    {
        public string OrderId { get; set; }
        public string OrderNumber { get; set; }
        public List<string> Statuses { get; set; }
        public string UpdatedAt { get; set; }
    }
}
