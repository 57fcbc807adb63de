// Stand-in for the Shopify Admin API of the seven Shopify stores (replaces
// orders/<id>/fulfillment_orders.json and fulfillments.json) for MerchantBLLWPF mdlDordevio, mdlRalverix,
// mdlSoltevia, mdlTelrizo, mdlMonkey, mdlBrivanex, mdlFenvoria (GetOrdersFul, PostFull).
//
// Settings that point here (m_configuration name -> value), one per store suffix AK GK HZ CT LM NF JM:
//   ENDPOINT_SHOPIFY_<X>     -> http://127.0.0.1:8089/shopify/<X>/   (must end with "/")
//   ACCESS_TOKEN_SHOPIFY_<X> -> any text (X-Shopify-Access-Token; a request without it gets 401)
// An order this server has not seen gets one open fulfillment order with one line item the first
// time it is asked for; a fulfillment closes it, and the closed state is what later reads return.
using System.Linq;
using Newtonsoft.Json.Linq;

namespace ApiServer.Services
{
    public sealed class Shopify : IService
    {
        public void Register(Router r)
        {
            r.Get("/shopify/{store}/orders/{orderId}/fulfillment_orders.json", FulfillmentOrders);
            r.Post("/shopify/{store}/fulfillments.json", Fulfill);
        }

        static Reply Errors(int status, object errors) => Reply.Json(new JObject { ["errors"] = JToken.FromObject(errors) }, status);

        static bool Authorized(Req q) => !string.IsNullOrWhiteSpace(q.Header("X-Shopify-Access-Token"));

        static string Key(Req q) => "SHOPIFY_" + q.Route["store"].ToUpperInvariant();

        Reply FulfillmentOrders(Req q)
        {
            if (!Authorized(q)) return Errors(401, "[API] Invalid API key or access token (unrecognized login or wrong password)");
            var orderId = q.Route["orderId"];
            if (!long.TryParse(orderId, out var id)) return Errors(404, "Not Found");
            var o = Store.FindOrder(Key(q), orderId);
            if (o == null)
            {
                var fo = long.Parse(Store.NewDigits(13));
                o = Store.UpdateOrder(Key(q), orderId, "open", new JObject
                {
                    ["fulfillment_orders"] = new JArray(new JObject
                    {
                        ["id"] = fo,
                        ["order_id"] = id,
                        ["status"] = "open",
                        ["line_items"] = new JArray(new JObject
                        {
                            ["id"] = long.Parse(Store.NewDigits(13)), ["fulfillment_order_id"] = fo, ["quantity"] = 1,
                            ["fulfillable_quantity"] = 1, ["line_item_id"] = long.Parse(Store.NewDigits(13)),
                        }),
                    }),
                });
            }
            return Reply.Json(o["detail"]);
        }

        Reply Fulfill(Req q)
        {
            if (!Authorized(q)) return Errors(401, "[API] Invalid API key or access token (unrecognized login or wrong password)");
            var f = q.Json()?["fulfillment"];
            var groups = f?["line_items_by_fulfillment_order"] as JArray;
            if (groups == null || groups.Count == 0) return Errors(400, new { fulfillment = "Required parameter missing or invalid" });
            var foId = (string)groups[0]["fulfillment_order_id"];
            JObject order = null;
            string orderId = null;
            // Find the order that holds this fulfillment order.
            foreach (var candidate in Store.OrdersOf(Key(q)))
            {
                var fos = candidate["detail"]?["fulfillment_orders"] as JArray;
                if (fos != null && fos.Any(x => (string)x["id"] == foId)) { order = candidate; orderId = (string)candidate["order_id"]; break; }
            }
            if (order == null) return Errors(404, "Fulfillment order " + foId + " not found");
            var detail = (JObject)order["detail"];
            var foNode = ((JArray)detail["fulfillment_orders"]).First(x => (string)x["id"] == foId);
            if ((string)foNode["status"] != "open")
                return Errors(422, new { fulfillment_order = $"Fulfillment order {foId} has an unfulfillable status= {foNode["status"]}." });
            var lineIds = ((JArray)foNode["line_items"]).Select(x => (string)x["id"]).ToList();
            var requested = groups[0]["fulfillment_order_line_items"] as JArray ?? new JArray();
            if (requested.Any(x => !lineIds.Contains((string)x["id"]) || Pricing.Num(x["quantity"]) <= 0))
                return Errors(422, new { line_items = "Invalid fulfillment order line item" });
            var number = (string)f["tracking_info"]?["number"];
            if (string.IsNullOrWhiteSpace(number)) return Errors(422, new { tracking_info = "number can't be blank" });

            foNode["status"] = "closed";
            Store.UpdateOrder(Key(q), orderId, "fulfilled", detail);
            var fulfillmentId = long.Parse(Store.NewDigits(13));
            return Reply.Json(new JObject
            {
                ["fulfillment"] = new JObject
                {
                    ["id"] = fulfillmentId,
                    ["order_id"] = long.Parse(orderId),
                    ["status"] = "success",
                    ["tracking_company"] = f["tracking_info"]?["company"],
                    ["tracking_number"] = number,
                    ["tracking_url"] = f["tracking_info"]?["url"],
                    ["line_items"] = requested,
                },
            }, 201);
        }
    }
}
