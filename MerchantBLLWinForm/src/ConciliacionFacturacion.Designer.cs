using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Telerik.WinControls.UI;

namespace MerchantBLLWinForm
{
    partial class ConciliacionFacturacion
    {
        private IContainer components = null;
        internal RadLabel lblDesde;
        internal DateTimePicker dtpDesde;
        internal RadLabel lblHasta;
        internal DateTimePicker dtpHasta;
        internal CheckBox chkDiferencias;
        internal RadButton btnBuscar;
        internal RadButton btnExportar;
        internal RadLabel lblTotal;
        internal DataGridView dgvConciliacion;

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
            ComponentResourceManager resources = new ComponentResourceManager(typeof(ConciliacionFacturacion));
            this.lblDesde = new RadLabel();
            this.dtpDesde = new DateTimePicker();
            this.lblHasta = new RadLabel();
            this.dtpHasta = new DateTimePicker();
            this.chkDiferencias = new CheckBox();
            this.btnBuscar = new RadButton();
            this.btnExportar = new RadButton();
            this.lblTotal = new RadLabel();
            this.dgvConciliacion = new DataGridView();
            ((ISupportInitialize)(this.dgvConciliacion)).BeginInit();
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
            // chkDiferencias
            // 
            this.chkDiferencias.Location = new Point(395, 12);
            this.chkDiferencias.Name = "chkDiferencias";
            this.chkDiferencias.Size = new Size(170, 24);
            this.chkDiferencias.Text = "Solo diferencias";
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
            // dgvConciliacion
            // 
            this.dgvConciliacion.AllowUserToAddRows = false;
            this.dgvConciliacion.AllowUserToDeleteRows = false;
            this.dgvConciliacion.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            this.dgvConciliacion.RowHeadersVisible = false;
            this.dgvConciliacion.Location = new Point(12, 72);
            this.dgvConciliacion.Name = "dgvConciliacion";
            this.dgvConciliacion.Size = new Size(976, 476);
            this.dgvConciliacion.ReadOnly = true;
            // 
            // ConciliacionFacturacion
            // 
            this.AutoScaleDimensions = new SizeF(8F, 16F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new Size(1000, 560);
            this.Controls.Add(this.lblDesde);
            this.Controls.Add(this.dtpDesde);
            this.Controls.Add(this.lblHasta);
            this.Controls.Add(this.dtpHasta);
            this.Controls.Add(this.chkDiferencias);
            this.Controls.Add(this.btnBuscar);
            this.Controls.Add(this.btnExportar);
            this.Controls.Add(this.lblTotal);
            this.Controls.Add(this.dgvConciliacion);
            this.Icon = ((Icon)(resources.GetObject("$this.Icon")));
            this.Name = "ConciliacionFacturacion";
            this.Text = "Conciliación Facturación";
            ((ISupportInitialize)(this.dgvConciliacion)).EndInit();
            ((ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
