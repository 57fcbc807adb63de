using System;
using System.Configuration;
using System.Data;

using MySqlConnector;

namespace MerchantBLLWinForm.AccessData
{
    /// <summary>
    /// Cadena de conexión de las clases AD_: la misma entrada db_conn del App.config que usan
    /// clsConexion y ModelMain.
    /// </summary>
    public class AD_Conexion
    {
        public string conexion = ConfigurationManager.ConnectionStrings["db_conn"].ConnectionString;

        /// <summary>
        /// Lo que regresa el procedimiento almacenado, en su propia conexión; null si falla.
        /// </summary>
        public DataTable TraeTabla(string procedimiento, params MySqlParameter[] parametros)
        {
            DataTable tabla = new DataTable();
            using (MySqlConnection cn = new MySqlConnection(conexion))
            {
                try
                {
                    MySqlCommand cmd = new MySqlCommand(procedimiento, cn);
                    cmd.CommandType = CommandType.StoredProcedure;
                    cmd.Parameters.AddRange(parametros);
                    cn.Open();
                    tabla.Load(cmd.ExecuteReader());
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
