' Handles the sales-log grid's actions: checking or unchecking every row, exporting rows to a
' semicolon-separated text file, opening related forms or pages when certain cells are
' double-clicked, totalling a tax-inclusive amount, coloring cells by status, and refreshing
' carrier shipping statuses for checked rows. Every handler reads DataGridView1 directly, so it
' depends on the grid already holding columns with the names it looks up. Detail forms are filled
' through their default instances before ShowDialog is called. The status refresh writes each
' result to sale_order_header and then calls _SearchWarehouseDeliveryOrderList.
Imports System.IO
Imports System.Xml
Imports Newtonsoft.Json.Linq
Imports Telerik.WinControls

Partial Public Class BitacoraVentas
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Sets the "chk" cell of every row, so the bulk status update treats all rows as selected, and
    ''' so does the export when column 0 is that check column.
    ''' </summary>
    Private Sub LinkSelectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked
        For i = 0 To DataGridView1.Rows.Count - 1 Step +1
            DataGridView1.Rows(i).Cells("chk").Value = True
        Next
    End Sub

    ''' <summary>
    ''' Clears "chk" on every row, the reverse of the select-all handler.
    ''' </summary>
    Private Sub LinkUnselectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked
        For i = 0 To DataGridView1.Rows.Count - 1 Step +1
            DataGridView1.Rows(i).Cells("chk").Value = False
        Next
    End Sub

    ''' <summary>
    ''' Writes a header line of visible column names, then one line for each row whose first cell is
    ''' True, into a new timestamped file, closes it, and opens the export folder. The timestamp has
    ''' one-second resolution, so two exports in the same second target the same file name.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

        Dim thisDate1 As Date = Date.Now
        Dim dirName As String = "C:\MerchantExport"

        ' Creating the folder first keeps File.CreateText from failing on a missing directory.
        If Not Directory.Exists(dirName) Then
            Directory.CreateDirectory(dirName)
        End If

        ' 7 March 2024 at 09:05:30 gives "bitacora_ventas_20240307090530.txt". File.CreateText
        ' replaces any existing file with that name.
        Dim filename As String = dirName & "\" & "bitacora_ventas_" & thisDate1.ToString("yyyyMMddHHmmss") & ".txt"

        Dim file1 As StreamWriter = File.CreateText(filename)

        ' The delimiter is stripped from every name and value written, so a field can never be
        ' split into two columns when the file is read back.
        Dim COL_DELIMITER As String = ";"
        Dim outputStr As String

        '--------------------------------------------------------
        '--------------- Grid Column Names ---------------------

        Dim colTotal As Integer = DataGridView1.Columns.Count - 1
        ' linea accumulates one output line; it starts empty for the header and is reset before
        ' each data row.
        Dim linea As String = ""
        Dim exportColumnHeader As Boolean = True
        Dim i As Integer
        Dim r As Integer

        ' exportColumnHeader is fixed to True, so the header is always written. A delimiter
        ' follows a visible column unless its index is the grid's last one; with three visible
        ' columns a, b, c the header reads "a;b;c".
        If exportColumnHeader = True Then
            For i = 0 To colTotal Step +1
                If DataGridView1.Columns(i).Visible = True Then
                    linea = linea & Replace(DataGridView1.Columns(i).Name, COL_DELIMITER, "") & IIf(i < colTotal, COL_DELIMITER, "")
                End If
            Next
            file1.WriteLine(linea)
        End If

        '--------------------------------------------------------

        For r = 0 To DataGridView1.Rows.Count - 1 Step +1
            ' Only rows whose first cell evaluates to True are exported. Hidden columns are
            ' skipped in data rows exactly as in the header, so fields line up with the names.
            If DataGridView1.Rows(r).Cells(0).Value Then
                linea = ""
                For i = 0 To colTotal Step +1
                    If DataGridView1.Columns(i).Visible = True Then
                        ' Null and DBNull cells both become "NA", so every line keeps the same
                        ' field count.
                        If IsDBNull(DataGridView1.Rows(r).Cells(i).Value) Or IsNothing(DataGridView1.Rows(r).Cells(i).Value) = True Then
                            linea = linea & Replace("NA", COL_DELIMITER, "") & IIf(i < colTotal, COL_DELIMITER, "")
                        Else
                            outputStr = DataGridView1.Rows(r).Cells(i).Value.ToString()
                            ' Carriage returns and line feeds are removed so a multi-line value
                            ' does not spread one record over several lines of the file.
                            outputStr = outputStr.Replace(vbCr, "")
                            outputStr = outputStr.Replace(vbLf, "")
                            linea = linea & Replace(outputStr, COL_DELIMITER, "") & IIf(i < colTotal, COL_DELIMITER, "")
                        End If
                    End If
                Next
                file1.WriteLine(linea)
            End If
        Next

        ' Closing flushes the StreamWriter, so all lines are on disk before the folder is opened.
        file1.Close()

        MsgBox("Se exporto correctamente")
        Process.Start("C:\MerchantExport")

    End Sub
    ''' <summary>
    ''' Dispatches on the double-clicked column index: 2 opens the order-detail form, 11 the
    ''' purchase-order print page, 10 the stock-location list, 6 the product form, and 45 and 46 the
    ''' invoice list in Factura or Notas mode. Values come from CurrentRow.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If (e.ColumnIndex = 2) Then

            Dim Idpedido As Integer = DataGridView1.CurrentRow.Cells("sale_order_id").Value

            ' Only the fields tested with IsDBNull below get a fallback; the rest are assigned
            ' directly and must hold a value.
            SaleOrderDetailForm.SaleOrderDetailIdLBL.Text = DataGridView1.CurrentRow.Cells("sale_order_detail_id").Value
            SaleOrderDetailForm.CustomerIdLBL.Text = DataGridView1.CurrentRow.Cells("customer_id").Value
            SaleOrderDetailForm.ProductNameTxt.Text = DataGridView1.CurrentRow.Cells("product_name").Value
            SaleOrderDetailForm.SaleOrderStatusIdTxt.Text = DataGridView1.CurrentRow.Cells("sale_order_status_id").Value
            SaleOrderDetailForm.SaleOrderStatusNameTxt.Text = DataGridView1.CurrentRow.Cells("status_name").Value
            ' The shipping recipient goes into PaymentNameTxt, with "NA" when the column is
            ' DBNull.
            If IsDBNull(DataGridView1.CurrentRow.Cells("shipping_recipient").Value) Then
                SaleOrderDetailForm.PaymentNameTxt.Text = "NA"
            Else
                SaleOrderDetailForm.PaymentNameTxt.Text = DataGridView1.CurrentRow.Cells("shipping_recipient").Value
            End If

            ' Missing values get fallbacks: 0 for the shipping id number and average cost, an
            ' empty string for reference, carrier, tracking and shipping-status fields.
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

            If IsDBNull(DataGridView1.CurrentRow.Cells("product_avg_cost").Value) Then
                SaleOrderDetailForm.ProductAvgCostTxt.Text = "0"
            Else
                SaleOrderDetailForm.ProductAvgCostTxt.Text = DataGridView1.CurrentRow.Cells("product_avg_cost").Value
            End If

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

            'Mostrar is kit
            If IsDBNull(DataGridView1.CurrentRow.Cells("is_kit").Value) Then
                ' The kit tab (TabPage2) is removed unless is_kit holds a non-zero value, and
                ' isKitLBL records 1 or 0 to match; for is_kit = 1 the tab stays and the label
                ' reads 1.
                SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage2")
                SaleOrderDetailForm.isKitLBL.Text = 0
            Else
                If (DataGridView1.CurrentRow.Cells("is_kit").Value = 0) Then
                    SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage2")
                    SaleOrderDetailForm.isKitLBL.Text = 0
                Else
                    SaleOrderDetailForm.isKitLBL.Text = 1
                End If
            End If
            'Mostrar is cart
            If IsDBNull(DataGridView1.CurrentRow.Cells("count_items").Value) Then
                ' The cart tab (TabPage3) is kept only when count_items exceeds 1: a count of 1
                ' removes it and sets isCartLBL to 0, while 3 keeps it and sets 1.
                SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage3")
                SaleOrderDetailForm.isCartLBL.Text = 0
            Else
                If (DataGridView1.CurrentRow.Cells("count_items").Value <= 1) Then
                    SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage3")
                    SaleOrderDetailForm.isCartLBL.Text = 0
                Else
                    SaleOrderDetailForm.isCartLBL.Text = 1
                End If
            End If

            SaleOrderDetailForm.SaleOrderIdTxt.Text = Idpedido
            ' Shown modally, so this handler waits until the detail form closes.
            SaleOrderDetailForm.ShowDialog()
        ElseIf (e.ColumnIndex = 11) Then

            ' An order with no purchase order id does nothing; otherwise the id is appended to a
            ' query string and opened with the shell's default handler.
            If IsDBNull(DataGridView1.CurrentRow.Cells("purchase_order_id").Value) Then

            Else
                Dim po_id As Integer
                po_id = DataGridView1.CurrentRow.Cells("purchase_order_id").Value
                Process.Start("https://www.tienda.example/_dashboard/go/print_purchase_order.html?poid=" & po_id)
            End If

        ElseIf (e.ColumnIndex = 10) Then
            Dim ProductId As String = DataGridView1.CurrentRow.Cells("product_id").Value
            ' The product id is handed to the stock-location form through its product_id member
            ' before the form is shown.
            WarehouseInventoryListStockLocation.product_id = ProductId
            WarehouseInventoryListStockLocation.ShowDialog()
        ElseIf (e.ColumnIndex = 6) Then
            Dim ProductId As String = DataGridView1.CurrentRow.Cells("product_id").Value
            ProductFormfrm.TXTProductID.Text = ProductId
            ProductFormfrm.ShowDialog()
        ElseIf (e.ColumnIndex = 45) Then
            ' Columns 45 and 46 differ only in the Tipo passed, Factura here and Notas below; both
            ' pass the same order and customer ids.
            Dim tipo As BitacoraVentas_ListaFacturas.Tipo = BitacoraVentas_ListaFacturas.Tipo.Factura
            Dim Idpedido, CustomerId As String

            Idpedido = DataGridView1.CurrentRow.Cells("sale_order_id").Value
            CustomerId = DataGridView1.CurrentRow.Cells("customer_id").Value

            BitacoraVentas_ListaFacturas.sale_order_id = Idpedido
            BitacoraVentas_ListaFacturas.customer_id = CustomerId
            BitacoraVentas_ListaFacturas._Tipo = tipo
            BitacoraVentas_ListaFacturas.ShowDialog()
        ElseIf (e.ColumnIndex = 46) Then
            Dim tipo As BitacoraVentas_ListaFacturas.Tipo = BitacoraVentas_ListaFacturas.Tipo.Notas
            Dim Idpedido, CustomerId As String

            Idpedido = DataGridView1.CurrentRow.Cells("sale_order_id").Value
            CustomerId = DataGridView1.CurrentRow.Cells("customer_id").Value

            BitacoraVentas_ListaFacturas.sale_order_id = Idpedido
            BitacoraVentas_ListaFacturas.customer_id = CustomerId
            BitacoraVentas_ListaFacturas._Tipo = tipo
            BitacoraVentas_ListaFacturas.ShowDialog()
        End If
    End Sub
    ''' <summary>
    ''' Sums total_price_tax_inc across all grid rows, adding nothing for DBNull, and shows the
    ''' result in TXTTotalAmount.
    ''' </summary>
    Private Sub _getTotals()
        Dim totamt As Decimal
        For i As Integer = 0 To DataGridView1.Rows.Count - 1 Step +1
            If IsDBNull(DataGridView1.Rows(i).Cells("total_price_tax_inc").Value) Then
                totamt = totamt + 0
            Else
                totamt = totamt + DataGridView1.Rows(i).Cells("total_price_tax_inc").Value
            End If
        Next
        ' Format "0,0.00" groups thousands and keeps two decimals, so 1234.5 becomes "1,234.50"
        ' under a culture using comma and period.
        TXTTotalAmount.Text = totamt.ToString("0,0.00")
    End Sub

    ''' <summary>
    ''' Runs for each cell as it is formatted, and each rule sets colors on named cells of the row
    ''' rather than only on the cell being formatted.
    ''' </summary>
    Private Sub DataGridView1_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting
        ' RowIndex is -1 for the header row, which has no data cells to color.
        If (e.RowIndex >= 0) Then

            Dim status As String
            Dim productEstatusNum As Integer

            ' Each rule is guarded by a lookup that returns Nothing when the grid lacks the
            ' column; whenever the tested column exists, the cells being colored must exist too.
            If DataGridView1.Columns("mediation_status") Is Nothing Then

            Else
                ' Convert.ToString turns DBNull into an empty string, which falls through to
                ' white.
                status = Convert.ToString(DataGridView1.Rows(e.RowIndex).Cells("mediation_status").Value)

                ' Open claims or disputes mark the order id red, closed ones light yellow, and
                ' either return status light blue.
                If status = "claim_opened" Or status = "dispute_opened" Then
                    DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.IndianRed
                ElseIf status = "claim_closed" Or status = "dispute_closed" Then
                    DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.LightYellow
                ElseIf status = "return_opened" Or status = "return_closed" Then
                    DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.LightSkyBlue
                Else
                    DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.White
                End If
            End If

            If DataGridView1.Columns("timing") Is Nothing Then

            Else
                If IsDBNull(DataGridView1.Rows(e.RowIndex).Cells("timing").Value) Then

                Else
                    ' "Vencida" colors DaysDiff red, "Por Vencer" yellow, and any other value
                    ' white; a DBNull timing leaves the color unchanged.
                    status = DataGridView1.Rows(e.RowIndex).Cells("timing").Value

                    If status = "Vencida" Then
                        DataGridView1.Rows(e.RowIndex).Cells("DaysDiff").Style.BackColor = Color.Red
                    ElseIf status = "Por Vencer" Then
                        DataGridView1.Rows(e.RowIndex).Cells("DaysDiff").Style.BackColor = Color.Yellow
                    Else
                        DataGridView1.Rows(e.RowIndex).Cells("DaysDiff").Style.BackColor = Color.White
                    End If

                End If
            End If

            If DataGridView1.Columns("is_kit") Is Nothing Then

            Else
                If IsDBNull(DataGridView1.Rows(e.RowIndex).Cells("is_kit").Value) Then

                Else

                    ' An is_kit of 1 highlights SKU and product name in beige; any other number
                    ' sets them to white.
                    productEstatusNum = DataGridView1.Rows(e.RowIndex).Cells("is_kit").Value
                    If productEstatusNum = 1 Then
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
    ''' After a Yes/No confirmation, runs the bulk action chosen in ActionMerchantCB. Only
    ''' "EstatusPaqueteria" does work: for each row with "chk" set it queries a carrier status
    ''' service chosen by the carrier name, writes the status to that order's
    ''' carrier_shipping_status, and finally refreshes the list. Selections other than the
    ''' placeholder and this action do nothing after confirmation.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Dim myresult As Integer = RadMessageBox.Show("¿Esta a punto de hacer un cambio masivo en MERCHANT, desea continuar?", "Aviso", Windows.Forms.MessageBoxButtons.YesNo)
        If myresult = DialogResult.No Then
            Exit Sub
        End If

        Dim saleOrderId, customerId As Integer
        Dim trackingNumber, carrierName As String

        'Tipo de proceso
        Dim SelectMerchantAction As String = ActionMerchantCB.SelectedItem.Text

        ' The placeholder entry "-------" only shows a prompt to choose a valid action.
        If SelectMerchantAction = "-------" Then
            MsgBox("Seleccione una accion valida", MsgBoxStyle.Information, "Aviso")
        ElseIf SelectMerchantAction = "EstatusPaqueteria" Then

            Dim referenceNumber, rsEnvios, shippingStatus As String
            Dim sqlCommand As New MySqlConnector.MySqlCommand()
            Dim objJson As JObject

            ' shippingStatus starts as "NA" and each branch assigns it before any write that uses
            ' it.
            shippingStatus = "NA"

            ' One MySqlCommand is reused for every row; Parameters.Clear before each write keeps
            ' an earlier @status from being sent with a later statement.
            For i = 0 To DataGridView1.Rows.Count - 1 Step +1
                If DataGridView1.Rows(i).Cells("chk").Value Then

                    saleOrderId = DataGridView1.Rows(i).Cells("sale_order_id").Value
                    referenceNumber = Convert.ToString(DataGridView1.Rows(i).Cells("reference_order_number").Value)
                    customerId = DataGridView1.Rows(i).Cells("customer_id").Value

                    ' DBNull tracking and carrier values become the string "0", so a row with no
                    ' carrier falls through to the last, general branch with "0" as the carrier
                    ' name.
                    If IsDBNull(DataGridView1.Rows(i).Cells("tracking_number").Value) Then
                        trackingNumber = "0"
                    Else
                        trackingNumber = DataGridView1.Rows(i).Cells("tracking_number").Value
                    End If

                    If IsDBNull(DataGridView1.Rows(i).Cells("carrier_name").Value) Then
                        carrierName = "0"
                    Else
                        carrierName = DataGridView1.Rows(i).Cells("carrier_name").Value
                    End If

                    ' The first branch matches three spellings of one carrier name; its helper
                    ' returns JSON in which "error" equal to "0" means "msg" holds the status, and
                    ' any other value leaves the stored status untouched.
                    If InStr(1, carrierName, "Fedex") > 0 Or InStr(1, carrierName, "FedEx") > 0 Or InStr(1, carrierName, "FEDEX") > 0 Then
                        Dim rsFedex As String
                        Dim objFedex As JObject
                        rsFedex = ModelFedex._getFedexShippingStatus(trackingNumber)
                        objFedex = JObject.Parse(rsFedex)

                        If objFedex.SelectToken("error") = "0" Then
                            shippingStatus = objFedex.SelectToken("msg")
                            sqlCommand.CommandText = "UPDATE sale_order_header SET carrier_shipping_status = @status WHERE sale_order_id = " & saleOrderId
                            sqlCommand.Parameters.Clear()
                            sqlCommand.Parameters.AddWithValue("@status", shippingStatus)
                            ModelMain._InsertUpdateData(sqlCommand)
                        End If

                    ElseIf InStr(1, carrierName, "Estafeta") <> 0 Then
                        Dim rsEstafeta As String
                        rsEstafeta = ModelEstafeta._getEstafetaTracking(saleOrderId, trackingNumber)
                        ' For the second carrier a result of "0" stores "NA"; any other result is
                        ' parsed as XML and the first statusSPA element supplies the status.
                        If rsEstafeta = "0" Then
                            sqlCommand.CommandText = "UPDATE sale_order_header SET carrier_shipping_status = 'NA' WHERE sale_order_id = " & saleOrderId
                            sqlCommand.Parameters.Clear()
                            ModelMain._InsertUpdateData(sqlCommand)
                        Else
                            Dim xmlEstafeta As XmlDocument = New XmlDocument()
                            xmlEstafeta.LoadXml(rsEstafeta)
                            ' If no statusSPA element exists, Item(0) yields Nothing and reading
                            ' InnerXml throws, so the status becomes "Sin informacion" and the
                            ' loop carries on.
                            Try
                                shippingStatus = xmlEstafeta.GetElementsByTagName("statusSPA").Item(0).InnerXml
                            Catch ex As Exception
                                shippingStatus = "Sin informacion"
                            End Try

                            sqlCommand.CommandText = "UPDATE sale_order_header SET carrier_shipping_status = @status WHERE sale_order_id = " & saleOrderId
                            sqlCommand.Parameters.Clear()
                            sqlCommand.Parameters.AddWithValue("@status", shippingStatus)
                            ModelMain._InsertUpdateData(sqlCommand)

                        End If

                    Else

                        ' All other carriers go through a general service that takes the carrier
                        ' name; "error" equal to "1" skips the row, otherwise the first entry of
                        ' the data array provides the status.
                        rsEnvios = ModelSrEnvios._getSrEnviosShippingEstatus(carrierName, trackingNumber)
                        objJson = JObject.Parse(rsEnvios)

                        If objJson.SelectToken("error") = "1" Then

                        Else
                            shippingStatus = objJson.SelectToken("data[0].status")
                            sqlCommand.CommandText = "UPDATE sale_order_header SET carrier_shipping_status = @status WHERE sale_order_id = " & saleOrderId
                            sqlCommand.Parameters.Clear()
                            sqlCommand.Parameters.AddWithValue("@status", shippingStatus)
                            ModelMain._InsertUpdateData(sqlCommand)
                        End If
                    End If

                End If
            Next
            ' Reached only after every checked row has been processed without an exception.
            MsgBox("El proceso termino con exito", MsgBoxStyle.Information, "Aviso")

            ' Called after all updates are written, so the list is requeried with the stored
            ' statuses.
            _SearchWarehouseDeliveryOrderList()
        End If

    End Sub

End Class
