/*
 * Pallet reception and return records are read from and written to MySQL, each through one stored
 * procedure. Every method builds its own connection from the connection string in the shared
 * AD_Conexion field, runs the procedure, and disposes the connection. Failures are never thrown to
 * callers. Each method reports them its own way: a null table, a zero id, or the exception
 * message. SaveHeader hands back a new header Id, and SaveDetail sends a header id with each
 * detail row it inserts.
 */
using System;
using System.Data;

using MerchantBLLWinForm.Models;

using MySqlConnector;

namespace MerchantBLLWinForm.AccessData
{
    public class AD_ControlPiasPiras
    {
        /// <summary>
        /// Only its connection string is used. Each method opens a fresh MySqlConnection from it,
        /// so no connection is held open or shared between calls.
        /// </summary>
        AD_Conexion cn = new AD_Conexion();
        public static AD_ControlPiasPiras _instancia;
        /// <summary>
        /// Creates the instance on first read and returns that same object on every later read.
        /// </summary>
        private static AD_ControlPiasPiras Instancia
        {
            get
            {
                if (_instancia == null)
                {
                    _instancia = new AD_ControlPiasPiras();
                }
                return _instancia;
            }
        }

        // Personas-Logistica Invertida
        public DataTable GetUsers()
        {
            // Calls the procedure with no parameters and loads every row it returns. On any
            // exception the result is null, not an empty table, so callers must tell failure
            // (null) apart from no rows (Rows.Count == 0).
            DataTable tabla = new DataTable();
            // The using block disposes the connection even when Open or ExecuteReader throws, so
            // the explicit Close only matters on the success path.
            using (MySqlConnection cn = new MySqlConnection(this.cn.conexion))
            {
                try
                {
                    MySqlCommand cmd = new MySqlCommand("SP_SelectUsersReceptionReturns", cn);

                    cmd.CommandType = CommandType.StoredProcedure;
                    cmd.Parameters.Clear();
                    cn.Open();
                    tabla.Load(cmd.ExecuteReader());
                    cn.Close();

                    return tabla;
                }
                catch (Exception ex)
                {
                    tabla = null;
                }
                return tabla;
            }
        }

        public DataTable GetInfoProduct(string codebar)
        {
            // Looks up a product by bar code, sent as a VarChar parameter of size 20. It follows
            // the same convention as GetUsers: rows on success, null on any exception.
            DataTable tabla = new DataTable();
            using (MySqlConnection cn = new MySqlConnection(this.cn.conexion))
            {
                try
                {
                    MySqlCommand cmd = new MySqlCommand("SP_GetInfoProduct", cn);

                    cmd.CommandType = CommandType.StoredProcedure;
                    cmd.Parameters.Clear();
                    cmd.Parameters.Add("@var_codebar", MySqlDbType.VarChar, 20).Value = codebar;
                    cn.Open();
                    tabla.Load(cmd.ExecuteReader());
                    cn.Close();

                    return tabla;
                }
                catch (Exception ex)
                {
                    tabla = null;
                }
                return tabla;
            }
        }

        public long SaveHeader(Pallet_Header pallet_Header)
        {
            // Zero doubles as the failure value, so callers cannot tell a failed insert from an
            // empty result set.
            long response = 0;

            using (MySqlConnection cn = new MySqlConnection(this.cn.conexion))
            {
                try
                {
                    DataTable tabla = new DataTable();

                    MySqlCommand cmd = new MySqlCommand("SP_InsertPälletHeader", cn);

                    cmd.CommandType = CommandType.StoredProcedure;
                    cmd.Parameters.Clear();
                    cmd.Parameters.Add("@var_IdPalletType", MySqlDbType.Int32);
                    cmd.Parameters.Add("@var_Batch", MySqlDbType.VarChar, 20);
                    cmd.Parameters.Add("@var_userId_Entrega", MySqlDbType.Int32);
                    cmd.Parameters.Add("@var_UserName_Recibe", MySqlDbType.VarChar, 30);
                    cmd.Parameters.Add("@var_warehouse_id", MySqlDbType.Int32);

                    cmd.Parameters["@var_IdPalletType"].Value = pallet_Header.IdPalletType;
                    cmd.Parameters["@var_Batch"].Value = pallet_Header.Batch;
                    cmd.Parameters["@var_userId_Entrega"].Value = pallet_Header.userId_Entrega;
                    cmd.Parameters["@var_UserName_Recibe"].Value = pallet_Header.UserName_Recibe;
                    cmd.Parameters["@var_warehouse_id"].Value = pallet_Header.warehouse_id;


                    cn.Open();
                    // ExecuteReader is used instead of ExecuteNonQuery because the new header's Id
                    // comes back as a result set that has to be read.
                    tabla.Load(cmd.ExecuteReader());
                    cn.Close();

                    if (tabla.Rows.Count > 0)
                    {
                        // Only the first row is read, and its value is converted through its
                        // string form. For example, a cell holding 42 becomes "42" and then 42L. A
                        // DBNull cell gives "" and a non-numeric one gives other text; both make
                        // Convert.ToInt64 throw, which the catch turns into 0.
                        response = Convert.ToInt64(tabla.Rows[0]["Id"].ToString());
                    }
                    else
                    {
                        response = 0;
                    }
                }
                catch (Exception ex)
                {
                    return response = 0;
                }
            }

            return response;
        }

        public string SaveDetail(Pallet_Detail _Detail)
        {
            // Inserts one detail row tied to a header through IdPalletHeader. The result is "" on
            // success and the exception message on failure, so callers must check for an empty
            // string, not null.
            using (MySqlConnection cn = new MySqlConnection(this.cn.conexion))
            {
                try
                {
                    MySqlCommand cmd = new MySqlCommand("SP_InsertPalletDetail", cn);

                    cmd.CommandType = CommandType.StoredProcedure;
                    cmd.Parameters.Clear();
                    // Int64, matching the long header id that SaveHeader returns.
                    cmd.Parameters.Add("@var_IdPalletHeader", MySqlDbType.Int64);
                    cmd.Parameters.Add("@var_Codebar", MySqlDbType.VarChar, 13);
                    cmd.Parameters.Add("@var_Sku", MySqlDbType.VarChar, 15);
                    cmd.Parameters.Add("@var_Seller_sku", MySqlDbType.VarChar, 30);
                    cmd.Parameters.Add("@var_Proveedor", MySqlDbType.Int64);
                    cmd.Parameters.Add("@var_Cantidad", MySqlDbType.Int64);
                    cmd.Parameters.Add("@var_CostoUnitario", MySqlDbType.Decimal, 16);
                    cmd.Parameters.Add("@var_CostoTotal", MySqlDbType.Decimal, 16);
                    cmd.Parameters.Add("@var_Item", MySqlDbType.VarChar, 256);

                    cmd.Parameters["@var_IdPalletHeader"].Value = _Detail.IdPalletHeader;
                    cmd.Parameters["@var_Codebar"].Value = _Detail.Codebar;
                    cmd.Parameters["@var_Sku"].Value = _Detail.Sku;
                    cmd.Parameters["@var_Seller_sku"].Value = _Detail.Seller_sku;
                    cmd.Parameters["@var_Proveedor"].Value = _Detail.Proveedor;
                    cmd.Parameters["@var_Cantidad"].Value = _Detail.Cantidad;
                    cmd.Parameters["@var_CostoUnitario"].Value = _Detail.CostoUnitario;
                    cmd.Parameters["@var_CostoTotal"].Value = _Detail.CostoTotal;
                    cmd.Parameters["@var_Item"].Value = _Detail.Item;

                    cn.Open();
                    // No rows are read back. Success means only that no exception was raised.
                    cmd.ExecuteNonQuery();
                    cn.Close();
                }
                catch (Exception ex)
                {
                    return ex.Message;
                }
            }
            return "";
        }

        public DataTable ValidaBatch(string batch)
        {
            // Returns whatever rows SP_GetBatch yields for the given batch code (VarChar 20), or
            // null if anything throws. An empty table and a null result therefore mean different
            // things.
            DataTable tabla = new DataTable();
            using (MySqlConnection cn = new MySqlConnection(this.cn.conexion))
            {
                try
                {
                    MySqlCommand cmd = new MySqlCommand("SP_GetBatch", cn);

                    cmd.CommandType = CommandType.StoredProcedure;
                    cmd.Parameters.Clear();
                    cmd.Parameters.Add("@var_batch", MySqlDbType.VarChar, 20).Value = batch;
                    cn.Open();
                    tabla.Load(cmd.ExecuteReader());
                    cn.Close();

                    return tabla;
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
