using MySqlConnector;
using System.Data;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Lo que comparten los clientes de marketplaces de esta carpeta: leer y guardar valores de
    /// m_configuration y escribir en sale_order_header el estatus que regresa el marketplace
    /// (la columna shipping_status es la que las bitácoras muestran como ml_shipping_status).
    /// </summary>
    internal static class clsMarketplace
    {
        /// <summary>
        /// Valor de un nombre de m_configuration. Si el nombre no existe, Rows[0] lanza la excepción
        /// y el try/catch del cliente que llama decide.
        /// </summary>
        internal static string Valor(string name)
        {
            clsConexion cone = new clsConexion();
            DataTable dt = cone.TraeDataTable("SELECT `value` FROM m_configuration WHERE name = @name;", new MySqlParameter[] {
                new MySqlParameter("@name", name),
            }, CommandType.Text);
            return dt.Rows[0]["value"].ToString();
        }

        /// <summary>
        /// Guarda un token renovado en su renglón de m_configuration (el renglón debe existir).
        /// </summary>
        internal static void GuardaValor(string name, string value)
        {
            clsConexion cone = new clsConexion();
            cone.EjecutaConsulta("UPDATE m_configuration SET `value` = @value, date_upd = NOW() WHERE name = @name;", new MySqlParameter[] {
                new MySqlParameter("@value", value),
                new MySqlParameter("@name", name),
            }, CommandType.Text);
        }

        /// <summary>
        /// Escribe el estatus del marketplace en los pedidos con esa referencia. La guía y la
        /// paquetería sólo se reemplazan cuando el marketplace trae una; el subestatus siempre
        /// (null lo limpia). Regresa las filas afectadas.
        /// </summary>
        internal static int ActualizaPedido(string reference_order_number, string status, string substatus, string tracking_number, string provider)
        {
            clsConexion cone = new clsConexion();
            return cone.EjecutaConsulta("UPDATE sale_order_header SET shipping_status = @status, shipping_substatus = @substatus, " +
                "tracking_number = IF(@tracking_number = '', tracking_number, @tracking_number), " +
                "shipment_provider = IF(@provider = '', shipment_provider, @provider) " +
                "WHERE reference_order_number = @reference_order_number;", new MySqlParameter[] {
                new MySqlParameter("@status", status),
                new MySqlParameter("@substatus", (object)substatus ?? System.DBNull.Value),
                new MySqlParameter("@tracking_number", tracking_number ?? ""),
                new MySqlParameter("@provider", provider ?? ""),
                new MySqlParameter("@reference_order_number", reference_order_number),
            }, CommandType.Text);
        }
    }
}
