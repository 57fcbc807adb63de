using MySqlConnector;
using System.Configuration;
using System.Data;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Acceso a datos sobre MySqlConnector. Cada llamada abre su propia conexión con la cadena
    /// db_conn del App.config y la cierra al terminar. Un error de MySQL no se atrapa aquí: llega
    /// al llamador, que decide qué hacer (los mdl* y ModelMain tienen su propio try/catch).
    /// Varias sentencias en un solo texto se ejecutan en orden (INSERT ...; SELECT LAST_INSERT_ID()).
    /// </summary>
    public class clsConexion
    {
        private readonly string cadena = ConfigurationManager.ConnectionStrings["db_conn"].ConnectionString;

        private MySqlCommand Comando(MySqlConnection cn, string sql, MySqlParameter[] parametros, CommandType tipo)
        {
            MySqlCommand cmd = new MySqlCommand(sql, cn);
            cmd.CommandType = tipo;
            if (parametros != null)
                cmd.Parameters.AddRange(parametros);
            return cmd;
        }

        /// <summary>
        /// Filas del primer resultado que trae columnas. Sin filas regresa una tabla vacía (nunca null).
        /// </summary>
        public DataTable TraeDataTable(string sql, MySqlParameter[] parametros, CommandType tipo)
        {
            DataTable dt = new DataTable();
            using (MySqlConnection cn = new MySqlConnection(cadena))
            using (MySqlDataAdapter da = new MySqlDataAdapter(Comando(cn, sql, parametros, tipo)))
                da.Fill(dt);
            return dt;
        }

        /// <summary>
        /// Igual que TraeDataTable; no tiene llamadores más que ModelMain._GetDataTable_CBT.
        /// </summary>
        public DataTable TraeDataTable_CBT(string sql, MySqlParameter[] parametros, CommandType tipo)
        {
            return TraeDataTable(sql, parametros, tipo);
        }

        /// <summary>
        /// Para resultados de procedimientos (CALL ...): la tabla se llena dentro de un DataSet con
        /// EnforceConstraints = false, sin llaves ni restricciones (filas repetidas o nulos no
        /// impiden cargarla ni copiarla).
        /// </summary>
        public DataTable TraeDataTableWithoutConstraints(string sql, MySqlParameter[] parametros, CommandType tipo)
        {
            DataSet ds = new DataSet();
            ds.EnforceConstraints = false;
            DataTable dt = ds.Tables.Add();
            using (MySqlConnection cn = new MySqlConnection(cadena))
            using (MySqlDataAdapter da = new MySqlDataAdapter(Comando(cn, sql, parametros, tipo)))
                da.Fill(dt);
            return dt;
        }

        /// <summary>
        /// Un DataTable por cada resultado que traiga columnas ("Table", "Table1", ...).
        /// </summary>
        public DataSet TraeDataSet(string sql, MySqlParameter[] parametros, CommandType tipo)
        {
            DataSet ds = new DataSet();
            using (MySqlConnection cn = new MySqlConnection(cadena))
            using (MySqlDataAdapter da = new MySqlDataAdapter(Comando(cn, sql, parametros, tipo)))
                da.Fill(ds);
            return ds;
        }

        /// <summary>
        /// INSERT/UPDATE/DELETE: regresa el total de filas afectadas (0 si ninguna).
        /// </summary>
        public int EjecutaConsulta(string sql, MySqlParameter[] parametros, CommandType tipo)
        {
            using (MySqlConnection cn = new MySqlConnection(cadena))
            using (MySqlCommand cmd = Comando(cn, sql, parametros, tipo))
            {
                cn.Open();
                return cmd.ExecuteNonQuery();
            }
        }
    }
}
