/*
 * Looks up product information for one text key through a stored procedure and returns the rows as
 * a DataTable. Each call opens its own MySQL connection using the string from AD_Conexion and
 * disposes it on exit. A lazily created static instance is reachable only through a private
 * property.
 */
using MySqlConnector;
using System;
using System.Data;

namespace MerchantBLLWinForm.AccessData
{
    public class AD_BuscaFenvevia
    {
        #region Atributos
        private AD_Conexion cn = new AD_Conexion();
        public static AD_BuscaFenvevia _instancia;
        #endregion

        private static AD_BuscaFenvevia Instancia
        {
            get
            {
                if (_instancia == null)
                {
                    _instancia = new AD_BuscaFenvevia();
                }
                return _instancia;
            }
        }
        public DataTable BuscarInfo(string fenvevia)
        {
            DataTable dt = new DataTable();
            using (MySqlConnection MyCon = new MySqlConnection(cn.conexion))
            {

                try
                {
                    MySqlCommand cmd = new MySqlCommand("SP_SelectInfoProduct", MyCon);
                    cmd.CommandType = CommandType.StoredProcedure;
                    cmd.Parameters.Clear();

                    cmd.Parameters.Add("@var_fenvevia", MySqlDbType.VarChar, 50).Value = fenvevia;

                    MyCon.Open();
                    dt.Load(cmd.ExecuteReader());
                    MyCon.Close();
                }
                catch (Exception)
                {
                    // Any failure, including connection or procedure errors, returns null instead
                    // of throwing, so callers must check for null.
                    dt = null;
                }

            }
            return dt;
        }
    }
}
