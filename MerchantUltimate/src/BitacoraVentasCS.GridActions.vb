' Handles the sales log grid's row actions: ticking or clearing the selection column, exporting
' ticked rows to a semicolon-delimited text file, colouring cells by mediation status and kit
' flag, and opening a detail or document dialog on double-click. Every handler reads DataGridView1
' directly and finds columns by name, such as "chk", "sale_order_id" and "is_kit". The
' double-click handler copies values from the current row into another form's controls or fields
' and only then shows that form modally, so the values are in place when it opens.
Imports MerchantUltimate.CreadorReportes
Imports System
Imports System.IO
Imports Telerik.Charting
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Localization

Partial Public Class BitacoraVentasCS
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Sets the "chk" checkbox cell of every grid row to True; no other cell changes.
    ''' </summary>
    Private Sub LinkSelectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked

        For i = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(i).Cells("chk").Value = True
        Next

    End Sub

    ''' <summary>
    ''' Clears the "chk" cell in every row, the reverse of select-all.
    ''' </summary>
    Private Sub LinkUnselectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked

        For i = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(i).Cells("chk").Value = False
        Next

    End Sub

    ''' <summary>
    ''' Exports ticked rows as a semicolon-delimited text file. It writes a header line of visible
    ''' column names, then one line for each row whose first cell is True, using only visible
    ''' columns in grid order.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click


        Dim fecha As Date = Date.Now
        Dim Ruta As String = "C:\MerchantExport"
        ' The export folder is fixed and is created on first use; CreateText overwrites a file
        ' that has the same name.
        If Not System.IO.Directory.Exists(Ruta) Then System.IO.Directory.CreateDirectory(Ruta)

        ' The name joins year, month, day, hour, minute and second, each padded. For example,
        ' 7 March 2024 at 10:05:09 gives "cs_bitacora_ventas_20240307100509.txt".
        Dim sw As StreamWriter = File.CreateText(Ruta & "\cs_bitacora_ventas_" & fecha.ToString("yyyyMMddHHmmss") & ".txt")
        ' Delimiters are removed from every header name and value rather than quoted, so no value
        ' adds an extra field.
        Dim Delimitador As String = ";"
        Dim linea As String = ""
        Dim i As Integer = 0
        Dim CurValue As String
        For i = 0 To DataGridView1.Columns.Count - 1
            If DataGridView1.Columns(i).Visible Then
                linea += Replace(DataGridView1.Columns(i).Name, Delimitador, "") & IIf(i < DataGridView1.Columns.Count - 1, Delimitador, "")
            End If
        Next
        sw.WriteLine(linea)

        For i = 0 To DataGridView1.Rows.Count - 1
            ' The first cell's value serves as the row's selection flag, and rows where it is
            ' False are skipped.
            If DataGridView1.Rows(i).Cells(0).Value Then
                linea = ""
                For j = 0 To DataGridView1.Columns.Count - 1
                    If DataGridView1.Columns(j).Visible Then
                        ' Null or DBNull cells are written as "NA" so the column still gets a
                        ' field.
                        If IsDBNull(DataGridView1.Rows(i).Cells(j).Value) Or IsNothing(DataGridView1.Rows(i).Cells(j).Value) Then
                            linea += Replace("NA", Delimitador, "") & IIf(j < DataGridView1.Columns.Count - 1, Delimitador, "")
                        Else
                            CurValue = DataGridView1.Rows(i).Cells(j).Value.ToString()
                            ' Line breaks are removed so each record stays on one line. For
                            ' example, a value of "a;b" followed by CR LF and "c" is written as
                            ' "abc".
                            CurValue = CurValue.Replace(vbCr, "").Replace(vbLf, "")
                            linea += Replace(CurValue, Delimitador, "") & IIf(j < DataGridView1.Columns.Count - 1, Delimitador, "")
                        End If
                    End If
                Next
                sw.WriteLine(linea)
            End If
        Next

        ' Closing the writer flushes the file before the message appears and the folder is opened
        ' for the user.
        sw.Close()
        MsgBox("Se exporto correctamente")
        System.Diagnostics.Process.Start("C:\MerchantExport")
    End Sub

    ''' <summary>
    ''' Runs as cells are painted, so the colours follow the current row values each time the grid
    ''' redraws; the header row, which has an index below zero, is skipped.
    ''' </summary>
    Private Sub DataGridView1_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting
        Dim MEDIATION_STATUS As String
        If e.RowIndex < 0 Then Exit Sub

        ' Each colouring block runs only when its source column exists in the current data.
        If DataGridView1.Columns("mediation_status") Is Nothing Then
        Else

            MEDIATION_STATUS = Convert.ToString(DataGridView1.Rows(e.RowIndex).Cells("mediation_status").Value)

            ' An open claim or dispute marks the order id red, a closed one marks it yellow, and a
            ' return in either state marks it blue. Any other status leaves the cell's colour as
            ' it is.
            If MEDIATION_STATUS = "claim_opened" Or MEDIATION_STATUS = "dispute_opened" Then
                DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.IndianRed
            ElseIf MEDIATION_STATUS = "claim_closed" Or MEDIATION_STATUS = "dispute_closed" Then
                DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.LightYellow
            ElseIf MEDIATION_STATUS = "return_opened" Or MEDIATION_STATUS = "return_closed" Then
                DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.LightSkyBlue
            End If
        End If


        If DataGridView1.Columns("is_kit") Is Nothing Then
        Else
            If IsDBNull(DataGridView1.Rows(e.RowIndex).Cells("is_kit").Value) Then
            Else
                ' A DBNull flag leaves the colours unchanged. A value of 1 shades the SKU and
                ' product name beige, and any other number resets them to white, so a row that
                ' stops being a kit loses the shading.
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

    End Sub

    ''' <summary>
    ''' The clicked column's index alone decides what opens: 2 opens the sale-order detail, while 46
    ''' and 47 open the document list with different types, and other columns do nothing. Values are
    ''' read from CurrentRow, not from the clicked row index.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        Dim SO_ID As Integer
        If e.ColumnIndex = 2 Then

            SO_ID = DataGridView1.CurrentRow.Cells("sale_order_id").Value
            SaleOrderDetailForm.SaleOrderDetailIdLBL.Text = DataGridView1.CurrentRow.Cells("sale_order_detail_id").Value
            SaleOrderDetailForm.CustomerIdLBL.Text = DataGridView1.CurrentRow.Cells("customer_id").Value
            SaleOrderDetailForm.ProductNameTxt.Text = DataGridView1.CurrentRow.Cells("product_name").Value
            SaleOrderDetailForm.SaleOrderStatusIdTxt.Text = DataGridView1.CurrentRow.Cells("sale_order_status_id").Value
            SaleOrderDetailForm.SaleOrderStatusNameTxt.Text = DataGridView1.CurrentRow.Cells("status_name").Value
            ' Nullable columns get a fallback before assignment: "NA" for payment, 0 for shipping
            ' id and cost, and empty text for reference, carrier, tracking and shipping status.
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
            If IsDBNull(DataGridView1.CurrentRow.Cells("cost_tax_exc").Value) Then
                SaleOrderDetailForm.CostTaxExcTxt.Text = 0
            Else
                SaleOrderDetailForm.CostTaxExcTxt.Text = DataGridView1.CurrentRow.Cells("cost_tax_exc").Value
            End If
            ' The tax-inclusive cost is shown as "0" whatever the row holds.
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

            ' Tabs are removed from the detail form rather than hidden. The kit tab stays only
            ' when is_kit is non-null and non-zero, and isKitLBL is set to match.
            If IsDBNull(DataGridView1.CurrentRow.Cells("is_kit").Value) Then
                SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage2")
                SaleOrderDetailForm.isKitLBL.Text = 0
            Else
                If DataGridView1.CurrentRow.Cells("is_kit").Value = 0 Then
                    SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage2")
                    SaleOrderDetailForm.isKitLBL.Text = 0
                Else
                    SaleOrderDetailForm.isKitLBL.Text = 1
                End If
            End If


            If IsDBNull(DataGridView1.CurrentRow.Cells("count_items").Value) Then
                SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage3")
                SaleOrderDetailForm.isCartLBL.Text = 0
            Else
                ' The cart tab needs more than one item. A count_items of 3 keeps it and sets
                ' isCartLBL to 1, while 1, 0 or DBNull remove it and set 0.
                If DataGridView1.CurrentRow.Cells("count_items").Value <= 1 Then
                    SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage3")
                    SaleOrderDetailForm.isCartLBL.Text = 0
                Else
                    SaleOrderDetailForm.isCartLBL.Text = 1
                End If
            End If

            If IsDBNull(DataGridView1.CurrentRow.Cells("mediation_status").Value) Or IsNothing(DataGridView1.CurrentRow.Cells("mediation_status").Value) Then
                SaleOrderDetailForm.MediationStatusTxt.Text = "0"
            Else
                SaleOrderDetailForm.MediationStatusTxt.Text = DataGridView1.CurrentRow.Cells("mediation_status").Value
            End If


            ' The order id is written last, then the form is shown modally and this handler waits
            ' until it closes.
            SaleOrderDetailForm.SaleOrderIdTxt.Text = SO_ID
            SaleOrderDetailForm.ShowDialog()
        ElseIf e.ColumnIndex = 46 Then

            ' Column 46 lists documents of type Factura; column 47 below does the same with type
            ' Notas.
            Dim Tp As BitacoraVentas_ListaFacturas.Tipo = BitacoraVentas_ListaFacturas.Tipo.Factura

            Dim SoId As String = DataGridView1.CurrentRow.Cells("sale_order_id").Value
            Dim cid As String = DataGridView1.CurrentRow.Cells("customer_id").Value

            ' The order id, customer id and type are assigned before ShowDialog so the dialog
            ' holds them when it opens.
            BitacoraVentas_ListaFacturas.sale_order_id = SoId
            BitacoraVentas_ListaFacturas.customer_id = cid
            BitacoraVentas_ListaFacturas._Tipo = Tp
            BitacoraVentas_ListaFacturas.ShowDialog()

        ElseIf e.ColumnIndex = 47 Then


            Dim Tp As BitacoraVentas_ListaFacturas.Tipo = BitacoraVentas_ListaFacturas.Tipo.Notas

            Dim SoId As String = DataGridView1.CurrentRow.Cells("sale_order_id").Value
            Dim cid As String = DataGridView1.CurrentRow.Cells("customer_id").Value

            BitacoraVentas_ListaFacturas.sale_order_id = SoId
            BitacoraVentas_ListaFacturas.customer_id = cid
            BitacoraVentas_ListaFacturas._Tipo = Tp
            BitacoraVentas_ListaFacturas.ShowDialog()

        End If

    End Sub

End Class
