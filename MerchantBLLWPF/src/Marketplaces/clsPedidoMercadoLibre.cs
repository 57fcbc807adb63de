namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Respuesta de GET /orders/{id} de Mercado Libre: sólo lo que usan ActualizaEstatus y sus
    /// llamadores (shipping.id lleva a GetShipmentInfo). Un pedido de carrito no viene aquí sino
    /// como paquete (clsPedidoMercadoLibre2).
    /// </summary>
    public class clsPedidoMercadoLibre
    {
        public long id { get; set; }
        public string status { get; set; }
        public long? pack_id { get; set; }
        public Envio shipping { get; set; }

        public class Envio
        {
            public long id { get; set; }
        }
    }
}
