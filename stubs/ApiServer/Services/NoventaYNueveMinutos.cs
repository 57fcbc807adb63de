// Stand-in for the 99 Minutos delivery API (replaces delivery.99minutos.com api/v1: rates, order
// creation, labels, carta porte, tracking) for MerchantUltimate _99Minutos.vb (QuoteList/QuoteListAsync,
// QuoteByZip, CreateLabel, GenerateRequestCartaPorte, GetTrackingStatus, Rest_99Min) and the
// ShipmentWarranty / ShippmentReturnList quote and order calls.
//
// Settings that point here:
//   GetCredentialsDic("99MINUTOS") (SP_Creator_GetCarrierCredentials) title -> value:
//     UrlQuotes      -> http://127.0.0.1:8089/99minutos/api/v1/shipping/rates
//     UrlShipments   -> http://127.0.0.1:8089/99minutos/api/v1/autorization/order
//     UrlLabels      -> http://127.0.0.1:8089/99minutos/api/v1/label
//     UrlCartaPorte  -> http://127.0.0.1:8089/99minutos/api/v1/   (the code appends "shipments/{tracking}/carta-porte")
//     UrlTracking    -> http://127.0.0.1:8089/99minutos/api/v1/tracking/#trackingNumber
//     ApiToken       -> any text (Bearer token / "apikey")
//   m_configuration ENDPOINT_99MINUTOS        -> http://127.0.0.1:8089/99minutos/api/v1/
//                   (+ "shipping/rates", "autorization/order", "tracking/full/order?tracking=")
//                   ENDPOINT_99MINUTOS_APIKEY -> any text
// Delivery types offered (99Minutos_deliveryType.deliverytype_code): sameDay, nextDay, CO2.
using System;
using System.Collections.Generic;
using System.Linq;
using Newtonsoft.Json.Linq;

namespace ApiServer.Services
{
    public sealed class NoventaYNueveMinutos : IService
    {
        const string Carrier = "99 Minutos";

        // sameDay only inside one zone, nextDay up to zone 3, CO2 everywhere.
        static readonly (Tariff t, int maxZone, int code)[] Types =
        {
            (new Tariff("sameDay", "Mismo día", 89, 9, 0), 1, 1),
            (new Tariff("nextDay", "Día siguiente", 79, 8, 1), 3, 2),
            (new Tariff("CO2", "CO2 Económico", 69, 6, 2), 8, 3),
        };

        static readonly string[] Sizes = { "xs", "s", "m", "l", "xl" };

        // Event codes by step (see _99Minutos.Status): created, picked up, at station, assigned, delivered.
        static readonly string[] StepCodes = { "1", "2", "4", "3", "6" };
        static readonly string[] StepTexts = { "Orden Creada", "Orden Recolectada", "Orden En Estacion", "Orden Asignada", "Orden Entregada" };

        public void Register(Router r)
        {
            r.Post("/99minutos/api/v1/shipping/rates", Rates);
            r.Post("/99minutos/api/v1/autorization/order", NewOrder);
            r.Post("/99minutos/api/v1/label", Label);
            r.Post("/99minutos/api/v1/shipments/{tracking}/carta-porte", CartaPorte);
            r.Get("/99minutos/api/v1/tracking/full/order", TrackFull);
            r.Get("/99minutos/api/v1/tracking/{tracking}", Track);
        }

        static Reply Message(string message, int status) =>
            Reply.Json(new JObject { ["traceId"] = Guid.NewGuid().ToString(), ["message"] = message }, status);

        /// <summary>The token from "Authorization: Bearer x" or a bare "Authorization: x".</summary>
        static string Token(Req q) => q.Bearer() ?? q.Header("Authorization")?.Trim();

        Reply Rates(Req q)
        {
            // Any non-empty token passes here and in Label, CartaPorte, Track and TrackFull,
            // unlike the live API, which checks the key belongs to an account.
            if (string.IsNullOrEmpty(Token(q))) return Message("Invalid apikey", 401);
            var b = q.Json();
            if (b == null) return Message("Invalid request", 400);
            var from = (string)b["origin"]?["codePostal"];
            var to = (string)b["destination"]?["codePostal"];
            double grams = Pricing.Num(b["weight"]), w = Pricing.Num(b["width"]), d = Pricing.Num(b["depth"]), h = Pricing.Num(b["height"]);
            if (grams <= 0 || w <= 0 || d <= 0 || h <= 0) return Message("Invalid dimensions", 400);
            if (w > 70 || d > 70 || h > 70 || grams > 25000)
                return Message("Package size not allowed: Error de dimensión máxima para el paquete", 400);
            if (!Pricing.ValidZip(from) || !Pricing.ValidZip(to)) return Message("Sin cobertura", 400);

            var zone = Pricing.Zone(from, to);
            var billable = Pricing.Billable(grams / 1000.0, d, w, h);
            var size = PackageSize(d, w, h);
            var withTaxes = (bool?)b["withTaxes"] ?? false;
            var options = new JArray();
            foreach (var (t, maxZone, code) in Types.Where(x => zone <= x.maxZone))
            {
                var net = Pricing.Price(t, billable, zone);
                var iva = Math.Round(net * Pricing.IvaRate, 2);
                var total = withTaxes ? Math.Round(net + iva, 2) : net;
                var days = t.Days + (zone - 1) / 3;
                options.Add(new JObject
                {
                    ["title"] = t.Name,
                    ["deliveryType"] = new JObject { ["code"] = code, ["description"] = t.Code },
                    ["packageSize"] = size,
                    ["cost"] = total.ToString("0.00", System.Globalization.CultureInfo.InvariantCulture),
                    ["currency"] = "MXN",
                    ["cityNotCity"] = zone == 1,
                    ["category"] = "regular",
                    ["prices"] = new JObject
                    {
                        ["flat"] = net, ["cityToCity"] = 0, ["cashOnDelivery"] = 0, ["insurance"] = 0,
                        ["iva"] = iva, ["total"] = total, ["ivaWithoutCOD"] = iva, ["totalWithoutCOD"] = total,
                    },
                    ["eta"] = new JObject
                    {
                        ["addedDays"] = days,
                        ["dateTime"] = DateTime.Today.AddDays(days).AddHours(20).ToString("s"),
                        ["dateTimeUTC"] = DateTime.Today.AddDays(days).AddHours(20).ToUniversalTime().ToString("s") + "Z",
                    },
                    ["coverageStrategy"] = zone == 1 ? "local" : "national",
                    ["extraCosts"] = new JObject { ["cashOnDelivery"] = 0, ["cityToCity"] = 0, ["iva"] = iva, ["insuranceCost"] = 0 },
                });
            }
            return Reply.Json(new JObject { ["traceId"] = Guid.NewGuid().ToString(), ["message"] = options });
        }

        /// <summary>Size band by volumetric weight ×1000 (as the client computes it).</summary>
        static string PackageSize(double l, double w, double h)
        {
            var v = Math.Ceiling(l * w * h / 5000 * 1000);
            return v <= 10000 ? "xs" : v <= 15000 ? "s" : v <= 20000 ? "m" : v <= 25000 ? "l" : "xl";
        }

        Reply NewOrder(Req q)
        {
            var b = q.Json();
            if (b == null) return Message("Invalid request", 400);
            // The apikey in the body is only checked to be non-empty, not validated as the live
            // service does.
            if (string.IsNullOrWhiteSpace((string)b["apikey"])) return Message("Invalid apikey", 401);
            var type = (string)b["deliveryType"];
            var t = Types.FirstOrDefault(x => x.t.Code == type);
            if (t.t == null) return Message("Invalid deliveryType: " + type, 400);
            var size = ((string)b["packageSize"] ?? "").Trim().ToLowerInvariant();
            if (!Sizes.Contains(size)) return Message("Invalid packageSize: " + size, 400);
            var o = b["origin"];
            var d = b["destination"];
            var from = (string)o?["codePostalOrigin"];
            var to = (string)d?["codePostalDestination"];
            if (!Pricing.ValidZip(from) || !Pricing.ValidZip(to)) return Message("Sin cobertura", 400);
            if (Pricing.Zone(from, to) > t.maxZone) return Message("Sin cobertura para " + type, 400);
            if (string.IsNullOrWhiteSpace((string)d?["receiver"])) return Message("receiver is required", 400);

            var counter = Store.NewDigits(10);
            var s = Store.AddShipment(new Shipment
            {
                Carrier = Carrier, Tracking = counter, Service = type, FromZip = from, ToZip = to,
                Sender = (string)o["sender"], Recipient = (string)d["receiver"], Reference = (string)b["notes"],
            });
            s.Extra["trackingid"] = "99M" + Store.RandomText(8).ToUpperInvariant();
            s.Extra["clienid"] = "CL" + Store.NewDigits(6);
            s.Extra["packageSize"] = size;
            return Reply.Json(new JObject
            {
                ["message"] = new JArray(new JObject
                {
                    ["message"] = "Creado",
                    ["reason"] = new JObject
                    {
                        ["counter"] = counter,
                        ["trackingid"] = s.Extra["trackingid"],
                        ["clienid"] = s.Extra["clienid"],
                        ["created"] = new DateTimeOffset(s.Created).ToString("o"),
                    },
                }),
            });
        }

        Reply Label(Req q)
        {
            if (string.IsNullOrEmpty(Token(q))) return Message("Invalid apikey", 401);
            var b = q.Json();
            var counters = (b?["counter"] as JArray)?.Select(x => (string)x).ToList() ?? new List<string>();
            if (counters.Count == 0) return Message("counter is required", 400);
            var shipments = counters.Select(Find).ToList();
            if (shipments.Any(x => x == null)) return Message("Counter not found", 404);
            var labels = shipments.Select(s =>
            {
                var li = LabelInfo.Of(s);
                li.Lines.Add("Tracking id: " + s.Extra["trackingid"]);
                li.Lines.Add("Tamaño: " + s.Extra["packageSize"]);
                return li;
            });
            var pdf = Labels.Pdf(labels);
            if ((bool?)b["base64"] ?? false) return Reply.Json(new JObject { ["pdf"] = Convert.ToBase64String(pdf) });
            return Reply.Pdf(pdf);
        }

        static Shipment Find(string key) =>
            Store.FindShipment(Carrier, key) ??
            Store.ShipmentsWhere(s => s.Carrier == Carrier && (string)s.Extra["trackingid"] == key).FirstOrDefault();

        Reply CartaPorte(Req q)
        {
            if (string.IsNullOrEmpty(Token(q))) return Message("Invalid apikey", 401);
            var s = Find(q.Route["tracking"]);
            if (s == null) return Message("Shipment not found", 404);
            var b = q.Json();
            if (b == null) return Message("Invalid request", 400);
            var items = b["items"] as JArray;
            if (items == null || items.Count == 0) return Message("items is required", 400);
            foreach (var rfc in new[] { (string)b["recipient"]?["rfc"], (string)b["origin"]?["fiscalData"]?["rfc"], (string)b["destination"]?["fiscalData"]?["rfc"] })
                if (rfc == null || rfc.Trim().Length < 12 || rfc.Trim().Length > 13) return Message("Invalid rfc: " + rfc, 400);
            var folio = Guid.NewGuid().ToString().ToUpperInvariant();
            s.Extra["cartaPorte"] = new JObject { ["folio"] = folio, ["request"] = b };
            return Reply.Json(new JObject
            {
                ["traceId"] = Guid.NewGuid().ToString(),
                ["message"] = "Carta porte registrada",
                ["counter"] = s.Tracking,
                ["folio"] = folio,
                ["items"] = items.Count,
            });
        }

        static JObject Tracking(Shipment s)
        {
            var events = Store.Events(s);
            return new JObject
            {
                ["counter"] = s.Tracking,
                ["trackingid"] = s.Extra["trackingid"],
                ["deliveryType"] = s.Service,
                ["status"] = StepCodes[events.Last().Step],
                ["statusDescription"] = StepTexts[events.Last().Step],
                ["events"] = new JArray(events.Select(e => new JObject
                {
                    ["code"] = StepCodes[e.Step],
                    ["created"] = e.When.ToString("s"),
                    ["comment_client"] = StepTexts[e.Step],
                })),
            };
        }

        Reply Track(Req q)
        {
            if (string.IsNullOrEmpty(Token(q))) return Message("Invalid apikey", 401);
            var s = Find(q.Route["tracking"]);
            return s == null ? Message("Tracking not found", 404) : Reply.Json(new JArray(Tracking(s)));
        }

        Reply TrackFull(Req q)
        {
            if (string.IsNullOrEmpty(Token(q))) return Message("Invalid apikey", 401);
            var s = Find(q.Query["tracking"]);
            return s == null ? Message("Tracking not found", 404) : Reply.Json(new JArray(Tracking(s)));
        }
    }
}
