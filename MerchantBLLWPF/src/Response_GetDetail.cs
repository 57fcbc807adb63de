/*
 * Describes, for Json.NET, the shape of an order-detail response. A Response_GetDetail_Order root
 * holds code and msg strings and an info list of Info_d records. Each Info_d nests lists of
 * OrderGoodsInfoList, PackageWaybillList and PackageInvoiceProblem, with SkuAttribute and
 * ProductInventoryList one level further down. The classes hold no logic, and each JsonProperty
 * binds a C# property to its JSON key. Every property uses NullValueHandling.Ignore, so a JSON
 * null is skipped rather than assigned, and null reference properties are left out when an object
 * is serialized.
 */
using Newtonsoft.Json;
using System;
using System.Collections.Generic;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// One order record from the info list. Its int, double and DateTime properties cannot hold
    /// null, so a null or missing JSON value leaves them at 0, 0.0 or DateTime.MinValue. For
    /// example, "orderStatus": null leaves orderStatus at 0, and a reader cannot tell that from a
    /// real 0.
    /// </summary>
    public class Info_d
    {
        [JsonProperty("orderNo", NullValueHandling = NullValueHandling.Ignore)]
        public string orderNo { get; set; }

        /// <summary>
        /// orderType and the int codes and flags after it are kept as raw integers. No enum or
        /// range check is applied, so any Int32 the JSON supplies is accepted as is.
        /// </summary>
        [JsonProperty("orderType", NullValueHandling = NullValueHandling.Ignore)]
        public int orderType { get; set; }

        [JsonProperty("performanceType", NullValueHandling = NullValueHandling.Ignore)]
        public int performanceType { get; set; }

        [JsonProperty("orderStatus", NullValueHandling = NullValueHandling.Ignore)]
        public int orderStatus { get; set; }

        /// <summary>
        /// isCod is an int, not a bool. A JSON true or false is not stored as 1 or 0 here, so the
        /// payload is expected to send a number.
        /// </summary>
        [JsonProperty("isCod", NullValueHandling = NullValueHandling.Ignore)]
        public int isCod { get; set; }

        [JsonProperty("orderTag", NullValueHandling = NullValueHandling.Ignore)]
        public int orderTag { get; set; }

        [JsonProperty("deliveryType", NullValueHandling = NullValueHandling.Ignore)]
        public int deliveryType { get; set; }

        [JsonProperty("printOrderStatus", NullValueHandling = NullValueHandling.Ignore)]
        public int printOrderStatus { get; set; }

        [JsonProperty("invoiceStatus", NullValueHandling = NullValueHandling.Ignore)]
        public int invoiceStatus { get; set; }

        /// <summary>
        /// With Ignore, a null or absent list never reaches the setter, so orderGoodsInfoList stays
        /// null rather than empty. Code that iterates it, or the other lists below, must check for
        /// null first.
        /// </summary>
        [JsonProperty("orderGoodsInfoList", NullValueHandling = NullValueHandling.Ignore)]
        public List<OrderGoodsInfoList> orderGoodsInfoList { get; set; }

        [JsonProperty("packageWaybillList", NullValueHandling = NullValueHandling.Ignore)]
        public List<PackageWaybillList> packageWaybillList { get; set; }

        [JsonProperty("orderCurrency", NullValueHandling = NullValueHandling.Ignore)]
        public string orderCurrency { get; set; }

        /// <summary>
        /// The order-level amounts are doubles. A JSON integer such as 10 and a decimal such as
        /// 10.5 both bind, and a null amount stays 0.0.
        /// </summary>
        [JsonProperty("productTotalPrice", NullValueHandling = NullValueHandling.Ignore)]
        public double productTotalPrice { get; set; }

        [JsonProperty("storeDiscountTotalPrice", NullValueHandling = NullValueHandling.Ignore)]
        public double storeDiscountTotalPrice { get; set; }

        [JsonProperty("promotionDiscountTotalPrice", NullValueHandling = NullValueHandling.Ignore)]
        public double promotionDiscountTotalPrice { get; set; }

        [JsonProperty("totalCommission", NullValueHandling = NullValueHandling.Ignore)]
        public double totalCommission { get; set; }

        [JsonProperty("totalServiceCharge", NullValueHandling = NullValueHandling.Ignore)]
        public double totalServiceCharge { get; set; }

        [JsonProperty("totalPerformanceServiceCharge", NullValueHandling = NullValueHandling.Ignore)]
        public double totalPerformanceServiceCharge { get; set; }

        [JsonProperty("estimatedGrossIncome", NullValueHandling = NullValueHandling.Ignore)]
        public double estimatedGrossIncome { get; set; }

        [JsonProperty("totalSaleTax", NullValueHandling = NullValueHandling.Ignore)]
        public double totalSaleTax { get; set; }

        /// <summary>
        /// orderTime and the other DateTime properties depend on Json.NET reading the JSON string
        /// as a date. Text it cannot convert makes deserialization of the whole response fail with
        /// a serialization exception.
        /// </summary>
        [JsonProperty("orderTime", NullValueHandling = NullValueHandling.Ignore)]
        public DateTime orderTime { get; set; }

        [JsonProperty("paymentTime", NullValueHandling = NullValueHandling.Ignore)]
        public DateTime paymentTime { get; set; }

        [JsonProperty("orderAllocateTime", NullValueHandling = NullValueHandling.Ignore)]
        public DateTime orderAllocateTime { get; set; }

        [JsonProperty("requestDeliveryTime", NullValueHandling = NullValueHandling.Ignore)]
        public DateTime requestDeliveryTime { get; set; }

        /// <summary>
        /// sellerDeliveryTime is a string, unlike the DateTime fields around it. The raw text is
        /// kept as sent, so an empty string or any date format deserializes without error and is
        /// left for the caller to parse.
        /// </summary>
        [JsonProperty("sellerDeliveryTime", NullValueHandling = NullValueHandling.Ignore)]
        public string sellerDeliveryTime { get; set; }

        [JsonProperty("warehouseDeliveryTime", NullValueHandling = NullValueHandling.Ignore)]
        public string warehouseDeliveryTime { get; set; }

        /// <summary>
        /// printingTime is a DateTime, so an unprinted order that sends null shows
        /// DateTime.MinValue, not an empty value.
        /// </summary>
        [JsonProperty("printingTime", NullValueHandling = NullValueHandling.Ignore)]
        public DateTime printingTime { get; set; }

        [JsonProperty("scheduleDeliveryTime", NullValueHandling = NullValueHandling.Ignore)]
        public string scheduleDeliveryTime { get; set; }

        [JsonProperty("pickUpTime", NullValueHandling = NullValueHandling.Ignore)]
        public string pickUpTime { get; set; }

        [JsonProperty("orderReceiptTime", NullValueHandling = NullValueHandling.Ignore)]
        public string orderReceiptTime { get; set; }

        [JsonProperty("orderRejectionTime", NullValueHandling = NullValueHandling.Ignore)]
        public string orderRejectionTime { get; set; }

        [JsonProperty("orderReportedLossTime", NullValueHandling = NullValueHandling.Ignore)]
        public string orderReportedLossTime { get; set; }

        [JsonProperty("orderReturnTime", NullValueHandling = NullValueHandling.Ignore)]
        public string orderReturnTime { get; set; }

        [JsonProperty("orderMsgUpdateTime", NullValueHandling = NullValueHandling.Ignore)]
        public DateTime orderMsgUpdateTime { get; set; }

        /// <summary>
        /// billNo stays null when the JSON omits it or sends null, because reference types get no
        /// default here.
        /// </summary>
        [JsonProperty("billNo", NullValueHandling = NullValueHandling.Ignore)]
        public string billNo { get; set; }

        [JsonProperty("salesArea", NullValueHandling = NullValueHandling.Ignore)]
        public int salesArea { get; set; }

        [JsonProperty("stockMode", NullValueHandling = NullValueHandling.Ignore)]
        public int stockMode { get; set; }

        [JsonProperty("salesSite", NullValueHandling = NullValueHandling.Ignore)]
        public string salesSite { get; set; }

        /// <summary>
        /// storeCode is a long, so identifiers beyond the Int32 range fit. The same value in an int
        /// property such as salesArea would make deserialization fail.
        /// </summary>
        [JsonProperty("storeCode", NullValueHandling = NullValueHandling.Ignore)]
        public long storeCode { get; set; }

        /// <summary>
        /// settleActuallyPrice is declared as object, so Json.NET stores whatever token arrives. A
        /// number or string becomes a boxed primitive, and an object or array becomes a JToken, so
        /// callers must check its runtime type before using it.
        /// </summary>
        [JsonProperty("settleActuallyPrice", NullValueHandling = NullValueHandling.Ignore)]
        public object settleActuallyPrice { get; set; }

        /// <summary>
        /// Each unProcessReason entry is an object for the same reason, so entries may be boxed
        /// primitives or JTokens.
        /// </summary>
        [JsonProperty("unProcessReason", NullValueHandling = NullValueHandling.Ignore)]
        public List<object> unProcessReason { get; set; }

        /// <summary>
        /// packageInvoiceProblems is null, not empty, when the key is absent or null.
        /// </summary>
        [JsonProperty("packageInvoiceProblems", NullValueHandling = NullValueHandling.Ignore)]
        public List<PackageInvoiceProblem> packageInvoiceProblems { get; set; }

        [JsonProperty("expectedCollectTime", NullValueHandling = NullValueHandling.Ignore)]
        public string expectedCollectTime { get; set; }
    }
    /// <summary>
    /// Despite the List suffix in its name, this type is one element of Info_d.orderGoodsInfoList.
    /// It holds one goods line's identifiers, attributes and per-line amounts, with its own
    /// orderCurrency.
    /// </summary>
    public class OrderGoodsInfoList
    {
        /// <summary>
        /// goodsId is an int while storeCode is a long. A goodsId above 2147483647 would stop
        /// deserialization of the whole response, not only this line.
        /// </summary>
        [JsonProperty("goodsId", NullValueHandling = NullValueHandling.Ignore)]
        public int goodsId { get; set; }

        [JsonProperty("skuCode", NullValueHandling = NullValueHandling.Ignore)]
        public string skuCode { get; set; }

        [JsonProperty("skc", NullValueHandling = NullValueHandling.Ignore)]
        public string skc { get; set; }

        [JsonProperty("goodsSn", NullValueHandling = NullValueHandling.Ignore)]
        public string goodsSn { get; set; }

        [JsonProperty("sellerSku", NullValueHandling = NullValueHandling.Ignore)]
        public string sellerSku { get; set; }
        
        [JsonProperty("goodsStatus", NullValueHandling = NullValueHandling.Ignore)]
        public int goodsStatus { get; set; }
        
        [JsonProperty("newGoodsStatus", NullValueHandling = NullValueHandling.Ignore)]
        public int newGoodsStatus { get; set; }

        /// <summary>
        /// skuAttribute stays null when the key is missing, so guard before looping over the
        /// attributes.
        /// </summary>
        [JsonProperty("skuAttribute", NullValueHandling = NullValueHandling.Ignore)]
        public List<SkuAttribute> skuAttribute { get; set; }

        [JsonProperty("goodsTitle", NullValueHandling = NullValueHandling.Ignore)]
        public string goodsTitle { get; set; }

        [JsonProperty("spuPicURL", NullValueHandling = NullValueHandling.Ignore)]
        public string spuPicURL { get; set; }

        [JsonProperty("goodsWeight", NullValueHandling = NullValueHandling.Ignore)]
        public double goodsWeight { get; set; }

        /// <summary>
        /// storageTag, performanceTag and goodsExchangeTag are plain integers with no range check.
        /// </summary>
        [JsonProperty("storageTag", NullValueHandling = NullValueHandling.Ignore)]
        public int storageTag { get; set; }

        [JsonProperty("performanceTag", NullValueHandling = NullValueHandling.Ignore)]
        public int performanceTag { get; set; }

        [JsonProperty("goodsExchangeTag", NullValueHandling = NullValueHandling.Ignore)]
        public int goodsExchangeTag { get; set; }

        [JsonProperty("beExchangeEntityId", NullValueHandling = NullValueHandling.Ignore)]
        public int beExchangeEntityId { get; set; }

        [JsonProperty("orderCurrency", NullValueHandling = NullValueHandling.Ignore)]
        public string orderCurrency { get; set; }

        /// <summary>
        /// Per-line prices, charges and tax are doubles, and any of them sent as null stays 0.0.
        /// </summary>
        [JsonProperty("sellerCurrencyPrice", NullValueHandling = NullValueHandling.Ignore)]
        public double sellerCurrencyPrice { get; set; }

        [JsonProperty("orderCurrencyStoreCouponPrice", NullValueHandling = NullValueHandling.Ignore)]
        public double orderCurrencyStoreCouponPrice { get; set; }

        [JsonProperty("orderCurrencyPromotionPrice", NullValueHandling = NullValueHandling.Ignore)]
        public double orderCurrencyPromotionPrice { get; set; }

        [JsonProperty("commission", NullValueHandling = NullValueHandling.Ignore)]
        public double commission { get; set; }

        [JsonProperty("commissionRate", NullValueHandling = NullValueHandling.Ignore)]
        public double commissionRate { get; set; }

        [JsonProperty("serviceCharge", NullValueHandling = NullValueHandling.Ignore)]
        public double serviceCharge { get; set; }

        [JsonProperty("performanceServiceCharge", NullValueHandling = NullValueHandling.Ignore)]
        public double performanceServiceCharge { get; set; }

        [JsonProperty("estimatedIncome", NullValueHandling = NullValueHandling.Ignore)]
        public double estimatedIncome { get; set; }

        [JsonProperty("spuName", NullValueHandling = NullValueHandling.Ignore)]
        public string spuName { get; set; }

        [JsonProperty("saleTax", NullValueHandling = NullValueHandling.Ignore)]
        public double saleTax { get; set; }

        /// <summary>
        /// warehouseCode and warehouseName are objects, so each may be a boxed primitive or a
        /// JToken, and each is null when absent.
        /// </summary>
        [JsonProperty("warehouseCode", NullValueHandling = NullValueHandling.Ignore)]
        public object warehouseCode { get; set; }

        [JsonProperty("warehouseName", NullValueHandling = NullValueHandling.Ignore)]
        public object warehouseName { get; set; }

        [JsonProperty("sellerCurrencyDiscountPrice", NullValueHandling = NullValueHandling.Ignore)]
        public double sellerCurrencyDiscountPrice { get; set; }
    }
    /// <summary>
    /// One entry of Info_d.packageInvoiceProblems. Three of its four properties are objects, so
    /// their runtime type depends on the JSON token received. Only problemDescEnglish is bound as a
    /// string.
    /// </summary>
    public class PackageInvoiceProblem
    {
        [JsonProperty("problemCode", NullValueHandling = NullValueHandling.Ignore)]
        public object problemCode { get; set; }

        [JsonProperty("problemDescEnglish", NullValueHandling = NullValueHandling.Ignore)]
        public string problemDescEnglish { get; set; }

        [JsonProperty("problemField", NullValueHandling = NullValueHandling.Ignore)]
        public object problemField { get; set; }

        [JsonProperty("proposalEnglish", NullValueHandling = NullValueHandling.Ignore)]
        public object proposalEnglish { get; set; }
    }

    /// <summary>
    /// One element of Info_d.packageWaybillList, describing a single package with its carrier data
    /// and a nested productInventoryList.
    /// </summary>
    public class PackageWaybillList
    {
        [JsonProperty("packageNo", NullValueHandling = NullValueHandling.Ignore)]
        public string packageNo { get; set; }

        [JsonProperty("waybillNo", NullValueHandling = NullValueHandling.Ignore)]
        public string waybillNo { get; set; }

        [JsonProperty("carrier", NullValueHandling = NullValueHandling.Ignore)]
        public string carrier { get; set; }

        [JsonProperty("carrierCode", NullValueHandling = NullValueHandling.Ignore)]
        public string carrierCode { get; set; }

        /// <summary>
        /// productInventoryList is null when the key is absent, like the other nested lists.
        /// </summary>
        [JsonProperty("productInventoryList", NullValueHandling = NullValueHandling.Ignore)]
        public List<ProductInventoryList> productInventoryList { get; set; }

        [JsonProperty("packageLabel", NullValueHandling = NullValueHandling.Ignore)]
        public string packageLabel { get; set; }

        [JsonProperty("sortingCode", NullValueHandling = NullValueHandling.Ignore)]
        public string sortingCode { get; set; }

        [JsonProperty("expressSortingCode", NullValueHandling = NullValueHandling.Ignore)]
        public string expressSortingCode { get; set; }

        /// <summary>
        /// isCutOffSeller is an int flag and defaults to 0 when null or missing.
        /// </summary>
        [JsonProperty("isCutOffSeller", NullValueHandling = NullValueHandling.Ignore)]
        public int isCutOffSeller { get; set; }
    }
    /// <summary>
    /// A single element of PackageWaybillList.productInventoryList, carrying only productId as
    /// text.
    /// </summary>
    public class ProductInventoryList
    {
        [JsonProperty("productId", NullValueHandling = NullValueHandling.Ignore)]
        public string productId { get; set; }
    }

    /// <summary>
    /// The root type to pass to JsonConvert.DeserializeObject for this response.
    /// </summary>
    public class Response_GetDetail_Order
    {
        [JsonProperty("code", NullValueHandling = NullValueHandling.Ignore)]
        public string code { get; set; }

        [JsonProperty("msg", NullValueHandling = NullValueHandling.Ignore)]
        public string msg { get; set; }

        /// <summary>
        /// info is a list, so one response can carry several Info_d orders. It stays null when the
        /// key is missing or null.
        /// </summary>
        [JsonProperty("info", NullValueHandling = NullValueHandling.Ignore)]
        public List<Info_d> info { get; set; }
    }
    /// <summary>
    /// One element of OrderGoodsInfoList.skuAttribute. attrValueId is bound as text, and language
    /// is carried per attribute.
    /// </summary>
    public class SkuAttribute
    {
        [JsonProperty("attrValueId", NullValueHandling = NullValueHandling.Ignore)]
        public string attrValueId { get; set; }

        [JsonProperty("attrName", NullValueHandling = NullValueHandling.Ignore)]
        public string attrName { get; set; }

        [JsonProperty("language", NullValueHandling = NullValueHandling.Ignore)]
        public string language { get; set; }
    }
}
