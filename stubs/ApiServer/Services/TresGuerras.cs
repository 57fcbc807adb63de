// Stand-in for the Tres Guerras API (replaces its quote, documentation and tracking services) for
// MerchantUltimate TresGuerras.vb (QuoteList/QuoteListAsync, CreateLabel, GetTrackingStatus) and MerchantBLLWPF
// mdlTresGuerras.QuoteByZip (ShippmentQuoteSKU).
//
// Settings that point here (GetCredentialsDic("TRESGUERRAS") title -> value):
//   UrlQuotes     -> http://127.0.0.1:8089/tresguerras/api/cotizar
//   UrlShipments  -> http://127.0.0.1:8089/tresguerras/api/documentar
//   UrlTracking   -> http://127.0.0.1:8089/tresguerras/api/rastreo
//   ApiUser / ApiPassword -> any text (sent as Access_Usr / Access_Pass in every body)
// Prices go by package class (clase_bultos_1: CAJA CHICA 5 kg, CAJA MEDIANA 20, CAJA GRANDE 50,
// TARIMA 500), the number of packages and the distance of the zip codes. Answers carry
// error "0", or "1" with descripcion_error.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using Newtonsoft.Json.Linq;

namespace ApiServer.Services
{
    public sealed class TresGuerras : IService
    {
        const string Carrier = "3 GUERRAS";
        static readonly Tariff Terrestre = new Tariff("TERRESTRE", "Terrestre", 150, 8, 3);
        static readonly Dictionary<string, double> ClassKg = new Dictionary<string, double>(StringComparer.OrdinalIgnoreCase)
        {
            ["CAJA CHICA"] = 5, ["CAJA MEDIANA"] = 20, ["CAJA GRANDE"] = 50, ["TARIMA"] = 500,
        };
        static readonly string[] Steps = { "DOCUMENTADO", "RECOLECTADO", "EN TRANSITO", "EN REPARTO", "ENTREGADO" };

        public void Register(Router r)
        {
            r.Post("/tresguerras/api/cotizar", Quote);
            r.Post("/tresguerras/api/documentar", NewShipment);
            r.Post("/tresguerras/api/rastreo", Track);
        }

        static Reply Error(string message) => Reply.Json(new JObject { ["error"] = "1", ["descripcion_error"] = message });

        static string Money(double d) => d.ToString("0.00", CultureInfo.InvariantCulture);

        /// <summary>The priced answer of a request (quote and documentation), or an error text.</summary>
        static JObject Price(JToken b, out string error)
        {
            error = null;
            if (string.IsNullOrWhiteSpace((string)b?["Access_Usr"]) || string.IsNullOrWhiteSpace((string)b?["Access_Pass"])) { error = "Acceso denegado: usuario o contraseña invalidos"; return null; }
            var from = (string)b["cp_origen"];
            var to = (string)b["cp_destino"];
            if (!Pricing.ValidZip(from) || !Pricing.ValidZip(to)) { error = "Codigo postal sin cobertura"; return null; }
            if (!ClassKg.TryGetValue((string)b["clase_bultos_1"] ?? "", out var kg)) { error = "Clase de bulto invalida: " + b["clase_bultos_1"]; return null; }
            var bultos = Math.Max(1, (int)Pricing.Num(b["no_bultos_1"]));
            var zone = Pricing.Zone(from, to);
            var flete = Pricing.Price(Terrestre, kg, zone) * bultos;
            var recoleccion = (string)b["bandera_recoleccion"] == "S" ? 80.0 : 0;
            var entrega = (string)b["bandera_ead"] == "S" ? 60.0 * bultos : 0;
            var importe = flete + recoleccion + entrega;
            var iva = Math.Round(importe * Pricing.IvaRate, 2);
            var ret = (string)b["retencion_iva_cliente"] == "S" ? Math.Round(importe * 0.04, 2) : 0;
            var days = Pricing.Days(Terrestre, zone);
            return new JObject
            {
                ["flete"] = Money(flete), ["recoleccion"] = Money(recoleccion), ["entrega_ad"] = Money(entrega),
                ["maniobras_ocurre"] = "0.00", ["seguro"] = "0.00", ["cpac"] = "0.00", ["otros"] = "0.00",
                ["t_importe"] = Money(importe), ["iva"] = Money(iva), ["iva_r_cliente"] = Money(ret),
                ["total"] = Money(importe + iva - ret), ["tarifa_unica"] = "N", ["error"] = "0", ["descripcion_error"] = "",
                ["t_peso"] = Money(kg * bultos), ["dias_transito"] = days.ToString(), ["dias_entrega_ead"] = (days + 1).ToString(),
                ["sucursal_entrega"] = "SUC " + to.Substring(0, 2),
            };
        }

        Reply Quote(Req q)
        {
            var answer = Price(q.Json(), out var error);
            return answer == null ? Error(error) : Reply.Json(answer);
        }

        Reply NewShipment(Req q)
        {
            var b = q.Json();
            var answer = Price(b, out var error);
            if (answer == null) return Error(error);
            if (!(b["detalleCCP"] is JArray ccp) || ccp.Count == 0) return Error("El detalle de la carta porte (detalleCCP) es requerido");
            if (string.IsNullOrWhiteSpace((string)b["aDestinatario"]?["nombre"]) || string.IsNullOrWhiteSpace((string)b["aRemitente"]?["nombre"]))
                return Error("Remitente y destinatario son requeridos");

            var s = Store.AddShipment(new Shipment
            {
                Carrier = Carrier, Tracking = "TG" + Store.NewDigits(10), Service = (string)b["clase_bultos_1"],
                FromZip = (string)b["cp_origen"], ToZip = (string)b["cp_destino"], WeightKg = Pricing.Num(answer["t_peso"]),
                Sender = (string)b["aRemitente"]["nombre"], Recipient = (string)b["aDestinatario"]["nombre"], Reference = (string)b["referencia"],
            });
            var li = LabelInfo.Of(s);
            li.Lines.Add("Bultos: " + Math.Max(1, (int)Pricing.Num(b["no_bultos_1"])) + " " + b["clase_bultos_1"]);
            s.LabelPdf = Labels.Pdf(li);
            answer["status_guardar"] = "OK";
            answer["message_guardar"] = "Guia documentada";
            answer["numero_rastreo"] = s.Tracking;
            answer["etiqueta"] = new JArray(Convert.ToBase64String(s.LabelPdf));
            answer["orden"] = Store.NewDigits(8);
            return Reply.Json(answer);
        }

        Reply Track(Req q)
        {
            var b = q.Json();
            if (string.IsNullOrWhiteSpace((string)b?["Access_Usr"]) || string.IsNullOrWhiteSpace((string)b?["Access_Pass"])) return Error("Acceso denegado: usuario o contraseña invalidos");
            var s = Store.FindShipment(Carrier, (string)b["numero_rastreo"]);
            if (s == null) return Error("Guia no encontrada: " + b["numero_rastreo"]);
            // Unlike the carrier's real tracking, the status here follows only the time since the
            // guide was documented, one step per Store.StepMinutes up to ENTREGADO, with no actual
            // pickup or delivery behind it.
            var events = Store.Events(s);
            return Reply.Json(new JObject
            {
                ["error"] = "0",
                ["numero_rastreo"] = s.Tracking,
                ["estatus"] = Steps[events.Last().Step],
                ["movimientos"] = new JArray(events.AsEnumerable().Reverse().Select(e => new JObject
                {
                    ["fecha"] = e.When.ToString("yyyy-MM-dd HH:mm:ss"), ["descripcion"] = Steps[e.Step],
                })),
            });
        }
    }
}
