/*
 * Holds an access token, its token type and its lifetime as read from a token response.
 */
namespace MerchantBLLWPF.Modelos
{
    public class clsWalmart
    {
        public string access_token { get; set; }
        public string token_type { get; set; }
        public int expires_in { get; set; }
    }
}
