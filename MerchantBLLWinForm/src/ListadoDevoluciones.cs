/*
 * Lists returns from mu_v_returninfo whose creation date falls in a date range. The list can
 * optionally be narrowed to one exact tracking number, order reference or seller SKU, and the
 * result can be exported to Excel. Buscar runs the query, binds the result to the grid and keeps
 * it in dtDevoluciones. The export button reuses that table, so an export reflects the last
 * search, and dtDevoluciones is null before any search.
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
    /// Listado de devoluciones (mu_v_returninfo) por fecha de alta, con búsqueda por guía, orden o
    /// seller SKU, y exportación a Excel.
    /// </summary>
    public partial class ListadoDevoluciones : Telerik.WinControls.UI.RadForm
    {
        public string User_ID;
        public DataTable dtDevoluciones;

        public ListadoDevoluciones()
        {
            InitializeComponent();
            // The default range covers the last 30 days up to today.
            dtpDesde.Value = DateTime.Today.AddDays(-30);
            dtpHasta.Value = DateTime.Today;
        }

        public DataTable Buscar(DateTime desde, DateTime hasta, string buscar)
        {
            clsConexion cn = new clsConexion();
            // The end date is made exclusive by adding a day: a range from the 1st to the 10th
            // becomes >= 1st 00:00 and < 11th 00:00, so the whole last day counts. An empty
            // @buscar turns the text filter off; otherwise the match is exact, not partial.
            dtDevoluciones = cn.TraeDataTable("SELECT id_return, reference_order_number, sale_order_id, tracking_number, carrier_name, product_id, seller_sku, product_name, supplier_name, quantity, return_status_name, reason_name, merchandise_state_name, location_reference_name, channel_name, user_fullname, date_created, date_processing FROM mu_v_returninfo WHERE date_created >= @desde AND date_created < @hasta AND (@buscar = '' OR tracking_number = @buscar OR reference_order_number = @buscar OR seller_sku = @buscar) ORDER BY id_return DESC",
                new MySqlParameter[] { new MySqlParameter("@desde", desde.Date), new MySqlParameter("@hasta", hasta.Date.AddDays(1)), new MySqlParameter("@buscar", buscar.Trim()) }, CommandType.Text);
            dgvDevoluciones.DataSource = dtDevoluciones;
            lblTotal.Text = dtDevoluciones.Rows.Count + " Registros";
            return dtDevoluciones;
        }

        private void btnBuscar_Click(object sender, EventArgs e)
        {
            // Only dates are compared, so a same-day range passes whatever times the pickers hold.
            if (dtpDesde.Value.Date > dtpHasta.Value.Date)
            {
                RadMessageBox.Show("la fecha inicial no puede ser mayor a la fecha final, verifique.", "Error", MessageBoxButtons.OK, RadMessageIcon.Error);
                return;
            }
            if (Buscar(dtpDesde.Value, dtpHasta.Value, txtBuscar.Text).Rows.Count == 0)
            {
                RadMessageBox.Show("Sin resultados de la búsqueda", "Info", MessageBoxButtons.OK, RadMessageIcon.Info);
            }
        }

        private void btnExportar_Click(object sender, EventArgs e)
        {
            // Exports the table loaded by the last Buscar call.
            new Exporta_dt_to_excel().ExportaAMerchantExport(dtDevoluciones, "Devoluciones", "Info");
        }
    }
}
