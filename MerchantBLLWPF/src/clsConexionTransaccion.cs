using MySqlConnector;
using System.Configuration;
using System.Data;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Varias sentencias en una sola transacción sobre una sola conexión (db_conn):
    /// Inicia abre la conexión y la transacción, Termina confirma (commit) y Cancela deshace
    /// (rollback); ambas cierran la conexión. Todo o nada. Los errores de MySQL llegan al llamador,
    /// que llama Cancela en su Catch. LAST_INSERT_ID() se lee en la misma conexión.
    /// </summary>
    public class clsConexionTransaccion
    {
        private readonly string cadena = ConfigurationManager.ConnectionStrings["db_conn"].ConnectionString;
        private MySqlConnection cn;
        private MySqlTransaction tran;

        public void Inicia()
        {
            cn = new MySqlConnection(cadena);
            cn.Open();
            tran = cn.BeginTransaction();
        }

        private MySqlCommand Comando(string sql, MySqlParameter[] parametros, CommandType tipo)
        {
            MySqlCommand cmd = new MySqlCommand(sql, cn, tran);
            cmd.CommandType = tipo;
            if (parametros != null)
                cmd.Parameters.AddRange(parametros);
            return cmd;
        }

        public int EjecutaConsulta(string sql, MySqlParameter[] parametros = null, CommandType tipo = CommandType.Text)
        {
            using (MySqlCommand cmd = Comando(sql, parametros, tipo))
                return cmd.ExecuteNonQuery();
        }

        public DataTable TraeDataTable(string sql, MySqlParameter[] parametros = null, CommandType tipo = CommandType.Text)
        {
            DataTable dt = new DataTable();
            using (MySqlDataAdapter da = new MySqlDataAdapter(Comando(sql, parametros, tipo)))
                da.Fill(dt);
            return dt;
        }

        public void Termina()
        {
            try
            {
                tran.Commit();
            }
            finally
            {
                cn.Close();
            }
        }

        public void Cancela()
        {
            if (cn == null)
                return;
            try
            {
                if (cn.State == ConnectionState.Open)
                    tran.Rollback();
            }
            finally
            {
                cn.Close();
            }
        }
    }
}
