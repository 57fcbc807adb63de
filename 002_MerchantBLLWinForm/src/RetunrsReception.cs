using System;
using System.Data;
using System.Windows.Forms;

using MerchantBLLWPF.Modelos;
using MySqlConnector;
using Telerik.WinControls;

namespace MerchantBLLWinForm
{
    /// <summary>
    /// Recepción de paquetes: cada guía escaneada marca como recibidas (estatus 2, fecha de
    /// recepción) las devoluciones registradas con esa guía, con su rastreo en return_track.
    /// </summary>
    public partial class RetunrsReception : Telerik.WinControls.UI.RadForm
    {
        public string User_ID;
        public DataTable dtRecibidas = new DataTable();

        public RetunrsReception()
        {
            InitializeComponent();
            dtRecibidas.Columns.Add("Guía");
            dtRecibidas.Columns.Add("Devolución");
            dtRecibidas.Columns.Add("Seller SKU");
            dtRecibidas.Columns.Add("Orden");
            dtRecibidas.Columns.Add("Resultado");
            dgvRecibidas.DataSource = dtRecibidas;
        }

        /// <summary>
        /// Regresa cuántas devoluciones de la guía quedaron recibidas con este escaneo.
        /// </summary>
        public int Recibir(string guia)
        {
            clsConexion cn = new clsConexion();
            guia = guia.Trim();
            DataTable devoluciones = cn.TraeDataTable("SELECT id_return, seller_sku, reference_order_number, current_status FROM `return` WHERE tracking_number = @tracking_number",
                new MySqlParameter[] { new MySqlParameter("@tracking_number", guia) }, CommandType.Text);
            if (devoluciones.Rows.Count == 0)
            {
                dtRecibidas.Rows.Add(guia, "", "", "", "Sin devolución registrada");
                return 0;
            }
            int recibidas = 0;
            foreach (DataRow row in devoluciones.Rows)
            {
                if (Convert.ToInt32(row["current_status"]) != 1)
                {
                    dtRecibidas.Rows.Add(guia, row["id_return"], row["seller_sku"], row["reference_order_number"], "Ya recibida");
                    continue;
                }
                cn.EjecutaConsulta("UPDATE `return` SET `date_received` = NOW(), `current_status` = 2 WHERE id_return = @id_return",
                    new MySqlParameter[] { new MySqlParameter("@id_return", row["id_return"]) }, CommandType.Text);
                cn.EjecutaConsulta("INSERT INTO `return_track` (`return_id`, `status_id`, `date_created`, `user_id`, `query_text`) VALUES (@return_id, 2, NOW(), @user_id, '')",
                    new MySqlParameter[] { new MySqlParameter("@return_id", row["id_return"]), new MySqlParameter("@user_id", User_ID) }, CommandType.Text);
                dtRecibidas.Rows.Add(guia, row["id_return"], row["seller_sku"], row["reference_order_number"], "Recibida");
                recibidas++;
            }
            return recibidas;
        }

        private void txtGuia_KeyPress(object sender, KeyPressEventArgs e)
        {
            if (e.KeyChar != (char)Keys.Return || txtGuia.Text.Trim() == "") return;
            if (Recibir(txtGuia.Text) == 0)
            {
                RadMessageBox.Show("No hay devoluciones por recibir con la guía " + txtGuia.Text.Trim(), "Recepción", MessageBoxButtons.OK, RadMessageIcon.Exclamation);
            }
            lblTotal.Text = dtRecibidas.Select("Resultado = 'Recibida'").Length + " Recibidas";
            txtGuia.Text = "";
            txtGuia.Focus();
        }
    }
}
