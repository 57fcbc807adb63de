// Stand-in for the Linio Seller Center API, Action=GetOrder (replaces the Seller Center endpoint) for
// MerchantBLLWPF Marketplaces/mdlLinio2.cs GetOrder. (mdlLinio.GetOrder reads GET /linio/order of Linio.cs.)
//
// Settings that point here (m_configuration name -> value):
//   ENDPOINT_LN2_API -> http://127.0.0.1:8089/linio/sellercenter
//   USER_ID_LN2      -> any non-empty text (sent as UserID)
//   ENDPOINT_LN_GETORDER -> http://127.0.0.1:8089/linio/order   (Linio.cs; for mdlLinio)
// Orders are the ones Linio.cs keeps (ready-to-ship sets "ready_to_ship"); an order number not seen
// before becomes a "pending" order there, so both clients read the same state afterwards.
using System;
using Newtonsoft.Json.Linq;

namespace ApiServer.Services
{
    public sealed class LinioSellerCenter : IService
    {
        const string Service = "LINIO";

        public void Register(Router r)
        {
            r.Get("/linio/sellercenter", Call);
        }

        static Reply Error(int status, string code, string message) =>
            Reply.Json(new JObject
            {
                ["ErrorResponse"] = new JObject
                {
                    ["Head"] = new JObject { ["RequestAction"] = "GetOrder", ["ErrorType"] = "Sender", ["ErrorCode"] = code, ["ErrorMessage"] = message },
                },
            }, status);

        Reply Call(Req q)
        {
            if (string.IsNullOrWhiteSpace(q.Query["UserID"])) return Error(400, "7", "E007: Login failed. Signature mismatching");
            if (q.Query["Action"] != "GetOrder") return Error(400, "8", "E008: Invalid Action");
            var id = q.Query["OrderId"]?.Trim();
            if (string.IsNullOrEmpty(id)) return Error(400, "14", "E014: Invalid OrderId");
            var o = Store.FindOrder(Service, id) ?? Store.UpdateOrder(Service, id, "pending");
            return Reply.Json(new JObject
            {
                ["SuccessResponse"] = new JObject
                {
                    ["Head"] = new JObject { ["RequestId"] = "", ["RequestAction"] = "GetOrder", ["ResponseType"] = "Orders", ["Timestamp"] = DateTime.Now.ToString("s") },
                    ["Body"] = new JObject
                    {
                        ["Orders"] = new JObject
                        {
                            ["Order"] = new JArray(new JObject
                            {
                                ["OrderId"] = id,
                                ["OrderNumber"] = id,
                                ["Statuses"] = new JArray(o["status"]),
                                ["UpdatedAt"] = o["updated"],
                            }),
                        },
                    },
                },
            });
        }
    }
}
