namespace MerchantBLLWPF.Modelos
{
    /// <summary>Pedido de Elektra (VTEX OMS, GET orders/{orderId}): número y estatus.</summary>
    public class clsPedidoElektra
    {
        public string orderId { get; set; }
        public string status { get; set; }
    }
}
