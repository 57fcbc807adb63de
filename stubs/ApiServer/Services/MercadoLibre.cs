// Stand-in for Mercado Libre's shipment label download (replaces api.mercadolibre.com
// /shipment_labels) for MerchantUltimate ModelWarehouse.LabelDownloads.vb _download_MLLabel.
//
// Settings that point here:
//   m_configuration ENDPOINT_ML_GETLABEL -> http://127.0.0.1:8089/mercadolibre/shipment_labels
//        (the code appends ?shipment_ids=…&response_type=pdf&access_token=…)
//   m_configuration MLM_ACCESS_TOKEN_TOML -> any text (the code has no refresh path for it, so any
//        non-empty token is taken; a request without one gets 401).
// Each label carries its Mercado Envíos shipment id as the tracking number; a label handed out is
// kept as a shipment of carrier "MERCADOENVIOS" (so the radar/tracking stand-ins know it).
using System;
using System.Linq;
using System.Text.RegularExpressions;
using Newtonsoft.Json.Linq;
using static ApiServer.Services.MercadoLibreOrders;

namespace ApiServer.Services
{
    public sealed class MercadoLibre : IService
    {
        const string Carrier = "MERCADOENVIOS";

        public void Register(Router r)
        {
            r.Get("/mercadolibre/shipment_labels", ShipmentLabels);
        }

        Reply ShipmentLabels(Req q)
        {
            var token = q.Query["access_token"] ?? q.Bearer();
            if (string.IsNullOrWhiteSpace(token)) return Error(401, "unauthorized", "invalid access token");
            var ids = (q.Query["shipment_ids"] ?? "").Split(new[] { ',' }, StringSplitOptions.RemoveEmptyEntries).Select(x => x.Trim()).ToList();
            if (ids.Count == 0 || ids.Any(x => !Regex.IsMatch(x, @"^\d{6,20}$")))
                return Error(400, "bad_request", "Invalid shipment_ids: " + q.Query["shipment_ids"]);
            var shipments = ids.Select(id => Store.FindShipment(Carrier, id) ?? Store.AddShipment(new Shipment
            {
                Carrier = Carrier, Tracking = id, Service = "Mercado Envíos", FromZip = "", ToZip = "", Reference = id,
            })).ToList();
            var infos = shipments.Select(s =>
            {
                var li = LabelInfo.Of(s);
                li.Lines.Add("Envio Mercado Libre " + s.Tracking);
                return li;
            }).ToList();
            var type = (q.Query["response_type"] ?? "pdf").ToLowerInvariant();
            if (type == "zpl2") return Reply.Text(string.Join("\n", infos.Select(Labels.Zpl)));
            return Reply.Pdf(Labels.Pdf(infos, 102, 153));
        }
    }
}
