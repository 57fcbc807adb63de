/*
 * For a date range, loads one row per sale order with its sale total, the sum of its listo_request
 * invoices with status 1 and their series-plus-folio list, then adds a difference column and shows
 * the rows in the grid. Buscar keeps the table in dtConciliacion, which the export button reads.
 * Exporting before any search passes null, so the exporter shows its no-results notice.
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
    /// Conciliación de facturación: por orden de venta del periodo, el total vendido contra lo
    /// facturado en Listo (facturas activas) y la diferencia; exportación a Excel.
    /// </summary>
    public partial class ConciliacionFacturacion : Telerik.WinControls.UI.RadForm
    {
        public DataTable dtConciliacion;

        public ConciliacionFacturacion()
        {
            InitializeComponent();
            // The default range runs from 30 days ago through today.
            dtpDesde.Value = DateTime.Today.AddDays(-30);
            dtpHasta.Value = DateTime.Today;
        }

        public DataTable Buscar(DateTime desde, DateTime hasta, bool soloDiferencias)
        {
            clsConexion cn = new clsConexion();
            // The upper bound is the day after hasta with a strict less-than, so the whole last
            // day counts: 1 to 31 March gives date_add >= 1 March and < 1 April. IFNULL turns an
            // order with no detail rows or no status-1 invoice into 0, and the @solo filter tests
            // the difference rounded to two decimals.
            dtConciliacion = cn.TraeDataTable("SELECT c.* FROM (SELECT soh.sale_order_id, soh.reference_order_number, soh.date_add, " +
                "IFNULL((SELECT SUM(sod.quantity * sod.unit_price_tax_inc) FROM sale_order_detail sod WHERE sod.sale_order_id = soh.sale_order_id), 0) AS total_venta, " +
                "IFNULL((SELECT SUM(lr.invoice_total) FROM listo_request lr WHERE lr.sale_order_id = soh.sale_order_id AND lr.status = 1), 0) AS total_facturado, " +
                "(SELECT GROUP_CONCAT(CONCAT(IFNULL(lr.serie, ''), IFNULL(lr.folio, ''))) FROM listo_request lr WHERE lr.sale_order_id = soh.sale_order_id AND lr.status = 1) AS facturas " +
                "FROM sale_order_header soh WHERE soh.date_add >= @desde AND soh.date_add < @hasta) AS c " +
                "WHERE (@solo = 0 OR ROUND(c.total_venta - c.total_facturado, 2) <> 0) ORDER BY c.sale_order_id",
                new MySqlParameter[] { new MySqlParameter("@desde", desde.Date), new MySqlParameter("@hasta", hasta.Date.AddDays(1)), new MySqlParameter("@solo", soloDiferencias ? 1 : 0) }, CommandType.Text);
            // Computed here without rounding. IFNULL keeps both totals non-null, so a sale of
            // 1160.00 against 1000.00 invoiced gives 160.00.
            dtConciliacion.Columns.Add("diferencia", typeof(decimal));
            foreach (DataRow row in dtConciliacion.Rows)
            {
                row["diferencia"] = Convert.ToDecimal(row["total_venta"]) - Convert.ToDecimal(row["total_facturado"]);
            }
            dgvConciliacion.DataSource = dtConciliacion;
            lblTotal.Text = dtConciliacion.Rows.Count + " Registros";
            return dtConciliacion;
        }

        private void btnBuscar_Click(object sender, EventArgs e)
        {
            // Only the date parts are compared, so a one-day range is allowed.
            if (dtpDesde.Value.Date > dtpHasta.Value.Date)
            {
                RadMessageBox.Show("la fecha inicial no puede ser mayor a la fecha final, verifique.", "Error", MessageBoxButtons.OK, RadMessageIcon.Error);
                return;
            }
            Buscar(dtpDesde.Value, dtpHasta.Value, chkDiferencias.Checked);
        }

        private void btnExportar_Click(object sender, EventArgs e)
        {
            new Exporta_dt_to_excel().ExportaAMerchantExport(dtConciliacion, "Conciliacion_Facturacion", "Info");
        }
    }
}
