using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Telerik.WinControls.UI;

namespace MerchantBLLWinForm
{
    partial class Scrap
    {
        private IContainer components = null;
        internal RadLabel lblBatch;
        internal TextBox txtBatch;
        internal RadLabel lblRecibe;
        internal ComboBox cmbUsers;
        internal RadLabel lblCodigo;
        internal TextBox txtCodigo;
        internal DataGridView dgvScrap;
        internal RadButton btnGuardar;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            ComponentResourceManager resources = new ComponentResourceManager(typeof(Scrap));
            this.lblBatch = new RadLabel();
            this.txtBatch = new TextBox();
            this.lblRecibe = new RadLabel();
            this.cmbUsers = new ComboBox();
            this.lblCodigo = new RadLabel();
            this.txtCodigo = new TextBox();
            this.dgvScrap = new DataGridView();
            this.btnGuardar = new RadButton();
            ((ISupportInitialize)(this.dgvScrap)).BeginInit();
            ((ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // lblBatch
            // 
            this.lblBatch.AutoSize = true;
            this.lblBatch.Location = new Point(12, 14);
            this.lblBatch.Name = "lblBatch";
            this.lblBatch.Text = "Batch:";
            // 
            // txtBatch
            // 
            this.txtBatch.Location = new Point(110, 12);
            this.txtBatch.Name = "txtBatch";
            this.txtBatch.ReadOnly = true;
            this.txtBatch.Size = new Size(160, 22);
            // 
            // lblRecibe
            // 
            this.lblRecibe.AutoSize = true;
            this.lblRecibe.Location = new Point(290, 14);
            this.lblRecibe.Name = "lblRecibe";
            this.lblRecibe.Text = "Recibe:";
            // 
            // cmbUsers
            // 
            this.cmbUsers.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cmbUsers.Location = new Point(350, 12);
            this.cmbUsers.Name = "cmbUsers";
            this.cmbUsers.Size = new Size(200, 24);
            // 
            // lblCodigo
            // 
            this.lblCodigo.AutoSize = true;
            this.lblCodigo.Location = new Point(12, 48);
            this.lblCodigo.Name = "lblCodigo";
            this.lblCodigo.Text = "Código de barras:";
            // 
            // txtCodigo
            // 
            this.txtCodigo.Location = new Point(110, 46);
            this.txtCodigo.Name = "txtCodigo";
            this.txtCodigo.Size = new Size(300, 22);
            this.txtCodigo.KeyPress += new KeyPressEventHandler(this.txtCodigo_KeyPress);
            // 
            // dgvScrap
            // 
            this.dgvScrap.AllowUserToAddRows = false;
            this.dgvScrap.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            this.dgvScrap.ColumnCount = 7;
            this.dgvScrap.Columns[0].Name = "codebar";
            this.dgvScrap.Columns[0].HeaderText = "Código de barras";
            this.dgvScrap.Columns[1].Name = "product_id";
            this.dgvScrap.Columns[1].HeaderText = "SKU";
            this.dgvScrap.Columns[2].Name = "seller_sku";
            this.dgvScrap.Columns[2].HeaderText = "Seller SKU";
            this.dgvScrap.Columns[3].Name = "product_name";
            this.dgvScrap.Columns[3].HeaderText = "Producto";
            this.dgvScrap.Columns[4].Name = "supplier_id";
            this.dgvScrap.Columns[4].HeaderText = "Proveedor";
            this.dgvScrap.Columns[5].Name = "costo";
            this.dgvScrap.Columns[5].HeaderText = "Costo";
            this.dgvScrap.Columns[6].Name = "cantidad";
            this.dgvScrap.Columns[6].HeaderText = "Cantidad";
            this.dgvScrap.Location = new Point(12, 80);
            this.dgvScrap.Name = "dgvScrap";
            this.dgvScrap.RowHeadersVisible = false;
            this.dgvScrap.Size = new Size(760, 330);
            // 
            // btnGuardar
            // 
            this.btnGuardar.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.btnGuardar.Location = new Point(672, 420);
            this.btnGuardar.Name = "btnGuardar";
            this.btnGuardar.Size = new Size(100, 29);
            this.btnGuardar.Text = "Guardar";
            this.btnGuardar.Click += new System.EventHandler(this.btnGuardar_Click);
            // 
            // Scrap
            // 
            this.AutoScaleDimensions = new SizeF(8F, 16F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new Size(784, 461);
            this.Controls.Add(this.lblBatch);
            this.Controls.Add(this.txtBatch);
            this.Controls.Add(this.lblRecibe);
            this.Controls.Add(this.cmbUsers);
            this.Controls.Add(this.lblCodigo);
            this.Controls.Add(this.txtCodigo);
            this.Controls.Add(this.dgvScrap);
            this.Controls.Add(this.btnGuardar);
            this.Icon = ((Icon)(resources.GetObject("$this.Icon")));
            this.Name = "Scrap";
            this.Text = "Control de Scrap";
            this.Load += new System.EventHandler(this.Scrap_Load);
            ((ISupportInitialize)(this.dgvScrap)).EndInit();
            ((ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
