// Stand-in for The Home Depot México marketplace (Dsco) shipment confirmation (replaces the service
// behind ENDPOINT_HOME_DEPOT_CONFIRM) for MerchantBLLWPF mdlHomeDepot.cs ConfirmHD.
//
// Settings that point here (m_configuration name -> value):
//   ENDPOINT_HOME_DEPOT_CONFIRM -> http://127.0.0.1:8089/homedepot/api/v3/order/singleShipment
//   AUTHORIZATION_HOME_DEPOT    -> any text (sent as "bearer <value>"; a request without it gets 401)
// A confirmed order is read back with GET /homedepot/api/v3/order/<poNumber>.
using System.Linq;
using Newtonsoft.Json.Linq;

namespace ApiServer.Services
{
    public sealed class HomeDepot : IService
    {
        const string Service = "HOMEDEPOT";

        public void Register(Router r)
        {
            r.Post("/homedepot/api/v3/order/singleShipment", Confirm);
            r.Get("/homedepot/api/v3/order/{po}", Order);
        }

        static Reply Error(int status, string message) =>
            Reply.Json(new JObject { ["status"] = "failure", ["messages"] = new JArray(new JObject { ["type"] = "ERROR", ["description"] = message }) }, status);

        Reply Confirm(Req q)
        {
            if (string.IsNullOrEmpty(q.Bearer())) return Error(401, "Unauthorized");
            var b = q.Json();
            var po = (string)b?["poNumber"];
            if (string.IsNullOrWhiteSpace(po)) return Error(400, "poNumber is required");
            var shipments = b["shipments"] as JArray;
            if (shipments == null || shipments.Count == 0) return Error(400, "shipments is required");
            foreach (var s in shipments)
            {
                if (string.IsNullOrWhiteSpace((string)s["trackingNumber"])) return Error(400, "trackingNumber is required");
                var lines = s["lineItems"] as JArray;
                if (lines == null || lines.Count == 0 || lines.Any(l => Pricing.Num(l["quantity"]) <= 0 || string.IsNullOrWhiteSpace((string)l["dscoItemId"])))
                    return Error(400, "lineItems is invalid");
            }
            Store.UpdateOrder(Service, po, "shipped", shipments);
            return Reply.Json(new JObject { ["status"] = "success", ["poNumber"] = po, ["requestId"] = System.Guid.NewGuid().ToString() }, 201);
        }

        Reply Order(Req q)
        {
            var o = Store.FindOrder(Service, q.Route["po"]);
            return o == null ? Error(404, "Order not found") : Reply.Json(o);
        }
    }
}
