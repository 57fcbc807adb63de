using System;
using System.Data;
using System.IO;
using System.Windows.Forms;
using ClosedXML.Excel;
using Telerik.WinControls;

namespace MerchantBLLWinForm
{
    /// <summary>
    /// Escribe una DataTable como libro de Excel (.xlsx) en la ruta dada.
    /// </summary>
    public class Exporta_dt_to_excel
    {
        /// <summary>
        /// Una hoja con los encabezados de las columnas y un renglon por fila. Regresa false si no
        /// hay tabla o no se pudo escribir el archivo; no lanza excepciones.
        /// </summary>
        public bool GeneraExcel(DataTable dt, string ruta)
        {
            if (dt == null) return false;
            try
            {
                using (XLWorkbook libro = new XLWorkbook())
                {
                    libro.Worksheets.Add(dt, "Hoja1");
                    // Saved through a stream so that the name's extension (.xls at some callers) is kept as given.
                    using (FileStream fs = new FileStream(ruta, FileMode.Create))
                    {
                        libro.SaveAs(fs);
                    }
                }
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// La tabla como C:\MerchantExport\&lt;nombre&gt;_&lt;yyyyMMddHHmmss&gt;.xlsx y la carpeta abierta;
        /// sin tabla que escribir, un aviso. titulo: el de los avisos.
        /// </summary>
        public void ExportaAMerchantExport(DataTable dt, string nombre, string titulo)
        {
            DateTime fecha = DateTime.Now;
            string path = @"C:\MerchantExport";
            if (!Directory.Exists(path)) Directory.CreateDirectory(path);
            if (GeneraExcel(dt, path + @"\" + nombre + "_" + fecha.ToString("yyyyMMddHHmmss") + ".xlsx") == false)
            {
                RadMessageBox.Show("Sin resultados para exportar.", titulo, MessageBoxButtons.OK, RadMessageIcon.Info);
                return;
            }
            RadMessageBox.Show("Se exporto correctamente", titulo, MessageBoxButtons.OK, RadMessageIcon.Info);
            System.Diagnostics.Process.Start(path);
        }
    }
}
