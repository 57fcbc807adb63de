using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Telerik.WinControls.UI;

namespace MerchantBLLWinForm
{
    partial class ListadoDevoluciones
    {
        private IContainer components = null;
        internal RadLabel lblDesde;
        internal DateTimePicker dtpDesde;
        internal RadLabel lblHasta;
        internal DateTimePicker dtpHasta;
        internal RadLabel lblBuscar;
        internal TextBox txtBuscar;
        internal RadButton btnBuscar;
        internal RadButton btnExportar;
        internal RadLabel lblTotal;
        internal DataGridView dgvDevoluciones;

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
            ComponentResourceManager resources = new ComponentResourceManager(typeof(ListadoDevoluciones));
            this.lblDesde = new RadLabel();
            this.dtpDesde = new DateTimePicker();
            this.lblHasta = new RadLabel();
            this.dtpHasta = new DateTimePicker();
            this.lblBuscar = new RadLabel();
            this.txtBuscar = new TextBox();
            this.btnBuscar = new RadButton();
            this.btnExportar = new RadButton();
            this.lblTotal = new RadLabel();
            this.dgvDevoluciones = new DataGridView();
            ((ISupportInitialize)(this.dgvDevoluciones)).BeginInit();
            ((ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // lblDesde
            // 
            this.lblDesde.AutoSize = true;
            this.lblDesde.Location = new Point(12, 14);
            this.lblDesde.Name = "lblDesde";
            this.lblDesde.Text = "Desde:";
            // 
            // dtpDesde
            // 
            this.dtpDesde.Location = new Point(70, 12);
            this.dtpDesde.Name = "dtpDesde";
            this.dtpDesde.Size = new Size(120, 22);
            this.dtpDesde.Format = DateTimePickerFormat.Short;
            // 
            // lblHasta
            // 
            this.lblHasta.AutoSize = true;
            this.lblHasta.Location = new Point(205, 14);
            this.lblHasta.Name = "lblHasta";
            this.lblHasta.Text = "Hasta:";
            // 
            // dtpHasta
            // 
            this.dtpHasta.Location = new Point(260, 12);
            this.dtpHasta.Name = "dtpHasta";
            this.dtpHasta.Size = new Size(120, 22);
            this.dtpHasta.Format = DateTimePickerFormat.Short;
            // 
            // lblBuscar
            // 
            this.lblBuscar.AutoSize = true;
            this.lblBuscar.Location = new Point(395, 14);
            this.lblBuscar.Name = "lblBuscar";
            this.lblBuscar.Text = "Guía / orden / SKU:";
            // 
            // txtBuscar
            // 
            this.txtBuscar.Location = new Point(530, 12);
            this.txtBuscar.Name = "txtBuscar";
            this.txtBuscar.Size = new Size(200, 22);
            // 
            // btnBuscar
            // 
            this.btnBuscar.Location = new Point(745, 9);
            this.btnBuscar.Name = "btnBuscar";
            this.btnBuscar.Size = new Size(100, 29);
            this.btnBuscar.Text = "Buscar";
            this.btnBuscar.Click += new System.EventHandler(this.btnBuscar_Click);
            // 
            // btnExportar
            // 
            this.btnExportar.Location = new Point(855, 9);
            this.btnExportar.Name = "btnExportar";
            this.btnExportar.Size = new Size(130, 29);
            this.btnExportar.Text = "Exportar Excel";
            this.btnExportar.Click += new System.EventHandler(this.btnExportar_Click);
            // 
            // lblTotal
            // 
            this.lblTotal.AutoSize = true;
            this.lblTotal.Location = new Point(12, 48);
            this.lblTotal.Name = "lblTotal";
            this.lblTotal.Text = "0 Registros";
            // 
            // dgvDevoluciones
            // 
            this.dgvDevoluciones.AllowUserToAddRows = false;
            this.dgvDevoluciones.AllowUserToDeleteRows = false;
            this.dgvDevoluciones.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            this.dgvDevoluciones.RowHeadersVisible = false;
            this.dgvDevoluciones.Location = new Point(12, 72);
            this.dgvDevoluciones.Name = "dgvDevoluciones";
            this.dgvDevoluciones.Size = new Size(976, 476);
            this.dgvDevoluciones.ReadOnly = true;
            // 
            // ListadoDevoluciones
            // 
            this.AutoScaleDimensions = new SizeF(8F, 16F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new Size(1000, 560);
            this.Controls.Add(this.lblDesde);
            this.Controls.Add(this.dtpDesde);
            this.Controls.Add(this.lblHasta);
            this.Controls.Add(this.dtpHasta);
            this.Controls.Add(this.lblBuscar);
            this.Controls.Add(this.txtBuscar);
            this.Controls.Add(this.btnBuscar);
            this.Controls.Add(this.btnExportar);
            this.Controls.Add(this.lblTotal);
            this.Controls.Add(this.dgvDevoluciones);
            this.Icon = ((Icon)(resources.GetObject("$this.Icon")));
            this.Name = "ListadoDevoluciones";
            this.Text = "Listado de Devoluciones";
            ((ISupportInitialize)(this.dgvDevoluciones)).EndInit();
            ((ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
