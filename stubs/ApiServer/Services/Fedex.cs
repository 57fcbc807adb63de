// Stand-in for FedEx (replaces the FedEx REST APIs — OAuth token, rate quotes, ship, track — and the
// in-house FedEx proxy that ModelFedex's _getFedexRate/_createFedexLabel/_getFedexShippingStatus
// post flat JSON to) for MerchantUltimate ModelFedex.vb (GetFedexRateByZip, RefreshToken, REST_FEDEX, _get*/_create*),
// ShippmentReturnList.FedexQuoteAndCreateLabel.vb, BitacoraVentas.GridActions.vb,
// SaleOrderDetailForm.LabelActionsAndReturns.vb and the Fedex carrier class.
//
// Settings that point here (m_configuration name -> value):
//   TOKEN-URL-FEDEX                 -> http://127.0.0.1:8089/fedex/oauth/token
//   client_id_fedex                 -> any text   (App.config ClientSecret: any text; AccountNumber: any text)
//   TOKEN-REFRESH-FEDEX             -> any text to start with; only a token this server issued is
//                                      accepted, any other gets 401 and RefreshToken runs.
//   ENDPOINT_FEDEX_TRACKING         -> http://127.0.0.1:8089/fedex/track/v1/trackingnumbers
//   ENDPOINT_FEDEX_RATES (GetFedexRateByZip, ModelFedex.vb)
//                                   -> http://127.0.0.1:8089/fedex/rate/v1/rates/quotes
//   (Fedex carrier, ship API)        -> http://127.0.0.1:8089/fedex/ship/v1/shipments
//   ENDPOINT_FEDEXRATESERVICE       -> http://127.0.0.1:8089/fedex/proxy/rate
//   ENDPOINT_FEDEXCREATELABEL       -> http://127.0.0.1:8089/fedex/proxy/createlabel
//   ENDPOINT_FEDEXURLLABEL          -> http://127.0.0.1:8089/fedex/proxy/labels/   (+ the "url" the label call returns)
//   ENDPOINT_FEDEXGETSHIPPINGSTATUS -> http://127.0.0.1:8089/fedex/proxy/status
// Services: FEDEX_EXPRESS_SAVER, STANDARD_OVERNIGHT (≤ 68 kg, sides ≤ 120 cm), FEDEX_2_DAY_FREIGHT (≤ 1000 kg, sides ≤ 300 cm).
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using Newtonsoft.Json.Linq;

namespace ApiServer.Services
{
    /// <summary>
    /// Imitates the FedEx OAuth, rate, ship and track REST endpoints, plus a flat-JSON proxy, from
    /// a fixed three-service table. Shipments are kept in Store, and the tokens that Store issues
    /// gate the REST calls. Real FedEx prices, validates and tracks from its own network and
    /// accounts, and this stub does none of that.
    /// </summary>
    public sealed class Fedex : IService
    {
        const string Carrier = "FEDEX";
        const string DimensionError = "Las dimensiones ingresadas superan la dimensión máxima para este servicio. Consulte la Guía de servicios de FedEx.";

        static readonly (Tariff t, string name, double maxKg, double maxSide)[] Services =
        {
            (new Tariff("FEDEX_EXPRESS_SAVER", "FedEx Express Saver", 150, 17, 3), "FedEx Express Saver", 68, 120),
            (new Tariff("STANDARD_OVERNIGHT", "FedEx Standard Overnight", 220, 25, 1), "FedEx Standard Overnight", 68, 120),
            (new Tariff("FEDEX_2_DAY_FREIGHT", "FedEx 2Day Freight", 420, 14, 2), "FedEx 2Day Freight", 1000, 300),
        };

        static readonly (string type, string text)[] Steps =
        {
            ("OC", "Información de envío enviada a FedEx"), ("PU", "Recolectado"), ("IT", "En tránsito"),
            ("OD", "En camión para entrega"), ("DL", "Entregado"),
        };

        public void Register(Router r)
        {
            r.Post("/fedex/oauth/token", Token);
            r.Post("/fedex/rate/v1/rates/quotes", Rates);
            r.Post("/fedex/ship/v1/shipments", Ship);
            r.Post("/fedex/track/v1/trackingnumbers", Track);
            r.Post("/fedex/proxy/rate", ProxyRate);
            r.Post("/fedex/proxy/createlabel", ProxyCreateLabel);
            r.Get("/fedex/proxy/labels/{file}", ProxyLabelFile);
            r.Post("/fedex/proxy/status", ProxyStatus);
        }

        static Reply Errors(int status, string code, string message) =>
            Reply.Json(new JObject
            {
                ["transactionId"] = Guid.NewGuid().ToString(),
                ["errors"] = new JArray(new JObject { ["code"] = code, ["message"] = message }),
            }, status);

        static bool Authorized(Req q) => Store.TokenValid(Carrier, q.Bearer());

        static Reply NotAuthorized() => Errors(401, "NOT.AUTHORIZED.ERROR", "Access token expired. Please modify your request and try again.");

        /// <summary>The service's limit check; null when the package fits.</summary>
        static string Fits((Tariff t, string name, double maxKg, double maxSide) s, double kg, double l, double w, double h) =>
            kg > s.maxKg || l > s.maxSide || w > s.maxSide || h > s.maxSide ? DimensionError : null;

        Reply Token(Req q)
        {
            var f = q.Form();
            // Any non-blank client_id and client_secret get a token here, whereas FedEx issues
            // tokens only for the credentials of a registered project.
            if (f["grant_type"] != "client_credentials" || string.IsNullOrWhiteSpace(f["client_id"]) || string.IsNullOrWhiteSpace(f["client_secret"]))
                return Errors(401, "NOT.AUTHORIZED.ERROR", "The given client credentials were not valid. Please modify your request and try again.");
            return Reply.Json(new JObject { ["access_token"] = Store.IssueToken(Carrier), ["token_type"] = "bearer", ["expires_in"] = 3599, ["scope"] = "CXS" });
        }

        Reply Rates(Req q)
        {
            if (!Authorized(q)) return NotAuthorized();
            var b = q.Json();
            // Any non-blank account number is accepted, and it is never matched to the client
            // credentials as FedEx does.
            if (string.IsNullOrWhiteSpace((string)b?["accountNumber"]?["value"])) return Errors(400, "ACCOUNTNUMBER.REQUIRED", "Account number is required.");
            var rs = b["requestedShipment"];
            var from = (string)rs?["shipper"]?["address"]?["postalCode"];
            var to = (string)rs?["recipient"]?["address"]?["postalCode"] ?? (string)rs?["recipients"]?[0]?["address"]?["postalCode"];
            if (!Pricing.ValidZip(from) || !Pricing.ValidZip(to)) return Errors(400, "POSTALCODE.INVALID", "El código postal no es válido.");
            var items = (rs["requestedPackageLineItems"] as JArray ?? new JArray()).ToList();
            if (items.Count == 0) return Errors(400, "PACKAGE.REQUIRED", "At least one package is required.");
            var wanted = (string)rs["serviceType"];
            var services = Services.Where(s => string.IsNullOrEmpty(wanted) || s.t.Code == wanted).ToList();
            if (services.Count == 0) return Errors(400, "SERVICETYPE.INVALID", "Invalid service type " + wanted);
            // Rates come from Pricing's zone-and-weight formula with the fixed Tariffs in MXN, not
            // from FedEx's published or account-negotiated rates.
            var zone = Pricing.Zone(from, to);

            var details = new JArray();
            string lastError = null;
            foreach (var s in services)
            {
                double total = 0;
                foreach (var it in items)
                {
                    double kg = Pricing.Num(it["weight"]?["value"]), l = Pricing.Num(it["dimensions"]?["length"]),
                        w = Pricing.Num(it["dimensions"]?["width"]), h = Pricing.Num(it["dimensions"]?["height"]);
                    lastError = Fits(s, kg, l, w, h) ?? lastError;
                    var count = Math.Max(1, (int)Pricing.Num(it["groupPackageCount"]));
                    total += count * Pricing.Price(s.t, Pricing.Billable(kg, l, w, h), zone);
                }
                if (items.Any(it => Fits(s, Pricing.Num(it["weight"]?["value"]), Pricing.Num(it["dimensions"]?["length"]),
                        Pricing.Num(it["dimensions"]?["width"]), Pricing.Num(it["dimensions"]?["height"])) != null)) continue;
                var net = Pricing.WithIva(total);
                details.Add(new JObject
                {
                    ["serviceType"] = s.t.Code,
                    ["serviceName"] = s.name,
                    ["packagingType"] = (string)rs["packagingType"] ?? "YOUR_PACKAGING",
                    ["ratedShipmentDetails"] = new JArray(new JObject
                    {
                        ["rateType"] = "ACCOUNT", ["ratedWeightMethod"] = "ACTUAL",
                        ["totalDiscounts"] = 0, ["totalBaseCharge"] = Math.Round(total, 2),
                        ["totalNetCharge"] = net, ["totalNetFedExCharge"] = net, ["currency"] = "MXN",
                    }),
                    ["operationalDetail"] = new JObject { ["transitTime"] = Pricing.Days(s.t, zone) + "_DAYS", ["deliveryDay"] = DateTime.Today.AddDays(Pricing.Days(s.t, zone)).DayOfWeek.ToString().ToUpperInvariant() },
                    ["signatureOptionType"] = "SERVICE_DEFAULT",
                });
            }
            if (details.Count == 0) return Errors(400, "RATE.PACKAGE.DIMENSION.EXCEEDED", lastError ?? DimensionError);
            return Reply.Json(new JObject
            {
                ["transactionId"] = Guid.NewGuid().ToString(),
                ["output"] = new JObject { ["rateReplyDetails"] = details, ["quoteDate"] = DateTime.Today.ToString("yyyy-MM-dd"), ["encoded"] = false },
            });
        }

        Reply Ship(Req q)
        {
            if (!Authorized(q)) return NotAuthorized();
            var b = q.Json();
            if (string.IsNullOrWhiteSpace((string)b?["accountNumber"]?["value"])) return Errors(400, "ACCOUNTNUMBER.REQUIRED", "Account number is required.");
            var rs = b["requestedShipment"];
            var shipper = rs?["shipper"];
            var recipient = rs?["recipients"]?[0];
            var from = (string)shipper?["address"]?["postalCode"];
            var to = (string)recipient?["address"]?["postalCode"];
            if (!Pricing.ValidZip(from) || !Pricing.ValidZip(to)) return Errors(400, "POSTALCODE.INVALID", "El código postal no es válido.");
            // Only the three codes in Services are known here, while FedEx accepts many more
            // service types, depending on the route.
            var s = Services.FirstOrDefault(x => x.t.Code == (string)rs["serviceType"]);
            if (s.t == null) return Errors(400, "SERVICETYPE.INVALID", "Invalid service type " + rs["serviceType"]);
            var items = (rs["requestedPackageLineItems"] as JArray ?? new JArray()).ToList();
            if (items.Count == 0) return Errors(400, "PACKAGE.REQUIRED", "At least one package is required.");
            foreach (var it in items)
            {
                var err = Fits(s, Pricing.Num(it["weight"]?["value"]), Pricing.Num(it["dimensions"]?["length"]),
                    Pricing.Num(it["dimensions"]?["width"]), Pricing.Num(it["dimensions"]?["height"]));
                if (err != null) return Errors(400, "PACKAGE.DIMENSION.EXCEEDED", err);
                if (Pricing.Num(it["weight"]?["value"]) <= 0) return Errors(400, "PACKAGE.WEIGHT.REQUIRED", "Package weight is required.");
            }
            var zpl = ((string)rs["labelSpecification"]?["imageType"] ?? "PDF").StartsWith("ZPL", StringComparison.OrdinalIgnoreCase);
            var zone = Pricing.Zone(from, to);
            // Tracking numbers are random digits from Store.NewDigits, not numbers assigned from
            // FedEx's ranges.
            var master = Store.NewDigits(12);
            var pieces = new JArray();
            for (int i = 0; i < items.Count; i++)
            {
                var it = items[i];
                var sh = Store.AddShipment(new Shipment
                {
                    Carrier = Carrier, Tracking = i == 0 ? master : Store.NewDigits(12), Service = s.t.Code, FromZip = from, ToZip = to,
                    WeightKg = Pricing.Num(it["weight"]?["value"]), Sender = Name(shipper), Recipient = Name(recipient),
                    Reference = (string)it["customerReferences"]?[0]?["value"],
                });
                sh.Extra["master"] = master;
                var li = LabelInfo.Of(sh);
                li.Lines.Add($"Pieza {i + 1}/{items.Count}");
                var doc = zpl ? Convert.ToBase64String(Encoding.UTF8.GetBytes(Labels.Zpl(li))) : Convert.ToBase64String(Labels.Pdf(li));
                var net = Pricing.WithIva(Pricing.Price(s.t, Pricing.Billable(sh.WeightKg, Pricing.Num(it["dimensions"]?["length"]),
                    Pricing.Num(it["dimensions"]?["width"]), Pricing.Num(it["dimensions"]?["height"])), zone));
                pieces.Add(new JObject
                {
                    ["masterTrackingNumber"] = master,
                    ["packageSequenceNumber"] = i + 1,
                    ["trackingNumber"] = sh.Tracking,
                    ["netChargeAmount"] = net,
                    ["netRateAmount"] = net,
                    ["baseRateAmount"] = net,
                    ["currency"] = "MXN",
                    ["packageDocuments"] = new JArray(new JObject
                    {
                        ["contentType"] = "LABEL", ["copiesToPrint"] = 1, ["encodedLabel"] = doc, ["docType"] = zpl ? "ZPLII" : "PDF",
                    }),
                    ["customerReferences"] = it["customerReferences"]?.DeepClone() ?? new JArray(),
                });
            }
            return Reply.Json(new JObject
            {
                ["transactionId"] = Guid.NewGuid().ToString(),
                ["output"] = new JObject
                {
                    ["transactionShipments"] = new JArray(new JObject
                    {
                        ["masterTrackingNumber"] = master,
                        ["serviceType"] = s.t.Code,
                        ["shipDatestamp"] = DateTime.Today.ToString("yyyy-MM-dd"),
                        ["serviceName"] = s.name,
                        ["serviceCategory"] = "EXPRESS",
                        ["pieceResponses"] = pieces,
                        ["completedShipmentDetail"] = new JObject
                        {
                            ["usDomestic"] = false,
                            ["carrierCode"] = "FDXE",
                            ["masterTrackingId"] = new JObject { ["trackingIdType"] = "FEDEX", ["formId"] = "0201", ["trackingNumber"] = master },
                            ["packagingDescription"] = "Customer Packaging",
                        },
                    }),
                },
            });
        }

        static string Name(JToken party) =>
            (string)party?["contact"]?["companyName"] ?? (string)party?["contact"]?["personName"] ?? "";

        static JObject TrackResult(Shipment s)
        {
            var events = Store.Events(s);
            var latest = events.Last();
            return new JObject
            {
                ["trackingNumberInfo"] = new JObject { ["trackingNumber"] = s.Tracking, ["carrierCode"] = "FDXE" },
                ["shipperInformation"] = new JObject { ["address"] = new JObject { ["postalCode"] = s.FromZip, ["countryCode"] = "MX" } },
                ["recipientInformation"] = new JObject { ["address"] = new JObject { ["postalCode"] = s.ToZip, ["countryCode"] = "MX" } },
                ["latestStatusDetail"] = new JObject { ["code"] = Steps[latest.Step].type, ["description"] = Steps[latest.Step].text },
                ["serviceDetail"] = new JObject { ["type"] = s.Service },
                // Newest first, as FedEx lists them.
                ["scanEvents"] = new JArray(events.AsEnumerable().Reverse().Select(e => new JObject
                {
                    ["date"] = new DateTimeOffset(e.When).ToString("yyyy-MM-ddTHH:mm:sszzz"),
                    ["eventType"] = Steps[e.Step].type,
                    ["eventDescription"] = Steps[e.Step].text,
                    ["scanLocation"] = new JObject { ["postalCode"] = e.Step < 3 ? s.FromZip : s.ToZip, ["countryCode"] = "MX" },
                })),
            };
        }

        Reply Track(Req q)
        {
            if (!Authorized(q)) return NotAuthorized();
            var infos = q.Json()?["trackingInfo"] as JArray;
            if (infos == null || infos.Count == 0) return Errors(400, "TRACKING.TRACKINGNUMBER.EMPTY", "Please provide tracking number.");
            var results = new JArray();
            foreach (var info in infos)
            {
                var number = (string)info["trackingNumberInfo"]?["trackingNumber"];
                // Only shipments this stub created through Ship or ProxyCreateLabel are found,
                // while FedEx tracks any of its tracking numbers.
                var s = Store.FindShipment(Carrier, number);
                results.Add(new JObject
                {
                    ["trackingNumber"] = number,
                    ["trackResults"] = new JArray(s != null ? TrackResult(s) : new JObject
                    {
                        ["trackingNumberInfo"] = new JObject { ["trackingNumber"] = number },
                        ["error"] = new JObject { ["code"] = "TRACKING.TRACKINGNUMBER.NOTFOUND", ["message"] = "Tracking number cannot be found. Please correct the tracking number and try again." },
                    }),
                });
            }
            return Reply.Json(new JObject
            {
                ["transactionId"] = Guid.NewGuid().ToString(),
                ["output"] = new JObject { ["completeTrackResults"] = results },
            });
        }

        // ---- in-house proxy (flat JSON, answers {"error":"0|1","msg":…}) ------------------------

        static Reply Proxy(string error, string msg, JObject more = null)
        {
            var o = new JObject { ["error"] = error, ["msg"] = msg };
            if (more != null) o.Merge(more);
            return Reply.Json(o);
        }

        Reply ProxyRate(Req q)
        {
            var b = q.Json();
            if (b == null) return Proxy("1", "Solicitud invalida");
            var from = (string)b["from_postalcode"];
            var to = (string)b["to_postalcode"];
            if (!Pricing.ValidZip(from) || !Pricing.ValidZip(to)) return Proxy("1", "Codigo postal invalido");
            double kg = Pricing.Num(b["weight"]), l = Pricing.Num(b["length"]), w = Pricing.Num(b["width"]), h = Pricing.Num(b["height"]);
            if (kg <= 0 || l <= 0 || w <= 0 || h <= 0) return Proxy("1", "Peso y dimensiones requeridos");
            var s = Services.FirstOrDefault(x => x.t.Code == (string)b["service_type"]);
            if (s.t == null) return Proxy("1", "Servicio invalido: " + b["service_type"]);
            var err = Fits(s, kg, l, w, h);
            if (err != null) return Proxy("1", err);
            var zone = Pricing.Zone(from, to);
            var amount = Pricing.WithIva(Pricing.Price(s.t, Pricing.Billable(kg, l, w, h), zone));
            return Proxy("0", "OK", new JObject { ["amount"] = amount.ToString("0.00", System.Globalization.CultureInfo.InvariantCulture), ["service_type"] = s.t.Code, ["days"] = Pricing.Days(s.t, zone) });
        }

        Reply ProxyCreateLabel(Req q)
        {
            var b = q.Json();
            if (b == null) return Proxy("1", "Solicitud invalida");
            var from = (string)b["shipper_zipcode"];
            var to = (string)b["shipping_zipcode"];
            if (!Pricing.ValidZip(from) || !Pricing.ValidZip(to)) return Proxy("1", "Codigo postal invalido");
            double kg = Pricing.Num(b["weight"]), l = Pricing.Num(b["length"]), w = Pricing.Num(b["width"]), h = Pricing.Num(b["height"]);
            if (kg <= 0 || l <= 0 || w <= 0 || h <= 0) return Proxy("1", "Peso y dimensiones requeridos");
            var s = Services[0];
            var err = Fits(s, kg, l, w, h);
            if (err != null) return Proxy("1", err);
            var sh = Store.AddShipment(new Shipment
            {
                Carrier = Carrier, Tracking = Store.NewDigits(12), Service = s.t.Code, FromZip = from, ToZip = to, WeightKg = kg,
                Sender = (string)b["shipper_name"], Recipient = (string)b["shipping_company"] ?? (string)b["shipping_recipient"],
                Reference = (string)b["reference_order_number"],
            });
            sh.LabelPdf = Labels.Pdf(LabelInfo.Of(sh));
            return Proxy("0", "OK", new JObject { ["tracking_number"] = sh.Tracking, ["url"] = sh.Tracking + ".pdf" });
        }

        Reply ProxyLabelFile(Req q)
        {
            var s = Store.FindShipment(Carrier, q.Route["file"].Replace(".pdf", ""));
            if (s == null) return Reply.NotFound("Etiqueta no encontrada");
            return Reply.Pdf(s.LabelPdf ?? Labels.Pdf(LabelInfo.Of(s)));
        }

        Reply ProxyStatus(Req q)
        {
            var s = Store.FindShipment(Carrier, (string)q.Json()?["tracking_number"]);
            if (s == null) return Proxy("1", "Guia no encontrada");
            var latest = Store.Events(s).Last();
            return Proxy("0", Steps[latest.Step].text, new JObject { ["code"] = Steps[latest.Step].type, ["date"] = latest.When.ToString("s") });
        }
    }
}
