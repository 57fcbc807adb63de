// Stand-in for the AMPM carrier API (replaces AMPM's quote, shipment, label and tracking services)
// for MerchantUltimate AMPM.vb (QuoteList/QuoteListAsync, CreateLabel, GetTrackingStatus, StatusAMPM).
//
// Settings that point here (SP_Creator_GetCarrierCredentials('AMPM') title -> value; m_configuration):
//   UrlQuotes     -> http://127.0.0.1:8089/ampm/api/cotizacion
//   UrlShipments  -> http://127.0.0.1:8089/ampm/api/guias
//   UrlLabels     -> http://127.0.0.1:8089/ampm/api/etiquetas
//   UrlTracking   -> http://127.0.0.1:8089/ampm/api/rastreo
//   ApiAccount    -> any whole number (the account, "Cuenta");  ApiToken -> any text (sent as "Basic <ApiToken>")
//   m_configuration ENDPOINT_AMPM_TRACKING -> http://127.0.0.1:8089/ampm/api/rastreo
//                   TOKEN_AMPM -> any text;  ACCOUNT_AMPM -> any whole number
// Service ids offered (delivery_type.service_type for id_provider 47): 1 TERRESTRE, 2 DIA SIGUIENTE, 3 DOS DIAS.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using Newtonsoft.Json.Linq;

namespace ApiServer.Services
{
    public sealed class Ampm : IService
    {
        const string Carrier = "AMPM";

        static readonly Dictionary<int, Tariff> Tariffs = new Dictionary<int, Tariff>
        {
            [1] = new Tariff("1", "TERRESTRE", 95, 11, 4),
            [2] = new Tariff("2", "DIA SIGUIENTE", 160, 21, 1),
            [3] = new Tariff("3", "DOS DIAS", 130, 16, 2),
        };

        static readonly string[] Steps = { "DOCUMENTADA", "RECOLECTADA", "EN TRANSITO", "EN RUTA DE ENTREGA", "ENTREGADA" };

        public void Register(Router r)
        {
            r.Post("/ampm/api/cotizacion", Quote);
            r.Post("/ampm/api/guias", NewShipment);
            r.Post("/ampm/api/etiquetas", Label);
            r.Post("/ampm/api/rastreo", Track);
        }

        /// <summary>AMPM takes "Authorization: Basic &lt;token&gt;"; a request without one is refused.</summary>
        static bool Authorized(Req q)
        {
            var a = q.Header("Authorization");
            return a != null && a.StartsWith("Basic ", StringComparison.OrdinalIgnoreCase) && a.Substring(6).Trim().Length > 0;
        }

        static Reply Error(string message, int status = 400) =>
            Reply.Json(new JObject { ["error"] = true, ["mensaje"] = message }, status);

        static List<(double l, double a, double w, double kg)> Packages(JToken body) =>
            (body["Detalle"] as JArray ?? new JArray())
            .Select(d => d["Dimensiones"])
            .Where(d => d != null)
            .Select(d => (Pricing.Num(d["Largo"]), Pricing.Num(d["Alto"]), Pricing.Num(d["Ancho"]), Pricing.Num(d["Peso"])))
            .ToList();

        Reply Quote(Req q)
        {
            if (!Authorized(q)) return Reply.Unauthorized();
            var b = q.Json();
            if (b == null) return Error("Solicitud invalida");
            if (Pricing.Num(b["Cuenta"]) <= 0) return Error("Cuenta invalida");
            var from = (string)b["Origen"]?["Domicilio"]?["CodigoPostal"];
            var to = (string)b["Destino"]?["Domicilio"]?["CodigoPostal"];
            if (!Pricing.ValidZip(from) || !Pricing.ValidZip(to)) return Error("Codigo postal sin cobertura");
            var packages = Packages(b);
            if (packages.Count == 0) return Error("Debe indicar al menos un paquete");
            if (packages.Any(p => p.kg <= 0 || p.l <= 0 || p.a <= 0 || p.w <= 0)) return Error("Dimensiones o peso invalidos");

            var zone = Pricing.Zone(from, to);
            var requested = (string)b["Opciones"]?["TipoServicio"];
            var rates = new JArray();
            foreach (var t in Tariffs.Values.Where(t => string.IsNullOrEmpty(requested) || t.Code == requested))
                rates.Add(Rate(t, zone, packages));
            return Reply.Json(rates);
        }

        static JObject Rate(Tariff t, int zone, List<(double l, double a, double w, double kg)> packages)
        {
            double peso = packages.Sum(p => p.kg);
            double volumen = Math.Round(packages.Sum(p => p.l * p.a * p.w / 5000.0), 2);
            double flete = Math.Round(packages.Sum(p => Pricing.Price(t, Pricing.Billable(p.kg, p.l, p.w, p.a), zone)), 2);
            double combustible = Math.Round(flete * 0.08, 2);
            double servicio = 15 * packages.Count;
            double subTotal = Math.Round(flete + combustible + servicio, 2);
            double iva = Math.Round(subTotal * Pricing.IvaRate, 2);
            double retencion = Math.Round(subTotal * 0.04, 2);
            int days = Pricing.Days(t, zone);
            return new JObject
            {
                ["tipoGuia"] = "PREPAGADA",
                ["zona"] = zone.ToString(),
                ["tipoServicioId"] = int.Parse(t.Code),
                ["tipoServicio"] = t.Name,
                ["paquetes"] = packages.Count,
                ["peso"] = peso,
                ["volumen"] = volumen,
                ["flete"] = flete,
                ["combustible"] = combustible,
                ["servicio"] = servicio,
                ["descuento"] = 0,
                ["subTotal"] = subTotal,
                ["retencion"] = retencion,
                ["iVA"] = iva,
                ["total"] = Math.Round(subTotal + iva - retencion, 2),
                ["moneda"] = "MXN",
                ["fCompromisoEntrega"] = DateTime.Today.AddDays(days).AddHours(19).ToString("s"),
                ["diasCompromiso"] = days,
                ["horasComprimiso"] = days * 24,
                ["hMaximaCompromiso"] = "19:00",
            };
        }

        Reply NewShipment(Req q)
        {
            if (!Authorized(q)) return Reply.Unauthorized();
            var b = q.Json();
            if (b == null) return Error("Solicitud invalida");
            if (Pricing.Num(b["Cuenta"]) <= 0) return Error("Cuenta invalida");
            if (!int.TryParse((string)b["Opciones"]?["TipoServicio"], out var serviceId) || !Tariffs.ContainsKey(serviceId))
                return Error("Tipo de servicio invalido");
            var origin = b["Origen"];
            var dest = b["Destino"];
            var from = (string)origin?["Domicilio"]?["CodigoPostal"];
            var to = (string)dest?["Domicilio"]?["CodigoPostal"];
            if (!Pricing.ValidZip(from) || !Pricing.ValidZip(to)) return Error("Codigo postal sin cobertura");
            if (string.IsNullOrWhiteSpace((string)dest?["Destinatario"])) return Error("Destinatario requerido");
            if (string.IsNullOrWhiteSpace((string)origin?["Remitente"])) return Error("Remitente requerido");
            var packages = Packages(b);
            if (packages.Count == 0) return Error("Debe indicar al menos un paquete");

            // One guide per box; the first is the shipment's guide.
            var boxes = new JArray();
            var guides = packages.Select(_ => Store.NewDigits(12)).ToList();
            for (int i = 0; i < packages.Count; i++)
            {
                var s = new Shipment
                {
                    Carrier = Carrier, Tracking = guides[i], Service = Tariffs[serviceId].Name, FromZip = from, ToZip = to,
                    WeightKg = packages[i].kg, Sender = (string)origin["Remitente"], Recipient = (string)dest["Destinatario"],
                    Reference = (string)b["Referencia1"],
                };
                s.Extra["caja"] = $"{i + 1}/{packages.Count}";
                s.Extra["master"] = guides[0];
                s.Extra["guias"] = new JArray(guides);
                Store.AddShipment(s);
                boxes.Add(new JObject { ["guia"] = guides[i], ["caja"] = i + 1 });
            }
            return Reply.Json(new JObject { ["guia"] = guides[0], ["paquetes"] = boxes });
        }

        /// <summary>TipoImpresion "3" answers raw ZPL (one label per box, each ending "^XZ", joined by a
        /// space); any other value answers the labels as one PDF.</summary>
        Reply Label(Req q)
        {
            if (!Authorized(q)) return Reply.Unauthorized();
            var b = q.Json();
            var guide = (string)b?["Guia"];
            var s = Store.FindShipment(Carrier, guide);
            if (s == null) return Error("Guia no encontrada: " + guide, 404);
            // The master guide prints every box; a box guide prints its own label.
            var boxes = guide == (string)s.Extra["master"]
                ? s.Extra["guias"].Select(g => Store.FindShipment(Carrier, (string)g)).ToList()
                : new List<Shipment> { s };
            var labels = boxes.Select(x =>
            {
                var li = LabelInfo.Of(x);
                li.Lines.Add("Caja " + x.Extra["caja"]);
                return li;
            }).ToList();
            if ((string)b["TipoImpresion"] == "3")
                return Reply.Text(string.Join(" ", labels.Select(Labels.Zpl)));
            return Reply.Pdf(Labels.Pdf(labels));
        }

        Reply Track(Req q)
        {
            if (!Authorized(q)) return Reply.Unauthorized();
            var list = q.Json() as JArray;
            if (list == null) return Error("Solicitud invalida");
            var found = new JArray();
            foreach (var item in list)
            {
                var s = Store.FindShipment(Carrier, (string)item["Guia"]);
                if (s == null) continue;
                var moves = Store.Events(s).Select(e => new JObject
                {
                    ["movimiento"] = Steps[e.Step],
                    ["fecha"] = e.When.ToString("s"),
                    ["plaza"] = e.Step < 2 ? "CP " + s.FromZip : "CP " + s.ToZip,
                }).ToList();
                var last = moves.Last();
                found.Add(new JObject
                {
                    ["guia"] = s.Tracking,
                    ["referencia1"] = s.Reference,
                    ["servicio"] = s.Service,
                    ["ultimoMovimiento"] = last["movimiento"],
                    ["fUltimoMovimiento"] = last["fecha"],
                    ["movimientos"] = new JArray(moves),
                });
            }
            if (found.Count == 0) return Error("Guia no encontrada", 404);
            return Reply.Json(found);
        }
    }
}
