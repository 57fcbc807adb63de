using System.Data;

using MerchantBLLWPF.Modelos;
using MySqlConnector;

namespace MerchantBLLWinForm
{
    /// <summary>
    /// Recepción de paquetes: cada guía escaneada marca como recibidas (estatus 2, fecha de
    /// recepción) las devoluciones registradas con esa guía, con su rastreo en return_track.
    /// La forma y el escaneo son los de RecepcionPaquete; aquí, la tabla `return`.
    /// </summary>
    public class RetunrsReception : RecepcionPaquete
    {
        public RetunrsReception() : base("Seller SKU", "Orden")
        {
            Name = "RetunrsReception";
            Text = "Recepción de paquetes";
        }

        protected override DataTable Devoluciones(clsConexion cn, string guia)
        {
            return cn.TraeDataTable("SELECT id_return, current_status AS status_id, seller_sku, reference_order_number FROM `return` WHERE tracking_number = @tracking_number",
                new MySqlParameter[] { new MySqlParameter("@tracking_number", guia) }, CommandType.Text);
        }

        protected override void MarcaRecibida(clsConexion cn, object id_return)
        {
            cn.EjecutaConsulta("UPDATE `return` SET `date_received` = NOW(), `current_status` = 2 WHERE id_return = @id_return",
                new MySqlParameter[] { new MySqlParameter("@id_return", id_return) }, CommandType.Text);
            cn.EjecutaConsulta("INSERT INTO `return_track` (`return_id`, `status_id`, `date_created`, `user_id`, `query_text`) VALUES (@return_id, 2, NOW(), @user_id, '')",
                new MySqlParameter[] { new MySqlParameter("@return_id", id_return), new MySqlParameter("@user_id", User_ID) }, CommandType.Text);
        }
    }
}
