// Stand-in for the outside web services (stubs/ApiServer): what the server created while it runs,
// kept in memory — shipments (with their labels and tracking events), issued tokens and marketplace
// order updates. Nothing survives a restart.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography;
using Newtonsoft.Json.Linq;

namespace ApiServer
{
    public sealed class Shipment
    {
        public string Carrier;
        public string Tracking;
        public string Service;
        public string FromZip;
        public string ToZip;
        public double WeightKg;
        public string Sender;
        public string Recipient;
        public string Reference;
        public DateTime Created = DateTime.Now;
        public byte[] LabelPdf;
        public string LabelZpl;
        /// <summary>Anything else a service wants to keep (counter, quote token, package list …).</summary>
        public JObject Extra = new JObject();
    }

    /// <summary>One step of a shipment's life: 0 created … 4 delivered.</summary>
    public sealed class TrackEvent
    {
        public int Step;
        public DateTime When;
    }

    public static class Store
    {
        /// <summary>Minutes between two tracking steps of a shipment (created, picked up, in transit,
        /// out for delivery, delivered). Set from the command line.</summary>
        public static double StepMinutes = 1;

        static readonly object Gate = new object();
        static readonly Dictionary<string, Shipment> Shipments = new Dictionary<string, Shipment>(StringComparer.OrdinalIgnoreCase);
        static readonly Dictionary<string, DateTime> Tokens = new Dictionary<string, DateTime>();
        static readonly Dictionary<string, JObject> Orders = new Dictionary<string, JObject>(StringComparer.OrdinalIgnoreCase);
        static readonly RandomNumberGenerator Rng = RandomNumberGenerator.Create();

        // ---- shipments -------------------------------------------------------------------------

        public static Shipment AddShipment(Shipment s)
        {
            lock (Gate) Shipments[s.Carrier + "|" + s.Tracking] = s;
            return s;
        }

        public static Shipment FindShipment(string carrier, string tracking)
        {
            if (string.IsNullOrEmpty(tracking)) return null;
            lock (Gate) return Shipments.TryGetValue(carrier + "|" + tracking.Trim(), out var s) ? s : null;
        }

        /// <summary>A shipment of any carrier by its tracking number (for multi-carrier trackers).</summary>
        public static Shipment FindAnyShipment(string tracking)
        {
            if (string.IsNullOrEmpty(tracking)) return null;
            lock (Gate) return Shipments.Values.FirstOrDefault(s => string.Equals(s.Tracking, tracking.Trim(), StringComparison.OrdinalIgnoreCase));
        }

        public static List<Shipment> ShipmentsWhere(Func<Shipment, bool> pred)
        {
            lock (Gate) return Shipments.Values.Where(pred).ToList();
        }

        /// <summary>The events a shipment has reached by now, oldest first.</summary>
        public static List<TrackEvent> Events(Shipment s)
        {
            var step = StepMinutes <= 0 ? 4 : (int)Math.Min(4, (DateTime.Now - s.Created).TotalMinutes / StepMinutes);
            return Enumerable.Range(0, step + 1)
                .Select(i => new TrackEvent { Step = i, When = s.Created.AddMinutes(i * Math.Max(StepMinutes, 0)) })
                .ToList();
        }

        // ---- tokens ----------------------------------------------------------------------------

        /// <summary>Issues a new random token for a service, valid for the given seconds.</summary>
        public static string IssueToken(string service, int seconds = 3600)
        {
            var token = RandomText(40);
            lock (Gate) Tokens[service + "|" + token] = DateTime.Now.AddSeconds(seconds);
            return token;
        }

        /// <summary>True only for a token this server issued to this service and not yet expired.</summary>
        public static bool TokenValid(string service, string token)
        {
            if (string.IsNullOrEmpty(token)) return false;
            lock (Gate) return Tokens.TryGetValue(service + "|" + token.Trim(), out var until) && until > DateTime.Now;
        }

        // ---- marketplace orders (status updates) ---------------------------------------------------

        /// <summary>Stores the latest state of an order and appends the update to its history.</summary>
        public static JObject UpdateOrder(string service, string orderId, string status, JToken detail = null)
        {
            lock (Gate)
            {
                var key = service + "|" + orderId;
                if (!Orders.TryGetValue(key, out var o))
                {
                    o = new JObject { ["order_id"] = orderId, ["history"] = new JArray() };
                    Orders[key] = o;
                }
                o["status"] = status;
                o["updated"] = DateTime.Now.ToString("s");
                if (detail != null) o["detail"] = detail.DeepClone();
                ((JArray)o["history"]).Add(new JObject { ["status"] = status, ["date"] = DateTime.Now.ToString("s"), ["detail"] = detail?.DeepClone() });
                return (JObject)o.DeepClone();
            }
        }

        public static JObject FindOrder(string service, string orderId)
        {
            lock (Gate) return Orders.TryGetValue(service + "|" + orderId, out var o) ? (JObject)o.DeepClone() : null;
        }

        /// <summary>Copies of every order stored for a service.</summary>
        public static List<JObject> OrdersOf(string service)
        {
            lock (Gate)
                return Orders.Where(kv => kv.Key.StartsWith(service + "|", StringComparison.OrdinalIgnoreCase))
                    .Select(kv => (JObject)kv.Value.DeepClone()).ToList();
        }

        // ---- numbers -----------------------------------------------------------------------------

        static readonly HashSet<string> Issued = new HashSet<string>();

        /// <summary>A fresh number of the given digits (first digit not 0), never handed out twice.</summary>
        public static string NewDigits(int digits, string prefix = "")
        {
            lock (Gate)
            {
                while (true)
                {
                    var b = new byte[digits];
                    Rng.GetBytes(b);
                    var chars = b.Select((x, i) => (char)('0' + (i == 0 ? 1 + x % 9 : x % 10))).ToArray();
                    var n = prefix + new string(chars);
                    if (Issued.Add(n)) return n;
                }
            }
        }

        public static string RandomText(int length)
        {
            const string abc = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789";
            var b = new byte[length];
            lock (Gate) Rng.GetBytes(b);
            return new string(b.Select(x => abc[x % abc.Length]).ToArray());
        }
    }
}
