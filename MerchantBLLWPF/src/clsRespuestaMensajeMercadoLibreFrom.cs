using System;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Partes de un mensaje de Mercado Libre (clsRespuestaMensajeMercadoLibre.from / .to /
    /// .message_date), con los nombres del JSON.
    /// </summary>
    public class RespuestaFrom
    {
        public long user_id { get; set; }
        public string email { get; set; }
        public string name { get; set; }
    }

    public class RespuestaTo
    {
        public long user_id { get; set; }
        public string email { get; set; }
    }

    public class MessageDate
    {
        public DateTime? received { get; set; }
        public DateTime? available { get; set; }
        public DateTime? notified { get; set; }
        public DateTime? created { get; set; }
        public DateTime? read { get; set; }
    }
}
