// Stand-in for the Claro Shop seller API (also Sears and Sanborns, same platform) for MerchantBLLWPF
// Marketplaces/mdlClaro.cs (GetOrder -> pedidos?action=detallepedido, GetLabel -> pedidos?action=guia).
//
// Settings that point here (m_configuration name -> value):
//   ENDPOINT_CS_API -> http://127.0.0.1:8089/claroshop
//   TOKEN_CS_80, TOKEN_CS_103, TOKEN_CS_132 -> any non-empty text (sent as Authorization)
// An order number not seen before is a "Pendiente" order. Its label is made for the tracking number
// and carrier sent (a new number when none is sent) and kept; from then on the order's status
// follows the shipment's tracking steps: Pendiente, Embarcado, Entregado.
using System;
using System.Linq;
using Newtonsoft.Json.Linq;

namespace ApiServer.Services
{
    public sealed class ClaroShop : IService
    {
        const string Service = "CLAROSHOP";

        public void Register(Router r)
        {
            r.Get("/claroshop/pedidos", Pedidos);
        }

        static Reply Error(int status, string message) =>
            Reply.Json(new JObject { ["estatus"] = "error", ["mensaje"] = message }, status);

        Reply Pedidos(Req q)
        {
            if (string.IsNullOrWhiteSpace(q.Header("Authorization"))) return Error(401, "Llave de acceso requerida");
            var nopedido = q.Query["nopedido"]?.Trim();
            if (string.IsNullOrEmpty(nopedido)) return Error(400, "nopedido es requerido");
            var o = Store.FindOrder(Service, nopedido) ?? Store.UpdateOrder(Service, nopedido, "Pendiente");
            switch (q.Query["action"])
            {
                case "detallepedido": return Detalle(nopedido, o);
                case "guia": return Guia(q, nopedido, o);
                default: return Error(400, "action no valida: " + q.Query["action"]);
            }
        }

        static readonly string[] Estatus = { "Pendiente", "Embarcado", "Embarcado", "Embarcado", "Entregado" };

        Reply Detalle(string nopedido, JObject o)
        {
            var guia = (string)o["detail"]?["guia"];
            var paqueteria = (string)o["detail"]?["paqueteria"];
            var s = Store.FindShipment(paqueteria ?? "", guia);
            var estatus = s == null ? (string)o["status"] : Estatus[Store.Events(s).Last().Step];
            var productos = new JArray();
            if (s != null) productos.Add(new JObject { ["guia"] = guia, ["paqueteria"] = paqueteria });
            return Reply.Json(new JObject
            {
                ["estatuspedido"] = new JObject { ["nopedido"] = nopedido, ["estatus"] = estatus, ["fechacolocado"] = o["history"][0]["date"] },
                ["productos"] = productos,
            });
        }

        Reply Guia(Req q, string nopedido, JObject o)
        {
            var paqueteria = (q.Query["paqueteria"] ?? "").Trim().ToUpperInvariant();
            if (paqueteria.Length == 0) return Error(400, "paqueteria es requerida");
            var guia = (q.Query["guia"] ?? "").Trim();
            if (guia.Length == 0) guia = Store.NewDigits(12);
            var s = Store.FindShipment(paqueteria, guia) ?? Store.AddShipment(new Shipment
            {
                Carrier = paqueteria, Tracking = guia, Service = "Claro Shop", FromZip = "", ToZip = "", Reference = nopedido,
            });
            Store.UpdateOrder(Service, nopedido, (string)o["status"], new JObject { ["guia"] = guia, ["paqueteria"] = paqueteria });
            var li = LabelInfo.Of(s);
            li.Lines.Add("Pedido Claro Shop " + nopedido);
            return Reply.Json(new JObject
            {
                ["nopedido"] = nopedido,
                ["guia"] = guia,
                ["paqueteria"] = paqueteria,
                ["label"] = Convert.ToBase64String(Labels.Pdf(li)),
            });
        }
    }
}
