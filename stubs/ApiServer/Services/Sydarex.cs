// Stand-in for the Sydarex warehouse SOAP service (replaces the requestOutputBean service behind
// ENDPOINT_SYDAREX) for MerchantUltimate ModelDropshippingSydarex.vb (_sendSydarex, _sendSydarex2).
//
// Settings that point here (m_configuration name -> value):
//   ENDPOINT_SYDAREX -> http://127.0.0.1:8089/sydarex/ws
// Outputs it accepts answer <return>OK</return> and are kept per account (cuenta);
// GET /sydarex/outputs/<cuenta>/<idPedido> reads one back.
using System.Linq;
using System.Security;
using System.Xml;
using Newtonsoft.Json.Linq;

namespace ApiServer.Services
{
    public sealed class Sydarex : IService
    {
        const string Service = "SYDAREX";

        public void Register(Router r)
        {
            r.Post("/sydarex/ws", RequestOutput);
            r.Get("/sydarex/outputs/{cuenta}/{id}", Read);
        }

        static Reply Return(string text) =>
            Reply.Xml("<?xml version=\"1.0\" encoding=\"utf-8\"?><soap:Envelope xmlns:soap=\"http://schemas.xmlsoap.org/soap/envelope/\"><soap:Body>" +
                      "<ns2:requestOutputBeanResponse xmlns:ns2=\"http://ws.engine.ck.com/\"><return>" + SecurityElement.Escape(text) +
                      "</return></ns2:requestOutputBeanResponse></soap:Body></soap:Envelope>");

        static Reply Fault(string text) =>
            Reply.Xml("<?xml version=\"1.0\" encoding=\"utf-8\"?><soap:Envelope xmlns:soap=\"http://schemas.xmlsoap.org/soap/envelope/\"><soap:Body>" +
                      "<soap:Fault><faultcode>soap:Client</faultcode><faultstring>" + SecurityElement.Escape(text) + "</faultstring></soap:Fault></soap:Body></soap:Envelope>", 500);

        Reply RequestOutput(Req q)
        {
            var doc = new XmlDocument();
            try { doc.LoadXml(q.Body); }
            catch (XmlException ex) { return Fault("Unmarshalling Error: " + ex.Message); }
            string Text(XmlNode n, string name) => n?.SelectSingleNode(".//*[local-name()='" + name + "']")?.InnerText?.Trim();
            if (string.IsNullOrEmpty(Text(doc, "Usuario")) || string.IsNullOrEmpty(Text(doc, "Password"))) return Return("ERROR: Usuario o password invalidos");
            var output = doc.SelectSingleNode("//*[local-name()='output']");
            if (output == null) return Fault("Missing output");
            var id = output.SelectSingleNode("*[local-name()='idPedido']")?.InnerText?.Trim();
            var cuenta = output.SelectSingleNode("*[local-name()='cuenta']")?.InnerText?.Trim();
            if (string.IsNullOrEmpty(id)) return Return("ERROR: idPedido es requerido");
            if (string.IsNullOrEmpty(cuenta)) return Return("ERROR: cuenta es requerida");
            var lines = output.SelectNodes("*[local-name()='partidaList']").Cast<XmlNode>().ToList();
            if (lines.Count == 0) return Return("ERROR: el pedido no tiene partidas");
            if (lines.Any(l => string.IsNullOrEmpty(Text(l, "skuId")) || Pricing.Num(Text(l, "cantidad")) <= 0)) return Return("ERROR: partida invalida (skuId/cantidad)");
            var guia = output.SelectSingleNode("*[local-name()='guia']")?.InnerText?.Trim();
            if (string.IsNullOrEmpty(guia) || guia == "0") return Return("ERROR: falta numero de guia");
            Store.UpdateOrder(Service, cuenta + "/" + id, "RECIBIDO", new JObject
            {
                ["guia"] = guia,
                ["claveTransporte"] = output.SelectSingleNode("*[local-name()='claveTransporte']")?.InnerText,
                ["partidas"] = new JArray(lines.Select(l => new JObject { ["skuId"] = Text(l, "skuId"), ["cantidad"] = Pricing.Num(Text(l, "cantidad")) })),
            });
            return Return("OK");
        }

        Reply Read(Req q)
        {
            var o = Store.FindOrder(Service, q.Route["cuenta"] + "/" + q.Route["id"]);
            return o == null ? Reply.NotFound("Salida no encontrada") : Reply.Json(o);
        }
    }
}
