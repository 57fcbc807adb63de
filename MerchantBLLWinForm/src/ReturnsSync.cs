/*
 * Buscar runs one query that merges the two sources of return guides, binds the result to the grid
 * and the count label, and keeps it in dtPendientes. Sincronizar calls Buscar, then for each
 * pending row writes a header, reads back the new id, copies the order's lines and adds a first
 * tracking step. At the end it calls Buscar again, so the grid then shows only what is still
 * pending. Both buttons go through these two methods.
 */
using System;
using System.Data;
using System.Windows.Forms;

using MerchantBLLWPF.Modelos;
using MySqlConnector;
using Telerik.WinControls;

namespace MerchantBLLWinForm
{
    /// <summary>
    /// Sincronizar devoluciones: las guías de retorno generadas (return_tracking_number, y las que hace
    /// el programa: shipping_label_info con shipment_type 2) cuya orden aún no tiene devolución se dan
    /// de alta en return_header / return_detail / return_tracking, una devolución por guía con las
    /// partidas de la orden.
    /// </summary>
    public partial class ReturnsSync : Telerik.WinControls.UI.RadForm
    {
        /// <summary>
        /// Not assigned in this class: whatever the caller puts here is written as user_id in
        /// return_header and return_tracking.
        /// </summary>
        public string User_ID;
        /// <summary>
        /// Replaced on every Buscar call, and also the grid's DataSource.
        /// </summary>
        public DataTable dtPendientes;

        public ReturnsSync()
        {
            InitializeComponent();
        }

        public DataTable Buscar()
        {
            clsConexion cn = new clsConexion();
            // The UNION gives both sources the first SELECT's column names, so a
            // shipping_label_info tracking_number comes out as return_tracking_number. UNION also
            // drops rows that are exact duplicates. soh.tracking_number is the outbound guide used
            // later. NOT EXISTS leaves out any order that already has a return_header.
            dtPendientes = cn.TraeDataTable("SELECT rtn.sale_order_id, rtn.return_tracking_number, soh.reference_order_number, soh.tracking_number, rtn.date_created FROM (SELECT sale_order_id, return_tracking_number, date_created FROM return_tracking_number UNION SELECT sale_order_id, tracking_number, date_created FROM shipping_label_info WHERE shipment_type = @shipment_type) rtn INNER JOIN sale_order_header soh ON soh.sale_order_id = rtn.sale_order_id WHERE NOT EXISTS (SELECT 1 FROM return_header rh WHERE rh.sale_order_id = rtn.sale_order_id) ORDER BY rtn.date_created",
                new MySqlParameter[] { new MySqlParameter("@shipment_type", 2) }, CommandType.Text);
            dgvPendientes.DataSource = dtPendientes;
            // For example, three pending rows show "3 Registros".
            lblTotal.Text = dtPendientes.Rows.Count + " Registros";
            return dtPendientes;
        }

        /// <summary>
        /// Da de alta las devoluciones pendientes; regresa cuántas se crearon.
        /// </summary>
        public int Sincronizar()
        {
            clsConexion cn = new clsConexion();
            int creadas = 0;
            // The rows come from a single query made before the loop, so two guides of the same
            // order each create their own return.
            foreach (DataRow row in Buscar().Rows)
            {
                // The insert and LAST_INSERT_ID travel in one command, so the id is read in the
                // same session. Status and reason are fixed at 1, and date_return stays NULL.
                DataTable header = cn.TraeDataTable("INSERT INTO return_header (sale_order_id, date_created, date_return, status_id, user_id, return_reason_id) VALUES (@sale_order_id, NOW(), NULL, 1, @user_id, 1); SELECT LAST_INSERT_ID();",
                    new MySqlParameter[] { new MySqlParameter("@sale_order_id", row["sale_order_id"]), new MySqlParameter("@user_id", User_ID) }, CommandType.Text);
                // The first cell of the one-row result is the new return's id.
                object id_return = header.Rows[0][0];
                // INSERT…SELECT copies every sale_order_detail line of the order with its
                // quantity. An order with no lines gets a header with no detail.
                cn.EjecutaConsulta("INSERT INTO return_detail (id_return, product_id, quantity, trackingNumber_forward, trackingNumber_return, comments, date_created) SELECT @id_return, sod.product_id, sod.quantity, @tracking_forward, @tracking_return, 'Sincronizada de guías de retorno', NOW() FROM sale_order_detail sod WHERE sod.sale_order_id = @sale_order_id",
                    new MySqlParameter[] { new MySqlParameter("@id_return", id_return), new MySqlParameter("@tracking_forward", row["tracking_number"]), new MySqlParameter("@tracking_return", row["return_tracking_number"]), new MySqlParameter("@sale_order_id", row["sale_order_id"]) }, CommandType.Text);
                // The first tracking step, with status 1, matching the header's status.
                cn.EjecutaConsulta("INSERT INTO return_tracking (id_return, status_id, date_created, user_id) VALUES (@id_return, 1, NOW(), @user_id)",
                    new MySqlParameter[] { new MySqlParameter("@id_return", id_return), new MySqlParameter("@user_id", User_ID) }, CommandType.Text);
                creadas++;
            }
            // Re-queries the list; orders synchronized above now have a return_header and drop out
            // through NOT EXISTS.
            Buscar();
            return creadas;
        }

        private void btnBuscar_Click(object sender, EventArgs e)
        {
            Buscar();
        }

        private void btnSincronizar_Click(object sender, EventArgs e)
        {
            int creadas = Sincronizar();
            RadMessageBox.Show(creadas + " devoluciones sincronizadas.", "Información", MessageBoxButtons.OK, RadMessageIcon.Info);
        }
    }
}
