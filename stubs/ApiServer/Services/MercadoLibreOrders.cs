// Stand-in for Mercado Libre's OAuth token, orders, packs and shipments (replaces api.mercadolibre.com
// /oauth/token, /orders/{id}, /orders/{id}/feedback, /packs/{id}, /shipments/{id}) for MerchantBLLWPF
// Marketplaces/mdlMercadoLibre.cs (Login, GetOrder, GetOrder2, GetShipmentInfo; its GetLabelPDF uses
// /mercadolibre/shipment_labels of MercadoLibre.cs, which finds the shipments made here) and for MerchantUltimate
// ModelMeli.vb (_Meli_feedback, _Meli_getForceTrackingNumber; base URL ENDPOINT_MELI_API).
//
// Settings that point here (m_configuration name -> value):
//   ENDPOINT_ML_API -> http://127.0.0.1:8089/mercadolibre
//   MLM_CLIENT_ID_TOML, MLM_CLIENT_SECRET_TOML, MLM_REFRESH_TOKEN_TOML -> any non-empty text
//   MLM_ACCESS_TOKEN_TOML, MLM_REFRESH_TOKEN_TOML <- written by Login with what /oauth/token issues
// Orders, packs and shipments take only an access token this server issued (Bearer), else 401.
// An order id (digits) not seen before becomes an order "paid" with a new Mercado Envíos shipment.
// A pack (carrito) is made with POST /mercadolibre/packs {"orders":[ids]}: its id is then no order
// (GET /orders/<pack id> is 404) and its orders share one shipment. A shipment's status follows its
// tracking steps: ready_to_ship (ready_to_print), shipped (picked_up, in_transit, out_for_delivery),
// delivered. A sale's feedback (POST /orders/{id}/feedback) is kept with the order; "not fulfilled"
// cancels the sale (GET /orders/{id} then says "cancelled").
using System;
using System.Linq;
using System.Text.RegularExpressions;
using Newtonsoft.Json.Linq;

namespace ApiServer.Services
{
    public sealed class MercadoLibreOrders : IService
    {
        const string Service = "MERCADOLIBRE";
        const string Packs = "MERCADOLIBRE_PACK";
        const string Carrier = "MERCADOENVIOS";

        public void Register(Router r)
        {
            r.Post("/mercadolibre/oauth/token", Token);
            r.Get("/mercadolibre/orders/{id}", Order);
            r.Post("/mercadolibre/orders/{id}/feedback", Feedback);
            r.Post("/mercadolibre/packs", NewPack);
            r.Get("/mercadolibre/packs/{id}", Pack);
            r.Get("/mercadolibre/shipments/{id}", ShipmentInfo);
        }

        /// <summary>Mercado Libre's error body (also for MercadoLibre and MercadoLibreItems).</summary>
        internal static Reply Error(int status, string error, string message) =>
            Reply.Json(new JObject { ["message"] = message, ["error"] = error, ["status"] = status, ["cause"] = new JArray() }, status);

        /// <summary>An "APP_USR-…" token this server issued (Bearer or ?access_token=).</summary>
        internal static bool Authorized(Req q)
        {
            var token = q.Bearer() ?? q.Query["access_token"] ?? "";
            return token.StartsWith("APP_USR-") && Store.TokenValid(Service, token.Substring(8));
        }

        static bool IsId(string id) => id != null && Regex.IsMatch(id, @"^\d{1,19}$");

        Reply Token(Req q)
        {
            var f = q.Form();
            if (f["grant_type"] != "refresh_token")
                return Error(400, "unsupported_grant_type", "grant_type must be refresh_token");
            if (new[] { f["client_id"], f["client_secret"], f["refresh_token"] }.Any(string.IsNullOrWhiteSpace))
                return Error(400, "invalid_grant", "client_id, client_secret and refresh_token are required");
            return Reply.Json(new JObject
            {
                ["access_token"] = "APP_USR-" + Store.IssueToken(Service, 21600),
                ["token_type"] = "bearer",
                ["expires_in"] = 21600,
                ["scope"] = "offline_access read write",
                ["refresh_token"] = "TG-" + Store.RandomText(32),
            });
        }

        /// <summary>A new order with its own shipment (or the pack's), stored as "paid".</summary>
        static JObject NewOrder(string id, string shipmentId, string packId)
        {
            if (shipmentId == null)
            {
                shipmentId = Store.NewDigits(11);
                Store.AddShipment(new Shipment { Carrier = Carrier, Tracking = shipmentId, Service = "MEL Distribution", FromZip = "", ToZip = "", Reference = id });
            }
            return Store.UpdateOrder(Service, id, "paid", new JObject { ["shipping_id"] = shipmentId, ["pack_id"] = packId });
        }

        Reply Order(Req q)
        {
            if (!Authorized(q)) return Error(401, "unauthorized", "invalid access token");
            var id = q.Route["id"];
            if (!IsId(id)) return Error(400, "bad_request", "Invalid order id: " + id);
            if (Store.FindOrder(Packs, id) != null) return Error(404, "not_found", "Order not found: " + id);
            var o = Store.FindOrder(Service, id) ?? NewOrder(id, null, null);
            var packId = (string)o["detail"]["pack_id"];
            return Reply.Json(new JObject
            {
                ["id"] = long.Parse(id),
                ["status"] = o["status"],
                ["pack_id"] = packId == null ? null : (JToken)long.Parse(packId),
                ["date_created"] = o["history"][0]["date"],
                ["shipping"] = new JObject { ["id"] = long.Parse((string)o["detail"]["shipping_id"]) },
            });
        }

        static readonly string[] Ratings = { "positive", "neutral", "negative" };
        static readonly string[] Reasons = { "OUT_OF_STOCK", "SELLER_REGRETS", "SELLER_DIDNT_TRY_TO_CONTACT_BUYER", "BUYER_NOT_ENOUGH_MONEY", "BUYER_REGRETS" };

        /// <summary>The seller's feedback on a sale: kept with the order; not fulfilled cancels it.</summary>
        Reply Feedback(Req q)
        {
            if (!Authorized(q)) return Error(401, "unauthorized", "invalid access token");
            var id = q.Route["id"];
            if (!IsId(id) || Store.FindOrder(Packs, id) != null) return Error(404, "not_found", "Order not found: " + id);
            var b = q.Json() as JObject;
            var fulfilled = b?["fulfilled"]?.Type == JTokenType.Boolean ? (bool?)b["fulfilled"] : null;
            var rating = (string)b?["rating"];
            var reason = (string)b?["reason"];
            var message = (string)b?["message"] ?? "";
            if (fulfilled == null || !Ratings.Contains(rating)) return Error(400, "validation_error", "fulfilled and rating are required");
            if (fulfilled == false && !Reasons.Contains(reason)) return Error(400, "validation_error", "reason is required when the sale was not fulfilled: " + reason);
            if (message.Length > 160) return Error(400, "validation_error", "message is longer than 160 characters");
            var o = Store.FindOrder(Service, id) ?? NewOrder(id, null, null);
            if (o["detail"]["feedback"] != null) return Error(400, "validation_error", "Feedback already given for order " + id);
            var feedback = new JObject
            {
                ["id"] = long.Parse(Store.NewDigits(10)), ["role"] = "seller", ["fulfilled"] = fulfilled, ["rating"] = rating,
                ["reason"] = fulfilled == false ? reason : null, ["message"] = message, ["date_created"] = DateTime.Now.ToString("s"),
            };
            var detail = (JObject)o["detail"];
            detail["feedback"] = feedback;
            Store.UpdateOrder(Service, id, fulfilled == false ? "cancelled" : (string)o["status"], detail);
            return Reply.Json(feedback, 201);
        }

        Reply NewPack(Req q)
        {
            if (!Authorized(q)) return Error(401, "unauthorized", "invalid access token");
            var orders = (q.Json()?["orders"] as JArray)?.Select(x => (string)x).ToList();
            if (orders == null || orders.Count == 0 || !orders.All(IsId)) return Error(400, "bad_request", "orders must be a list of order ids");
            var packId = Store.NewDigits(16);
            var shipmentId = Store.NewDigits(11);
            Store.AddShipment(new Shipment { Carrier = Carrier, Tracking = shipmentId, Service = "MEL Distribution", FromZip = "", ToZip = "", Reference = packId });
            foreach (var id in orders) NewOrder(id, shipmentId, packId);
            Store.UpdateOrder(Packs, packId, "paid", new JObject { ["shipping_id"] = shipmentId, ["orders"] = new JArray(orders) });
            return PackJson(packId, 201);
        }

        Reply Pack(Req q)
        {
            if (!Authorized(q)) return Error(401, "unauthorized", "invalid access token");
            return PackJson(q.Route["id"], 200);
        }

        static Reply PackJson(string id, int status)
        {
            var p = Store.FindOrder(Packs, id);
            if (p == null) return Error(404, "not_found", "Pack not found: " + id);
            return Reply.Json(new JObject
            {
                ["id"] = long.Parse(id),
                ["status"] = p["status"],
                ["date_created"] = p["history"][0]["date"],
                ["shipment"] = new JObject { ["id"] = long.Parse((string)p["detail"]["shipping_id"]) },
                ["orders"] = new JArray(p["detail"]["orders"].Select(x => new JObject { ["id"] = long.Parse((string)x) })),
            }, status);
        }

        static readonly string[] Status = { "ready_to_ship", "shipped", "shipped", "shipped", "delivered" };
        static readonly string[] Substatus = { "ready_to_print", "picked_up", "in_transit", "out_for_delivery", null };

        Reply ShipmentInfo(Req q)
        {
            if (!Authorized(q)) return Error(401, "unauthorized", "invalid access token");
            var s = Store.FindShipment(Carrier, q.Route["id"]);
            if (s == null) return Error(404, "not_found", "Shipment not found: " + q.Route["id"]);
            var step = Store.Events(s).Last().Step;
            long.TryParse(s.Reference, out var orderId);
            return Reply.Json(new JObject
            {
                ["id"] = long.Parse(s.Tracking),
                ["order_id"] = orderId,
                ["status"] = Status[step],
                ["substatus"] = Substatus[step],
                ["tracking_number"] = "MEL" + s.Tracking,
                ["tracking_method"] = s.Service,
                ["mode"] = "me2",
                ["logistic_type"] = "drop_off",
                ["date_created"] = s.Created.ToString("s"),
            });
        }
    }
}
