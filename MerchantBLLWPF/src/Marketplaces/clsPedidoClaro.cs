using System.Collections.Generic;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Respuesta de Claro Shop a pedidos?action=detallepedido: el estatus del pedido y, por
    /// producto, la guía y la paquetería cuando ya tiene una.
    /// </summary>
    public class clsPedidoClaro
    {
        public DatosEstatus estatuspedido { get; set; }
        public List<Producto> productos { get; set; }

        public class DatosEstatus
        {
            public string nopedido { get; set; }
            public string estatus { get; set; }
            public string fechacolocado { get; set; }
        }

        public class Producto
        {
            public string guia { get; set; }
            public string paqueteria { get; set; }
        }
    }
}
