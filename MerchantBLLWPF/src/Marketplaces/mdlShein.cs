/*
 * Stamps Shein's shipping labels: each method hands the label link and sale order id to
 * clsEtiquetaPdf.Estampa. The carriers differ only in the page size and the two signed offsets
 * they pass.
 */
namespace MerchantBLLWPF.Modelos
{
    /// <summary>Shein: los ManipulatePdf* de sus paqueterías (ver clsEtiquetaPdf.Estampa).</summary>
    public class mdlShein
    {
        /// <summary>
        /// These first two pass zero width and height, while the ones from RedPack down pass the
        /// 4x6 size constants.
        /// </summary>
        public string ManipulatePdf(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, 0, 0, -14, -14);
        public string ManipulatePdfPaqueteExpress(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, 0, 0, -14, 14);
        public string ManipulatePdfRedPack(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, clsEtiquetaPdf.Ancho4x6, clsEtiquetaPdf.Alto4x6, 10, -10);
        public string ManipulatePdfSheiniMile(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, clsEtiquetaPdf.Ancho4x6, clsEtiquetaPdf.Alto4x6, -10, -10);
        /// <summary>
        /// This differs from ManipulatePdfSheiniMile only in the sign of the last offset (10
        /// instead of -10).
        /// </summary>
        public string ManipulatePdfSheinJT(string StrLinkShipping, string sale_order_id) => clsEtiquetaPdf.Estampa(StrLinkShipping, sale_order_id, clsEtiquetaPdf.Ancho4x6, clsEtiquetaPdf.Alto4x6, -10, 10);
    }
}
