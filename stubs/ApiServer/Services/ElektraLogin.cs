// Stand-in for the Elektra (VTEX) app-token login, POST api/vtexid/apptoken/login, for MerchantBLLWPF
// Marketplaces/mdlElektra.cs Login (its GetOrder reads GET …/orders/<id> of Elektra.cs).
//
// Settings that point here (m_configuration name -> value):
//   ENDPOINT_EK_LOGIN      -> http://127.0.0.1:8089/elektra/api/vtexid/apptoken/login
//   APPKEY_EK, APPTOKEN_EK -> any non-empty text
// Answers like VTEX: 200 with authStatus "Success" and a token this server issues, or authStatus
// "WrongCredentials" when a key is missing.
using Newtonsoft.Json.Linq;

namespace ApiServer.Services
{
    public sealed class ElektraLogin : IService
    {
        const string Service = "ELEKTRA";

        public void Register(Router r)
        {
            r.Post("/elektra/api/vtexid/apptoken/login", Login);
        }

        Reply Login(Req q)
        {
            var body = q.Json();
            if (string.IsNullOrWhiteSpace((string)body?["appkey"]) || string.IsNullOrWhiteSpace((string)body?["apptoken"]))
                return Reply.Json(new JObject { ["authStatus"] = "WrongCredentials", ["token"] = null });
            return Reply.Json(new JObject { ["authStatus"] = "Success", ["token"] = Store.IssueToken(Service, 86400), ["expires"] = 86400 });
        }
    }
}
