// Stand-in for Mercado Libre's listings (replaces api.mercadolibre.com PUT/GET /items/{id}) for MerchantUltimate
// ModelMeli.vb (_Meli_ItemStatusChange, _Meli_ItemStockChange), as CatPublicacionesML (Pausar,
// Activar, StockUpd) and the cancel flow of WarehouseDeliveryOrderListByWarehouseNew call them.
//
// Settings that point here (m_configuration name -> value):
//   ENDPOINT_MELI_API     -> http://127.0.0.1:8089/mercadolibre
//   MLM_ACCESS_TOKEN_TOML -> a token /mercadolibre/oauth/token issued (MercadoLibreOrders.cs), else 401.
// A listing id (MLM + digits) not seen before is taken as an active listing without stock. A PUT sets
// its status (active, paused, closed) and its available quantity, or that of its variations (the
// listing's is then their sum); a listing left without stock is paused ("out_of_stock"), and a closed
// one takes no more changes. GET reads back what was stored.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;
using Newtonsoft.Json.Linq;
using static ApiServer.Services.MercadoLibreOrders;

namespace ApiServer.Services
{
    public sealed class MercadoLibreItems : IService
    {
        static readonly Dictionary<string, JObject> Items = new Dictionary<string, JObject>(StringComparer.OrdinalIgnoreCase);
        static readonly string[] Statuses = { "active", "paused", "closed" };

        public void Register(Router r)
        {
            r.Put("/mercadolibre/items/{id}", Update);
            r.Get("/mercadolibre/items/{id}", Read);
        }

        static bool Quantity(JToken t, out int qty)
        {
            qty = 0;
            return t != null && t.Type == JTokenType.Integer && (qty = (int)t) >= 0;
        }

        Reply Update(Req q)
        {
            if (!MercadoLibreOrders.Authorized(q)) return Error(401, "unauthorized", "invalid access token");
            var id = q.Route["id"];
            if (!Regex.IsMatch(id, @"^MLM\d{6,15}$")) return Error(404, "not_found", "Item with id " + id + " not found");
            if (!(q.Json() is JObject b) || !b.HasValues) return Error(400, "body.invalid_fields", "Nothing to update");

            lock (Items)
            {
                if (!Items.TryGetValue(id, out var item))
                    item = new JObject { ["id"] = id, ["status"] = "active", ["available_quantity"] = 0, ["variations"] = new JArray() };
                else if ((string)item["status"] == "closed")
                    return Error(400, "item.status.invalid", "Item " + id + " is closed and can not be modified");
                item = (JObject)item.DeepClone();

                var status = (string)b["status"] ?? (string)item["status"];
                if (!Statuses.Contains(status)) return Error(400, "item.status.invalid", "Invalid status: " + status);
                if (b["available_quantity"] != null)
                {
                    if (!Quantity(b["available_quantity"], out var qty)) return Error(400, "item.available_quantity.invalid", "available_quantity must be a whole number of 0 or more");
                    item["available_quantity"] = qty;
                }
                if (b["variations"] != null)
                {
                    if (!(b["variations"] is JArray vs) || vs.Count == 0) return Error(400, "item.variations.invalid", "variations must be a list");
                    var stored = (JArray)item["variations"];
                    foreach (var v in vs)
                    {
                        var vid = (string)v["id"];
                        if (vid == null || !Regex.IsMatch(vid, @"^\d{1,20}$")) return Error(400, "item.variations.id.invalid", "Invalid variation id: " + vid);
                        if (!Quantity(v["available_quantity"], out var vq)) return Error(400, "item.available_quantity.invalid", "available_quantity must be a whole number of 0 or more");
                        var old = stored.FirstOrDefault(x => (string)x["id"] == vid);
                        if (old != null) old["available_quantity"] = vq;
                        else stored.Add(new JObject { ["id"] = vid, ["available_quantity"] = vq });
                    }
                    item["available_quantity"] = stored.Sum(x => (int)x["available_quantity"]);
                }

                var outOfStock = status == "active" && (int)item["available_quantity"] == 0;
                item["status"] = outOfStock ? "paused" : status;
                item["sub_status"] = outOfStock ? new JArray("out_of_stock") : new JArray();
                item["last_updated"] = DateTime.Now.ToString("s");
                Items[id] = item;
                return Reply.Json(item);
            }
        }

        Reply Read(Req q)
        {
            var id = q.Route["id"];
            lock (Items)
                return Items.TryGetValue(id, out var item) ? Reply.Json(item) : Error(404, "not_found", "Item with id " + id + " not found");
        }
    }
}
