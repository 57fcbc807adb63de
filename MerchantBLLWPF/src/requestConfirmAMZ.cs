using System.Collections.Generic;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Respuesta del intercambio de refresh token de Amazon (mdlAmazon.GetTokenAZ).
    /// </summary>
    public class ResponseTokenAZ
    {
        public string access_token { get; set; }
    }

    /// <summary>
    /// Cuerpo de la confirmación de envío de Amazon (mdlAmazon.ShipmentConfirmation).
    /// </summary>
    public class requestConfirmAMZ
    {
        public string marketplaceId { get; set; }
        public PackageDetail packageDetail { get; set; }
    }

    public class PackageDetail
    {
        public string packageReferenceId { get; set; }
        public string carrierCode { get; set; }
        public string carrierName { get; set; }
        public string shippingMethod { get; set; }
        public string trackingNumber { get; set; }
        public string shipDate { get; set; }
        public List<OrderItem_> orderItems { get; set; }
    }

    public class OrderItem_
    {
        public string orderItemId { get; set; }
        public int quantity { get; set; }
    }
}
