/*
 * Request body for a Home Depot shipment confirmation: one PO number with a list of shipments.
 * Each shipment carries its tracking data, carrier and service, ship date, and the line items it
 * contains.
 */
using System.Collections.Generic;

namespace MerchantBLLWPF.Services.HD
{
    /// <summary>
    /// Cuerpo de la confirmación de envío de Home Depot (mdlHomeDepot.ConfirmHD).
    /// </summary>
    public class RequestConfirm_HD
    {
        public string poNumber { get; set; }
        public List<Shipment> shipments { get; set; }
    }

    public class Shipment
    {
        public List<LineItem_> lineItems { get; set; }
        public string trackingNumber { get; set; }
        public string shipCarrier { get; set; }
        public string shippingServiceLevelCode { get; set; }
        /// <summary>
        /// This is a plain string, so its format is whatever the caller writes.
        /// </summary>
        public string shipDate { get; set; }
    }

    /// <summary>
    /// quantity and lineNumber are ints and default to 0 when not set.
    /// </summary>
    public class LineItem_
    {
        public int quantity { get; set; }
        public string dscoItemId { get; set; }
        public int lineNumber { get; set; }
        public string sku { get; set; }
    }
}
