' Sends the checked sales-order rows of DataGridView1 to an auto-invoicing service and records
' each outcome, either as one consolidated invoice or as one invoice per row. Button1_Click
' confirms the bulk action and reads the endpoint setting. It offers the consolidated path only
' when the user's sales_reinvoicing flag is 1; otherwise NoConsolidado runs. The sending paths
' build a form-encoded string made of a "ref=" field followed by
' items[n][stock_id/description/price/discount/qty] fields, pass it to clsAutoFactura.Enviar, and
' count a reply as a success when the word OK stands on its own in it. Results go to
' WarehouseDeliveryOrderListLog's grid as [id, status, detail] rows and into the
' autofactura_request table, with response_id '1' for success and '0' for failure.
' NoConsolidado_LISTO builds the same per-row string but only records it, and
' cmdImportarExcel_Click imports a chosen Excel sheet.
Imports MerchantBLLWPF
Imports MerchantBLLWPF.Modelos
Imports MerchantBLLWPF.Componentes
Imports System.Net
Imports Newtonsoft.Json
Imports Telerik.WinControls.UI
Imports Telerik.WinControls
Imports System.ComponentModel
Imports RestSharp
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports System.Text.RegularExpressions

Partial Public Class BitacoraVentasCS
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Entry point for the bulk send. The closing success message and log window appear after
    ''' either path unless an Exit Sub leaves early: No on the first prompt, Cancel on the
    ''' consolidation or consolidated shipping prompt, a row in category 1010101, or no checked rows
    ''' on the consolidated path. Cancel inside NoConsolidado returns only from that method, so the
    ''' success message still shows.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim answer4 As Integer
        ' A No answer stops before anything is read, sent or logged.
        answer4 = RadMessageBox.Show("¿Esta a punto de hacer un cambio masivo en MERCHANT, desea continuar?", "Aviso", MessageBoxButtons.YesNo, RadMessageIcon.Question)
        If answer4 = DialogResult.No Then
            Exit Sub
        End If

        Dim reference_order_number As String
        Dim sale_order_id As String
        Dim customer_id As Integer
        Dim product_name As String
        Dim precio As String
        Dim quantity As String
        Dim stock_id As String
        Dim category_id As String

        Dim entorno As String
        Dim af_url As String

        Dim respuesta As String()


        'Datos de la api
        Dim consultaEntorno As New MySqlConnector.MySqlCommand
        ' The endpoint is the m_configuration value named ENDPOINT_IXVARIOAUTOFACTURA; the value
        ' and this command object are both handed to NoConsolidado.
        consultaEntorno.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_IXVARIOAUTOFACTURA';"
        entorno = ModelMain._execScalar(consultaEntorno)
        af_url = entorno


        'Determinar si la factura se crea con indice (para la respuesta del webservice) o sin indice
        Dim dr_user As DataRow = ModelUser.ds_userinfo.Tables(0).Rows(0)
        ' Only the first row of the user info table is consulted. A flag of 1 unlocks the
        ' consolidated choice, and any other value goes straight to per-row sending.
        If dr_user("sales_reinvoicing") = 1 Then
            Dim answer As Integer
            answer = RadMessageBox.Show("¿Crear una factura consolidada con estas lineas?", "Atención", MessageBoxButtons.YesNoCancel, RadMessageIcon.Question)

            ' Yes builds one invoice from all checked rows, No sends each row on its own through
            ' NoConsolidado, and Cancel ends without sending or showing the final message.
            Select Case answer
                Case DialogResult.Yes

                    Dim reference_order_number_consolidada As String = ""
                    Dim reference_ As String = ""
                    Dim sales_account_product_ As String = ""
                    Dim qty_ As String = ""
                    Dim account_price_ As String = ""
                    Dim discount = ""
                    Dim entidades As String = ""
                    Dim Lista_entidades As String = ""
                    ' Indice2 stays "0" unless the user types something else; "0" or a blank
                    ' answer means the ref gets no index suffix.
                    Dim Indice2 = "0"
                    Dim Incluir_envio = False


                    If dr_user("sales_reinvoicing") = 1 Then

                        ' The index is asked once and applies to the whole consolidated invoice.
                        Indice2 = InputBox("¿Desea agregar un indice a esta factura? Ingrese un numero, si no escriba 0", "Numero de Indice", "0")

                        ' Cancel here abandons the entire operation; Yes lets eligible rows add a
                        ' shipping line.
                        Select Case RadMessageBox.Show("¿Incluir costo de envio?", "Incluir envio", MessageBoxButtons.YesNoCancel, RadMessageIcon.Question)

                            Case DialogResult.Yes
                                Incluir_envio = True
                            Case DialogResult.No
                                Incluir_envio = False
                            Case DialogResult.Cancel
                                Exit Sub
                        End Select
                    End If

                    ' conta_ is the next free item position across all checked rows and is shared
                    ' by product and shipping lines, so positions stay unique and consecutive in
                    ' the request.
                    Dim conta_ As Integer = 0

                    For Each row As DataGridViewRow In DataGridView1.Rows
                        ' Only rows whose chk cell is true take part; the logging loops below
                        ' repeat the same test so they cover the same rows that went into the
                        ' request.
                        If CBool(row.Cells("chk").Value) Then
                            sale_order_id = row.Cells("sale_order_id").Value
                            reference_order_number = row.Cells("reference_order_number").Value
                            customer_id = row.Cells("customer_id").Value
                            product_name = row.Cells("product_name").Value
                            ' The tax-inclusive unit price is divided by 1.16 and kept as text,
                            ' e.g. 116 gives 100.
                            precio = row.Cells("unit_price_tax_inc").Value / 1.16

                            quantity = row.Cells("quantity").Value
                            category_id = row.Cells("category_id").Value

                            Dim ProductCat As String

                            ProductCat = category_id
                            ' A row in category 1010101 stops the whole method before anything is
                            ' sent, naming that sale order; lines already built for earlier rows
                            ' are dropped.
                            If ProductCat = "1010101" Then
                                MsgBox("Producto en categoria generica, rectificar categoria: " & sale_order_id, MsgBoxStyle.Information, "Aviso")
                                Exit Sub
                            End If

                            Dim costo_shop As Single
                            ' A blank shipping_amount counts as 0, so that row never gets a
                            ' shipping line; any other text goes through Single.Parse.
                            If row.Cells("shipping_amount").Value.ToString.Trim.Length = 0 Then
                                costo_shop = 0
                            Else
                                costo_shop = Single.Parse(row.Cells("shipping_amount").Value)
                            End If

                            ' Sale order ids are joined with "_", and the trailing "_" is cut
                            ' after the loop, e.g. 101 and 102 give "101_102".
                            reference_order_number_consolidada &= sale_order_id & "_"
                            ' Each product line is five fields at position conta_, and its
                            ' stock_id carries the row's category_id rather than the stock_id
                            ' column.
                            sales_account_product_ = "items[" & conta_.ToString & "][stock_id]=" & category_id

                            If dr_user("sales_reinvoicing") = 1 Then
                                ' The description joins reference number, sale order id and the
                                ' URL-encoded product name, e.g. R9, 101 and "Taza roja" give
                                ' R9_101_Taza+roja.
                                reference_ = "items[" & conta_.ToString & "][description]=" & reference_order_number & "_" & sale_order_id & "_" & WebUtility.UrlEncode(product_name)
                            Else
                                reference_ = "items[" & conta_.ToString & "][description]=" & reference_order_number & "_" & product_name
                            End If

                            account_price_ = "items[" & conta_.ToString & "][price]=" & precio
                            ' Discount is always sent as 0.
                            discount = "items[" & conta_.ToString & "][discount]=" & "0"
                            qty_ = "items[" & conta_.ToString & "][qty]=" & quantity

                            ' A shipping line is added only for customer_id 27, when shipping was
                            ' chosen and the amount is above zero. It takes the next position,
                            ' e.g. a first row with shipping fills items[0] and items[1], and the
                            ' next row starts at items[2].
                            If customer_id = 27 And Incluir_envio = True And costo_shop > 0 Then
                                conta_ += 1
                                ' Shipping lines use the fixed stock_id 78102205, description
                                ' "envio", quantity 1 and the shipping amount divided by 1.16,
                                ' e.g. 58 gives 50.
                                Dim sales_account_product_envio = "items[" & conta_.ToString & "][stock_id]=" & "78102205"
                                Dim reference_envio = "items[" & conta_.ToString & "][description]=" & "envio"
                                Dim account_price_envio = "items[" & conta_.ToString & "][price]=" & costo_shop / 1.16
                                Dim discount_envio = "items[" & conta_.ToString & "][discount]=" & "0"
                                Dim qty_envio = "items[" & conta_.ToString & "][qty]=" & "1"

                                ' Every field ends with "&" so rows can be appended directly; the
                                ' last "&" is removed after the loop.
                                Lista_entidades &= sales_account_product_ & "&" & reference_ & "&" & account_price_ & "&" & discount & "&" & qty_ & "&" & sales_account_product_envio & "&" & reference_envio & "&" & account_price_envio & "&" & discount_envio & "&" & qty_envio & "&"
                            Else
                                Lista_entidades &= sales_account_product_ & "&" & reference_ & "&" & account_price_ & "&" & discount & "&" & qty_ & "&"
                            End If

                            conta_ += 1
                        End If

                    Next

                    ' With no checked row there is nothing to send, so the method returns before
                    ' the final message.
                    If reference_order_number_consolidada.Length = 0 Then
                        Exit Sub
                    End If
                    reference_order_number_consolidada = reference_order_number_consolidada.Substring(0, reference_order_number_consolidada.Length - 1)

                    ' The ref uses the reference_order_number of the last checked row read, then
                    ' all sale order ids and an optional index, e.g. R9 with 101, 102 and index 3
                    ' gives ref=R9_101_102_3.
                    If Indice2 <> "0" And Len(Indice2) > 0 Then
                        entidades = "ref=" & reference_order_number & "_" & reference_order_number_consolidada & "_" & Indice2
                    Else
                        entidades = "ref=" & reference_order_number & "_" & reference_order_number_consolidada
                    End If

                    ' Dropping the last "&" and putting the ref first gives the full body, e.g.
                    ' ref=R9_101_102&items[0][stock_id]=...&items[1][qty]=2.
                    Lista_entidades = Lista_entidades.Substring(0, Lista_entidades.Length - 1)
                    Lista_entidades = entidades & "&" & Lista_entidades
                    ' One command object is reused for every insert below, which is why its
                    ' parameters are cleared before each row.
                    Dim consultaSQL2 As New MySqlConnector.MySqlCommand
                    Try
                        Dim clase As New clsAutoFactura
                        ' One consolidated request yields one log-grid row but one
                        ' autofactura_request row per checked sale order, all holding the same
                        ' request string.
                        Dim respuesta2 = clase.Enviar(Lista_entidades)

                        ' Success means "OK", in any case, stands in the message as a word of its
                        ' own; two letters inside a word (as in "token") do not count.
                        If Not Regex.IsMatch(respuesta2.msg, "\bOK\b", RegexOptions.IgnoreCase) Then 'No es OK
                            'X insertar en la tabla de autofactura
                            For Each row As DataGridViewRow In DataGridView1.Rows
                                If CBool(row.Cells("chk").Value) Then
                                    sale_order_id = row.Cells("sale_order_id").Value
                                    reference_order_number = row.Cells("reference_order_number").Value
                                    ' A failed reply is stored with response_id '0' and the reply
                                    ' text prefixed "ERROR: ".
                                    consultaSQL2.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) 
                                                        VALUES (@sale_order_id,@reference_order_number,'OT','0',@request_str,@response_str, NOW())"
                                    consultaSQL2.Parameters.Clear()
                                    consultaSQL2.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                                    consultaSQL2.Parameters.AddWithValue("@reference_order_number", reference_order_number)
                                    consultaSQL2.Parameters.AddWithValue("@request_str", Lista_entidades)
                                    consultaSQL2.Parameters.AddWithValue("@response_str", "ERROR: " & respuesta2.msg)
                                    ModelMain._InsertUpdateData(consultaSQL2)
                                End If
                            Next

                            ' The log row for the consolidated invoice is keyed by the joined sale
                            ' order ids.
                            respuesta = New String() {reference_order_number_consolidada, "ERROR", respuesta2.msg}
                            WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(respuesta)
                        Else
                            'X insertar en la tabla de autofactura
                            For Each row As DataGridViewRow In DataGridView1.Rows
                                If CBool(row.Cells("chk").Value) Then
                                    sale_order_id = row.Cells("sale_order_id").Value
                                    reference_order_number = row.Cells("reference_order_number").Value
                                    ' A successful reply is stored with response_id '1' and
                                    ' prefixed "OK: ".
                                    consultaSQL2.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) 
                                                        VALUES (@sale_order_id,@reference_order_number,'OT','1',@request_str,@response_str, NOW())"
                                    consultaSQL2.Parameters.Clear()
                                    consultaSQL2.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                                    consultaSQL2.Parameters.AddWithValue("@reference_order_number", reference_order_number)
                                    consultaSQL2.Parameters.AddWithValue("@request_str", Lista_entidades)
                                    consultaSQL2.Parameters.AddWithValue("@response_str", "OK: " & respuesta2.msg)
                                    ModelMain._InsertUpdateData(consultaSQL2)
                                End If
                            Next
                            ' On success the detail column shows the ref field that was sent, not
                            ' the reply text.
                            respuesta = New String() {reference_order_number_consolidada, "OK", entidades}
                            WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(respuesta)
                        End If
                    Catch ex As Exception
                        'X insertar en la tabla de autofactura
                        For Each row As DataGridViewRow In DataGridView1.Rows
                            ' Any exception from creating the sender or sending is recorded for
                            ' every checked row with response_id '0' and the exception message as
                            ' the response.
                            If CBool(row.Cells("chk").Value) Then
                                sale_order_id = row.Cells("sale_order_id").Value
                                reference_order_number = row.Cells("reference_order_number").Value
                                consultaSQL2.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) 
                                                        VALUES (@sale_order_id,@reference_order_number,'OT','0',@request_str,@response_str, NOW())"
                                consultaSQL2.Parameters.Clear()
                                consultaSQL2.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                                consultaSQL2.Parameters.AddWithValue("@reference_order_number", reference_order_number)
                                consultaSQL2.Parameters.AddWithValue("@request_str", Lista_entidades)
                                consultaSQL2.Parameters.AddWithValue("@response_str", ex.Message)
                                ModelMain._InsertUpdateData(consultaSQL2)
                            End If
                        Next
                        respuesta = New String() {reference_order_number_consolidada, "ERROR", ex.Message}
                        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(respuesta)
                    End Try

                Case DialogResult.No
                    ' Choosing No runs the per-row path even for reinvoicing users, who then see
                    ' its index and shipping prompts again.
                    NoConsolidado(af_url, consultaEntorno)

                Case DialogResult.Cancel
                    Exit Sub

            End Select
        Else
            ' Users without reinvoicing go straight to the per-row path, where no prompts appear
            ' and no shipping lines are added.
            NoConsolidado(af_url, consultaEntorno)
        End If

        ' This also shows when individual rows failed, since failures are reported only through
        ' the log grid and the table.
        RadMessageBox.Show("Proceso Termino con Exito.", "Aviso", MessageBoxButtons.OK, RadMessageIcon.Info)
        ' WarehouseDeliveryOrderListLog is used through its default instance, so the rows added
        ' above appear in the window shown here.
        WarehouseDeliveryOrderListLog.Show()
    End Sub

    ''' <summary>
    ''' Sends one invoice per checked row: the row's product goes to items[0], eligible shipping
    ''' goes to items[1], and the ref is made of reference number, sale order id and an optional
    ''' index. Every outcome goes to the log grid, but autofactura_request is written only when
    ''' sales_reinvoicing is 1. Each row has its own Try, so one row's failure does not stop the
    ''' others.
    ''' </summary>
    Private Sub NoConsolidado(af_url As String, query As MySqlConnector.MySqlCommand)
        Dim reference_order_number As String
        Dim sale_order_id As String
        Dim customer_id As Integer
        Dim product_name As String
        Dim precio As Single
        Dim quantity As String
        Dim stock_id As String
        Dim category_id As String

        Dim respuesta As String()

        Dim entidades As String
        Dim Lista_entidades As String
        Dim Indice As String
        Dim Indice2 = "0"

        Dim reference_ As String
        Dim sales_account_product_ As String
        Dim qty_ As String
        Dim account_price_ As String
        Dim discount As String

        Dim Incluir_envio = False

        Dim dr_user As DataRow = ModelUser.ds_userinfo.Tables(0).Rows(0)

        ' Only reinvoicing users are asked for an index and for shipping; for others Indice2 stays
        ' "0" and Incluir_envio stays False.
        If dr_user("sales_reinvoicing") = 1 Then
            ' The same index is appended to every row's ref in this run.
            Indice2 = InputBox("¿Desea agregar un indice a esta factura? Ingrese un numero, si no escriba 0", "Numero de Indice", "0")

            Select Case RadMessageBox.Show("¿Incluir costo de envio?", "Incluir envio", MessageBoxButtons.YesNoCancel, RadMessageIcon.Question)

                Case DialogResult.Yes
                    Incluir_envio = True
                Case DialogResult.No
                    Incluir_envio = False
                Case DialogResult.Cancel
                    ' Cancel returns from this method only, and Button1_Click then still shows its
                    ' success message.
                    Exit Sub
            End Select
        End If

        For Each row As DataGridViewRow In DataGridView1.Rows
            If CBool(row.Cells("chk").Value) Then
                sale_order_id = row.Cells("sale_order_id").Value
                reference_order_number = row.Cells("reference_order_number").Value
                customer_id = row.Cells("customer_id").Value
                product_name = row.Cells("product_name").Value
                ' The price rule matches the consolidated path but the result is kept as a Single,
                ' e.g. 116 gives about 100.
                precio = row.Cells("unit_price_tax_inc").Value / 1.16
                quantity = row.Cells("quantity").Value
                category_id = row.Cells("category_id").Value

                ' Positions are fixed at 0 because each request carries a single product.
                sales_account_product_ = "items[0][stock_id]=" & category_id
                If dr_user("sales_reinvoicing") = 1 Then
                    ' With reinvoicing the sale order id also goes into the description; without
                    ' it only the reference number and the encoded name are used.
                    reference_ = "items[0][description]=" & reference_order_number & "_" & sale_order_id & "_" & WebUtility.UrlEncode(product_name)
                Else
                    reference_ = "items[0][description]=" & reference_order_number & "_" & WebUtility.UrlEncode(product_name)
                End If

                account_price_ = "items[0][price]=" & precio
                discount = "items[0][discount]=" & "0"
                qty_ = "items[0][qty]=" & quantity

                Dim costo_shop As String
                ' If a row's earlier invoice response holds the word "OK", that row counts as
                ' already invoiced.
                costo_shop = row.Cells("invoice_response_str").Value.ToString

                Dim ship_costo As Single
                ' A blank shipping_amount becomes 0, so no shipping line can follow for that row.
                If row.Cells("shipping_amount").Value.ToString.Trim.Length = 0 Then
                    ship_costo = 0
                Else
                    ship_costo = Single.Parse(row.Cells("shipping_amount").Value)
                End If

                ' With reinvoicing the row is sent again even after an earlier OK; without it the
                ' row is reported as already sent and skipped, and no database record is written.
                If Regex.IsMatch(costo_shop, "\bOK\b", RegexOptions.IgnoreCase) Then
                    If dr_user("sales_reinvoicing") = 0 Then
                        respuesta = New String() {sale_order_id, "ERROR", "Pedido enviado anteriormente a AutoFactura"}
                        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(respuesta)
                        Continue For
                    End If
                End If

                ' Shipping eligibility mirrors the consolidated path (customer_id 27, shipping
                ' chosen, amount above zero), but the line always sits at items[1].
                If customer_id = 27 And Incluir_envio = True And ship_costo > 0 Then
                    Dim sales_account_product_envio = "items[" & "1" & "][stock_id]=" & "78102205"
                    Dim reference_envio = "items[" & "1" & "][description]=" & "envio"
                    Dim account_price_envio = "items[" & "1" & "][price]=" & ship_costo / 1.16
                    Dim discount_envio = "items[" & "1" & "][discount]=" & "0"
                    Dim qty_envio = "items[" & "1" & "][qty]=" & "1"

                    Lista_entidades = sales_account_product_ & "&" & reference_ & "&" & account_price_ & "&" & discount & "&" & qty_ & "&" & sales_account_product_envio & "&" & reference_envio & "&" & account_price_envio & "&" & discount_envio & "&" & qty_envio & "&"
                Else
                    Lista_entidades = sales_account_product_ & "&" & reference_ & "&" & account_price_ & "&" & discount & "&" & qty_ & "&"
                End If

                ' Reference R9, sale order 101 and index 3 give ref=R9_101_3; an index of "0" or a
                ' blank one gives ref=R9_101.
                If Indice2 <> "0" And Len(Indice2) > 0 Then
                    Indice = "ref=" & reference_order_number & "_" & sale_order_id & "_" & Indice2
                Else
                    Indice = "ref=" & reference_order_number & "_" & sale_order_id
                End If

                ' The trailing "&" left by the last field is dropped before the ref is put in
                ' front.
                Lista_entidades = Lista_entidades.Substring(0, Lista_entidades.Length - 1)

                Lista_entidades = Indice & "&" & Lista_entidades

                Try
                    Dim clase As New clsAutoFactura
                    ' An exception thrown here or in the inserts below lands in this row's Catch,
                    ' and the loop then moves to the next row.
                    Dim respuesta2 = clase.Enviar(Lista_entidades)
                    'OK son las cosas que trae el af_url(state y message)
                    If Not Regex.IsMatch(respuesta2.msg, "\bOK\b", RegexOptions.IgnoreCase) Then
                        respuesta = New String() {sale_order_id, "ERROR", respuesta2.msg}
                        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(respuesta)
                        'Después de enviar el POST al WP, insertar el registro en autofactura_request
                        If ModelUser.ds_userinfo.Tables(0).Rows(0)("sales_reinvoicing") = 1 Then
                            Dim consultaSQL As New MySqlConnector.MySqlCommand()
                            reference_order_number = row.Cells("reference_order_number").Value

                            ' response_id '0' marks a failed reply, with the reply text kept after
                            ' "ERROR: ".
                            consultaSQL.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created)
                      VALUES (@sale_order_id,@reference_order_number,'OT','0',@request_str,@response_str, NOW())"
                            consultaSQL.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                            consultaSQL.Parameters.AddWithValue("@reference_order_number", reference_order_number)
                            consultaSQL.Parameters.AddWithValue("@request_str", Lista_entidades)
                            consultaSQL.Parameters.AddWithValue("@response_str", "ERROR: " & respuesta2.msg)
                            ModelMain._InsertUpdateData(consultaSQL)
                        End If
                    Else
                        ' On success the detail column shows the service's reply.
                        respuesta = New String() {sale_order_id, "OK", respuesta2.msg}
                        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(respuesta)
                        If ModelUser.ds_userinfo.Tables(0).Rows(0)("sales_reinvoicing") = 1 Then

                            Dim consultaSQL As New MySqlConnector.MySqlCommand()
                            reference_order_number = row.Cells("reference_order_number").Value

                            ' response_id '1' marks success, with the reply text kept after "OK:
                            ' ".
                            consultaSQL.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) 
                                                        VALUES (@sale_order_id,@reference_order_number,'OT','1',@request_str,@response_str, NOW())"
                            consultaSQL.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                            consultaSQL.Parameters.AddWithValue("@reference_order_number", reference_order_number)
                            consultaSQL.Parameters.AddWithValue("@request_str", Lista_entidades)
                            consultaSQL.Parameters.AddWithValue("@response_str", "OK: " & respuesta2.msg)
                            ModelMain._InsertUpdateData(consultaSQL)
                        End If
                    End If
                Catch ex As Exception
                    ' An exception is logged with its message, and the stored record does not
                    ' include the request body.
                    respuesta = New String() {sale_order_id, "ERROR", ex.Message}
                    WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(respuesta)

                    'Insertar en la tabla de autofactura
                    If ModelUser.ds_userinfo.Tables(0).Rows(0)("sales_reinvoicing") = 1 Then
                        Dim consultaSQL As New MySqlConnector.MySqlCommand()
                        reference_order_number = row.Cells("reference_order_number").Value

                        consultaSQL.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) 
                                                        VALUES (@sale_order_id,@reference_order_number,'OT','0','',@response_str, NOW())"
                        consultaSQL.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                        consultaSQL.Parameters.AddWithValue("@reference_order_number", reference_order_number)
                        consultaSQL.Parameters.AddWithValue("@response_str", ex.Message)
                        ModelMain._InsertUpdateData(consultaSQL)
                    End If

                End Try
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds the same per-row request as NoConsolidado, with the same prompts, price, shipping and
    ''' ref rules, but never contacts the service. It writes the request to autofactura_request as a
    ''' success with the fixed text 'OK: ENVIADO A LISTO' and logs "Listo". The success insert
    ''' happens for every user, while failures are stored only for reinvoicing users.
    ''' </summary>
    Private Sub NoConsolidado_LISTO(af_url As String, query As MySqlConnector.MySqlCommand)
        Dim reference_order_number As String
        Dim sale_order_id As String
        Dim customer_id As Integer
        Dim product_name As String
        Dim precio As Single
        Dim quantity As String
        Dim stock_id As String
        Dim category_id As String

        Dim respuesta As String()

        Dim entidades As String
        Dim Lista_entidades As String
        Dim Indice As String
        Dim Indice2 = "0"

        Dim reference_ As String
        Dim sales_account_product_ As String
        Dim qty_ As String
        Dim account_price_ As String
        Dim discount As String

        Dim Incluir_envio = False

        Dim dr_user As DataRow = ModelUser.ds_userinfo.Tables(0).Rows(0)

        If dr_user("sales_reinvoicing") = 1 Then
            Indice2 = InputBox("¿Desea agregar un indice a esta factura? Ingrese un numero, si no escriba 0", "Numero de Indice", "0")

            Select Case RadMessageBox.Show("¿Incluir costo de envio?", "Incluir envio", MessageBoxButtons.YesNoCancel, RadMessageIcon.Question)

                Case DialogResult.Yes
                    Incluir_envio = True
                Case DialogResult.No
                    Incluir_envio = False
                Case DialogResult.Cancel
                    Exit Sub
            End Select
        End If

        For Each row As DataGridViewRow In DataGridView1.Rows
            If CBool(row.Cells("chk").Value) Then
                sale_order_id = row.Cells("sale_order_id").Value
                reference_order_number = row.Cells("reference_order_number").Value
                customer_id = row.Cells("customer_id").Value
                product_name = row.Cells("product_name").Value
                precio = row.Cells("unit_price_tax_inc").Value / 1.16
                quantity = row.Cells("quantity").Value
                category_id = row.Cells("category_id").Value

                sales_account_product_ = "items[0][stock_id]=" & category_id
                If dr_user("sales_reinvoicing") = 1 Then
                    reference_ = "items[0][description]=" & reference_order_number & "_" & sale_order_id & "_" & WebUtility.UrlEncode(product_name)
                Else
                    reference_ = "items[0][description]=" & reference_order_number & "_" & WebUtility.UrlEncode(product_name)
                End If

                account_price_ = "items[0][price]=" & precio
                discount = "items[0][discount]=" & "0"
                qty_ = "items[0][qty]=" & quantity

                Dim costo_shop As String
                costo_shop = row.Cells("invoice_response_str").Value.ToString

                Dim ship_costo As Single
                If row.Cells("shipping_amount").Value.ToString.Trim.Length = 0 Then
                    ship_costo = 0
                Else
                    ship_costo = Single.Parse(row.Cells("shipping_amount").Value)
                End If

                ' Rows whose earlier response holds the word "OK" are skipped here too, unless the
                ' user has reinvoicing.
                If Regex.IsMatch(costo_shop, "\bOK\b", RegexOptions.IgnoreCase) Then
                    ' Without reinvoicing, a row already answered OK is reported with a message
                    ' naming Listo and skipped.
                    If dr_user("sales_reinvoicing") = 0 Then
                        respuesta = New String() {sale_order_id, "ERROR", "Pedido enviado anteriormente a Listo"}
                        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(respuesta)
                        Continue For
                    End If
                End If

                If customer_id = 27 And Incluir_envio = True And ship_costo > 0 Then
                    Dim sales_account_product_envio = "items[" & "1" & "][stock_id]=" & "78102205"
                    Dim reference_envio = "items[" & "1" & "][description]=" & "envio"
                    Dim account_price_envio = "items[" & "1" & "][price]=" & ship_costo / 1.16
                    Dim discount_envio = "items[" & "1" & "][discount]=" & "0"
                    Dim qty_envio = "items[" & "1" & "][qty]=" & "1"

                    Lista_entidades = sales_account_product_ & "&" & reference_ & "&" & account_price_ & "&" & discount & "&" & qty_ & "&" & sales_account_product_envio & "&" & reference_envio & "&" & account_price_envio & "&" & discount_envio & "&" & qty_envio & "&"
                Else
                    Lista_entidades = sales_account_product_ & "&" & reference_ & "&" & account_price_ & "&" & discount & "&" & qty_ & "&"
                End If

                If Indice2 <> "0" And Len(Indice2) > 0 Then
                    Indice = "ref=" & reference_order_number & "_" & sale_order_id & "_" & Indice2
                Else
                    Indice = "ref=" & reference_order_number & "_" & sale_order_id
                End If

                Lista_entidades = Lista_entidades.Substring(0, Lista_entidades.Length - 1)

                Lista_entidades = Indice & "&" & Lista_entidades

                Try
                    ' The insert is the only step in the Try, so reaching the Catch means this
                    ' record could not be written; a failure record with response_id '0' is then
                    ' attempted for reinvoicing users.
                    Dim consultaSQL As New MySqlConnector.MySqlCommand()
                    reference_order_number = row.Cells("reference_order_number").Value

                    ' response_id '1' and the response text are fixed in the SQL itself; only the
                    ' ids and the request string are parameters.
                    consultaSQL.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number, source,response_id,request_str,response_str,date_created)  VALUES (@sale_order_id,@reference_order_number,'OT','1',@request_str,'OK: ENVIADO A LISTO', NOW())"
                    consultaSQL.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                    consultaSQL.Parameters.AddWithValue("@reference_order_number", reference_order_number)
                    consultaSQL.Parameters.AddWithValue("@request_str", Lista_entidades)
                    ModelMain._InsertUpdateData(consultaSQL)
                    ' The log row is added only after the insert succeeds.
                    respuesta = New String() {sale_order_id, "OK", "Listo"}
                    WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(respuesta)

                Catch ex As Exception
                    respuesta = New String() {sale_order_id, "ERROR", ex.Message}
                    WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(respuesta)

                    'Insertar en la tabla de autofactura
                    If ModelUser.ds_userinfo.Tables(0).Rows(0)("sales_reinvoicing") = 1 Then
                        Dim consultaSQL As New MySqlConnector.MySqlCommand()
                        reference_order_number = row.Cells("reference_order_number").Value

                        consultaSQL.CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) 
                                                        VALUES (@sale_order_id,@reference_order_number,'OT','0','',@response_str, NOW())"
                        consultaSQL.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                        consultaSQL.Parameters.AddWithValue("@reference_order_number", reference_order_number)
                        consultaSQL.Parameters.AddWithValue("@response_str", ex.Message)
                        ModelMain._InsertUpdateData(consultaSQL)
                    End If

                End Try
            End If
        Next

    End Sub

    ''' <summary>
    ''' Imports a workbook the user picks; closing the file dialog without choosing does nothing.
    ''' </summary>
    Private Sub cmdImportarExcel_Click(sender As Object, e As EventArgs) Handles cmdImportarExcel.Click

        Try
            Dim ofd As New OpenFileDialog
            ofd.Title = "Seleccione el archivo Excel a importar"
            ofd.Filter = "Archivos de Excel (*.xls, *.xlsx)|*.xls;*.xlsx"
            If ofd.ShowDialog() = DialogResult.OK Then
                Dim oClassImportaExcel As New MerchantBLLWPF.Modelos.clsImportaExcel
                ' When VerificaExcel returns more than 1 the user is asked for a sheet, with a
                ' default of 1; otherwise its result is used directly as the sheet number.
                Dim oNumHoja As Byte = oClassImportaExcel.VerificaExcel(ofd.FileName)
                If oNumHoja > 1 Then
                    ' The typed answer is converted to Byte, so text that does not convert, or a
                    ' value above 255, throws and is reported by the error box below.
                    oNumHoja = InputBox("Este archivo tiene mas de una hoja. Seleccione la hoja que desea importar.", "Archivo con varias hojas", 1)
                End If

                oClassImportaExcel.ImportaExcel(ofd.FileName, oNumHoja)
                RadMessageBox.Show("Archivo importado correctamente.", "Archivo importado", MessageBoxButtons.OK, RadMessageIcon.Info)
            End If

        Catch ex As Exception
            ' Any failure in checking or importing the file is shown to the user, and nothing is
            ' retried.
            RadMessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
        End Try

    End Sub

End Class
