// Stand-in for the EnvioClick API (replaces its quotation, shipment request, tracking and DHL tracking
// services) for MerchantUltimate EnvioClick.vb (QuoteList/QuoteListAsync, CreateLabel, GetTrackingStatus,
// GetTrackingStatusDHL) and ShipmentMonitorService (carriers 61/7/41, DHL 49/5/57).
//
// Settings that point here (GetCredentialsDic("ENVIOCLICK") title -> value):
//   UrlQuotes      -> http://127.0.0.1:8089/envioclick/api/v1/quotation
//   UrlShipments   -> http://127.0.0.1:8089/envioclick/api/v1/shipment/request
//   UrlTracking    -> http://127.0.0.1:8089/envioclick/api/v1/track
//   UrlTrackingDHL -> http://127.0.0.1:8089/envioclick/api/v1/track/dhl
//   ApiToken       -> any text (sent in the AuthorizationKey header; a request without it gets 401)
// A quotation offers DHL, ESTAFETA and FEDEX rates; each rate id can be shipped once. The label is a
// PDF at the url the shipment answer gives. Packages over 70 kg or with a side over 150 cm get no rates.
using System;
using System.Collections.Generic;
using System.Linq;
using Newtonsoft.Json.Linq;

namespace ApiServer.Services
{
    public sealed class EnvioClick : IService
    {
        static readonly (int idCarrier, string carrier, int idProduct, Tariff t)[] Products =
        {
            (5, "DHL", 101, new Tariff("EXPRESS", "DHL Express", 170, 18, 1)),
            (2, "ESTAFETA", 201, new Tariff("TERRESTRE", "Estafeta Terrestre", 95, 10, 4)),
            (1, "FEDEX", 301, new Tariff("ECONOMICO", "FedEx Economico", 120, 12, 3)),
        };

        static readonly string[] Steps = { "Guia generada", "Recoleccion exitosa", "En transito", "En ruta de entrega", "Entregado" };

        static readonly Dictionary<int, JObject> Rates = new Dictionary<int, JObject>();
        static int _nextRate = 700000;

        public void Register(Router r)
        {
            r.Post("/envioclick/api/v1/quotation", Quote);
            r.Post("/envioclick/api/v1/shipment/request", NewShipment);
            r.Get("/envioclick/labels/{file}", LabelFile);
            r.Post("/envioclick/api/v1/track", Track);
            r.Post("/envioclick/api/v1/track/dhl", TrackDhl);
        }

        static Reply Status(int status, string message, JObject data = null) =>
            Reply.Json(new JObject
            {
                ["status"] = status < 300 ? "OK" : "ERROR",
                ["status_codes"] = new JArray(status),
                ["status_messages"] = new JArray(new JObject { ["request"] = message }),
                ["data"] = data ?? new JObject(),
            }, status);

        /// <summary>
        /// Only the presence of the AuthorizationKey header is checked, so any non-blank key
        /// passes; no account key is verified against real credentials in this stub.
        /// </summary>
        static bool Authorized(Req q) => !string.IsNullOrWhiteSpace(q.Header("AuthorizationKey"));

        Reply Quote(Req q)
        {
            if (!Authorized(q)) return Status(401, "AuthorizationKey invalido");
            var b = q.Json();
            var from = (string)b?["origin_zip_code"];
            var to = (string)b?["destination_zip_code"];
            var p = b?["package"];
            double kg = Pricing.Num(p?["weight"]), l = Pricing.Num(p?["length"]), w = Pricing.Num(p?["width"]), h = Pricing.Num(p?["height"]);
            if (!Pricing.ValidZip(from) || !Pricing.ValidZip(to)) return Status(400, "Codigo postal invalido");
            if (kg <= 0 || l <= 0 || w <= 0 || h <= 0) return Status(400, "El paquete requiere peso y medidas");
            var data = new JObject
            {
                ["package"] = new JObject { ["weight"] = kg, ["length"] = l, ["height"] = h, ["width"] = w },
                ["originZipCode"] = from,
                ["destinationZipCode"] = to,
                ["rates"] = new JArray(),
            };
            if (kg > 70 || new[] { l, w, h }.Any(x => x > 150)) return Status(200, "Sin tarifas para el paquete", data);

            var zone = Pricing.Zone(from, to);
            foreach (var prod in Products)
            {
                JObject rate;
                lock (Rates)
                {
                    rate = new JObject
                    {
                        ["idRate"] = ++_nextRate, ["idProduct"] = prod.idProduct, ["product"] = prod.t.Name,
                        ["idCarrier"] = prod.idCarrier, ["carrier"] = prod.carrier,
                        ["total"] = Pricing.WithIva(Pricing.Price(prod.t, Pricing.Billable(kg, l, w, h), zone)),
                        ["deliveryDays"] = Pricing.Days(prod.t, zone), ["deliveryType"] = "DOMICILIO", ["quotationType"] = "API", ["cod"] = false,
                    };
                    Rates[_nextRate] = new JObject { ["rate"] = rate.DeepClone(), ["from"] = from, ["to"] = to, ["kg"] = kg };
                }
                ((JArray)data["rates"]).Add(rate);
            }
            return Status(200, "OK", data);
        }

        Reply NewShipment(Req q)
        {
            if (!Authorized(q)) return Status(401, "AuthorizationKey invalido");
            var b = q.Json();
            var idRate = (int)Pricing.Num(b?["idRate"]);
            JObject quote;
            lock (Rates)
            {
                if (!Rates.TryGetValue(idRate, out quote)) return Status(400, "idRate invalido o ya utilizado");
                Rates.Remove(idRate);
            }
            var o = b["origin"];
            var d = b["destination"];
            if ((string)o?["zipCode"] != (string)quote["from"] || (string)d?["zipCode"] != (string)quote["to"])
                return Status(400, "Los codigos postales no corresponden a la cotizacion");
            if (string.IsNullOrWhiteSpace((string)d?["firstName"])) return Status(400, "El nombre del destinatario es requerido");

            var rate = quote["rate"];
            var s = Store.AddShipment(new Shipment
            {
                Carrier = (string)rate["carrier"], Tracking = Store.NewDigits(10), Service = (string)rate["product"],
                FromZip = (string)quote["from"], ToZip = (string)quote["to"], WeightKg = Pricing.Num(b["package"]?["weight"]) ,
                Sender = (string)o["company"] ?? (string)o["firstName"], Recipient = (string)d["firstName"],
                Reference = (string)b["myShipmentReference"],
            });
            s.Extra["envioclick"] = true;
            s.LabelPdf = Labels.Pdf(LabelInfo.Of(s));
            return Status(200, "OK", new JObject
            {
                ["idRate"] = idRate, ["myShipmentReference"] = s.Reference, ["requestPickup"] = (bool?)b["requestPickup"] ?? false,
                ["pickupDate"] = (string)b["pickupDate"], ["insurance"] = false, ["countryCode"] = "MX",
                ["guide"] = s.Tracking, ["url"] = $"{Program.BaseUrl}/envioclick/labels/{s.Tracking}.pdf", ["tracker"] = s.Tracking,
                ["idOrder"] = long.Parse(Store.NewDigits(7)), ["deliveryType"] = rate["deliveryType"], ["deliveryDays"] = rate["deliveryDays"],
            });
        }

        Reply LabelFile(Req q)
        {
            var s = Store.FindAnyShipment(q.Route["file"].Replace(".pdf", ""));
            if (s?.LabelPdf == null || s.Extra["envioclick"] == null) return Reply.NotFound("Etiqueta no encontrada");
            return Reply.Pdf(s.LabelPdf);
        }

        static Shipment Find(string code)
        {
            var s = Store.FindAnyShipment(code);
            return s != null && s.Extra["envioclick"] != null ? s : null;
        }

        /// <summary>The latest event first; a guide without events (or unknown) answers "no history".</summary>
        Reply Track(Req q)
        {
            if (!Authorized(q)) return Status(401, "AuthorizationKey invalido");
            var code = (string)q.Json()?["trackingCode"];
            var s = Find(code);
            if (s == null)
                return Reply.Json(new JObject { ["EventId"] = "There is no history for tracking code " + code, ["EventInfo"] = new JArray() }, 404);
            var events = Store.Events(s).AsEnumerable().Reverse().ToList();
            return Reply.Json(new JObject
            {
                ["TrackingCode"] = s.Tracking,
                ["EventId"] = events[0].Step.ToString(),
                ["_Date"] = events[0].When.ToString("yyyy-MM-dd"),
                ["EventInfo"] = new JArray(events.Select(e => new JObject
                {
                    ["Description"] = Steps[e.Step], ["Time"] = e.When.ToString("HH:mm") + " Hrs.", ["Date"] = e.When.ToString("yyyy-MM-dd"),
                })),
            });
        }

        /// <summary>Events of each DHL guide, keyed by the guide; an unknown guide has none.</summary>
        Reply TrackDhl(Req q)
        {
            if (!Authorized(q)) return Status(401, "AuthorizationKey invalido");
            var codes = (q.Json()?["trackingCodes"] as JArray)?.Select(t => (string)t).ToList();
            if (codes == null || codes.Count == 0) return Status(400, "trackingCodes es requerido");
            var events = new JObject();
            foreach (var code in codes)
            {
                var s = Find(code);
                events[code] = s == null || s.Carrier != "DHL"
                    ? new JArray()
                    : new JArray(Store.Events(s).Select(e => new JObject
                    {
                        ["eventDateTime"] = e.When.ToString("s"), ["eventDescription"] = Steps[e.Step],
                    }));
            }
            return Status(200, "OK", new JObject { ["events"] = events });
        }
    }
}
