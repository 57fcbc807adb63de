using System;
using System.Data;
using System.Windows.Forms;

using MerchantBLLWinForm.AccessData;
using Telerik.WinControls;

namespace MerchantBLLWinForm
{
    /// <summary>
    /// Búsqueda masiva: la búsqueda de BuscaFenvevia (código de barras, seller SKU o SKU) para una
    /// lista de códigos, uno por renglón; el resultado se exporta a Excel.
    /// </summary>
    public partial class FormBusquedaMasiva : Telerik.WinControls.UI.RadForm
    {
        public DataSet ds_userinfo;
        public DataTable dtResultado;
        AD_BuscaFenvevia buscaFenvevia = new AD_BuscaFenvevia();

        public FormBusquedaMasiva(DataSet userinfo)
        {
            ds_userinfo = userinfo;
            InitializeComponent();
        }

        /// <summary>
        /// Junta en una tabla lo encontrado para cada código; los que no existen quedan en
        /// "No encontrados".
        /// </summary>
        public DataTable Buscar(string[] codigos)
        {
            DataTable resultado = null;
            string noEncontrados = "";
            foreach (string linea in codigos)
            {
                string codigo = linea.Trim();
                if (codigo == "") continue;
                DataTable dt = buscaFenvevia.BuscarInfo(codigo);
                if (dt == null || dt.Rows.Count == 0)
                {
                    noEncontrados += codigo + Environment.NewLine;
                    continue;
                }
                if (resultado == null) resultado = dt.Clone();
                foreach (DataRow row in dt.Rows) resultado.ImportRow(row);
            }
            txtNoEncontrados.Text = noEncontrados;
            dtResultado = resultado;
            dgvResultado.DataSource = resultado;
            lblTotal.Text = (resultado == null ? 0 : resultado.Rows.Count) + " Registros";
            return resultado;
        }

        private void btnBuscar_Click(object sender, EventArgs e)
        {
            Buscar(txtCodigos.Lines);
        }

        private void btnExportar_Click(object sender, EventArgs e)
        {
            new Exporta_dt_to_excel().ExportaAMerchantExport(dtResultado, "Busqueda_Masiva", "Información");
        }
    }
}
