// Stand-in for the Mikels warehouse services (replaces the Mikels REST "Create_Delivery" service
// behind ENPOINT_MIKELS_PROD and the Onest SOAP CREAR_PEDIDO service behind ENDPOINT_ONESTMIKELS)
// for MerchantUltimate ModelDropshippingMikels.vb (_sendMikelsRest, _sendMikels1).
//
// Settings that point here (m_configuration name -> value):
//   ENPOINT_MIKELS_PROD  -> http://127.0.0.1:8089/mikels/api/deliveries
//   MIKELS_KEY-PROD      -> any text (header api-key; a request without it gets 401)
//   ENDPOINT_ONESTMIKELS -> http://127.0.0.1:8089/mikels/onest
// A delivery needs its guide's tracking number (Docto_Anexo3). Deliveries it accepts are kept; GET /mikels/api/deliveries/<Delivery_Id or doctoReferencia> reads one back.
using System;
using System.Linq;
using System.Security;
using System.Xml;
using Newtonsoft.Json.Linq;

namespace ApiServer.Services
{
    public sealed class Mikels : IService
    {
        const string Service = "MIKELS";

        public void Register(Router r)
        {
            r.Post("/mikels/api/deliveries", CreateDelivery);
            r.Get("/mikels/api/deliveries/{id}", Read);
            r.Post("/mikels/onest", CrearPedido);
        }

        static Reply Error(int status, string message) => Reply.Json(new JObject { ["TransactionCode"] = null, ["Status"] = "ERROR", ["Error"] = message }, status);

        Reply CreateDelivery(Req q)
        {
            // Any non-empty api-key is accepted here, unlike the live service, which checks the
            // key itself, so a key that works against this stub can still be refused in
            // production.
            if (string.IsNullOrWhiteSpace(q.Header("api-key"))) return Error(401, "api-key requerido");
            var deliveries = q.Json()?["Create_Delivery"] as JArray;
            if (deliveries == null || deliveries.Count == 0) return Error(400, "Create_Delivery es requerido");
            foreach (var d in deliveries)
            {
                if (string.IsNullOrWhiteSpace((string)d["Delivery_Id"])) return Error(400, "Delivery_Id es requerido");
                if (string.IsNullOrWhiteSpace((string)d["Docto_Anexo3"])) return Error(400, "Docto_Anexo3 (guia) es requerido");
                var lines = d["Detalle_Delivery"] as JArray;
                if (lines == null || lines.Count == 0) return Error(400, "Detalle_Delivery es requerido");
                if (lines.Any(l => string.IsNullOrWhiteSpace((string)l["Item_Id"]) || Pricing.Num(l["Cantidad"]) <= 0))
                    return Error(400, "Partida invalida (Item_Id/Cantidad)");
            }
            var code = "TRX" + Store.NewDigits(10);
            foreach (var d in deliveries)
                Store.UpdateOrder(Service, (string)d["Delivery_Id"], "CREADO", new JObject { ["TransactionCode"] = code, ["request"] = d });
            return Reply.Json(new JObject { ["TransactionCode"] = code, ["Status"] = "OK", ["Deliveries"] = deliveries.Count });
        }

        Reply Read(Req q)
        {
            var o = Store.FindOrder(Service, q.Route["id"]);
            return o == null ? Error(404, "Entrega no encontrada") : Reply.Json(o);
        }

        static Reply SoapResult(string code, string message) =>
            Reply.Xml("<?xml version=\"1.0\" encoding=\"utf-8\"?><env:Envelope xmlns:env=\"http://schemas.xmlsoap.org/soap/envelope/\"><env:Body>" +
                      "<ns2:CREAR_PEDIDOResponse xmlns:ns2=\"http://servidor.ws.onestapi.onest.com/\"><return><codigoDeError>" + code +
                      "</codigoDeError><mensaje>" + SecurityElement.Escape(message) + "</mensaje></return></ns2:CREAR_PEDIDOResponse></env:Body></env:Envelope>");

        Reply CrearPedido(Req q)
        {
            var doc = new XmlDocument();
            try { doc.LoadXml(q.Body); }
            catch (XmlException ex) { return SoapResult("E-99", "XML invalido: " + ex.Message); }
            string Text(XmlNode n, string name) => n?.SelectSingleNode(".//*[local-name()='" + name + "']")?.InnerText?.Trim();
            if (doc.SelectSingleNode("//*[local-name()='CREAR_PEDIDO']") == null) return SoapResult("E-98", "Operacion desconocida");
            // The login and password are only checked to be present, not matched against any
            // account as the live Onest service does.
            if (string.IsNullOrEmpty(Text(doc, "login")) || string.IsNullOrEmpty(Text(doc, "password"))) return SoapResult("E-1", "Usuario o contraseña invalidos");
            var pedido = doc.SelectSingleNode("//*[local-name()='pedidos']");
            var reference = pedido?.SelectSingleNode("*[local-name()='doctoReferencia']")?.InnerText?.Trim();
            if (string.IsNullOrEmpty(reference)) return SoapResult("E-2", "doctoReferencia es requerido");
            var lines = pedido.SelectNodes("*[local-name()='detallesPedido']").Cast<XmlNode>().ToList();
            if (lines.Count == 0) return SoapResult("E-3", "El pedido no tiene partidas");
            if (lines.Any(l => string.IsNullOrEmpty(Text(l, "claveProducto")) || Pricing.Num(Text(l, "cantidadSolicitada")) <= 0))
                return SoapResult("E-4", "Partida invalida (claveProducto/cantidadSolicitada)");
            Store.UpdateOrder(Service, reference, "CREADO", new JObject
            {
                ["anexo2"] = Text(pedido, "anexo2"),
                ["partidas"] = new JArray(lines.Select(l => new JObject { ["claveProducto"] = Text(l, "claveProducto"), ["cantidad"] = Pricing.Num(Text(l, "cantidadSolicitada")) })),
            });
            return SoapResult("E-0", "Pedido " + reference + " creado");
        }
    }
}
