namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Pedido de Linio como lo regresa el servicio de guías / listo-para-envío
    /// (ENDPOINT_LN_GETORDER, el mismo de ENDPOINT_LN_GETLABEL y ENDPOINT_LN_CONFIRM_READY_TO_SHIP):
    /// sólo conoce los pedidos que ya pasaron por él.
    /// </summary>
    public class clsPedidoLinio
    {
        public string order_id { get; set; }
        public string status { get; set; }
        public string updated { get; set; }
    }
}
