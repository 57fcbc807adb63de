' Provides the grid actions of a form listing sale orders, and sends the checked orders for
' invoicing one row at a time. The select-all and unselect-all links set the "chk" column, which
' NoConsolidado reads to pick its rows; the export instead tests the first cell of each row. The
' export writes the visible columns of the picked rows to a semicolon-separated text file. Cell
' formatting colors cells from the mediation status and is_kit values, and a double-click copies
' the current row into SaleOrderDetailForm. NoConsolidado builds a form-encoded request per
' checked row, logs every outcome in WarehouseDeliveryOrderListLog's grid and, when the user's
' sales_reinvoicing flag is 1, also saves it in the autofactura_request table.
Imports System.Net
Imports BinaryKits.Zpl.Viewer
Imports BinaryKits.Zpl.Label
Imports System.Drawing.Printing
Imports System.IO
Imports System.Text.RegularExpressions
Imports MySqlConnector
Imports Telerik.WinControls


Imports MerchantBLL.ApiClientes.MercadoLibre

Partial Public Class BitacoraFacturacionListo
    Inherits Telerik.WinControls.UI.RadForm


    ''' <summary>
    ''' Marks "chk" True on every row, so NoConsolidado will process all of them.
    ''' </summary>
    Private Sub LinkSelectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked

        Dim i As Integer
        For i = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(i).Cells("chk").Value = True
        Next
    End Sub

    ''' <summary>
    ''' Clears "chk" on every row, so NoConsolidado will skip them all.
    ''' </summary>
    Private Sub LinkUnselectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked
        Dim i As Integer
        For i = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(i).Cells("chk").Value = False
        Next
    End Sub

    ''' <summary>
    ''' Writes every row whose first cell is true into a new text file under C:\MerchantExport, then
    ''' opens that folder. The header line uses the column Names, not their header texts.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim tdt As Date = DateTime.Now
        Dim folder As String = "C:\MerchantExport"

        If Not System.IO.Directory.Exists(folder) Then
            System.IO.Directory.CreateDirectory(folder)
        End If

        ' The name holds the padded year, month, day, hour, minute and second. CreateText
        ' overwrites an existing file with that name.
        Dim sw As StreamWriter = File.CreateText(folder & "\cs_bitacora_ventas_" & tdt.ToString("yyyyMMddHHmmss") & ".txt")

        ' Despite its name, the separator is a semicolon. It is also stripped from every name and
        ' value, so no value can add a column to its line.
        Dim sPipe As String = ";"

        Dim rowNumber As Integer
        Dim colNumber As Integer
        Dim t As String

        Dim nCols As Integer = Me.DataGridView1.Columns.Count - 1
        Dim linea As String = ""

        ' Export column headers.

        Dim includeHeaderText As Boolean = True

        ' Header example: if the last three columns are visible and named chk, a and b, the line
        ' ends "chk;a;b". The separator follows each column whose index is below nCols, so the
        ' last column gets none.
        If includeHeaderText Then
            For colNumber = 0 To nCols

                If Me.DataGridView1.Columns(colNumber).Visible Then

                    linea = linea + (Replace(Me.DataGridView1.Columns(colNumber).Name, sPipe, "") & IIf(colNumber < nCols, sPipe, ""))
                End If
            Next
            sw.WriteLine(linea)
        End If


        ' Export data.
        For rowNumber = 0 To Me.DataGridView1.Rows.Count - 1


            ' CBool picks the rows: a first cell holding Nothing counts as False.
            If CBool(Me.DataGridView1.Rows(rowNumber).Cells(0).Value) Then

                linea = ""
                For colNumber = 0 To nCols
                    If Me.DataGridView1.Columns(colNumber).Visible Then


                        ' Null cells are written as "NA", so every exported line keeps the same
                        ' number of fields.
                        If IsDBNull(Me.DataGridView1.Rows(rowNumber).Cells(colNumber).Value) Or IsNothing(Me.DataGridView1.Rows(rowNumber).Cells(colNumber).Value) Then
                            linea = linea + (Replace("NA", sPipe, "") & IIf(colNumber < nCols, sPipe, ""))
                        Else
                            t = Me.DataGridView1.Rows(rowNumber).Cells(colNumber).Value.ToString
                            ' Carriage returns and line feeds are removed so that each grid row
                            ' stays on a single line of the file.
                            t = t.Replace(vbCr, "")
                            t = t.Replace(vbLf, "")

                            linea = linea + (Replace(t, sPipe, "") & IIf(colNumber < nCols, sPipe, ""))
                        End If


                    End If
                Next
                sw.WriteLine(linea)

            End If

        Next
        ' Closing flushes the buffered text to disk; until then the file may be empty or cut
        ' short.
        sw.Close()

        MsgBox("Se exporto correctamente")

        'Abre el explorador en la carpeta
        Process.Start("C:\MerchantExport")


    End Sub

    ''' <summary>
    ''' Skips the header row, whose index is -1. Only the sale_order_id cell takes the mediation
    ''' color, and statuses other than the six listed leave its color as it was.
    ''' </summary>
    Private Sub DataGridView1_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting
        'Evalucion de fila de acuerdo al estatus de mediacion
        If Not (e.RowIndex < 0) Then
            If Me.DataGridView1.Columns("mediation_status") Is Nothing Then
            Else

                Dim med_status As String = Convert.ToString(DataGridView1.Rows(e.RowIndex).Cells("mediation_status").Value)
                If med_status = "claim_opened" Or med_status = "dispute_opened" Then

                    DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.IndianRed
                ElseIf med_status = "claim_closed" Or med_status = "dispute_closed" Then

                    DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.LightYellow
                ElseIf med_status = "return_opened" Or med_status = "return_closed" Then

                    DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.LightSkyBlue
                End If
                'mercadolibre is_kit: 1, entonces se cambia el color de las filas cuando
                'el is_kit es 1 con la columna de  sellerSKU
            End If
            ' When is_kit holds a value, 1 paints seller_sku and product_name beige and any other
            ' number paints them white, so a row that stops being a kit loses the beige. DBNull
            ' leaves both cells untouched.
            If Me.DataGridView1.Columns("is_kit") Is Nothing Then
            Else
                'MOdificado 2021-10-04 para que el cambio de color tome en cuenta SellerSku
                If IsDBNull(DataGridView1.Rows(e.RowIndex).Cells("is_kit").Value) Then
                Else
                    Dim is_kit As Integer = DataGridView1.Rows(e.RowIndex).Cells("is_kit").Value
                    If is_kit = 1 Then
                        DataGridView1.Rows(e.RowIndex).Cells("seller_sku").Style.BackColor = Color.Beige
                        DataGridView1.Rows(e.RowIndex).Cells("product_name").Style.BackColor = Color.Beige
                    Else
                        DataGridView1.Rows(e.RowIndex).Cells("seller_sku").Style.BackColor = Color.White
                        DataGridView1.Rows(e.RowIndex).Cells("product_name").Style.BackColor = Color.White

                    End If
                End If

            End If
        End If

    End Sub

    ''' <summary>
    ''' Acts only on a double-click in column index 2. Each field of the current row is copied into
    ''' a control of SaleOrderDetailForm, with DBNull replaced by "NA", "0" or "" depending on the
    ''' field. The form is then shown modally, so this handler returns only once that form is
    ''' closed.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick


        'V-2.6.08, se agrego condiciones para evaluar los campos diferentes de cero

        If (e.ColumnIndex = 2) Then
            ' The id is held as an Integer and written to SaleOrderIdTxt last, after all the other
            ' fields.
            Dim SaleOrder_Id As Integer = DataGridView1.CurrentRow.Cells("sale_order_id").Value
            SaleOrderDetailForm.SaleOrderDetailIdLBL.Text = DataGridView1.CurrentRow.Cells("sale_order_detail_id").Value
            SaleOrderDetailForm.CustomerIdLBL.Text = DataGridView1.CurrentRow.Cells("customer_id").Value

            SaleOrderDetailForm.ProductNameTxt.Text = DataGridView1.CurrentRow.Cells("product_name").Value
            SaleOrderDetailForm.SaleOrderStatusIdTxt.Text = DataGridView1.CurrentRow.Cells("sale_order_status_id").Value
            SaleOrderDetailForm.SaleOrderStatusNameTxt.Text = DataGridView1.CurrentRow.Cells("status_name").Value

            'First check if the value is DBnull or not
            If IsDBNull(DataGridView1.CurrentRow.Cells("payment_name").Value) Then
                SaleOrderDetailForm.PaymentNameTxt.Text = "NA"
            Else
                SaleOrderDetailForm.PaymentNameTxt.Text = DataGridView1.CurrentRow.Cells("payment_name").Value
            End If

            If IsDBNull(DataGridView1.CurrentRow.Cells("shipping_id_number").Value) Then
                SaleOrderDetailForm.ShippingIdNumberTxt.Text = 0
            Else
                SaleOrderDetailForm.ShippingIdNumberTxt.Text = DataGridView1.CurrentRow.Cells("shipping_id_number").Value
            End If

            SaleOrderDetailForm.SODateAddTxt.Text = DataGridView1.CurrentRow.Cells("date_add").Value.ToString()
            SaleOrderDetailForm.ProductIdTXT.Text = DataGridView1.CurrentRow.Cells("product_id").Value
            SaleOrderDetailForm.SellerSkuTxt.Text = DataGridView1.CurrentRow.Cells("seller_sku").Value
            SaleOrderDetailForm.SupplierNameTxt.Text = DataGridView1.CurrentRow.Cells("supplier_name").Value
            SaleOrderDetailForm.QuantityTxt.Text = DataGridView1.CurrentRow.Cells("quantity").Value
            SaleOrderDetailForm.SupplierIdTxt.Text = DataGridView1.CurrentRow.Cells("supplier_id").Value

            'First check if the value is DBnull or not
            If IsDBNull(DataGridView1.CurrentRow.Cells("cost_tax_exc").Value) Then
                SaleOrderDetailForm.CostTaxExcTxt.Text = 0
            Else
                SaleOrderDetailForm.CostTaxExcTxt.Text = DataGridView1.CurrentRow.Cells("cost_tax_exc").Value
            End If
            ' CostTaxIncTxt is always set to "0", whatever the row holds.
            SaleOrderDetailForm.CostTaxIncTxt.Text = "0"

            If IsDBNull(DataGridView1.CurrentRow.Cells("reference_order_number").Value) Then
                SaleOrderDetailForm.ReferenceOrderTxt.Text = ""
            Else
                SaleOrderDetailForm.ReferenceOrderTxt.Text = DataGridView1.CurrentRow.Cells("reference_order_number").Value
            End If

            SaleOrderDetailForm.ChannelTxt.Text = DataGridView1.CurrentRow.Cells("customer_name").Value

            If IsDBNull(DataGridView1.CurrentRow.Cells("carrier_name").Value) Then
                SaleOrderDetailForm.CarrierTxt.Text = ""
            Else
                SaleOrderDetailForm.CarrierTxt.Text = DataGridView1.CurrentRow.Cells("carrier_name").Value
            End If

            If IsDBNull(DataGridView1.CurrentRow.Cells("tracking_number").Value) Then
                SaleOrderDetailForm.TrackingNumberTxt.Text = ""
            Else
                SaleOrderDetailForm.TrackingNumberTxt.Text = DataGridView1.CurrentRow.Cells("tracking_number").Value
            End If


            If IsDBNull(DataGridView1.CurrentRow.Cells("ml_shipping_status").Value) Then
                SaleOrderDetailForm.ShippingStatus.Text = ""
            Else
                SaleOrderDetailForm.ShippingStatus.Text = DataGridView1.CurrentRow.Cells("ml_shipping_status").Value
            End If

            'change variable if isKit is 1 or 0, for displaying the tab control page or not
            If IsDBNull(DataGridView1.CurrentRow.Cells("is_kit").Value) Then
                SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage2")
                SaleOrderDetailForm.isKitLBL.Text = 0

            ElseIf DataGridView1.CurrentRow.Cells("is_kit").Value = 0 Then
                SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage2")
                SaleOrderDetailForm.isKitLBL.Text = 0
            Else
                SaleOrderDetailForm.isKitLBL.Text = 1
            End If

            'change variable if isCart is 1 or 0, for displaying the tab control page or not
            If IsDBNull(DataGridView1.CurrentRow.Cells("count_items").Value) Then
                SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage3")
                SaleOrderDetailForm.isCartLBL.Text = 0

            ElseIf DataGridView1.CurrentRow.Cells("count_items").Value <= 1 Then
                SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage3")
                SaleOrderDetailForm.isCartLBL.Text = 0
            Else
                SaleOrderDetailForm.isCartLBL.Text = 1
            End If

            'IF mediation status is null
            If IsDBNull(DataGridView1.CurrentRow.Cells("mediation_status").Value) Or IsNothing(DataGridView1.CurrentRow.Cells("mediation_status").Value) Then
                SaleOrderDetailForm.MediationStatusTxt.Text = "0"
            Else
                SaleOrderDetailForm.MediationStatusTxt.Text = DataGridView1.CurrentRow.Cells("mediation_status").Value
            End If

            SaleOrderDetailForm.SaleOrderIdTxt.Text = SaleOrder_Id

            SaleOrderDetailForm.ShowDialog()

        End If


    End Sub

    ''' <summary>
    ''' Each checked row becomes one request holding one or two items, and a row that fails is
    ''' logged and does not stop the others.
    ''' </summary>
    Private Sub NoConsolidado(af_url As String, query As MySqlCommand)
        Dim ref As String
        Dim indice As String = "0"
        Dim ord As DataGridViewRow
        Dim rowadd As String()
        Dim pass As Boolean

        Dim rowsalid As String, refventa As Integer, producto As String
        Dim producto_id As String
        Dim precio As Single
        Dim cantidad As String
        Dim sequence_id As String
        Dim iniciotxt As String


        Dim ginicio As String
        Dim gdescription As String
        Dim gprice As String
        Dim gdiscount As String
        Dim gqty As String



        Dim dsusr As DataRow



        ' Reads the first row of the user info. Its sales_reinvoicing flag decides whether the
        ' index and shipping prompts appear, whether rows already invoiced are sent again, how the
        ' description is built, and whether results are saved to the database.
        dsusr = ModelUser.ds_userinfo.Tables(0).Rows(0)

        'Solicitar si desea agregar indice
        pass = False
        ' With the flag not 1, indice stays "0" and pass stays False, so no index suffix and no
        ' shipping item is ever added.
        If dsusr("sales_reinvoicing") = 1 Then
            indice = InputBox("¿Desea agregar un indice a esta factura? Ingrese un numero, si no escriba 0", "Numero de Indice", "0")
            'Solicitar si desea incluir costo de envio
            Select Case RadMessageBox.Show("¿Incluir costo de envio?", "Incluir envio", MessageBoxButtons.YesNoCancel, RadMessageIcon.Question)
                ' Yes allows the shipping item and No leaves pass False. Cancel leaves before any
                ' row is sent.
                Case DialogResult.Yes
                    pass = True
                Case DialogResult.Cancel
                    Exit Sub
            End Select

        End If

        For Each ord In DataGridView1.Rows
            If CBool(ord.Cells("chk").Value) Then

                ' Read before the Try, so the Catch can log a failed row under its sale order id.
                sequence_id = ord.Cells("sale_order_id").Value

                Try
                ref = ord.Cells("reference_order_number").Value
                refventa = ord.Cells("customer_id").Value

                producto = ord.Cells("product_name").Value
                ' Example: a unit price of 116 gives 100. Because precio is a Single, its text in
                ' gprice follows the current culture's number format.
                precio = ord.Cells("unit_price_tax_inc").Value / 1.16
                cantidad = ord.Cells("quantity").Value
                ' The row's category_id is sent as the item's stock_id.
                producto_id = ord.Cells("category_id").Value



                ginicio = "items[0][stock_id]=" & producto_id


                ' With reinvoicing on, the description also carries the sale order id, as in
                ' "R1_55_Shirt"; otherwise it is "R1_Shirt". UrlEncode escapes "&" and "=" so the
                ' product name cannot break the form fields.
                If dsusr("sales_reinvoicing") = 1 Then
                    gdescription = "items[0][description]=" + WebUtility.UrlEncode(ref & "_" & sequence_id & "_" & ord.Cells("product_name").Value)
                Else
                    gdescription = "items[0][description]=" + WebUtility.UrlEncode(ref & "_" & ord.Cells("product_name").Value)
                End If

                gprice = "items[0][price]=" & precio

                gdiscount = "items[0][discount]=0"
                gqty = "items[0][qty]=" & cantidad

                'Valida si el pedido ya fue enviado a facturacion; si ya se envio y no se permite refacturar, se omite.


                Dim af_status As String = ord.Cells("invoice_response_str").Value.ToString
                Dim monto_envio As Single

                ' A blank or whitespace-only shipping amount counts as zero. An exception here is
                ' caught by the Catch below and logged for this row only.
                If ord.Cells("shipping_amount").Value.ToString.Trim.Length = 0 Then
                    monto_envio = 0
                Else
                    ' Single.Parse uses the current culture, so a decimal separator that doesn't
                    ' match it throws.
                    monto_envio = Single.Parse(ord.Cells("shipping_amount").Value)

                End If


                ' Unlike the word match on the response below, this finds "OK" even inside a word.
                ' With reinvoicing off, such a row is logged as ERROR and skipped without a
                ' request; with it on, the row is sent again.
                If af_status.IndexOf("OK", StringComparison.CurrentCultureIgnoreCase) >= 0 Then

                    If dsusr("sales_reinvoicing") = 0 Then
                        rowadd = {sequence_id, "ERROR", "Pedido enviado anteriormente a AutoFactura"}
                        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(rowadd)
                        Continue For
                    End If

                End If

                ' The second item is added only for customer_id 27, a Yes to the shipping prompt
                ' and a positive amount. For example, a shipping amount of 58 gives
                ' items[1][price]=50, with the fixed stock id and qty 1.
                If refventa = 27 And pass = True And monto_envio > 0 Then
                    Dim gstockid As String = "items[1][stock_id]=78102205"
                    Dim genvdescription As String = "items[1][description]=envio"
                    Dim genvprice As String = "items[1][price]=" & monto_envio / 1.16
                    Dim genvdiscount As String = "items[1][discount]=0"
                    Dim genvqty As String = "items[1][qty]=1"

                    iniciotxt = ginicio & "&" & gdescription & "&" & gprice & "&" & gdiscount & "&" & gqty & "&" & gstockid & "&" & genvdescription & "&" & genvprice & "&" & genvdiscount & "&" & genvqty & "&"
                Else
                    iniciotxt = ginicio & "&" & gdescription & "&" & gprice & "&" & gdiscount & "&" & gqty & "&"
                End If


                'Validacion de indice en caso de reventa
                If indice <> "0" And Len(indice) > 0 Then
                    rowsalid = "ref=" & ref & "_" & sequence_id & "_" & indice
                Else
                    rowsalid = "ref=" & ref & "_" & sequence_id
                End If

                ' Drops the trailing "&" left by the joins, then puts the ref field first.
                ' Example:
                ' "ref=R1_55&items[0][stock_id]=9&items[0][description]=R1_55_Shirt&items[0][price]=100&items[0][discount]=0&items[0][qty]=2".
                iniciotxt = iniciotxt.Substring(0, iniciotxt.Length - 1)
                iniciotxt = rowsalid & "&" & iniciotxt

                    Dim AF As New MerchantBLLWPF.Modelos.clsAutoFactura
                    Dim resp As MerchantBLLWPF.Modelos.RespuestaAutoFactura

                    ' The finished string goes to Enviar on a new clsAutoFactura per row; only
                    ' resp.msg is read back.
                    resp = AF.Enviar(iniciotxt)
                    ' Success means the response message holds "OK", in any case, as a word of its
                    ' own (not inside one, as in "token"). Every other message is logged as ERROR.
                    If Not Regex.IsMatch(resp.msg, "\bOK\b", RegexOptions.IgnoreCase) Then
                        rowadd = {sequence_id, "ERROR", resp.msg}
                        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(rowadd)

                        'guardar respuesta en la base de datos.
                        If ModelUser.ds_userinfo.Tables(0).Rows(0)("sales_reinvoicing") = 1 Then
                            ' A failure is saved with source 'OT' and response_id '0', along with
                            ' the request sent and the message prefixed "ERROR: ". The database
                            ' stamps the time with NOW().
                            Dim query_salesreinvoicing As New MySqlCommand
                            ref = ord.Cells("reference_order_number").Value
                            With query_salesreinvoicing
                                .CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created)
                      VALUES (@sale_order_id,@reference_order_number,'OT','0',@request_str,@response_str, NOW())"
                                .Parameters.AddWithValue("@sale_order_id", sequence_id)
                                .Parameters.AddWithValue("@reference_order_number", ref)
                                .Parameters.AddWithValue("@request_str", iniciotxt)
                                .Parameters.AddWithValue("@response_str", "ERROR: " & resp.msg)
                            End With
                            ModelMain._InsertUpdateData(query_salesreinvoicing)
                        End If

                    Else
                        ' A success is logged as OK with the response message.
                        rowadd = {sequence_id, "OK", resp.msg}
                        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(rowadd)
                        'guardar en base de datos
                        If ModelUser.ds_userinfo.Tables(0).Rows(0)("sales_reinvoicing") = 1 Then
                            ' A success is saved the same way as a failure, but with response_id
                            ' '1' and the message prefixed "OK: ".
                            Dim query_salesreinvoicing As New MySqlCommand
                            ref = ord.Cells("reference_order_number").Value

                            With query_salesreinvoicing
                                .CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) 
                                                        VALUES (@sale_order_id,@reference_order_number,'OT','1',@request_str,@response_str, NOW())"
                                .Parameters.AddWithValue("@sale_order_id", sequence_id)
                                .Parameters.AddWithValue("@reference_order_number", ref)
                                .Parameters.AddWithValue("@request_str", iniciotxt)
                                .Parameters.AddWithValue("@response_str", "OK: " & resp.msg)
                            End With
                            ModelMain._InsertUpdateData(query_salesreinvoicing)
                        End If
                    End If


                Catch ex As Exception
                    ' Any exception for this row is logged here, and the loop moves on to the next
                    ' checked row. That covers a missing cell, a failed cast or parse, or a failed
                    ' send. The saved record has an empty request_str, since the request may not
                    ' have been built.
                    rowadd = {sequence_id, "ERROR", ex.Message}
                    WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(rowadd)
                    'guardar en base de datos
                    If ModelUser.ds_userinfo.Tables(0).Rows(0)("sales_reinvoicing") = 1 Then
                        Dim query_salesreinvoicing As New MySqlCommand
                        ' Convert.ToString turns a DBNull reference number into an empty string,
                        ' so this insert can still run for a row whose null value made the reads
                        ' above fail.
                        ref = Convert.ToString(ord.Cells("reference_order_number").Value)

                        With query_salesreinvoicing
                            .CommandText = "INSERT INTO autofactura_request (sale_order_id,reference_order_number,source,response_id,request_str,response_str,date_created) 
                                                        VALUES (@sale_order_id,@reference_order_number,'OT','0','',@response_str, NOW())"
                            .Parameters.AddWithValue("@sale_order_id", sequence_id)
                            .Parameters.AddWithValue("@reference_order_number", ref)
                            .Parameters.AddWithValue("@response_str", ex.Message)
                        End With
                        ModelMain._InsertUpdateData(query_salesreinvoicing)
                    End If
                End Try
            End If
        Next
    End Sub
End Class
