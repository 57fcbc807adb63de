/*
 * Data-transfer types for Newtonsoft.Json: a RequestWM holds shipments, each shipment holds
 * tracking and carrier text plus lines, and each line nests a Quantity. Each JsonProperty
 * attribute fixes the JSON key, so renaming a C# property leaves the wire format unchanged.
 */
using Newtonsoft.Json;
using System.Collections.Generic;

namespace MerchantBLLWPF.Services
{
    public class Quantity
    {
        [JsonProperty("unitOfMeasurement")]
        public string unitOfMeasurement { get; set; }

        /// <summary>
        /// Typed as a string, so the amount goes into JSON as quoted text rather than as a number.
        /// </summary>
        [JsonProperty("amount")]
        public string amount { get; set; }
    }

    public class RequestWM
    {
        [JsonProperty("shipments")]
        public List<Shipment_> shipments { get; set; }
    }

    public class Shipment_
    {
        [JsonProperty("shipmentLines")]
        public List<ShipmentLine_> shipmentLines { get; set; }

        [JsonProperty("trackingNumber")]
        public string trackingNumber { get; set; }

        [JsonProperty("trackingURL")]
        public string trackingURL { get; set; }

        [JsonProperty("carrier")]
        public string carrier { get; set; }
    }

    public class ShipmentLine_
    {
        [JsonProperty("primeLineNo")]
        public string primeLineNo { get; set; }

        [JsonProperty("shipmentLineNo")]
        public string shipmentLineNo { get; set; }

        [JsonProperty("quantity")]
        public Quantity quantity { get; set; }
    }
}
