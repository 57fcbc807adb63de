// Stand-in for Amazon Selling Partner API (replaces the Login with Amazon token service and the
// Orders API shipment confirmation) for MerchantBLLWPF mdlAmazon.cs (GetTokenAZ, ShipmentConfirmation).
//
// Settings that point here (m_configuration name -> value):
//   ENPOINT-API-TOKEN-AMZ -> http://127.0.0.1:8089/amazon/auth/o2/token
//   ENDPOINT_AMZ_CONFIRM  -> http://127.0.0.1:8089/amazon/orders/v0/orders/@orderId/shipmentConfirmation
//   token_AMZ, client_id_AMZ, client_secret_AMZ, MarketplaceIds_AMZ -> any non-empty text
// The confirmation takes only an access token this server issued (x-amz-access-token), else 401.
// A confirmed order is read back with GET /amazon/orders/v0/orders/<orderId>.
using System;
using System.Linq;
using Newtonsoft.Json.Linq;

namespace ApiServer.Services
{
    public sealed class Amazon : IService
    {
        const string Service = "AMAZON";

        public void Register(Router r)
        {
            r.Post("/amazon/auth/o2/token", Token);
            r.Post("/amazon/orders/v0/orders/{orderId}/shipmentConfirmation", Confirm);
            r.Get("/amazon/orders/v0/orders/{orderId}", Order);
        }

        static Reply Errors(int status, string code, string message) =>
            Reply.Json(new JObject { ["errors"] = new JArray(new JObject { ["code"] = code, ["message"] = message }) }, status);

        Reply Token(Req q)
        {
            var f = q.Form();
            if (f["grant_type"] != "refresh_token")
                return Reply.Json(new JObject { ["error"] = "unsupported_grant_type", ["error_description"] = "grant_type must be refresh_token" }, 400);
            // Any non-empty refresh token, client id and secret is accepted here, whereas the real
            // Login with Amazon service rejects credentials that it did not register or issue.
            if (new[] { f["refresh_token"], f["client_id"], f["client_secret"] }.Any(string.IsNullOrWhiteSpace))
                return Reply.Json(new JObject { ["error"] = "invalid_client", ["error_description"] = "Client authentication failed" }, 401);
            return Reply.Json(new JObject
            {
                ["access_token"] = "Atza|" + Store.IssueToken(Service),
                ["refresh_token"] = f["refresh_token"],
                ["token_type"] = "bearer",
                ["expires_in"] = 3600,
            });
        }

        Reply Confirm(Req q)
        {
            var token = q.Header("x-amz-access-token");
            if (token == null || !token.StartsWith("Atza|") || !Store.TokenValid(Service, token.Substring(5)))
                return Errors(401, "Unauthorized", "Access to requested resource is denied.");
            var b = q.Json();
            var p = b?["packageDetail"];
            if (string.IsNullOrWhiteSpace((string)b?["marketplaceId"])) return Errors(400, "InvalidInput", "marketplaceId is required");
            if (string.IsNullOrWhiteSpace((string)p?["trackingNumber"])) return Errors(400, "InvalidInput", "packageDetail.trackingNumber is required");
            if (string.IsNullOrWhiteSpace((string)p?["carrierCode"])) return Errors(400, "InvalidInput", "packageDetail.carrierCode is required");
            var items = p["orderItems"] as JArray;
            if (items == null || items.Count == 0 || items.Any(i => string.IsNullOrWhiteSpace((string)i["orderItemId"]) || Pricing.Num(i["quantity"]) <= 0))
                return Errors(400, "InvalidInput", "packageDetail.orderItems is invalid");
            Store.UpdateOrder(Service, q.Route["orderId"], "Shipped", p);
            return Reply.Empty(204);
        }

        Reply Order(Req q)
        {
            var o = Store.FindOrder(Service, q.Route["orderId"]);
            if (o == null) return Errors(404, "NotFound", "Order not found");
            // SP-API getOrder returns many more order fields and has no ShipmentConfirmations;
            // this stub answers only the id, status, last update time and its own stored record of
            // confirmations.
            return Reply.Json(new JObject
            {
                ["payload"] = new JObject
                {
                    ["AmazonOrderId"] = q.Route["orderId"],
                    ["OrderStatus"] = o["status"],
                    ["LastUpdateDate"] = o["updated"],
                    ["ShipmentConfirmations"] = o["history"],
                },
            });
        }
    }
}
