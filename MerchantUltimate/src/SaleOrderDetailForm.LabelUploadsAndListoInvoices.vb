' Manages one sale order's shipping labels, payments and invoice files for the order shown in the
' form, always reading the order id from SaleOrderIdTxt. Each label-upload button reads a chosen
' PDF, base64-encodes it, asks for a tracking number and a carrier, then runs one command through
' three statements and reloads the list with _loadForwardLabels. The payment button loads the
' stored payments into a table for the SaleOrderPays dialog and, if that dialog reports additions,
' replaces every stored payment with the dialog's rows. Invoice files are reached by
' double-clicking the invoice grid: ObtieneDocumentos gets the file ids from the Listo export_json
' endpoint via Listo_Get_files_Ids, then passes one id to ObtieneFacturaListo, which hands it to
' clsListo. Both Listo methods read the API URL and token from m_configuration before each call.
Imports System.Net
Imports Telerik.WinControls.UI
Imports MerchantBLLWPF
Imports MerchantBLLWPF.Modelos
Imports MerchantBLLWPF.Formas
Imports Newtonsoft.Json
Imports RestSharp
Imports Telerik.WinControls
Imports MySqlConnector                      'Libreria de MySql

Partial Public Class SaleOrderDetailForm
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Stores a manually chosen PDF as a label of type 3 and links it to the order; any exception
    ''' from the file read, the dialogs or the database is caught at the end and shown in an error
    ''' box.
    ''' </summary>
    Private Sub BtnGuiasGarantia_Click(sender As Object, e As EventArgs) Handles BtnGuiasGarantia.Click
		Try
			Dim filename As String = ""
			'==================================
			'		Metodo de carga de archivo
			'==================================
			With OpenFileDialog1
				.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
				.DefaultExt = "txt"
				.Filter = "Pdf Files|*.pdf"
				.FilterIndex = 2
				.RestoreDirectory = True
				' Cancelling the file dialog exits before any file or database work.
				If .ShowDialog() = DialogResult.OK Then
					filename = OpenFileDialog1.FileName
					PDFFilenameTxt.Text = filename
				Else
					Exit Sub
				End If
			End With

            Dim BinaryData As Byte()
            Using objFilestream As New System.IO.FileStream(filename, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                ' VB array bounds are inclusive, so Length - 1 sizes the array exactly; a
                ' 1000-byte file gives indices 0 to 999.
                ReDim BinaryData(objFilestream.Length - 1)
                objFilestream.Read(BinaryData, 0, objFilestream.Length)
                objFilestream.Close()
            End Using
            ' The PDF is kept as base64 text and written to the tracking_base64 column below.
            Dim pdfLabel As String = Convert.ToBase64String(BinaryData)

            Dim tracking_number As String
			' A cancelled or blank entry leaves the loop and is rejected by the empty check that
			' follows.
			Do
				tracking_number = InputBox("Ingresar el numero de seguimiento (sin espacio ni guiones)", "Numero de Seguimiento")
			Loop While IsNothing(tracking_number)
			If String.IsNullOrEmpty(tracking_number) Then
				Throw New Exception("No ingreso ningun numero de seguimiento.")
			End If

			' The cancellation list form is used as a carrier picker with EsCancelacion set to
			' False; its Cancel_Reason value is treated as the carrier_id in the lookup below.
			Dim carrier_selection As WarehouseCancelationList = New WarehouseCancelationList()
			carrier_selection.EsCancelacion = False
			carrier_selection.StartPosition = FormStartPosition.CenterScreen
			If carrier_selection.ShowDialog() = DialogResult.OK Then
				If String.IsNullOrEmpty(carrier_selection.Cancel_Reason) Then
					Throw New Exception("No selecciono ninguna paquetera.")
				End If
            Else
                Throw New Exception("No selecciono ninguna paquetera.")
			End If

			'Consultamos la paquetera, obtenemos al carrier_id y nos traemos el carrier_name
			Dim clsexe As New clsConexion
			' If no carrier row matches, the Rows(0) reads below throw and the catch shows the
			' message.
			Dim dtCarrier As DataTable = clsexe.TraeDataTable("SELECT * FROM carrier WHERE carrier_id=@carrier_id", New MySqlParameter() {New MySqlParameter("@carrier_id", carrier_selection.Cancel_Reason)}, CommandType.Text)
            'Si todo resulta OK actualizamos el pedido y su estado para generar el pdf
            Dim cmd As MySqlCommand = New MySqlCommand
			' Parameters are added once and shared by all three statements that follow, which is
			' why the same command is reused with only CommandText changing.
			cmd.Parameters.AddWithValue("@tracking_number", tracking_number)
			cmd.Parameters.AddWithValue("@carrier_id", dtCarrier.Rows(0)("carrier_id"))
			cmd.Parameters.AddWithValue("@carrier_name", dtCarrier.Rows(0)("carrier_name"))
			cmd.Parameters.AddWithValue("@sale_order_id", SaleOrderIdTxt.Text)
			cmd.Parameters.AddWithValue("@tracking_base64", pdfLabel)
			cmd.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
			cmd.CommandText = "UPDATE sale_order_header SET tracking_number = @tracking_number, carrier_id=@carrier_id, shipment_provider=@carrier_name WHERE sale_order_id = @sale_order_id"
			_InsertUpdateData(cmd)

            ' label_type 3 here versus 2 in btnGuiasRetorno_Click tells the two upload kinds apart
            ' in sale_order_tracking_number.
            cmd.CommandText = "INSERT INTO sale_order_tracking_number (sale_order_id, tracking_number, tracking_base64,date_created,label_type) 
                                                VALUES(@sale_order_id,@tracking_number, @tracking_base64,NOW(),3);"
            _InsertUpdateData(cmd)

            ' Manual labels are recorded with a shipment cost of '0', a fixed service-type text
            ' and shipment_type 3, with carrier_name taken from the carrier table.
            cmd.CommandText = "INSERT INTO shipping_label_info (sale_order_id,tracking_number,carrier_name,service_type,shipment_cost,shipment_type,user_id,date_created) 
                        VALUES(@sale_order_id,@tracking_number,@carrier_name,'Creada Manualmente Multiguia','0',3,@user_id, NOW());"
            _InsertUpdateData(cmd)

			RadMessageBox.Show("Se cargo correctamente documento.", "Proceso Terminado", MessageBoxButtons.OK, RadMessageIcon.Info)

			' Reloads the label list so the new entry appears.
			_loadForwardLabels()
		Catch ex As Exception
			RadMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
		End Try
	End Sub
	''' <summary>
	''' Opens the payment editor for this order and, when it reports added payments, rewrites the
	''' header payment and all payment rows.
	''' </summary>
	Private Sub Button1_Click_4(sender As Object, e As EventArgs) Handles cmdFormaPago.Click
		Dim dtPagos As New DataTable()
		dtPagos.Columns.Add("payment_name", GetType(String))
		dtPagos.Columns.Add("mount", GetType(Double))
		dtPagos.Columns.Add("FormaPago", GetType(Integer))
		Dim newrow As DataRow = dtPagos.NewRow()

		newrow("payment_name") = "Mercadopago"
		newrow("mount") = 0.0
		newrow("FormaPago") = 1 'Mercado pago se usa para automatizaciones

		Dim clsexe As New clsConexion
		' Existing payments are joined to their names and summed into total; payments of 100.5 and
		' 50 give a total of 150.5 passed to the dialog.
		Dim dtpays As DataTable = clsexe.TraeDataTable("SELECT sopl.payment_name, P.payment_id, P.mount FROM sale_order_pays P JOIN sale_order_payment_list sopl on P.payment_id = sopl.payment_id WHERE P.sale_order_id=@sale_order_id", New MySqlParameter() {New MySqlParameter("@sale_order_id", SaleOrderIdTxt.Text)}, CommandType.Text)
		Dim total As Double = 0.0
		If dtpays.Rows.Count > 0 Then
			For Each Row As DataRow In dtpays.Rows
				newrow = dtPagos.NewRow()
				newrow("payment_name") = Row("payment_name")
				newrow("mount") = Row("mount")
				newrow("FormaPago") = Row("payment_id")
				dtPagos.Rows.Add(newrow)
				total += Row("mount")
			Next
		End If

		' The dialog gets the order id, current total, user and the payment table; after it
		' closes, PagosAgregados decides whether anything is saved.
		Dim pagos As SaleOrderPays = New SaleOrderPays()
		pagos.SaleOrderID = Integer.Parse(SaleOrderIdTxt.Text)
		pagos.Total = total
		pagos.UserId = MDIParent1.UserID_lbl.Text
		pagos.dtPagos = dtPagos
		pagos.ShowDialog()
		Dim agregado As Boolean = pagos.PagosAgregados
		If agregado Then
			' The first row of the returned table is treated as the main payment: it fills
			' PaymentNameTxt and its FormaPago becomes the header payment_id.
			PaymentNameTxt.Text = pagos.dtPagos.Rows(0)("payment_name") & " " & pagos.dtPagos.Rows(0)("mount")

			'=========================================================================
			'		Terminamos por actualizar 
			'=========================================================================
			clsexe.EjecutaConsulta("UPDATE sale_order_header SET payment_id = @payment_id WHERE sale_order_id = @sale_order_id", New MySqlParameter() {New MySqlParameter("@payment_id", pagos.dtPagos.Rows(0)("FormaPago")), New MySqlParameter("@sale_order_id", SaleOrderIdTxt.Text)}, CommandType.Text)

			' Deleting before inserting makes the stored payments match the dialog's table
			' exactly, so a row removed in the dialog is removed here too.
			clsexe.EjecutaConsulta("DELETE FROM sale_order_pays WHERE sale_order_id=@sale_order_id", New MySqlParameter() {New MySqlParameter("@sale_order_id", SaleOrderIdTxt.Text)}, CommandType.Text)

			For Each Row As DataRow In pagos.dtPagos.Rows
				clsexe.EjecutaConsulta("INSERT INTO sale_order_pays (sale_order_id, mount, payment_id, date_add, user_id) VALUES (@sale_order_id,@mount,@payment_id,NOW(),@user_id)", New MySqlParameter() {New MySqlParameter("@sale_order_id", SaleOrderIdTxt.Text), New MySqlParameter("@mount", Row("mount")), New MySqlParameter("@payment_id", Row("FormaPago")), New MySqlParameter("@user_id", MDIParent1.UserID_lbl.Text)}, CommandType.Text)
			Next
		End If
	End Sub
	''' <summary>
	''' Saves the multi-label count in multiguia_warranty_flag: 0 when the checkbox is off,
	''' otherwise the typed number, e.g. checked with "3" stores 3.
	''' </summary>
	Private Sub BtnImprimirGarantia_Click(sender As Object, e As EventArgs) Handles BtnImprimirGarantia.Click
		Dim tmpCant As Integer
		If MultiguiaChkBox.Checked = True Then
			' Non-numeric text stops the save, shows a prompt and returns focus to the quantity
			' box.
			If (Not IsNumeric(MultiguiaWarrantyQty.Text) Or IsNothing(MultiguiaWarrantyQty.Text)) Then
				tmpCant = 0
				MsgBox("Ingrese la cantidad de guias que se anexaran", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Aviso")
				MultiguiaWarrantyQty.Focus()
				Exit Sub
			Else
				tmpCant = MultiguiaWarrantyQty.Text
			End If
		Else
			tmpCant = 0
		End If

		Dim tmpSO As Integer
		Dim cmd As MySqlCommand = New MySqlCommand
		'verificamos si es multiguia
		tmpSO = SaleOrderIdTxt.Text
		cmd.CommandText = "UPDATE sale_order_header SET multiguia_warranty_flag = " & tmpCant & " WHERE sale_order_id = " & tmpSO
		_InsertUpdateData(cmd)
	End Sub
	Private Sub UnlockBTN_Click(sender As Object, e As EventArgs) Handles UnlockBTN.Click

	End Sub
	''' <summary>
	''' Follows the same flow as BtnGuiasGarantia_Click, but writes label_type and shipment_type 2,
	''' takes carrier_id straight from the picker value, and stores a fixed carrier name in
	''' shipping_label_info.
	''' </summary>
	Private Sub btnGuiasRetorno_Click(sender As System.Object, e As System.EventArgs) Handles btnGuiasRetorno.Click
		Try
			Dim filename As String = ""
			'==================================
			'		Metodo de carga de archivo
			'==================================
			With OpenFileDialog1
				.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
				.DefaultExt = "txt"
				.Filter = "Pdf Files|*.pdf"
				.FilterIndex = 2
				.RestoreDirectory = True
				If .ShowDialog() = DialogResult.OK Then
					filename = OpenFileDialog1.FileName
					PDFFilenameTxt.Text = filename
				Else
					Exit Sub
				End If
			End With

            Dim BinaryData As Byte()
            Dim objFilestream As New System.IO.FileStream(filename, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            ReDim BinaryData(objFilestream.Length - 1)
            objFilestream.Read(BinaryData, 0, objFilestream.Length)
            objFilestream.Close()
            Dim pdfLabel As String = Convert.ToBase64String(BinaryData)

            Dim tracking_number As String
			Do
				tracking_number = InputBox("Ingresar el numero de seguimiento (sin espacio ni guiones)", "Numero de Seguimiento")
			Loop While IsNothing(tracking_number)
			If String.IsNullOrEmpty(tracking_number) Then
				Throw New Exception("No ingreso ningun numero de seguimiento.")
			End If

			Dim carrier_selection As WarehouseCancelationList = New WarehouseCancelationList()
			carrier_selection.EsCancelacion = False
			carrier_selection.StartPosition = FormStartPosition.CenterScreen
			If carrier_selection.ShowDialog() = DialogResult.OK Then
				If String.IsNullOrEmpty(carrier_selection.Cancel_Reason) Then
					Throw New Exception("No selecciono ninguna paquetera.")
				End If
			Else
				Throw New Exception("No selecciono ninguna paquetera.")
			End If

			'Consultamos la paquetera, obtenemos al carrier_id y nos traemos el carrier_name
			Dim clsexe As New clsConexion
			' Only carrier_name is read from this lookup; a missing row makes Rows(0) throw into
			' the catch.
			Dim dtCarrier As DataTable = clsexe.TraeDataTable("SELECT * FROM carrier WHERE carrier_id=@carrier_id", New MySqlParameter() {New MySqlParameter("@carrier_id", carrier_selection.Cancel_Reason)}, CommandType.Text)
            'Si todo resulta OK actualizamos el pedido y su estado para generar el pdf
            Dim cmd As MySqlCommand = New MySqlCommand
			cmd.Parameters.AddWithValue("@tracking_number", tracking_number)
			cmd.Parameters.AddWithValue("@carrier_id", carrier_selection.Cancel_Reason)
			cmd.Parameters.AddWithValue("@carrier_name", dtCarrier.Rows(0)("carrier_name"))
			cmd.Parameters.AddWithValue("@sale_order_id", SaleOrderIdTxt.Text)
			cmd.Parameters.AddWithValue("@tracking_base64", pdfLabel)
			cmd.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
			cmd.CommandText = "UPDATE sale_order_header SET tracking_number = @tracking_number, carrier_id=@carrier_id, shipment_provider=@carrier_name WHERE sale_order_id = @sale_order_id"
			_InsertUpdateData(cmd)

            cmd.CommandText = "INSERT INTO sale_order_tracking_number (sale_order_id, tracking_number, tracking_base64,date_created,label_type) 
                                                VALUES(@sale_order_id,@tracking_number, @tracking_base64,NOW(),2);"
            _InsertUpdateData(cmd)

            cmd.CommandText = "INSERT INTO shipping_label_info (sale_order_id,tracking_number,carrier_name,service_type,shipment_cost,shipment_type,user_id,date_created) 
                        VALUES(@sale_order_id,@tracking_number,'Fedex','Creada Manualmente Multiguia','0',2,@user_id, NOW());"
            _InsertUpdateData(cmd)

            RadMessageBox.Show("Se cargo correctamente documento.", "Proceso Terminado", MessageBoxButtons.OK, RadMessageIcon.Info)

			_loadForwardLabels()
		Catch ex As Exception
			RadMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
		End Try
	End Sub
	''' <summary>
	''' Column 14 opens the invoice PDF and column 15 its XML; double-clicks on other columns do
	''' nothing.
	''' </summary>
	Private Sub DataGridView3_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView3.CellDoubleClick
		If e.ColumnIndex = 14 Then
			Dim pdf As Object = DataGridView3.CurrentRow.Cells("PDF").Value
			ObtieneDocumentos("PDF")
		ElseIf e.ColumnIndex = 15 Then
			Dim da As Object = DataGridView3.CurrentRow.Cells("XML").Value
			ObtieneDocumentos("XML")
		End If
	End Sub

	''' <summary>
	''' Uses the Invoice_id of the grid's current row, asks Listo for its file ids and opens the
	''' first PDF or XML id of the first result; any exception, including from the configuration
	''' reads in the called methods, ends in an error message.
	''' </summary>
	Public Function ObtieneDocumentos(Tipo) As Object
		Try
			Dim InvoiceIdd As Object = DataGridView3.CurrentRow.Cells("Invoice_id").Value
			Dim ResponseIds = Listo_Get_files_Ids(InvoiceIdd)
			' Listo_Get_files_Ids returns Nothing both on request failure and on an empty result.
			If IsNothing(ResponseIds) Then
				MsgBox("No se pudo obtener el documento", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
				Return False
			End If

			' A Tipo other than PDF or XML performs the lookup but opens nothing.
			If Tipo = "PDF" Then
				ObtieneFacturaListo("PDF", ResponseIds.Results(0).PdfFileIds(0).ToString())
			ElseIf Tipo = "XML" Then
				ObtieneFacturaListo("XML", ResponseIds.Results(0).XmlFileIds(0).ToString())
			End If
		Catch ex As Exception
			MsgBox("No se pudo obtener el documento:  " + ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
		End Try
	End Function

	''' <summary>
	''' Calls the Listo export_json endpoint for one invoice and deserializes the reply; failures
	''' are logged through _addRequestTrack and yield Nothing instead of an exception.
	''' </summary>
	Public Function Listo_Get_files_Ids(invoice_id) As AtributosResponseGetFilesIds
		Dim data As String

		Dim url As String
		Dim request As HttpWebRequest
		Dim response As HttpWebResponse

		Dim cmd As MySqlCommand = New MySqlCommand
		cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_API_URL_PROD';"
		' The configuration reads sit outside the Try, so their exceptions reach the caller rather
		' than the log below.
		url = _execScalar(cmd)

		cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_TOKEN_PROD';"
		Dim token As String = _execScalar(cmd)

		Try

			' The stored URL is joined directly to the path, so it must end with a slash; invoice
			' id 42 gives a URL ending in invoices/export_json?ids=42.
			url = url & "invoices/export_json?ids=" & invoice_id

			request = WebRequest.Create(url)

			' Listo expects the token in the form "Token <value>".
			request.Headers("Authorization") = "Token " & token
			request.Headers("cache-control") = "no-cache"
			request.Method = "GET"
			request.ContentType = "application/json"
			' A non-success HTTP status makes GetResponse throw a WebException, which the catch
			' below logs.
			response = request.GetResponse

			Using response
				Using reader As IO.StreamReader = New IO.StreamReader(response.GetResponseStream())
					data = reader.ReadToEnd
				End Using
			End Using

			Dim Atributos As AtributosResponseGetFilesIds = JsonConvert.DeserializeObject(Of AtributosResponseGetFilesIds)(data)

			' When Count is 0, Nothing is returned so ObtieneDocumentos shows its "could not get
			' document" message.
			If Atributos.Count > 0 Then
				Return Atributos
			Else
				Return Nothing
			End If

		Catch ex As Exception
			' The exception text replaces the response body so the request log records why the
			' call failed.
			data = ex.Message
			_addRequestTrack(url, data, "0", SaleOrderIdTxt.Text, "Merch Listo")
			Return Nothing
		End Try
	End Function

	''' <summary>
	''' Reads the same URL and token as Listo_Get_files_Ids and passes them, with the document kind
	''' and file id, to clsListo; only errors from that call are shown here, while configuration
	''' read errors propagate to the caller.
	''' </summary>
	Public Sub ObtieneFacturaListo(Tipo, IdDocumento)
		Dim clsLi As New clsListo
		Dim cmd As MySqlCommand = New MySqlCommand
		cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_API_URL_PROD';"
		Dim url As String = _execScalar(cmd)

		cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_TOKEN_PROD';"
		Dim token As String = _execScalar(cmd)

		Try
			clsLi.ObtieneFacturaListo(url, token, Tipo, IdDocumento)
		Catch ex As Exception
			MsgBox("Ocurrio un error obtener la factura: " & Environment.NewLine & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Error")
		End Try
	End Sub
	Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick

    End Sub

End Class
