using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Telerik.WinControls.UI;

namespace MerchantBLLWinForm
{
    partial class ReturnsSync
    {
        private IContainer components = null;
        internal RadButton btnBuscar;
        internal RadButton btnSincronizar;
        internal RadLabel lblTotal;
        internal DataGridView dgvPendientes;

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
            ComponentResourceManager resources = new ComponentResourceManager(typeof(ReturnsSync));
            this.btnBuscar = new RadButton();
            this.btnSincronizar = new RadButton();
            this.lblTotal = new RadLabel();
            this.dgvPendientes = new DataGridView();
            ((ISupportInitialize)(this.dgvPendientes)).BeginInit();
            ((ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // btnBuscar
            // 
            this.btnBuscar.Location = new Point(12, 9);
            this.btnBuscar.Name = "btnBuscar";
            this.btnBuscar.Size = new Size(120, 29);
            this.btnBuscar.Text = "Buscar";
            this.btnBuscar.Click += new System.EventHandler(this.btnBuscar_Click);
            // 
            // btnSincronizar
            // 
            this.btnSincronizar.Location = new Point(142, 9);
            this.btnSincronizar.Name = "btnSincronizar";
            this.btnSincronizar.Size = new Size(120, 29);
            this.btnSincronizar.Text = "Sincronizar";
            this.btnSincronizar.Click += new System.EventHandler(this.btnSincronizar_Click);
            // 
            // lblTotal
            // 
            this.lblTotal.AutoSize = true;
            this.lblTotal.Location = new Point(280, 14);
            this.lblTotal.Name = "lblTotal";
            this.lblTotal.Text = "0 Registros";
            // 
            // dgvPendientes
            // 
            this.dgvPendientes.AllowUserToAddRows = false;
            this.dgvPendientes.AllowUserToDeleteRows = false;
            this.dgvPendientes.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            this.dgvPendientes.RowHeadersVisible = false;
            this.dgvPendientes.Location = new Point(12, 48);
            this.dgvPendientes.Name = "dgvPendientes";
            this.dgvPendientes.Size = new Size(876, 460);
            this.dgvPendientes.ReadOnly = true;
            // 
            // ReturnsSync
            // 
            this.AutoScaleDimensions = new SizeF(8F, 16F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new Size(900, 520);
            this.Controls.Add(this.btnBuscar);
            this.Controls.Add(this.btnSincronizar);
            this.Controls.Add(this.lblTotal);
            this.Controls.Add(this.dgvPendientes);
            this.Icon = ((Icon)(resources.GetObject("$this.Icon")));
            this.Name = "ReturnsSync";
            this.Text = "Sincronizar devoluciones";
            ((ISupportInitialize)(this.dgvPendientes)).EndInit();
            ((ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
