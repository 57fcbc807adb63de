' Runs the sale-line search behind the assignment view of the sales log and shows the result in
' DataGridView1. The only method reads the date pickers and the customer, supplier, status,
' channel-status and order-type selectors. It builds one MySqlCommand from a fixed select that
' joins each sale order detail line with its product, supplier, header, status, customer, user and
' carrier rows. It then appends one " AND ..." clause per active filter and orders by sale order.
' The command goes to _GetDataSet. When rows come back, the grid is rebuilt column by column and
' bound to the first table, and _getTotals runs last so it sees the new data.
Imports System.ComponentModel
Imports System.Drawing.Text
Imports System.Runtime.CompilerServices
Imports HtmlAgilityPack
Imports IDAutomation.LinearBarCode
Imports MerchantBLLWinForm
Imports MerchantUltimate.ModelMain
Imports MerchantWebAPI
Imports MySqlConnector
Imports Newtonsoft.Json.Linq
Imports PdfPrintingNet
Imports Telerik.Data.Core.Fields
Imports Telerik.WinControls
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Localization

Partial Public Class BitacoraVentas
    Inherits RadForm

    ''' <summary>
    ''' Takes no arguments and returns nothing. All input comes from form controls, and all output
    ''' goes to DataGridView1, GroupBox2's caption, the MDI parent's status label and message boxes.
    ''' The grid is cleared before the date range is validated, so an inverted range still leaves
    ''' the grid empty.
    ''' </summary>
    Public Sub _SearchWarehouseDeliveryOrderListAsignacion()

        ' The picker's Text is parsed back to a Date with the current culture and reformatted as
        ' yyyy-MM-dd. MySQL compares dates in that form, and it also makes the later text
        ' comparison of StartDate and EndDate follow calendar order.
        Dim _StartDate As Date = Convert.ToDateTime(DateTimePicker1.Text)
        Dim StartDate As String = String.Format("{0:yyyy-MM-dd}", _StartDate)
        Dim _EndDate As Date = Convert.ToDateTime(DateTimePicker2.Text)
        Dim EndDate As String = String.Format("{0:yyyy-MM-dd}", _EndDate)
        ' Each selected item is read by its column name, and each id is followed by a comma. For
        ' example, customers 3 and 5 give "3,5,", and the TrimEnd below leaves "3,5", ready to
        ' drop into an IN list. With nothing selected the result is an empty string, which skips
        ' the customer filter.
        Dim CustomerStr As String = CustomerIdLB.SelectedItems.Aggregate("", Function(current, SelectItems) current & SelectItems("customer_id") & ",")
        CustomerStr = CustomerStr.TrimEnd(","c)
        ' Same joining pattern as the customer list, producing the supplier ids later matched
        ' against p.supplier_id.
        Dim SupplierStr As String = SupplierIdLB.SelectedItems.Aggregate("", Function(current, SelectItems) current & SelectItems("supplier_id") & ",")
        SupplierStr = SupplierStr.TrimEnd(","c)
        ' Same joining pattern, producing the status ids later matched against the line's
        ' sale_order_status_id, not the header's.
        Dim StatusStr As String = StatusIdLB.SelectedItems.Aggregate("", Function(current, SelectItems) current & SelectItems("sale_order_status_id") & ",")
        StatusStr = StatusStr.TrimEnd(","c)
        ' Channel statuses are text, so each name is followed by "','" to build a quoted list.
        ' Names A and B give "A','B','".
        Dim ChannelStatusStr As String = ChannelStatusLB.SelectedItems.Aggregate("", Function(current, SelectItems) current & SelectItems("status_name") & "','")
        ' Cutting the last two characters removes the trailing "'," and leaves "A','B'". The
        ' opening "('" added in the channel filter then completes it to ('A','B'). The length
        ' check keeps Substring from failing when nothing is selected, and the value then stays
        ' "".
        ChannelStatusStr = If(ChannelStatusStr.Length >= 2, ChannelStatusStr.Substring(0, ChannelStatusStr.Length - 2), "")
        ' SelectedValue is turned into text and then implicitly into Integer, so the combo's
        ' values must be numeric. The value 0 means no order-type filter is applied below.
        Dim OrderType As Integer = OrderTypeCB.SelectedValue.ToString
        Dim SearchString As String
        Dim dts As DataSet
        ' The command starts with no parameters. Only the free-text search adds parameters; every
        ' other filter is concatenated straight into CommandText.
        Dim loccmd As MySqlCommand = New MySqlCommand()
        SearchString = SearchTxt.Text()
        ' Old columns and the old binding are removed first, so the grid is empty while the query
        ' runs. It stays empty if the method leaves early or the search finds nothing.
        DataGridView1.Columns.Clear()  '---- limpiando las columnas
        DataGridView1.DataSource = Nothing
        ' The status label is reset to "..." only on the path that finds rows.
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."
        ' One row per sale order detail line. Inner joins drop lines lacking a product-view row,
        ' supplier, header, status, customer, user or carrier. Left joins keep lines with no
        ' location, order type or payment entry, leaving those columns NULL. sod.flag is exposed
        ' as purchase_order_id and correlates the three purchase_order_detail subqueries, each
        ' taking one row. carrier_name uses shipment_provider for customers 23 and 27.
        ' tracking_number drops tabs and becomes 'NA' when NULL. date_assigned is the earliest
        ' tracking date among the listed statuses; each other date is the latest entry for its
        ' status. "where 1=1" lets every filter start with " AND".
        loccmd.CommandText = "select `sod`.`sale_order_detail_id`                                                           AS `sale_order_detail_id`,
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
           (SELECT xt.date_created FROM sale_order_tracking as xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id in (6,8,10,7,2,11,12) and xt.date_created is not null ORDER BY xt.date_created ASC LIMIT 1) as date_assigned,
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
        ' Only search text longer than three characters is applied, so a short entry is ignored
        ' rather than matching almost everything. The text is split on commas, and each trimmed
        ' piece becomes its own parameter, @search0, @search1 and so on. For example, "123, 456"
        ' gives @search0 = "123" and @search1 = "456". The whole untrimmed text, wrapped in %,
        ' becomes @searchLike = "%123, 456%".
        If Len(SearchString) > 3 Then
            Dim SearchValues As String() = SearchString.Split(","c)
            Dim SearchParams As New List(Of String)
            For i As Integer = 0 To SearchValues.Length - 1
                SearchParams.Add("@search" & i)
                loccmd.Parameters.AddWithValue("@search" & i, SearchValues(i).Trim())
            Next
            ' The LIKE parameter uses the full text, commas included, so a comma-separated list
            ' only matches the three LIKE columns if that exact text appears in them.
            loccmd.Parameters.AddWithValue("@searchLike", "%" & SearchString & "%")
            Dim SearchStringComma As String = String.Join(",", SearchParams)
            ' The parameter names, not their values, are joined into the IN lists, so
            ' "(@search0,@search1)" is reused for the sale order id, sod.flag and the reference
            ' order number. All six tests are ORed inside one parenthesised group, so the group
            ' ANDs with the other filters as a single condition.
            loccmd.CommandText &= " AND (sod.sale_order_id in (" & SearchStringComma & ") OR sod.flag in (" & SearchStringComma & ") OR soh.reference_order_number in (" & SearchStringComma & ") OR p.seller_sku like @searchLike OR p.product_name like @searchLike OR soh.tracking_number like @searchLike)"
        End If
        ' With the date filter on, the range is checked before any query runs. Both strings are
        ' yyyy-MM-dd, so text comparison reads year, then month, then day from left to right, and
        ' ">" means the start falls after the end.
        If chb_FilterByDate.Checked Then
            If StartDate > EndDate Then
                ' On an inverted range both pickers are reset to today, the user is told, and the
                ' method returns without querying. The grid was already cleared above.
                DateTimePicker1.Value = Today
                DateTimePicker2.Value = Today
                RadMessageBox.Show("La fecha final debe ser posterior a la inicial.", "Fecha incorrecta", MessageBoxButtons.OK, RadMessageIcon.Error)
                Exit Sub
            End If
        Else
            ' "0" marks "no range chosen". The date block below then applies its default window
            ' instead of leaving dates unfiltered.
            StartDate = "0"
            EndDate = "0"
        End If
        ' Each id filter applies only when something is selected and the list is not the single
        ' value "0". A list such as "0,4" still filters on both values.
        If Len(CustomerStr) > 0 And CustomerStr <> "0" Then
            loccmd.CommandText &= " AND soh.customer_id in (" & CustomerStr & ")"
        End If
        ' Filters on the product's supplier, taken from the product view joined as p.
        If Len(SupplierStr) > 0 And SupplierStr <> "0" Then
            loccmd.CommandText &= " AND p.supplier_id in (" & SupplierStr & ")"
        End If
        ' Filters on the status of the detail line, matching the status column shown in the grid.
        If Len(StatusStr) > 0 And StatusStr <> "0" Then
            loccmd.CommandText &= " AND sod.sale_order_status_id in (" & StatusStr & ")"
        End If
        ' Any non-zero order type is appended as an equality on the header's sale_order_type_id.
        If OrderType <> 0 Then
            loccmd.CommandText &= " AND soh.sale_order_type_id = " & OrderType
        End If
        ' A single "0" selection skips the channel filter, just as it does for the id lists.
        If Len(ChannelStatusStr) > 0 And ChannelStatusStr <> "0" Then
            If ChannelStatusStr <> "--Todos--'" Then
                ' The same quoted list is tested against both shipping_substatus and
                ' shipping_status, so a line matches when either column holds one of the selected
                ' names.
                loccmd.CommandText &= " AND (soh.shipping_substatus IN ('" & ChannelStatusStr & ") OR `soh`.`shipping_status` in ('" & ChannelStatusStr & ") )  "
            End If
        End If
        ' Every date branch filters on the same first-assignment subquery that feeds the
        ' date_assigned column, not on date_add. A line with no tracking entry in those statuses
        ' yields NULL there and is therefore excluded in all three branches.
        If StartDate <> "0" And EndDate <> "0" Then
            ' For a single day, LIKE '%yyyy-MM-dd%' matches the text form of the assignment
            ' datetime, which contains that day.
            If StartDate = EndDate Then
                loccmd.CommandText &= " AND (SELECT xt.date_created FROM sale_order_tracking as xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id in (6,8,10,7,2,11,12) and xt.date_created is not null ORDER BY xt.date_created ASC LIMIT 1) like '%" & StartDate & "%'"
            Else
                ' For a range, DATE() drops the time, so BETWEEN includes the whole end day.
                ' Without it, a timestamp later than midnight on the end day would fall outside
                ' the range.
                loccmd.CommandText &= " AND DATE((SELECT xt.date_created FROM sale_order_tracking as xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id in (6,8,10,7,2,11,12) and xt.date_created is not null ORDER BY xt.date_created ASC LIMIT 1)) between '" & StartDate & "' AND '" & EndDate & "'"
            End If
        Else
            ' Without a date filter, only lines first assigned within two months of the database
            ' server's current date are returned. This also bounds the size of an unfiltered
            ' search.
            loccmd.CommandText &= " AND (SELECT xt.date_created FROM sale_order_tracking as xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id in (6,8,10,7,2,11,12) and xt.date_created is not null  ORDER BY xt.date_created ASC LIMIT 1) >= (DATE_SUB(CURDATE(), INTERVAL 2 MONTH))"
        End If
        ' Product 30100 is excluded from every result, whatever the other filters are.
        loccmd.CommandText &= " AND p.product_id <> 30100"
        ' Ordering by sale order keeps the lines of each order next to each other in the grid.
        loccmd.CommandText &= " ORDER BY sod.sale_order_id"
        ' _GetDataSet runs the assembled command, and only its first table is read below.
        dts = _GetDataSet(loccmd, "ds_orderlist")
        ' The row count drives both branches: a caption and message when empty, or the grid build
        ' and totals otherwise.
        Dim locrowcount As Integer = dts.Tables(0).Rows.Count
        If locrowcount <= 0 Then
            GroupBox2.Text = "Resultado: 0"
            ' The grid stays cleared from the start of the method, so the user sees no rows from
            ' an earlier search.
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Sin resultados")
        Else
            GroupBox2.Text = "Resultado: " & locrowcount & " registros"
            ' With automatic generation off, only the columns configured below appear. The many
            ' other columns of the query stay in the DataTable but are not shown.
            DataGridView1.AutoGenerateColumns = False
            '------------------------------------------------------------------------------------------
            DataGridView1.ColumnCount = 49
            ' ColumnCount first creates 49 plain text columns at indices 0 to 48. Inserting this
            ' checkbox at 0 shifts them to 1 through 49, which is why the setup below runs from
            ' Columns(1) to Columns(49). Changing the count, or the number of configured columns,
            ' requires changing the other.
            Dim Col0 As DataGridViewCheckBoxColumn = New DataGridViewCheckBoxColumn
            Col0.HeaderText = ""
            Col0.Width = 25
            ' The checkbox column has no DataPropertyName, so it is unbound. Its ticks live only
            ' in the grid and are lost when the next search clears the columns.
            Col0.Name = "chk"
            DataGridView1.Columns.Insert(0, Col0)
            '------------------------------------------------------------------------------------------
            DataGridView1.Columns(1).Name = "count_items"
            DataGridView1.Columns(1).HeaderText = "#Items"
            DataGridView1.Columns(1).DataPropertyName = "count_items"
            DataGridView1.Columns(1).Width = 10
            DataGridView1.Columns(1).ReadOnly = True
            DataGridView1.Columns(1).Visible = True
            '------
            DataGridView1.Columns(2).Name = "sale_order_id"
            DataGridView1.Columns(2).HeaderText = "#SO_iD"
            DataGridView1.Columns(2).DataPropertyName = "sale_order_id"
            DataGridView1.Columns(2).Width = 60
            DataGridView1.Columns(2).ReadOnly = True
            '------
            DataGridView1.Columns(3).Name = "status_name"
            DataGridView1.Columns(3).HeaderText = "EstatusMerchant"
            DataGridView1.Columns(3).DataPropertyName = "status_name"
            DataGridView1.Columns(3).ReadOnly = True
            DataGridView1.Columns(3).Width = 50
            '------
            DataGridView1.Columns(4).Name = "ml_shipping_status"
            DataGridView1.Columns(4).HeaderText = "EstatusCanal"
            DataGridView1.Columns(4).DataPropertyName = "ml_shipping_status"
            DataGridView1.Columns(4).ReadOnly = True
            DataGridView1.Columns(4).Width = 50
            '------
            DataGridView1.Columns(5).Name = "reference_order_number"
            DataGridView1.Columns(5).HeaderText = "OrdenCanal"
            DataGridView1.Columns(5).DataPropertyName = "reference_order_number"
            DataGridView1.Columns(5).Width = 70
            DataGridView1.Columns(5).ReadOnly = True
            '------
            DataGridView1.Columns(6).Name = "product_id"
            DataGridView1.Columns(6).HeaderText = "SKU"
            DataGridView1.Columns(6).DataPropertyName = "product_id"
            DataGridView1.Columns(6).Width = 50
            DataGridView1.Columns(6).ReadOnly = True
            '------
            DataGridView1.Columns(7).Name = "seller_sku"
            DataGridView1.Columns(7).HeaderText = "SellerSku"
            DataGridView1.Columns(7).DataPropertyName = "seller_sku"
            DataGridView1.Columns(7).Width = 70
            DataGridView1.Columns(7).ReadOnly = True
            '------
            DataGridView1.Columns(8).Name = "product_name"
            DataGridView1.Columns(8).HeaderText = "Item"
            DataGridView1.Columns(8).DataPropertyName = "product_name"
            DataGridView1.Columns(8).ReadOnly = True
            DataGridView1.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            DataGridView1.Columns(8).Resizable = DataGridViewTriState.True
            '------
            DataGridView1.Columns(9).Name = "supplier_name"
            DataGridView1.Columns(9).HeaderText = "Proveedor"
            DataGridView1.Columns(9).DataPropertyName = "supplier_name"
            DataGridView1.Columns(9).ReadOnly = True
            DataGridView1.Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            DataGridView1.Columns(9).Resizable = DataGridViewTriState.True
            '------
            DataGridView1.Columns(10).Name = "quantity"
            DataGridView1.Columns(10).HeaderText = "Cant"
            DataGridView1.Columns(10).DataPropertyName = "quantity"
            DataGridView1.Columns(10).Width = 30
            DataGridView1.Columns(10).ReadOnly = True
            '------
            DataGridView1.Columns(11).Name = "purchase_order_id"
            DataGridView1.Columns(11).HeaderText = "#PO_iD"
            DataGridView1.Columns(11).DataPropertyName = "purchase_order_id"
            DataGridView1.Columns(11).Width = 70
            DataGridView1.Columns(11).ReadOnly = True
            '------
            DataGridView1.Columns(12).Name = "purchase_line_status_id"
            DataGridView1.Columns(12).HeaderText = "#PO_Estatus"
            DataGridView1.Columns(12).DataPropertyName = "purchase_line_status_id"
            DataGridView1.Columns(12).Width = 70
            DataGridView1.Columns(12).ReadOnly = True
            '------
            DataGridView1.Columns(13).Name = "user_name"
            DataGridView1.Columns(13).HeaderText = "Usuario"
            DataGridView1.Columns(13).DataPropertyName = "user_name"
            DataGridView1.Columns(13).Width = 70
            DataGridView1.Columns(13).ReadOnly = True
            '------
            DataGridView1.Columns(14).Name = "date_add"
            DataGridView1.Columns(14).HeaderText = "FechaCreacion"
            DataGridView1.Columns(14).DataPropertyName = "date_add"
            DataGridView1.Columns(14).Width = 70
            DataGridView1.Columns(14).ReadOnly = True
            '------
            DataGridView1.Columns(15).Name = "customer_name"
            DataGridView1.Columns(15).HeaderText = "Cliente"
            DataGridView1.Columns(15).DataPropertyName = "customer_name"
            DataGridView1.Columns(15).Width = 70
            DataGridView1.Columns(15).ReadOnly = True
            '------
            DataGridView1.Columns(16).Name = "carrier_name"
            DataGridView1.Columns(16).HeaderText = "Paqueteria"
            DataGridView1.Columns(16).DataPropertyName = "carrier_name"
            DataGridView1.Columns(16).Width = 70
            DataGridView1.Columns(16).ReadOnly = True
            '-----
            DataGridView1.Columns(17).Name = "tracking_number"
            DataGridView1.Columns(17).HeaderText = "TrackingNumber"
            DataGridView1.Columns(17).DataPropertyName = "tracking_number"
            DataGridView1.Columns(17).Width = 70
            DataGridView1.Columns(17).ReadOnly = True
            '------
            DataGridView1.Columns(18).Name = "carrier_shipping_status"
            DataGridView1.Columns(18).HeaderText = "EstatusPaqueteria"
            DataGridView1.Columns(18).DataPropertyName = "carrier_shipping_status"
            DataGridView1.Columns(18).Width = 70
            DataGridView1.Columns(18).ReadOnly = True
            '------
            DataGridView1.Columns(19).Name = "sale_order_detail_id"
            DataGridView1.Columns(19).HeaderText = "Linea"
            DataGridView1.Columns(19).DataPropertyName = "sale_order_detail_id"
            DataGridView1.Columns(19).Width = 70
            DataGridView1.Columns(19).ReadOnly = True
            '------
            DataGridView1.Columns(20).Name = "warehouse_name"
            DataGridView1.Columns(20).HeaderText = "Almacen"
            DataGridView1.Columns(20).DataPropertyName = "warehouse_name"
            DataGridView1.Columns(20).Width = 70
            DataGridView1.Columns(20).ReadOnly = True
            '------
            DataGridView1.Columns(21).Name = "customer_id"
            DataGridView1.Columns(21).HeaderText = "CustomerId"
            DataGridView1.Columns(21).DataPropertyName = "customer_id"
            DataGridView1.Columns(21).Width = 10
            DataGridView1.Columns(21).ReadOnly = True
            DataGridView1.Columns(21).Visible = False
            ' ''------
            DataGridView1.Columns(22).Name = "shipping_recipient"
            DataGridView1.Columns(22).HeaderText = "ShippingRecipient"
            DataGridView1.Columns(22).DataPropertyName = "shipping_recipient"
            DataGridView1.Columns(22).Width = 10
            DataGridView1.Columns(22).ReadOnly = True
            DataGridView1.Columns(22).Visible = False
            ' ''------
            DataGridView1.Columns(23).Name = "shipping_id_number"
            DataGridView1.Columns(23).HeaderText = "CartNo."
            DataGridView1.Columns(23).DataPropertyName = "shipping_id_number"
            DataGridView1.Columns(23).Width = 10
            DataGridView1.Columns(23).ReadOnly = True
            DataGridView1.Columns(23).Visible = True
            ' ''------
            DataGridView1.Columns(24).Name = "codebar"
            DataGridView1.Columns(24).HeaderText = "Barcode"
            DataGridView1.Columns(24).DataPropertyName = "codebar"
            DataGridView1.Columns(24).Width = 10
            DataGridView1.Columns(24).ReadOnly = True
            DataGridView1.Columns(24).Visible = False
            ''------
            DataGridView1.Columns(25).Name = "product_avg_cost"
            DataGridView1.Columns(25).HeaderText = "CostoProm"
            DataGridView1.Columns(25).DataPropertyName = "product_avg_cost"
            DataGridView1.Columns(25).Width = 10
            DataGridView1.Columns(25).ReadOnly = True
            DataGridView1.Columns(25).Visible = True
            ''------
            DataGridView1.Columns(26).Name = "unit_cost_tax_exc_last_rec"
            DataGridView1.Columns(26).HeaderText = "CostoUltEntrada"
            DataGridView1.Columns(26).DataPropertyName = "unit_cost_tax_exc_last_rec"
            DataGridView1.Columns(26).Width = 10
            DataGridView1.Columns(26).ReadOnly = True
            DataGridView1.Columns(26).Visible = True
            ''------
            DataGridView1.Columns(27).Name = "purchase_unit_cost_tax_exc"
            DataGridView1.Columns(27).HeaderText = "CostoPO"
            DataGridView1.Columns(27).DataPropertyName = "purchase_unit_cost_tax_exc"
            DataGridView1.Columns(27).Width = 10
            DataGridView1.Columns(27).ReadOnly = True
            DataGridView1.Columns(27).Visible = True
            ''------
            DataGridView1.Columns(28).Name = "purchase_unit_cost_discount"
            DataGridView1.Columns(28).HeaderText = "DescuentoPO"
            DataGridView1.Columns(28).DataPropertyName = "purchase_unit_cost_discount"
            DataGridView1.Columns(28).Width = 10
            DataGridView1.Columns(28).ReadOnly = True
            DataGridView1.Columns(28).Visible = True
            ''------
            DataGridView1.Columns(29).Name = "is_kit"
            DataGridView1.Columns(29).HeaderText = "Kit"
            DataGridView1.Columns(29).DataPropertyName = "is_kit"
            DataGridView1.Columns(29).Width = 10
            DataGridView1.Columns(29).ReadOnly = True
            DataGridView1.Columns(29).Visible = True
            ''------
            DataGridView1.Columns(30).Name = "sale_order_status_id"
            DataGridView1.Columns(30).HeaderText = "sale_order_status_id"
            DataGridView1.Columns(30).DataPropertyName = "sale_order_status_id"
            DataGridView1.Columns(30).Width = 10
            DataGridView1.Columns(30).ReadOnly = True
            DataGridView1.Columns(30).Visible = False
            ''------
            DataGridView1.Columns(31).Name = "supplier_id"
            DataGridView1.Columns(31).HeaderText = "supplier_id"
            DataGridView1.Columns(31).DataPropertyName = "supplier_id"
            DataGridView1.Columns(31).Width = 10
            DataGridView1.Columns(31).ReadOnly = True
            DataGridView1.Columns(31).Visible = False
            ''------
            DataGridView1.Columns(32).Name = "sale_order_type_name"
            DataGridView1.Columns(32).HeaderText = "TipoVenta"
            DataGridView1.Columns(32).DataPropertyName = "sale_order_type_name"
            DataGridView1.Columns(32).Width = 10
            DataGridView1.Columns(32).ReadOnly = True
            DataGridView1.Columns(32).Visible = True
            ''------
            DataGridView1.Columns(33).Name = "unit_price_tax_inc"
            DataGridView1.Columns(33).HeaderText = "PVPUnitario"
            DataGridView1.Columns(33).DataPropertyName = "unit_price_tax_inc"
            DataGridView1.Columns(33).Width = 10
            DataGridView1.Columns(33).ReadOnly = True
            DataGridView1.Columns(33).Visible = True
            ''------
            DataGridView1.Columns(34).Name = "total_price_tax_inc"
            DataGridView1.Columns(34).HeaderText = "PVPTotal"
            DataGridView1.Columns(34).DataPropertyName = "total_price_tax_inc"
            DataGridView1.Columns(34).Width = 10
            DataGridView1.Columns(34).ReadOnly = True
            DataGridView1.Columns(34).Visible = True
            ''------
            DataGridView1.Columns(35).Name = "comission"
            DataGridView1.Columns(35).HeaderText = "ComisionVenta"
            DataGridView1.Columns(35).DataPropertyName = "comission"
            DataGridView1.Columns(35).Width = 10
            DataGridView1.Columns(35).ReadOnly = True
            DataGridView1.Columns(35).Visible = True
            ''------
            DataGridView1.Columns(36).Name = "shipping_amount"
            DataGridView1.Columns(36).HeaderText = "CostoEnvio"
            DataGridView1.Columns(36).DataPropertyName = "shipping_amount"
            DataGridView1.Columns(36).Width = 10
            DataGridView1.Columns(36).ReadOnly = True
            DataGridView1.Columns(36).Visible = True
            ''------
            DataGridView1.Columns(37).Name = "canceled_comments"
            DataGridView1.Columns(37).HeaderText = "RazonCancelacion"
            DataGridView1.Columns(37).DataPropertyName = "canceled_comments"
            DataGridView1.Columns(37).Width = 10
            DataGridView1.Columns(37).ReadOnly = True
            DataGridView1.Columns(37).Visible = True
            ''------
            DataGridView1.Columns(38).Name = "mediation_status"
            DataGridView1.Columns(38).HeaderText = "mediation_status"
            DataGridView1.Columns(38).DataPropertyName = "mediation_status"
            DataGridView1.Columns(38).Width = 10
            DataGridView1.Columns(38).ReadOnly = True
            DataGridView1.Columns(38).Visible = True
            ''------
            DataGridView1.Columns(39).Name = "payment_name"
            DataGridView1.Columns(39).HeaderText = "FormaPago"
            DataGridView1.Columns(39).DataPropertyName = "payment_name"
            DataGridView1.Columns(39).Width = 10
            DataGridView1.Columns(39).ReadOnly = True
            DataGridView1.Columns(39).Visible = True
            ''------
            DataGridView1.Columns(40).Name = "date_assigned"
            DataGridView1.Columns(40).HeaderText = "FechaAsignacion"
            DataGridView1.Columns(40).DataPropertyName = "date_assigned"
            DataGridView1.Columns(40).Width = 70
            DataGridView1.Columns(40).ReadOnly = True
            ' ''------
            DataGridView1.Columns(41).Name = "date_printed"
            DataGridView1.Columns(41).HeaderText = "FechaImpresion"
            DataGridView1.Columns(41).DataPropertyName = "date_printed"
            DataGridView1.Columns(41).Width = 70
            DataGridView1.Columns(41).ReadOnly = True
            '------
            DataGridView1.Columns(42).Name = "date_packed"
            DataGridView1.Columns(42).HeaderText = "FechaEmpaque"
            DataGridView1.Columns(42).DataPropertyName = "date_packed"
            DataGridView1.Columns(42).Width = 70
            DataGridView1.Columns(42).ReadOnly = True
            '------
            DataGridView1.Columns(43).Name = "date_shipped"
            DataGridView1.Columns(43).HeaderText = "FechaEmbarque"
            DataGridView1.Columns(43).DataPropertyName = "date_shipped"
            DataGridView1.Columns(43).Width = 70
            DataGridView1.Columns(43).ReadOnly = True
            '------
            DataGridView1.Columns(44).Name = "date_return"
            DataGridView1.Columns(44).HeaderText = "FechaDevolucion"
            DataGridView1.Columns(44).DataPropertyName = "date_return"
            DataGridView1.Columns(44).Width = 70
            DataGridView1.Columns(44).ReadOnly = True
            '------
            DataGridView1.Columns(45).Name = "item_id"
            DataGridView1.Columns(45).HeaderText = "item_id"
            DataGridView1.Columns(45).DataPropertyName = "item_id"
            DataGridView1.Columns(45).Width = 70
            DataGridView1.Columns(45).ReadOnly = True
            '------
            DataGridView1.Columns(46).Name = "UUID"
            DataGridView1.Columns(46).HeaderText = "UUID"
            DataGridView1.Columns(46).DataPropertyName = "UUID"
            DataGridView1.Columns(46).Width = 70
            DataGridView1.Columns(46).ReadOnly = True
            '------
            DataGridView1.Columns(47).Name = "Total_facturas"
            DataGridView1.Columns(47).HeaderText = "Facturas"
            DataGridView1.Columns(47).DataPropertyName = "Total_facturas"
            DataGridView1.Columns(47).Width = 70
            DataGridView1.Columns(47).ReadOnly = True
            '------
            DataGridView1.Columns(48).Name = "Total_notas"
            DataGridView1.Columns(48).HeaderText = "Notas"
            DataGridView1.Columns(48).DataPropertyName = "Total_notas"
            DataGridView1.Columns(48).Width = 70
            DataGridView1.Columns(48).ReadOnly = True
            '------
            DataGridView1.Columns(49).Name = "shipping_type"
            DataGridView1.Columns(49).HeaderText = "TML"
            DataGridView1.Columns(49).DataPropertyName = "shipping_type"
            DataGridView1.Columns(49).Width = 70
            DataGridView1.Columns(49).ReadOnly = True
            ' Binding happens only after every column is configured, so each column picks up its
            ' DataPropertyName from the table.
            DataGridView1.DataSource = dts.Tables(0)
            MDIParent1.MDIMessage_lbl.Text = "..."

            ' _getTotals runs only when rows were found, and only after binding, so it works on
            ' the grid's current contents.
            _getTotals()
        End If
    End Sub


End Class
