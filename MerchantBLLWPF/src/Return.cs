/*
 * Plain property bag with no JSON attributes, so a serializer maps each property by its own name
 * and every value is held as text.
 */
namespace MerchantBLLWPF.Modelos
{
    public class Return
    {

        public string flete { get; set; }
        public string recoleccion { get; set; }
        public string entrega_ad { get; set; }
        public string maniobras_ocurre { get; set; }
        public string seguro { get; set; }
        public string cpac { get; set; }
        public string otros { get; set; }
        /// <summary>
        /// Amounts such as this and total are strings and must be parsed before any arithmetic.
        /// </summary>
        public string t_importe { get; set; }
        public string iva { get; set; }
        public string iva_r_cliente { get; set; }
        public string total { get; set; }
        public string tarifa_unica { get; set; }
        /// <summary>
        /// Error data travels in the same object as the other values, so a caller reads these two
        /// properties to tell a failed result apart.
        /// </summary>
        public string error { get; set; }
        public string descripcion_error { get; set; }
        public string t_peso { get; set; }
        public string numero_rastreo { get; set; }
        public string dias_transito { get; set; }
        public string dias_entrega_ead { get; set; }
        public string sucursal_entrega { get; set; }

    }
}
