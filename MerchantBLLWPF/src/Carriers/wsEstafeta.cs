// Tipos del servicio de etiquetas de Estafeta que ModelEstafeta._createEstafetaLabel crea (la
// referencia de servicio no venia). Solo se llenan: el sobre SOAP que se manda lo arma
// ModelEstafeta a mano y lo envia a ENDPOINT_ESTAFETACREATELABEL.
namespace MerchantBLLWPF.wsEstafeta
{
    public class EstafetaLabelService
    {
    }

    public class EstafetaLabelRequest
    {
        public string customerNumber { get; set; }
        public string login { get; set; }
        public int paperType { get; set; }
        public string password { get; set; }
        public int quadrant { get; set; }
        public string suscriberId { get; set; }
    }
}
