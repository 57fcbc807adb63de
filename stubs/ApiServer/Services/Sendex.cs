// Stand-in for the Sendex carrier API (replaces Sendex's token, quote, shipment, label and tracking
// services) for MerchantUltimate Sendex.vb (RefreshToken, QuoteList/QuoteListAsync, CreateLabel, GetTrackingStatus).
//
// Settings that point here (GetCredentialsDic("SENDEX") title -> value):
//   UrlToken      -> http://127.0.0.1:8089/sendex/api/token
//   UrlQuotes     -> http://127.0.0.1:8089/sendex/api/quotes
//   UrlShipments  -> http://127.0.0.1:8089/sendex/api/shipments
//   UrlLabels     -> http://127.0.0.1:8089/sendex/api/labels
//   UrlTracking   -> http://127.0.0.1:8089/sendex/api/tracking
//   ApiToken      -> from m_configuration TOKEN_SENDEX: any text to start with; only a token this
//                    server issued (POST token) is accepted, any other gets 401 and the client refreshes.
using System;
using System.Linq;
using Newtonsoft.Json.Linq;

namespace ApiServer.Services
{
    public sealed class Sendex : IService
    {
        const string Carrier = "SENDEX";
        static readonly Tariff Standard = new Tariff("3", "Sendex Estandar", 110, 12, 2);
        static readonly string[] Steps = { "DOCUMENTADA", "RECOLECTADA", "EN TRANSITO", "EN RUTA DE ENTREGA", "ENTREGADA" };

        public void Register(Router r)
        {
            r.Post("/sendex/api/token", Token);
            r.Post("/sendex/api/quotes", Quote);
            r.Post("/sendex/api/shipments", NewShipment);
            r.Post("/sendex/api/labels", Label);
            r.Post("/sendex/api/tracking", Track);
        }

        static Reply Result(int status, int result, string description, JArray data = null) =>
            Reply.Json(new JObject
            {
                ["Data"] = data ?? new JArray(),
                ["Result"] = new JArray(new JObject { ["result"] = result, ["description"] = description }),
            }, status);

        static bool Authorized(Req q) => Store.TokenValid(Carrier, q.Bearer());

        Reply Token(Req q)
        {
            var f = q.Form();
            // Any non-empty username and password get a token here, whereas the live token service
            // checks the credentials before issuing one.
            if (string.IsNullOrWhiteSpace(f["username"]) || string.IsNullOrWhiteSpace(f["password"]))
                return Reply.Json(new JObject { ["error"] = "invalid_grant", ["message"] = "username and password are required" }, 400);
            return Reply.Json(new JObject { ["access_token"] = Store.IssueToken(Carrier), ["token_type"] = "Bearer", ["expires_in"] = 3600 });
        }

        Reply Quote(Req q)
        {
            if (!Authorized(q)) return Result(401, 0, "Access token expired or invalid");
            var b = q.Json();
            var from = (string)b?["Origin"]?["zipCodeOrigin"];
            var to = (string)b?["Destination"]?["zipCodeDestination"];
            var p = b?["parcel"];
            double h = Pricing.Num(p?["high"]), l = Pricing.Num(p?["length"]), w = Pricing.Num(p?["width"]), kg = Pricing.Num(p?["weigth"]);
            if (h <= 0 || l <= 0 || w <= 0 || kg <= 0) return Result(400, 0, "Parcel dimensions are required");
            if (!Pricing.ValidZip(from) || !Pricing.ValidZip(to) || kg > 70 || new[] { h, l, w }.Any(x => x > 200))
                return Result(200, 0, "Sendex sin servicio");
            var zone = Pricing.Zone(from, to);
            var rate = Pricing.WithIva(Pricing.Price(Standard, Pricing.Billable(kg, l, w, h), zone));
            var service = new JObject
            {
                ["provider"] = "Sendex",
                ["service_code"] = Standard.Code,
                ["service_name"] = Standard.Name,
                ["coverage"] = zone <= 3 ? "REGIONAL" : "NACIONAL",
                ["deliveryDate"] = DateTime.Today.AddDays(Pricing.Days(Standard, zone)).ToString("s"),
                ["rate"] = rate,
            };
            return Result(200, 1, "OK", new JArray(new JObject { ["Sendex"] = new JArray(service) }));
        }

        Reply NewShipment(Req q)
        {
            if (!Authorized(q)) return Result(401, 0, "Access token expired or invalid");
            var b = q.Json();
            if (b == null) return Result(400, 0, "Invalid request");
            var o = b["Origin"];
            var t = b["Target"];
            var from = (string)o?["CP"];
            var to = (string)t?["CP"];
            if (!Pricing.ValidZip(from) || !Pricing.ValidZip(to)) return Result(400, 0, "Codigo postal sin cobertura");
            if (string.IsNullOrWhiteSpace((string)t?["name"])) return Result(400, 0, "Target name is required");
            var p = b["Parcel"];
            double h = Pricing.Num(p?["high"]), l = Pricing.Num(p?["length"]), w = Pricing.Num(p?["width"]), kg = Pricing.Num(p?["weigth"]);
            if (h <= 0 || l <= 0 || w <= 0 || kg <= 0) return Result(400, 0, "Parcel dimensions are required");

            var zone = Pricing.Zone(from, to);
            var total = Pricing.WithIva(Pricing.Price(Standard, Pricing.Billable(kg, l, w, h), zone));
            var s = Store.AddShipment(new Shipment
            {
                Carrier = Carrier, Tracking = Store.NewDigits(12), Service = Standard.Name, FromZip = from, ToZip = to,
                WeightKg = kg, Sender = (string)o["company"] ?? (string)o["name"], Recipient = (string)t["name"],
                Reference = (string)b["reference"],
            });
            s.Extra["content"] = (string)b["desciptionContent"];
            var datum = new JObject
            {
                ["trackingNumber"] = s.Tracking,
                ["parcel"] = new JObject { ["parcel"] = (string)b["Service"]?["parcel_id"], ["service_code"] = int.Parse(Standard.Code), ["service_name"] = Standard.Name },
                ["shipmentDetails"] = new JObject { ["total"] = total, ["label"] = "PDF", ["shipDatestamp"] = DateTime.Today.ToString("yyyy-MM-dd") },
                ["packageDetails"] = new JObject
                {
                    ["dimentions"] = new JObject { ["piece"] = 1, ["weigth"] = (int)kg, ["high"] = (int)h, ["length"] = (int)l, ["width"] = (int)w },
                    ["originCode"] = from, ["originCity"] = (string)o["city"], ["originState"] = (string)o["state"],
                    ["destinationCode"] = to, ["destinationCity"] = (string)t["city"], ["destinationState"] = (string)t["state"],
                },
            };
            return Result(200, 1, "Guia generada", new JArray(datum));
        }

        /// <summary>The label as raw PDF bytes (the client base64-encodes the body).</summary>
        Reply Label(Req q)
        {
            if (!Authorized(q)) return Result(401, 0, "Access token expired or invalid");
            var s = Store.FindShipment(Carrier, (string)q.Json()?["trackingNumer"]);
            if (s == null) return Result(404, 0, "Guia no encontrada");
            var li = LabelInfo.Of(s);
            if (s.Extra["content"] != null) li.Lines.Add("Contenido: " + s.Extra["content"]);
            return Reply.Pdf(Labels.Pdf(li));
        }

        Reply Track(Req q)
        {
            if (!Authorized(q)) return Result(401, 0, "Access token expired or invalid");
            var s = Store.FindShipment(Carrier, (string)q.Json()?["trackingNumer"]);
            if (s == null) return Result(404, 0, "Guia no encontrada");
            var events = Store.Events(s);
            var details = new JArray(events.Where(e => e.Step > 0).Select(e => new JObject
            {
                ["date"] = e.When.ToString("yyyy-MM-dd HH:mm:ss"),
                ["situation"] = Steps[e.Step],
                ["location"] = "CP " + (e.Step < 3 ? s.FromZip : s.ToZip),
            }));
            var last = events.Last();
            var datum = new JObject
            {
                ["trackingNumber"] = s.Tracking,
                ["lastSituation"] = new JObject { ["situation"] = Steps[last.Step], ["date"] = last.When.ToString("yyyy-MM-dd HH:mm:ss") },
            };
            if (details.Count > 0) datum["details"] = details;
            return Result(200, 1, "OK", new JArray(datum));
        }
    }
}
