using System;
using System.Data;

using MySqlConnector;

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
            DataTable tabla = new DataTable();
            using (MySqlConnection cn = new MySqlConnection(this.cn.conexion))
            {
                try
                {
                    MySqlDataReader dataReader;
                    MySqlCommand cmd = new MySqlCommand("SP_GetWarehouse", cn);

                    cmd.CommandType = CommandType.StoredProcedure;
                    cmd.Parameters.Clear();
                    cn.Open();
                    dataReader = cmd.ExecuteReader();
                    tabla.Load(dataReader);
                    cn.Close();
                }
                catch (Exception ex)
                {
                    tabla = null;
                }
                return tabla;
            }
        }
    }
}
