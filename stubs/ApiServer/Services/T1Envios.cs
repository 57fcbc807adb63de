// Stand-in for the T1 Envios multi-carrier API (replaces T1's token, quote, shipment and tracking
// services) for MerchantUltimate T1Envios.vb (RefreshToken, QuoteList, CreateLabel, StatusT1).
//
// Settings that point here (m_configuration name -> value; T1Envios.Login maps them to its titles):
//   ENDPOINT_T1ENVIOS_REFRESH_TOKEN -> http://127.0.0.1:8089/t1envios/api/token
//   ENDPOINT_T1ENVIOS_QUOTE         -> http://127.0.0.1:8089/t1envios/api/quote
//   ENDPOINT_T1ENVIOS_NEW_SHIPMENT  -> http://127.0.0.1:8089/t1envios/api/shipments/#tokenCotizacion
//   RASTREO_T1ENVIOS                -> http://127.0.0.1:8089/t1envios/api/rastreo/@guia
//   USERNAME_T1ENVIOS, PASSWORD_T1ENVIOS, CLIENT_SECRET_T1ENVIOS, COMERCIO_ID -> any non-empty text
//   TOKEN_T1ENVIOS -> any text to start with; only a token this server issued is accepted, any
//                     other gets 401 and the client refreshes it.
// Carriers offered (delivery_type.title for id_provider 48 = clave + " T1"): FEDEX T1, ESTAFETA T1, DHL T1;
// services STANDARD and EXPRESS. Each quote's token is good for one shipment.
using System;
using System.Collections.Generic;
using System.Linq;
using Newtonsoft.Json.Linq;

namespace ApiServer.Services
{
    public sealed class T1Envios : IService
    {
        const string Service = "T1ENVIOS";

        /// <summary>
        /// Costs, services and guide lengths come from this fixed table, not from the carriers'
        /// real rates, so the same zips and parcel always give the same quotation.
        /// </summary>
        static readonly (string clave, int digits, Tariff[] tariffs)[] Carriers =
        {
            ("FEDEX", 12, new[] { new Tariff("STANDARD", "FEDEX_GROUND", 105, 11, 3), new Tariff("EXPRESS", "FEDEX_EXPRESS_SAVER", 150, 17, 1) }),
            ("ESTAFETA", 22, new[] { new Tariff("STANDARD", "TERRESTRE", 98, 10, 4), new Tariff("EXPRESS", "DIA_SIGUIENTE", 140, 16, 1) }),
            ("DHL", 10, new[] { new Tariff("EXPRESS", "EXPRESS_DOMESTIC", 170, 19, 1) }),
        };

        static readonly string[] Steps = { "CREADO", "RECOLECTADO", "EN_TRANSITO", "EN_REPARTO", "ENTREGADO" };

        static readonly object Gate = new object();
        static readonly Dictionary<string, JObject> Quotes = new Dictionary<string, JObject>();

        public void Register(Router r)
        {
            r.Post("/t1envios/api/token", Token);
            r.Post("/t1envios/api/quote", Quote);
            r.Post("/t1envios/api/shipments/{token}", NewShipment);
            r.Get("/t1envios/api/rastreo/{guia}", Track);
        }

        static Reply Fail(string message, int status) =>
            Reply.Json(new JObject { ["success"] = false, ["message"] = message }, status);

        Reply Token(Req q)
        {
            var f = q.Form();
            if (f["client_id"] != "t1envios" || f["grant_type"] != "password")
                return Reply.Json(new JObject { ["error"] = "invalid_client", ["error_description"] = "Invalid client or grant type" }, 401);
            // Any non-blank secret, username and password get a token here. An OAuth 2.0 password
            // grant, which this request follows, checks those credentials against the account
            // instead.
            if (new[] { f["client_secret"], f["username"], f["password"] }.Any(string.IsNullOrWhiteSpace))
                return Reply.Json(new JObject { ["error"] = "invalid_grant", ["error_description"] = "Invalid user credentials" }, 401);
            return Reply.Json(new JObject
            {
                ["access_token"] = Store.IssueToken(Service, 300),
                ["expires_in"] = 300,
                ["refresh_expires_in"] = 1800,
                ["refresh_token"] = Store.RandomText(40),
                ["token_type"] = "Bearer",
                ["not-before-policy"] = 0,
                ["session_state"] = Guid.NewGuid().ToString(),
                ["scope"] = "email profile",
            });
        }

        Reply Quote(Req q)
        {
            if (!Store.TokenValid(Service, q.Bearer())) return Fail("Expired token", 401);
            var b = q.Json();
            if (b == null) return Fail("Invalid request", 400);
            var from = (string)b["codigo_postal_origen"];
            var to = (string)b["codigo_postal_destino"];
            if (!Pricing.ValidZip(from) || !Pricing.ValidZip(to)) return Fail("Postal Code does not exist.Please update and try again", 400);
            double kg = Pricing.Num(b["peso"]), l = Pricing.Num(b["largo"]), a = Pricing.Num(b["alto"]), w = Pricing.Num(b["ancho"]);
            if (kg <= 0 || l <= 0 || a <= 0 || w <= 0) return Fail("peso, largo, alto y ancho son requeridos", 400);
            var comercio = (string)b["comercio_id"];
            if (string.IsNullOrWhiteSpace(comercio)) return Fail("comercio_id es requerido", 400);

            var zone = Pricing.Zone(from, to);
            var billable = Pricing.Billable(kg, l, w, a);
            var detail = new JArray();
            int id = 1;
            foreach (var (clave, digits, tariffs) in Carriers)
            {
                var servicios = new JObject();
                foreach (var t in tariffs)
                {
                    var net = Pricing.Price(t, billable, zone);
                    var token = Store.RandomText(24);
                    lock (Gate) Quotes[token] = new JObject
                    {
                        ["clave"] = clave, ["digits"] = digits, ["servicio"] = t.Code, ["from"] = from, ["to"] = to,
                        ["kg"] = kg, ["comercio"] = comercio, ["costo"] = Pricing.WithIva(net),
                    };
                    servicios[t.Code] = new JObject
                    {
                        ["servicio"] = t.Code,
                        ["tipo_servicio"] = t.Name,
                        ["total_paquetes"] = 1,
                        ["costo_mensajeria"] = net,
                        ["costo_total"] = Pricing.WithIva(net),
                        ["fecha_mensajeria_entrega"] = DateTime.Today.AddDays(Pricing.Days(t, zone)).ToString("yyyy-MM-dd"),
                        ["fecha_claro_entrega"] = DateTime.Today.AddDays(Pricing.Days(t, zone) + 1).ToString("yyyy-MM-dd"),
                        ["dias_entrega"] = Pricing.Days(t, zone),
                        ["negociacion_id"] = 0,
                        ["porcentaje_negociacion"] = 0,
                        ["id_configuracion"] = 0,
                        ["costo_negociacion"] = 0,
                        ["porcentaje_seguro"] = "0",
                        ["costo_seguro"] = null,
                        ["valor_paquete"] = null,
                        ["moneda"] = "MXN",
                        ["peso"] = (int)Math.Ceiling(kg),
                        ["peso_volumetrico"] = (int)Math.Ceiling(l * w * a / 5000),
                        ["peso_unidades"] = "KG",
                        ["largo"] = (int)l,
                        ["ancho"] = (int)w,
                        ["alto"] = (int)a,
                        ["costo_zona_extendida"] = 0,
                        ["costo_total_seguro"] = 0,
                        ["token"] = token,
                    };
                }
                detail.Add(new JObject
                {
                    ["id"] = id++,
                    ["clave"] = clave,
                    ["comercio"] = int.TryParse(comercio, out var c) ? c : 0,
                    ["comercio_clave"] = comercio,
                    ["paquete"] = "PAQUETE",
                    ["nivel"] = "NACIONAL",
                    ["seguro"] = null,
                    ["pedido_comercio"] = null,
                    ["envio_internacional"] = false,
                    ["cotizacion"] = new JObject { ["success"] = true, ["servicios"] = servicios },
                });
            }
            return Reply.Json(new JObject { ["success"] = true, ["message"] = "Cotizacion generada", ["detail"] = detail });
        }

        Reply NewShipment(Req q)
        {
            if (!Store.TokenValid(Service, q.Bearer())) return Fail("Expired token", 401);
            JObject quote;
            lock (Gate)
            {
                if (Quotes.TryGetValue(q.Route["token"], out quote)) Quotes.Remove(q.Route["token"]);
            }
            if (quote == null) return Fail("Cotizacion no valida o ya utilizada", 400);
            var b = q.Json();
            if (b == null) return Fail("Invalid request", 400);
            foreach (var field in new[] { "nombre_destino", "calle_destino", "nombre_origen", "calle_origen" })
                if (string.IsNullOrWhiteSpace((string)b[field])) return Fail(field + " es requerido", 422);
            if ((string)b["comercio_id"] != (string)quote["comercio"]) return Fail("comercio_id no corresponde a la cotizacion", 422);

            var clave = (string)quote["clave"];
            var s = Store.AddShipment(new Shipment
            {
                Carrier = clave + " T1", Tracking = Store.NewDigits((int)quote["digits"]), Service = (string)quote["servicio"],
                FromZip = (string)quote["from"], ToZip = (string)quote["to"], WeightKg = (double)quote["kg"],
                Sender = $"{b["nombre_origen"]} {b["apellidos_origen"]}", Recipient = $"{b["nombre_destino"]} {b["apellidos_destino"]}",
                Reference = (string)b["referencias_destino"],
            });
            s.Extra["postal"] = "MEX" + Store.NewDigits(11);
            var li = LabelInfo.Of(s);
            // The postal reference goes in the first lines, where the client's text search finds it.
            li.Service = s.Service + "  Ref. " + s.Extra["postal"];
            li.Lines.Add("Contenido: " + b["contenido"]);
            var pdf = Labels.Pdf(li);
            s.LabelPdf = pdf;
            var order = int.Parse(Store.NewDigits(7));
            return Reply.Json(new JObject
            {
                ["success"] = true,
                ["message"] = "Guia generada",
                ["location"] = Program.BaseUrl + "/t1envios/api/rastreo/" + s.Tracking,
                ["detail"] = new JObject
                {
                    ["num_orden"] = order,
                    ["guia"] = s.Tracking,
                    ["file"] = Convert.ToBase64String(pdf),
                    ["paquetes"] = 1,
                    ["pick_up"] = (bool?)b["generar_recoleccion"] == true ? "REC" + order : null,
                    ["carta_porte"] = false,
                },
            }, 201);
        }

        Reply Track(Req q)
        {
            var guia = q.Route["guia"];
            var s = Store.ShipmentsWhere(x => x.Carrier.EndsWith(" T1") && x.Tracking == guia).FirstOrDefault();
            if (s == null) return Fail("Guia no encontrada", 404);
            return Reply.Json(new JObject
            {
                ["success"] = true,
                ["guia"] = s.Tracking,
                ["paqueteria"] = s.Carrier,
                ["details"] = new JArray(Store.Events(s).Select(e => new JObject
                {
                    ["familia_generica"] = Steps[e.Step],
                    ["descripcion"] = Steps[e.Step].Replace('_', ' '),
                    ["fecha"] = e.When.ToString("yyyy-MM-dd HH:mm:ss"),
                })),
            });
        }
    }
}
