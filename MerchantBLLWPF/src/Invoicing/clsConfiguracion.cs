using MySqlConnector;
using System.Data;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Lee un valor de m_configuration por su nombre (como los mdl*: SELECT value ... WHERE name).
    /// Sin fila regresa "" (igual que ModelMain._execScalar del programa regresa "0" sin fila, aquí
    /// un valor vacío no se confunde con un número).
    /// </summary>
    internal static class clsConfiguracion
    {
        public static string Valor(string nombre)
        {
            clsConexion conc = new clsConexion();
            DataTable dt = conc.TraeDataTable("SELECT value FROM m_configuration WHERE name = @name;",
                new MySqlParameter[] { new MySqlParameter("@name", nombre) }, CommandType.Text);
            if (dt.Rows.Count == 0 || dt.Rows[0]["value"] == System.DBNull.Value)
                return "";
            return dt.Rows[0]["value"].ToString();
        }
    }
}
