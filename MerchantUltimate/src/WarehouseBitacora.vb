' Shows a sales-movement log: on load it fills the filter lists (suppliers, recent customers,
' order statuses, channel statuses, order types, warehouses) from MySQL through
' ModelMain._GetDataSet, and the search button turns the chosen filters into one SQL query whose
' rows fill DataGridView1. The grid gets a leading checkbox column "chk" followed by 30 bound
' columns in a fixed order, and the double-click handler and the export both rely on those
' positions and names. Ticking rows with the select/unselect links and then exporting writes only
' the ticked rows to a semicolon-separated text file. Double-clicking the sale order cell fills
' SaleOrderDetailForm from the row and shows it as a dialog, while double-clicking the purchase
' order cell opens a print page in the browser.
Imports MySqlConnector
Public Class WarehouseBitacora

    Private Sub WarehouseBitacora_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        '========================================================================-
        'Obtenemos el listado de proveedores
        '========================================================================-
        Dim SupplierIdCmd As New MySqlCommand
        ' Only active suppliers are listed, sorted by the second column, the name, with the id-0
        ' placeholder row included in that sort.
        SupplierIdCmd.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        Dim ds_supplier_list As DataSet
        ' Each call returns a new DataSet, and its first table is bound straight to a control, so
        ' the control reads rows from that table.
        ds_supplier_list = ModelMain._GetDataSet(SupplierIdCmd, "ds_supplier_list")


        With SupplierIdLB
            ' Binding to a DataTable makes each list item a row of that table; _Search reads the
            ' selected ids back through each item's "supplier_id" field.
            .DataSource = ds_supplier_list.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            .SelectedIndex = 0
        End With

        '========================================================================-
        'Obtenemos el listado de clientes
        '========================================================================-
        Dim CustomerIdCmd As New MySqlCommand
        CustomerIdCmd.CommandText = "SELECT 0 AS 'customer_id', '--Todos--' AS 'customer_name' UNION SELECT customer_id,customer_name FROM v_getSaleOrderHeaderList WHERE 1=1 AND (sale_order_type_id in (1,3,5)) AND (date_add>=CURDATE() + INTERVAL '-12' MONTH) GROUP BY customer_name ORDER BY 2;"

        Dim ds_channel_list As DataSet
        ds_channel_list = ModelMain._GetDataSet(CustomerIdCmd, "ds_channel_list")

        With CustomerIdLB
            .DataSource = ds_channel_list.Tables(0)
            .DisplayMember = "customer_name"
            .ValueMember = "customer_id"
        End With

        '========================================================================-
        'Obtenemos el listado de status_id
        '========================================================================-

        CustomerIdCmd.CommandText = "SELECT 0 AS 'sale_order_status_id', '--Todos--' AS 'status_name' UNION SELECT sale_order_status_id,status_name FROM sale_order_status ORDER BY 2;"
        ' The same command object is reused for every remaining list, so only its CommandText
        ' changes between calls.
        Dim ds_status_list As DataSet
        ds_status_list = ModelMain._GetDataSet(CustomerIdCmd, "ds_status_list")

        With StatusIdLB
            .DataSource = ds_status_list.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "sale_order_status_id"
            .SelectedIndex = 0
        End With


        '==================================================================================
        'ESTATUS DEL CANAL
        CustomerIdCmd.CommandText = "SELECT '--Todos--' AS 'status_name' UNION SELECT status_name FROM sale_mkp_status ORDER BY 1;"
        ' Channel statuses have no numeric id, so the status text serves as both the display and
        ' the value, and _Search builds a quoted text list from it.
        Dim ds_sale_mkp_status As DataSet
        ds_sale_mkp_status = ModelMain._GetDataSet(CustomerIdCmd, "ds_status_list")

        With ChannelStatusLB
            .DataSource = ds_sale_mkp_status.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "status_name"
            .SelectedIndex = 0
        End With


        '=================================================================================


        '========================================================================-
        'Obtenemos el listado de Sale Order Types
        '========================================================================-

        CustomerIdCmd.CommandText = "SELECT 0 AS 'sale_order_type_id', '--Todos--' AS 'order_sale_name' UNION SELECT sale_order_type_id,order_sale_name FROM sale_order_type ORDER BY 2;"
        ' The order-type combo returns its id through SelectedValue, and _Search applies no type
        ' filter when that id is 0.
        Dim ds_sale_order_type_list As DataSet
        ds_sale_order_type_list = ModelMain._GetDataSet(CustomerIdCmd, "ds_sale_order_type_list")

        With OrderTypeCB

            .DataSource = ds_sale_order_type_list.Tables(0)
            .DisplayMember = "order_sale_name"
            .ValueMember = "sale_order_type_id"
            .SelectedIndex = 0
        End With
        If ds_userinfo.Tables(0).Rows(0).Item("warehouse_id") = 0 Then
            CustomerIdCmd.CommandText = "SELECT 0 AS 'warehouse_id', '--Todos--' AS 'reference' UNION select warehouse_id, reference from warehouse where warehouse_type_id = 1 and active = 1;"

        Else
            CustomerIdCmd.CommandText = "SELECT 0 AS 'warehouse_id', '--Todos--' AS 'reference' UNION select warehouse_id, reference from warehouse where warehouse_id = " & ds_userinfo.Tables(0).Rows(0).Item("warehouse_id") & ";"

        End If


        Dim ds_warehouse_list As DataSet
        ds_warehouse_list = ModelMain._GetDataSet(CustomerIdCmd, "ds_warehouse_list")
        With WarehouseIdCB

            .DataSource = ds_warehouse_list.Tables(0)
            .DisplayMember = "reference"
            .ValueMember = "warehouse_id"
            .SelectedIndex = 0
        End With

        ' The start date defaults to today. Its time part does not matter because _Search formats
        ' both pickers as yyyy-MM-dd.
        DateTimePicker1.Value = DateTime.Now.AddDays(0)
        ' The end date defaults to tomorrow, so a range starting today also covers today's
        ' movements.
        DateTimePicker2.Value = DateTime.Now.AddDays(+1)


    End Sub
    ''' <summary>
    ''' The search button only delegates, so every filter rule lives in _Search.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        _Search()
    End Sub

    ''' <summary>
    ''' Builds and runs the log query and then lays out the grid. Filters are appended one by one as
    ''' " AND (...)" fragments in a fixed order. The grid is cleared before the query runs, so if
    ''' the query returns nothing, or the date range is rejected, the grid is left empty.
    ''' </summary>
    Sub _Search()


        ' The picker text is parsed back into a Date and reformatted as yyyy-MM-dd. That form is
        ' what the SQL date comparisons need, and the later start-after-end check depends on it
        ' too.
        Dim FechaInicio As Date = Convert.ToDateTime(DateTimePicker1.Text)
        Dim sFechaInicio As String = String.Format("{0:yyyy-MM-dd}", FechaInicio)

        Dim FechaFin As Date = Convert.ToDateTime(DateTimePicker2.Text)
        Dim sFechaFin As String = String.Format("{0:yyyy-MM-dd}", FechaFin)

        '//////////////////////////////////////////////////////////////////
        'obtenemos la opciones del listbox customer_id
        Dim CustomerIdItemsSelected As String
        ' Joins the "customer_id" of each selected row with a trailing comma, then drops the last
        ' comma. For example, selecting ids 4 and 9 gives "4,9,", which becomes "4,9", and no
        ' selection gives "".
        CustomerIdItemsSelected = CustomerIdLB.SelectedItems.Aggregate(Of String)("", Function(current, SelectItems) current + (SelectItems.Item("customer_id") & ","))
        If CustomerIdItemsSelected.Length > 0 Then
            CustomerIdItemsSelected = CustomerIdItemsSelected.Substring(0, CustomerIdItemsSelected.Length - 1) 'remove last ,
        End If
        '//////////////////////////////////////////////////////////////////
        'obtenemos la opciones del listbox supplier_id
        Dim SupplierIdItemsSelected As String
        ' Same comma-joined id list as for customers, built from the supplier rows. When only the
        ' placeholder is selected the result is exactly "0", which later means "no supplier
        ' filter".
        SupplierIdItemsSelected = SupplierIdLB.SelectedItems.Aggregate(Of String)("", Function(current, SelectItems) current + (SelectItems.Item("supplier_id") & ","))
        If SupplierIdItemsSelected.Length > 0 Then
            SupplierIdItemsSelected = SupplierIdItemsSelected.Substring(0, SupplierIdItemsSelected.Length - 1) 'remove last ,
        End If
        '//////////////////////////////////////////////////////////////////
        'obtenemos la opciones del listbox sale_order_status_id
        Dim StatusIdItemsSelected As String
        StatusIdItemsSelected = StatusIdLB.SelectedItems.Aggregate(Of String)("", Function(current, SelectItems) current + (SelectItems.Item("sale_order_status_id") & ","))
        If StatusIdItemsSelected.Length > 0 Then
            StatusIdItemsSelected = StatusIdItemsSelected.Substring(0, StatusIdItemsSelected.Length - 1) 'remove last ,
        End If
        '//////////////////////////////////////////////////////////////////
        'obtenemos la opciones del MKP
        Dim ChannelStatusItemsSelected As String
        ' Channel statuses are text, so each one is followed by "','" to build a quoted list whose
        ' opening quote is added later. For example, selecting A and B gives "A','B','".
        ChannelStatusItemsSelected = ChannelStatusLB.SelectedItems.Aggregate(Of String)("", Function(current, SelectItems) current + (SelectItems.Item("status_name") & "','"))
        If ChannelStatusItemsSelected.Length > 1 Then
            ChannelStatusItemsSelected = ChannelStatusItemsSelected.Substring(0, ChannelStatusItemsSelected.Length - 2) 'remove last ,
        End If
        '//////////////////////////////////////////////////////////////////

        Dim SaleOrderTypeId As Integer
        Dim WarehouseId As Integer
        ' SelectedValue is the bound id column of the chosen row, and 0 means "all" for both the
        ' order type and the warehouse.
        SaleOrderTypeId = CInt(Me.OrderTypeCB.SelectedValue.ToString())
        WarehouseId = CInt(Me.WarehouseIdCB.SelectedValue.ToString())
        Dim search As String = SearchTxt.Text

        Dim lista_busqueda_search As String
        Dim ds_orderlist As DataSet
        Dim SearchCmd As New MySqlCommand

        ' Clearing the columns and the DataSource first means columns from the previous search,
        ' along with their checkbox ticks, never mix with the new layout.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."

        ' The base query has no WHERE clause. Every later filter starts with " AND", so it extends
        ' the ON condition of the last inner join, which for an inner join drops rows just as a
        ' WHERE would. Any new filter must also start with " AND".
        SearchCmd.CommandText = "SELECT
        c.count_items,  
        c.sale_order_id,
        c.status_name,
        c.ml_shipping_status,
        c.reference_order_number,
        c.product_id,
        c.seller_sku,
        c.product_name,
        c.supplier_name,
        c.quantity,
        c.purchase_order_id,
        c.purchase_line_status_id,
        b.user_name,
        a.date_created,
        c.customer_name,
        c.carrier_name,
        c.tracking_number,
        c.sale_order_detail_id,
        c.warehouse_name,
        c.customer_id,
        c.shipping_recipient,
        c.shipping_id_number,
        c.codebar,
        c.cost_tax_exc,
        c.purchase_unit_cost_tax_exc,
        c.purchase_unit_cost_discount,
        c.is_kit,
        c.sale_order_status_id,
        c.supplier_id,
        c.sale_order_type_name,
        c.unit_price_tax_inc,
        c.total_price_tax_inc,
        c.mediation_status,
        c.product_avg_cost,
	    c.multiguia_flag
        FROM
        sale_order_tracking AS a
        INNER JOIN `user` AS b ON a.user_id = b.user_id
        INNER JOIN mu_v_bitacoraventas_light AS c ON a.sale_order_id = c.sale_order_id"
        ' Search text may hold several comma-separated values. Each one gets its own placeholder,
        ' @search0, @search1 and so on, joined into a list for IN clauses. For example, "123, 456"
        ' gives "@search0,@search1" with the values "123" and "456" after Trim.
        Dim searchValues As String() = search.Split(","c)
        Dim searchParams As New List(Of String)
        For searchIndex As Integer = 0 To searchValues.Length - 1
            searchParams.Add("@search" & searchIndex)
        Next
        lista_busqueda_search = String.Join(",", searchParams)
        ' Text of three characters or fewer adds no text filter. Longer text matches the values
        ' exactly against the sale order, purchase order and channel order numbers, or matches the
        ' whole raw text anywhere in the SKU, product name or tracking number.
        If Len(search) > 3 Then
            For searchIndex As Integer = 0 To searchValues.Length - 1
                SearchCmd.Parameters.AddWithValue("@search" & searchIndex, searchValues(searchIndex).Trim())
            Next
            SearchCmd.Parameters.AddWithValue("@search_like", "%" & search & "%")
            SearchCmd.CommandText &= " AND (c.sale_order_id in (" & lista_busqueda_search & ") OR c.purchase_order_id in (" & lista_busqueda_search & ") OR c.reference_order_number in (" & lista_busqueda_search & ") OR c.seller_sku like @search_like OR c.product_name like @search_like OR c.tracking_number like @search_like)"
        End If

        'Si esta seleccionada la opcion de fecha
        If chb_FilterByDate.Checked = True Then
            ' Comparing yyyy-MM-dd strings gives the same order as comparing the dates. A start
            ' after the end resets both pickers to today and stops before any query runs.
            If sFechaInicio > sFechaFin Then
                DateTimePicker1.Value = Today
                DateTimePicker2.Value = Today
                MsgBox("La fecha final debe ser posterior a la inicial.")
                Exit Sub
            End If
        Else
            ' "0" marks a date filter that is switched off. The date step below checks for it and
            ' falls back to the default two-month window.
            sFechaInicio = "0"
            sFechaFin = "0"
        End If


        If Len(CustomerIdItemsSelected) > 0 And CustomerIdItemsSelected <> "0" Then
            SearchCmd.CommandText &= " AND (c.customer_id in (" & CustomerIdItemsSelected & "))"
        End If

        If Len(SupplierIdItemsSelected) > 0 And SupplierIdItemsSelected <> "0" Then
            SearchCmd.CommandText &= " AND (c.supplier_id in (" & SupplierIdItemsSelected & "))"
        End If

        If Len(StatusIdItemsSelected) > 0 And StatusIdItemsSelected <> "0" Then
            ' The status filter is applied to the tracking table's status (alias a), not to the
            ' view's sale_order_status_id.
            SearchCmd.CommandText &= " AND (a.sale_order_status_id in (" & StatusIdItemsSelected & "))"
        End If

        '======================================================================================
        If SaleOrderTypeId <> 0 Then

            ' The numeric id is concatenated directly into the SQL text, which the Integer type
            ' allows.
            SearchCmd.CommandText &= " AND (c.sale_order_type_id = " & SaleOrderTypeId & ")"

        End If

        '======================================================================================
        If WarehouseId <> 0 Then

            SearchCmd.CommandText &= " AND (c.warehouse_id = " & WarehouseId & ")"

        End If

        If Len(ChannelStatusItemsSelected) > 0 And ChannelStatusItemsSelected <> "0" Then
            If ChannelStatusItemsSelected <> "--Todos--'" Then
                ' The prefix "('" supplies the opening quote of the first item. For example,
                ' "A','B'" becomes "IN ('A','B'))", where the last parenthesis closes the AND
                ' group.
                SearchCmd.CommandText &= " AND (c.ml_shipping_status in ('" & ChannelStatusItemsSelected & "))"
            End If
        End If


        If sFechaInicio <> "0" And sFechaFin <> "0" Then
            ' When both ends are the same day, the datetime is matched as text containing that
            ' date. For example, '%2024-03-05%' matches any time on that day.
            If sFechaInicio = sFechaFin Then
                SearchCmd.CommandText &= " AND (a.date_created like '%" & sFechaInicio & "%')"
            Else
                ' MySQL compares a datetime against 'yyyy-MM-dd' as midnight of that day, so the
                ' upper bound is midnight of the day after the end date, which keeps the whole last day.
                SearchCmd.CommandText &= " AND (a.date_created >= '" & sFechaInicio & "' AND a.date_created < DATE_ADD('" & sFechaFin & "', INTERVAL 1 DAY))"
            End If
        Else
            ' With no date filter, the log is limited to movements since midnight two months
            ' before today.
            SearchCmd.CommandText &= " AND (a.date_created >= (DATE_SUB(CURDATE(), INTERVAL 2 MONTH)))"
        End If

        ' Rows for product_id 30100 are always left out, whatever filters are chosen.
        SearchCmd.CommandText &= " AND (c.product_id <> 30100)"
        SearchCmd.CommandText &= " ORDER BY a.date_created"
        ' Rows come back sorted by movement time, oldest first.
        ds_orderlist = ModelMain._GetDataSet(SearchCmd, "ds_orderlist")

        Dim rowCount As Integer = ds_orderlist.Tables(0).Rows.Count

        ' With no rows, the grid keeps no columns and the user is told through a critical message
        ' box.
        If rowCount <= 0 Then
            GroupBox2.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
        Else
            GroupBox2.Text = "Resultado: " & rowCount & " registros"
            ' Because columns are not generated automatically, only the columns defined below are
            ' shown, each tied to a query field through DataPropertyName.
            DataGridView1.AutoGenerateColumns = False
            ' This creates 30 text columns. After the checkbox is inserted at index 0 they sit at
            ' indices 1 to 30, which is why the setup starts at index 1. The double-click handler
            ' depends on sale_order_id being at index 2 and purchase_order_id at index 11.
            DataGridView1.ColumnCount = 30

            Dim colCheckBox As New DataGridViewCheckBoxColumn()
            colCheckBox.HeaderText = ""
            colCheckBox.Width = 25
            colCheckBox.Name = "chk"
            ' The checkbox column is unbound, so its ticks live only in the grid. The select-all
            ' links and the export read it by the name "chk" or by index 0.
            DataGridView1.Columns.Insert(0, colCheckBox)

            DataGridView1.Columns(1).Name = "count_items"
            DataGridView1.Columns(1).HeaderText = "#Items"
            DataGridView1.Columns(1).DataPropertyName = "count_items"
            DataGridView1.Columns(1).Width = 10
            DataGridView1.Columns(1).ReadOnly = True
            DataGridView1.Columns(1).Visible = True

            DataGridView1.Columns(2).Name = "sale_order_id"
            DataGridView1.Columns(2).HeaderText = "#SO_iD"
            DataGridView1.Columns(2).DataPropertyName = "sale_order_id"
            DataGridView1.Columns(2).Width = 60
            DataGridView1.Columns(2).ReadOnly = True


            DataGridView1.Columns(3).Name = "status_name"
            DataGridView1.Columns(3).HeaderText = "EstatusMerchant"
            DataGridView1.Columns(3).DataPropertyName = "status_name"
            DataGridView1.Columns(3).ReadOnly = True
            DataGridView1.Columns(3).Width = 50

            DataGridView1.Columns(4).Name = "ml_shipping_status"
            DataGridView1.Columns(4).HeaderText = "EstatusCanal"
            DataGridView1.Columns(4).DataPropertyName = "ml_shipping_status"
            DataGridView1.Columns(4).ReadOnly = True
            DataGridView1.Columns(4).Width = 50

            DataGridView1.Columns(5).Name = "reference_order_number"
            DataGridView1.Columns(5).HeaderText = "OrdenCanal"
            DataGridView1.Columns(5).DataPropertyName = "reference_order_number"
            DataGridView1.Columns(5).Width = 70
            DataGridView1.Columns(5).ReadOnly = True

            DataGridView1.Columns(6).Name = "product_id"
            DataGridView1.Columns(6).HeaderText = "SKU"
            DataGridView1.Columns(6).DataPropertyName = "product_id"
            DataGridView1.Columns(6).Width = 50
            DataGridView1.Columns(6).ReadOnly = True

            DataGridView1.Columns(7).Name = "seller_sku"
            DataGridView1.Columns(7).HeaderText = "SellerSku"
            DataGridView1.Columns(7).DataPropertyName = "seller_sku"
            DataGridView1.Columns(7).Width = 70
            DataGridView1.Columns(7).ReadOnly = True

            DataGridView1.Columns(8).Name = "product_name"
            DataGridView1.Columns(8).HeaderText = "Item"
            DataGridView1.Columns(8).DataPropertyName = "product_name"
            DataGridView1.Columns(8).ReadOnly = True
            DataGridView1.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            DataGridView1.Columns(8).Resizable = DataGridViewTriState.[True]

            DataGridView1.Columns(9).Name = "supplier_name"
            DataGridView1.Columns(9).HeaderText = "Proveedor"
            DataGridView1.Columns(9).DataPropertyName = "supplier_name"
            DataGridView1.Columns(9).ReadOnly = True
            DataGridView1.Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            DataGridView1.Columns(9).Resizable = DataGridViewTriState.[True]

            DataGridView1.Columns(10).Name = "quantity"
            DataGridView1.Columns(10).HeaderText = "Cant"
            DataGridView1.Columns(10).DataPropertyName = "quantity"
            DataGridView1.Columns(10).Width = 30
            DataGridView1.Columns(10).ReadOnly = True

            DataGridView1.Columns(11).Name = "purchase_order_id"
            DataGridView1.Columns(11).HeaderText = "#PO_iD"
            DataGridView1.Columns(11).DataPropertyName = "purchase_order_id"
            DataGridView1.Columns(11).Width = 70
            DataGridView1.Columns(11).ReadOnly = True

            DataGridView1.Columns(12).Name = "purchase_line_status_id"
            DataGridView1.Columns(12).HeaderText = "#PO_Estatus"
            DataGridView1.Columns(12).DataPropertyName = "purchase_line_status_id"
            DataGridView1.Columns(12).Width = 70
            DataGridView1.Columns(12).ReadOnly = True

            DataGridView1.Columns(13).Name = "user_name"
            DataGridView1.Columns(13).HeaderText = "Usuario"
            DataGridView1.Columns(13).DataPropertyName = "user_name"
            DataGridView1.Columns(13).Width = 70
            DataGridView1.Columns(13).ReadOnly = True

            DataGridView1.Columns(14).Name = "date_created"
            DataGridView1.Columns(14).HeaderText = "FechaMovimiento"
            DataGridView1.Columns(14).DataPropertyName = "date_created"
            DataGridView1.Columns(14).Width = 70
            DataGridView1.Columns(14).ReadOnly = True

            DataGridView1.Columns(15).Name = "customer_name"
            DataGridView1.Columns(15).HeaderText = "Cliente"
            DataGridView1.Columns(15).DataPropertyName = "customer_name"
            DataGridView1.Columns(15).Width = 70
            DataGridView1.Columns(15).ReadOnly = True

            DataGridView1.Columns(16).Name = "carrier_name"
            DataGridView1.Columns(16).HeaderText = "Paqueteria"
            DataGridView1.Columns(16).DataPropertyName = "carrier_name"
            DataGridView1.Columns(16).Width = 70
            DataGridView1.Columns(16).ReadOnly = True

            DataGridView1.Columns(17).Name = "tracking_number"
            DataGridView1.Columns(17).HeaderText = "TrackingNumber"
            DataGridView1.Columns(17).DataPropertyName = "tracking_number"
            DataGridView1.Columns(17).Width = 70
            DataGridView1.Columns(17).ReadOnly = True

            DataGridView1.Columns(18).Name = "carrier_shipping_status"
            DataGridView1.Columns(18).HeaderText = "EstatusPaqueteria"
            DataGridView1.Columns(18).DataPropertyName = "carrier_shipping_status"
            DataGridView1.Columns(18).Width = 70
            DataGridView1.Columns(18).ReadOnly = True

            DataGridView1.Columns(19).Name = "sale_order_detail_id"
            DataGridView1.Columns(19).HeaderText = "Linea"
            DataGridView1.Columns(19).DataPropertyName = "sale_order_detail_id"
            DataGridView1.Columns(19).Width = 70
            DataGridView1.Columns(19).ReadOnly = True
            ' Hidden columns stay in the grid so the double-click handler, the cell formatting and
            ' the export can read them by name.
            DataGridView1.Columns(19).Visible = False

            DataGridView1.Columns(20).Name = "warehouse_name"
            DataGridView1.Columns(20).HeaderText = "Almacen"
            DataGridView1.Columns(20).DataPropertyName = "warehouse_name"
            DataGridView1.Columns(20).Width = 70
            DataGridView1.Columns(20).ReadOnly = True

            DataGridView1.Columns(21).Name = "customer_id"
            DataGridView1.Columns(21).HeaderText = "CustomerId"
            DataGridView1.Columns(21).DataPropertyName = "customer_id"
            DataGridView1.Columns(21).Width = 10
            DataGridView1.Columns(21).ReadOnly = True
            DataGridView1.Columns(21).Visible = False

            DataGridView1.Columns(22).Name = "shipping_recipient"
            DataGridView1.Columns(22).HeaderText = "ShippingRecipient"
            DataGridView1.Columns(22).DataPropertyName = "shipping_recipient"
            DataGridView1.Columns(22).Width = 10
            DataGridView1.Columns(22).ReadOnly = True
            DataGridView1.Columns(22).Visible = False

            DataGridView1.Columns(23).Name = "shipping_id_number"
            DataGridView1.Columns(23).HeaderText = "CartNo."
            DataGridView1.Columns(23).DataPropertyName = "shipping_id_number"
            DataGridView1.Columns(23).Width = 10
            DataGridView1.Columns(23).ReadOnly = True
            DataGridView1.Columns(23).Visible = True

            DataGridView1.Columns(24).Name = "codebar"
            DataGridView1.Columns(24).HeaderText = "Barcode"
            DataGridView1.Columns(24).DataPropertyName = "codebar"
            DataGridView1.Columns(24).Width = 10
            DataGridView1.Columns(24).ReadOnly = True
            DataGridView1.Columns(24).Visible = False

            DataGridView1.Columns(25).Name = "is_kit"
            DataGridView1.Columns(25).HeaderText = "is_kit"
            DataGridView1.Columns(25).DataPropertyName = "is_kit"
            DataGridView1.Columns(25).Width = 10
            DataGridView1.Columns(25).ReadOnly = True
            DataGridView1.Columns(25).Visible = False

            DataGridView1.Columns(26).Name = "sale_order_status_id"
            DataGridView1.Columns(26).HeaderText = "sale_order_status_id"
            DataGridView1.Columns(26).DataPropertyName = "sale_order_status_id"
            DataGridView1.Columns(26).Width = 10
            DataGridView1.Columns(26).ReadOnly = True
            DataGridView1.Columns(26).Visible = False

            DataGridView1.Columns(27).Name = "supplier_id"
            DataGridView1.Columns(27).HeaderText = "supplier_id"
            DataGridView1.Columns(27).DataPropertyName = "supplier_id"
            DataGridView1.Columns(27).Width = 10
            DataGridView1.Columns(27).ReadOnly = True
            DataGridView1.Columns(27).Visible = False

            DataGridView1.Columns(28).Name = "sale_order_type_name"
            DataGridView1.Columns(28).HeaderText = "TipoVenta"
            DataGridView1.Columns(28).DataPropertyName = "sale_order_type_name"
            DataGridView1.Columns(28).Width = 10
            DataGridView1.Columns(28).ReadOnly = True
            DataGridView1.Columns(28).Visible = False

            DataGridView1.Columns(29).Name = "product_avg_cost"
            DataGridView1.Columns(29).HeaderText = "product_avg_cost"
            DataGridView1.Columns(29).DataPropertyName = "product_avg_cost"
            DataGridView1.Columns(29).Width = 10
            DataGridView1.Columns(29).ReadOnly = True
            DataGridView1.Columns(29).Visible = False

            DataGridView1.Columns(30).Name = "multiguia_flag"
            DataGridView1.Columns(30).HeaderText = "Multiguia"
            DataGridView1.Columns(30).DataPropertyName = "multiguia_flag"
            DataGridView1.Columns(30).Width = 10
            DataGridView1.Columns(30).ReadOnly = True
            DataGridView1.Columns(30).Visible = True

            ' The data is bound only after every column is defined, so each value lands in the
            ' column whose DataPropertyName matches.
            DataGridView1.DataSource = ds_orderlist.Tables(0)
            ' The status label set before the query is reset only on this path with results.
            MDIParent1.MDIMessage_lbl.Text = "..."

        End If
    End Sub

    ''' <summary>
    ''' Ticks the checkbox of every grid row, which marks every row for export.
    ''' </summary>
    Private Sub LinkSelectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked
        Dim j As Integer
        For j = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(j).Cells("chk").Value = True
        Next
    End Sub

    ''' <summary>
    ''' Clears the checkbox of every grid row, so an export afterwards writes only the header line.
    ''' </summary>
    Private Sub LinkUnselectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked
        Dim j As Integer
        For j = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(j).Cells("chk").Value = False
        Next
    End Sub

    ''' <summary>
    ''' Exports the ticked rows as semicolon-separated text into a fixed folder, creating the folder
    ''' if it is missing, and then opens the folder.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim today As Date
        Dim folder As String
        Dim filepath As String
        Dim sw As System.IO.StreamWriter
        Dim ColumnDelimiter As String
        today = DateTime.Now

        folder = "C:\MerchantExport"
        If System.IO.Directory.Exists(folder) = False Then
            System.IO.Directory.CreateDirectory(folder)
        End If
        ' The name is built from the full date and time down to the second. For example, 5 March
        ' 2024 at 10:07:15 gives "bitacora_ventas_20240305_100715.txt". CreateText overwrites an
        ' existing file.
        filepath = folder & "\bitacora_ventas_" & today.ToString("yyyyMMdd_HHmmss") & ".txt"
        sw = System.IO.File.CreateText(filepath)
        ColumnDelimiter = ";"
        Dim LastColumn As Integer
        Dim TextoEscribir As String
        ' Every grid column is exported, hidden ones and the "chk" column included, so each line
        ' has one field per grid column.
        LastColumn = DataGridView1.Columns.Count - 1
        Dim TextValue As String

        TextoEscribir = ""


        'HEADERS
        Dim i As Integer
        Dim b_columnHeaders As Boolean

        b_columnHeaders = True

        If b_columnHeaders Then
            For i = 0 To LastColumn
                ' Semicolons are removed from the headers so the number of fields per line cannot
                ' shift.
                TextoEscribir += Replace(DataGridView1.Columns(i).Name, ColumnDelimiter, "", 1, ,
                vbBinaryCompare) & IIf(i < LastColumn, ColumnDelimiter, "")
            Next

            sw.WriteLine(TextoEscribir)
        End If

        ' Write all the rows.
        Dim R As Integer
        For R = 0 To DataGridView1.Rows.Count - 1

            ' Only ticked rows are written. A checkbox that was never touched holds Nothing, which
            ' If treats as False, so that row is skipped.
            If DataGridView1.Rows(R).Cells(0).Value Then
                TextoEscribir = ""
                For i = 0 To LastColumn
                    ' Null database values and empty cells are written as "NA", so every field has
                    ' a value.
                    If (IsDBNull(DataGridView1.Rows(R).Cells(i).Value) Or IsNothing(DataGridView1.Rows(R).Cells(i).Value)) Then
                        TextoEscribir += Replace("NA", ColumnDelimiter, "", 1, ,
                        vbBinaryCompare) & IIf(i < LastColumn, ColumnDelimiter, "")
                    Else
                        TextValue = DataGridView1.Rows(R).Cells(i).Value.ToString
                        ' Carriage returns and line feeds are removed so that each grid row stays
                        ' on exactly one line of the file.
                        TextValue = TextValue.Replace(vbCr, "")
                        TextValue = TextValue.Replace(vbLf, "")
                        ' Semicolons inside a value are removed rather than escaped, so the text
                        ' is changed but the columns stay aligned.
                        TextoEscribir += Replace(TextValue, ColumnDelimiter, "", 1, ,
                        vbBinaryCompare) & IIf(i < LastColumn, ColumnDelimiter, "")
                    End If

                Next
                sw.WriteLine(TextoEscribir)
            End If
        Next

        ' Closing the writer flushes the buffered text to disk before the folder is opened.
        sw.Close()
        MsgBox("Se exporto correctamente")

        ' Opens the export folder in the shell so the new file is easy to find.
        System.Diagnostics.Process.Start("C:\MerchantExport")
    End Sub

    ''' <summary>
    ''' Column indices come from the fixed layout built in _Search: index 2 is sale_order_id and
    ''' index 11 is purchase_order_id. Double-clicks on any other column do nothing.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick

        If e.ColumnIndex = 2 Then

            Dim saleOrderId As Integer

            ' Values are read from CurrentRow, which the double-click has just moved to the
            ' clicked row, and each is converted implicitly to the target type.
            saleOrderId = DataGridView1.CurrentRow.Cells("sale_order_id").Value

            SaleOrderDetailForm.SaleOrderDetailIdLBL.Text = DataGridView1.CurrentRow.Cells("sale_order_detail_id").Value
            SaleOrderDetailForm.CustomerIdLBL.Text = DataGridView1.CurrentRow.Cells("customer_id").Value
            SaleOrderDetailForm.ProductNameTxt.Text = DataGridView1.CurrentRow.Cells("product_name").Value
            SaleOrderDetailForm.SaleOrderStatusIdTxt.Text = DataGridView1.CurrentRow.Cells("sale_order_status_id").Value
            SaleOrderDetailForm.SaleOrderStatusNameTxt.Text = DataGridView1.CurrentRow.Cells("status_name").Value

            ' Nullable fields get fallbacks ("NA", 0, "" or "0") so that no DBNull is assigned to
            ' a Text property.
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

            SaleOrderDetailForm.ProductIdTXT.Text = DataGridView1.CurrentRow.Cells("product_id").Value
            SaleOrderDetailForm.SellerSkuTxt.Text = DataGridView1.CurrentRow.Cells("seller_sku").Value
            SaleOrderDetailForm.SupplierNameTxt.Text = DataGridView1.CurrentRow.Cells("supplier_name").Value
            SaleOrderDetailForm.QuantityTxt.Text = DataGridView1.CurrentRow.Cells("quantity").Value
            SaleOrderDetailForm.SupplierIdTxt.Text = DataGridView1.CurrentRow.Cells("supplier_id").Value
            ' The cost box is always set to 0 here, whatever the row holds.
            SaleOrderDetailForm.CostTaxExcTxt.Text = 0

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

            ' The kit tab, TabPage2, is removed unless is_kit is non-null and non-zero, and
            ' isKitLBL records the result as 0 or 1 for the detail form.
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


            ' The cart tab, TabPage3, is kept only when the order has more than one item. For
            ' example, count_items 1 or null removes it and sets isCartLBL to 0, while 3 keeps it
            ' and sets isCartLBL to 1.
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




            SaleOrderDetailForm.SaleOrderIdTxt.Text = saleOrderId
            ' Opens the detail form as a modal dialog, so this handler waits until that form is
            ' closed.
            SaleOrderDetailForm.ShowDialog()

        ElseIf e.ColumnIndex = 11 Then
            ' A row with no purchase order does nothing on double-click.
            If IsDBNull(DataGridView1.CurrentRow.Cells("purchase_order_id").Value) Then
            Else
                Dim purchaseOrderId As Integer
                purchaseOrderId = DataGridView1.CurrentRow.Cells("purchase_order_id").Value
                ' Opens the purchase-order print page in the default browser, passing the id as
                ' the poid query parameter.
                Process.Start("https://www.shop-portal.example/_dashboard/go/print_purchase_order.html?poid=" & purchaseOrderId)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs for every cell that is painted and colours it by row values. It checks each column by
    ''' name first, so it works with whatever columns the grid has at the moment.
    ''' </summary>
    Private Sub DataGridView1_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting

        ' Negative row indices belong to header cells, which have no data row to read.
        If e.RowIndex < 0 Then
            Exit Sub
        End If

        ' The timing colours apply only when the grid has a "timing" column. The colour goes on
        ' the "DaysDiff" cell: red for "Vencida", yellow for "Por Vencer" and white for anything
        ' else.
        If DataGridView1.Columns("timing") Is Nothing Then
        Else
            If IsDBNull(DataGridView1.Rows(e.RowIndex).Cells("timing").Value) Then
            Else
                Dim timing As String
                timing = DataGridView1.Rows(e.RowIndex).Cells("timing").Value


                'sin vencer
                If timing = "Vencida" Then
                    DataGridView1.Rows(e.RowIndex).Cells("DaysDiff").Style.BackColor = Color.Red
                ElseIf timing = "Por Vencer" Then
                    DataGridView1.Rows(e.RowIndex).Cells("DaysDiff").Style.BackColor = Color.Yellow
                Else
                    DataGridView1.Rows(e.RowIndex).Cells("DaysDiff").Style.BackColor = Color.White
                End If
            End If
        End If

        'is_kit
        If DataGridView1.Columns("is_kit") Is Nothing Then
        Else
            If IsDBNull(DataGridView1.Rows(e.RowIndex).Cells("is_kit").Value) Then
            Else
                Dim IsKit As Integer
                IsKit = DataGridView1.Rows(e.RowIndex).Cells("is_kit").Value

                ' Kit rows (is_kit = 1) get a beige SKU and product name. Every other non-null
                ' value resets those cells to white, so a reused cell style never keeps an old
                ' colour.
                If IsKit = 1 Then
                    DataGridView1.Rows(e.RowIndex).Cells("seller_sku").Style.BackColor = Color.Beige
                    DataGridView1.Rows(e.RowIndex).Cells("product_name").Style.BackColor = Color.Beige
                Else
                    DataGridView1.Rows(e.RowIndex).Cells("seller_sku").Style.BackColor = Color.White
                    DataGridView1.Rows(e.RowIndex).Cells("product_name").Style.BackColor = Color.White
                End If
            End If
        End If

    End Sub
End Class
