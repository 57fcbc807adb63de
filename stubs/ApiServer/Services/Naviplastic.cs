// Stand-in for the Naviplastic order service (replaces the service behind ENDPOINT_NAVIPLASTIC) for
// MerchantUltimate ModelDropshippingNaviplastic.vb _sendNaviplastic.
//
// Settings that point here (m_configuration name -> value):
//   ENDPOINT_NAVIPLASTIC -> http://127.0.0.1:8089/naviplastic/pedidos
// The header customnpl must be non-empty, else 401. An order needs pedido, sku, guia (the tracking
// number of its label) and a positive cantidad, else 400. An accepted order answers {"estatus":"Pendiente"}
// and is kept; GET /naviplastic/pedidos/<folio> reads it back.
using System;
using System.Linq;
using Newtonsoft.Json.Linq;

namespace ApiServer.Services
{
    public sealed class Naviplastic : IService
    {
        const string Service = "NAVIPLASTIC";

        public void Register(Router r)
        {
            r.Post("/naviplastic/pedidos", Create);
            r.Get("/naviplastic/pedidos/{folio}", Read);
        }

        static Reply Error(int status, string message) => Reply.Json(new JObject { ["estatus"] = "Error", ["mensaje"] = message }, status);

        Reply Create(Req q)
        {
            if (string.IsNullOrWhiteSpace(q.Header("customnpl"))) return Error(401, "customnpl requerido");
            var b = q.Json() as JObject;
            if (b == null || !b.Properties().Any()) return Error(400, "Pedido vacio o JSON invalido");
            var missing = new[] { "pedido", "sku", "guia" }.FirstOrDefault(f => string.IsNullOrWhiteSpace((string)b[f]));
            if (missing != null) return Error(400, missing + " es requerido");
            if (Pricing.Num(b["cantidad"]) <= 0) return Error(400, "cantidad invalida");
            var folio = "NPL" + Store.NewDigits(8);
            Store.UpdateOrder(Service, folio, "Pendiente", b);
            return Reply.Json(new JObject { ["estatus"] = "Pendiente", ["folio"] = folio, ["fecha"] = DateTime.Now.ToString("s") });
        }

        Reply Read(Req q)
        {
            var o = Store.FindOrder(Service, q.Route["folio"]);
            return o == null ? Error(404, "Pedido no encontrado") : Reply.Json(o);
        }
    }
}
