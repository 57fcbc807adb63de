// Stand-in for Walmart Marketplace (Pangea) GET v3/orders?customerOrderId=… for MerchantBLLWPF
// Marketplaces/mdlWalmart.cs GetOrder (its Login uses POST /walmart/v3/token of Walmart.cs).
//
// Settings that point here (m_configuration name -> value):
//   ENDPOINT_WM_PANGEA_ORDERS -> http://127.0.0.1:8089/walmart/v3/orders
//   AUTHORIZATION_WM          -> any non-empty text (Basic credentials for the token)
// Takes only a token this server issued (header WM_SEC.ACCESS_TOKEN), else 401. The order's status is
// what Walmart.cs stored for it ("Shipped" after confirmshipping of "<order>-A" or after the ship call
// for its purchase order); an order not seen before is "Created" with a new purchase order number.
using System.Linq;
using Newtonsoft.Json.Linq;

namespace ApiServer.Services
{
    public sealed class WalmartOrders : IService
    {
        const string Service = "WALMART";

        public void Register(Router r)
        {
            r.Get("/walmart/v3/orders", Orders);
        }

        static Reply Error(int status, string code, string message) =>
            Reply.Json(new JObject { ["errors"] = new JArray(new JObject { ["code"] = code, ["description"] = message }) }, status);

        /// <summary>The tracking number of a confirmshipping detail (object) or of a ship call's first
        /// shipment (array).</summary>
        static string Tracking(JToken detail) =>
            (string)((detail as JObject)?["trackingNumber"] ?? (detail as JArray)?.FirstOrDefault()?["trackingNumber"]);

        Reply Orders(Req q)
        {
            if (!Store.TokenValid(Service, q.Header("WM_SEC.ACCESS_TOKEN"))) return Error(401, "UNAUTHORIZED", "Invalid or expired access token");
            var customerOrderId = q.Query["customerOrderId"]?.Trim();
            if (string.IsNullOrEmpty(customerOrderId)) return Error(400, "INVALID_REQUEST", "customerOrderId is required");

            var mine = Store.FindOrder(Service, customerOrderId)
                       ?? Store.UpdateOrder(Service, customerOrderId, "Created", new JObject { ["purchaseOrderId"] = Store.NewDigits(13) });
            var po = (string)(mine["detail"] as JObject)?["purchaseOrderId"] ?? customerOrderId;
            var latest = mine;
            foreach (var key in new[] { po, customerOrderId + "-A" })
                latest = (key == customerOrderId ? null : Store.FindOrder(Service, key)) ?? latest;
            return Reply.Json(new JObject
            {
                ["order"] = new JArray(new JObject
                {
                    ["purchaseOrderId"] = po,
                    ["customerOrderId"] = customerOrderId,
                    ["status"] = latest["status"],
                    ["trackingNumber"] = Tracking(latest["detail"]),
                }),
            });
        }
    }
}
