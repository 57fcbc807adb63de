using System.Collections.Generic;

namespace MerchantBLLWPF.Services
{
    /// <summary>
    /// Respuesta del token de Dramelio (mdlDramelio.TokenDramelio).
    /// </summary>
    public class ResponseToken_Dramelio
    {
        public string access_token { get; set; }
    }

    /// <summary>
    /// Cuerpo de la confirmación de envío de Dramelio (mdlDramelio.ConfirmDramelio).
    /// </summary>
    public class RequestConfirm_Dramelio
    {
        public string courier { get; set; }
        public string trackingUrl { get; set; }
        public string trackingNumber { get; set; }
        public List<Item> items { get; set; }
        public string invoiceNumber { get; set; }
    }

    public class Item
    {
        public string id { get; set; }
        public int quantity { get; set; }
    }
}
