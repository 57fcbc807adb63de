// Stand-in for the CTI Group warehouse services (replaces the CTI SOAP order service behind
// ENDPOINT_CTIGROUP and the CargoWise CTIService.svc Order/Receipt JSON service) for MerchantUltimate
// ModelDropshippingCtiGroup.vb (_sendCti, _sendCtiCargowise, _sendCtiCargowiseOC).
//
// Settings that point here:
//   m_configuration ENDPOINT_CTIGROUP -> http://127.0.0.1:8089/cti/ws/Pedidos.asmx
//   m_configuration ENDPOINT_CTIGROUP_CARGOWISE -> http://127.0.0.1:8089/cti/CTIService.svc/   (the code appends "Order" / "Receipt")
// Orders and receipts it accepts are kept; GET /cti/orders/<sale_order_id> and
// GET /cti/receipts/<purchase_order_id> read them back.
using System;
using System.Linq;
using System.Security;
using System.Xml;
using Newtonsoft.Json.Linq;

namespace ApiServer.Services
{
    /// <summary>
    /// Takes warehouse orders through a SOAP endpoint, and orders and purchase receipts through a
    /// JSON endpoint, storing each in Store under one of two keys so that the read-back routes can
    /// return it. InsertarPedidos matches XML elements by local name, so namespaces are ignored,
    /// and wraps every outcome, errors included, in a SOAP result whose id is 1 on success and 0
    /// otherwise. The JSON handlers match property names without regard to case and share
    /// ItemsError for the SKU and quantity checks. They answer Resultado OK with a new folio, or
    /// Error with the reason.
    /// </summary>
    public sealed class CtiGroup : IService
    {
        const string Orders = "CTI";
        const string Receipts = "CTI-RECEIPT";

        public void Register(Router r)
        {
            r.Post("/cti/ws/Pedidos.asmx", InsertarPedidos);
            r.Post("/cti/CTIService.svc/Order", Order);
            r.Post("/cti/CTIService.svc/Receipt", Receipt);
            r.Get("/cti/orders/{id}", ReadOrder);
            r.Get("/cti/receipts/{id}", ReadReceipt);
        }

        // ---- SOAP InsertarPedidos --------------------------------------------------------------------

        static Reply SoapResult(string id, string description) =>
            Reply.Xml("<?xml version=\"1.0\" encoding=\"utf-8\"?><soap:Envelope xmlns:soap=\"http://schemas.xmlsoap.org/soap/envelope/\"><soap:Body>" +
                      "<InsertarPedidosResponse xmlns=\"http://tempuri.org/\"><InsertarPedidosResult><id>" + id + "</id><description>" +
                      SecurityElement.Escape(description) + "</description></InsertarPedidosResult></InsertarPedidosResponse></soap:Body></soap:Envelope>");

        Reply InsertarPedidos(Req q)
        {
            var doc = new XmlDocument();
            try { doc.LoadXml(q.Body); }
            catch (XmlException ex) { return SoapResult("0", "ERROR: XML invalido: " + ex.Message); }
            var pedido = doc.SelectSingleNode("//*[local-name()='pedido']");
            if (pedido == null) return SoapResult("0", "ERROR: falta el pedido");
            string Text(string name) => pedido.SelectSingleNode(".//*[local-name()='" + name + "']")?.InnerText?.Trim();
            var so = Text("sale_order_id");
            if (string.IsNullOrEmpty(so)) return SoapResult("0", "ERROR: falta sale_order_id");
            var items = pedido.SelectNodes(".//*[local-name()='Items']").Cast<XmlNode>()
                .Select(n => new JObject
                {
                    ["sku"] = n.SelectSingleNode("*[local-name()='sku']")?.InnerText?.Trim(),
                    ["quantity"] = Pricing.Num(n.SelectSingleNode("*[local-name()='quantity']")?.InnerText),
                }).ToList();
            if (items.Count == 0) return SoapResult("0", "ERROR: el pedido no tiene partidas");
            if (items.Any(i => string.IsNullOrEmpty((string)i["sku"]) || (double)i["quantity"] <= 0)) return SoapResult("0", "ERROR: partida invalida");
            if (string.IsNullOrEmpty(Text("tracking_number")) || Text("tracking_number") == "0") return SoapResult("0", "ERROR: falta numero de guia");
            Store.UpdateOrder(Orders, so, "RECIBIDO", new JObject
            {
                ["items"] = new JArray(items), ["tracking_number"] = Text("tracking_number"), ["carrier"] = Text("carrier"),
                ["label_base64_length"] = (Text("tracking") ?? "").Length,
            });
            return SoapResult("1", "Pedido " + so + " registrado");
        }

        // ---- CargoWise JSON (DataContractJsonSerializer of wsCTIService.OrderRequest / ReceiptRequest) ----

        static JToken Get(JToken o, string name) =>
            (o as JObject)?.Properties().FirstOrDefault(p => string.Equals(p.Name, name, StringComparison.OrdinalIgnoreCase))?.Value;

        static Reply CwResult(bool ok, string message, string folio = null) =>
            Reply.Json(new JObject { ["Resultado"] = ok ? "OK" : "Error", ["Mensaje"] = ok ? message : "Error: " + message, ["Folio"] = folio });

        static string ItemsError(JToken items)
        {
            var list = items as JArray;
            if (list == null || list.Count == 0) return "items es requerido";
            if (list.Any(i => string.IsNullOrWhiteSpace((string)Get(i, "SKU")) || Pricing.Num(Get(i, "Cantidad")) <= 0)) return "partida invalida (SKU/Cantidad)";
            return null;
        }

        Reply Order(Req q)
        {
            var b = q.Json();
            if (b == null) return CwResult(false, "JSON invalido");
            var so = (string)Get(b, "sale_order_id");
            if (string.IsNullOrWhiteSpace(so)) return CwResult(false, "sale_order_id es requerido");
            if (string.IsNullOrWhiteSpace((string)Get(b, "num_guia"))) return CwResult(false, "num_guia es requerido");
            var err = ItemsError(Get(b, "items"));
            if (err != null) return CwResult(false, err);
            var folio = "CW" + Store.NewDigits(8);
            Store.UpdateOrder(Orders, so, "RECIBIDO", new JObject { ["folio"] = folio, ["request"] = b });
            return CwResult(true, "Orden " + so + " registrada", folio);
        }

        Reply Receipt(Req q)
        {
            var b = q.Json();
            if (b == null) return CwResult(false, "JSON invalido");
            var po = (string)Get(b, "purchase_order_id");
            if (string.IsNullOrWhiteSpace(po)) return CwResult(false, "purchase_order_id es requerido");
            var containers = Get(b, "contenedores") as JArray;
            if (containers == null || containers.Count == 0 || containers.Any(c => string.IsNullOrWhiteSpace((string)Get(c, "num_contenedor"))))
                return CwResult(false, "contenedores es requerido");
            var err = ItemsError(Get(b, "items"));
            if (err != null) return CwResult(false, err);
            var folio = "RC" + Store.NewDigits(8);
            Store.UpdateOrder(Receipts, po, "ESPERADO", new JObject { ["folio"] = folio, ["request"] = b });
            return CwResult(true, "Recibo " + po + " registrado", folio);
        }

        Reply ReadOrder(Req q)
        {
            var o = Store.FindOrder(Orders, q.Route["id"]);
            return o == null ? Reply.NotFound("Pedido no encontrado") : Reply.Json(o);
        }

        Reply ReadReceipt(Req q)
        {
            var o = Store.FindOrder(Receipts, q.Route["id"]);
            return o == null ? Reply.NotFound("Recibo no encontrado") : Reply.Json(o);
        }
    }
}
