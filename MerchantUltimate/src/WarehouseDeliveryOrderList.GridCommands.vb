' Acts on the rows of DataGridView1 ticked in the "chk" column: it prints tickets and shipping
' labels through the underscore helpers, ticks or clears every row, searches on Enter, opens
' detail dialogs on double click and exports ticked rows to a semicolon-separated text file. Most
' handlers read cells by column name, so the grid must carry columns such as sale_order_id,
' customer_id and seller_sku. The double-click handler and the export also rely on column
' positions. The grid is refreshed by _SearchWarehouseDeliveryOrderList on Enter, and after a
' double click while OrderTypeCB has its fourth entry selected.
Imports System.IO
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Enumerations
Partial Public Class WarehouseDeliveryOrderList
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Calls _getPTK_Laser once for each ticked row, in grid order, with the row's order ids, its
    ''' descriptive cells and the literal "---" as the last argument. There is no Try block here, so
    ''' a cell that cannot convert, such as a DBNull id assigned to Integer, throws out of the
    ''' handler and stops the remaining rows.
    ''' </summary>
    Private Sub PrintPTKBtn_Click(sender As Object, e As EventArgs) Handles PrintPTKBtn.Click
        Dim so_id As Integer
        Dim sd_id As Integer
        For i As Integer = 0 To DataGridView1.Rows.Count - 1 Step +1
            ' The cell value converts implicitly to Boolean. A row whose check box was never
            ' touched holds Nothing, which converts to False and is skipped.
            If DataGridView1.Rows(i).Cells("chk").Value Then
                so_id = DataGridView1.Rows(i).Cells("sale_order_id").Value
                sd_id = DataGridView1.Rows(i).Cells("sale_order_detail_id").Value
                _getPTK_Laser(so_id, sd_id, DataGridView1.Rows(i).Cells("customer_id").Value, DataGridView1.Rows(i).Cells("reference_order_number").Value, DataGridView1.Rows(i).Cells("seller_sku").Value, DataGridView1.Rows(i).Cells("product_name").Value, DataGridView1.Rows(i).Cells("supplier_name").Value, DataGridView1.Rows(i).Cells("date_add").Value, DataGridView1.Rows(i).Cells("quantity").Value, DataGridView1.Rows(i).Cells("carrier_name").Value, DataGridView1.Rows(i).Cells("tracking_number").Value, DataGridView1.Rows(i).Cells("shipping_recipient").Value, "---")
            End If
        Next
    End Sub

    ''' <summary>
    ''' For each ticked row, customer_id chooses which label download helper runs, and for most
    ''' channels a successful download is followed by _printLabel_Laser. The Try wraps the whole
    ''' loop, so the first exception ends it. Rows handled before the failure have already been
    ''' downloaded and printed.
    ''' </summary>
    Private Sub BtnPrintLabel_Click(sender As Object, e As EventArgs) Handles BtnPrintLabel.Click
        Try
            Dim so_id As Integer
            Dim sd_id As Integer
            Dim shipping_id_number As String
            Dim reference_order_number As String
            Dim carrier_name As String
            Dim product_id As Integer
            Dim seller_sku As String
            Dim quantity As Integer

            For Each row As DataGridViewRow In DataGridView1.Rows
                If row.Cells("chk").Value Then
                    so_id = row.Cells("sale_order_id").Value
                    sd_id = row.Cells("sale_order_detail_id").Value

                    ' A DBNull shipping id becomes the string "0", because the Integer 0 is
                    ' converted when it is assigned to a String.
                    If IsDBNull(row.Cells("shipping_id_number").Value) Then
                        shipping_id_number = 0
                    Else
                        shipping_id_number = row.Cells("shipping_id_number").Value
                    End If

                    reference_order_number = row.Cells("reference_order_number").Value
                    product_id = row.Cells("product_id").Value
                    seller_sku = row.Cells("seller_sku").Value
                    quantity = row.Cells("quantity").Value

                    ' Ids 27, 86 and 87 take the ML path, 23 the LN path, 81 the base64 WM path
                    ' and 80 and 103 the CS path. Only the WM path has no print call in this
                    ' handler. Any other customer id does nothing except the pause below.
                    Select Case row.Cells("customer_id").Value
                        Case 27, 87, 86
                            carrier_name = row.Cells("carrier_name").Value

                            If _download_MLLabel_BETA(so_id, shipping_id_number, row.Cells("product_id").Value, row.Cells("seller_sku").Value, row.Cells("quantity").Value, "--NA--") Then
                                ' InStr returns a 1-based position, or 0 when the text is absent.
                                ' For example, "FedEx Ground" gives 1, so it prints with "2-2" and
                                ' True. A carrier containing neither FedEx spelling nor "UPS"
                                ' prints with "2-3" and False.
                                If InStr(1, carrier_name, "Fedex") > 0 Or InStr(1, carrier_name, "FedEx") > 0 Then
                                    _printLabel_Laser(so_id, 1, "2-2", True)
                                ElseIf InStr(1, carrier_name, "UPS") > 0 Or InStr(1, carrier_name, "UPS") > 0 Then
                                    _printLabel_Laser(so_id, 1, "2-2", True)
                                Else
                                    _printLabel_Laser(so_id, 1, "2-3", False)
                                End If
                            End If
                        Case 23
                            If _download_LNLabel_BETA(so_id, shipping_id_number, reference_order_number, row.Cells("product_id").Value, row.Cells("seller_sku").Value, row.Cells("quantity").Value) Then
                                _printLabel_Laser(so_id, 2, "1-1", False)
                            End If
                        Case 81
                            _downloadB64_WMLabel_BETA(so_id, reference_order_number, product_id, seller_sku, quantity)
                        Case 80, 103
                            ' Concatenating "" turns a DBNull carrier into an empty string, so the
                            ' String assignment does not fail for rows with no carrier.
                            carrier_name = row.Cells("carrier_name").Value & ""
                            If _download_CSLabel(so_id, reference_order_number, row.Cells("product_id").Value, row.Cells("seller_sku").Value, row.Cells("quantity").Value, "---", row.Cells("customer_id").Value, carrier_name) Then
                                _printLabel_Laser(so_id, 2, "1-1", False)
                            End If
                    End Select

                    ' Pauses one second after every ticked row, including rows whose customer id
                    ' matched no case. The pause blocks the form's thread, so ten ticked rows add
                    ' at least ten seconds.
                    System.Threading.Thread.Sleep(1000)
                End If
            Next
        Catch ex As Exception
            ' The stack trace is shown together with the message, so the failing helper can be
            ' read off the dialog.
            RadMessageBox.Show(ex.Message & Environment.NewLine & ex.StackTrace, "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
        End Try
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)
        ' Opens the shipment monitor as a modal dialog, so this form waits until it closes.
        Warehouse_Outs_ShipmentMonitor.ShowDialog()
    End Sub

    Private Sub LinkSelectAll_LinkClicked_1(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked
        ' Sets the box on every row in the grid, so the next print or export acts on all of them.
        For i As Integer = 0 To DataGridView1.Rows.Count - 1 Step +1
            DataGridView1.Rows(i).Cells("chk").Value = True
        Next
    End Sub

    Private Sub LinkUnselectAll_LinkClicked_1(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked
        For i As Integer = 0 To DataGridView1.Rows.Count - 1 Step +1
            DataGridView1.Rows(i).Cells("chk").Value = False
        Next
    End Sub

    ''' <summary>
    ''' Only Enter runs the search. e.Handled is not set, so every key, Enter included, still
    ''' reaches the text box.
    ''' </summary>
    Private Sub SearchTxt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles SearchTxt.KeyPress
        Dim keyChar As Char = e.KeyChar

        ' Keys.Enter has the value 13, so this is the carriage-return character that the Enter key
        ' produces in KeyPress.
        Dim enter As Char = Convert.ToChar(Keys.Enter)
        If keyChar = enter Then
            _SearchWarehouseDeliveryOrderList()
        End If
    End Sub

    ''' <summary>
    ''' Header clicks arrive with RowIndex -1 and are ignored. The dialog is chosen by column
    ''' position: 2 opens the sale order detail form, 6 the product form, 11 to 15 the stock
    ''' locations and 24 the tracking view. Values are read from CurrentRow rather than e.RowIndex,
    ''' and reordering the grid's columns changes which dialog a column opens.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.RowIndex < 0 Then
            Return
        End If
        If e.ColumnIndex = 2 Then
            Dim id_order As Integer = DataGridView1.CurrentRow.Cells("sale_order_id").Value
            SaleOrderDetailForm.SaleOrderDetailIdLBL.Text = DataGridView1.CurrentRow.Cells("sale_order_detail_id").Value
            SaleOrderDetailForm.CustomerIdLBL.Text = DataGridView1.CurrentRow.Cells("customer_id").Value
            SaleOrderDetailForm.ProductNameTxt.Text = DataGridView1.CurrentRow.Cells("product_name").Value
            SaleOrderDetailForm.SaleOrderStatusIdTxt.Text = DataGridView1.CurrentRow.Cells("sale_order_status_id").Value
            SaleOrderDetailForm.SaleOrderStatusNameTxt.Text = DataGridView1.CurrentRow.Cells("status_name").Value
            If IsDBNull(DataGridView1.CurrentRow.Cells("shipping_recipient").Value) Then
                SaleOrderDetailForm.PaymentNameTxt.Text = "NA"
            Else
                SaleOrderDetailForm.PaymentNameTxt.Text = DataGridView1.CurrentRow.Cells("shipping_recipient").Value
            End If
            If IsDBNull(DataGridView1.CurrentRow.Cells("shipping_id_number").Value) Then
                SaleOrderDetailForm.ShippingIdNumberTxt.Text = 0
            Else
                SaleOrderDetailForm.ShippingIdNumberTxt.Text = DataGridView1.CurrentRow.Cells("shipping_id_number").Value
            End If
            If IsDBNull(DataGridView1.CurrentRow.Cells("shipping_type").Value) Then
                SaleOrderDetailForm.LBLShippingType.Text = 0
                ' Visible takes a Boolean, so 0 converts to False here and 1 to True below.
                SaleOrderDetailForm.LBLShippingTypeAlert.Visible = 0
                SaleOrderDetailForm.BtnShippmentList.Enabled = True
                SaleOrderDetailForm.Button10.Enabled = True
            Else

                ' Only the exact texts "estandar" and "standard" set the type to 1, show the alert
                ' and disable BtnShippmentList and Button10. Any other text, like DBNull above,
                ' leaves them enabled with type 0.
                If DataGridView1.CurrentRow.Cells("shipping_type").Value = "estandar" Or DataGridView1.CurrentRow.Cells("shipping_type").Value = "standard" Then
                    SaleOrderDetailForm.LBLShippingType.Text = 1
                    SaleOrderDetailForm.LBLShippingTypeAlert.Visible = 1
                    SaleOrderDetailForm.BtnShippmentList.Enabled = False
                    SaleOrderDetailForm.Button10.Enabled = False
                Else
                    SaleOrderDetailForm.LBLShippingType.Text = 0
                    SaleOrderDetailForm.LBLShippingTypeAlert.Visible = 0
                    SaleOrderDetailForm.BtnShippmentList.Enabled = True
                    SaleOrderDetailForm.Button10.Enabled = True
                End If
            End If
            SaleOrderDetailForm.SODateAddTxt.Text = DataGridView1.CurrentRow.Cells("date_add").Value.ToString
            SaleOrderDetailForm.ProductIdTXT.Text = DataGridView1.CurrentRow.Cells("product_id").Value
            SaleOrderDetailForm.SellerSkuTxt.Text = DataGridView1.CurrentRow.Cells("seller_sku").Value
            SaleOrderDetailForm.SupplierNameTxt.Text = DataGridView1.CurrentRow.Cells("supplier_name").Value
            SaleOrderDetailForm.QuantityTxt.Text = DataGridView1.CurrentRow.Cells("quantity").Value
            SaleOrderDetailForm.SupplierIdTxt.Text = DataGridView1.CurrentRow.Cells("supplier_id").Value
            SaleOrderDetailForm.CostTaxExcTxt.Text = 0
            SaleOrderDetailForm.CostTaxIncTxt.Text = 0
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

            If IsDBNull(DataGridView1.CurrentRow.Cells("shipping_status").Value) Then
                SaleOrderDetailForm.ShippingStatus.Text = ""
            Else
                SaleOrderDetailForm.ShippingStatus.Text = DataGridView1.CurrentRow.Cells("shipping_status").Value
            End If

            If IsDBNull(DataGridView1.CurrentRow.Cells("is_kit").Value) Then
                ' A kit tab is shown only when is_kit is present and not 0. Otherwise TabPage2 is
                ' removed from the form's default instance.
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

                ' TabPage3 is kept only for more than one item. For example, count_items 1 removes
                ' it and sets isCartLBL to 0, while 3 keeps it and sets 1.
                If DataGridView1.CurrentRow.Cells("count_items").Value <= 1 Then
                    SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage3")
                    SaleOrderDetailForm.isCartLBL.Text = 0
                Else
                    SaleOrderDetailForm.isCartLBL.Text = 1
                End If
            End If

            ' Any non-null mediation_status, whatever its content, is reduced to "1".
            If IsDBNull(DataGridView1.CurrentRow.Cells("mediation_status").Value) Then
                SaleOrderDetailForm.MediationStatusTxt.Text = "0"
            Else
                SaleOrderDetailForm.MediationStatusTxt.Text = "1"
            End If
            SaleOrderDetailForm.SaleOrderIdTxt.Text = id_order

            SaleOrderDetailForm.ShowDialog()

        ElseIf e.ColumnIndex = 11 Or e.ColumnIndex = 12 Or e.ColumnIndex = 13 Or e.ColumnIndex = 14 Or e.ColumnIndex = 15 Then

            Dim product_id As String = DataGridView1.CurrentRow.Cells("product_id").Value
            WarehouseInventoryListStockLocation.product_id = product_id
            WarehouseInventoryListStockLocation.ShowDialog()

        ElseIf e.ColumnIndex = 6 Then
            Dim product_id As String = DataGridView1.CurrentRow.Cells("product_id").Value
            ProductFormfrm.TXTProductID.Text = product_id
            ProductFormfrm.ShowDialog()
        ElseIf e.ColumnIndex = 24 Then
            Dim tracking_number As String = DataGridView1.CurrentRow.Cells("tracking_number").Value
            ShippmentTracking.tracking_number = tracking_number
            ShippmentTracking.ShowDialog()
        End If

        ' Disposing the default instance means the next use of SaleOrderDetailForm gets a new
        ' form. Tab pages removed above are therefore back on the next open. This runs after every
        ' branch, including clicks on columns that open no dialog.
        SaleOrderDetailForm.Dispose()

        ' The re-search runs after any double click on a data row while the fourth order type is
        ' selected, so the grid reflects changes made in the dialog.
        If OrderTypeCB.SelectedIndex = 3 Then
            _SearchWarehouseDeliveryOrderList()
        End If
    End Sub

    ''' <summary>
    ''' Writes ticked rows to a time-stamped file under C:\MerchantExport and then opens that
    ''' folder. Fields are joined with semicolons, and the final field of each line has no trailing
    ''' divider.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim d As DateTime = DateTime.Now

        '*****Variables
        Dim folderPath As String = "C:\MerchantExport"
        Dim pathString As String
        Dim ColumnHeaderText As String
        Dim ss As String
        Dim s As String
        Dim singleline As Boolean
        Dim divider As String
        Dim i As Integer
        Dim j As Integer
        Dim ColHeadersCount As Integer
        Dim Linetext As String
        Dim cellText As String
        '*****Path
        If (Not System.IO.Directory.Exists(folderPath)) Then
            System.IO.Directory.CreateDirectory(folderPath)
        End If
        ' The date and time down to the second are joined padded, so 5 March 2024 at 10:07:09
        ' gives "picking_20240305100709.txt". File.CreateText overwrites a file that already has
        ' that name.
        pathString = folderPath + "\" + "picking" & "_" & d.ToString("yyyyMMddHHmmss") & ".txt"

        ' File.CreateText writes UTF-8 and creates or overwrites the file at the given path.
        Dim writer As StreamWriter = File.CreateText(pathString)

        '*****Data Divider
        divider = ";"        'can be anything, but using a semi-colon is best practice in csv format.
        '*****Column Headers
        ColHeadersCount = DataGridView1.Columns.Count - 1
        Linetext = ""
        singleline = True
        ' singleline is always True at this point, so the header line is always written.
        If singleline = True Then
            For j = 0 To ColHeadersCount
                ' The header uses each column's Name rather than its HeaderText, with any
                ' semicolons removed so the field count stays the same.
                ColumnHeaderText = Replace(DataGridView1.Columns(j).Name, divider, "")
                Linetext = Linetext + ColumnHeaderText + IIf(j < ColHeadersCount, divider, "")
            Next
            writer.WriteLine(Linetext)
        End If

        '*****Rows and Columns
        For i = 0 To DataGridView1.Rows.Count - 1
            ' Rows are selected by the value of column 0 by position, not by the "chk" name, so
            ' the check-box column must stay first for the export to pick the ticked rows.
            If DataGridView1.Rows(i).Cells(0).Value Then
                Linetext = ""
                For j = 0 To ColHeadersCount
                    If IsDBNull(DataGridView1.Rows(i).Cells(j).Value) Or IsNothing(DataGridView1.Rows(i).Cells(j).Value) Then
                        ' DBNull and Nothing cells are written as "NA". The Replace call leaves
                        ' "NA" unchanged.
                        ss = Replace("NA", divider, "")
                        Linetext = Linetext + ss + IIf(j < ColHeadersCount, divider, "")
                    Else
                        '****Remove special characters
                        cellText = DataGridView1.Rows(i).Cells(j).Value.ToString
                        ' Carriage returns and line feeds are removed so that each grid row stays
                        ' on one line of the file.
                        cellText = cellText.Replace(vbCr, "")
                        cellText = cellText.Replace(vbLf, "")

                        ' Semicolons inside values are dropped so they cannot split a field. For
                        ' example, "A;B" with a line break before "C" becomes "ABC".
                        s = Replace(cellText, divider, "")
                        Linetext = Linetext + s + IIf(j < ColHeadersCount, divider, "")
                    End If
                Next
                writer.WriteLine(Linetext)
            End If
        Next

        '*****Clean up
        writer.Close()

        MsgBox("Se exporto correctamente")

        ' Process.Start with a folder path opens that folder in the Windows shell.
        System.Diagnostics.Process.Start("C:\MerchantExport")
    End Sub
End Class
