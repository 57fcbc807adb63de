using System.Data;

namespace MerchantBLLWinForm.AccessData
{
    public class AD_ListadoPallets
    {
        AD_Conexion cn = new AD_Conexion();
        public static AD_ListadoPallets _instancia;
        private static AD_ListadoPallets Instancia
        {
            get
            {
                if (_instancia == null)
                {
                    _instancia = new AD_ListadoPallets();
                }
                return _instancia;
            }
        }

        /// <summary>
        /// Almacenes para el filtro (carrier_id = id, carrier_name = nombre), del mismo
        /// procedimiento que usa la recepcion de pallets; null si falla.
        /// </summary>
        public DataTable GetWareHouse()
        {
            return cn.TraeTabla("SP_GetWarehouse");
        }
    }
}
