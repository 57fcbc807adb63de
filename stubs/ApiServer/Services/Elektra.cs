// Stand-in for the Elektra marketplace order API (VTEX OMS; replaces the service behind
// ENDPOINT_EK_ORDERS) for MerchantUltimate ModelElektra.vb _EK_starthandling.
//
// Settings that point here (m_configuration name -> value):
//   ENDPOINT_EK_ORDERS -> http://127.0.0.1:8089/elektra/api/oms/pvt/orders/   (the code appends "<ref>/start-handling")
// The token passed in ("Bearer <token>") must be non-empty, else 401. The order state is read
// back with GET /elektra/api/oms/pvt/orders/<ref>.
using Newtonsoft.Json.Linq;

namespace ApiServer.Services
{
    public sealed class Elektra : IService
    {
        const string Service = "ELEKTRA";

        public void Register(Router r)
        {
            r.Post("/elektra/api/oms/pvt/orders/{orderId}/start-handling", StartHandling);
            r.Get("/elektra/api/oms/pvt/orders/{orderId}", Order);
        }

        static Reply Error(int status, string code, string message) =>
            Reply.Json(new JObject { ["error"] = new JObject { ["code"] = code, ["message"] = message } }, status);

        Reply StartHandling(Req q)
        {
            if (string.IsNullOrEmpty(q.Bearer())) return Error(401, "1", "Unauthorized");
            var id = q.Route["orderId"];
            var o = Store.FindOrder(Service, id);
            if (o != null && (string)o["status"] == "handling")
                return Error(409, "OMS003", "Order " + id + " is already in handling");
            Store.UpdateOrder(Service, id, "handling");
            return Reply.Empty(204);
        }

        Reply Order(Req q)
        {
            var o = Store.FindOrder(Service, q.Route["orderId"]);
            return o == null ? Error(404, "OMS002", "Order not found") : Reply.Json(new JObject { ["orderId"] = q.Route["orderId"], ["status"] = o["status"], ["history"] = o["history"] });
        }
    }
}
