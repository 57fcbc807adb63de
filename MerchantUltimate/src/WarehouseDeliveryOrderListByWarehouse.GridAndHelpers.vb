' Serves a warehouse delivery order grid: it colors cells from each row's data, opens detail forms
' on double-click, writes the checked rows to a semicolon-separated text file, and offers helpers
' for alerts, order-number parsing and shipping labels. DataGridView1 is the shared state, and
' every handler reads its cells by column name, so those names must match the loaded data. The
' search runs through _SearchWarehouseDeliveryOrderList, from either the Enter key in SearchTxt or
' Button3. The select and unselect links set the "chk" column, and the export writes only rows
' whose first cell is true. ContMultiguia chooses between merging several tracking labels and
' fetching a single one, and logs a failed merge to the log form.
Imports System
Imports System.Drawing
Imports System.Linq
Imports System.Windows.Forms
Imports MySqlConnector
Imports System.IO
Imports Newtonsoft.Json
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports Telerik.WinControls.UI
Imports RestSharp
Imports BinaryKits.Zpl
Imports BinaryKits.Zpl.Viewer
Imports Telerik.WinControls.UI.Export
Imports System.Net.Mail
Imports Telerik.WinControls
Imports HtmlAgilityPack
Imports Telerik.WinControls.Export

Partial Public Class WarehouseDeliveryOrderListByWarehouse
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Runs each time a cell is formatted, but does work only when the cell in column 1 formats. It
    ''' then restyles other cells of the same row, so the whole row is recolored once per format
    ''' pass of that column. Header rows (RowIndex -1) are skipped.
    ''' </summary>
    Private Sub DataGridView1_CellFormatting(sender As Object, e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting
        If e.RowIndex >= 0 Then

            If e.ColumnIndex = 1 Then
                Dim status As String

                ' When the mediation_status column is absent, the sale_order_id color is left
                ' untouched. A DBNull status becomes "" through ToString and falls through to
                ' white.
                If DataGridView1.Columns.Item("mediation_status") Is Nothing Then
                Else
                    status = DataGridView1.Rows.Item(e.RowIndex).Cells("mediation_status").Value.ToString()
                    If status = "claim_opened" Or status = "dispute_opened" Then
                        DataGridView1.Rows.Item(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.IndianRed
                    ElseIf status = "claim_closed" Or status = "dispute_closed" Then
                        DataGridView1.Rows.Item(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.LightYellow
                    ElseIf status = "return_opened" Or status = "return_closed" Then
                        DataGridView1.Rows.Item(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.LightSkyBlue
                    Else
                        DataGridView1.Rows.Item(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.White
                    End If
                End If

                ' flag_package_quantity equal to "1" marks the quantity cell blue-violet; DBNull
                ' or any other value resets it to white.
                If IsDBNull(DataGridView1.Rows.Item(e.RowIndex).Cells("flag_package_quantity").Value) Then
                    DataGridView1.Rows.Item(e.RowIndex).Cells("quantity").Style.BackColor = Color.White
                Else
                    If DataGridView1.Rows.Item(e.RowIndex).Cells("flag_package_quantity").Value = "1" Then
                        DataGridView1.Rows.Item(e.RowIndex).Cells("quantity").Style.BackColor = Color.BlueViolet
                    Else
                        DataGridView1.Rows.Item(e.RowIndex).Cells("quantity").Style.BackColor = Color.White
                    End If
                End If

                'coloreando las guias que son kit
                Dim is_kit As Integer
                ' Kit rows get a beige sku and product name. Without the column, or with DBNull,
                ' the previous style is kept, not reset.
                If DataGridView1.Columns.Item("is_kit") Is Nothing Then
                Else
                    If IsDBNull(DataGridView1.Rows.Item(e.RowIndex).Cells("is_kit").Value) Then
                    Else
                        is_kit = DataGridView1.Rows.Item(e.RowIndex).Cells("is_kit").Value
                        If is_kit = 1 Then
                            DataGridView1.Rows.Item(e.RowIndex).Cells("seller_sku").Style.BackColor = Color.Beige
                            DataGridView1.Rows.Item(e.RowIndex).Cells("product_name").Style.BackColor = Color.Beige
                        Else
                            DataGridView1.Rows.Item(e.RowIndex).Cells("seller_sku").Style.BackColor = Color.White
                            DataGridView1.Rows.Item(e.RowIndex).Cells("product_name").Style.BackColor = Color.White
                        End If
                    End If
                End If

                ' Only customer_id 27, 87 or 86 can get an orange-red count_items cell. For
                ' example, customer 87 with count_items 3 turns orange-red, while customer 27 with
                ' count_items 1 or any other customer stays white.
                If (DataGridView1.Rows.Item(e.RowIndex).Cells("customer_id").Value = "27" Or DataGridView1.Rows.Item(e.RowIndex).Cells("customer_id").Value = "87" Or DataGridView1.Rows.Item(e.RowIndex).Cells("customer_id").Value = "86") Then
                    ' AndAlso stops at a DBNull count_items, so the numeric comparison only runs
                    ' on a real value.
                    If Not IsDBNull(DataGridView1.Rows.Item(e.RowIndex).Cells("count_items").Value) AndAlso DataGridView1.Rows.Item(e.RowIndex).Cells("count_items").Value > 1 Then
                        DataGridView1.Rows.Item(e.RowIndex).Cells("count_items").Style.BackColor = Color.OrangeRed
                    Else
                        DataGridView1.Rows.Item(e.RowIndex).Cells("count_items").Style.BackColor = Color.White
                    End If
                Else
                    DataGridView1.Rows.Item(e.RowIndex).Cells("count_items").Style.BackColor = Color.White
                End If

                ' A non-null warranty_tracking_number turns the sale_order_id text red,
                ' independent of the background set above from mediation_status.
                If IsDBNull(DataGridView1.Rows.Item(e.RowIndex).Cells("warranty_tracking_number").Value) Then
                    DataGridView1.Rows.Item(e.RowIndex).Cells("sale_order_id").Style.ForeColor = Color.Black
                Else
                    DataGridView1.Rows.Item(e.RowIndex).Cells("sale_order_id").Style.ForeColor = Color.Red
                End If

            End If
        End If
    End Sub
    ''' <summary>
    ''' Inserts one sale_order_alert row with alert flag 1, the fixed reason "Validar empaque", the
    ''' database server's NOW() as date and the user id shown in MDIParent1. Nothing is returned, so
    ''' callers get the Integer default 0 whatever the insert does.
    ''' </summary>
    Function RegistrarAlerta(saleOrderId, tracking_number) As Integer
        Dim n_sale_order_id As Object = saleOrderId
        Dim strsql As MySqlCommand = New MySqlConnector.MySqlCommand
        Dim alert As String
        alert = "Validar empaque"
        strsql.CommandText = "Insert Into sale_order_alert (sale_order_id, alert,alert_reason,date_created,user_id, tracking_number) " _
                                    & "VALUES (@sale_order_id, 1, @alert_reason, NOW(), @user_id, @tracking_number)"
        ' The untyped arguments are passed as strings; Convert.ToString turns Nothing into an
        ' empty string.
        strsql.Parameters.AddWithValue("@sale_order_id", Convert.ToString(n_sale_order_id))
        strsql.Parameters.AddWithValue("@alert_reason", alert)
        strsql.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
        strsql.Parameters.AddWithValue("@tracking_number", Convert.ToString(tracking_number))

        _InsertUpdateData(strsql)
    End Function
    ''' <summary>
    ''' Returns the text after the first "A-" in the trimmed value, converted to Integer. For
    ''' "ML-A-12", t is 3, the tail starts at 5 with length 7 - 5 = 2, giving "12" and so 12.
    ''' </summary>
    Function ObtienePosicionCanal(OrdenCanal As Object) As Integer
        Dim s As String = 0
        Dim t As Integer
        Dim codigoCanal As String
        Dim longitudCodigoCanal As Integer
        Dim RefNumeroOrden As String
        Try

            codigoCanal = OrdenCanal.ToString.Trim
            RefNumeroOrden = "A-"
            t = codigoCanal.IndexOf(RefNumeroOrden)

            ' The marker must sit after index 0: a value that starts with "A-" or lacks it yields
            ' 0. A non-numeric tail fails the Integer conversion on Return, which is still inside
            ' the Try and so also yields 0, as does a Nothing argument.
            If t > 0 Then
                longitudCodigoCanal = codigoCanal.Length - (t + 2)
                s = codigoCanal.Substring(t + 2, longitudCodigoCanal)
            Else
                s = 0
            End If
            Return s
        Catch ex As Exception
            Return 0
        End Try

    End Function
    ''' <summary>
    ''' Reads the number that precedes " of " in the field data following the last occurrence of the
    ''' marker below. For "...^FD2 of 3^FS" this returns 2.
    ''' </summary>
    Function ObtienePosicionZPL(ZPL As Object) As Integer
        Dim s As String
        Dim t As Integer
        Dim codigoCanal As String
        Dim RefNumeroOrden As String
        Dim o As Integer
        Dim de As String

        Try
            codigoCanal = ZPL.ToString.Trim

            RefNumeroOrden = "^FO136,879^A0N,27,36^FWN^FH^FD"
            de = " of "
            t = codigoCanal.LastIndexOf(RefNumeroOrden)
            o = codigoCanal.IndexOf(de)

            If t > 0 Then
                ' 30 is the marker's length, so t + 30 is the first character of the field data.
                ' The end comes from the first " of " anywhere in the text, so if it comes before
                ' the marker or is missing, the length goes negative, Substring throws, and the
                ' result is 0.
                s = codigoCanal.Substring(t + 30, o - (t + 30))
            Else
                s = 0
            End If

            Return s
        Catch ex As Exception
            Return 0
        End Try

    End Function
    ''' <summary>
    ''' Writes every checked grid row to a timestamped text file under C:\MerchantExport, creating
    ''' the folder if needed.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim CurrentDate As DateTime = DateTime.Now
        Dim Path As String = "C:\MerchantExport"
        If Not IO.Directory.Exists(Path) Then
            IO.Directory.CreateDirectory(Path)
        End If

        Dim file As System.IO.StreamWriter
        ' The name joins the date and time down to the second, padded, e.g. 4 March 2024 at
        ' 10:05:09 gives picking_20240304100509.txt. CreateText overwrites any file already under
        ' that name.
        file = System.IO.File.CreateText(Path & "\picking_" & CurrentDate.ToString("yyyyMMddHHmmss") & ".txt")

        Dim delimitador As String
        delimitador = ";"

        Dim numcols As Integer = DataGridView1.Columns.Count - 1
        Dim Dato As String
        Dim cabecera As String = ""
        Dim AddCabecera As Boolean = True

        ' The header joins all column names, semicolons removed, with no trailing delimiter, so it
        ' has the same field count as each data line.
        If (AddCabecera) Then
            For i As Integer = 0 To numcols
                cabecera = cabecera & Replace(DataGridView1.Columns(i).Name, delimitador, "") & IIf(i < numcols, delimitador, "")
            Next
            file.WriteLine(cabecera)
        End If

        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            ' The first cell's value is used as a Boolean; only rows where it is true are written.
            If DataGridView1.Rows.Item(i).Cells(0).Value Then
                cabecera = ""
                For j As Integer = 0 To numcols
                    ' DBNull or Nothing cells are written as "NA", keeping every line at the full
                    ' column count.
                    If IsDBNull(DataGridView1.Rows(i).Cells(j).Value) Or IsNothing(DataGridView1.Rows(i).Cells(j).Value) Then
                        cabecera = cabecera & Replace("NA", delimitador, "") & IIf(j < numcols, delimitador, "")
                    Else

                        ' Carriage returns, line feeds and semicolons are stripped so a value can
                        ' neither break the record across lines nor add a field. For example,
                        ' "Calle 5; depto 2" followed by CR LF becomes "Calle 5 depto 2".
                        Dato = DataGridView1.Rows(i).Cells(j).Value.ToString()
                        Dato = Dato.Replace(vbCr, "")
                        Dato = Dato.Replace(vbLf, "")
                        cabecera = cabecera & Replace(Dato, delimitador, "") & IIf(j < numcols, delimitador, "")


                    End If
                Next
                file.WriteLine(cabecera)

            End If
        Next
        ' Closing flushes the writer before the message box and before the folder is opened in the
        ' shell.
        file.Close()
        MsgBox("Se exporto correctamente")
        Process.Start("C:\MerchantExport")

    End Sub
    ''' <summary>
    ''' The clicked column decides the form: column 2 opens the sale order detail, columns 11 and 12
    ''' open stock locations, and column 6 opens the product form. Values come from CurrentRow, not
    ''' e.RowIndex.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick

        If e.ColumnIndex = 2 Then
            Dim sale_order_id As Integer = DataGridView1.CurrentRow.Cells("sale_order_id").Value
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
                ' A missing shipping id number is shown as 0, a missing recipient as "NA", and the
                ' optional text fields below as empty.
                SaleOrderDetailForm.ShippingIdNumberTxt.Text = 0
            Else
                SaleOrderDetailForm.ShippingIdNumberTxt.Text = DataGridView1.CurrentRow.Cells("shipping_id_number").Value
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

            ' TabPage2 is removed when is_kit is DBNull or 0, and isKitLBL records the result as 0
            ' or 1 for the detail form.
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

            ' TabPage3 is removed unless count_items is above 1. For example, 2 keeps the tab and
            ' sets isCartLBL to 1, while 1 or DBNull removes it and sets 0.
            If IsDBNull(DataGridView1.CurrentRow.Cells("count_items").Value) Then
                SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage3")
                SaleOrderDetailForm.isCartLBL.Text = 0
            Else
                If DataGridView1.CurrentRow.Cells("count_items").Value <= 1 Then
                    SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage3")
                    SaleOrderDetailForm.isCartLBL.Text = 0
                Else
                    SaleOrderDetailForm.isCartLBL.Text = 1
                End If
            End If

            ' Only the presence of a mediation status is passed on, as "1" or "0", not the status
            ' itself.
            If IsDBNull(DataGridView1.CurrentRow.Cells("mediation_status").Value) Then
                SaleOrderDetailForm.MediationStatusTxt.Text = "0"
            Else
                SaleOrderDetailForm.MediationStatusTxt.Text = "1"
            End If

            ' The sale order id is set last, just before the form opens modally, so every other
            ' field is already filled.
            SaleOrderDetailForm.SaleOrderIdTxt.Text = sale_order_id
            SaleOrderDetailForm.ShowDialog()

        ElseIf e.ColumnIndex = 11 Or e.ColumnIndex = 12 Then
            ' The product id goes into a field of the stock location form before it opens modally.
            Dim product_id As String = DataGridView1.CurrentRow.Cells("product_id").Value
            WarehouseInventoryListStockLocation.product_id = product_id
            WarehouseInventoryListStockLocation.ShowDialog()
        ElseIf e.ColumnIndex = 6 Then
            Dim product_id As String = DataGridView1.CurrentRow.Cells("product_id").Value
            ProductFormfrm.TXTProductID.Text = product_id
            ProductFormfrm.ShowDialog()
        End If
    End Sub

    Private Sub SearchTxt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles SearchTxt.KeyPress
        ' Enter in the search box runs the same search as Button3.
        If e.KeyChar = Convert.ToChar(ChrW(Keys.Return)) Then
            _SearchWarehouseDeliveryOrderList()
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        _SearchWarehouseDeliveryOrderList()
    End Sub



    Private Sub ActionMerchantCB_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ActionMerchantCB.SelectedIndexChanged
    End Sub

    Private Sub LinkSelectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked
        ' Sets the chk cell of every row, which is the selection the export and batch actions
        ' read.
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows.Item(i).Cells("chk").Value = True
        Next
    End Sub


    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub LinkUnselectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows.Item(i).Cells("chk").Value = False
        Next
    End Sub


    ''' <summary>
    ''' Returns a string for a sale order's label. When cont is above 1, it merges several tracking
    ''' labels, with the "CODIGO ENVIO" carrier using its own merge routine and other carriers using
    ''' _mergeTrackingLabelBase4. Otherwise it fetches a single label.
    ''' </summary>
    Friend Function ContMultiguia(cont As Integer, sale_order_id As String, carrier_name As String) As String
        Dim FilePDF As String

        If cont > 1 Then

            If carrier_name = "CODIGO ENVIO" Then
                FilePDF = ModelWarehouse._mergeTrackingLabelBaseMultis(sale_order_id, cont, 1, carrier_name)
            Else
                FilePDF = ModelWarehouse._mergeTrackingLabelBase4(sale_order_id, cont, 1, carrier_name)
            End If


            ' The merge routines report failure as "0". That value is still returned, so callers
            ' must test for it themselves.
            If FilePDF = "0" Then
                ' The log row holds the sale order id, "ERROR" and the message. Show is non-modal,
                ' so the caller keeps running while errors pile up in the log grid.
                Dim row1 = New String() {sale_order_id, "ERROR", "No se pudo unir multiguia, revise que todas las guias esten correctas"}
                WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row1)
                WarehouseDeliveryOrderListLog.Show()

            End If
        Else
            ' For a single label, the fixed arguments 1 and 0 are passed unchanged to
            ' ModelWarehouse.
            FilePDF = ModelWarehouse._getTrackingNumberBase64(sale_order_id, 1, 0)
        End If

        Return FilePDF
    End Function
End Class
