using ExcelDataReader;
using MySqlConnector;
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;

namespace MerchantBLLWPF.Modelos
{
    /// <summary>
    /// Lee archivos de Excel (.xls y .xlsx, con ExcelDataReader) que escoge el usuario. Las hojas se
    /// numeran desde 1; en cada hoja la primera fila trae los nombres de las columnas (sin importar
    /// mayúsculas) y las filas vacías se saltan.
    /// </summary>
    public class clsImportaExcel
    {
        /// <summary>Número de hojas del archivo.</summary>
        public byte VerificaExcel(string archivo)
        {
            using (FileStream fs = File.Open(archivo, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            using (IExcelDataReader reader = ExcelReaderFactory.CreateReader(fs))
                return (byte)Math.Min(reader.ResultsCount, byte.MaxValue);
        }

        /// <summary>
        /// Importa los datos de las facturas que emitió AutoFactura a invoice_info (lo que muestra el
        /// pedido junto a cada envío a AutoFactura). Columnas: reference_order_number, serie, folio,
        /// UUID y, si viene, invoice_date. Regresa cuántas filas guardó.
        /// </summary>
        public int ImportaExcel(string archivo, byte hoja)
        {
            DataTable dt = LeeHoja(archivo, hoja);
            if (dt == null)
                throw new Exception("El archivo no tiene la hoja " + hoja + ".");
            ExigeColumnas(dt, "reference_order_number", "serie", "folio", "UUID");

            clsConexion conc = new clsConexion();
            int guardadas = 0;
            foreach (DataRow r in dt.Rows)
            {
                string referencia = r["reference_order_number"].ToString().Trim();
                if (referencia == "")
                    continue;
                object fecha = DBNull.Value;
                if (dt.Columns.Contains("invoice_date") && r["invoice_date"].ToString().Trim() != "")
                    fecha = Fecha(r["invoice_date"].ToString());

                conc.EjecutaConsulta("INSERT INTO invoice_info (reference_order_number, serie, folio, UUID, invoice_date) VALUES (@reference_order_number, @serie, @folio, @uuid, @invoice_date);",
                    new MySqlParameter[]
                    {
                        new MySqlParameter("@reference_order_number", referencia),
                        new MySqlParameter("@serie", r["serie"].ToString().Trim()),
                        new MySqlParameter("@folio", r["folio"].ToString().Trim()),
                        new MySqlParameter("@uuid", r["UUID"].ToString().Trim()),
                        new MySqlParameter("@invoice_date", fecha),
                    }, CommandType.Text);
                guardadas++;
            }
            return guardadas;
        }

        /// <summary>
        /// Envía a AutoFactura un ticket por cada pedido del archivo, con las columnas de la bitácora:
        /// sale_order_id, reference_order_number, category_id (stock_id del portal), product_name,
        /// unit_price_tax_inc y quantity; las filas del mismo pedido van como items del mismo ticket
        /// (ref = referencia_pedido). Cada envío queda en autofactura_request como los de la bitácora
        /// ('1' y "OK: ..." o '0' y "ERROR: ..."). Si alguno no se aceptó, al final lanza la lista.
        /// </summary>
        public void EnviaAF(string archivo, byte hoja)
        {
            DataTable dt = LeeHoja(archivo, hoja);
            if (dt == null)
                throw new Exception("El archivo no tiene la hoja " + hoja + ".");
            ExigeColumnas(dt, "sale_order_id", "reference_order_number", "category_id", "product_name", "unit_price_tax_inc", "quantity");

            clsConexion conc = new clsConexion();
            clsAutoFactura af = new clsAutoFactura();
            List<string> errores = new List<string>();

            var pedidos = dt.Rows.Cast<DataRow>()
                .Where(r => r["sale_order_id"].ToString().Trim() != "")
                .GroupBy(r => r["sale_order_id"].ToString().Trim());
            foreach (var pedido in pedidos)
            {
                string referencia = pedido.First()["reference_order_number"].ToString().Trim();
                StringBuilder datos = new StringBuilder("ref=" + Uri.EscapeDataString(referencia + "_" + pedido.Key));
                int i = 0;
                foreach (DataRow r in pedido)
                {
                    double precio = Numero(r["unit_price_tax_inc"].ToString()) / 1.16;
                    datos.Append("&items[" + i + "][stock_id]=" + r["category_id"].ToString().Trim());
                    datos.Append("&items[" + i + "][description]=" + Uri.EscapeDataString(referencia + "_" + r["product_name"].ToString().Trim()));
                    datos.Append("&items[" + i + "][price]=" + Math.Round(precio, 4).ToString(CultureInfo.InvariantCulture));
                    datos.Append("&items[" + i + "][discount]=0");
                    datos.Append("&items[" + i + "][qty]=" + r["quantity"].ToString().Trim());
                    i++;
                }

                string respuesta;
                bool ok;
                try
                {
                    string msg = af.Enviar(datos.ToString()).msg;
                    ok = Regex.IsMatch(msg, @"\bOK\b", RegexOptions.IgnoreCase);
                    respuesta = (ok ? "OK: " : "ERROR: ") + msg;
                }
                catch (Exception ex)
                {
                    ok = false;
                    respuesta = "ERROR: " + ex.Message;
                }
                if (!ok)
                    errores.Add(pedido.Key + " " + respuesta);

                conc.EjecutaConsulta("INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) VALUES (@sale_order_id,@reference_order_number,'OT',@response_id,@request_str,@response_str, NOW());",
                    new MySqlParameter[]
                    {
                        new MySqlParameter("@sale_order_id", pedido.Key),
                        new MySqlParameter("@reference_order_number", referencia),
                        new MySqlParameter("@response_id", ok ? "1" : "0"),
                        new MySqlParameter("@request_str", datos.ToString()),
                        new MySqlParameter("@response_str", respuesta),
                    }, CommandType.Text);
            }

            if (errores.Count > 0)
                throw new Exception("No se enviaron a AF " + errores.Count + " pedido(s):" + Environment.NewLine + string.Join(Environment.NewLine, errores));
        }

        /// <summary>
        /// Las filas de la hoja para una transferencia (columnas product_id y quantity, al menos).
        /// Nothing si el archivo no se puede leer, no tiene esa hoja o le faltan esas columnas.
        /// </summary>
        public DataTable ExcelADatatableTransferencias(string archivo, byte hoja)
        {
            try
            {
                DataTable dt = LeeHoja(archivo, hoja);
                if (dt == null || !dt.Columns.Contains("product_id") || !dt.Columns.Contains("quantity"))
                    return null;
                return dt;
            }
            catch (Exception)
            {
                return null;
            }
        }

        /// <summary>
        /// La hoja (desde 1) como tabla de texto con los encabezados de la primera fila; null si no existe.
        /// </summary>
        private DataTable LeeHoja(string archivo, byte hoja)
        {
            using (FileStream fs = File.Open(archivo, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            using (IExcelDataReader reader = ExcelReaderFactory.CreateReader(fs))
            {
                if (hoja < 1 || hoja > reader.ResultsCount)
                    return null;
                for (int h = 1; h < hoja; h++)
                    reader.NextResult();

                DataTable dt = new DataTable(reader.Name);
                bool encabezado = true;
                while (reader.Read())
                {
                    string[] valores = new string[reader.FieldCount];
                    for (int c = 0; c < reader.FieldCount; c++)
                        valores[c] = Texto(reader.GetValue(c));
                    if (valores.All(v => v == ""))
                        continue;

                    if (encabezado)
                    {
                        for (int c = 0; c < valores.Length; c++)
                        {
                            string nombre = valores[c] == "" ? "Column" + (c + 1) : valores[c];
                            while (dt.Columns.Contains(nombre))
                                nombre += "_";
                            dt.Columns.Add(nombre, typeof(string));
                        }
                        encabezado = false;
                        continue;
                    }
                    DataRow row = dt.NewRow();
                    for (int c = 0; c < valores.Length && c < dt.Columns.Count; c++)
                        row[c] = valores[c];
                    dt.Rows.Add(row);
                }
                return dt;
            }
        }

        private static void ExigeColumnas(DataTable dt, params string[] columnas)
        {
            string[] faltan = columnas.Where(c => !dt.Columns.Contains(c)).ToArray();
            if (faltan.Length > 0)
                throw new Exception("Al archivo le faltan las columnas: " + string.Join(", ", faltan));
        }

        /// <summary>Un número entero de Excel sale sin decimales ("12", no "12.0"); las fechas como yyyy-MM-dd HH:mm:ss.</summary>
        private static string Texto(object valor)
        {
            if (valor == null || valor == DBNull.Value)
                return "";
            if (valor is double d)
                return d.ToString(CultureInfo.InvariantCulture);
            if (valor is DateTime f)
                return f.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture);
            return valor.ToString().Trim();
        }

        private static double Numero(string texto)
        {
            return double.Parse(texto.Trim().Replace("$", "").Replace(",", ""), CultureInfo.InvariantCulture);
        }

        private static DateTime Fecha(string texto)
        {
            DateTime f;
            if (DateTime.TryParseExact(texto.Trim(), new[] { "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd", "dd/MM/yyyy", "dd/MM/yyyy HH:mm:ss" }, CultureInfo.InvariantCulture, DateTimeStyles.None, out f))
                return f;
            return DateTime.Parse(texto, CultureInfo.CurrentCulture);
        }
    }
}
