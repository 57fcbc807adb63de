// Stand-in for Zoho's OAuth token service (replaces accounts.zoho.com /oauth/v2/token) for MerchantUltimate
// ModelZoho.vb _RefreshZohoToken, as WarehouseWeeklyDemandExctractionsReport._NewG1 calls it.
//
// Settings that point here (m_configuration name -> value):
//   TOKEN-URL-ZOHO -> http://127.0.0.1:8089/zoho/oauth/v2/token
//   client_id_zoho, client_secret_zoho, refresh_token_zoho -> any non-empty text
//   TOKEN-REFRESH-ZOHO <- written by the program with the access token issued here
// The refresh-token grant issues a new access token (1 hour). As Zoho does, a refused grant is still
// HTTP 200, with {"error": …} and no access token.
using Newtonsoft.Json.Linq;

namespace ApiServer.Services
{
    public sealed class Zoho : IService
    {
        const string Service = "ZOHO";

        public void Register(Router r)
        {
            r.Post("/zoho/oauth/v2/token", Token);
        }

        Reply Token(Req q)
        {
            var f = q.Form();
            if (f["grant_type"] != "refresh_token") return Reply.Json(new JObject { ["error"] = "unsupported_grant_type" });
            if (string.IsNullOrWhiteSpace(f["client_id"]) || string.IsNullOrWhiteSpace(f["client_secret"]))
                return Reply.Json(new JObject { ["error"] = "invalid_client" });
            if (string.IsNullOrWhiteSpace(f["refresh_token"])) return Reply.Json(new JObject { ["error"] = "invalid_code" });
            return Reply.Json(new JObject
            {
                ["access_token"] = "1000." + Store.IssueToken(Service),
                ["api_domain"] = Program.BaseUrl + "/zoho",
                ["token_type"] = "Bearer",
                ["expires_in"] = 3600,
            });
        }
    }
}
