/*
 * A small search dialog in which the user types a key and presses Aceptar. The trimmed text goes
 * to the data-access lookup, and the result is stored in the public dtInfo field. The click
 * handler discards the returned table, so callers read dtInfo after the click. It holds null if
 * the lookup failed and keeps its previous value if the call throws.
 */
using MerchantBLLWinForm.AccessData;
using System;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.UI;

namespace MerchantBLLWinForm
{
    public class BuscaFenvevia : Telerik.WinControls.UI.RadForm
    {
        private TextBox txtSKU;
        private RadLabel lblCampo;
        internal RadButton cmdAceptar;
        public DataTable dtInfo = new DataTable();
        AD_BuscaFenvevia buscaFenvevia = new AD_BuscaFenvevia();
        private IContainer components = null;
        #region Constructor y load

        public BuscaFenvevia()
        {
            this.InitializeComponent();
        }

        private void BuscaFenvevia_Load(object sender, EventArgs e)
        {

        }
        #endregion
        #region Métodos

 
        public DataTable Buscar(string fenvevia)
        {
            try
            {
                // Each search overwrites dtInfo, and a null from the data layer replaces any
                // earlier result.
                dtInfo = buscaFenvevia.BuscarInfo(fenvevia);
            }
            catch (Exception ex)
            {
                RadMessageBox.Show(ex.Message, "Información", MessageBoxButtons.OK);
            }
            return dtInfo;

        }
        #endregion
        #region Eventos
        private void cmdAceptar_Click(object sender, EventArgs e)
        {
            // Spaces at both ends are removed, and an empty box is still searched.
            String fenvevia = txtSKU.Text.Trim();
            Buscar(fenvevia);

        }
        #endregion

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
            ComponentResourceManager resources = new ComponentResourceManager(typeof(BuscaFenvevia));
            this.txtSKU = new TextBox();
            this.lblCampo = new RadLabel();
            this.cmdAceptar = new RadButton();
            ((ISupportInitialize)(this.lblCampo)).BeginInit();
            ((ISupportInitialize)(this.cmdAceptar)).BeginInit();
            ((ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // txtSKU
            // 
            this.txtSKU.Location = new Point(12, 28);
            this.txtSKU.Name = "txtSKU";
            this.txtSKU.Size = new Size(280, 22);
            this.txtSKU.TabIndex = 48;
            // 
            // lblCampo
            // 
            this.lblCampo.Location = new Point(12, 12);
            this.lblCampo.Name = "lblCampo";
            this.lblCampo.Size = new Size(159, 18);
            this.lblCampo.TabIndex = 50;
            this.lblCampo.Text = "Ingrese el Fenvevia o SKU a buscar:";
            // 
            // cmdAceptar
            // 
            this.cmdAceptar.Image = MerchantBLLWinForm.Properties.Resources.icons8_ok_16;
            this.cmdAceptar.Location = new Point(220, 54);
            this.cmdAceptar.Name = "cmdAceptar";
            this.cmdAceptar.Size = new Size(72, 29);
            this.cmdAceptar.TabIndex = 49;
            this.cmdAceptar.Text = "Aceptar";
            this.cmdAceptar.TextAlignment = ContentAlignment.MiddleRight;
            this.cmdAceptar.Click += new EventHandler(this.cmdAceptar_Click);
            // 
            // BuscaFenvevia
            // 
            this.AutoScaleDimensions = new SizeF(8F, 16F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new Size(310, 107);
            this.Controls.Add(this.txtSKU);
            this.Controls.Add(this.lblCampo);
            this.Controls.Add(this.cmdAceptar);
            this.Icon = ((Icon)(resources.GetObject("$this.Icon")));
            this.Name = "BuscaFenvevia";
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "Buscar";
            this.Load += new EventHandler(this.BuscaFenvevia_Load);
            ((ISupportInitialize)(this.lblCampo)).EndInit();
            ((ISupportInitialize)(this.cmdAceptar)).EndInit();
            ((ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

    }
}
