namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Respuesta del servicio REST de entregas de Mikels (ModelDropshippingMikels._sendMikelsRest):
    /// el código de la transacción con que queda registrada la entrega.
    /// </summary>
    public class clsRespuestaMikels
    {
        public string TransactionCode { get; set; }
    }
}
