// Stand-in for the CODIGO ENVIO API (Moova's B2B API: budgets, shippings, labels) for MerchantUltimate
// CodigoEnvio.vb (QuoteList/QuoteListAsync, CreateLabel, GetTrackingStatus) and MerchantBLLWPF
// mdlCodigoEnvio.QuoteByZip (ShippmentQuoteSKU).
//
// Settings that point here (GetCredentialsDic("CODIGOENVIO") title -> value):
//   UrlQuotes     -> http://127.0.0.1:8089/codigoenvio/b2b/budgets
//   UrlShipments  -> http://127.0.0.1:8089/codigoenvio/b2b/shippings
//   UrlLabels     -> http://127.0.0.1:8089/codigoenvio/b2b/shippings/#id/label
//   UrlTracking   -> http://127.0.0.1:8089/codigoenvio/b2b/shippings/#id
//   ApiToken      -> any text (sent as the Authorization header; without it 401)
// The package size (S/M/L/XL) comes from the largest item's billable weight; over 30 kg no size fits.
// A shipping's id (a GUID, 36 characters) is its guide number.
using System;
using System.Linq;
using Newtonsoft.Json.Linq;

namespace ApiServer.Services
{
    public sealed class CodigoEnvio : IService
    {
        const string Carrier = "CODIGO ENVIO";
        static readonly (int id, string name, double maxKg, Tariff t)[] Sizes =
        {
            (1, "S", 2, new Tariff("S", "S", 85, 0, 1)),
            (2, "M", 8, new Tariff("M", "M", 110, 0, 1)),
            (3, "L", 15, new Tariff("L", "L", 150, 0, 1)),
            (4, "XL", 30, new Tariff("XL", "XL", 210, 0, 2)),
        };
        static readonly string[] Steps = { "READY", "PICKEDUP", "INTRANSIT", "TOBEDELIVERED", "DELIVERED" };

        public void Register(Router r)
        {
            r.Post("/codigoenvio/b2b/budgets", Budget);
            r.Post("/codigoenvio/b2b/shippings", NewShipping);
            r.Get("/codigoenvio/b2b/shippings/{id}/label", Label);
            r.Get("/codigoenvio/labels/{file}", LabelFile);
            r.Get("/codigoenvio/b2b/shippings/{id}", Read);
        }

        static Reply Fail(int status, string message) => Reply.Json(new JObject { ["status"] = "ERROR", ["message"] = message }, status);

        /// <summary>
        /// Only the presence of the Authorization header is checked, so any non-blank value is
        /// accepted as a valid token; a real account token is not verified here.
        /// </summary>
        static bool Authorized(Req q) => !string.IsNullOrWhiteSpace(q.Header("Authorization"));

        /// <summary>The size for the items (by the largest billable weight); null when none fits.</summary>
        static (int id, string name, double maxKg, Tariff t)? Size(JToken items)
        {
            var kg = (items as JArray ?? new JArray()).Select(i => Pricing.Billable(Pricing.Num(i["weight"]), Pricing.Num(i["length"]),
                Pricing.Num(i["width"]), Pricing.Num(i["height"]))).DefaultIfEmpty(0).Max();
            if (kg <= 0) return null;
            foreach (var s in Sizes) if (kg <= s.maxKg) return s;
            return null;
        }

        static double Price((int id, string name, double maxKg, Tariff t) size, JToken items, string from, string to)
        {
            var units = (items as JArray).Sum(i => Math.Max(1, (int)Pricing.Num(i["quantity"])));
            return Pricing.WithIva(Pricing.Price(size.t, 0, 1) * (1 + 0.1 * (Pricing.Zone(from, to) - 1)) * units);
        }

        Reply Budget(Req q)
        {
            if (!Authorized(q)) return Fail(401, "Unauthorized");
            var b = q.Json();
            var from = (string)b?["from"]?["postalCode"];
            var to = (string)b?["to"]?["postalCode"];
            if (!Pricing.ValidZip(from) || !Pricing.ValidZip(to)) return Fail(400, "Codigo postal sin cobertura");
            var size = Size(b["items"]);
            if (size == null) return Fail(400, "El paquete excede el tamaño permitido o no tiene medidas");
            var price = Price(size.Value, b["items"], from, to);
            var net = Math.Round(price / (1 + Pricing.IvaRate), 2);
            return Reply.Json(new JObject
            {
                ["size_id"] = size.Value.id, ["size_name"] = size.Value.name, ["price"] = (int)Math.Round(price),
                ["billing"] = new JObject { ["net_price"] = (int)Math.Round(net), ["taxes"] = Math.Round(price - net, 2), ["gross_price"] = price },
                ["price_formatted"] = "$" + Math.Round(price), ["currency"] = "MXN", ["symbol"] = "$",
                ["quote_id"] = int.Parse(Store.NewDigits(6)), ["budget_id"] = int.Parse(Store.NewDigits(6)),
                ["token"] = Store.RandomText(16), ["status"] = "OK", ["message"] = "",
            });
        }

        static JObject Json(Shipment s)
        {
            var events = Store.Events(s);
            var o = (JObject)s.Extra["shipping"].DeepClone();
            o["status"] = Steps[events.Last().Step];
            o["statusHistory"] = new JArray(events.Select(e => new JObject { ["status"] = Steps[e.Step], ["createdAt"] = e.When.ToString("s") }));
            return o;
        }

        Reply NewShipping(Req q)
        {
            if (!Authorized(q)) return Fail(401, "Unauthorized");
            var b = q.Json();
            var from = (string)b?["from"]?["postalCode"];
            var toAddress = (string)b?["to"]?["address"] ?? "";
            var to = System.Text.RegularExpressions.Regex.Match(toAddress, @"\b\d{5}\b").Value;
            if (!Pricing.ValidZip(from) || !Pricing.ValidZip(to)) return Fail(400, "La direccion de destino no tiene un codigo postal con cobertura");
            if (string.IsNullOrWhiteSpace((string)b["to"]?["contact"]?["firstName"])) return Fail(400, "El contacto de destino es requerido");
            var size = Size(b["items"]);
            if (size == null) return Fail(400, "El paquete excede el tamaño permitido o no tiene medidas");

            var s = Store.AddShipment(new Shipment
            {
                Carrier = Carrier, Tracking = Guid.NewGuid().ToString(), Service = size.Value.name, FromZip = from, ToZip = to,
                WeightKg = Pricing.Num(b["items"]?[0]?["weight"]), Sender = (string)b["from"]?["street"],
                Recipient = (string)b["to"]["contact"]["firstName"], Reference = (string)b["to"]?["message"],
            });
            var price = Price(size.Value, b["items"], from, to);
            s.Extra["shipping"] = new JObject
            {
                ["id"] = s.Tracking, ["type"] = (string)b["type"], ["size"] = size.Value.name, ["price"] = price,
                ["priceFormatted"] = "$" + price, ["currency"] = "MXN",
                ["from"] = new JObject { ["address"] = $"{b["from"]?["street"]} {b["from"]?["number"]}, {from} {b["from"]?["city"]}" },
                ["to"] = new JObject { ["address"] = toAddress, ["contact"] = (string)b["to"]["contact"]["firstName"], ["phone"] = (string)b["to"]["contact"]["phone"] },
                ["items"] = b["items"].DeepClone(), ["createdAt"] = DateTime.Now.ToString("s"),
            };
            s.LabelPdf = Labels.Pdf(LabelInfo.Of(s));
            return Reply.Json(Json(s), 201);
        }

        Reply Label(Req q)
        {
            if (!Authorized(q)) return Fail(401, "Unauthorized");
            var s = Store.FindShipment(Carrier, q.Route["id"]);
            return s == null ? Fail(404, "Shipping not found") : Reply.Json(new JObject { ["label"] = $"{Program.BaseUrl}/codigoenvio/labels/{s.Tracking}.pdf" });
        }

        Reply LabelFile(Req q)
        {
            var s = Store.FindShipment(Carrier, q.Route["file"].Replace(".pdf", ""));
            return s?.LabelPdf == null ? Reply.NotFound("Label not found") : Reply.Pdf(s.LabelPdf);
        }

        Reply Read(Req q)
        {
            if (!Authorized(q)) return Fail(401, "Unauthorized");
            var s = Store.FindShipment(Carrier, q.Route["id"]);
            return s == null ? Fail(404, "Shipping not found") : Reply.Json(Json(s));
        }
    }
}
