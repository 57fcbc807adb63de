// Stand-in for the Estafeta SOAP web services (replaces EstafetaLabel createLabel, the
// FrecuenciaCotizador rate service and the ExecuteQuery tracking service) for MerchantUltimate ModelEstafeta.vb
// (_createEstafetaLabel, _getEstafetaRate, _getEstafetaTracking) and BitacoraVentas.GridActions.vb.
//
// Settings that point here (m_configuration name -> value):
//   ENDPOINT_ESTAFETACREATELABEL     -> http://127.0.0.1:8089/estafeta/label
//   ENDPOINT_ESTAFETARATESERVICE     -> http://127.0.0.1:8089/estafeta/cotizador
//   ENDPOINT_ESTAFETACONSULTAENVIOS  -> http://127.0.0.1:8089/estafeta/tracking
// Services (serviceTypeId): 70 Terrestre, 60 Dia Siguiente, 50 Dos Dias. Login/password/suscriber: any non-empty text.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security;
using System.Text;
using System.Xml;

namespace ApiServer.Services
{
    /// <summary>
    /// Answers createLabel, FrecuenciaCotizador and ExecuteQuery SOAP posts by building the
    /// envelopes as strings, pricing from the three fixed entries in Tariffs and keeping shipments
    /// in Store. Estafeta's service works from the customer's account, so this stub neither checks
    /// accounts nor quotes contracted rates.
    /// </summary>
    public sealed class Estafeta : IService
    {
        const string Carrier = "ESTAFETA";

        static readonly Dictionary<string, Tariff> Tariffs = new Dictionary<string, Tariff>
        {
            ["70"] = new Tariff("70", "Terrestre", 98, 10, 4),
            ["60"] = new Tariff("60", "Dia Siguiente", 145, 17, 1),
            ["50"] = new Tariff("50", "Dos Dias", 120, 13, 2),
        };

        static readonly string[] Steps = { "DOCUMENTADO", "RECOLECTADO", "EN_TRANSITO", "EN_REPARTO", "ENTREGADO" };
        static readonly string[] StepsEng = { "DOCUMENTED", "PICKED_UP", "IN_TRANSIT", "OUT_FOR_DELIVERY", "DELIVERED" };

        public void Register(Router r)
        {
            r.Post("/estafeta/label", Label);
            r.Post("/estafeta/cotizador", Rate);
            r.Post("/estafeta/tracking", Track);
        }

        static XmlDocument Load(Req q)
        {
            var doc = new XmlDocument();
            doc.LoadXml(q.Body);
            return doc;
        }

        static XmlNode Node(XmlNode scope, string name) => scope?.SelectSingleNode(".//*[local-name()='" + name + "']");
        static string Text(XmlNode scope, string name) => Node(scope, name)?.InnerText?.Trim();

        static string Soap(string body) =>
            "<?xml version=\"1.0\" encoding=\"utf-8\"?><soapenv:Envelope xmlns:soapenv=\"http://schemas.xmlsoap.org/soap/envelope/\" " +
            "xmlns:xsi=\"http://www.w3.org/2001/XMLSchema-instance\" xmlns:xsd=\"http://www.w3.org/2001/XMLSchema\"><soapenv:Body>" +
            body + "</soapenv:Body></soapenv:Envelope>";

        static Reply Fault(string message) =>
            Reply.Xml(Soap("<soapenv:Fault><faultcode>soapenv:Client</faultcode><faultstring>" + SecurityElement.Escape(message) +
                           "</faultstring></soapenv:Fault>"), 500);

        static string E(string s) => SecurityElement.Escape(s ?? "");

        // ---- createLabel ---------------------------------------------------------------------------

        Reply Label(Req q)
        {
            XmlDocument doc;
            try { doc = Load(q); } catch (XmlException ex) { return Fault("Malformed request: " + ex.Message); }
            if (Node(doc, "createLabel") == null) return Fault("Unknown operation");
            // Any non-empty value passes for each of the four credentials here, unlike Estafeta,
            // which rejects credentials that do not belong to a registered customer.
            if (new[] { "login", "password", "suscriberId", "customerNumber" }.Any(n => string.IsNullOrEmpty(Text(doc, n))))
                return LabelResult("1", "Credenciales incompletas", null, new List<(string, string, string)>());

            var descriptions = doc.SelectNodes("//*[local-name()='labelDescriptionList']").Cast<XmlNode>()
                .Where(n => Node(n, "destinationInfo") != null).ToList();
            if (descriptions.Count == 0) return LabelResult("2", "Sin descripcion de guias", null, new List<(string, string, string)>());

            var results = new List<(string code, string waybill, string message)>();
            var labels = new List<LabelInfo>();
            foreach (var d in descriptions)
            {
                var from = Text(Node(d, "originInfo"), "zipCode");
                var to = Text(Node(d, "destinationInfo"), "zipCode");
                var weight = Pricing.Num(Text(d, "weight"));
                var service = Text(d, "serviceTypeId");
                int.TryParse(Text(d, "numberOfLabels"), out var count);
                if (!Pricing.ValidZip(from) || !Pricing.ValidZip(to)) { results.Add(("10", "", "Codigo postal invalido")); continue; }
                if (weight <= 0 || weight > 70) { results.Add(("11", "", "Peso invalido")); continue; }
                if (!Tariffs.ContainsKey(service ?? "")) { results.Add(("12", "", "Tipo de servicio invalido")); continue; }
                if (count < 1) { results.Add(("13", "", "Numero de guias invalido")); continue; }
                for (int i = 0; i < count; i++)
                {
                    var s = Store.AddShipment(new Shipment
                    {
                        Carrier = Carrier, Tracking = Store.NewDigits(22), Service = Tariffs[service].Name, FromZip = from, ToZip = to,
                        WeightKg = weight, Sender = Text(Node(d, "originInfo"), "corporateName"),
                        Recipient = Text(Node(d, "destinationInfo"), "contactName"), Reference = Text(d, "reference"),
                    });
                    var li = LabelInfo.Of(s);
                    li.Lines.Add("Contenido: " + Text(d, "contentDescription"));
                    li.Lines.Add(Text(d, "aditionalInfo") ?? "");
                    labels.Add(li);
                    results.Add(("0", s.Tracking, "Guia generada"));
                }
            }
            var ok = results.All(x => x.code == "0");
            var pdf = labels.Count > 0 ? Convert.ToBase64String(Labels.Pdf(labels)) : null;
            return LabelResult(ok ? "0" : results.First(x => x.code != "0").code,
                ok ? "Proceso exitoso" : results.First(x => x.code != "0").message, pdf, results);
        }

        static Reply LabelResult(string code, string description, string pdf, List<(string code, string waybill, string message)> results)
        {
            var sb = new StringBuilder();
            sb.Append("<ns1:createLabelResponse xmlns:ns1=\"http://estafetalabel.webservices.estafeta.com\"><createLabelReturn>");
            sb.Append("<globalResult><resultCode>").Append(code).Append("</resultCode><resultDescription>").Append(E(description))
              .Append("</resultDescription></globalResult>");
            if (pdf != null) sb.Append("<labelPDF>").Append(pdf).Append("</labelPDF>");
            sb.Append("<labelResultList>");
            foreach (var r in results)
                sb.Append("<labelResult><resultCode>").Append(r.code).Append("</resultCode><resultDescription>").Append(E(r.waybill))
                  .Append("</resultDescription><resultSpanishDescription>").Append(E(r.message)).Append("</resultSpanishDescription></labelResult>");
            sb.Append("</labelResultList></createLabelReturn></ns1:createLabelResponse>");
            return Reply.Xml(Soap(sb.ToString()));
        }

        // ---- FrecuenciaCotizador --------------------------------------------------------------------

        Reply Rate(Req q)
        {
            XmlDocument doc;
            try { doc = Load(q); } catch (XmlException ex) { return Fault("Malformed request: " + ex.Message); }
            if (Node(doc, "FrecuenciaCotizador") == null) return Fault("Unknown operation");
            var from = Text(Node(doc, "datosOrigen"), "string");
            var to = Text(Node(doc, "datosDestino"), "string");
            double l = Pricing.Num(Text(doc, "Largo")), w = Pricing.Num(Text(doc, "Ancho")), h = Pricing.Num(Text(doc, "Alto")), kg = Pricing.Num(Text(doc, "Peso"));
            var sb = new StringBuilder("<FrecuenciaCotizadorResponse xmlns=\"http://www.estafeta.com/\"><FrecuenciaCotizadorResult><Respuesta>");
            // Any non-empty usuario and contra are accepted, whereas Estafeta's rate service
            // checks them against a real account.
            if (string.IsNullOrEmpty(Text(doc, "usuario")) || string.IsNullOrEmpty(Text(doc, "contra")))
                sb.Append("<Error>001</Error><MensajeError>Usuario o contraseña invalidos</MensajeError>");
            else if (!Pricing.ValidZip(from) || !Pricing.ValidZip(to))
                sb.Append("<Error>010</Error><MensajeError>Codigo postal invalido</MensajeError>");
            else if (kg <= 0 || l <= 0 || w <= 0 || h <= 0)
                sb.Append("<Error>011</Error><MensajeError>Peso y dimensiones requeridos</MensajeError>");
            else
            {
                // Prices and delivery days come from the Pricing formulas and the fixed Tariffs
                // table, not from Estafeta's coverage and rates for the two postal codes.
                var zone = Pricing.Zone(from, to);
                var billable = Pricing.Billable(kg, l, w, h);
                sb.Append("<Error>000</Error><MensajeError></MensajeError><Origen>").Append(from).Append("</Origen><Destino>").Append(to).Append("</Destino>");
                foreach (var t in Tariffs.Values)
                {
                    var net = Pricing.Price(t, billable, zone);
                    sb.Append("<TipoServicio><DescripcionServicio>").Append(t.Name).Append("</DescripcionServicio><TipoEnvio>PAQUETE</TipoEnvio>")
                      .Append("<Peso>").Append(billable).Append("</Peso><Tarifa>").Append(net).Append("</Tarifa><CostoTotal>")
                      .Append(Pricing.WithIva(net)).Append("</CostoTotal><DiasEntrega>").Append(Pricing.Days(t, zone)).Append("</DiasEntrega></TipoServicio>");
                }
            }
            sb.Append("</Respuesta></FrecuenciaCotizadorResult></FrecuenciaCotizadorResponse>");
            return Reply.Xml(Soap(sb.ToString()));
        }

        // ---- ExecuteQuery (tracking) -----------------------------------------------------------------

        Reply Track(Req q)
        {
            XmlDocument doc;
            try { doc = Load(q); } catch (XmlException ex) { return Fault("Malformed request: " + ex.Message); }
            if (Node(doc, "ExecuteQuery") == null) return Fault("Unknown operation");
            var sb = new StringBuilder("<ExecuteQueryResponse xmlns=\"http://www.estafeta.com/\"><ExecuteQueryResult>");
            var waybill = Text(Node(doc, "waybillRange"), "initialWaybill");
            // Only waybills that this stub's createLabel has put into Store can be found, while
            // Estafeta tracks any waybill it issued.
            var s = Store.FindShipment(Carrier, waybill);
            // Any non-empty login and password are accepted, unlike Estafeta's tracking service,
            // which validates them.
            if (string.IsNullOrEmpty(Text(doc, "login")) || string.IsNullOrEmpty(Text(doc, "password")))
                sb.Append("<errorCode>1</errorCode><errorDescription>Usuario o contraseña invalidos</errorDescription>");
            else if (s == null)
                sb.Append("<errorCode>2</errorCode><errorDescription>No se encontro informacion de la guia ").Append(E(waybill)).Append("</errorDescription>");
            else
            {
                var events = Store.Events(s);
                var last = events.Last();
                sb.Append("<errorCode>0</errorCode><errorDescription>OK</errorDescription><trackingData><TrackingData>")
                  .Append("<waybill>").Append(s.Tracking).Append("</waybill><shortWaybillId>").Append(s.Tracking.Substring(12)).Append("</shortWaybillId>")
                  .Append("<serviceId>").Append(E(s.Service)).Append("</serviceId><statusSPA>").Append(Steps[last.Step]).Append("</statusSPA>")
                  .Append("<statusENG>").Append(StepsEng[last.Step]).Append("</statusENG><pickupData><originZipCode>").Append(s.FromZip)
                  .Append("</originZipCode></pickupData><deliveryData><destinationZipCode>").Append(s.ToZip).Append("</destinationZipCode>")
                  .Append(last.Step == 4 ? "<deliveryDateTime>" + last.When.ToString("s") + "</deliveryDateTime><receiverName>" + E(s.Recipient) + "</receiverName>" : "")
                  .Append("</deliveryData><history>");
                foreach (var e in events)
                    sb.Append("<History><eventDateTime>").Append(e.When.ToString("s")).Append("</eventDateTime><eventDescriptionSPA>")
                      .Append(Steps[e.Step]).Append("</eventDescriptionSPA><eventPlaceName>CP ").Append(e.Step < 3 ? s.FromZip : s.ToZip)
                      .Append("</eventPlaceName></History>");
                sb.Append("</history></TrackingData></trackingData>");
            }
            sb.Append("</ExecuteQueryResult></ExecuteQueryResponse>");
            return Reply.Xml(Soap(sb.ToString()));
        }
    }
}
