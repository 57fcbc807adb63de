/*
 * Describes a shipment record as nested data classes that Newtonsoft.Json fills from snake_case
 * JSON keys, with each key bound to a PascalCase property by its JsonProperty attribute. The root
 * class holds identifiers, costs, status fields and the two addresses. It points down into smaller
 * classes for the cost breakdown, items, shipping option, delivery estimates and status history.
 * Several small classes are reused in more than one place, such as City for every place level and
 * Buffering for three dated limits. Many fields are typed as object, so their content has no fixed
 * shape and callers must check what they received.
 */
using Newtonsoft.Json;
using System.Collections.Generic;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Root of the shipment payload. Binding is by attribute, so a property can be renamed freely.
    /// Changing an attribute string detaches the property from its JSON key, and the property then
    /// stays at its default value.
    /// </summary>
    public class clsShipmentMercadoLibre
    {
        /// <summary>
        /// A list of SubstatusHistory entries, each pairing a status and substatus with a date. The
        /// current values sit in Status and Substatus below, and the dated milestones sit in
        /// StatusHistory.
        /// </summary>
        [JsonProperty("substatus_history")]
        public List<SubstatusHistory> SubstatusHistory { get; set; }

        [JsonProperty("receiver_id")]
        public long ReceiverId { get; set; }

        /// <summary>
        /// Money amounts here and in CostComponents are whole numbers held as long. Only
        /// GapDiscount and ShippingOption.ListCost are decimal, so only those fields can hold a
        /// fractional value.
        /// </summary>
        [JsonProperty("base_cost")]
        public long BaseCost { get; set; }

        /// <summary>
        /// A single object rather than a list, with one date slot per milestone (shipped,
        /// delivered, cancelled and so on), each typed as object.
        /// </summary>
        [JsonProperty("status_history")]
        public StatusHistory StatusHistory { get; set; }

        [JsonProperty("type")]
        public string Type { get; set; }

        [JsonProperty("return_details")]
        public object ReturnDetails { get; set; }

        [JsonProperty("sender_id")]
        public long SenderId { get; set; }

        [JsonProperty("mode")]
        public string Mode { get; set; }

        [JsonProperty("order_cost")]
        public long OrderCost { get; set; }

        [JsonProperty("service_id")]
        public long ServiceId { get; set; }

        /// <summary>
        /// One ShippingItem per product line in the shipment, and Quantity counts the units of that
        /// line.
        /// </summary>
        [JsonProperty("shipping_items")]
        public List<ShippingItem> ShippingItems { get; set; }

        [JsonProperty("tracking_number")]
        public string TrackingNumber { get; set; }

        [JsonProperty("cost_components")]
        public CostComponents CostComponents { get; set; }

        /// <summary>
        /// Numeric shipment id held as long. OrderId, SenderId, ReceiverId and ServiceId are long
        /// as well, while the ids inside City, ShippingItem and DimensionsSource are strings.
        /// </summary>
        [JsonProperty("id")]
        public long Id { get; set; }

        [JsonProperty("tracking_method")]
        public string TrackingMethod { get; set; }

        /// <summary>
        /// Dates on this class are object rather than DateTime, so a null or missing value does not
        /// fail deserialization. The caller must test the runtime type before reading the value as
        /// a date.
        /// </summary>
        [JsonProperty("last_updated")]
        public object LastUpdated { get; set; }

        [JsonProperty("comments")]
        public object Comments { get; set; }

        [JsonProperty("substatus")]
        public string Substatus { get; set; }

        [JsonProperty("date_created")]
        public object DateCreated { get; set; }

        [JsonProperty("date_first_printed")]
        public object DateFirstPrinted { get; set; }

        [JsonProperty("created_by")]
        public string CreatedBy { get; set; }

        [JsonProperty("application_id")]
        public object ApplicationId { get; set; }

        [JsonProperty("shipping_option")]
        public ShippingOption ShippingOption { get; set; }

        /// <summary>
        /// The list has no fixed element type, so each tag is kept as whatever value the JSON
        /// carried.
        /// </summary>
        [JsonProperty("tags")]
        public List<object> Tags { get; set; }

        [JsonProperty("sender_address")]
        public SrAddress SenderAddress { get; set; }

        /// <summary>
        /// Every field of Sibling is object, so this block carries data without any typed shape.
        /// </summary>
        [JsonProperty("sibling")]
        public Sibling Sibling { get; set; }

        [JsonProperty("return_tracking_number")]
        public object ReturnTrackingNumber { get; set; }

        [JsonProperty("site_id")]
        public string SiteId { get; set; }

        [JsonProperty("carrier_info")]
        public object CarrierInfo { get; set; }

        [JsonProperty("market_place")]
        public string MarketPlace { get; set; }

        /// <summary>
        /// Receiver and sender addresses use separate types. The receiver one also carries a name,
        /// phone and delivery preference.
        /// </summary>
        [JsonProperty("receiver_address")]
        public ErAddress ReceiverAddress { get; set; }

        [JsonProperty("order_id")]
        public long OrderId { get; set; }

        [JsonProperty("status")]
        public string Status { get; set; }

        [JsonProperty("logistic_type")]
        public string LogisticType { get; set; }
    }

    /// <summary>
    /// Breakdown of the shipping cost, with four whole-number fields and one decimal field.
    /// </summary>
    public class CostComponents
    {
        [JsonProperty("loyal_discount")]
        public long LoyalDiscount { get; set; }

        [JsonProperty("special_discount")]
        public long SpecialDiscount { get; set; }

        [JsonProperty("compensation")]
        public long Compensation { get; set; }

        [JsonProperty("gap_discount")]
        public decimal GapDiscount { get; set; }

        [JsonProperty("ratio")]
        public long Ratio { get; set; }
    }

    public class ErAddress
    {
        /// <summary>
        /// Country, state, city, municipality and neighborhood all reuse City, an id and name pair,
        /// so each place level is read the same way.
        /// </summary>
        [JsonProperty("country")]
        public City Country { get; set; }

        [JsonProperty("address_line")]
        public string AddressLine { get; set; }

        [JsonProperty("types")]
        public List<string> Types { get; set; }

        [JsonProperty("scoring")]
        public object Scoring { get; set; }

        [JsonProperty("agency")]
        public object Agency { get; set; }

        [JsonProperty("city")]
        public City City { get; set; }

        [JsonProperty("geolocation_type")]
        public string GeolocationType { get; set; }

        /// <summary>
        /// Coordinates are decimal. A key absent from the JSON leaves 0, which cannot be told apart
        /// from a real zero coordinate.
        /// </summary>
        [JsonProperty("latitude")]
        public decimal Latitude { get; set; }

        [JsonProperty("municipality")]
        public City Municipality { get; set; }

        [JsonProperty("location_id")]
        public object LocationId { get; set; }

        [JsonProperty("street_name")]
        public string StreetName { get; set; }

        [JsonProperty("zip_code")]
        public string ZipCode { get; set; }

        [JsonProperty("geolocation_source")]
        public string GeolocationSource { get; set; }

        [JsonProperty("delivery_preference")]
        public string DeliveryPreference { get; set; }

        [JsonProperty("intersection")]
        public object Intersection { get; set; }

        [JsonProperty("street_number")]
        public string StreetNumber { get; set; }

        [JsonProperty("receiver_name")]
        public string ReceiverName { get; set; }

        [JsonProperty("comment")]
        public string Comment { get; set; }

        [JsonProperty("id")]
        public long Id { get; set; }

        [JsonProperty("state")]
        public City State { get; set; }

        [JsonProperty("neighborhood")]
        public City Neighborhood { get; set; }

        [JsonProperty("geolocation_last_updated")]
        public object GeolocationLastUpdated { get; set; }

        [JsonProperty("receiver_phone")]
        public string ReceiverPhone { get; set; }

        [JsonProperty("longitude")]
        public decimal Longitude { get; set; }
    }

    /// <summary>
    /// Generic id and name pair with a string id, used for every place level in both address
    /// classes.
    /// </summary>
    public class City
    {
        [JsonProperty("id")]
        public string Id { get; set; }

        [JsonProperty("name")]
        public string Name { get; set; }
    }

    /// <summary>
    /// Same fields and JSON keys as ErAddress without the receiver-only ones. The two classes share
    /// no base type, so an edit to a common field must be made in both.
    /// </summary>
    public class SrAddress
    {
        [JsonProperty("country")]
        public City Country { get; set; }

        [JsonProperty("address_line")]
        public string AddressLine { get; set; }

        [JsonProperty("types")]
        public List<string> Types { get; set; }

        [JsonProperty("scoring")]
        public object Scoring { get; set; }

        [JsonProperty("agency")]
        public object Agency { get; set; }

        [JsonProperty("city")]
        public City City { get; set; }

        [JsonProperty("geolocation_type")]
        public string GeolocationType { get; set; }

        [JsonProperty("latitude")]
        public decimal Latitude { get; set; }

        [JsonProperty("municipality")]
        public City Municipality { get; set; }

        [JsonProperty("location_id")]
        public object LocationId { get; set; }

        [JsonProperty("street_name")]
        public string StreetName { get; set; }

        [JsonProperty("zip_code")]
        public string ZipCode { get; set; }

        [JsonProperty("geolocation_source")]
        public string GeolocationSource { get; set; }

        [JsonProperty("intersection")]
        public object Intersection { get; set; }

        [JsonProperty("street_number")]
        public string StreetNumber { get; set; }

        [JsonProperty("comment")]
        public string Comment { get; set; }

        [JsonProperty("id")]
        public long Id { get; set; }

        [JsonProperty("state")]
        public City State { get; set; }

        [JsonProperty("neighborhood")]
        public City Neighborhood { get; set; }

        [JsonProperty("geolocation_last_updated")]
        public object GeolocationLastUpdated { get; set; }

        [JsonProperty("longitude")]
        public decimal Longitude { get; set; }
    }

    /// <summary>
    /// Dimensions is a single string, and DimensionsSource records where those dimensions came from
    /// as an origin and an id.
    /// </summary>
    public class ShippingItem
    {
        [JsonProperty("quantity")]
        public long Quantity { get; set; }

        [JsonProperty("dimensions_source")]
        public DimensionsSource DimensionsSource { get; set; }

        [JsonProperty("description")]
        public string Description { get; set; }

        [JsonProperty("id")]
        public string Id { get; set; }

        [JsonProperty("dimensions")]
        public string Dimensions { get; set; }
    }

    public class DimensionsSource
    {
        [JsonProperty("origin")]
        public string Origin { get; set; }

        [JsonProperty("id")]
        public string Id { get; set; }
    }

    /// <summary>
    /// The delivery option, holding its cost, method id, currency and several estimate blocks. Cost
    /// is long, but ListCost is decimal.
    /// </summary>
    public class ShippingOption
    {
        [JsonProperty("processing_time")]
        public object ProcessingTime { get; set; }

        [JsonProperty("cost")]
        public long Cost { get; set; }

        /// <summary>
        /// EstimatedScheduleLimit, Buffering and EstimatedHandlingLimit all reuse the Buffering
        /// class, which holds only one object-typed date.
        /// </summary>
        [JsonProperty("estimated_schedule_limit")]
        public Buffering EstimatedScheduleLimit { get; set; }

        [JsonProperty("shipping_method_id")]
        public long ShippingMethodId { get; set; }

        /// <summary>
        /// EstimatedDeliveryFinal, EstimatedDeliveryLimit and EstimatedDeliveryExtended share
        /// EstimatedDelivery, which holds a date plus a numeric offset.
        /// </summary>
        [JsonProperty("estimated_delivery_final")]
        public EstimatedDelivery EstimatedDeliveryFinal { get; set; }

        [JsonProperty("buffering")]
        public Buffering Buffering { get; set; }

        [JsonProperty("list_cost")]
        public decimal ListCost { get; set; }

        [JsonProperty("estimated_delivery_limit")]
        public EstimatedDelivery EstimatedDeliveryLimit { get; set; }

        [JsonProperty("delivery_promise")]
        public string DeliveryPromise { get; set; }

        [JsonProperty("delivery_type")]
        public string DeliveryType { get; set; }

        [JsonProperty("estimated_handling_limit")]
        public Buffering EstimatedHandlingLimit { get; set; }

        /// <summary>
        /// The key "offset" maps to a long inside EstimatedDelivery but to an Offset object inside
        /// EstimatedDeliveryTime. The two classes must therefore stay separate even though their
        /// date fields look alike.
        /// </summary>
        [JsonProperty("estimated_delivery_time")]
        public EstimatedDeliveryTime EstimatedDeliveryTime { get; set; }

        [JsonProperty("name")]
        public string Name { get; set; }

        [JsonProperty("id")]
        public long Id { get; set; }

        [JsonProperty("estimated_delivery_extended")]
        public EstimatedDelivery EstimatedDeliveryExtended { get; set; }

        [JsonProperty("currency_id")]
        public string CurrencyId { get; set; }
    }

    public class Buffering
    {
        [JsonProperty("date")]
        public object Date { get; set; }
    }

    public class EstimatedDelivery
    {
        [JsonProperty("date")]
        public object Date { get; set; }

        [JsonProperty("offset")]
        public long Offset { get; set; }
    }

    public class EstimatedDeliveryTime
    {
        [JsonProperty("date")]
        public object Date { get; set; }

        [JsonProperty("pay_before")]
        public object PayBefore { get; set; }

        [JsonProperty("schedule")]
        public object Schedule { get; set; }

        [JsonProperty("unit")]
        public string Unit { get; set; }

        [JsonProperty("offset")]
        public Offset Offset { get; set; }

        [JsonProperty("shipping")]
        public long Shipping { get; set; }

        /// <summary>
        /// From and To are both object, so the window bounds arrive without a fixed type.
        /// </summary>
        [JsonProperty("time_frame")]
        public TimeFrame TimeFrame { get; set; }

        [JsonProperty("handling")]
        public long Handling { get; set; }

        [JsonProperty("type")]
        public string Type { get; set; }
    }

    /// <summary>
    /// Nested offset holding an object date and an object shipping value, unlike the plain long
    /// offset of EstimatedDelivery.
    /// </summary>
    public class Offset
    {
        [JsonProperty("date")]
        public object Date { get; set; }

        [JsonProperty("shipping")]
        public object Shipping { get; set; }
    }

    public class TimeFrame
    {
        [JsonProperty("from")]
        public object From { get; set; }

        [JsonProperty("to")]
        public object To { get; set; }
    }

    public class Sibling
    {
        [JsonProperty("reason")]
        public object Reason { get; set; }

        [JsonProperty("sibling_id")]
        public object SiblingId { get; set; }

        [JsonProperty("description")]
        public object Description { get; set; }

        [JsonProperty("source")]
        public object Source { get; set; }

        [JsonProperty("date_created")]
        public object DateCreated { get; set; }

        [JsonProperty("last_updated")]
        public object LastUpdated { get; set; }
    }

    /// <summary>
    /// Milestone dates for the shipment. A slot whose key is missing from the JSON stays null,
    /// since null is the only default for object.
    /// </summary>
    public class StatusHistory
    {
        [JsonProperty("date_shipped")]
        public object DateShipped { get; set; }

        [JsonProperty("date_returned")]
        public object DateReturned { get; set; }

        [JsonProperty("date_delivered")]
        public object DateDelivered { get; set; }

        [JsonProperty("date_first_visit")]
        public object DateFirstVisit { get; set; }

        [JsonProperty("date_not_delivered")]
        public object DateNotDelivered { get; set; }

        [JsonProperty("date_cancelled")]
        public object DateCancelled { get; set; }

        [JsonProperty("date_handling")]
        public object DateHandling { get; set; }

        [JsonProperty("date_ready_to_ship")]
        public object DateReadyToShip { get; set; }
    }

    /// <summary>
    /// One history entry, recording a status and substatus pair together with its Date.
    /// </summary>
    public class SubstatusHistory
    {
        [JsonProperty("date")]
        public object Date { get; set; }

        [JsonProperty("substatus")]
        public string Substatus { get; set; }

        [JsonProperty("status")]
        public string Status { get; set; }
    }
}
