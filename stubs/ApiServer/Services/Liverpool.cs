// Stand-in for the Liverpool marketplace shipping-label service (also used for Coppel) for MerchantBLLWPF
// Marketplaces/mdlLiverpool.cs (GetLabel, GetLabelZPLNew).
//
// Settings that point here (m_configuration name -> value):
//   ENDPOINT_LP_API -> http://127.0.0.1:8089/liverpool/api
//   TOKEN_LP        -> any non-empty text (sent as Authorization)
// GET /liverpool/api/orders/<order>/shipping_label?carrier=…&tracking_number=…&format=PDF|ZPL answers
// the label of that tracking number (a new one when none is sent) for that carrier, kept as a
// shipment. ZPL only for the carriers that print it here (Fedex, Estafeta); PDF for the rest and
// whenever format=PDF.
using System;
using Newtonsoft.Json.Linq;

namespace ApiServer.Services
{
    public sealed class Liverpool : IService
    {
        public void Register(Router r)
        {
            r.Get("/liverpool/api/orders/{order}/shipping_label", Label);
        }

        static Reply Error(int status, string code, string message) =>
            Reply.Json(new JObject { ["status"] = status, ["code"] = code, ["message"] = message }, status);

        Reply Label(Req q)
        {
            if (string.IsNullOrWhiteSpace(q.Header("Authorization"))) return Error(401, "UNAUTHORIZED", "API key required");
            var order = q.Route["order"];
            var carrier = (q.Query["carrier"] ?? "").Trim().ToUpperInvariant();
            if (carrier.Length == 0) return Error(400, "INVALID_CARRIER", "carrier is required");
            var tracking = (q.Query["tracking_number"] ?? "").Trim();
            if (tracking.Length == 0) tracking = Store.NewDigits(12);
            var s = Store.FindShipment(carrier, tracking) ?? Store.AddShipment(new Shipment
            {
                Carrier = carrier, Tracking = tracking, Service = "Liverpool Marketplace", FromZip = "", ToZip = "", Reference = order,
            });
            var li = LabelInfo.Of(s);
            li.Lines.Add("Pedido Liverpool " + order);
            bool zpl = string.Equals(q.Query["format"], "ZPL", StringComparison.OrdinalIgnoreCase)
                       && (carrier.Contains("FEDEX") || carrier.Contains("ESTAFETA"));
            return zpl ? Reply.Text(Labels.Zpl(li)) : Reply.Pdf(Labels.Pdf(li));
        }
    }
}
