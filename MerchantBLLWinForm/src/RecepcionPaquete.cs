using System;
using System.Data;
using System.Windows.Forms;

using MerchantBLLWPF.Modelos;
using MySqlConnector;
using Telerik.WinControls;

namespace MerchantBLLWinForm
{
    /// <summary>
    /// Recepción de paquetes de devolución (return_header / return_detail): la guía de retorno
    /// escaneada pasa su devolución a recibida (estatus 2) y lo anota en return_tracking.
    /// RetunrsReception recibe igual sobre la tabla `return`.
    /// </summary>
    public partial class RecepcionPaquete : Telerik.WinControls.UI.RadForm
    {
        public string User_ID;
        public DataTable dtRecibidas = new DataTable();

        public RecepcionPaquete() : this("Orden", "Piezas") { }

        /// <summary>
        /// columna3 y columna4: los títulos de los dos datos de la devolución que muestra la lista.
        /// </summary>
        protected RecepcionPaquete(string columna3, string columna4)
        {
            InitializeComponent();
            dtRecibidas.Columns.Add("Guía");
            dtRecibidas.Columns.Add("Devolución");
            dtRecibidas.Columns.Add(columna3);
            dtRecibidas.Columns.Add(columna4);
            dtRecibidas.Columns.Add("Resultado");
            dgvRecibidas.DataSource = dtRecibidas;
        }

        /// <summary>
        /// Las devoluciones registradas con la guía: id_return, status_id y los dos datos de la
        /// lista, en ese orden.
        /// </summary>
        protected virtual DataTable Devoluciones(clsConexion cn, string guia)
        {
            return cn.TraeDataTable("SELECT rh.id_return, rh.status_id, rh.sale_order_id, SUM(rd.quantity) AS piezas FROM return_detail rd INNER JOIN return_header rh ON rh.id_return = rd.id_return WHERE rd.trackingNumber_return = @tracking_number GROUP BY rh.id_return, rh.sale_order_id, rh.status_id",
                new MySqlParameter[] { new MySqlParameter("@tracking_number", guia) }, CommandType.Text);
        }

        /// <summary>
        /// La devolución pasa a recibida (estatus 2), con su rastreo.
        /// </summary>
        protected virtual void MarcaRecibida(clsConexion cn, object id_return)
        {
            cn.EjecutaConsulta("UPDATE return_header SET status_id = 2, date_return = NOW() WHERE id_return = @id_return",
                new MySqlParameter[] { new MySqlParameter("@id_return", id_return) }, CommandType.Text);
            cn.EjecutaConsulta("INSERT INTO return_tracking (id_return, status_id, date_created, user_id) VALUES (@id_return, 2, NOW(), @user_id)",
                new MySqlParameter[] { new MySqlParameter("@id_return", id_return), new MySqlParameter("@user_id", User_ID) }, CommandType.Text);
        }

        /// <summary>
        /// Regresa cuántas devoluciones de la guía quedaron recibidas con este escaneo.
        /// </summary>
        public int Recibir(string guia)
        {
            clsConexion cn = new clsConexion();
            guia = guia.Trim();
            DataTable devoluciones = Devoluciones(cn, guia);
            if (devoluciones.Rows.Count == 0)
            {
                dtRecibidas.Rows.Add(guia, "", "", "", "Sin devolución registrada");
                return 0;
            }
            int recibidas = 0;
            foreach (DataRow row in devoluciones.Rows)
            {
                if (Convert.ToInt32(row["status_id"]) != 1)
                {
                    dtRecibidas.Rows.Add(guia, row["id_return"], row[2], row[3], "Ya recibida");
                    continue;
                }
                MarcaRecibida(cn, row["id_return"]);
                dtRecibidas.Rows.Add(guia, row["id_return"], row[2], row[3], "Recibida");
                recibidas++;
            }
            return recibidas;
        }

        protected void txtGuia_KeyPress(object sender, KeyPressEventArgs e)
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
