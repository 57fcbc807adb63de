' Finds order lines by a typed tracking number, lists them in a grid, and from a double-click
' opens or creates a return or opens the sale order detail. _search guesses a carrier from the
' number's length, trims long numbers, then tries four queries in turn with the same LIKE
' parameter and keeps the first result that has rows. The grid is rebuilt each time with twelve
' fixed columns bound by name to that result. The carrier field written by the last search is read
' later when a return is created from a row, so creation uses the carrier of the latest search.
' CellFormatting colours each order id cell from the hidden mediation_status column.
Imports System.Windows.Forms
Imports MySqlConnector
Imports Telerik.WinControls

Public Class ReturnSearchbyTrackingNumber
    ' The carrier told by the length of the last searched number; a return created from its
    ' results gets it.
    Dim carrier As String

    ''' <summary>
    ''' Enter in the tracking box runs the same search as Button1, so both paths share one code
    ''' path.
    ''' </summary>
    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TrackingNumberTxt.KeyPress
        If e.KeyChar = Convert.ToChar(Keys.Enter) Then
            _search()
        End If
    End Sub

    ''' <summary>
    ''' Tries up to four sources in a fixed order and shows the first that returns rows; if all four
    ''' are empty, the grid stays cleared and a message is shown.
    ''' </summary>
    Private Sub _search()
        Dim mycmd As New MySqlCommand
        Dim ds As DataSet
        Dim num_rows As Integer
        Dim continue_ As Boolean = False
        continue_ = False
        Dim trackingNumber As String = TrackingNumberTxt.Text

        ' The length decides the carrier and, for long scans, the text actually searched. Example:
        ' a 34-character scan keeps indices 22 to 33, its last twelve characters; a 40-character
        ' scan keeps the twelve after the first 22, not its last twelve. A 33-character value
        ' falls to "Otro" and is searched whole.
        If Len(trackingNumber) >= 34 Then
            carrier = "Fedex"
            trackingNumber = trackingNumber.Substring(22, 12)

        ElseIf Len(trackingNumber) = 10 Then
            carrier = "DHL"

        ElseIf Len(trackingNumber) = 22 Then
            carrier = "Estafeta"

        Else
            carrier = "Otro"
        End If

        ' Cleared before querying, so a search with no results leaves an empty grid instead of the
        ' previous one.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing
        ' Wrapped in % so LIKE matches the number anywhere in the column. The parameter is added
        ' once and reused by all four queries, since only CommandText changes between them. An
        ' empty box gives "%%", which matches every non-null tracking number.
        mycmd.Parameters.AddWithValue("@tracking_number", "%" & trackingNumber & "%")
        ' First source: shipping details joined to the sale order view by meli_oid. It is a LEFT
        ' JOIN, so a shipping match with no order still yields a row whose order columns are null.
        ' The subquery takes the newest return by date_created for that reference, or null when
        ' there is none.
        mycmd.CommandText = "SELECT
	                b.sale_order_id,
	                b.reference_order_number,
	                b.product_id,
	                b.seller_sku,
	                b.product_name,
	                b.supplier_name,
	                b.quantity,
	                (
                SELECT
	                `x1`.`id_return` 
                FROM
	                `return` `x1` 
                WHERE
	                ( CONVERT ( `x1`.`reference_order_number` USING utf8 ) = `a`.`meli_oid` ) 
                ORDER BY
	                `x1`.`date_created` DESC 
	                LIMIT 1 
	                ) AS `id_return`,
	                a.tracking_number,
	                b.mediation_status 
                FROM
	                m_melimediations_shipping_details a
	                LEFT JOIN v_getSaleOrderDetailList2 b ON a.meli_oid = b.reference_order_number 
                WHERE
	                a.tracking_number LIKE @tracking_number"
        ' Only the first table of the returned set is read here and in each fallback below.
        ds = ModelMain._GetDataSet(mycmd, "shipping_info")
        num_rows = ds.Tables(0).Rows.Count()

        ' Each later query runs only when the one before it returned zero rows; continue_ ends
        ' true exactly when some query found rows.
        If num_rows <= 0 Then
            continue_ = False

            ' Second source: the sale order view's own tracking_number, with the same
            ' newest-return subquery keyed on its reference number.
            mycmd.CommandText = "SELECT
	                a.sale_order_id,
	                a.reference_order_number,
	                a.product_id,
	                a.seller_sku,
	                a.product_name,
	                a.supplier_name,
	                a.quantity,
	                (
                SELECT
	                `x1`.`id_return` 
                FROM
	                `return` `x1` 
                WHERE
	                ( CONVERT ( `x1`.`reference_order_number` USING utf8 ) = `a`.`reference_order_number` ) 
                ORDER BY
	                `x1`.`date_created` DESC 
	                LIMIT 1 
	                ) AS `id_return`,
	                a.tracking_number,
	                a.mediation_status 
                FROM
	                v_getSaleOrderDetailList2 a 
                WHERE
	                a.tracking_number LIKE @tracking_number"
            ds = ModelMain._GetDataSet(mycmd, "shipping_info")
            num_rows = ds.Tables(0).Rows.Count()
            If num_rows <= 0 Then
                continue_ = False
                ' Third source: shipping_label_info matched by tracking number and joined back to
                ' the order view by sale_order_id.
                mycmd.CommandText = "SELECT
	                    b.sale_order_id,
	                    b.reference_order_number,
	                    b.product_id,
	                    b.seller_sku,
	                    b.product_name,
	                    b.supplier_name,
	                    b.quantity,
	                    (
                    SELECT
	                    `x1`.`id_return` 
                    FROM
	                    `return` `x1` 
                    WHERE
	                    ( CONVERT ( `x1`.`reference_order_number` USING utf8 ) = `b`.`reference_order_number` ) 
                    ORDER BY
	                    `x1`.`date_created` DESC 
	                    LIMIT 1 
	                    ) AS `id_return`,
	                    a.tracking_number,
	                    b.mediation_status 
                    FROM
	                    shipping_label_info AS a
	                    LEFT JOIN v_getSaleOrderDetailList2 AS b ON b.sale_order_id = a.sale_order_id 
                    WHERE
	                    a.tracking_number LIKE @tracking_number"
                ds = ModelMain._GetDataSet(mycmd, "shipping_info")
                num_rows = ds.Tables(0).Rows.Count()
                If num_rows <= 0 Then
                    continue_ = False
                    ' Last source: the return info view already carries id_return.
                    ' mediation_status is selected as an empty string, so these rows get the White
                    ' branch in CellFormatting.
                    mycmd.CommandText = "SELECT
	                                        a.sale_order_id,
	                                        a.reference_order_number,
	                                        a.product_id,
	                                        a.seller_sku,
	                                        a.product_name,
	                                        a.supplier_name,
	                                        a.quantity,
	                                        a.id_return,
	                                        a.tracking_number,
                                            '' AS mediation_status 
                                        FROM
	                                        mu_v_returninfo AS a 
                                        WHERE
	                                        a.tracking_number LIKE @tracking_number"
                    ds = ModelMain._GetDataSet(mycmd, "shipping_info")
                    num_rows = ds.Tables(0).Rows.Count()
                    If num_rows <= 0 Then
                        continue_ = False
                    Else
                        continue_ = True
                    End If
                Else
                    continue_ = True
                End If
            Else
                continue_ = True
            End If
        Else
            continue_ = True
        End If

        If continue_ Then
            ' With auto-generation off, only the twelve columns defined below appear, each bound
            ' through DataPropertyName to the query column of the same name.
            DataGridView1.AutoGenerateColumns = False
            DataGridView1.ColumnCount = 12

            ' Cells are later read by these names, and CellDoubleClick tests column indexes 0 and
            ' 7, so changing names or order here changes what a double-click does.
            DataGridView1.Columns(0).Name = "sale_order_id"
            DataGridView1.Columns(0).HeaderText = "#SOiD"
            DataGridView1.Columns(0).DataPropertyName = "sale_order_id"
            DataGridView1.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(0).ReadOnly = True

            DataGridView1.Columns(1).Name = "reference_order_number"
            DataGridView1.Columns(1).HeaderText = "PedidoCanal"
            DataGridView1.Columns(1).DataPropertyName = "reference_order_number"
            DataGridView1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(1).ReadOnly = True

            DataGridView1.Columns(2).Name = "product_id"
            DataGridView1.Columns(2).HeaderText = "SKU"
            DataGridView1.Columns(2).DataPropertyName = "product_id"
            DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(2).ReadOnly = True

            DataGridView1.Columns(3).Name = "seller_sku"
            DataGridView1.Columns(3).HeaderText = "SellerSku"
            DataGridView1.Columns(3).DataPropertyName = "seller_sku"
            DataGridView1.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(3).ReadOnly = True

            DataGridView1.Columns(4).Name = "product_name"
            DataGridView1.Columns(4).HeaderText = "Item"
            DataGridView1.Columns(4).DataPropertyName = "product_name"
            DataGridView1.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
            DataGridView1.Columns(4).ReadOnly = True

            DataGridView1.Columns(5).Name = "supplier_name"
            DataGridView1.Columns(5).HeaderText = "PRoveedor"
            DataGridView1.Columns(5).DataPropertyName = "supplier_name"
            DataGridView1.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(5).ReadOnly = True

            DataGridView1.Columns(6).Name = "quantity"
            DataGridView1.Columns(6).HeaderText = "Cantidad"
            DataGridView1.Columns(6).DataPropertyName = "quantity"
            DataGridView1.Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(6).ReadOnly = True

            ' Index 7 is the column whose double-click opens or creates a return; a null here
            ' means the subquery found no return.
            DataGridView1.Columns(7).Name = "id_return"
            DataGridView1.Columns(7).HeaderText = "#DevID"
            DataGridView1.Columns(7).DataPropertyName = "id_return"
            DataGridView1.Columns(7).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(7).ReadOnly = True

            DataGridView1.Columns(8).Name = "tracking_number"
            DataGridView1.Columns(8).HeaderText = "TrackingNumber"
            DataGridView1.Columns(8).DataPropertyName = "tracking_number"
            DataGridView1.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(8).ReadOnly = True

            ' None of the four SELECTs returns a column with this name or the next one's, so the
            ' binding finds no data for these two columns.
            DataGridView1.Columns(9).Name = "return_tracking_number"
            DataGridView1.Columns(9).HeaderText = "ReturnTrackingNumber"
            DataGridView1.Columns(9).DataPropertyName = "return_tracking_number"
            DataGridView1.Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(9).ReadOnly = True

            DataGridView1.Columns(10).Name = "return_shipment_provider"
            DataGridView1.Columns(10).HeaderText = "return_shipment_provider"
            DataGridView1.Columns(10).DataPropertyName = "return_shipment_provider"
            DataGridView1.Columns(10).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(10).ReadOnly = True
            DataGridView1.Columns(10).Visible = False

            ' Hidden but still bound, because CellFormatting reads its value to colour the order
            ' id cell.
            DataGridView1.Columns(11).Name = "mediation_status"
            DataGridView1.Columns(11).HeaderText = "mediation_status"
            DataGridView1.Columns(11).DataPropertyName = "mediation_status"
            DataGridView1.Columns(11).ReadOnly = True
            DataGridView1.Columns(11).Visible = False

            ' Bound only after the columns are defined, so the fixed layout is used instead of one
            ' generated from the table.
            DataGridView1.DataSource = ds.Tables(0)
        Else
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
        End If

    End Sub

    ''' <summary>
    ''' Same search as pressing Enter in the tracking box.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        _search()
    End Sub

    ''' <summary>
    ''' Clears the grid and the box; the carrier field keeps the value from the last search.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing
        TrackingNumberTxt.Text = ""
    End Sub

    ''' <summary>
    ''' Only columns 0 and 7 react; any other column does nothing.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' A negative row index is a header click, which has no row to read.
        If e.RowIndex < 0 Then Return
        If (e.ColumnIndex = 7) Then
            Dim id_return As Integer

            ' DBNull means no return exists for this order, so the user is offered to create one.
            If IsDBNull(DataGridView1.CurrentRow.Cells("id_return").Value) Then
                id_return = 0
                Dim createnew As DialogResult = RadMessageBox.Show("¿Desea crear una devolucion de este pedido?", "Aviso", MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question)
                If createnew = DialogResult.No Then
                    Return
                End If
                Dim product_id As Integer = DataGridView1.CurrentRow.Cells("product_id").Value
                Dim seller_sku As String = DataGridView1.CurrentRow.Cells("seller_sku").Value
                Dim reference_order_number As String = DataGridView1.CurrentRow.Cells("reference_order_number").Value
                Dim _tracking_number As String = DataGridView1.CurrentRow.Cells("tracking_number").Value
                ' Taken from the last search rather than the row, so every row of one result set
                ' gets the same carrier.
                Dim _carrier_name As String = carrier
                Dim _quantity As Integer = DataGridView1.CurrentRow.Cells("quantity").Value
                Dim _observation As String
                Dim _channel_id As Integer = 1
                Dim _carrier_id As Integer
                Dim _status_id As Integer
                Dim _reason_id As Integer
                Dim _merchandise_state_id As Integer

                ' The match is case-sensitive (Binary). "Fedex" gives 1, "DHL" gives 5, "UPS"
                ' gives 8, and anything else, "Estafeta" and "Otro" included, gives 4.
                If InStr(1, _carrier_name, "Fedex", CompareMethod.Binary) > 0 Or InStr(1, _carrier_name, "FedEx", CompareMethod.Binary) > 0 Then
                    _carrier_id = 1
                ElseIf InStr(1, _carrier_name, "DHL", CompareMethod.Binary) > 0 Or InStr(1, _carrier_name, "Express", CompareMethod.Binary) > 0 Then
                    _carrier_id = 5
                ElseIf InStr(1, _carrier_name, "UPS", CompareMethod.Binary) > 0 Or InStr(1, _carrier_name, "UPS", CompareMethod.Binary) > 0 Then
                    _carrier_id = 8
                Else
                    _carrier_id = 4
                End If

                ' Every return created from this screen gets these same fixed status, reason and
                ' merchandise state ids, and _channel_id = 1.
                _status_id = 1
                _reason_id = 5
                _merchandise_state_id = 7
                _observation = "Creada automaticamente"

                ' The sale order id for the new return comes from sale_order_header, looked up by
                ' the row's reference number; only the first matching row's id is used.
                Dim custom_bll As New MerchantBLLWPF.Modelos.clsConexion
                Dim dt_sale_order As DataTable

                dt_sale_order = custom_bll.TraeDataTable("SELECT * FROM sale_order_header WHERE reference_order_number=@reference_order_number", New MySqlParameter() {New MySqlParameter("@reference_order_number", reference_order_number)}, CommandType.Text)

                ' _addReturn returns the new return's id, which is then opened the same way as an
                ' existing one.
                id_return = ModelReturns._addReturn(product_id, seller_sku, reference_order_number, _channel_id, _tracking_number, _carrier_id, _status_id, _reason_id, _merchandise_state_id, _quantity, _observation, dt_sale_order.Rows(0)("sale_order_id"))

                ' Disposing the default instance makes the next access build a fresh form, so the
                ' id and source label set below are in place before Show.
                ReturnsForm.Dispose()
                ReturnsForm.SourceLBL.Text = 0
                ReturnsForm.ReturnIdTXT.Text = id_return
                ReturnsForm.Show()
            Else
                ' An existing return is opened directly by its id with no prompt.
                id_return = DataGridView1.CurrentRow.Cells("id_return").Value

                ReturnsForm.Dispose()
                ReturnsForm.SourceLBL.Text = 0
                ReturnsForm.ReturnIdTXT.Text = id_return
                ReturnsForm.Show()
            End If
        ElseIf e.ColumnIndex = 0 Then
            ' Disposed first so the form is built fresh; the tab pages removed below from an
            ' earlier opening come back for this order.
            SaleOrderDetailForm.Dispose()
            Dim mycmd As New MySqlCommand
            Dim ds As DataSet
            Dim SaleOrderId As Integer = DataGridView1.CurrentRow.Cells("sale_order_id").Value

            ' Every field below is read from the first row of this query's result.
            mycmd.CommandText = "SELECT * FROM mu_v_bitacoraventas_light WHERE sale_order_id = " & SaleOrderId
            ds = ModelMain._GetDataSet(mycmd, "sale_info")
            SaleOrderDetailForm.SaleOrderDetailIdLBL.Text = ds.Tables(0).Rows(0).Item("sale_order_detail_id")
            SaleOrderDetailForm.CustomerIdLBL.Text = ds.Tables(0).Rows(0).Item("customer_id")
            SaleOrderDetailForm.ProductNameTxt.Text = ds.Tables(0).Rows(0).Item("product_name")
            SaleOrderDetailForm.SaleOrderStatusIdTxt.Text = ds.Tables(0).Rows(0).Item("sale_order_status_id")
            SaleOrderDetailForm.SaleOrderStatusNameTxt.Text = ds.Tables(0).Rows(0).Item("status_name")

            ' Nullable fields get a fixed placeholder: "NA", 0 or an empty string, depending on
            ' the field.
            If IsDBNull(ds.Tables(0).Rows(0).Item("shipping_recipient")) Then
                SaleOrderDetailForm.PaymentNameTxt.Text = "NA"
            Else
                SaleOrderDetailForm.PaymentNameTxt.Text = ds.Tables(0).Rows(0).Item("shipping_recipient")
            End If

            If IsDBNull(ds.Tables(0).Rows(0).Item("shipping_id_number")) Then
                SaleOrderDetailForm.ShippingIdNumberTxt.Text = 0
            Else
                SaleOrderDetailForm.ShippingIdNumberTxt.Text = ds.Tables(0).Rows(0).Item("shipping_id_number")
            End If

            SaleOrderDetailForm.SODateAddTxt.Text = ds.Tables(0).Rows(0).Item("date_add").ToString()
            SaleOrderDetailForm.ProductIdTXT.Text = ds.Tables(0).Rows(0).Item("product_id")
            SaleOrderDetailForm.SellerSkuTxt.Text = ds.Tables(0).Rows(0).Item("seller_sku")
            SaleOrderDetailForm.SupplierNameTxt.Text = ds.Tables(0).Rows(0).Item("supplier_name")
            SaleOrderDetailForm.QuantityTxt.Text = ds.Tables(0).Rows(0).Item("quantity")
            SaleOrderDetailForm.SupplierIdTxt.Text = ds.Tables(0).Rows(0).Item("supplier_id")
            ' Both cost fields are always shown as 0 from this screen.
            SaleOrderDetailForm.CostTaxExcTxt.Text = 0
            SaleOrderDetailForm.CostTaxIncTxt.Text = 0

            If IsDBNull(ds.Tables(0).Rows(0).Item("reference_order_number")) Then
                SaleOrderDetailForm.ReferenceOrderTxt.Text = ""
            Else
                SaleOrderDetailForm.ReferenceOrderTxt.Text = ds.Tables(0).Rows(0).Item("reference_order_number")
            End If

            SaleOrderDetailForm.ChannelTxt.Text = ds.Tables(0).Rows(0).Item("customer_name")

            If IsDBNull(ds.Tables(0).Rows(0).Item("carrier_name")) Then
                SaleOrderDetailForm.CarrierTxt.Text = ""
            Else
                SaleOrderDetailForm.CarrierTxt.Text = ds.Tables(0).Rows(0).Item("carrier_name")
            End If

            If IsDBNull(ds.Tables(0).Rows(0).Item("tracking_number")) Then
                SaleOrderDetailForm.TrackingNumberTxt.Text = ""
            Else
                SaleOrderDetailForm.TrackingNumberTxt.Text = ds.Tables(0).Rows(0).Item("tracking_number")
            End If

            If IsDBNull(ds.Tables(0).Rows(0).Item("ml_shipping_status")) Then
                SaleOrderDetailForm.ShippingStatus.Text = ""
            Else
                SaleOrderDetailForm.ShippingStatus.Text = ds.Tables(0).Rows(0).Item("ml_shipping_status")
            End If

            'Now detect if sale order is a kit
            If IsDBNull(ds.Tables(0).Rows(0).Item("is_kit")) Then
                ' The kit tab stays only when is_kit is a non-null value other than 0; isKitLBL
                ' records that choice as 1 or 0.
                SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage2")
                SaleOrderDetailForm.isKitLBL.Text = 0
            Else
                If ds.Tables(0).Rows(0).Item("is_kit") = 0 Then
                    SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage2")
                    SaleOrderDetailForm.isKitLBL.Text = 0
                Else
                    SaleOrderDetailForm.isKitLBL.Text = 1
                End If
            End If

            'Now detect is sale order is less equal to 1
            If IsDBNull(ds.Tables(0).Rows(0).Item("count_items")) Then
                ' The cart tab stays only when count_items is above 1. Example: 3 keeps it and
                ' sets isCartLBL to 1; 1 or null removes it and sets 0.
                SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage3")
                SaleOrderDetailForm.isCartLBL.Text = 0
            Else
                If ds.Tables(0).Rows(0).Item("count_items") <= 1 Then
                    SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage3")
                    SaleOrderDetailForm.isCartLBL.Text = 0
                Else
                    SaleOrderDetailForm.isCartLBL.Text = 1
                End If
            End If

            ' The id is set last, and ShowDialog blocks this handler until the detail form closes.
            SaleOrderDetailForm.SaleOrderIdTxt.Text = SaleOrderId
            SaleOrderDetailForm.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Runs for each cell as it is formatted and recolours the sale_order_id cell of that row from
    ''' its mediation_status.
    ''' </summary>
    Private Sub DataGridView1_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting
        If (e.RowIndex >= 0) Then
            ' Before any search, or after Button2 clears the grid, the column does not exist, so
            ' nothing is coloured.
            If (DataGridView1.Columns("mediation_status") Is Nothing) Then
            Else
                ' Convert.ToString turns a DBNull into an empty string, which falls through to
                ' White.
                Dim medstatus As String = Convert.ToString(DataGridView1.Rows(e.RowIndex).Cells("mediation_status").Value)

                ' Example: "claim_opened" gives IndianRed, "dispute_closed" LightYellow,
                ' "return_opened" LightSkyBlue; any other value, including the empty status from
                ' the last query, gives White.
                If medstatus = "claim_opened" Or medstatus = "dispute_opened" Then
                    DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.IndianRed
                ElseIf medstatus = "claim_closed" Or medstatus = "dispute_closed" Then
                    DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.LightYellow
                ElseIf medstatus = "return_opened" Or medstatus = "return_closed" Then
                    DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.LightSkyBlue
                Else
                    DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.White
                End If
            End If
        End If
    End Sub
End Class
