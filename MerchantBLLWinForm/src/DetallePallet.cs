/*
 * Shows the detail rows of one batch in a grid and runs an action on them, chosen from a combo box
 * and applied with one button. The constructor stores the table. Load binds it, fills the action
 * and destination lists, inserts a checkbox column at index 0 and locks rows already marked as
 * transferred. The PDF, print and Excel paths take that checkbox column out, write a file to a
 * fixed export folder, and put the column back. The transfer path finds a stock location for each
 * ticked row, asks the data layer to move the stock, and logs a status for each row. It then
 * reloads the grid and marks the pallet done when every row reports success.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Text;
using System.IO;
using System.Windows.Forms;


using Microsoft.VisualBasic;
using Telerik.WinControls.UI;
using System.Linq;
using MerchantBLLWinForm.AccessData;
using iTextSharp.text;
using iTextSharp.text.pdf;
using MerchantBLLWinForm.Clases;
using System.Drawing.Printing;
using PdfPrintingNet;
using MerchantBLLWPF.Modelos;

namespace MerchantBLLWinForm
{

    public class DetallePallet :System.Windows.Forms.Form
    {

        /// <summary>
        /// Bound to the grid in Load. After a transfer it is replaced by a fresh table reloaded
        /// from the database.
        /// </summary>
        private DataTable dtDetail;
        /// <summary>
        /// Filled by the user lookup in ExportarPDF and PrintPDF. Only its first row is read, for
        /// the "Entrega" and "Recibe" names.
        /// </summary>
        private DataTable dtUsers;
        public DataTable dtWarehouse;
        internal System.Windows.Forms.GroupBox GroupBox1;
        internal Telerik.WinControls.UI.RadLabel lblDescripcion;
        internal System.Windows.Forms.DataGridView dgvPalletDetail;
        internal Telerik.WinControls.UI.RadLabel lblDesc;
        internal System.Windows.Forms.GroupBox Gpb1;
        internal Telerik.WinControls.UI.RadButton btnAplicar;
        internal System.Windows.Forms.ComboBox cmbAlmacen;
        internal System.Windows.Forms.ComboBox CbmAcciones;
        private System.Windows.Forms.GroupBox groupBox2;
        private System.Windows.Forms.ComboBox cmbOrigen;
        private System.Windows.Forms.CheckBox checkBox1;
        /// <summary>
        /// Batch number from the constructor. It appears in the second label and in file names, and
        /// keys the user lookup and the pallet reload.
        /// </summary>
        public string Pallet = string.Empty;
        /// <summary>
        /// Word from the constructor that goes into the title and into every export file name.
        /// </summary>
        public string Tipo = string.Empty;
        /// <summary>
        /// Set from the user lookup just before a PDF is built, then handed to the page event
        /// together with namerecibe.
        /// </summary>
        private string UserName = string.Empty;
        private string namerecibe = string.Empty;
        private string range = "";
        /// <summary>
        /// Read from the first row in Load. It feeds the title, the header of the exported PDF and
        /// UpdatePalletStatus, which needs it to parse as an integer.
        /// </summary>
        private string id = string.Empty;
        private string asignar_warehouse_id = string.Empty;
        private string selected_location = string.Empty;
        /// <summary>
        /// Data-access object shared by the lookups, transfers and status logging. _getLocation
        /// declares its own local cn that hides this field.
        /// </summary>
        AD_DetallePallet cn = new AD_DetallePallet();
        string transfer_status = string.Empty;

        int source_location_id = 0;
        int destination_location_id = 0;
        /// <summary>
        /// Status text for the current row. It is overwritten before each InsertEstatusTransfer
        /// call, so it only ever holds the latest message.
        /// </summary>
        string msg = "";
        int IdPallet = 0;
        string codebar = string.Empty;
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// The table is stored before InitializeComponent, and Load reads it when the form is
        /// shown. The first row must carry "Id Pallet", which is used for the title and the pallet
        /// status update.
        /// </summary>
        public DetallePallet(DataTable data, string pallet, string tipo)
        {
            dtDetail = data;
            Pallet = pallet;
            Tipo = tipo;
            InitializeComponent();
        }

        private void DetallePallet_Load(object sender, EventArgs e)
        {
            try
            {
                // Rows[0] is read before the null and count checks below, so a null or empty table
                // throws here. The catch rethrows, so Load does not finish.
                id = dtDetail.Rows[0]["Id Pallet"].ToString();
                // For example, Tipo "Tarima" and an "Id Pallet" of 15 give "Detalle de la Tarima
                // No.15".
                this.lblDescripcion.Text = "Detalle de la " + Tipo + " No." + id;
                this.lblDesc.Text = "Batch No. " + Pallet;
                // The origin list stays disabled until "Transferencia manual" is checked.
                cmbOrigen.Enabled = false;
                #region ""
                if (dtDetail != null)
                {
                    if (dtDetail.Rows.Count > 0)
                    {
                        dgvPalletDetail.DataSource = dtDetail;
                    }
                   
                }
                #endregion
                #region Columnascombos
                // The placeholder is added as a real item so the DropDownList can show it.
                // btnAplicar_Click treats this text as "no action chosen".
                CbmAcciones.Items.Add("-Seleccione Accion-");
                CbmAcciones.Text = "-Seleccione Accion-";
                CbmAcciones.Items.Add("Exportar PDF");
                CbmAcciones.Items.Add("Imprimir");
                CbmAcciones.Items.Add("Exportar Excel");
                // The separator item matches no branch in btnAplicar_Click, so choosing it does
                // nothing.
                CbmAcciones.Items.Add("-------------------------");
                CbmAcciones.Items.Add("Seleccionar");
                CbmAcciones.Items.Add("Transferir");

                // The destination placeholder maps to no warehouse id, and the Transferir branch
                // rejects it.
                cmbAlmacen.Items.Add("-Seleccione Destino-");
                cmbAlmacen.Text = "-Seleccione Destino-";
                cmbAlmacen.Items.Add("Sydarex Stock");
                cmbAlmacen.Items.Add("CTI Stock");
                cmbAlmacen.Items.Add("Sydarex2 Stock");

                cmbOrigen.Items.Add("-Seleccione Origen-");
                cmbOrigen.Text = "-Seleccione Origen-";

            
                cmbOrigen.Items.Add("");
                cmbOrigen.Items.Add("");
                cmbOrigen.Items.Add("");
                #endregion
                #region checkboxs

                // The column is unbound, so its cells start as null. Convert.ToBoolean turns null
                // into false, so every row counts as unticked until it is ticked by hand or by
                // Seleccionar.
                DataGridViewCheckBoxColumn dataGridViewCheckBoxColumn = new DataGridViewCheckBoxColumn();
                dataGridViewCheckBoxColumn.HeaderText = "Seleccionar";
                dataGridViewCheckBoxColumn.Width = 30;
                dataGridViewCheckBoxColumn.Name = "checkBoxColumn";
                // The checkbox column is inserted after binding, so it sits at index 0 and every
                // data column moves one place to the right. Cells[12] and Cells[0] elsewhere
                // depend on this layout.
                dgvPalletDetail.Columns.Insert(0, dataGridViewCheckBoxColumn);

                // AllowUserToAddRows is false, so RowCount holds only bound rows and no empty
                // new-row line.
                groupBox2.Text = this.dgvPalletDetail.RowCount.ToString() +" Registros";
                // This must run after the insert above, because it reads the status at Cells[12],
                // which counts the checkbox column.
                ValidarTransferidos();
                #endregion
            }
            catch (Exception)
            {
                throw;
            }
        }

      

        #region Exportar
        private void BtnExportar_Click(object sender, EventArgs e)
        {
            ExportarPDF(this.dgvPalletDetail);
        }
        /// <summary>
        /// Builds one PDF table cell per header and per grid cell, then writes the table to
        /// C:\MerchantExport\{Tipo}_{Pallet}.pdf. FileMode.Create overwrites an older file of the
        /// same name. For example, Tipo "Tarima" and Pallet "B12" give
        /// C:\MerchantExport\Tarima_B12.pdf.
        /// </summary>
        public void ExportarPDF(DataGridView dgw)
        {
            // This removes the selection column from the on-screen grid itself, not from a copy.
            // Until it is put back after the file is written, index 0 is the first data column.
            DataGridViewColumn selectionColumn = dgw.Columns[0];
            dgw.Columns.RemoveAt(0);
            // The lookup is keyed by the batch number Pallet, not by the pallet id read in Load.
            dtUsers = cn.GetUsersDeliveryReceptPallet(Pallet);
            // The lookup must return at least one row, otherwise Rows[0] throws before any file is
            // written.
            UserName = dtUsers.Rows[0]["Entrega"].ToString();
            namerecibe = dtUsers.Rows[0]["Recibe"].ToString();
            BaseFont bf = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1250, true);
            // ColumnCount is read after the removal, so the PDF table has exactly one column per
            // data column.
            PdfPTable table = new PdfPTable(dgw.ColumnCount);
            table.DefaultCell.Padding = 3;
            table.WidthPercentage = 100;
            table.HorizontalAlignment = Element.ALIGN_LEFT;
            table.DefaultCell.BorderWidth = 1;

            iTextSharp.text.Font headerFont = FontFactory.GetFont("Arial", 10);
            iTextSharp.text.Font text = FontFactory.GetFont("Arial", 8);

            // add column names
            foreach (System.Windows.Forms.DataGridViewColumn column in dgw.Columns)
            {
                // Header cells use 10 pt text on a light grey background. Body cells use 8 pt.
                PdfPCell cell = new PdfPCell(new iTextSharp.text.Phrase(column.HeaderText, headerFont));
                cell.BackgroundColor = new iTextSharp.text.BaseColor(240, 240, 240);
                table.AddCell(cell);
            }



            foreach (DataGridViewRow row in dgw.Rows)
            {
                
                foreach (DataGridViewCell cell in row.Cells)
                {
                  
                    try
                    {
                        string s = "";
                        
                        // A null cell becomes an empty string. That way every row adds exactly
                        // ColumnCount cells, and PdfPTable keeps each value under its own header.
                        if (cell.Value == null)
                        {
                            s = "";
                        }
                        else
                        {
                            s = cell.Value.ToString();
                        }
                        table.AddCell(new Phrase(s, text));
                    }
                    catch
                    {

                    }
                }
            }
            string dir;
            // The folder is fixed and is created on first use, so later exports skip the
            // CreateDirectory call.
            dir = @"C:\MerchantExport\";
            if (!Directory.Exists(dir))
            {
                Directory.CreateDirectory(dir);
            }
            //save the table to a PDF file
            using (FileStream fs = new FileStream(dir + Tipo + "_" + Pallet + ".pdf", FileMode.Create))
            {
                // Landscape Letter page with margins of 30 left, 20 right, 50 top and 40 bottom,
                // in points.
                Document doc = new Document(PageSize.Letter.Rotate(), 30f, 20f, 50f, 40f);
                PdfWriter writer = PdfWriter.GetInstance(doc, fs);

                // The header and footer are drawn per page by the page event. This variant also
                // receives the pallet id read in Load.
                writer.PageEvent = new HeaderFoterDetail(Pallet, UserName, namerecibe, Tipo,id );
                // The page event is attached before Open, so it is in place for the first page.
                // Close then writes the finished document to the stream.
                doc.Open();
                doc.Add(table);
                doc.Close();
                fs.Close();

            }
            // The column goes back to index 0 so that Cells[0] and Cells[12] line up again. If
            // anything above throws, this line is not reached and the grid stays without the
            // checkbox column.
            dgw.Columns.Insert(0, selectionColumn);
            // Opens the export folder in the shell so the new file is visible at once.
            System.Diagnostics.Process.Start(@"C:\MerchantExport");
        }

        /**************
         * PRINT PDF
         * ************/

        private void BtnImprimir_Click(object sender, EventArgs e)
        {
            PrintPDF(this.dgvPalletDetail);
        }
        /// <summary>
        /// Builds the same table and writes it to the same file name as ExportarPDF, overwriting an
        /// exported copy, and then sends that file to the default printer.
        /// </summary>
        public void PrintPDF(DataGridView dgw)
        {
            DataGridViewColumn selectionColumn = dgw.Columns[0];
            dgw.Columns.RemoveAt(0);
            PdfPrint pdfPrint = new PdfPrint("demoCompany", "demoKey");
            dtUsers = cn.GetUsersDeliveryReceptPallet(Pallet);
            UserName = dtUsers.Rows[0]["Entrega"].ToString();
            namerecibe = dtUsers.Rows[0]["Recibe"].ToString();
            BaseFont bf = BaseFont.CreateFont(BaseFont.HELVETICA, BaseFont.CP1250, true);
            PdfPTable table = new PdfPTable(dgw.ColumnCount);
            table.DefaultCell.Padding = 3;
            table.WidthPercentage = 100;
            table.HorizontalAlignment = Element.ALIGN_LEFT;
            table.DefaultCell.BorderWidth = 1;

            iTextSharp.text.Font headerFont = FontFactory.GetFont("Arial", 10);
            iTextSharp.text.Font text = FontFactory.GetFont("Arial", 8);

            // add column names
            foreach (DataGridViewColumn column in dgw.Columns)
            {
                PdfPCell cell = new PdfPCell(new iTextSharp.text.Phrase(column.HeaderText, headerFont));
                cell.BackgroundColor = new iTextSharp.text.BaseColor(240, 240, 240);
                table.AddCell(cell);
            }

            // add values
            foreach (DataGridViewRow row in dgw.Rows)
            {
                foreach (DataGridViewCell cell in row.Cells)
                {
                    try
                    {
                        // cell.Value.ToString() throws on a null value, and the empty catch skips
                        // that cell. Unlike ExportarPDF, no empty placeholder is added for it.
                        table.AddCell(new Phrase(cell.Value.ToString(), text));
                    }
                    catch
                    {

                    }
                }
            }
            string dir;
            dir = @"C:\MerchantExport\";
            if (!Directory.Exists(dir))
            {
                Directory.CreateDirectory(dir);
            }

            //save the table to a PDF file
            using (FileStream fs = new FileStream(dir + Tipo + "_" + Pallet + ".pdf", FileMode.Create))
            {
                Document doc = new Document(PageSize.Letter.Rotate(), 30f, 20f, 50f, 40f);
                PdfWriter writer = PdfWriter.GetInstance(doc, fs);

                // HeaderFoter gets the same four values as the page event in ExportarPDF, but not
                // the pallet id.
                writer.PageEvent = new HeaderFoter(Pallet, UserName, namerecibe, Tipo);
                doc.Open();
                doc.Add(table);
                doc.Close();
                fs.Close();

            }


            // The column is put back before printing starts, because the file on disk is already
            // complete.
            dgw.Columns.Insert(0, selectionColumn);
            PrinterSettings printersettings = new PrinterSettings();
            string printer;
            // new PrinterSettings starts on the system default printer. If reading its name fails,
            // an empty name is passed on instead.
            try
            {
                printer = printersettings.PrinterName;
            }
            catch (Exception)
            {
                printer = "";
            }

            printersettings = null;
            {
                // One copy in landscape, matching the rotated Letter page, at normal scale and not
                // centered.
                pdfPrint.PrinterName = printer;
                pdfPrint.Copies = 1;
                pdfPrint.IsLandscape = true;
                // range is only assigned at its declaration (empty), so Pages stays unset and every
                // page of the detail is sent to the printer.
                if (range != "") pdfPrint.Pages = range;
                pdfPrint.Scale = PdfPrint.ScaleTypes.Normal;
                pdfPrint.IsContentCentered = false;

            }

            pdfPrint.PrinterName = printer; ;
            // Prints the file that was just written, chosen by the same Tipo and Pallet path.
            var print = pdfPrint.Print(dir + Tipo + "_" + Pallet + ".pdf");

            if ((print == PdfPrint.Status.Ok))
            {
            }
            else
            {
            }


        }

        #endregion
        /// <summary>
        /// Writes the whole grid, including the checkbox column, as CSV. The name is
        /// Detalle_{Tipo}-{Pallet} plus a 14-digit timestamp with no separator, so exports made in
        /// different seconds never overwrite each other.
        /// </summary>
        private void btnExportcsv_Click(object sender, EventArgs e)
        {

            DateTime dt = DateTime.Now;
            string path = @"C:\MerchantExport";
            if (!Directory.Exists(path)) Directory.CreateDirectory(path);
            // Header text is always copied, so the first CSV line holds the column titles. Unlike
            // ExportExcel, this path keeps the selection column in the file.
            this.dgvPalletDetail.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText;
            // GetClipboardContent copies only selected cells, so everything is selected first.
            this.dgvPalletDetail.SelectAll();
            DataObject dataObj = this.dgvPalletDetail.GetClipboardContent();
            System.IO.File.WriteAllText(path + @"\Detalle_" + Tipo + "-" + Pallet + dt.ToString("yyyyMMddHHmmss") + ".csv", dataObj.GetText(TextDataFormat.CommaSeparatedValue));
            Interaction.MsgBox("Se exporto correctamente", MsgBoxStyle.OkOnly, null);
            System.Diagnostics.Process.Start(path);

        }
        public void ExportCsv()
        {
            StringBuilder csvContent = new StringBuilder();
            // Agrega los encabezados de las columnas
            dgvPalletDetail.Columns.RemoveAt(0);
            // The columns are read after the removal, so the first quoted header is the first data
            // column.
            var columns = dgvPalletDetail.Columns.Cast<DataGridViewColumn>();
            csvContent.AppendLine(string.Join(",", columns.Select(column => "\"" + column.HeaderText + "\"").ToArray()));

            // Agrega los datos de las filas
            foreach (DataGridViewRow row in dgvPalletDetail.Rows)
            {
                var cells = row.Cells.Cast<DataGridViewCell>();
                // Every value is wrapped in double quotes, and a null cell becomes an empty quoted
                // value.
                csvContent.AppendLine(string.Join(",", cells.Select(cell => "\"" + cell.Value?.ToString() + "\"").ToArray()));
            }           
           
        }

        #region Metodos
        /// <summary>
        /// Dispatches on the action text. Each action has its own if, so only one runs, except that
        /// a checked manual box lets both transfer blocks run. Any exception that is not caught for
        /// a single row is logged and shown by the outer catch.
        /// </summary>
        private void btnAplicar_Click(object sender, EventArgs e)
        {
            //Se verifica que se seleccion una acción.            
            if (CbmAcciones.Text == "-Seleccione Accion-" || CbmAcciones.Text == "-Seleccione Accion-" && cmbAlmacen.Text == "-Seleccione Almacen-")
            {
                Interaction.MsgBox("Debe selccionar alguna accion.", MsgBoxStyle.Exclamation, "Advertencia");
            }
            else
            {
                #region variables
                // Stays null until the first location lookup of a row fills it.
                DataTable data = null;
                DataTable dtProduct = new DataTable();            
                int warehouse_id_destination = 0;
                int warehouse_id_origen       = 0;
                int quantity = 0;
                int pallet_id = 0;
                bool valida    = true;
                string reason  = "Transferencia desde módulo de pallets";
                // countFinal and countRecord are compared after the reload to decide whether the
                // whole pallet is done.
                int countFinal = 0;
                int countRecord = 0;
                string barCode  = "";                
                string product_id = "";                
                #endregion
                #region almacenes
                // cmbAlmacen is a DropDownList, so Text is always one of its items. The
                // placeholder matches none of these lines and leaves the destination at 0.
                if (cmbAlmacen.Text == "Sydarex Stock")                {                    warehouse_id_destination = 4;                }                 //stock sydarex
                if (cmbAlmacen.Text == "CTI Stock")                  {                    warehouse_id_destination = 398;                }              //stock CTI
                if (cmbAlmacen.Text == "Sydarex2 Stock")               {                    warehouse_id_destination = 430;            }             //stock Sydarex2
                #endregion

                try  
                {
                    // The export, print and select actions ignore the destination chosen in
                    // cmbAlmacen.
                    if (CbmAcciones.Text == "Exportar PDF")
                    {
                        //Inicia exportar PDF
                        ExportarPDF(dgvPalletDetail);
                    }
                    if (CbmAcciones.Text == "Imprimir")
                    {
                        PrintPDF(this.dgvPalletDetail);
                    }
                    if (CbmAcciones.Text == "Exportar Excel")
                    {
                        ExportExcel();
                    }
                    if (CbmAcciones.Text == "Seleccionar")
                    {
                        Seleccionar();
                    }                    

                    if (CbmAcciones.Text == "Transferir")
                    {
                        //Se verifica que se seleccionó una bodega destino.
                        if (cmbAlmacen.Text == "-Seleccione Destino-")
                        {
                            Interaction.MsgBox("Debe selccionar un almacen.", MsgBoxStyle.Exclamation, "Advertencia");
                            return;
                        }

                        //Inicia transferencia
                        foreach (DataGridViewRow dr in dgvPalletDetail.Rows)
                        {
                            //Verificar si la fila seleccionada tiene el CheckBox en true para transferirla.
                            if (!Convert.ToBoolean(dr.Cells[0].Value)) continue;
                            // Each row has its own try, so a failing row is logged and shown and
                            // the loop moves on to the next ticked row.
                            try
                            {
                            // Reset for every row, so a failure on the previous row does not block
                            // this one.
                            valida = true;
                            // The column name "Codogo de Barras" must match the bound table
                            // exactly, or the indexer throws.
                            barCode = dr.Cells["Codogo de Barras"].Value.ToString();                            
                            // A quantity or id that is empty or not numeric makes Convert.ToInt32
                            // throw, and the row catch handles it.
                            quantity = Convert.ToInt32(dr.Cells["Cantidad"].Value.ToString());
                            pallet_id = Convert.ToInt32(dr.Cells["Id Pallet"].Value.ToString());                           
                            // The result must have a first row with product_id and supplier_id. An
                            // unknown bar code throws on Rows[0], and the row catch handles it.
                            dtProduct = cn.GetSupplierId(barCode);
                            product_id = dtProduct.Rows[0]["product_id"].ToString();

                            // Supplier "86" decides which pair of locations is searched for stock.
                            // Any other supplier is checked at 413 and then 436; supplier 86 is
                            // checked at 412 and then 416. Each lookup needs a single location
                            // holding at least the full row quantity.
                            if (dtProduct.Rows[0]["supplier_id"].ToString() != "86")
                            {

                                data = _getLocation(413, product_id, quantity);                               
                                if (data == null || data.Rows.Count == 0)
                                {
                                    data = _getLocation(436, product_id, quantity);
                                    if (data.Rows.Count == 0)
                                    {
                                        msg = "El producto" + product_id + "No cuenta con stock en Sydarex Garantias, ni CTI Garantias";
                                        // warehouse_id_origen is declared outside the loop. Here
                                        // it still holds the origin of the last transferred row,
                                        // or 0 if no row has been transferred yet.
                                        cn.InsertEstatusTransfer(warehouse_id_origen, warehouse_id_destination, msg, pallet_id, barCode);
                                        valida = false;
                                    }
                                }

                                // Runs when either location lookup returned a row. The location id
                                // of that row becomes the origin of the transfer.
                                if (data.Rows.Count > 0 && valida == true)
                                {
                                // The source location id comes from the row found above.
                                warehouse_id_origen = Convert.ToInt32(data.Rows[0]["location_id"].ToString());
                                //Transferencia origen y destino.                                
                                cn.Transfer(Convert.ToInt32(product_id), quantity, 2, pallet_id, reason, warehouse_id_origen, warehouse_id_destination);
                                // This exact text is what ValidarTransferidos, Seleccionar and the
                                // completion count compare against. Changing it in only one place
                                // would stop rows from being locked or counted.
                                msg = "Transferido Correctamente";
                                cn.InsertEstatusTransfer(warehouse_id_origen, warehouse_id_destination, msg, pallet_id, barCode);
                                }
                            }
                            else {
                                data = _getLocation(412, product_id, quantity);
                                if (data == null || data.Rows.Count == 0)
                                {
                                    data = _getLocation(416, product_id, quantity);
                                    if (data.Rows.Count == 0)
                                    {
                                        msg = "El producto " + product_id + " No cuenta con stock en Sydarex Dev, ni CTI Dev";
                                        cn.InsertEstatusTransfer(warehouse_id_origen, warehouse_id_destination, msg, pallet_id, barCode);
                                        valida = false;
                                    }
                                }
                                if (data.Rows.Count > 0 && valida == true)
                                {
                                warehouse_id_origen = Convert.ToInt32(data.Rows[0]["location_id"].ToString());
                                //Transferencia origen y destino.
                                cn.Transfer(Convert.ToInt32(product_id), quantity, 2, pallet_id, reason, warehouse_id_origen, warehouse_id_destination);
                                msg = "Transferido Correctamente";
                                cn.InsertEstatusTransfer(warehouse_id_origen, warehouse_id_destination, msg, pallet_id, barCode);
                                }
                            }
                            }
                            catch (Exception rowEx)
                            {
                                // The logged values are whatever was set before the failure. For
                                // example, if "Cantidad" fails to parse, barCode belongs to this
                                // row but pallet_id still holds the previous row's id.
                                msg = rowEx.Message;
                                cn.InsertEstatusTransfer(warehouse_id_origen, warehouse_id_destination, msg, pallet_id, barCode);
                                Interaction.MsgBox(rowEx.Message, MsgBoxStyle.Exclamation, "Advertencia");
                            }
                        }
                        // Shown after the loop even when some rows failed, or when no row was
                        // ticked at all.
                        Microsoft.VisualBasic.Interaction.MsgBox("La transferencia terminó correctamente.", MsgBoxStyle.Information,"Information");
                        // The grid is rebuilt from the database so the status column shows what
                        // InsertEstatusTransfer just logged. The rows are then locked again,
                        // because rebinding discards ReadOnly flags.
                        dtDetail = null;
                        // The reload is keyed by the batch number, so the new table holds the
                        // statuses just logged for this batch.
                        dtDetail = cn.GetPalletDetail(Pallet);                                               
                        dgvPalletDetail.DataSource = dtDetail;
                        ValidarTransferidos();
                        // With AllowUserToAddRows false, this counts only the reloaded data rows.
                        countRecord = dgvPalletDetail.Rows.Count;
                        foreach (DataGridViewRow row in dgvPalletDetail.Rows)
                        {
                            
                            string strvalue;
                            // Convert.ToString turns a null or DBNull status into an empty string,
                            // which never counts as transferred.
                            strvalue = Convert.ToString(row.Cells["status transfer"].Value);
                            // All rows count as done only if every reloaded row's status is
                            // "Transferido Correctamente".
                            if (strvalue == "Transferido Correctamente")
                            {
                                countFinal++;
                            }
                        }
                        // The pallet is marked with status 3 only when every reloaded row matches.
                        // A single failed or skipped row leaves the pallet status unchanged.
                        if (countFinal == countRecord)
                        {
                            // id comes from the first row read in Load, not from the reloaded
                            // table.
                            cn.UpdatePalletStatus(Convert.ToInt32(id),3);
                        }
                    }
                    // Both this block and the one above test for "Transferir", so with the manual
                    // box checked this block runs after the automatic transfer has finished.
                    // Destination is validated before origin.
                    if (CbmAcciones.Text == "Transferir" && checkBox1.Checked)
                    {
                        //Se verifica que se seleccionó una bodega destino.
                        if (cmbAlmacen.Text == "-Seleccione Destino-")
                        {
                            Interaction.MsgBox("Debe selccionar un almacen de destino.", MsgBoxStyle.Exclamation, "Advertencia");
                            return;
                        }
                        else if (cmbOrigen.Text == "-Seleccione Origen-")
                        {
                            Interaction.MsgBox("Debe selccionar un almacen de origen.", MsgBoxStyle.Exclamation, "Advertencia");
                            return;
                        }

                        //Inicia transferencia
                        foreach (DataGridViewRow dr in dgvPalletDetail.Rows)
                        {
                            // Unlike the automatic loop, this one makes no checkbox test, so every
                            // row is read.
                            valida = true;
                            barCode = dr.Cells["Codogo de Barras"].Value.ToString();
                            quantity = Convert.ToInt32(dr.Cells["Cantidad"].Value.ToString());
                            pallet_id = Convert.ToInt32(dr.Cells["Id Pallet"].Value.ToString());
                            dtProduct = cn.GetSupplierId(barCode);
                        }
                    }
                }
                catch (Exception ex)
                {
                    // Catches failures outside the row try, such as export, print or reload
                    // errors. They are logged too, with the current origin, destination, pallet_id
                    // and barCode, which are 0 or empty if no row ran.
                    msg = ex.Message;
                    cn.InsertEstatusTransfer(warehouse_id_origen, warehouse_id_destination, msg, pallet_id, barCode);
                    Interaction.MsgBox(ex.Message, MsgBoxStyle.Exclamation, "Advertencia");
                }
            }
        }

        /// <summary>
        /// Returns at most one row: the location at warehouse_id that holds at least
        /// quantity_requested of the product, taking the lowest y, then pasillo, then x. An empty
        /// table means no single location can cover the amount.
        /// </summary>
        public DataTable _getLocation(object warehouse_id, object product_id, object quantity_requested)
        {
            // A new connection helper is created on each call. This local cn hides the form's
            // data-access field.
            clsConexion cn = new clsConexion();

            // Values are bound as parameters, not concatenated, so a bar code or id string cannot
            // change the query text.
            return cn.TraeDataTable("SELECT a.location_id, a.product_id, a.quantity, a.warehouse_name, a.reference, a.location_name, a.barcode FROM mu_v_product_to_location AS a WHERE a.location_id = @warehouse_id AND a.quantity >= @quantity_requested AND a.product_id = @product_id ORDER BY a.y, a.pasillo,a.x ASC LIMIT 1", new MySqlConnector.MySqlParameter[] { new MySqlConnector.MySqlParameter("@warehouse_id",  warehouse_id), new MySqlConnector.MySqlParameter("@quantity_requested", quantity_requested), new MySqlConnector.MySqlParameter("@product_id", product_id) }, CommandType.Text);

        }



        private void btnSelectall_Click(object sender, EventArgs e)
        {
            Seleccionar();
        }
        public void Seleccionar() {

            foreach (DataGridViewRow row in dgvPalletDetail.Rows)
            {
               
                // Index 12 counts the checkbox column at 0. A row already marked "Transferido
                // Correctamente" is unticked and locked, and every other row is ticked.
                if (row.Cells[12].Value.ToString() == "Transferido Correctamente" )
                {
                    // The row is locked here as well, so ticking all rows also locks transferred
                    // rows that were not locked before.
                    row.Cells[0].Value = false;
                    row.ReadOnly = true;
                }
                else
                {                    
                    // ReadOnly only stops edits made by hand. Setting Value from code still works,
                    // so locked rows could still be ticked this way.
                    row.Cells[0].Value = true;
                }
            }
        }

        /// <summary>
        /// Only ever sets ReadOnly and never clears it. Rows get their unlocked state back only
        /// through the fresh rows created by a rebind.
        /// </summary>
        public void ValidarTransferidos()
        {
            foreach (DataGridViewRow row in dgvPalletDetail.Rows)
            {

                // Locking a row stops its checkbox from being ticked by hand, so a transferred row
                // cannot be picked again.
                if (row.Cells[12].Value.ToString() == "Transferido Correctamente")
                {
                    row.ReadOnly = true;
                }

            }
        }
        #endregion
        #region Exportar a Excel
        public void ExportExcel()
        {
            DateTime dt = DateTime.Now;
            string path = @"C:\MerchantExport";
            if (!Directory.Exists(path)) Directory.CreateDirectory(path);
            // The selection column is removed before SelectAll, so the CSV holds only data
            // columns. It is put back at index 0 once the content is copied.
            DataGridViewColumn selectionColumn = dgvPalletDetail.Columns[0];
            dgvPalletDetail.Columns.RemoveAt(0);
            this.dgvPalletDetail.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText;
            this.dgvPalletDetail.SelectAll();
            // The content is captured as text here, so putting the column back right after does
            // not change what gets written.
            DataObject dataObj = this.dgvPalletDetail.GetClipboardContent();
            dgvPalletDetail.Columns.Insert(0, selectionColumn);
            // Written as comma-separated text. The name carries a timestamp down to the second, so
            // two exports in the same second share a name and the later one overwrites the
            // earlier.
            System.IO.File.WriteAllText(path + @"\Detalle_" + Tipo + "-" + Pallet + dt.ToString("yyyyMMddHHmmss") + ".csv", dataObj.GetText(TextDataFormat.CommaSeparatedValue));
            Interaction.MsgBox("Se exporto correctamente", MsgBoxStyle.OkOnly, null);
            // Opens the export folder in the shell, as the other export paths do.
            System.Diagnostics.Process.Start(path);

        }

        private void checkBox1_CheckedChanged(object sender, EventArgs e)
        {
            // Enabling follows the checkbox state both ways, so origin can be chosen only while
            // manual transfer is on.
            if (checkBox1.Checked ) 
            {
                cmbOrigen.Enabled = true;
            }
            else {
                cmbOrigen.Enabled = false ;
            }
        }
        #endregion

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the controls and wires Load, the Aplicar click and the checkbox change.
        /// CbmAcciones and cmbAlmacen use DropDownList, so their Text can only be one of their
        /// items, while cmbOrigen keeps the default style and accepts typed text. The grid blocks
        /// adding and deleting rows by hand.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(DetallePallet));
            this.GroupBox1 = new System.Windows.Forms.GroupBox();
            this.Gpb1 = new System.Windows.Forms.GroupBox();
            this.cmbOrigen = new System.Windows.Forms.ComboBox();
            this.CbmAcciones = new System.Windows.Forms.ComboBox();
            this.cmbAlmacen = new System.Windows.Forms.ComboBox();
            this.btnAplicar = new Telerik.WinControls.UI.RadButton();
            this.lblDesc = new Telerik.WinControls.UI.RadLabel();
            this.lblDescripcion = new Telerik.WinControls.UI.RadLabel();
            this.dgvPalletDetail = new System.Windows.Forms.DataGridView();
            this.groupBox2 = new System.Windows.Forms.GroupBox();
            this.checkBox1 = new System.Windows.Forms.CheckBox();
            this.GroupBox1.SuspendLayout();
            this.Gpb1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnAplicar)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblDesc)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblDescripcion)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.dgvPalletDetail)).BeginInit();
            this.groupBox2.SuspendLayout();
            this.SuspendLayout();
            // 
            // GroupBox1
            // 
            this.GroupBox1.Controls.Add(this.Gpb1);
            this.GroupBox1.Controls.Add(this.lblDesc);
            this.GroupBox1.Controls.Add(this.lblDescripcion);
            this.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top;
            this.GroupBox1.Location = new System.Drawing.Point(0, 0);
            this.GroupBox1.Name = "GroupBox1";
            this.GroupBox1.Size = new System.Drawing.Size(1431, 122);
            this.GroupBox1.TabIndex = 12;
            this.GroupBox1.TabStop = false;
            // 
            // Gpb1
            // 
            this.Gpb1.Controls.Add(this.checkBox1);
            this.Gpb1.Controls.Add(this.cmbOrigen);
            this.Gpb1.Controls.Add(this.CbmAcciones);
            this.Gpb1.Controls.Add(this.cmbAlmacen);
            this.Gpb1.Controls.Add(this.btnAplicar);
            this.Gpb1.Location = new System.Drawing.Point(748, 17);
            this.Gpb1.Name = "Gpb1";
            this.Gpb1.Size = new System.Drawing.Size(660, 99);
            this.Gpb1.TabIndex = 14;
            this.Gpb1.TabStop = false;
            this.Gpb1.Text = "Acciones Merchant";
            // 
            // cmbOrigen
            // 
            this.cmbOrigen.FormattingEnabled = true;
            this.cmbOrigen.Location = new System.Drawing.Point(203, 53);
            this.cmbOrigen.Name = "cmbOrigen";
            this.cmbOrigen.Size = new System.Drawing.Size(187, 24);
            this.cmbOrigen.TabIndex = 7;
            // 
            // CbmAcciones
            // 
            this.CbmAcciones.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.CbmAcciones.FormattingEnabled = true;
            this.CbmAcciones.Location = new System.Drawing.Point(10, 53);
            this.CbmAcciones.Name = "CbmAcciones";
            this.CbmAcciones.Size = new System.Drawing.Size(187, 24);
            this.CbmAcciones.TabIndex = 6;
            // 
            // cmbAlmacen
            // 
            this.cmbAlmacen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmbAlmacen.FormattingEnabled = true;
            this.cmbAlmacen.Location = new System.Drawing.Point(396, 52);
            this.cmbAlmacen.Name = "cmbAlmacen";
            this.cmbAlmacen.Size = new System.Drawing.Size(187, 24);
            this.cmbAlmacen.TabIndex = 5;
            // 
            // btnAplicar
            // 
            this.btnAplicar.Location = new System.Drawing.Point(598, 52);
            this.btnAplicar.Name = "btnAplicar";
            this.btnAplicar.Size = new System.Drawing.Size(51, 23);
            this.btnAplicar.TabIndex = 3;
            this.btnAplicar.Text = "Aplicar";
            this.btnAplicar.Click += new System.EventHandler(this.btnAplicar_Click);
            // 
            // lblDesc
            // 
            this.lblDesc.Font = new System.Drawing.Font("Segoe UI", 12.25F, System.Drawing.FontStyle.Bold);
            this.lblDesc.Location = new System.Drawing.Point(12, 49);
            this.lblDesc.Name = "lblDesc";
            this.lblDesc.Size = new System.Drawing.Size(13, 26);
            this.lblDesc.TabIndex = 4;
            this.lblDesc.Text = ".";
            // 
            // lblDescripcion
            // 
            this.lblDescripcion.Font = new System.Drawing.Font("Segoe UI", 12.25F, System.Drawing.FontStyle.Bold);
            this.lblDescripcion.Location = new System.Drawing.Point(12, 17);
            this.lblDescripcion.Name = "lblDescripcion";
            this.lblDescripcion.Size = new System.Drawing.Size(13, 26);
            this.lblDescripcion.TabIndex = 3;
            this.lblDescripcion.Text = ".";
            // 
            // dgvPalletDetail
            // 
            this.dgvPalletDetail.AllowUserToAddRows = false;
            this.dgvPalletDetail.AllowUserToDeleteRows = false;
            this.dgvPalletDetail.AllowUserToOrderColumns = true;
            this.dgvPalletDetail.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.DisplayedCells;
            this.dgvPalletDetail.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize;
            this.dgvPalletDetail.Dock = System.Windows.Forms.DockStyle.Fill;
            this.dgvPalletDetail.Location = new System.Drawing.Point(3, 18);
            this.dgvPalletDetail.Name = "dgvPalletDetail";
            this.dgvPalletDetail.RowHeadersVisible = false;
            this.dgvPalletDetail.RowHeadersWidth = 51;
            this.dgvPalletDetail.Size = new System.Drawing.Size(1413, 521);
            this.dgvPalletDetail.TabIndex = 13;
            // 
            // groupBox2
            // 
            this.groupBox2.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.groupBox2.Controls.Add(this.dgvPalletDetail);
            this.groupBox2.Location = new System.Drawing.Point(5, 128);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Size = new System.Drawing.Size(1419, 542);
            this.groupBox2.TabIndex = 14;
            this.groupBox2.TabStop = false;
            // 
            // checkBox1
            // 
            this.checkBox1.AutoSize = true;
            this.checkBox1.Location = new System.Drawing.Point(10, 27);
            this.checkBox1.Name = "checkBox1";
            this.checkBox1.Size = new System.Drawing.Size(159, 20);
            this.checkBox1.TabIndex = 8;
            this.checkBox1.Text = "Transferencia manual";
            this.checkBox1.UseVisualStyleBackColor = true;
            this.checkBox1.CheckedChanged += new System.EventHandler(this.checkBox1_CheckedChanged);
            // 
            // DetallePallet
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(8F, 16F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(1431, 673);
            this.Controls.Add(this.groupBox2);
            this.Controls.Add(this.GroupBox1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "DetallePallet";
            this.Text = "Detalle Pallet";
            this.Load += new System.EventHandler(this.DetallePallet_Load);
            this.GroupBox1.ResumeLayout(false);
            this.GroupBox1.PerformLayout();
            this.Gpb1.ResumeLayout(false);
            this.Gpb1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.btnAplicar)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblDesc)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblDescripcion)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.dgvPalletDetail)).EndInit();
            this.groupBox2.ResumeLayout(false);
            this.ResumeLayout(false);

        }
    }
}
