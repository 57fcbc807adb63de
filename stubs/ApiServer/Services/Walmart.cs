// Stand-in for Walmart México (replaces the label / confirm-shipping service behind ENDPOINT_WM_GETLABEL
// and ENDPOINT_WM_CONFIRMSHIPPING, and the Walmart Marketplace (Pangea) token and order-ship API) for
// MerchantUltimate ModelWarehouse.LabelDownloads.vb _download_WMLabel_BETA and ModelWalmart.vb (_getWMToken,
// _getWMTokenSelfShipping, _confirmShippingWM, _confirmShippingWMSelfShipping).
//
// Settings that point here (m_configuration name -> value):
//   ENDPOINT_WM_GETLABEL               -> http://127.0.0.1:8089/walmart/label            (GET ?order_id=<ref>-A)
//   ENDPOINT_WM_CONFIRMSHIPPING        -> http://127.0.0.1:8089/walmart/confirmshipping  (GET ?order_id=<ref>-A)
//   ENDPOINT_WM_PANGEA_TOKEN           -> http://127.0.0.1:8089/walmart/v3/token
//   ENDPOINT_WM_PANGEA_CONFIRMSHIPPING -> http://127.0.0.1:8089/walmart/v3/orders/   (the code appends "<purchase_order>/ship")
// The ship call takes only a token this server issued (header WM_SEC.ACCESS_TOKEN), else 401.
// Stored order states are read back with GET /walmart/v3/orders/<purchase_order> and
// GET /walmart/order?order_id=<ref>-A.
using System;
using System.Linq;
using Newtonsoft.Json.Linq;

namespace ApiServer.Services
{
    public sealed class Walmart : IService
    {
        const string Service = "WALMART";

        public void Register(Router r)
        {
            r.Get("/walmart/label", Label);
            r.Get("/walmart/confirmshipping", ConfirmShipping);
            r.Get("/walmart/order", Order);
            r.Post("/walmart/v3/token", Token);
            r.Post("/walmart/v3/orders/{po}/ship", Ship);
            r.Get("/walmart/v3/orders/{po}", PangeaOrder);
        }

        static Reply Error(int status, string code, string message) =>
            Reply.Json(new JObject { ["errors"] = new JArray(new JObject { ["code"] = code, ["description"] = message }) }, status);

        Reply Label(Req q)
        {
            var order = q.Query["order_id"]?.Trim();
            if (string.IsNullOrEmpty(order)) return Error(400, "INVALID_REQUEST", "order_id is required");
            var s = Store.ShipmentsWhere(x => x.Carrier == Service && x.Reference == order).FirstOrDefault()
                    ?? Store.AddShipment(new Shipment { Carrier = Service, Tracking = Store.NewDigits(12), Service = "Envio Walmart", FromZip = "", ToZip = "", Reference = order });
            var li = LabelInfo.Of(s);
            li.Lines.Add("Pedido Walmart " + order);
            return Reply.Pdf(Labels.Pdf(li, 216, 279));
        }

        Reply ConfirmShipping(Req q)
        {
            var order = q.Query["order_id"]?.Trim();
            if (string.IsNullOrEmpty(order)) return Error(400, "INVALID_REQUEST", "order_id is required");
            var s = Store.ShipmentsWhere(x => x.Carrier == Service && x.Reference == order).FirstOrDefault();
            if (s == null) return Error(404, "LABEL_NOT_FOUND", "No label was issued for order " + order);
            var o = Store.UpdateOrder(Service, order, "Shipped", new JObject { ["trackingNumber"] = s.Tracking });
            return Reply.Json(new JObject { ["order_id"] = order, ["status"] = o["status"], ["trackingNumber"] = s.Tracking });
        }

        Reply Order(Req q)
        {
            var o = Store.FindOrder(Service, q.Query["order_id"] ?? "");
            return o == null ? Error(404, "NOT_FOUND", "Order not found") : Reply.Json(o);
        }

        Reply Token(Req q)
        {
            var auth = q.Header("Authorization");
            // Only the presence of a Basic header is checked, so any credentials get a token; the
            // real Walmart token service refuses client credentials it does not know.
            if (auth == null || !auth.StartsWith("Basic ", StringComparison.OrdinalIgnoreCase) || auth.Length <= 6)
                return Error(401, "UNAUTHORIZED", "Basic authorization is required");
            if (q.Form()["grant_type"] != "client_credentials") return Error(400, "INVALID_GRANT", "grant_type must be client_credentials");
            return Reply.Json(new JObject { ["access_token"] = Store.IssueToken(Service, 900), ["token_type"] = "Bearer", ["expires_in"] = 900 });
        }

        Reply Ship(Req q)
        {
            if (!Store.TokenValid(Service, q.Header("WM_SEC.ACCESS_TOKEN"))) return Error(401, "UNAUTHORIZED", "Invalid or expired access token");
            var po = q.Route["po"];
            var shipments = q.Json()?["shipments"] as JArray;
            if (shipments == null || shipments.Count == 0) return Error(400, "INVALID_REQUEST", "shipments is required");
            foreach (var sh in shipments)
            {
                if (string.IsNullOrWhiteSpace((string)sh["trackingNumber"])) return Error(400, "INVALID_REQUEST", "trackingNumber is required");
                var lines = sh["shipmentLines"] as JArray;
                if (lines == null || lines.Count == 0) return Error(400, "INVALID_REQUEST", "shipmentLines is required");
                if (lines.Any(l => Pricing.Num(l["quantity"]?["amount"]) <= 0)) return Error(400, "INVALID_REQUEST", "quantity.amount must be greater than 0");
            }
            // Any purchase order in the route is stored as Shipped, even one never created here;
            // the real Walmart API answers an unknown purchase order with an error.
            var o = Store.UpdateOrder(Service, po, "Shipped", shipments);
            return Reply.Json(new JObject { ["order"] = new JObject { ["purchaseOrderId"] = po, ["status"] = o["status"], ["shipments"] = shipments } }, 202);
        }

        Reply PangeaOrder(Req q)
        {
            var o = Store.FindOrder(Service, q.Route["po"]);
            return o == null ? Error(404, "NOT_FOUND", "Order not found") : Reply.Json(new JObject { ["order"] = o });
        }
    }
}
