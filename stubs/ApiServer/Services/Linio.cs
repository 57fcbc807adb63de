// Stand-in for the Linio label / ready-to-ship service (replaces the service behind
// ENDPOINT_LN_GETLABEL and ENDPOINT_LN_CONFIRM_READY_TO_SHIP) for MerchantUltimate ModelWarehouse.LabelDownloads.vb
// (_download_LNLabel, _download_LNLabel_BETA, _download_LNLabel_update_status_mkp, _linio_update_status_mkp).
//
// Settings that point here (m_configuration name -> value):
//   ENDPOINT_LN_GETLABEL              -> http://127.0.0.1:8089/linio/label
//   ENDPOINT_LN_CONFIRM_READY_TO_SHIP -> http://127.0.0.1:8089/linio/ready-to-ship
//   (both called as GET …?shippment_id=…&reference_order_number=…)
// The stored status of an order is read back with GET /linio/order?reference_order_number=….
using System;
using Newtonsoft.Json.Linq;

namespace ApiServer.Services
{
    public sealed class Linio : IService
    {
        const string Carrier = "LINIO";

        public void Register(Router r)
        {
            r.Get("/linio/label", Label);
            r.Get("/linio/ready-to-ship", ReadyToShip);
            r.Get("/linio/order", Order);
        }

        static Reply Error(int status, string message) =>
            Reply.Json(new JObject { ["ErrorResponse"] = new JObject { ["Head"] = new JObject { ["ErrorMessage"] = message } } }, status);

        static (string shipment, string order) Keys(Req q) => (q.Query["shippment_id"]?.Trim(), q.Query["reference_order_number"]?.Trim());

        Reply Label(Req q)
        {
            var (shipment, order) = Keys(q);
            if (string.IsNullOrEmpty(shipment) || string.IsNullOrEmpty(order)) return Error(400, "shippment_id and reference_order_number are required");
            var s = Store.FindShipment(Carrier, shipment) ?? Store.AddShipment(new Shipment
            {
                Carrier = Carrier, Tracking = shipment, Service = "Linio Envios", FromZip = "", ToZip = "", Reference = order,
            });
            var li = LabelInfo.Of(s);
            li.Lines.Add("Orden Linio " + order);
            return Reply.Pdf(Labels.Pdf(li, 216, 279));
        }

        Reply ReadyToShip(Req q)
        {
            var (shipment, order) = Keys(q);
            if (string.IsNullOrEmpty(shipment) || string.IsNullOrEmpty(order)) return Error(400, "shippment_id and reference_order_number are required");
            var o = Store.UpdateOrder(Carrier, order, "ready_to_ship", new JObject { ["shippment_id"] = shipment });
            return Reply.Json(new JObject
            {
                ["SuccessResponse"] = new JObject
                {
                    ["Head"] = new JObject { ["RequestAction"] = "SetStatusToReadyToShip", ["Timestamp"] = DateTime.Now.ToString("s") },
                    ["Body"] = new JObject { ["OrderId"] = order, ["Status"] = o["status"] },
                },
            });
        }

        Reply Order(Req q)
        {
            var order = q.Query["reference_order_number"];
            var o = Store.FindOrder(Carrier, order ?? "");
            return o == null ? Error(404, "Order not found: " + order) : Reply.Json(o);
        }
    }
}
