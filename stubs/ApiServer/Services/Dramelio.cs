// Stand-in for the Dramelio marketplace API (replaces its token service and order fulfillment
// confirmation) for MerchantBLLWPF mdlDramelio.cs (TokenDramelio, ConfirmDramelio).
//
// Settings that point here (m_configuration name -> value):
//   ENDPOINT_DRAMELIO_URL     -> http://127.0.0.1:8089/dramelio/oauth/token?username=@user&password=@password
//   ENDPOINT_DRAMELIO_CONFIRM -> http://127.0.0.1:8089/dramelio/api/orders/@order_id/fulfillments
//   USERNAME_DRAMELIO, PASSWORD_DRAMELIO, AUTHORIZATION_DRAMELIO -> any non-empty text
// The confirmation takes only a token this server issued, else 401. A confirmed order is read
// back with GET /dramelio/api/orders/<order_id>.
using System.Linq;
using Newtonsoft.Json.Linq;

namespace ApiServer.Services
{
    public sealed class Dramelio : IService
    {
        const string Service = "DRAMELIO";

        public void Register(Router r)
        {
            r.Post("/dramelio/oauth/token", Token);
            r.Post("/dramelio/api/orders/{orderId}/fulfillments", Confirm);
            r.Get("/dramelio/api/orders/{orderId}", Order);
        }

        static Reply Error(int status, string message) => Reply.Json(new JObject { ["error"] = true, ["message"] = message }, status);

        Reply Token(Req q)
        {
            if (string.IsNullOrWhiteSpace(q.Header("Authorization"))) return Error(401, "Authorization header is required");
            if (string.IsNullOrWhiteSpace(q.Query["username"]) || string.IsNullOrWhiteSpace(q.Query["password"]))
                return Error(401, "Invalid username or password");
            return Reply.Json(new JObject { ["access_token"] = Store.IssueToken(Service), ["token_type"] = "Bearer", ["expires_in"] = 3600 });
        }

        Reply Confirm(Req q)
        {
            if (!Store.TokenValid(Service, q.Bearer())) return Error(401, "Invalid or expired token");
            var b = q.Json();
            if (string.IsNullOrWhiteSpace((string)b?["trackingNumber"])) return Error(400, "trackingNumber is required");
            if (string.IsNullOrWhiteSpace((string)b["courier"])) return Error(400, "courier is required");
            var items = b["items"] as JArray;
            if (items == null || items.Count == 0 || items.Any(i => string.IsNullOrWhiteSpace((string)i["id"]) || Pricing.Num(i["quantity"]) <= 0))
                return Error(400, "items is invalid");
            var o = Store.UpdateOrder(Service, q.Route["orderId"], "shipped", b);
            return Reply.Json(new JObject { ["order_id"] = q.Route["orderId"], ["status"] = o["status"], ["trackingNumber"] = b["trackingNumber"] });
        }

        Reply Order(Req q)
        {
            var o = Store.FindOrder(Service, q.Route["orderId"]);
            return o == null ? Error(404, "Order not found") : Reply.Json(o);
        }
    }
}
