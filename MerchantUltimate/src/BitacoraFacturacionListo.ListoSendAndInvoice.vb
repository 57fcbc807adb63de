' Queues checked sale-order grid rows for invoicing and wraps the remote invoicing API calls.
' BtnEnviarListo_Click either builds one consolidated form-encoded request from every checked row
' or hands off to NoConsolidado_LISTO, which builds one request per row. Both paths write rows
' into autofactura_request through _InsertUpdateData and add result lines to the
' WarehouseDeliveryOrderListLog grid. The sales_reinvoicing flag in the first row of ds_userinfo
' controls several things: whether the consolidated choice, the index prompt and the shipping
' prompt appear; how item descriptions are built; and whether already-sent rows are skipped.
' GenerateXML, Generate_sign_using_private_key and GenerateCertify each read production settings
' from m_configuration, call the API, and track the exchange with ModelMain._addRequestTrack; on
' failure they show a message box and return an empty string or Nothing.
Imports MerchantBLLWPF
Imports MerchantBLLWPF.Modelos
Imports Newtonsoft.Json
Imports System.Text.RegularExpressions
Imports MySqlConnector
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Security.Cryptography
Imports System.Net
Imports HtmlAgilityPack
Imports Telerik.WinControls

Partial Public Class BitacoraFacturacionListo
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Builds a separate request for each checked row, holding one product item plus an optional
    ''' shipping item, and records it in autofactura_request. No HTTP call is made here: a
    ''' successful insert is logged as OK and a failed one as ERROR, and processing continues with
    ''' the next row.
    ''' </summary>
    Private Sub NoConsolidado_LISTO(af_url As String, query As MySqlCommand)
        Dim reference_order_number As String
        Dim message_to_log() As String
        Dim sale_order_id As String, product_name As String
        Dim customer_id As Integer
        Dim price As Single
        Dim quantity As String, category_id As String

        Dim data As String
        Dim url_str As String, response_str As String

        Dim items_part_1 As String, items_part_2 As String, items_part_3 As String, items_part_4 As String, items_part_5 As String, items_part_6 As String
        Dim other_ref_number As String
        Dim indice As String = "0"

        ' Only the first row of the first ds_userinfo table is read, so its sales_reinvoicing
        ' value applies to every row processed below.
        Dim data_user As DataRow = ds_userinfo.Tables(0).Rows(0)
        Dim flag_del_ship As Boolean = False

        If (data_user.Item("sales_reinvoicing") = 1) Then
            ' The same index is applied to every row in this run. An empty answer, as returned
            ' when the box is cancelled, is treated like 0 when the ref is built.
            indice = InputBox("¿Desea agregar un indice a esta factura? Ingrese un numero, si no escriba 0", "Numero de Indice", "0")

            ' Cancel leaves the method before any row is touched, while No continues with
            ' flag_del_ship still False, so no shipping item is added.
            Select Case RadMessageBox.Show("¿Incluir costo de envio?", "Incluir envio", MessageBoxButtons.YesNoCancel, RadMessageIcon.Question)
                Case Windows.Forms.DialogResult.Yes
                    flag_del_ship = True
                Case Windows.Forms.DialogResult.Cancel
                    Exit Sub ' Do nothing.
            End Select
        End If

        ' Unchecked rows are skipped entirely; the chk cell value is used directly as the Boolean
        ' condition.
        For Each row As DataGridViewRow In DataGridView1.Rows
            If row.Cells("chk").Value Then
                sale_order_id = row.Cells("sale_order_id").Value       'current sales_order_id
                reference_order_number = row.Cells("reference_order_number").Value  'current reference_order_number
                customer_id = row.Cells("customer_id").Value
                product_name = row.Cells("product_name").Value       'product_name
                ' The tax-inclusive unit price is divided by 1.16 and stored as a Single; for
                ' example, 116 becomes 100. It is later turned into text with the current
                ' culture's number format.
                price = row.Cells("unit_price_tax_inc").Value / 1.16     'unit_price_tax_inc
                quantity = row.Cells("quantity").Value           'quantity product
                category_id = row.Cells("category_id").Value     'category_id

                ' Each row produces its own request, so the product item here always uses index 0.
                items_part_1 = "items[0][stock_id]=" + category_id

                If (data_user.Item("sales_reinvoicing") = 1) Then
                    ' For reinvoicing users the sale order id is embedded in the description. For
                    ' example, reference R1, sale order 55 and product "Caja azul" give
                    ' "R1_55_Caja+azul". Only the product name is URL-encoded; the ids go in as
                    ' they are.
                    items_part_2 = "items[0][description]=" + reference_order_number + "_" + sale_order_id + "_" & WebUtility.UrlEncode(row.Cells("product_name").Value)
                Else
                    items_part_2 = "items[0][description]=" + reference_order_number + "_" & WebUtility.UrlEncode(row.Cells("product_name").Value)
                End If

                items_part_3 = "items[0][price]=" & price
                items_part_4 = "items[0][discount]=0"
                items_part_5 = "items[0][qty]=" + quantity
                Dim valor_autofactura = row.Cells("invoice_response_str").Value.ToString()

                'Verificacion de costo Envio
                Dim Costo_Envio As Single

                ' A blank shipping_amount counts as zero cost. Any other text goes to
                ' Single.Parse, which throws on non-numeric input; because this runs outside the
                ' Try, that ends the method for the remaining rows.
                If row.Cells("shipping_amount").Value.ToString().Trim.Length = 0 Then
                    Costo_Envio = 0
                Else
                    Costo_Envio = Single.Parse(row.Cells("shipping_amount").Value)
                End If
                ' A response holding the word "OK", in any case, marks the row as already sent.
                ' Only users without reinvoicing are blocked from resending it.
                If Regex.IsMatch(valor_autofactura, "\bOK\b", RegexOptions.IgnoreCase) Then
                    If (data_user.Item("sales_reinvoicing") = 0) Then
                        message_to_log = New String() {sale_order_id, "ERROR", "Pedido enviado anteriormente a Listo"}
                        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(message_to_log)
                        Continue For
                    End If
                End If

                ' A second item at index 1 is added only when customer_id is 27, the user chose to
                ' include shipping, and the shipping cost is positive. Its price is also divided
                ' by 1.16, so a cost of 58 is sent as 50.
                If customer_id = 27 And flag_del_ship = True And Costo_Envio > 0 Then
                    items_part_6 = "items[1][stock_id]=78102205"
                    Dim items_part_7 = "items[1][description]=envio"
                    Dim items_part_8 = "items[1][price]=" & (Costo_Envio / 1.16)
                    Dim items_part_9 = "items[1][discount]=0"
                    Dim items_part_10 = "items[1][qty]=1"

                    ' Every part is followed by "&", so the body always ends with a trailing
                    ' separator that is stripped after the ref is built.
                    data = items_part_1 + "&" + items_part_2 + "&" + items_part_3 + "&" + items_part_4 + "&" + items_part_5 + "&" + items_part_6 + "&" + items_part_7 + "&" + items_part_8 + "&" + items_part_9 + "&" + items_part_10 + "&"
                Else
                    data = items_part_1 + "&" + items_part_2 + "&" + items_part_3 + "&" + items_part_4 + "&" + items_part_5 + "&"
                End If

                ' With index 2, reference R1 and sale order 55 the ref becomes "ref=R1_55_2"; with
                ' 0 or an empty answer it stays "ref=R1_55".
                If indice <> "0" And Len(indice) > 0 Then
                    other_ref_number = "ref=" + reference_order_number + "_" + sale_order_id + "_" + indice
                Else
                    other_ref_number = "ref=" + reference_order_number + "_" + sale_order_id
                End If
                data = data.Substring(0, data.Length - 1)
                ' The ref is placed ahead of the items, giving for example
                ' "ref=R1_55&items[0][stock_id]=...&items[0][qty]=3".
                data = other_ref_number + "&" + data

                Try
                    Dim command As New MySqlCommand()

                    reference_order_number = row.Cells("reference_order_number").Value

                    ' The request is stored with response_id '1' and a fixed response text
                    ' containing "OK", the same word the earlier check looks for in
                    ' invoice_response_str.
                    command.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number, source,response_id,request_str,response_str,date_created)  VALUES (@sale_order_id,@reference_order_number,'OT','1',@request_str,'OK: ENVIADO A LISTO', NOW())"
                    command.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                    command.Parameters.AddWithValue("@reference_order_number", reference_order_number)
                    command.Parameters.AddWithValue("@request_str", data)
                    _InsertUpdateData(command)

                    message_to_log = New String() {sale_order_id, "OK", "Listo"}
                    WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(message_to_log)
                Catch ex As Exception
                    ' The exception text is always logged to the grid, and processing moves on to
                    ' the next checked row.
                    message_to_log = New String() {sale_order_id, "ERROR", ex.Message}
                    WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(message_to_log)

                    ' Only reinvoicing users get a database record of the failure. It is stored
                    ' with response_id '0', an empty request string and the exception message as
                    ' the response.
                    If ds_userinfo.Tables(0).Rows(0).Item("sales_reinvoicing") = 1 Then
                        Dim insert_command As New MySqlCommand()

                        reference_order_number = row.Cells("reference_order_number").Value
                        insert_command.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) 
                                                        VALUES (@sale_order_id,@reference_order_number,'OT','0','',@response_str, NOW())"
                        insert_command.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                        insert_command.Parameters.AddWithValue("@reference_order_number", reference_order_number)
                        insert_command.Parameters.AddWithValue("@response_str", ex.Message)
                        _InsertUpdateData(insert_command)
                    End If

                End Try

            End If
        Next
    End Sub

    ''' <summary>
    ''' Imports the chosen Excel file through clsImportaExcel.ImportaExcel. Any failure, including
    ''' in the dialogs or the sheet prompt, is shown in a single error box.
    ''' </summary>
    Private Sub cmdImportarExcel_Click(sender As Object, e As EventArgs) Handles cmdImportarExcel.Click
        Try
            Dim openFileDialog As New OpenFileDialog With {
            .Title = "Seleccione el archivo Excel a importar",
            .Filter = "Archivos de Excel (*.xls, *.xlsx)|*.xls;*.xlsx"
        }

            If openFileDialog.ShowDialog() = DialogResult.OK Then
                Dim cImportaExcel As New clsImportaExcel()
                Dim nroHojasExcel As Byte

                'Obtener el numero de hojas del archivo
                nroHojasExcel = cImportaExcel.VerificaExcel(openFileDialog.FileName)

                ' When the file has one sheet, its count of 1 is passed as the sheet to use.
                ' Otherwise the typed answer is converted to a Byte, and anything non-numeric or
                ' above 255 throws into the Catch.
                If nroHojasExcel > 1 Then
                    'Solicitar la hoja a procesar
                    nroHojasExcel = InputBox("Este archivo tiene mas de una hoja. Seleccione la hoja que desea importar.", "Archivo con varias hojas", 1)
                End If

                cImportaExcel.ImportaExcel(openFileDialog.FileName, nroHojasExcel)
                RadMessageBox.Show("Archivo importado correctamente.", "Archivo importado", MessageBoxButtons.OK, RadMessageIcon.Info)
            End If
        Catch ex As Exception
            RadMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same file and sheet selection as the Excel import, but hands the file to
    ''' clsImportaExcel.EnviaAF instead of ImportaExcel.
    ''' </summary>
    Private Sub cmdImportarAF_Click(sender As Object, e As EventArgs) Handles cmdImportarAF.Click
        Try
            Dim openFileDialog As New OpenFileDialog With {
            .Title = "Seleccione el archivo Excel a importar",
            .Filter = "Archivos de Excel (*.xls, *.xlsx)|*.xls;*.xlsx"
        }

            If openFileDialog.ShowDialog() = DialogResult.OK Then
                Dim cImportaExcel As New clsImportaExcel()
                Dim nroHojasExcel As Byte

                'Obtener el numero de hojas del archivo
                nroHojasExcel = cImportaExcel.VerificaExcel(openFileDialog.FileName)

                If nroHojasExcel > 1 Then
                    'Solicitar la hoja a procesar
                    nroHojasExcel = InputBox("Este archivo tiene mas de una hoja. Seleccione la hoja que desea importar.", "Archivo con varias hojas", 1)
                End If

                cImportaExcel.EnviaAF(openFileDialog.FileName, nroHojasExcel)
                RadMessageBox.Show("Archivo enviado a AF correctamente.", "Archivo enviado", MessageBoxButtons.OK, RadMessageIcon.Info)
            End If
        Catch ex As Exception
            RadMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
        End Try
    End Sub

    Private Sub BtnEnviarListo_Click(sender As Object, e As EventArgs) Handles BtnEnviarListo.Click
        ' The DialogResult is converted to an integer and compared with vbNo; both DialogResult.No
        ' and vbNo equal 7.
        Dim resul = CInt(RadMessageBox.Show("¿Esta a punto de hacer un cambio masivo en MERCHANT, desea continuar?", "Aviso", MessageBoxButtons.YesNo, RadMessageIcon.Question))

        If resul = vbNo Then
            Exit Sub
        End If
        Dim reference_order_number As String
        Dim message_to_log() As String
        Dim sale_order_id As String, product_name As String
        Dim customer_id As Integer
        Dim price As String
        Dim quantity As String, category_id As String

        Dim data As String
        Dim url_str As String, response_str As String

        Dim items_part_1 As String, items_part_2 As String, items_part_3 As String, items_part_4 As String, items_part_5 As String, items_part_6 As String
        Dim other_ref_number As String
        Dim comand As New MySqlCommand()
        'Parámetro que almacena url del APi de Listo
        comand.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_IXVARIOAUTOFACTURA';"

        ' The configured endpoint is read once here and passed to NoConsolidado_LISTO on the
        ' per-row paths.
        url_str = _execScalar(comand)


        Dim data_user As DataRow = ds_userinfo.Tables(0).Rows(0)

        If data_user.Item("sales_reinvoicing") = 1 Then

            ' Yes builds one consolidated request below, No falls back to per-row requests, and
            ' Cancel leaves without the final success message.
            Select Case RadMessageBox.Show("¿Crear una factura consolidada con estas lineas?", "Atención", MessageBoxButtons.YesNoCancel, RadMessageIcon.Question)
                Case Windows.Forms.DialogResult.Yes
                    Dim reference_list As String = ""
                    Dim items_str As String = ""
                    Dim ref_number_str As String
                    Dim indice As String = "0"
                    Dim flag_del_ship As Boolean = False

                    If data_user.Item("sales_reinvoicing") = 1 Then
                        indice = InputBox("¿Desea agregar un indice a esta factura? Ingrese un numero, si no escriba 0", "Numero de Indice", "0")

                        Select Case RadMessageBox.Show("¿Incluir costo de envio?", "Incluir envio", MessageBoxButtons.YesNoCancel, RadMessageIcon.Question)
                            Case Windows.Forms.DialogResult.Yes
                                flag_del_ship = True
                            Case Windows.Forms.DialogResult.Cancel
                                Exit Sub ' Do nothing.
                        End Select
                    End If

                    ' cont_item is the next free item index in the shared body, and it carries
                    ' over from one row to the next.
                    Dim cont_item As Integer = 0
                    For Each row As DataGridViewRow In DataGridView1.Rows
                        If row.Cells("chk").Value Then
                            sale_order_id = row.Cells("sale_order_id").Value       'current sales_order_id
                            reference_order_number = row.Cells("reference_order_number").Value  'current reference_order_number
                            customer_id = row.Cells("customer_id").Value
                            product_name = row.Cells("product_name").Value       'product_name
                            ' Here price is a String, so the divided value is converted to text
                            ' implicitly; 116 becomes "100".
                            price = row.Cells("unit_price_tax_inc").Value / 1.16     'unit_price_tax_inc
                            quantity = row.Cells("quantity").Value           'quantity product
                            category_id = row.Cells("category_id").Value     'category_id

                            ' The first checked row with category 1010101 stops the whole
                            ' consolidated run before anything is written, and the final success
                            ' message is skipped too.
                            If category_id = "1010101" Then
                                MsgBox("Producto en categoria generica, rectificar categoria: " & sale_order_id, MsgBoxStyle.Information, "Aviso")
                                Exit Sub
                            End If

                            'Verificacion de costo Envio
                            Dim Costo_Envio As Single

                            If row.Cells("shipping_amount").Value.ToString().Trim.Length = 0 Then
                                Costo_Envio = 0
                            Else
                                Costo_Envio = Single.Parse(row.Cells("shipping_amount").Value)
                            End If

                            ' Sale order ids are collected with "_" after each one; ids 55 and 56
                            ' give "55_56_", and the trailing "_" is removed later.
                            reference_list = reference_list + sale_order_id + "_"

                            items_part_1 = "items[" & cont_item & "][stock_id]=" + category_id
                            If data_user.Item("sales_reinvoicing") = 1 Then
                                items_part_2 = "items[" & cont_item & "][description]=" + reference_order_number + "_" + sale_order_id + "_" + WebUtility.UrlEncode(product_name)
                            Else
                                items_part_2 = "items[" & cont_item & "][description]=" + reference_order_number + "_" + WebUtility.UrlEncode(product_name)
                            End If
                            items_part_3 = "items[" & cont_item & "][price]=" + price
                            items_part_4 = "items[" & cont_item & "][discount]=0"
                            items_part_5 = "items[" & cont_item & "][qty]=" + quantity

                            ' A shipping item takes the index after its product item. For example,
                            ' a row with shipping fills items[0] and items[1], then cont_item
                            ' becomes 2, so the next row starts at items[2].
                            If customer_id = 27 And flag_del_ship = True And Costo_Envio > 0 Then
                                Dim auxitems_part_6 = "items[" & (cont_item + 1) & "][stock_id]=78102205"
                                Dim auxitems_part_7 = "items[" & (cont_item + 1) & "][description]=envio"
                                Dim auxitems_part_8 = "items[" & (cont_item + 1) & "][price]=" & (Costo_Envio / 1.16)
                                Dim auxitems_part_9 = "items[" & (cont_item + 1) & "][discount]=0"
                                Dim auxitems_part_10 = "items[" & (cont_item + 1) & "][qty]=1"

                                items_str = items_str + items_part_1 + "&" + items_part_2 + "&" + items_part_3 + "&" + items_part_4 + "&" + items_part_5 + "&" + auxitems_part_6 + "&" + auxitems_part_7 + "&" + auxitems_part_8 + "&" + auxitems_part_9 + "&" + auxitems_part_10 + "&"
                                cont_item = cont_item + 1
                            Else
                                items_str = items_str + items_part_1 + "&" + items_part_2 + "&" + items_part_3 + "&" + items_part_4 + "&" + items_part_5 + "&"
                            End If
                            cont_item = cont_item + 1
                        End If
                    Next

                    'Agregamos la referencia de ordenes 
                    If reference_list.Length = 0 Then
                        Exit Sub ' Do nothing.
                    End If
                    reference_list = reference_list.Substring(0, reference_list.Length - 1)

                    If indice <> "0" And Len(indice) > 0 Then
                        ' reference_order_number still holds the value from the last checked row,
                        ' so the ref looks like "ref=R9_55_56" or, with index 2, "ref=R9_55_56_2".
                        ref_number_str = "ref=" + reference_order_number + "_" + reference_list + "_" + indice
                    Else
                        ref_number_str = "ref=" + reference_order_number + "_" + reference_list
                    End If

                    ' The trailing "&" left by the last item is removed before the ref is joined
                    ' in front.
                    items_str = items_str.Substring(0, items_str.Length - 1)
                    data = ref_number_str + "&" + items_str

                    ' One command is reused for every row, so Parameters.Clear is needed before
                    ' each insert; otherwise the same parameter names would be added again.
                    Dim insert_command As New MySqlCommand()
                    Try
                        'Registra en la base de datos la Autofactura

                        For Each row As DataGridViewRow In DataGridView1.Rows
                            If row.Cells("chk").Value Then
                                sale_order_id = row.Cells("sale_order_id").Value       'current sales_order_id
                                reference_order_number = row.Cells("reference_order_number").Value  'current reference_order_number
                                ' Each checked row gets its own record, and every record holds the
                                ' same consolidated request string with response_id '0'.
                                insert_command.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) VALUES (@sale_order_id,@reference_order_number,'OT','0',@request_str,'OK: ENVIADO A LISTO', NOW())"
                                insert_command.Parameters.Clear()
                                insert_command.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                                insert_command.Parameters.AddWithValue("@reference_order_number", reference_order_number)
                                insert_command.Parameters.AddWithValue("@request_str", data)
                                _InsertUpdateData(insert_command)
                                message_to_log = New String() {reference_list, "OK", ref_number_str}
                            End If
                        Next

                        'Actualiza grid de bitacora de enviados a listo
                        message_to_log = New String() {reference_list, "OK", ref_number_str}
                        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(message_to_log)

                    Catch ex As Exception
                        ' If any insert fails, an error record with the same request and the
                        ' exception text is written for every checked row. Rows inserted before
                        ' the failure keep their OK record as well.
                        For Each row As DataGridViewRow In DataGridView1.Rows
                            If row.Cells("chk").Value Then
                                sale_order_id = row.Cells("sale_order_id").Value       'current sales_order_id
                                reference_order_number = row.Cells("reference_order_number").Value  'current reference_order_number
                                insert_command.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created)  VALUES (@sale_order_id,@reference_order_number,'OT','0',@request_str,@response_str, NOW())"
                                insert_command.Parameters.Clear()
                                insert_command.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                                insert_command.Parameters.AddWithValue("@reference_order_number", reference_order_number)
                                insert_command.Parameters.AddWithValue("@request_str", data)
                                insert_command.Parameters.AddWithValue("@response_str", ex.Message)
                                _InsertUpdateData(insert_command)
                            End If
                        Next

                        message_to_log = New String() {reference_list, "ERROR", ex.Message}
                        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(message_to_log)

                    End Try
                Case Windows.Forms.DialogResult.No
                    ' The per-row path receives the endpoint read earlier and the configuration
                    ' query command.
                    NoConsolidado_LISTO(url_str, comand)

                Case Windows.Forms.DialogResult.Cancel
                    Exit Sub ' Do nothing.
            End Select
        Else
            ' Users without reinvoicing are never offered consolidation and always go through the
            ' per-row path.
            NoConsolidado_LISTO(url_str, comand)
        End If

        ' Reached after both the consolidated and the per-row paths, even when individual rows
        ' logged errors, and then the log form is opened.
        RadMessageBox.Show("Proceso Termino con Exito.", "Aviso", MessageBoxButtons.OK, RadMessageIcon.Info)
        WarehouseDeliveryOrderListLog.Show()

    End Sub

    Private Sub btnExportarListo_Click(sender As Object, e As EventArgs) Handles btnExportarListo.Click

    End Sub

    Private Sub btnFacturaListo_Click(sender As Object, e As EventArgs) Handles btnFacturaListo.Click

    End Sub

    ''' <summary>
    ''' Posts json_request to the configured base URL followed by "invoicing/generate_xml", sending
    ''' the token in the Authorization header, and returns the response body. The base URL is joined
    ''' directly, so it must already end with a separator. Every failure is shown to the user,
    ''' tracked with SaleOrderId, and returned as an empty string.
    ''' </summary>
    Public Function GenerateXML(json_request, SaleOrderId) As String
        Dim requestGenerateXML As System.Net.HttpWebRequest
        Dim JsonRequestStr As String
        Dim responseXML As String
        Dim resp As System.Net.HttpWebResponse
        Dim readerStream As StreamReader
        Dim result As String

        Dim cmd As New MySqlCommand

        'Parámetro para produccion que almacena url del APi de Listo
        cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_API_URL_PROD';"
        Dim url As String = _execScalar(cmd)

        'Parámetro para produccion que almacena token del APi de Listo
        cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_TOKEN_PROD';"
        Dim token As String = _execScalar(cmd)

        'Parámetro para produccion que almacena Id de Certificado
        cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_VAULT_PRIVATE_KEYS_ID_PROD';"
        Dim cert_id As String = _execScalar(cmd)

        'Parámetro para produccion que almacena Id de numero de Certificado
        cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_VAULT_PRIVATE_KEYS_CERTIFICATE_NUM_PROD';"
        Dim cert_num As String = _execScalar(cmd)

        'Parámetro para produccion que almacena Id de RFC
        cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_RFC_ID_PROD';"
        Dim RFC_id As String = _execScalar(cmd)

        'Parámetro para produccion que almacena Certificado en Base64
        cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_CERTIFICADO_BASE64_PROD';"
        Dim Certificado_Base64 As String = _execScalar(cmd)

        Try

            url = url + "invoicing/generate_xml"

            requestGenerateXML = System.Net.WebRequest.Create(url)

            requestGenerateXML.Headers("Authorization") = "Token " & token
            requestGenerateXML.Headers("cache-control") = "no-cache"
            requestGenerateXML.Method = "POST"
            requestGenerateXML.ContentType = "application/json"

            JsonRequestStr = json_request

            ' The JSON text is written to the request body as UTF-8 bytes before the response is
            ' requested.
            Using reqStream As Stream = requestGenerateXML.GetRequestStream
                reqStream.Write(System.Text.Encoding.UTF8.GetBytes(JsonRequestStr), 0, System.Text.Encoding.UTF8.GetBytes(JsonRequestStr).Count)
            End Using

            resp = requestGenerateXML.GetResponse
            Using resp
                readerStream = New StreamReader(resp.GetResponseStream())
                Using readerStream
                    responseXML = readerStream.ReadToEnd()
                End Using
            End Using
            Dim responseXML_str As String = responseXML
            ' A body of 100 characters or fewer is treated as an error. For example, a
            ' 40-character JSON error is thrown as an exception, caught by the general Catch
            ' below, shown, tracked, and then "" is returned.
            If Len(responseXML_str) > 100 Then

                Return responseXML_str

            Else

                Throw New Exception(responseXML_str)

            End If

        Catch ex As WebException
            ' GetResponse raises WebException for non-success HTTP statuses and for connection
            ' failures. The exception message, not the response body, is what gets tracked.
            result = ex.Message
            Dim result_str As String = requestGenerateXML.ToString()
            MsgBox("Ocurrio generar el XML: " + Environment.NewLine + ex.Message, MsgBoxStyle.Critical, "Error")

            ' The original request is tracked with the error text under status "0", so failed
            ' attempts can be traced per sale order.
            ModelMain._addRequestTrack(JsonRequestStr, result, "0", SaleOrderId, "Merch Listo")

            Return ""


        Catch ex As Exception

            result = ex.Message
            MsgBox("Ocurrio generar el XML: " + Environment.NewLine + ex.Message, MsgBoxStyle.Critical, "Error")


            ModelMain._addRequestTrack(JsonRequestStr, result, "0", SaleOrderId, "Merch Listo")

            Return ""

        End Try

    End Function


    ''' <summary>
    ''' Reads the URL, token, certificate id and RFC id from m_configuration and asks clsListo to
    ''' sign the message with the stored private key. The message and the returned signature are
    ''' tracked; on any exception, Nothing is returned, so callers must check for it.
    ''' </summary>
    Public Function Generate_sign_using_private_key(message, SaleOrderId) As AtributosResponseGenerateSignUsingPrivateKey
        Dim ListoApi As New MerchantBLLWPF.Modelos.clsListo()
        Dim cmd As New MySqlCommand
        'Parámetro para produccion que almacena url del APi de Listo
        cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_API_URL_PROD';"
        Dim url_listo As String = ModelMain._execScalar(cmd)

        'Parámetro para produccion que almacena token del APi de Listo
        cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_TOKEN_PROD';"
        Dim token As String = ModelMain._execScalar(cmd)

        'Parámetro para produccion que almacena Id de Certificado
        cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_VAULT_PRIVATE_KEYS_ID_PROD';"
        Dim cert_id As String = ModelMain._execScalar(cmd)

        'Parámetro para produccion que almacena Id de RFC
        cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_RFC_ID_PROD';"
        Dim RFC_id As String = ModelMain._execScalar(cmd)

        Dim _result As AtributosResponseGenerateSignUsingPrivateKey = New AtributosResponseGenerateSignUsingPrivateKey

        Dim _message As String = message
        Dim _signature As String = ""
        Try

            _result = ListoApi.Generatesignusingprivatekey(url_listo, token, RFC_id, cert_id, message)
            _signature = _result.Signature
            ' The signature is stored as the tracked response text for this sale order.
            ModelMain._addRequestTrack(_message, _signature, "0", SaleOrderId, "Merch Listo")
            Return _result

        Catch ex As Exception
            ' On failure, the exception message is tracked in place of a signature.
            _signature = ex.Message
            MsgBox("Ocurrio un error al crear guia: " + Environment.NewLine + ex.Message, MsgBoxStyle.Critical, "Error")
            ModelMain._addRequestTrack(_message, _signature, "0", SaleOrderId, "Merch Listo")
            _result = Nothing
            Return _result
        End Try

    End Function


    ''' <summary>
    ''' Reads the URL, token, certificate number and Base64 certificate from m_configuration and
    ''' passes them to clsListo.Certify along with the XML, data and signature supplied by the
    ''' caller. The arguments are typed Object and passed through unchanged, and Nothing is returned
    ''' on any exception.
    ''' </summary>
    Public Function GenerateCertify(xml As Object, data As Object, signature As Object, SaleOrderId As Object) As AtributosResponseCertify
        Dim ListoApi As New MerchantBLLWPF.Modelos.clsListo()
        Dim cmd As New MySqlCommand

        Dim url_listo As String
        Dim token As String
        Dim cert_num As String
        Dim Certificado_Base64 As String

        cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_API_URL_PROD';"
        url_listo = ModelMain._execScalar(cmd)

        'Parámetro para produccion que almacena token del APi de Listo
        cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_TOKEN_PROD';"
        token = ModelMain._execScalar(cmd)

        'Parámetro para produccion que almacena Id de numero de Certificado
        cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_VAULT_PRIVATE_KEYS_CERTIFICATE_NUM_PROD';"
        cert_num = ModelMain._execScalar(cmd)

        'Parámetro para produccion que almacena Certificado en Base64
        cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_CERTIFICADO_BASE64_PROD';"
        Certificado_Base64 = ModelMain._execScalar(cmd)

        Dim _result As AtributosResponseCertify = New AtributosResponseCertify

        ' No request text is tracked for certification; only the response status or the error
        ' message is recorded.
        Dim _message As String = ""
        Dim _response As String = ""
        Try


            _result = ListoApi.Certify(url_listo, token, xml, data, cert_num, signature, Certificado_Base64)
            ' The response Status is converted to text and tracked as the outcome for this sale
            ' order.
            _response = _result.Status.ToString()
            ModelMain._addRequestTrack(_message, _response, "0", SaleOrderId, "Merch Listo")
            Return _result
        Catch ex As Exception
            _response = ex.Message
            MsgBox("Ocurrio un error al crear la factura: " + Environment.NewLine + ex.Message, MsgBoxStyle.Critical, "Error")
            ModelMain._addRequestTrack(_message, _response, "0", SaleOrderId, "Merch Listo")
            _result = Nothing
            Return _result
        End Try

    End Function


    Private Sub BtnFacListoCS_SR_Click(sender As Object, e As EventArgs) Handles BtnFacListoCS_SR.Click

    End Sub

End Class
