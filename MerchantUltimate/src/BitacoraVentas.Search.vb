' Runs the sale-order line search for the BitacoraVentas form and shows the results in
' DataGridView1. The method reads the filter controls: two date pickers, the customer, supplier,
' status and channel-status list boxes, the order-type combo and the search box. It turns them
' into one MySQL query over sale order lines and their related rows, adding an " AND ..." piece
' for each active filter. The rows come back through ModelMain._GetDataSet. The grid is cleared
' before the query runs, so an early return on a reversed date range or on zero rows leaves it
' empty. Only a successful search rebuilds the columns, binds the rows and calls _getTotals, while
' MDIParent1.MDIMessage_lbl and GroupBox2 show progress and the row count.
Imports System.ComponentModel
Imports MerchantBLL
Imports System.Math
Imports MerchantBLL.Functions.Sale_Order
Imports MerchantBLL.Functions.ShipStation
Imports MerchantBLL.Controls.DataGridView
Imports Telerik.WinControls
Imports MerchantBLL.Base.Utils
Imports MerchantBLL.Functions.MyVentas
Imports MerchantBLL.Classes.Tiny
Imports MySqlConnector
Imports Telerik.WinControls.UI

Imports MerchantBLL.Functions

Imports MerchantBLL.Functions.Tracking
Imports MerchantBLL.Functions.Carrier
Imports MerchantBLL.DataAccess.DataAccess.Sales
Imports MerchantBLL.Entities.BitacoraVentas
Imports MerchantBLL.Classes.Supers
Imports MerchantBLL.Entities.SPI

Partial Public Class BitacoraVentas
    Inherits Telerik.WinControls.UI.RadForm

    Public Sub _SearchWarehouseDeliveryOrderList()
        ' The picker's Text is parsed with the current culture, so Convert.ToDateTime throws a
        ' FormatException if that text is not a readable date.
        Dim dayorder1 As DateTime = Convert.ToDateTime(Me.DateTimePicker1.Text) 'used to load this date
        ' Formatting as yyyy-MM-dd gives a fixed-width, zero-padded string. Comparing two such
        ' strings as text therefore gives the same order as comparing the dates, and the range
        ' check further down relies on this.
        Dim date_str1 As String = String.Format("{0:yyyy-MM-dd}", dayorder1)
        Dim dayorder2 As DateTime = Convert.ToDateTime(Me.DateTimePicker2.Text) 'used to load this date
        Dim date_str2 As String = String.Format("{0:yyyy-MM-dd}", dayorder2)

        ' Each selected id is written with a trailing comma and the last character is then cut, so
        ' ids 5 and 9 give "5,9," and then "5,9". With none selected in a list box, the join
        ' stays empty and that filter is skipped.
        Dim _
            customerIDs As String =
                    Me.CustomerIdLB.SelectedItems.Aggregate("",
                                                            Function(current, SelectItems) _
                                                                current & SelectItems("customer_id") & ",") 'Paso 2: Acumular Los Items
        customerIDs = customerIDs.Substring(0, Math.Max(0, customerIDs.Length - 1))
        ' Built the same way as customerIDs, from the supplier_id field of each selected row,
        ' giving a comma list such as "3,8" or an empty string.
        Dim _
            supplierIds As String =
                    Me.SupplierIdLB.SelectedItems.Aggregate("",
                                                            Function(current, SelectItems) _
                                                                current & SelectItems("supplier_id") & ",") 'Paso 2: Acumular Los Items
        supplierIds = supplierIds.Substring(0, Math.Max(0, supplierIds.Length - 1))
        ' The same comma join is run twice, once to build the text and once to measure its length,
        ' and then one character is cut. Statuses 2 and 11 give "2,11," (length 5), and
        ' Substring(0, 4) leaves "2,11". With nothing selected, the length is 0, Math.Max keeps
        ' the cut at 0, and the result is "".
        Dim _
            statusIds As String =
                    Me.StatusIdLB.SelectedItems.Aggregate("",
                                                          Function(current, SelectItems) _
                                                              current & SelectItems("sale_order_status_id") & ",") _
                                                                  .Substring(0, Math.Max(0, Me.StatusIdLB.SelectedItems.Aggregate(
                                                                      "",
                                                                      Function(current, SelectItems) _
                                                                          current &
                                                                          SelectItems("sale_order_status_id") & ",").
                                                                      Length - 1))
        Dim _
            channelStatusIds As String =
                    Me.ChannelStatusLB.SelectedItems.Aggregate("",
                                                          Function(current, SelectItems) _
                                                              current & SelectItems("status_name") & "','").Substring(0, Math.Max(0, Me.ChannelStatusLB.SelectedItems.Aggregate(
                                                                      "",
                                                                      Function(current, SelectItems) _
                                                                          current &
                                                                          SelectItems("status_name") & "','").
                                                                      Length - 2))
        ' SelectedValue must be set, or ToString fails. A value of 0 turns the order-type filter
        ' off further down.
        Dim _sale_order_type_id As Integer = CInt(OrderTypeCB.SelectedValue.ToString)

        Dim searchList As String, searchText As String
        Dim row_cnt As Integer

        searchText = SearchTxt.Text

        Dim ds_orderlist As DataSet
        ' One command carries both the SQL text, which grows by string concatenation below, and
        ' the parameters added for the search box.
        Dim command As New MySqlCommand
        ' The old columns and binding are removed before any check can return early. A rejected
        ' date range or an empty result therefore leaves an empty grid rather than stale rows.
        Me.DataGridView1.Columns.Clear()
        Me.DataGridView1.DataSource = Nothing


        ' In the query below, inner joins drop a line if its product view, supplier, header,
        ' status, customer, user or carrier row is missing. The location, order type and payment
        ' are left joins and come back null instead. carrier_name takes shipment_provider for
        ' customer_id 23 or 27 and the carrier table's name otherwise. Each purchase subquery
        ' matches on sod.flag plus product_id with LIMIT 1, so only one row's value shows when
        ' several match. date_assigned takes the earliest tracking row for its status, and the
        ' other date columns take the latest.
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."
        'Query Principal
        command.CommandText =
            "select `sod`.`sale_order_detail_id`                                                           AS `sale_order_detail_id`,
           `sod`.`sale_order_id`                                                                  AS `sale_order_id`,
           `sod`.`quantity`                                                                       AS `quantity`,
           `sod`.`unit_price_tax_inc`                                                             AS `unit_price_tax_inc`,
           `sod`.`unit_price_tax_exc`                                                             AS `unit_price_tax_exc`,
           (`sod`.`unit_price_tax_inc` * `sod`.`quantity`)                                        AS `total_price_tax_inc`,
           `sod`.`date_add`                                                                       AS `date_add`,
           `sod`.`product_id`                                                                     AS `product_id`,
           `p`.`supplier_id`                                                                      AS `supplier_id`,
           `p`.`category_id`                                                                      AS `category_id`,
           replace(`p`.`product_name`, '\r\n', '')                                                AS `product_name`,
           `p`.`reference`                                                                        AS `reference`,
           `p`.`cost_tax_inc`                                                                     AS `cost_tax_inc`,
           `p`.`cost_tax_exc`                                                                     AS `cost_tax_exc`,
           `p`.`codebar`                                                                          AS `codebar`,
           `p`.`seller_sku`                                                                       AS `seller_sku`,
           `p`.`is_kit`                                                                           AS `is_kit`,
           `s`.`supplier_name`                                                                    AS `supplier_name`,
           `s`.`supplier_fiscal_name`                                                             AS `supplier_fiscal_name`,
           `s`.`supplier_address1`                                                                AS `supplier_address1`,
           `s`.`supplier_address2`                                                                AS `supplier_address2`,
           `s`.`supplier_address3`                                                                AS `supplier_address3`,
           `s`.`supplier_zipcode`                                                                 AS `supplier_zipcode`,
           `s`.`supplier_phone`                                                                   AS `supplier_phone`,
           `s`.`supplier_tax_id`                                                                  AS `supplier_tax_id`,
           `s`.`contact_name`                                                                     AS `contact_name`,
           `s`.`contact_email`                                                                    AS `contact_email`,
           `soh`.`customer_id`                                                                    AS `customer_id`,
           `soh`.`user_id`                                                                        AS `user_id`,
           `soh`.`channel_id`                                                                     AS `channel_id`,
           `soh`.`sale_order_type_id`                                                             AS `sale_order_type_id`,
           `sot`.`order_sale_name`                                                                AS `sale_order_type_name`,
           `sod`.`sale_order_status_id`                                                           AS `sale_order_status_id`,
           `sos`.`status_name`                                                                    AS `status_name`,
           `c`.`customer_name`                                                                    AS `customer_name`,
           `u`.`user_name`                                                                        AS `user_name`,
           `soh`.`carrier_id`                                                                     AS `carrier_id`,
           `soh`.`shipping_recipient`                                                             AS `shipping_recipient`,
           `soh`.`shipping_address1`                                                              AS `shipping_address1`,
           `soh`.`shipping_address2`                                                              AS `shipping_address2`,
           `soh`.`shipping_city`                                                                  AS `shipping_city`,
           `soh`.`shipping_zipcode`                                                               AS `shipping_zipcode`,
           `soh`.`shipping_phone`                                                                 AS `shipping_phone`,
           `soh`.`shipping_cost`                                                                  AS `shipping_cost`,
           replace(`soh`.`comments`,'\r\n','')                                                    AS `comments`,
           `p`.`active`                                                                           AS `active`,
           `w`.`warehouse_id`                                                                     AS `warehouse_id`,
           `w`.`warehouse_name`                                                                   AS `warehouse_name`,
           `w`.`warehouse_type_id`                                                                AS `warehouse_type_id`,
           `w`.`location_id`                                                                      AS `location_id`,
           `w`.`location_name`                                                                    AS `location_name`,
           `w`.`location_type_id`                                                                 AS `location_type_id`,
           `w`.`barcode`                                                                          AS `location_barcode`,
           `soh`.`location_id_kit`                                                                AS `location_id_kit`,
           `sod`.`quantity_shipped`                                                               AS `quantity_shipped`,
           `sod`.`combination`                                                                    AS `combination`,
           `soh`.`reference_order_number`                                                         AS `reference_order_number`,
           `sod`.`flag`                                                                           AS `purchase_order_id`,
           `soh`.`count_items`                                                                    AS `count_items`,
           `soh`.`shipping_id_number`                                                             AS `shipping_id_number`,
           `soh`.`mediation_status`                                                               AS `mediation_status`,
           `p`.`unit_cost_tax_exc_last_rec`                                                       AS `unit_cost_tax_exc_last_rec`,
           `soh`.`canceled_comments`                                            AS `canceled_comments`,
           `sopl`.`payment_name`                                                AS `payment_name`,
           `soh`.`multiguia_flag`                                               AS `multiguia_flag`,
           `soh`.`carrier_shipping_status`                                      AS `carrier_shipping_status`,
           `sod`.`product_avg_cost`                                             AS `product_avg_cost`,
           (case
                when (`soh`.`customer_id` = 23) then `soh`.`shipment_provider`
                when (`soh`.`customer_id` = 27) then `soh`.`shipment_provider`
                else `carrier`.`carrier_name` end)                  AS `carrier_name`,
           `soh`.`shipping_status`                                              AS `ml_shipping_status`,
           (IF(isnull(replace(`soh`.`tracking_number`,'\t','')), 'NA', replace(`soh`.`tracking_number`,'\t',''))) AS `tracking_number`,
           (select `y`.`status_name`
            from (`purchase_order_detail` `x`
                     join `purchase_order_status` `y` on `x`.`purchase_order_status_id` = `y`.`purchase_order_status_id`)
            where `x`.`purchase_order_id` = `sod`.`flag` and `x`.`product_id` = `sod`.`product_id`
            limit 1)                                                            AS `purchase_line_status_id`,
           (select `x`.`unit_cost_tax_exc`
            from `purchase_order_detail` `x`
            where `x`.`purchase_order_id` = `sod`.`flag` and `x`.`product_id` = `sod`.`product_id`
            limit 1)                                                            AS `purchase_unit_cost_tax_exc`,
           (select `x`.`discount`
            from `purchase_order_detail` `x`
            where `x`.`purchase_order_id` = `sod`.`flag` and `x`.`product_id` = `sod`.`product_id`
            limit 1)                                                            AS `purchase_unit_cost_discount`,
           '0'                                                                                    AS `comission`,
           '0'                                                                                    AS `shipping_amount`,
           (SELECT xt.date_created FROM sale_order_tracking as xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id = 6 ORDER BY xt.date_created ASC LIMIT 1) as date_assigned,
           (SELECT xt.date_created FROM sale_order_tracking as xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id = 7 ORDER BY xt.date_created DESC LIMIT 1) as date_printed,
           (SELECT xt.date_created FROM sale_order_tracking as xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id = 2 ORDER BY xt.date_created DESC LIMIT 1) as date_packed,
           (SELECT xt.date_created FROM sale_order_tracking as xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id = 11 ORDER BY xt.date_created DESC LIMIT 1) as date_shipped,
           (SELECT xt.date_created FROM sale_order_tracking as xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id IN ( 14 ) ORDER BY xt.date_created DESC LIMIT 1) as date_return,
           `sod`.`item_id`                                             AS `item_id`, 
              _getObtieneUUID(sod.sale_order_id) as `UUID`,
              _getFacturas(sod.sale_order_id,c.customer_id) as `Total_facturas`,
              _getNotas (sod.sale_order_id, c.customer_id) as `Total_notas`,
           `soh`.`shipping_type`                                             AS `shipping_type`
    from ((((((((((`sale_order_detail` `sod` join `mu_v_productinfo_wo_stock` `p` on `sod`.`product_id` = `p`.`product_id`) join `supplier` `s` on `p`.`supplier_id` = `s`.`supplier_id`) join `sale_order_header` `soh` on `sod`.`sale_order_id` = `soh`.`sale_order_id`) join `sale_order_status` `sos` on `sod`.`sale_order_status_id` = `sos`.`sale_order_status_id`) join `customer` `c` on `soh`.`customer_id` = `c`.`customer_id`) join `user` `u` on `soh`.`user_id` = `u`.`user_id`) join `carrier` on `carrier`.`carrier_id` = `soh`.`carrier_id`) left join `mu_v_locationinfo` `w` on `w`.`location_id` = `soh`.`warehouse_id`) left join `sale_order_type` `sot` on `sot`.`sale_order_type_id` = `soh`.`sale_order_type_id`)
             left join `sale_order_payment_list` `sopl` on `sopl`.`payment_id` = `soh`.`payment_id`)
    where 1=1 "

        ' Text of three characters or fewer is ignored, so "123" adds no filter. Every filter from
        ' here on starts with " AND", which works because the base query ends with "where 1=1 ".
        If Len(searchText) > 3 Then
            ' Splitting on commas lets several ids be searched at once. "1001, 1002" gives the
            ' pieces "1001" and " 1002", which are trimmed before binding, and a trailing comma
            ' yields one empty piece.
            Dim searchValues() As String = searchText.Split(","c)
            Dim searchParams As New List(Of String)
            For i As Integer = 0 To searchValues.Length - 1
                searchParams.Add("@search" & i)
                ' Each piece gets its own numbered parameter, @search0, @search1 and so on, so the
                ' IN lists below hold parameter names rather than typed values.
                command.Parameters.AddWithValue("@search" & i, searchValues(i).Trim())
            Next
            ' For two pieces, searchList is "@search0,@search1", and that same list is reused in
            ' the three IN clauses.
            searchList = String.Join(",", searchParams)
            ' The LIKE tests use the whole untrimmed text, commas included. "1001, 1002" therefore
            ' only matches a SKU, name or tracking number that contains that entire string.
            command.Parameters.AddWithValue("@searchText", searchText)
            ' A line matches if any of these holds: its order id, its flag or its reference number
            ' is one of the pieces, or its seller SKU, product name or tracking number contains
            ' the full text.
            command.CommandText = command.CommandText & " AND (sod.sale_order_id in (" & searchList & ") OR sod.flag in (" & searchList &
                                  ") OR soh.reference_order_number in (" & searchList & ") OR p.seller_sku like CONCAT('%', @searchText, " &
                                  "'%') OR p.product_name like CONCAT('%', @searchText, '%') OR soh.tracking_number like CONCAT('%', @searchText, '%'))"
        End If

        '''Agregar filtri depende de los datos llenos en Filtros
        If chb_FilterByDate.Checked = True Then
            ' This is a string comparison of the ISO-formatted dates. If the end day is earlier
            ' than the start day, both pickers are reset to today, a message is shown and the
            ' method returns before any query runs.
            If date_str1 > date_str2 Then
                Me.DateTimePicker1.Value = Today
                Me.DateTimePicker2.Value = Today
                RadMessageBox.Show("La fecha final debe ser posterior a la inicial.", "Fecha incorrecta",
                                   MessageBoxButtons.OK, RadMessageIcon.Error)
                Return
            End If
        Else
            ' "0" marks the date filter as off. The date block below then falls back to the last
            ' two months.
            date_str1 = "0"
            date_str2 = "0"
        End If


        ' An empty list adds no filter, and neither does a list that is exactly "0". Selecting
        ' only the row whose customer_id is 0 therefore means all customers, while "0,5" still
        ' filters to those two ids.
        If Len(customerIDs) > 0 And customerIDs <> "0" Then
            command.CommandText = command.CommandText & " AND soh.customer_id in (" & customerIDs & ")"
        End If

        ' Same rule as the customer filter: an empty list or a lone "0" means no supplier filter.
        If Len(supplierIds) > 0 And supplierIds <> "0" Then
            command.CommandText = command.CommandText & " AND p.supplier_id in (" & supplierIds & ")"
        End If

        ' Same rule for the line status: statusIds of "" or "0" leaves every status in the result.
        If Len(statusIds) > 0 And statusIds <> "0" Then
            command.CommandText = command.CommandText & " AND sod.sale_order_status_id in (" & statusIds & ")"
        End If

        ' The order type is an Integer from CInt, so it is appended as a plain number, and a value
        ' of 0 leaves the type unfiltered.
        If _sale_order_type_id <> 0 Then
            command.CommandText = command.CommandText & " AND soh.sale_order_type_id = " & _sale_order_type_id
        End If

        ' The list already has its inner quotes and closing quote, so only the opening "('" is
        ' added here. A line matches if either its shipping_substatus or its shipping_status is in
        ' the list.
        If Len(channelStatusIds) > 0 And channelStatusIds <> "0" Then
            If channelStatusIds <> "--Todos--'" Then
                command.CommandText = command.CommandText &
                                      " AND (soh.shipping_substatus IN ('" & channelStatusIds & ") OR `soh`.`shipping_status` in ('" &
                                      channelStatusIds & ") )  "
            End If
        End If


        ' Both strings differ from "0" only when chb_FilterByDate is checked, because otherwise
        ' they were both set to "0" above.
        If date_str1 <> "0" And date_str2 <> "0" Then 'Si FechaInicio Y Fecha Fin no estan En 0

            ' For a single day, LIKE '%yyyy-MM-dd%' matches any date_add whose text contains that
            ' day. Different days use a half-open range from the start day up to, but not
            ' including, the day after the end day, so every time on the end day is included.
            If date_str1 = date_str2 Then ' Si FechaInicio  = FechaFin
                command.CommandText = command.CommandText & " AND sod.date_add like '%" & date_str1 & "%'"
            Else
                command.CommandText = command.CommandText & " AND sod.date_add >= '" & date_str1 & "' AND sod.date_add < DATE_ADD('" &
                                      date_str2 & "', INTERVAL 1 DAY)" ' Buscarla entre FechaInicio Y FechaFin                    
            End If

        Else ' Si no esta lleno el filtro de fechas
            ' With the date filter off, the search is limited to lines added from two months
            ' before the server's current date onward.
            command.CommandText = command.CommandText &
                                  " AND sod.date_add >= (DATE_SUB(CURDATE(), INTERVAL 2 MONTH))" 'Buscarla en ultimos 2 Meses

        End If

        '---------------------------------------------------------------------------------

        command.CommandText = command.CommandText & " AND p.product_id <> 30100"
        ' ORDER BY has to be the last clause, so it is appended after every filter. Sorting by
        ' sale_order_id keeps the lines of one order next to each other in the grid.
        command.CommandText = command.CommandText & " ORDER BY sod.sale_order_id"

        ' The first table of the returned DataSet holds the query rows, and both the row count and
        ' the grid binding read it.
        ds_orderlist = ModelMain._GetDataSet(command, "ds_orderlist")
        row_cnt = ds_orderlist.Tables(0).Rows.Count
        ' With zero rows, the count label is set, a message is shown and the method exits. The
        ' grid stays empty and _getTotals is not called.
        If row_cnt <= 0 Then
            Me.GroupBox2.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Exit Sub
        End If
        Me.GroupBox2.Text = "Resultado: " & row_cnt & " registros"
        ' Turning off auto-generation makes the grid show only the columns set up here. A query
        ' alias with no column here, such as comments, is not displayed.
        Me.DataGridView1.AutoGenerateColumns = False
        ' This creates 49 text columns at indexes 0 to 48. Inserting the checkbox column at index
        ' 0 shifts them to 1 to 49, which is why Columns(49) exists below, for 50 columns in
        ' total.
        Me.DataGridView1.ColumnCount = 49

        ' The checkbox column has no DataPropertyName, so it is unbound and its values are not
        ' part of the query results.
        Dim chk As New DataGridViewCheckBoxColumn
        chk.HeaderText = ""
        chk.Width = 25
        chk.Name = "chk"
        Me.DataGridView1.Columns.Insert(0, chk)
        ' Each text column gets a Name for lookup and a DataPropertyName that must equal an alias
        ' in the query's select list. If it does not match, that column stays blank after binding.
        Me.DataGridView1.Columns(1).Name = "count_items"
        Me.DataGridView1.Columns(1).HeaderText = "#Items"
        Me.DataGridView1.Columns(1).DataPropertyName = "count_items"
        Me.DataGridView1.Columns(1).Width = 10
        Me.DataGridView1.Columns(1).ReadOnly = True
        Me.DataGridView1.Columns(1).Visible = True
        Me.DataGridView1.Columns(2).Name = "sale_order_id"
        Me.DataGridView1.Columns(2).HeaderText = "#SO_iD"
        Me.DataGridView1.Columns(2).DataPropertyName = "sale_order_id"
        Me.DataGridView1.Columns(2).Width = 60
        Me.DataGridView1.Columns(2).ReadOnly = True
        Me.DataGridView1.Columns(3).Name = "status_name"
        Me.DataGridView1.Columns(3).HeaderText = "EstatusMerchant"
        Me.DataGridView1.Columns(3).DataPropertyName = "status_name"
        Me.DataGridView1.Columns(3).ReadOnly = True
        Me.DataGridView1.Columns(3).Width = 50

        ' Despite its name, ml_shipping_status is the header's shipping_status aliased in the
        ' query, and it is the same field the channel-status filter tests.
        Me.DataGridView1.Columns(4).Name = "ml_shipping_status"
        Me.DataGridView1.Columns(4).HeaderText = "EstatusCanal"
        Me.DataGridView1.Columns(4).DataPropertyName = "ml_shipping_status"
        Me.DataGridView1.Columns(4).ReadOnly = True
        Me.DataGridView1.Columns(4).Width = 50

        Me.DataGridView1.Columns(5).Name = "reference_order_number"
        Me.DataGridView1.Columns(5).HeaderText = "OrdenCanal"
        Me.DataGridView1.Columns(5).DataPropertyName = "reference_order_number"
        Me.DataGridView1.Columns(5).Width = 70
        Me.DataGridView1.Columns(5).ReadOnly = True

        ' The header says SKU, but this column is bound to the internal product_id. The seller's
        ' own SKU is in the next column.
        Me.DataGridView1.Columns(6).Name = "product_id"
        Me.DataGridView1.Columns(6).HeaderText = "SKU"
        Me.DataGridView1.Columns(6).DataPropertyName = "product_id"
        Me.DataGridView1.Columns(6).Width = 50
        Me.DataGridView1.Columns(6).ReadOnly = True
        Me.DataGridView1.Columns(7).Name = "seller_sku"
        Me.DataGridView1.Columns(7).HeaderText = "SellerSku"
        Me.DataGridView1.Columns(7).DataPropertyName = "seller_sku"
        Me.DataGridView1.Columns(7).Width = 70
        Me.DataGridView1.Columns(7).ReadOnly = True

        ' No Width is set for product_name and supplier_name. With auto-sizing off, they keep the
        ' grid's default width and the user can drag them wider.
        Me.DataGridView1.Columns(8).Name = "product_name"
        Me.DataGridView1.Columns(8).HeaderText = "Item"
        Me.DataGridView1.Columns(8).DataPropertyName = "product_name"
        Me.DataGridView1.Columns(8).ReadOnly = True
        Me.DataGridView1.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        Me.DataGridView1.Columns(8).Resizable = DataGridViewTriState.True

        Me.DataGridView1.Columns(9).Name = "supplier_name"
        Me.DataGridView1.Columns(9).HeaderText = "Proveedor"
        Me.DataGridView1.Columns(9).DataPropertyName = "supplier_name"
        Me.DataGridView1.Columns(9).ReadOnly = True
        Me.DataGridView1.Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        Me.DataGridView1.Columns(9).Resizable = DataGridViewTriState.True

        Me.DataGridView1.Columns(10).Name = "quantity"
        Me.DataGridView1.Columns(10).HeaderText = "Cant"
        Me.DataGridView1.Columns(10).DataPropertyName = "quantity"
        Me.DataGridView1.Columns(10).Width = 30
        Me.DataGridView1.Columns(10).ReadOnly = True

        ' purchase_order_id is sod.flag under a new alias. The same flag is what the three
        ' purchase subqueries match on.
        Me.DataGridView1.Columns(11).Name = "purchase_order_id"
        Me.DataGridView1.Columns(11).HeaderText = "#PO_iD"
        Me.DataGridView1.Columns(11).DataPropertyName = "purchase_order_id"
        Me.DataGridView1.Columns(11).Width = 70
        Me.DataGridView1.Columns(11).ReadOnly = True

        ' Although it is called an id, this column holds the purchase status name text returned by
        ' the subquery. It is null when no purchase line matches.
        Me.DataGridView1.Columns(12).Name = "purchase_line_status_id"
        Me.DataGridView1.Columns(12).HeaderText = "#PO_Estatus"
        Me.DataGridView1.Columns(12).DataPropertyName = "purchase_line_status_id"
        Me.DataGridView1.Columns(12).Width = 70
        Me.DataGridView1.Columns(12).ReadOnly = True

        Me.DataGridView1.Columns(13).Name = "user_name"
        Me.DataGridView1.Columns(13).HeaderText = "Usuario"
        Me.DataGridView1.Columns(13).DataPropertyName = "user_name"
        Me.DataGridView1.Columns(13).Width = 70
        Me.DataGridView1.Columns(13).ReadOnly = True

        Me.DataGridView1.Columns(14).Name = "date_add"
        Me.DataGridView1.Columns(14).HeaderText = "FechaCreacion"
        Me.DataGridView1.Columns(14).DataPropertyName = "date_add"
        Me.DataGridView1.Columns(14).Width = 70
        Me.DataGridView1.Columns(14).ReadOnly = True

        Me.DataGridView1.Columns(15).Name = "customer_name"
        Me.DataGridView1.Columns(15).HeaderText = "Cliente"
        Me.DataGridView1.Columns(15).DataPropertyName = "customer_name"
        Me.DataGridView1.Columns(15).Width = 70
        Me.DataGridView1.Columns(15).ReadOnly = True

        ' This shows the CASE result: the header's shipment_provider for customer_id 23 or 27, and
        ' the joined carrier_name for every other customer.
        Me.DataGridView1.Columns(16).Name = "carrier_name"
        Me.DataGridView1.Columns(16).HeaderText = "Paqueteria"
        Me.DataGridView1.Columns(16).DataPropertyName = "carrier_name"
        Me.DataGridView1.Columns(16).Width = 70
        Me.DataGridView1.Columns(16).ReadOnly = True

        ' Tabs are stripped from the tracking number in the query, and a null tracking number
        ' shows as NA.
        Me.DataGridView1.Columns(17).Name = "tracking_number"
        Me.DataGridView1.Columns(17).HeaderText = "TrackingNumber"
        Me.DataGridView1.Columns(17).DataPropertyName = "tracking_number"
        Me.DataGridView1.Columns(17).Width = 70
        Me.DataGridView1.Columns(17).ReadOnly = True

        Me.DataGridView1.Columns(18).Name = "carrier_shipping_status"
        Me.DataGridView1.Columns(18).HeaderText = "EstatusPaqueteria"
        Me.DataGridView1.Columns(18).DataPropertyName = "carrier_shipping_status"
        Me.DataGridView1.Columns(18).Width = 70
        Me.DataGridView1.Columns(18).ReadOnly = True

        Me.DataGridView1.Columns(19).Name = "sale_order_detail_id"
        Me.DataGridView1.Columns(19).HeaderText = "Linea"
        Me.DataGridView1.Columns(19).DataPropertyName = "sale_order_detail_id"
        Me.DataGridView1.Columns(19).Width = 70
        Me.DataGridView1.Columns(19).ReadOnly = True


        Me.DataGridView1.Columns(20).Name = "warehouse_name"
        Me.DataGridView1.Columns(20).HeaderText = "Almacen"
        Me.DataGridView1.Columns(20).DataPropertyName = "warehouse_name"
        Me.DataGridView1.Columns(20).Width = 70
        Me.DataGridView1.Columns(20).ReadOnly = True

        ' Hidden columns such as customer_id, shipping_recipient, codebar, sale_order_status_id
        ' and supplier_id are still bound, so each row carries their values without showing them.
        Me.DataGridView1.Columns(21).Name = "customer_id"
        Me.DataGridView1.Columns(21).HeaderText = "CustomerId"
        Me.DataGridView1.Columns(21).DataPropertyName = "customer_id"
        Me.DataGridView1.Columns(21).Width = 10
        Me.DataGridView1.Columns(21).ReadOnly = True
        Me.DataGridView1.Columns(21).Visible = False

        Me.DataGridView1.Columns(22).Name = "shipping_recipient"
        Me.DataGridView1.Columns(22).HeaderText = "ShippingRecipient"
        Me.DataGridView1.Columns(22).DataPropertyName = "shipping_recipient"
        Me.DataGridView1.Columns(22).Width = 10
        Me.DataGridView1.Columns(22).ReadOnly = True
        Me.DataGridView1.Columns(22).Visible = False

        Me.DataGridView1.Columns(23).Name = "shipping_id_number"
        Me.DataGridView1.Columns(23).HeaderText = "CartNo."
        Me.DataGridView1.Columns(23).DataPropertyName = "shipping_id_number"
        Me.DataGridView1.Columns(23).Width = 10
        Me.DataGridView1.Columns(23).ReadOnly = True
        Me.DataGridView1.Columns(23).Visible = True

        Me.DataGridView1.Columns(24).Name = "codebar"
        Me.DataGridView1.Columns(24).HeaderText = "Barcode"
        Me.DataGridView1.Columns(24).DataPropertyName = "codebar"
        Me.DataGridView1.Columns(24).Width = 10
        Me.DataGridView1.Columns(24).ReadOnly = True
        Me.DataGridView1.Columns(24).Visible = False


        ' The three cost columns come from different sources: the line's stored average cost, the
        ' product view's last received unit cost, and the matched purchase line's cost.
        Me.DataGridView1.Columns(25).Name = "product_avg_cost"
        Me.DataGridView1.Columns(25).HeaderText = "CostoProm"
        Me.DataGridView1.Columns(25).DataPropertyName = "product_avg_cost"
        Me.DataGridView1.Columns(25).Width = 10
        Me.DataGridView1.Columns(25).ReadOnly = True
        Me.DataGridView1.Columns(25).Visible = True

        Me.DataGridView1.Columns(26).Name = "unit_cost_tax_exc_last_rec"
        Me.DataGridView1.Columns(26).HeaderText = "CostoUltEntrada"
        Me.DataGridView1.Columns(26).DataPropertyName = "unit_cost_tax_exc_last_rec"
        Me.DataGridView1.Columns(26).Width = 10
        Me.DataGridView1.Columns(26).ReadOnly = True
        Me.DataGridView1.Columns(26).Visible = True

        ' The purchase cost and discount come from LIMIT 1 subqueries on sod.flag and product_id.
        ' They are null when the line has no matching purchase detail.
        Me.DataGridView1.Columns(27).Name = "purchase_unit_cost_tax_exc"
        Me.DataGridView1.Columns(27).HeaderText = "CostoPO"
        Me.DataGridView1.Columns(27).DataPropertyName = "purchase_unit_cost_tax_exc"
        Me.DataGridView1.Columns(27).Width = 10
        Me.DataGridView1.Columns(27).ReadOnly = True
        Me.DataGridView1.Columns(27).Visible = True

        Me.DataGridView1.Columns(28).Name = "purchase_unit_cost_discount"
        Me.DataGridView1.Columns(28).HeaderText = "DescuentoPO"
        Me.DataGridView1.Columns(28).DataPropertyName = "purchase_unit_cost_discount"
        Me.DataGridView1.Columns(28).Width = 10
        Me.DataGridView1.Columns(28).ReadOnly = True
        Me.DataGridView1.Columns(28).Visible = True

        Me.DataGridView1.Columns(29).Name = "is_kit"
        Me.DataGridView1.Columns(29).HeaderText = "Kit"
        Me.DataGridView1.Columns(29).DataPropertyName = "is_kit"
        Me.DataGridView1.Columns(29).Width = 10
        Me.DataGridView1.Columns(29).ReadOnly = True
        Me.DataGridView1.Columns(29).Visible = True

        Me.DataGridView1.Columns(30).Name = "sale_order_status_id"
        Me.DataGridView1.Columns(30).HeaderText = "sale_order_status_id"
        Me.DataGridView1.Columns(30).DataPropertyName = "sale_order_status_id"
        Me.DataGridView1.Columns(30).Width = 10
        Me.DataGridView1.Columns(30).ReadOnly = True
        Me.DataGridView1.Columns(30).Visible = False

        Me.DataGridView1.Columns(31).Name = "supplier_id"
        Me.DataGridView1.Columns(31).HeaderText = "supplier_id"
        Me.DataGridView1.Columns(31).DataPropertyName = "supplier_id"
        Me.DataGridView1.Columns(31).Width = 10
        Me.DataGridView1.Columns(31).ReadOnly = True
        Me.DataGridView1.Columns(31).Visible = False

        ' sale_order_type_name comes through a left join, so a header whose type has no match
        ' shows an empty cell rather than losing the line.
        Me.DataGridView1.Columns(32).Name = "sale_order_type_name"
        Me.DataGridView1.Columns(32).HeaderText = "TipoVenta"
        Me.DataGridView1.Columns(32).DataPropertyName = "sale_order_type_name"
        Me.DataGridView1.Columns(32).Width = 10
        Me.DataGridView1.Columns(32).ReadOnly = True
        Me.DataGridView1.Columns(32).Visible = True

        Me.DataGridView1.Columns(33).Name = "unit_price_tax_inc"
        Me.DataGridView1.Columns(33).HeaderText = "PVPUnitario"
        Me.DataGridView1.Columns(33).DataPropertyName = "unit_price_tax_inc"
        Me.DataGridView1.Columns(33).Width = 10
        Me.DataGridView1.Columns(33).ReadOnly = True
        Me.DataGridView1.Columns(33).Visible = True

        ' total_price_tax_inc is computed in SQL as unit price times quantity. Two units at 150.00
        ' show 300.00.
        Me.DataGridView1.Columns(34).Name = "total_price_tax_inc"
        Me.DataGridView1.Columns(34).HeaderText = "PVPTotal"
        Me.DataGridView1.Columns(34).DataPropertyName = "total_price_tax_inc"
        Me.DataGridView1.Columns(34).Width = 10
        Me.DataGridView1.Columns(34).ReadOnly = True
        Me.DataGridView1.Columns(34).Visible = True

        ' Both comission and shipping_amount are the constant '0' selected in the query, so every
        ' row shows 0 in these two columns.
        Me.DataGridView1.Columns(35).Name = "comission"
        Me.DataGridView1.Columns(35).HeaderText = "ComisionVenta"
        Me.DataGridView1.Columns(35).DataPropertyName = "comission"
        Me.DataGridView1.Columns(35).Width = 10
        Me.DataGridView1.Columns(35).ReadOnly = True
        Me.DataGridView1.Columns(35).Visible = True

        Me.DataGridView1.Columns(36).Name = "shipping_amount"
        Me.DataGridView1.Columns(36).HeaderText = "CostoEnvio"
        Me.DataGridView1.Columns(36).DataPropertyName = "shipping_amount"
        Me.DataGridView1.Columns(36).Width = 10
        Me.DataGridView1.Columns(36).ReadOnly = True
        Me.DataGridView1.Columns(36).Visible = True

        Me.DataGridView1.Columns(37).Name = "canceled_comments"
        Me.DataGridView1.Columns(37).HeaderText = "RazonCancelacion"
        Me.DataGridView1.Columns(37).DataPropertyName = "canceled_comments"
        Me.DataGridView1.Columns(37).Width = 10
        Me.DataGridView1.Columns(37).ReadOnly = True
        Me.DataGridView1.Columns(37).Visible = True

        Me.DataGridView1.Columns(38).Name = "mediation_status"
        Me.DataGridView1.Columns(38).HeaderText = "mediation_status"
        Me.DataGridView1.Columns(38).DataPropertyName = "mediation_status"
        Me.DataGridView1.Columns(38).Width = 10
        Me.DataGridView1.Columns(38).ReadOnly = True
        Me.DataGridView1.Columns(38).Visible = True

        Me.DataGridView1.Columns(39).Name = "payment_name"
        Me.DataGridView1.Columns(39).HeaderText = "FormaPago"
        Me.DataGridView1.Columns(39).DataPropertyName = "payment_name"
        Me.DataGridView1.Columns(39).Width = 10
        Me.DataGridView1.Columns(39).ReadOnly = True
        Me.DataGridView1.Columns(39).Visible = True

        ' The tracking dates are filled from sale_order_tracking by status id: the earliest row
        ' for 6, and the latest row for 7, 2, 11 and 14 in that column order. A cell is null if
        ' the order never reached that status.
        Me.DataGridView1.Columns(40).Name = "date_assigned"
        Me.DataGridView1.Columns(40).HeaderText = "FechaAsignacion"
        Me.DataGridView1.Columns(40).DataPropertyName = "date_assigned"
        Me.DataGridView1.Columns(40).Width = 70
        Me.DataGridView1.Columns(40).ReadOnly = True

        Me.DataGridView1.Columns(41).Name = "date_printed"
        Me.DataGridView1.Columns(41).HeaderText = "FechaImpresion"
        Me.DataGridView1.Columns(41).DataPropertyName = "date_printed"
        Me.DataGridView1.Columns(41).Width = 70
        Me.DataGridView1.Columns(41).ReadOnly = True

        Me.DataGridView1.Columns(42).Name = "date_packed"
        Me.DataGridView1.Columns(42).HeaderText = "FechaEmpaque"
        Me.DataGridView1.Columns(42).DataPropertyName = "date_packed"
        Me.DataGridView1.Columns(42).Width = 70
        Me.DataGridView1.Columns(42).ReadOnly = True

        Me.DataGridView1.Columns(43).Name = "date_shipped"
        Me.DataGridView1.Columns(43).HeaderText = "FechaEmbarque"
        Me.DataGridView1.Columns(43).DataPropertyName = "date_shipped"
        Me.DataGridView1.Columns(43).Width = 70
        Me.DataGridView1.Columns(43).ReadOnly = True

        Me.DataGridView1.Columns(44).Name = "date_return"
        Me.DataGridView1.Columns(44).HeaderText = "FechaDevolucion"
        Me.DataGridView1.Columns(44).DataPropertyName = "date_return"
        Me.DataGridView1.Columns(44).Width = 70
        Me.DataGridView1.Columns(44).ReadOnly = True

        Me.DataGridView1.Columns(45).Name = "item_id"
        Me.DataGridView1.Columns(45).HeaderText = "item_id"
        Me.DataGridView1.Columns(45).DataPropertyName = "item_id"
        Me.DataGridView1.Columns(45).Width = 70
        Me.DataGridView1.Columns(45).ReadOnly = True

        ' UUID, Total_facturas and Total_notas are computed per row by the database functions
        ' named in the select list, using the order id and the customer id.
        Me.DataGridView1.Columns(46).Name = "UUID"
        Me.DataGridView1.Columns(46).HeaderText = "UUID"
        Me.DataGridView1.Columns(46).DataPropertyName = "UUID"
        Me.DataGridView1.Columns(46).Width = 70
        Me.DataGridView1.Columns(46).ReadOnly = True

        Me.DataGridView1.Columns(47).Name = "Total_facturas"
        Me.DataGridView1.Columns(47).HeaderText = "Facturas"
        Me.DataGridView1.Columns(47).DataPropertyName = "Total_facturas"
        Me.DataGridView1.Columns(47).Width = 70
        Me.DataGridView1.Columns(47).ReadOnly = True

        Me.DataGridView1.Columns(48).Name = "Total_notas"
        Me.DataGridView1.Columns(48).HeaderText = "Notas"
        Me.DataGridView1.Columns(48).DataPropertyName = "Total_notas"
        Me.DataGridView1.Columns(48).Width = 70
        Me.DataGridView1.Columns(48).ReadOnly = True

        ' This is the last index the grid holds: 49 text columns shifted by one after the checkbox
        ' insert.
        Me.DataGridView1.Columns(49).Name = "shipping_type"
        Me.DataGridView1.Columns(49).HeaderText = "TML"
        Me.DataGridView1.Columns(49).DataPropertyName = "shipping_type"
        Me.DataGridView1.Columns(49).Width = 70
        Me.DataGridView1.Columns(49).ReadOnly = True

        ' Binding happens only after every column's DataPropertyName is set, so each data field
        ' lands in its prepared column.
        Me.DataGridView1.DataSource = ds_orderlist.Tables(0)
        MDIParent1.MDIMessage_lbl.Text = "..."
        ' _getTotals runs only after rows are bound, because both early exits above return before
        ' reaching this call.
        _getTotals()

    End Sub

End Class
