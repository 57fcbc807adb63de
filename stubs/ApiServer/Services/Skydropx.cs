// Stand-in for Skydropx ("SrEnvios"; replaces api.skydropx.com quotations and the Skydropx
// radar tracking service) for MerchantUltimate ModelSrEnvios.vb (_getSrEnviosQuote, QuoteByZip,
// _getSrEnviosShippingEstatus) and BitacoraVentas.GridActions.vb.
//
// Settings that point here (m_configuration name -> value):
//   ENDPOINT_SKYDROPQUOTATION -> http://127.0.0.1:8089/skydropx/v1/quotations
//   ENDPOINT_SRENVIOS         -> http://127.0.0.1:8089/skydropx/v1/quotations   (QuoteByZip)
//   ENDPOINT_SKYDROPRADAR     -> http://127.0.0.1:8089/skydropx/v1/radar
// The API token is sent as "Bearer <token>"; any non-empty token is taken (the code sends a fixed one).
// Providers quoted (sr_envios_providers.provider): FEDEX, ESTAFETA, REDPACK, PAQUETEXPRESS.
// The radar answers for any shipment this server created, whatever its carrier.
using System;
using System.Linq;
using Newtonsoft.Json.Linq;

namespace ApiServer.Services
{
    public sealed class Skydropx : IService
    {
        /// <summary>
        /// Quoted amounts come from this fixed table through Pricing rather than from the carriers'
        /// own rates that Skydropx returns, so the same zips and parcel always give the same prices
        /// and services.
        /// </summary>
        static readonly (string provider, Tariff t)[] Rates =
        {
            ("FEDEX", new Tariff("FEDEX_EXPRESS_SAVER", "Express Saver", 140, 15, 2)),
            ("FEDEX", new Tariff("STANDARD_OVERNIGHT", "Standard Overnight", 205, 22, 1)),
            ("ESTAFETA", new Tariff("ESTAFETA_ECONOMY", "Terrestre", 92, 9, 4)),
            ("ESTAFETA", new Tariff("ESTAFETA_NEXT_DAY", "Dia Siguiente", 138, 15, 1)),
            ("REDPACK", new Tariff("REDPACK_ECOEXPRESS", "Ecoexpress", 88, 9, 4)),
            ("PAQUETEXPRESS", new Tariff("PAQUETEXPRESS_STD", "Standard", 96, 10, 3)),
        };

        static readonly string[] Steps = { "CREATED", "PICKED_UP", "IN_TRANSIT", "LAST_MILE", "DELIVERED" };

        public void Register(Router r)
        {
            r.Post("/skydropx/v1/quotations", Quote);
            r.Post("/skydropx/v1/radar", Radar);
        }

        Reply Quote(Req q)
        {
            if (string.IsNullOrEmpty(q.Bearer())) return Reply.Json(new JObject { ["errors"] = "Invalid token" }, 401);
            var b = q.Json();
            var from = (string)b?["zip_from"];
            var to = (string)b?["zip_to"];
            var p = b?["parcel"];
            double kg = Pricing.Num(p?["weight"]), l = Pricing.Num(p?["length"]), w = Pricing.Num(p?["width"]), h = Pricing.Num(p?["height"]);
            if (!Pricing.ValidZip(from) || !Pricing.ValidZip(to))
                return Reply.Json(new JObject { ["errors"] = new JObject { ["zip"] = new JArray("is invalid") } }, 422);
            if (kg <= 0 || l <= 0 || w <= 0 || h <= 0)
                return Reply.Json(new JObject { ["errors"] = new JObject { ["parcel"] = new JArray("weight, length, width and height must be greater than 0") } }, 422);
            var zone = Pricing.Zone(from, to);
            var billable = Pricing.Billable(kg, l, w, h);
            var extra = new[] { l, w, h }.Any(x => x > 120);
            var list = new JArray(Rates.Select(r =>
            {
                var net = Pricing.Price(r.t, billable, zone);
                var extraPrice = extra ? Math.Round(net * 0.2, 2) : 0;
                var total = Pricing.WithIva(net + extraPrice);
                return new JObject
                {
                    ["amount_local"] = total.ToString("0.00", System.Globalization.CultureInfo.InvariantCulture),
                    ["currency_local"] = "MXN",
                    ["provider"] = r.provider,
                    ["service_level_name"] = r.t.Name,
                    ["service_level_code"] = r.t.Code,
                    ["days"] = Pricing.Days(r.t, zone),
                    ["ferri_price"] = 0,
                    ["insurance_fee"] = 0,
                    ["out_of_area_service"] = zone == 8,
                    ["out_of_area_pricing"] = 0,
                    ["total_pricing"] = total.ToString("0.00", System.Globalization.CultureInfo.InvariantCulture),
                    ["is_ocurre"] = false,
                    ["extra_dimension_price"] = extraPrice,
                };
            }));
            return Reply.Json(list);
        }

        Reply Radar(Req q)
        {
            if (string.IsNullOrEmpty(q.Bearer())) return Reply.Json(new JObject { ["error"] = "1", ["msg"] = "Invalid token" }, 401);
            var items = q.Json()?["tracking_numbers"] as JArray;
            if (items == null || items.Count == 0) return Reply.Json(new JObject { ["error"] = "1", ["msg"] = "tracking_numbers is required" }, 400);
            var data = new JArray();
            foreach (var it in items)
            {
                var s = Store.FindAnyShipment((string)it["tracking_number"]);
                if (s == null) continue;
                var events = Store.Events(s);
                data.Add(new JObject
                {
                    ["tracking_number"] = s.Tracking,
                    ["carrier"] = (string)it["carrier"] ?? s.Carrier,
                    ["status"] = Steps[events.Last().Step],
                    ["events"] = new JArray(events.Select(e => new JObject { ["status"] = Steps[e.Step], ["date"] = e.When.ToString("s") })),
                });
            }
            if (data.Count == 0) return Reply.Json(new JObject { ["error"] = "1", ["msg"] = "Tracking number not found" }, 404);
            return Reply.Json(new JObject { ["error"] = "0", ["data"] = data });
        }
    }
}
