using System.Data;

using MerchantBLLWPF.Modelos;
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
            return cn.TraeTabla("SP_GetUsersDeliveryReceptPallet", new MySqlParameter("@var_batch", MySqlDbType.VarChar, 20) { Value = pallet });
        }

        /// <summary>
        /// product_id y supplier_id del producto con ese codigo de barras; null si falla.
        /// </summary>
        public DataTable GetSupplierId(string barcode)
        {
            return cn.TraeTabla("SP_GetSupplierId", new MySqlParameter("@var_codebar", MySqlDbType.VarChar, 20) { Value = barcode });
        }

        /// <summary>
        /// Deja en el renglon del pallet (id de pallet y codigo de barras) el resultado de la
        /// transferencia y las ubicaciones de origen y destino.
        /// </summary>
        public void InsertEstatusTransfer(int source_location_id, int destination_location_id, string msg, int pallet_id, string barcode)
        {
            new clsConexion().EjecutaConsulta("SP_InsertEstatusTransfer", new MySqlParameter[] {
                new MySqlParameter("@var_source_location_id", MySqlDbType.Int32) { Value = source_location_id },
                new MySqlParameter("@var_destination_location_id", MySqlDbType.Int32) { Value = destination_location_id },
                new MySqlParameter("@var_status_transfer", MySqlDbType.VarChar, 255) { Value = msg },
                new MySqlParameter("@var_id_pallet_header", MySqlDbType.Int32) { Value = pallet_id },
                new MySqlParameter("@var_codebar", MySqlDbType.VarChar, 20) { Value = barcode } }, CommandType.StoredProcedure);
        }

        /// <summary>
        /// Mueve la cantidad del producto de la ubicacion origen a la destino y registra los dos
        /// movimientos en stock_move (source = id del pallet).
        /// </summary>
        public void Transfer(int product_id, int quantity, int move_type, int pallet_id, string comments, int source_location_id, int destination_location_id)
        {
            new clsConexion().EjecutaConsulta("SP_TransferPallet", new MySqlParameter[] {
                new MySqlParameter("@var_product_id", MySqlDbType.Int32) { Value = product_id },
                new MySqlParameter("@var_quantity", MySqlDbType.Int32) { Value = quantity },
                new MySqlParameter("@var_move_type_id", MySqlDbType.Int32) { Value = move_type },
                new MySqlParameter("@var_source", MySqlDbType.Int32) { Value = pallet_id },
                new MySqlParameter("@var_comments", MySqlDbType.VarChar, 255) { Value = comments },
                new MySqlParameter("@var_source_location_id", MySqlDbType.Int32) { Value = source_location_id },
                new MySqlParameter("@var_destination_location_id", MySqlDbType.Int32) { Value = destination_location_id } }, CommandType.StoredProcedure);
        }

        /// <summary>
        /// Renglones del pallet del batch ("Id Pallet", "Codogo de Barras", "Cantidad", ...,
        /// "status transfer" al final); null si falla.
        /// </summary>
        public DataTable GetPalletDetail(string pallet)
        {
            return cn.TraeTabla("SP_GetPalletDetail", new MySqlParameter("@var_batch", MySqlDbType.VarChar, 20) { Value = pallet });
        }

        public void UpdatePalletStatus(int id, int status)
        {
            new clsConexion().EjecutaConsulta("SP_UpdatePalletStatus", new MySqlParameter[] {
                new MySqlParameter("@var_id", MySqlDbType.Int32) { Value = id },
                new MySqlParameter("@var_pallet_status_id", MySqlDbType.Int32) { Value = status } }, CommandType.StoredProcedure);
        }
    }
}
