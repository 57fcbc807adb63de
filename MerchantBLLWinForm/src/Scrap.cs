/*
 * Builds one scrap pallet at a time in the grid, under the batch number held in the batch field.
 * On load, NuevoBatch draws that number and the recipient list is filled. Each Enter in the code
 * box goes to AgregarCodigo, which adds to an existing row or looks the product up and appends a
 * new one. Guardar checks the grid, the recipient and that the batch is unused, then writes the
 * header and one detail per row. The click handler then starts a new batch and opens the saved
 * batch's detail form.
 */
using System;
using System.Data;
using System.Windows.Forms;

using MerchantBLLWinForm.AccessData;
using MerchantBLLWinForm.Models;
using Telerik.WinControls;

namespace MerchantBLLWinForm
{
    /// <summary>
    /// Control de Scrap: arma un pallet de scrap (tipo 4) escaneando codigos de barras y lo guarda con
    /// AD_ControlPiasPiras; al guardar abre su detalle (PDF, impresion, Excel).
    /// </summary>
    public partial class Scrap : Telerik.WinControls.UI.RadForm
    {
        /// <summary>
        /// Parsed with Convert.ToInt32 in Guardar, so it has to hold a number.
        /// </summary>
        public string UserId;
        public string UserName;
        /// <summary>
        /// Guardar reads warehouse_id from the first row of its first table; the caller fills it.
        /// </summary>
        public DataSet ds_userinfo;
        /// <summary>
        /// Shared by NuevoBatch (which sets it), Guardar (which checks and saves it) and the save
        /// button.
        /// </summary>
        public string batch = string.Empty;
        AD_ControlPiasPiras piaspiras = new AD_ControlPiasPiras();
        AD_DetallePallet palletdetail = new AD_DetallePallet();

        public Scrap()
        {
            InitializeComponent();
        }

        private void Scrap_Load(object sender, EventArgs e)
        {
            NuevoBatch();
            cmbUsers.DataSource = piaspiras.GetUsers();
            cmbUsers.ValueMember = "user_id";
            cmbUsers.DisplayMember = "user_name";
            txtCodigo.Focus();
        }

        private void NuevoBatch()
        {
            Random random = new Random();
            // Five random digits (10000–99998, since the upper bound is exclusive) followed by the
            // eight date digits; for example, a draw of 48213 starts the batch with 48213.
            // Uniqueness is not guaranteed here; Guardar checks it with ValidaBatch.
            batch = random.Next(10000, 99999).ToString() + DateTime.Now.ToString("yyyyMMdd");
            txtBatch.Text = batch;
            // A new batch starts with an empty grid.
            dgvScrap.Rows.Clear();
        }

        /// <summary>
        /// Agrega el producto del codigo escaneado; si ya esta en la lista suma una pieza.
        /// </summary>
        public void AgregarCodigo(string codigo)
        {
            // A blank or all-space scan is ignored.
            codigo = codigo.Trim();
            if (codigo == "") return;
            foreach (DataGridViewRow row in dgvScrap.Rows)
            {
                // A code matches a row by either its barcode or its seller SKU. The first match
                // gets one more piece without a query, so scanning one code three times leaves one
                // row with cantidad 3.
                if (Convert.ToString(row.Cells["codebar"].Value) == codigo || Convert.ToString(row.Cells["seller_sku"].Value) == codigo)
                {
                    row.Cells["cantidad"].Value = Convert.ToInt32(row.Cells["cantidad"].Value) + 1;
                    return;
                }
            }
            // The product is looked up only for codes not already in the grid; a null or empty
            // result stops with a message.
            DataTable dt = piaspiras.GetInfoProduct(codigo);
            if (dt == null || dt.Rows.Count == 0)
            {
                RadMessageBox.Show("El código " + codigo + " no existe, verifique.", "Scrap", MessageBoxButtons.OK, RadMessageIcon.Exclamation);
                return;
            }
            DataRow p = dt.Rows[0];
            // The values follow the seven grid columns set up in the designer, in that order.
            // cost_tax_exc fills the costo column, and a new row starts at 1 piece.
            dgvScrap.Rows.Add(p["codebar"], p["product_id"], p["seller_sku"], p["product_name"], p["supplier_id"], p["cost_tax_exc"], 1);
        }

        /// <summary>
        /// Guarda cabecera (tipo 4) y renglones; regresa el id del pallet o 0 si no se guardo.
        /// </summary>
        public long Guardar()
        {
            // The grid does not allow user-added rows, so this count is 0 until something is
            // scanned.
            if (dgvScrap.Rows.Count == 0)
            {
                RadMessageBox.Show("Aún no hay datos para procesar.", "Scrap", MessageBoxButtons.OK, RadMessageIcon.Exclamation);
                return 0;
            }
            if (cmbUsers.SelectedIndex < 0)
            {
                RadMessageBox.Show("Debe especificar el nombre de la persona que recibe.", "Scrap", MessageBoxButtons.OK, RadMessageIcon.Exclamation);
                return 0;
            }
            // A null answer is treated like an existing batch, so nothing is saved.
            DataTable existe = piaspiras.ValidaBatch(batch);
            if (existe == null || existe.Rows.Count > 0)
            {
                RadMessageBox.Show("Ya existe información almacenada con el batch: " + batch + " ,verifique.", "Scrap", MessageBoxButtons.OK, RadMessageIcon.Error);
                return 0;
            }
            Pallet_Header header = new Pallet_Header();
            // The date is stored as text in the current culture's format.
            header.Fecha_Recepcion = Convert.ToString(DateTime.Now);
            header.IdPalletType = 4;
            header.Batch = batch;
            header.userId_Entrega = Convert.ToInt32(UserId);
            // The name shown in the combo (user_name) is saved, not its user_id value.
            header.UserName_Recibe = cmbUsers.Text;
            header.warehouse_id = Convert.ToInt32(ds_userinfo.Tables[0].Rows[0]["warehouse_id"]);
            // An id of 0 means the header was not saved, so no details are written.
            long id = piaspiras.SaveHeader(header);
            if (id == 0)
            {
                RadMessageBox.Show("No se pudo guardar el pallet.", "Scrap", MessageBoxButtons.OK, RadMessageIcon.Error);
                return 0;
            }
            foreach (DataGridViewRow row in dgvScrap.Rows)
            {
                Pallet_Detail detail = new Pallet_Detail();
                detail.IdPalletHeader = id;
                detail.Codebar = Convert.ToString(row.Cells["codebar"].Value);
                detail.Sku = Convert.ToString(row.Cells["product_id"].Value);
                detail.Seller_sku = Convert.ToString(row.Cells["seller_sku"].Value);
                detail.Proveedor = Convert.ToInt64(row.Cells["supplier_id"].Value);
                detail.Cantidad = Convert.ToString(row.Cells["cantidad"].Value);
                // A DBNull cost counts as 0.
                detail.CostoUnitario = Convert.ToDecimal(row.Cells["costo"].Value == DBNull.Value ? 0 : row.Cells["costo"].Value);
                // Cantidad is kept as text and parsed back; for example, a cost of 12.50 with
                // cantidad "3" gives 37.50.
                detail.CostoTotal = detail.CostoUnitario * Convert.ToInt64(detail.Cantidad);
                detail.Item = Convert.ToString(row.Cells["product_name"].Value);
                string error = piaspiras.SaveDetail(detail);
                // A failed row shows its message and the loop continues; the pallet id is still
                // returned.
                if (error != "")
                {
                    RadMessageBox.Show(error, "Scrap", MessageBoxButtons.OK, RadMessageIcon.Error);
                }
            }
            return id;
        }

        private void txtCodigo_KeyPress(object sender, KeyPressEventArgs e)
        {
            // Scanners end each code with Enter, which submits the code and clears the box for the
            // next scan.
            if (e.KeyChar == (char)Keys.Return)
            {
                AgregarCodigo(txtCodigo.Text);
                txtCodigo.Text = "";
                txtCodigo.Focus();
            }
        }

        private void btnGuardar_Click(object sender, EventArgs e)
        {
            // Captured first because NuevoBatch overwrites the field before the detail form needs
            // the saved batch.
            string guardado = batch;
            long id = Guardar();
            if (id == 0) return;
            RadMessageBox.Show("Pallet de Scrap No. " + id + " guardado.", "Scrap", MessageBoxButtons.OK, RadMessageIcon.Info);
            NuevoBatch();
            DetallePallet detalle = new DetallePallet(palletdetail.GetPalletDetail(guardado), guardado, "SCRAP");
            detalle.MdiParent = this.MdiParent;
            detalle.Show();
        }
    }
}
