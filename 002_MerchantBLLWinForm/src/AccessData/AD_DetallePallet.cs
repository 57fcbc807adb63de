using System;
using System.Data;

using MySqlConnector;

namespace MerchantBLLWinForm.AccessData
{
    /// <summary>
    /// Detalle de un pallet: usuarios, renglones, transferencias y estatus. Cada metodo abre y
    /// cierra su propia conexion, como AD_ControlPiasPiras.
    /// </summary>
    public class AD_DetallePallet
    {
        AD_Conexion cn = new AD_Conexion();
        public static AD_DetallePallet _instancia;
        private static AD_DetallePallet Instancia
        {
            get
            {
                if (_instancia == null)
                {
                    _instancia = new AD_DetallePallet();
                }
                return _instancia;
            }
        }

        /// <summary>
        /// Quien entrega y quien recibe el pallet del batch (columnas "Entrega" y "Recibe"); null si falla.
        /// </summary>
        public DataTable GetUsersDeliveryReceptPallet(string pallet)
        {
            DataTable tabla = new DataTable();
            using (MySqlConnection cn = new MySqlConnection(this.cn.conexion))
            {
                try
                {
                    MySqlDataReader dataReader;
                    MySqlCommand cmd = new MySqlCommand("SP_GetUsersDeliveryReceptPallet", cn);

                    cmd.CommandType = CommandType.StoredProcedure;
                    cmd.Parameters.Clear();
                    cmd.Parameters.Add("@var_batch", MySqlDbType.VarChar, 20).Value = pallet;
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

        /// <summary>
        /// product_id y supplier_id del producto con ese codigo de barras; null si falla.
        /// </summary>
        public DataTable GetSupplierId(string barcode)
        {
            DataTable tabla = new DataTable();
            using (MySqlConnection cn = new MySqlConnection(this.cn.conexion))
            {
                try
                {
                    MySqlDataReader dataReader;
                    MySqlCommand cmd = new MySqlCommand("SP_GetSupplierId", cn);

                    cmd.CommandType = CommandType.StoredProcedure;
                    cmd.Parameters.Clear();
                    cmd.Parameters.Add("@var_codebar", MySqlDbType.VarChar, 20).Value = barcode;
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

        /// <summary>
        /// Deja en el renglon del pallet (id de pallet y codigo de barras) el resultado de la
        /// transferencia y las ubicaciones de origen y destino.
        /// </summary>
        public void InsertEstatusTransfer(int source_location_id, int destination_location_id, string msg, int pallet_id, string barcode)
        {
            using (MySqlConnection cn = new MySqlConnection(this.cn.conexion))
            {
                MySqlCommand cmd = new MySqlCommand("SP_InsertEstatusTransfer", cn);

                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Clear();
                cmd.Parameters.Add("@var_source_location_id", MySqlDbType.Int32).Value = source_location_id;
                cmd.Parameters.Add("@var_destination_location_id", MySqlDbType.Int32).Value = destination_location_id;
                cmd.Parameters.Add("@var_status_transfer", MySqlDbType.VarChar, 255).Value = msg;
                cmd.Parameters.Add("@var_id_pallet_header", MySqlDbType.Int32).Value = pallet_id;
                cmd.Parameters.Add("@var_codebar", MySqlDbType.VarChar, 20).Value = barcode;
                cn.Open();
                cmd.ExecuteNonQuery();
                cn.Close();
            }
        }

        /// <summary>
        /// Mueve la cantidad del producto de la ubicacion origen a la destino y registra los dos
        /// movimientos en stock_move (source = id del pallet).
        /// </summary>
        public void Transfer(int product_id, int quantity, int move_type, int pallet_id, string comments, int source_location_id, int destination_location_id)
        {
            using (MySqlConnection cn = new MySqlConnection(this.cn.conexion))
            {
                MySqlCommand cmd = new MySqlCommand("SP_TransferPallet", cn);

                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Clear();
                cmd.Parameters.Add("@var_product_id", MySqlDbType.Int32).Value = product_id;
                cmd.Parameters.Add("@var_quantity", MySqlDbType.Int32).Value = quantity;
                cmd.Parameters.Add("@var_move_type_id", MySqlDbType.Int32).Value = move_type;
                cmd.Parameters.Add("@var_source", MySqlDbType.Int32).Value = pallet_id;
                cmd.Parameters.Add("@var_comments", MySqlDbType.VarChar, 255).Value = comments;
                cmd.Parameters.Add("@var_source_location_id", MySqlDbType.Int32).Value = source_location_id;
                cmd.Parameters.Add("@var_destination_location_id", MySqlDbType.Int32).Value = destination_location_id;
                cn.Open();
                cmd.ExecuteNonQuery();
                cn.Close();
            }
        }

        /// <summary>
        /// Renglones del pallet del batch ("Id Pallet", "Codogo de Barras", "Cantidad", ...,
        /// "status transfer" al final); null si falla.
        /// </summary>
        public DataTable GetPalletDetail(string pallet)
        {
            DataTable tabla = new DataTable();
            using (MySqlConnection cn = new MySqlConnection(this.cn.conexion))
            {
                try
                {
                    MySqlDataReader dataReader;
                    MySqlCommand cmd = new MySqlCommand("SP_GetPalletDetail", cn);

                    cmd.CommandType = CommandType.StoredProcedure;
                    cmd.Parameters.Clear();
                    cmd.Parameters.Add("@var_batch", MySqlDbType.VarChar, 20).Value = pallet;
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

        public void UpdatePalletStatus(int id, int status)
        {
            using (MySqlConnection cn = new MySqlConnection(this.cn.conexion))
            {
                MySqlCommand cmd = new MySqlCommand("SP_UpdatePalletStatus", cn);

                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Clear();
                cmd.Parameters.Add("@var_id", MySqlDbType.Int32).Value = id;
                cmd.Parameters.Add("@var_pallet_status_id", MySqlDbType.Int32).Value = status;
                cn.Open();
                cmd.ExecuteNonQuery();
                cn.Close();
            }
        }
    }
}
