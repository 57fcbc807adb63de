// Stand-in for Skydropx shipments, labels and tracking as SrEnvios uses them (the quotations and
// radar are Skydropx.cs) for MerchantUltimate SrEnvios.vb (CreateLabel, GetTrackingStatus) and
// ShipmentMonitorService (carriers 13/52/59).
//
// Settings that point here (GetCredentialsDic("SRENVIOS") title -> value):
//   UrlQuotes     -> http://127.0.0.1:8089/skydropx/v1/quotations
//   UrlShipments  -> http://127.0.0.1:8089/skydropx/v1/shipments
//   UrlLabels     -> http://127.0.0.1:8089/skydropx/v1/labels
//   UrlTracking   -> http://127.0.0.1:8089/skydropx/v1/tracking/#trackingNumber
//   ApiToken      -> any text (sent as "Bearer <ApiToken>"; without it 401)
// A shipment carries the same rates as a quotation of its parcel (asked from the quotations route);
// buying a rate's label creates the guide of that rate's provider.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text;
using Newtonsoft.Json.Linq;

namespace ApiServer.Services
{
    public sealed class SrEnvios : IService
    {
        const string Carrier = "SRENVIOS";
        static readonly string[] Steps = { "Guia Generada", "Recolectado", "En Transito", "En Ruta De Entrega", "Entregado" };
        static readonly Dictionary<int, JObject> RatesById = new Dictionary<int, JObject>();
        static int _nextId = 5000;
        Router _router;

        public void Register(Router r)
        {
            _router = r;
            r.Post("/skydropx/v1/shipments", NewShipment);
            r.Post("/skydropx/v1/labels", Label);
            r.Get("/skydropx/v1/labels/{file}", LabelFile);
            r.Get("/skydropx/v1/tracking/{tracking}", Track);
        }

        static Reply Errors(int status, string field, string message) =>
            Reply.Json(new JObject { ["errors"] = new JObject { [field] = new JArray(message) } }, status);

        Reply NewShipment(Req q)
        {
            if (string.IsNullOrEmpty(q.Bearer())) return Reply.Json(new JObject { ["errors"] = "Invalid token" }, 401);
            var b = q.Json();
            var from = b?["address_from"];
            var to = b?["address_to"];
            var parcel = b?["parcels"]?[0];
            if (parcel == null) return Errors(422, "parcels", "at least one parcel is required");
            if (string.IsNullOrWhiteSpace((string)to?["name"])) return Errors(422, "address_to", "name can't be blank");

            // The rates are those a quotation of the same zips and parcel gives.
            var quote = _router.Dispatch(new Req
            {
                Method = "POST", Path = "/skydropx/v1/quotations", Headers = q.Headers,
                BodyBytes = Encoding.UTF8.GetBytes(new JObject { ["zip_from"] = from?["zip"], ["zip_to"] = to["zip"], ["parcel"] = parcel }.ToString()),
            });
            var quoted = JToken.Parse(Encoding.UTF8.GetString(quote.Bytes));
            if (quote.Status != 200) return Reply.Json(quoted, quote.Status);

            var shipmentId = Store.NewDigits(6);
            var included = new JArray();
            foreach (JObject attributes in quoted)
            {
                int id;
                lock (RatesById)
                {
                    id = ++_nextId;
                    RatesById[id] = new JObject { ["attributes"] = attributes, ["shipment"] = b, ["shipment_id"] = shipmentId };
                }
                included.Add(new JObject { ["id"] = id.ToString(), ["type"] = "rates", ["attributes"] = attributes });
            }
            return Reply.Json(new JObject
            {
                ["data"] = new JObject { ["id"] = shipmentId, ["type"] = "shipments", ["attributes"] = new JObject { ["status"] = "WAITING" } },
                ["included"] = included,
            }, 201);
        }

        Reply Label(Req q)
        {
            if (string.IsNullOrEmpty(q.Bearer())) return Reply.Json(new JObject { ["errors"] = "Invalid token" }, 401);
            var rateId = (int)Pricing.Num(q.Json()?["rate_id"]);
            JObject rate;
            lock (RatesById)
            {
                if (!RatesById.TryGetValue(rateId, out rate)) return Errors(422, "rate_id", "is invalid or already used");
                RatesById.Remove(rateId);
            }
            var a = rate["attributes"];
            var b = rate["shipment"];
            var s = Store.AddShipment(new Shipment
            {
                Carrier = Carrier, Tracking = Store.NewDigits(10), Service = (string)a["provider"] + " " + a["service_level_name"],
                FromZip = (string)b["address_from"]?["zip"], ToZip = (string)b["address_to"]?["zip"],
                WeightKg = Pricing.Num(b["parcels"]?[0]?["weight"]),
                Sender = (string)b["address_from"]?["company"] ?? (string)b["address_from"]?["name"],
                Recipient = (string)b["address_to"]?["name"], Reference = (string)b["address_to"]?["reference"],
            });
            s.LabelPdf = Labels.Pdf(LabelInfo.Of(s));
            var now = DateTime.Now.ToString("s");
            return Reply.Json(new JObject
            {
                ["data"] = new JObject
                {
                    ["id"] = Store.NewDigits(6), ["type"] = "labels",
                    ["attributes"] = new JObject
                    {
                        ["created_at"] = now, ["updated_at"] = now, ["status"] = "CREATED", ["tracking_number"] = s.Tracking,
                        ["tracking_status"] = null, ["label_url"] = $"{Program.BaseUrl}/skydropx/v1/labels/{s.Tracking}.pdf",
                        ["tracking_url_provider"] = $"{Program.BaseUrl}/skydropx/v1/tracking/{s.Tracking}", ["rate_id"] = rateId,
                    },
                },
            }, 201);
        }

        Reply LabelFile(Req q)
        {
            var s = Store.FindShipment(Carrier, q.Route["file"].Replace(".pdf", ""));
            return s?.LabelPdf == null ? Reply.NotFound("Label not found") : Reply.Pdf(s.LabelPdf);
        }

        /// <summary>The guide's events, oldest first: fecha "dd De MMMM Del yyyy", hora "HH:mm", status.</summary>
        Reply Track(Req q)
        {
            if (string.IsNullOrEmpty(q.Bearer())) return Reply.Json(new JObject { ["errors"] = "Invalid token" }, 401);
            var s = Store.FindShipment(Carrier, q.Route["tracking"]);
            if (s == null) return Errors(404, "tracking_number", "not found");
            var es = new CultureInfo("es-ES");
            return Reply.Json(new JArray(Store.Events(s).Select(e => new JObject
            {
                ["fecha"] = e.When.ToString("dd 'De' MMMM 'Del' yyyy", es),
                ["hora"] = e.When.ToString("HH:mm"),
                ["status"] = Steps[e.Step],
            })));
        }
    }
}
