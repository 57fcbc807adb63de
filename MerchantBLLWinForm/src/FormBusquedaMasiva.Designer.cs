using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Telerik.WinControls.UI;

namespace MerchantBLLWinForm
{
    partial class FormBusquedaMasiva
    {
        private IContainer components = null;
        internal RadLabel lblCodigos;
        internal TextBox txtCodigos;
        internal RadButton btnBuscar;
        internal RadButton btnExportar;
        internal RadLabel lblNoEncontrados;
        internal TextBox txtNoEncontrados;
        internal RadLabel lblTotal;
        internal DataGridView dgvResultado;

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
            ComponentResourceManager resources = new ComponentResourceManager(typeof(FormBusquedaMasiva));
            this.lblCodigos = new RadLabel();
            this.txtCodigos = new TextBox();
            this.btnBuscar = new RadButton();
            this.btnExportar = new RadButton();
            this.lblNoEncontrados = new RadLabel();
            this.txtNoEncontrados = new TextBox();
            this.lblTotal = new RadLabel();
            this.dgvResultado = new DataGridView();
            ((ISupportInitialize)(this.dgvResultado)).BeginInit();
            ((ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // lblCodigos
            // 
            this.lblCodigos.AutoSize = true;
            this.lblCodigos.Location = new Point(12, 12);
            this.lblCodigos.Name = "lblCodigos";
            this.lblCodigos.Text = "Códigos (uno por renglón):";
            // 
            // txtCodigos
            // 
            this.txtCodigos.Location = new Point(12, 34);
            this.txtCodigos.Multiline = true;
            this.txtCodigos.Name = "txtCodigos";
            this.txtCodigos.ScrollBars = ScrollBars.Vertical;
            this.txtCodigos.Size = new Size(220, 250);
            // 
            // btnBuscar
            // 
            this.btnBuscar.Location = new Point(12, 292);
            this.btnBuscar.Name = "btnBuscar";
            this.btnBuscar.Size = new Size(105, 29);
            this.btnBuscar.Text = "Buscar";
            this.btnBuscar.Click += new System.EventHandler(this.btnBuscar_Click);
            // 
            // btnExportar
            // 
            this.btnExportar.Location = new Point(127, 292);
            this.btnExportar.Name = "btnExportar";
            this.btnExportar.Size = new Size(105, 29);
            this.btnExportar.Text = "Exportar Excel";
            this.btnExportar.Click += new System.EventHandler(this.btnExportar_Click);
            // 
            // lblNoEncontrados
            // 
            this.lblNoEncontrados.AutoSize = true;
            this.lblNoEncontrados.Location = new Point(12, 330);
            this.lblNoEncontrados.Name = "lblNoEncontrados";
            this.lblNoEncontrados.Text = "No encontrados:";
            // 
            // txtNoEncontrados
            // 
            this.txtNoEncontrados.Location = new Point(12, 352);
            this.txtNoEncontrados.Multiline = true;
            this.txtNoEncontrados.Name = "txtNoEncontrados";
            this.txtNoEncontrados.ReadOnly = true;
            this.txtNoEncontrados.ScrollBars = ScrollBars.Vertical;
            this.txtNoEncontrados.Size = new Size(220, 120);
            // 
            // lblTotal
            // 
            this.lblTotal.AutoSize = true;
            this.lblTotal.Location = new Point(245, 12);
            this.lblTotal.Name = "lblTotal";
            this.lblTotal.Text = "0 Registros";
            // 
            // dgvResultado
            // 
            this.dgvResultado.AllowUserToAddRows = false;
            this.dgvResultado.AllowUserToDeleteRows = false;
            this.dgvResultado.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            this.dgvResultado.Location = new Point(245, 34);
            this.dgvResultado.Name = "dgvResultado";
            this.dgvResultado.ReadOnly = true;
            this.dgvResultado.RowHeadersVisible = false;
            this.dgvResultado.Size = new Size(727, 438);
            // 
            // FormBusquedaMasiva
            // 
            this.AutoScaleDimensions = new SizeF(8F, 16F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new Size(984, 484);
            this.Controls.Add(this.lblCodigos);
            this.Controls.Add(this.txtCodigos);
            this.Controls.Add(this.btnBuscar);
            this.Controls.Add(this.btnExportar);
            this.Controls.Add(this.lblNoEncontrados);
            this.Controls.Add(this.txtNoEncontrados);
            this.Controls.Add(this.lblTotal);
            this.Controls.Add(this.dgvResultado);
            this.Icon = ((Icon)(resources.GetObject("$this.Icon")));
            this.Name = "FormBusquedaMasiva";
            this.Text = "Búsqueda masiva";
            ((ISupportInitialize)(this.dgvResultado)).EndInit();
            ((ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
