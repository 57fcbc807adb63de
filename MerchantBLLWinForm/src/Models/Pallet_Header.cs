namespace MerchantBLLWinForm.Models
{
    /// <summary>
    /// Cabecera de un pallet (pallet_header), la llena la pantalla de control y la guarda
    /// AD_ControlPiasPiras.SaveHeader.
    /// </summary>
    public class Pallet_Header
    {
        public string Fecha_Recepcion { get; set; }
        public int IdPalletType { get; set; }
        public string Batch { get; set; }
        public int userId_Entrega { get; set; }
        public string UserName_Recibe { get; set; }
        public int warehouse_id { get; set; }
    }
}
