namespace MerchantBLLWinForm.Models
{
    /// <summary>
    /// Renglon de un pallet (pallet_detail), lo guarda AD_ControlPiasPiras.SaveDetail.
    /// Cantidad es texto: la pantalla la compara con "" y "0" antes de guardar.
    /// </summary>
    public class Pallet_Detail
    {
        public long IdPalletHeader { get; set; }
        public string Codebar { get; set; }
        public string Sku { get; set; }
        public string Seller_sku { get; set; }
        public long Proveedor { get; set; }
        public string Cantidad { get; set; }
        public decimal CostoUnitario { get; set; }
        public decimal CostoTotal { get; set; }
        public string Item { get; set; }
    }
}
