namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Una orden de compra de Walmart Marketplace (GET v3/orders?customerOrderId=…): el primer
    /// elemento de "order" en la respuesta.
    /// </summary>
    public class clsPedidoWalmart
    {
        public string purchaseOrderId { get; set; }
        public string customerOrderId { get; set; }
        public string status { get; set; }
        public string trackingNumber { get; set; }
    }
}
