using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using Telerik.WinControls.UI;

namespace MerchantBLLWinForm
{
    partial class GeneradorCodigoBarras
    {
        private IContainer components = null;
        internal RadLabel lblCodigo;
        internal TextBox txtCodigo;
        internal RadLabel lblCopias;
        internal NumericUpDown numCopias;
        internal RadButton btnGenerar;
        internal RadButton btnImprimir;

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
            ComponentResourceManager resources = new ComponentResourceManager(typeof(GeneradorCodigoBarras));
            this.lblCodigo = new RadLabel();
            this.txtCodigo = new TextBox();
            this.lblCopias = new RadLabel();
            this.numCopias = new NumericUpDown();
            this.btnGenerar = new RadButton();
            this.btnImprimir = new RadButton();
            ((ISupportInitialize)(this.numCopias)).BeginInit();
            ((ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // lblCodigo
            // 
            this.lblCodigo.AutoSize = true;
            this.lblCodigo.Location = new Point(12, 12);
            this.lblCodigo.Name = "lblCodigo";
            this.lblCodigo.Text = "Código:";
            // 
            // txtCodigo
            // 
            this.txtCodigo.Location = new Point(12, 34);
            this.txtCodigo.Name = "txtCodigo";
            this.txtCodigo.Size = new Size(250, 22);
            // 
            // lblCopias
            // 
            this.lblCopias.AutoSize = true;
            this.lblCopias.Location = new Point(275, 12);
            this.lblCopias.Name = "lblCopias";
            this.lblCopias.Text = "Copias:";
            // 
            // numCopias
            // 
            this.numCopias.Location = new Point(275, 34);
            this.numCopias.Maximum = new decimal(new int[] { 300, 0, 0, 0 });
            this.numCopias.Minimum = new decimal(new int[] { 1, 0, 0, 0 });
            this.numCopias.Name = "numCopias";
            this.numCopias.Size = new Size(70, 22);
            this.numCopias.Value = new decimal(new int[] { 1, 0, 0, 0 });
            // 
            // btnGenerar
            // 
            this.btnGenerar.Location = new Point(135, 70);
            this.btnGenerar.Name = "btnGenerar";
            this.btnGenerar.Size = new Size(100, 29);
            this.btnGenerar.Text = "Generar";
            this.btnGenerar.Click += new System.EventHandler(this.btnGenerar_Click);
            // 
            // btnImprimir
            // 
            this.btnImprimir.Location = new Point(245, 70);
            this.btnImprimir.Name = "btnImprimir";
            this.btnImprimir.Size = new Size(100, 29);
            this.btnImprimir.Text = "Imprimir";
            this.btnImprimir.Click += new System.EventHandler(this.btnImprimir_Click);
            // 
            // GeneradorCodigoBarras
            // 
            this.AutoScaleDimensions = new SizeF(8F, 16F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new Size(360, 112);
            this.Controls.Add(this.lblCodigo);
            this.Controls.Add(this.txtCodigo);
            this.Controls.Add(this.lblCopias);
            this.Controls.Add(this.numCopias);
            this.Controls.Add(this.btnGenerar);
            this.Controls.Add(this.btnImprimir);
            this.Icon = ((Icon)(resources.GetObject("$this.Icon")));
            this.Name = "GeneradorCodigoBarras";
            this.Text = "Generador de códigos de barras";
            ((ISupportInitialize)(this.numCopias)).EndInit();
            ((ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
