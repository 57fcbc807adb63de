// Stand-in for the AutoFactura self-invoicing portal (replaces the web portal where a customer
// invoices his own ticket) for MerchantBLLWPF Invoicing/clsAutoFactura.cs (Enviar), called from
// BitacoraFacturacionListo.GridActionsAndNoConsolidado.vb, BitacoraVentasCS.AutoFacturaSend.vb,
// SaleOrderDetailForm.OrderChangesAndAutoFactura/.ReFactura.vb and clsImportaExcel.EnviaAF.
//
// Settings that point here (m_configuration name -> value):
//   ENDPOINT_IXVARIOAUTOFACTURA -> http://127.0.0.1:8089/autofactura/
// POST form: ref=<ref>&items[i][stock_id]=..&items[i][description]=..&items[i][price]=..&items[i][discount]=..&items[i][qty]=..
// Answer {"state": "success"|"error", "msg": ...}: a registered ticket's msg starts with "OK"; a
// rejected one (no ref, no items, a bad item, a ref already registered) has a msg without "ok"
// in it, since the clients take the word "ok" in msg as success. GET /autofactura/tickets/<ref> reads one back.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Text.RegularExpressions;
using Newtonsoft.Json.Linq;

namespace ApiServer.Services
{
    public sealed class AutoFactura : IService
    {
        static readonly object Gate = new object();
        static readonly Dictionary<string, JObject> Tickets = new Dictionary<string, JObject>(StringComparer.OrdinalIgnoreCase);

        public void Register(Router r)
        {
            r.Post("/autofactura", Ticket);
            r.Get("/autofactura/tickets/{ref}", Read);
        }

        static Reply Answer(string state, string msg) => Reply.Json(new JObject { ["state"] = state, ["msg"] = msg });

        Reply Ticket(Req q)
        {
            var form = q.Form();
            var reference = (form["ref"] ?? "").Trim();
            if (reference.Length == 0) return Answer("error", "Falta la referencia del ticket");

            var items = new SortedDictionary<int, Dictionary<string, string>>();
            foreach (string key in form.AllKeys)
            {
                var m = Regex.Match(key ?? "", @"^items\[(\d+)\]\[(\w+)\]$");
                if (!m.Success) continue;
                var i = int.Parse(m.Groups[1].Value);
                if (!items.TryGetValue(i, out var item)) items[i] = item = new Dictionary<string, string>();
                item[m.Groups[2].Value] = form[key];
            }
            if (items.Count == 0) return Answer("error", "El ticket no trae partidas");

            var lines = new JArray();
            double subtotal = 0;
            foreach (var kv in items)
            {
                var it = kv.Value;
                string Get(string name) => it.TryGetValue(name, out var v) ? (v ?? "").Trim() : "";
                bool priceOk = double.TryParse(Get("price"), NumberStyles.Float, CultureInfo.InvariantCulture, out var price) && price >= 0;
                bool qtyOk = double.TryParse(Get("qty"), NumberStyles.Float, CultureInfo.InvariantCulture, out var qty) && qty > 0;
                double.TryParse(Get("discount"), NumberStyles.Float, CultureInfo.InvariantCulture, out var discount);
                if (Get("stock_id").Length == 0 || !priceOk || !qtyOk || discount < 0)
                    return Answer("error", $"Partida {kv.Key} invalida: se requieren clave, precio y cantidad");
                var amount = Math.Round(price * qty - discount, 2);
                subtotal += amount;
                lines.Add(new JObject { ["stock_id"] = Get("stock_id"), ["description"] = Get("description"), ["price"] = price, ["discount"] = discount, ["qty"] = qty, ["amount"] = amount });
            }

            var total = Pricing.WithIva(subtotal);
            lock (Gate)
            {
                if (Tickets.ContainsKey(reference)) return Answer("error", "Referencia duplicada: ese ticket ya existe en el portal");
                Tickets[reference] = new JObject { ["ref"] = reference, ["items"] = lines, ["subtotal"] = Math.Round(subtotal, 2), ["total"] = total, ["date"] = DateTime.Now.ToString("s") };
            }
            return Answer("success", "OK ticket " + reference + " registrado, total " + total.ToString("0.00", CultureInfo.InvariantCulture));
        }

        Reply Read(Req q)
        {
            lock (Gate)
                return Tickets.TryGetValue(q.Route["ref"], out var t) ? Reply.Json(t) : Reply.NotFound("Ticket no encontrado");
        }
    }
}
