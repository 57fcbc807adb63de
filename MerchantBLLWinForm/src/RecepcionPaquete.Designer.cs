using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Telerik.WinControls.UI;

namespace MerchantBLLWinForm
{
    partial class RecepcionPaquete
    {
        private IContainer components = null;
        internal RadLabel lblGuia;
        internal TextBox txtGuia;
        internal RadLabel lblTotal;
        internal DataGridView dgvRecibidas;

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
            ComponentResourceManager resources = new ComponentResourceManager(typeof(RecepcionPaquete));
            this.lblGuia = new RadLabel();
            this.txtGuia = new TextBox();
            this.lblTotal = new RadLabel();
            this.dgvRecibidas = new DataGridView();
            ((ISupportInitialize)(this.dgvRecibidas)).BeginInit();
            ((ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // lblGuia
            // 
            this.lblGuia.AutoSize = true;
            this.lblGuia.Location = new Point(12, 14);
            this.lblGuia.Name = "lblGuia";
            this.lblGuia.Text = "Guía de devolución:";
            // 
            // txtGuia
            // 
            this.txtGuia.Location = new Point(150, 12);
            this.txtGuia.Name = "txtGuia";
            this.txtGuia.Size = new Size(300, 22);
            this.txtGuia.KeyPress += new KeyPressEventHandler(this.txtGuia_KeyPress);
            // 
            // lblTotal
            // 
            this.lblTotal.AutoSize = true;
            this.lblTotal.Location = new Point(470, 14);
            this.lblTotal.Name = "lblTotal";
            this.lblTotal.Text = "0 Recibidas";
            // 
            // dgvRecibidas
            // 
            this.dgvRecibidas.AllowUserToAddRows = false;
            this.dgvRecibidas.AllowUserToDeleteRows = false;
            this.dgvRecibidas.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            this.dgvRecibidas.RowHeadersVisible = false;
            this.dgvRecibidas.Location = new Point(12, 48);
            this.dgvRecibidas.Name = "dgvRecibidas";
            this.dgvRecibidas.Size = new Size(736, 420);
            this.dgvRecibidas.ReadOnly = true;
            // 
            // RecepcionPaquete
            // 
            this.AutoScaleDimensions = new SizeF(8F, 16F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new Size(760, 480);
            this.Controls.Add(this.lblGuia);
            this.Controls.Add(this.txtGuia);
            this.Controls.Add(this.lblTotal);
            this.Controls.Add(this.dgvRecibidas);
            this.Icon = ((Icon)(resources.GetObject("$this.Icon")));
            this.Name = "RecepcionPaquete";
            this.Text = "Recepción de paquetes (devoluciones)";
            ((ISupportInitialize)(this.dgvRecibidas)).EndInit();
            ((ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
