// Stand-in for the Castores carrier API (replaces its token, quote, shipment and tracking services)
// for MerchantUltimate Castores.vb (RefreshToken, QuoteList/QuoteListAsync, CreateLabel, GetTrackingStatus) and
// ShipmentMonitorService (carrier 55).
//
// Settings that point here (GetCredentialsDic("CASTORES") title -> value):
//   UrlToken      -> http://127.0.0.1:8089/castores/api/token      (ApiUser / ApiPassword: any text)
//   UrlQuotes     -> http://127.0.0.1:8089/castores/api/quotes
//   UrlShipments  -> http://127.0.0.1:8089/castores/api/shipments
//   UrlTracking   -> http://127.0.0.1:8089/castores/api/tracking
// Only a token this server issued is accepted (401 otherwise). A guide is "CS" + 9 digits; each
// package's label number is the guide plus its two-digit package number (the monitor strips those two
// digits before tracking). A package over 500 kg is refused.
using System;
using System.Collections.Generic;
using System.Linq;
using Newtonsoft.Json.Linq;

namespace ApiServer.Services
{
    /// <summary>
    /// Quotes, books and tracks packages for one carrier key, keeping all state in the shared
    /// Store. Token hands out a bearer token whenever user and password are non-blank, and the
    /// other three endpoints check that token before anything else. Packages reads the zip codes
    /// and package list that quotes and shipments share; Total adds IVA to the sum, over all
    /// packages, of quantity times the Pricing price for the package's billable weight in the zone
    /// of the zip pair, and Quote works back to the pre-tax part of that total for each tariff.
    /// NewShipment stores one Shipment for each unit of quantity, numbered in a single run across
    /// all packages, tags each one with the guide in Extra, and returns one PDF label per unit.
    /// Track looks up the lowest-numbered package of each guide, lists that package's stored events
    /// in reverse order, and skips any guide it cannot find.
    /// </summary>
    public sealed class Castores : IService
    {
        const string Carrier = "CASTORES";
        const double MaxKg = 500;

        static readonly Tariff[] Services =
        {
            new Tariff("TERRESTRE", "TERRESTRE", 180, 9, 4),
            new Tariff("EXPRESS", "EXPRESS", 260, 14, 2),
        };

        static readonly string[] Steps = { "DOCUMENTADO", "RECOLECTADO", "EN TRANSITO", "EN REPARTO", "ENTREGADO" };

        public void Register(Router r)
        {
            r.Post("/castores/api/token", Token);
            r.Post("/castores/api/quotes", Quote);
            r.Post("/castores/api/shipments", NewShipment);
            r.Post("/castores/api/tracking", Track);
        }

        static Reply Message(string message, int status) => Reply.Json(new JObject { ["message"] = message }, status);

        static bool Authorized(Req q) => Store.TokenValid(Carrier, q.Bearer());

        Reply Token(Req q)
        {
            var b = q.Json();
            if (string.IsNullOrWhiteSpace((string)b?["user"]) || string.IsNullOrWhiteSpace((string)b?["password"]))
                return Reply.Json(new JObject { ["message"] = "Usuario o contraseña incorrectos", ["userRecordExists"] = false }, 401);
            return Reply.Json(new JObject
            {
                ["token_access"] = Store.IssueToken(Carrier), ["token_type"] = "Bearer", ["type_charge"] = "CREDITO",
                ["expired_time"] = 3600, ["expired_at"] = DateTime.Now.AddHours(1).ToString("s"), ["message"] = "OK",
                ["userRecordExists"] = true,
            });
        }

        /// <summary>The packages of a request (origin/destination zips checked); null + error reply when invalid.</summary>
        static List<(JToken p, int qty, double kg, double l, double w, double h)> Packages(JToken b, out string from, out string to, out Reply error)
        {
            from = (string)b?["origin"]?["postal_code"];
            to = (string)b?["destination"]?["postal_code"];
            error = null;
            if (!Pricing.ValidZip(from) || !Pricing.ValidZip(to)) { error = Message("Codigo postal sin cobertura", 422); return null; }
            var list = ((b["packages"]?["package"] as JArray) ?? new JArray())
                .Select(p => (p, Math.Max(1, (int)Pricing.Num(p["quantity"])), Pricing.Num(p["weight"]),
                    Pricing.Num(p["dimensions"]?["length"]), Pricing.Num(p["dimensions"]?["width"]), Pricing.Num(p["dimensions"]?["height"])))
                .ToList();
            if (list.Count == 0 || list.Any(x => x.Item3 <= 0 || x.Item4 <= 0 || x.Item5 <= 0 || x.Item6 <= 0))
                error = Message("Peso y medidas de cada paquete son requeridos", 422);
            else if (list.Any(x => x.Item3 > MaxKg))
                error = Message($"El peso excede el maximo permitido de {MaxKg} kg por paquete", 422);
            return error == null ? list : null;
        }

        static double Total(Tariff t, IEnumerable<(JToken p, int qty, double kg, double l, double w, double h)> list, int zone) =>
            Pricing.WithIva(list.Sum(x => x.qty * Pricing.Price(t, Pricing.Billable(x.kg, x.l, x.w, x.h), zone)));

        Reply Quote(Req q)
        {
            if (!Authorized(q)) return Message("Token invalido o expirado", 401);
            var b = q.Json();
            var list = Packages(b, out var from, out var to, out var error);
            if (list == null) return error;
            var zone = Pricing.Zone(from, to);
            var rates = new JArray(Services.Select(t =>
            {
                var total = Total(t, list, zone);
                var sub = Math.Round(total / (1 + Pricing.IvaRate), 2);
                return new JObject
                {
                    ["service_name"] = t.Name, ["distance"] = zone * 150, ["base_price"] = sub,
                    ["sub_total_price"] = sub, ["sub_total_iva_price"] = Math.Round(total - sub, 2), ["total_price"] = total,
                    ["appliesFlatRate"] = false, ["singleCdpRateApplies"] = false,
                };
            }));
            return Reply.Json(new JObject
            {
                ["data"] = new JObject
                {
                    ["from"] = new JObject { ["postal_code"] = from, ["country"] = "MEX" },
                    ["to"] = new JObject { ["postal_code"] = to, ["country"] = "MEX" },
                    ["package_details"] = new JArray(list.Select(x => new JObject
                    {
                        ["content"] = (string)x.p["content"], ["type"] = (int)Pricing.Num(x.p["type"]), ["length"] = x.l, ["width"] = x.w,
                        ["height"] = x.h, ["declared_weight"] = x.kg, ["volumetric_weight"] = Math.Round(x.l * x.w * x.h / 5000, 2),
                    })),
                    ["rate_detail"] = rates,
                },
            });
        }

        Reply NewShipment(Req q)
        {
            if (!Authorized(q)) return Message("Token invalido o expirado", 401);
            var b = q.Json();
            var list = Packages(b, out var from, out var to, out var error);
            if (list == null) return error;
            var service = Services.FirstOrDefault(t => t.Code == (string)b["shipment"]?["service"]);
            if (service == null) return Message("Servicio invalido: " + b["shipment"]?["service"], 422);
            if (string.IsNullOrWhiteSpace((string)b["destination"]?["name"])) return Message("El nombre del destinatario es requerido", 422);

            var guide = "CS" + Store.NewDigits(9);
            var zone = Pricing.Zone(from, to);
            var labels = new JArray();
            int n = 0;
            foreach (var x in list)
                for (int i = 0; i < x.qty; i++)
                {
                    var s = Store.AddShipment(new Shipment
                    {
                        Carrier = Carrier, Tracking = guide + (++n).ToString("00"), Service = service.Name, FromZip = from, ToZip = to,
                        WeightKg = x.kg, Sender = (string)b["origin"]["company"] ?? (string)b["origin"]["name"],
                        Recipient = (string)b["destination"]["name"], Reference = (string)b["packages"]?["reference"],
                    });
                    s.Extra["guide"] = guide;
                    var li = LabelInfo.Of(s);
                    li.Lines.Add("Guia: " + guide);
                    labels.Add(new JObject
                    {
                        ["tracking_number"] = s.Tracking,
                        ["enc_tracking_number"] = Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(s.Tracking)),
                        ["importetotal"] = Pricing.WithIva(Pricing.Price(service, Pricing.Billable(x.kg, x.l, x.w, x.h), zone)),
                        ["file"] = new JArray(Convert.ToBase64String(Labels.Pdf(li))),
                        ["format"] = "pdf",
                    });
                }
            return Reply.Json(new JObject { ["data"] = new JObject { ["labels"] = labels } });
        }

        Reply Track(Req q)
        {
            if (!Authorized(q)) return Message("Token invalido o expirado", 401);
            var guides = (q.Json()?["tracking_numbers"] as JArray)?.Select(t => (string)t).ToList();
            if (guides == null || guides.Count == 0) return Message("tracking_numbers es requerido", 422);
            var shipments = new JArray();
            foreach (var g in guides)
            {
                var s = Store.ShipmentsWhere(x => x.Carrier == Carrier && (string)x.Extra["guide"] == g).OrderBy(x => x.Tracking).FirstOrDefault();
                if (s == null) continue;
                shipments.Add(new JObject
                {
                    ["tracking_number"] = g,
                    ["shipment_history"] = new JArray(Store.Events(s).AsEnumerable().Reverse().Select(e => new JObject
                    {
                        ["estatus"] = Steps[e.Step], ["created_at"] = e.When.ToString("yyyy-MM-dd HH:mm:ss"),
                    })),
                });
            }
            if (shipments.Count == 0) return Message("Guia no encontrada", 404);
            return Reply.Json(new JObject { ["data"] = new JObject { ["shipments"] = shipments } });
        }
    }
}
