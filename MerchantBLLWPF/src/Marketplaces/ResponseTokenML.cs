namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Respuesta de POST /oauth/token de Mercado Libre (grant_type=refresh_token). Cada renovación
    /// trae un refresh_token nuevo que reemplaza al anterior.
    /// </summary>
    public class ResponseTokenML
    {
        public string access_token { get; set; }
        public string token_type { get; set; }
        public int expires_in { get; set; }
        public string refresh_token { get; set; }
    }
}
