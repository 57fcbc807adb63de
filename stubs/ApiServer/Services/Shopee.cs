// Stand-in for the Shopee Open Platform v2 logistics calls create_shipping_document and
// download_shipping_document for MerchantBLLWPF Marketplaces/mdlShopee.cs (CreateShipping, GetLabel).
//
// Settings that point here (m_configuration name -> value):
//   ENDPOINT_SHOPEE -> http://127.0.0.1:8089/shopee
//   PARTNER_ID_SHOPEE, SHOP_ID_SHOPEE, TOKEN_SHOPEE -> any non-empty text (query partner_id, shop_id, access_token)
// create_shipping_document keeps, per order_sn, a shipping document for the tracking number sent (a new
// one when none is sent); download_shipping_document answers the PDF of the documents created, and
// an error for an order without one.
using System.Collections.Generic;
using System.Linq;
using Newtonsoft.Json.Linq;

namespace ApiServer.Services
{
    public sealed class Shopee : IService
    {
        const string Service = "SHOPEE";

        public void Register(Router r)
        {
            r.Post("/shopee/api/v2/logistics/create_shipping_document", Create);
            r.Post("/shopee/api/v2/logistics/download_shipping_document", Download);
        }

        static Reply Error(int status, string error, string message) =>
            Reply.Json(new JObject { ["request_id"] = Store.RandomText(16), ["error"] = error, ["message"] = message }, status);

        static Reply Check(Req q, out JArray orders)
        {
            orders = null;
            if (new[] { q.Query["partner_id"], q.Query["shop_id"], q.Query["access_token"] }.Any(string.IsNullOrWhiteSpace))
                return Error(403, "error_auth", "Invalid partner_id, shop_id or access_token");
            orders = q.Json()?["order_list"] as JArray;
            if (orders == null || orders.Count == 0 || orders.Any(o => string.IsNullOrWhiteSpace((string)o["order_sn"])))
                return Error(400, "error_param", "order_list with order_sn is required");
            return null;
        }

        Reply Create(Req q)
        {
            var error = Check(q, out var orders);
            if (error != null) return error;
            var results = new JArray();
            foreach (var o in orders)
            {
                var sn = (string)o["order_sn"];
                var tracking = (string)o["tracking_number"];
                if (string.IsNullOrWhiteSpace(tracking)) tracking = "SPX" + Store.NewDigits(12);
                if (Store.FindShipment(Service, tracking) == null)
                    Store.AddShipment(new Shipment { Carrier = Service, Tracking = tracking, Service = "Shopee Xpress", FromZip = "", ToZip = "", Reference = sn });
                Store.UpdateOrder(Service, sn, "PROCESSED", new JObject { ["tracking_number"] = tracking });
                results.Add(new JObject { ["order_sn"] = sn, ["tracking_number"] = tracking });
            }
            return Reply.Json(new JObject
            {
                ["request_id"] = Store.RandomText(16), ["error"] = "", ["message"] = "",
                ["response"] = new JObject { ["result_list"] = results },
            });
        }

        Reply Download(Req q)
        {
            var error = Check(q, out var orders);
            if (error != null) return error;
            var labels = new List<LabelInfo>();
            foreach (var o in orders)
            {
                var sn = (string)o["order_sn"];
                var doc = Store.FindOrder(Service, sn);
                var s = doc == null ? null : Store.FindShipment(Service, (string)doc["detail"]["tracking_number"]);
                if (s == null) return Error(400, "logistics.shipping_document_should_be_created", "Create the shipping document of order " + sn + " first");
                var li = LabelInfo.Of(s);
                li.Lines.Add("Pedido Shopee " + sn);
                labels.Add(li);
            }
            return Reply.Pdf(Labels.Pdf(labels));
        }
    }
}
