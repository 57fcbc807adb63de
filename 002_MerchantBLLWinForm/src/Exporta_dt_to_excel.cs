using System;
using System.Data;
using System.IO;
using ClosedXML.Excel;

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
    }
}
