' Runs the sale-order traceability search for the BitacoraVentas form and shows one grid row per
' sale order line. It reads the filter controls (date pickers and the date checkbox, the customer,
' supplier, status and channel-status list boxes, the order-type combo and the keyword box) and
' turns them into one MySQL SELECT. The text is built in a fixed order: a base SELECT ending in
' "where 1=1", then optional AND clauses, then a fixed product exclusion and the ORDER BY. The
' result comes from _GetDataSet and is bound to DataGridView1 through hand-configured columns.
' _getTotals runs afterwards, and only when rows came back.
Imports System.ComponentModel
Imports System.Data.Common
Imports HtmlAgilityPack
Imports MerchantBLLWinForm
Imports MerchantUltimate.ModelMain
Imports MySqlConnector
Imports Telerik.WinControls
Imports Telerik.WinControls.UI

Partial Public Class BitacoraVentas
    Inherits RadForm


    ''' <summary>
    ''' Rebuilds DataGridView1 from scratch on each call. An invalid date range or an empty result
    ''' leaves the grid cleared. Otherwise the grid gets fifty columns: one unbound checkbox column
    ''' plus forty-nine columns bound by DataPropertyName to aliases of the query.
    ''' </summary>
    Sub _SearchWarehouseDeliveryOrderListTrazabilidad()
        ' The picker text is parsed back to a Date and reformatted as yyyy-MM-dd. Fixed-width,
        ' zero-padded year-month-day strings sort as text in the same order as the dates, so the
        ' range check below can compare the strings directly.
        Dim datevar1 As Date = Convert.ToDateTime(DateTimePicker1.Text)
        Dim datevar2 As String = String.Format("{0:yyyy-MM-dd}", datevar1)

        ' The end date is formatted the same way so the two strings are comparable. With the date
        ' filter on, they are the bounds of the SQL BETWEEN or LIKE clause.
        Dim datevar1final As Date = Convert.ToDateTime(DateTimePicker2.Text)
        Dim datevar2final As String = String.Format("{0:yyyy-MM-dd}", datevar1final)

        ' Aggregate joins the customer_id of each selected item with a trailing comma. Selecting
        ' ids 3 and 8 gives "3,8,", and the next line trims it to "3,8" for an IN list.
        Dim customer_id = CustomerIdLB.SelectedItems.Aggregate("", Function(current, SelectItems) current + (SelectItems("customer_id") & ","))
        ' Math.Max keeps the Substring length at zero when nothing is selected, so an empty
        ' selection yields an empty string instead of an exception. The empty string later skips
        ' the customer filter.
        customer_id = customer_id.Substring(0, Math.Max(0, customer_id.Length - 1))

        ' Built the same way as the customer list: comma-joined supplier_id values with the
        ' trailing comma removed. An empty selection gives an empty string.
        Dim supplier_id = SupplierIdLB.SelectedItems.Aggregate("", Function(current, SelectItems) current + (SelectItems("supplier_id") & ","))
        supplier_id = supplier_id.Substring(0, Math.Max(0, supplier_id.Length - 1))

        ' Comma-joined sale_order_status_id values for the IN filter on the line status. The same
        ' trailing-comma trim and empty-selection behaviour apply.
        Dim status_id = StatusIdLB.SelectedItems.Aggregate("", Function(current, SelectItems) current + (SelectItems("sale_order_status_id") & ","))
        status_id = status_id.Substring(0, Math.Max(0, status_id.Length - 1))

        ' Channel statuses are text, so each name is followed by the separator quote-comma-quote.
        ' Selecting A and B gives A','B',' and trimming two characters leaves A','B'. The filter
        ' below wraps this as ('A','B').
        Dim substatus_id = ChannelStatusLB.SelectedItems.Aggregate("", Function(current, SelectItems) current + (SelectItems("status_name") & "','"))
        substatus_id = substatus_id.Substring(0, Math.Max(0, substatus_id.Length - 2))
        ' The combo's selected value must convert to an integer. Zero means no order-type filter
        ' is added.
        Dim saleordertypeid As Integer = CInt(OrderTypeCB.SelectedValue.ToString)
        ' The raw keyword text is used twice: split on commas for exact matches, and whole for the
        ' LIKE pattern.
        Dim keywords As String = SearchTxt.Text

        Dim ds As DataSet
        ' The command is created here so keyword parameters can be attached while the SQL text is
        ' still being assembled. The finished command is then handed to _GetDataSet.
        Dim cmd As MySqlCommand = New MySqlCommand()

        ' The previous columns and binding are removed before any checks. An early exit for a bad
        ' date range, or a search with no rows, therefore leaves an empty grid rather than stale
        ' results.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing

        ' The parent MDI status label shows progress while the query runs. It is set back to "..."
        ' only after a successful bind.
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."

        ' The base query returns one row per sale_order_detail line. Product view, supplier,
        ' header, line status, customer, user and carrier are inner joins, so a line missing any
        ' of them is dropped. Location, order type and payment list are left joins and may come
        ' back null. Purchase-order subqueries match on sod.flag (exposed as purchase_order_id)
        ' plus product, and LIMIT 1 takes one row when several match. For two fixed customer ids,
        ' carrier_name comes from shipment_provider. The date columns take the earliest stock-move
        ' timestamp and the latest tracking row for fixed status ids. "where 1=1" lets every later
        ' filter start with " AND".
        cmd.CommandText = "select `sod`.`sale_order_detail_id`                                                           AS `sale_order_detail_id`,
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
           (SELECT xt.date_created FROM stock_move_bitacora_ventas_enero_agosto_2022 as xt WHERE xt.sale_order_id = soh.sale_order_id ORDER BY xt.date_created ASC LIMIT 1) as date_assigned,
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


        ' The keyword search applies only when the text is longer than three characters; shorter
        ' input adds no keyword clause. Each comma-separated piece, trimmed, becomes its own
        ' parameter @kw0, @kw1 and so on.
        If Len(keywords) > 3 Then
            ' These parameter names are joined into the IN list that is shared by the order id,
            ' flag and reference-number tests.
            Dim keywordParams As New List(Of String)
            Dim keywordParts As String() = keywords.Split(","c)
            For i As Integer = 0 To keywordParts.Length - 1
                keywordParams.Add("@kw" & i)
                ' For the text "1001, 1002", the loop adds @kw0 = "1001" and @kw1 = "1002". An
                ' empty piece, such as one left by a trailing comma, still becomes a parameter
                ' holding an empty string.
                cmd.Parameters.AddWithValue("@kw" & i, keywordParts(i).Trim())
            Next
            ' Gives "@kw0,@kw1" for two pieces. The same parameter names are reused in all three
            ' IN lists, so each value is bound once.
            Dim keywordList As String = String.Join(",", keywordParams)
            ' The LIKE pattern wraps the untrimmed text, commas included. For "1001, 1002" it is
            ' %1001, 1002%, so multi-value input rarely matches the text columns and mostly hits
            ' the IN lists.
            cmd.Parameters.AddWithValue("@kwlike", "%" & keywords & "%")
            ' The keyword tests are grouped in one parenthesised OR. A row then only has to match
            ' one of them, while it still must pass every other AND filter.
            cmd.CommandText = cmd.CommandText & " AND (sod.sale_order_id in (" & keywordList & ") OR sod.flag in (" & keywordList & ") OR soh.reference_order_number in (" & keywordList & ") OR p.seller_sku like @kwlike OR p.product_name like @kwlike OR soh.tracking_number like @kwlike)"
        End If


        ' The range is validated only when the date filter is checked. When it is unchecked, the
        ' picker values are ignored and the default recent-window clause applies.
        If chb_FilterByDate.Checked Then


            ' A plain string comparison works because both values are zero-padded yyyy-MM-dd. An
            ' equal start and end is allowed and handled as a single-day search.
            If datevar2 > datevar2final Then
                ' Both pickers reset to today before the error message. The method then exits
                ' before any query runs, leaving the grid cleared.
                DateTimePicker1.Value = Today
                DateTimePicker2.Value = Today
                RadMessageBox.Show("La fecha final debe ser posterior a la inicial.", "Fecha incorrecta", MessageBoxButtons.OK, RadMessageIcon.[Error])
                Exit Sub

            End If
        Else
            ' "0" acts as a marker that the checkbox is off. The date block below reads it and
            ' falls back to the default window.
            datevar2 = "0"
            datevar2final = "0"
        End If

        ' The customer filter is skipped for an empty selection, and also when the joined string
        ' is exactly "0", which a single selected item with id 0 produces. The ids are placed
        ' directly inside the IN parentheses.
        If Len(customer_id) > 0 And customer_id <> "0" Then
            cmd.CommandText = cmd.CommandText & " AND soh.customer_id in (" & customer_id & ")"
        End If
        ' Filters on the product's supplier, not on the order. A sale order whose lines come from
        ' several suppliers therefore returns only the lines of the selected ones.
        If Len(supplier_id) > 0 And supplier_id <> "0" Then
            cmd.CommandText = cmd.CommandText & " AND p.supplier_id in (" & supplier_id & ")"
        End If
        ' Filters on the line-level status in sale_order_detail, matching the status_name column
        ' shown in the grid.
        If Len(status_id) > 0 And status_id <> "0" Then
            cmd.CommandText = cmd.CommandText & " AND sod.sale_order_status_id in (" & status_id & ")"
        End If
        ' Adds an exact match on the header's order type whenever the combo value is not zero.
        If (saleordertypeid <> 0) Then
            cmd.CommandText = cmd.CommandText & " AND soh.sale_order_type_id = " & saleordertypeid
        End If
        ' A chosen channel status matches either the header's shipping_substatus or its
        ' shipping_status. The opening quote is written here, completing the ('A','B') form built
        ' above.
        If Len(substatus_id) > 0 And substatus_id <> "0" Then
            If substatus_id <> "--Todos--'" Then
                cmd.CommandText = cmd.CommandText & " AND (soh.shipping_substatus IN ('" & substatus_id & ") OR `soh`.`shipping_status` in ('" & substatus_id & ") )  "
            End If
        End If
        ' Both values differ from "0" only when the checkbox is on and the range passed
        ' validation. All three branches filter on the earliest stock-move timestamp of the order,
        ' the same expression shown as date_assigned. Orders with no stock-move row give NULL
        ' there and are excluded in every branch.
        If datevar2 <> "0" And datevar2final <> "0" Then
            ' For a single day, LIKE on the timestamp text, such as %yyyy-MM-dd%, matches any time
            ' on that date.
            If datevar2 = datevar2final Then
                cmd.CommandText = cmd.CommandText & " AND (SELECT xt.date_created FROM stock_move_bitacora_ventas_enero_agosto_2022 as xt WHERE xt.sale_order_id = soh.sale_order_id ORDER BY xt.date_created ASC LIMIT 1) like '%" & datevar2 & "%'"
            Else
                ' DATE() drops the time part, so BETWEEN includes whole days at both ends of the
                ' range.
                cmd.CommandText = cmd.CommandText & " AND DATE((SELECT xt.date_created FROM stock_move_bitacora_ventas_enero_agosto_2022 as xt WHERE xt.sale_order_id = soh.sale_order_id ORDER BY xt.date_created ASC LIMIT 1)) between '" & datevar2 & "' AND '" & datevar2final & "'"
            End If
        Else
            ' With the date filter off, results are still limited to orders first moved within two
            ' months before today, so an unchecked box never returns the full history.
            cmd.CommandText = cmd.CommandText & " AND (SELECT xt.date_created FROM stock_move_bitacora_ventas_enero_agosto_2022 as xt WHERE xt.sale_order_id = soh.sale_order_id ORDER BY xt.date_created ASC LIMIT 1) >= (DATE_SUB(CURDATE(), INTERVAL 2 MONTH))"
        End If

        ' This product id is excluded from every search regardless of the other filters.
        cmd.CommandText = cmd.CommandText & " AND p.product_id <> 30100"
        ' Ordering by sale order id keeps the lines of one order next to each other in the grid.
        cmd.CommandText = cmd.CommandText & " ORDER BY sod.sale_order_id"

        ' The command with its parameters goes to _GetDataSet, and the code expects at least one
        ' table back under "ds_orderlist".
        ds = _GetDataSet(cmd, "ds_orderlist")
        Dim rowcount As Integer = ds.Tables(0).Rows.Count

        ' With no rows, only the count label and a message are shown. The columns cleared earlier
        ' are not rebuilt and _getTotals does not run.
        If rowcount <= 0 Then
            GroupBox2.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
        Else
            GroupBox2.Text = "Resultado: " & rowcount & " registros"
            ' Turning off auto-generation keeps the grid to the configured columns, even though
            ' the query returns many more fields than the grid displays.
            DataGridView1.AutoGenerateColumns = False
            ' This creates forty-nine plain columns at indices 0 to 48. The checkbox inserted next
            ' shifts them to 1 to 49, which is why the configuration below runs from index 1 to
            ' index 49.
            DataGridView1.ColumnCount = 49
            ' The checkbox column has no DataPropertyName, so its ticks live only in the grid.
            ' They are lost on the next search, because the columns are cleared then.
            Dim chckboxcolumn As New DataGridViewCheckBoxColumn With {
            .HeaderText = "",
            .Width = 25,
            .Name = "chk"}
            ' Inserting at index 0 keeps the checkbox as the first visible column. Every later
            ' index assumes this shift.
            DataGridView1.Columns.Insert(0, chckboxcolumn)

            ' Each block below gives the column a Name for code that reads cells by name, a
            ' Spanish header, and a DataPropertyName that must equal an alias in the SELECT. A
            ' mismatched alias leaves the column empty without raising an error.
            DataGridView1.Columns.Item(1).Name = "count_items"
            DataGridView1.Columns.Item(1).HeaderText = "#Items"
            DataGridView1.Columns.Item(1).DataPropertyName = "count_items"
            DataGridView1.Columns.Item(1).Width = 10
            DataGridView1.Columns.Item(1).ReadOnly = True
            DataGridView1.Columns.Item(1).Visible = True

            ' Bound to sod.sale_order_id, the same value the ORDER BY groups on.
            DataGridView1.Columns.Item(2).Name = "sale_order_id"
            DataGridView1.Columns.Item(2).HeaderText = "#SO_iD"
            DataGridView1.Columns.Item(2).DataPropertyName = "sale_order_id"
            DataGridView1.Columns.Item(2).Width = 60
            DataGridView1.Columns.Item(2).ReadOnly = True

            DataGridView1.Columns.Item(3).Name = "status_name"
            DataGridView1.Columns.Item(3).HeaderText = "EstatusMerchant"
            DataGridView1.Columns.Item(3).DataPropertyName = "status_name"
            DataGridView1.Columns.Item(3).ReadOnly = True
            DataGridView1.Columns.Item(3).Width = 50

            ' Bound to the alias ml_shipping_status, which is the header's shipping_status, the
            ' same field the channel-status filter matches.
            DataGridView1.Columns.Item(4).Name = "ml_shipping_status"
            DataGridView1.Columns.Item(4).HeaderText = "EstatusCanal"
            DataGridView1.Columns.Item(4).DataPropertyName = "ml_shipping_status"
            DataGridView1.Columns.Item(4).ReadOnly = True
            DataGridView1.Columns.Item(4).Width = 50

            ' The header's reference_order_number, which the keyword search also matches as an
            ' exact value.
            DataGridView1.Columns.Item(5).Name = "reference_order_number"
            DataGridView1.Columns.Item(5).HeaderText = "OrdenCanal"
            DataGridView1.Columns.Item(5).DataPropertyName = "reference_order_number"
            DataGridView1.Columns.Item(5).Width = 70
            DataGridView1.Columns.Item(5).ReadOnly = True

            DataGridView1.Columns.Item(6).Name = "product_id"
            DataGridView1.Columns.Item(6).HeaderText = "SKU"
            DataGridView1.Columns.Item(6).DataPropertyName = "product_id"
            DataGridView1.Columns.Item(6).Width = 50
            DataGridView1.Columns.Item(6).ReadOnly = True

            DataGridView1.Columns.Item(7).Name = "seller_sku"
            DataGridView1.Columns.Item(7).HeaderText = "SellerSku"
            DataGridView1.Columns.Item(7).DataPropertyName = "seller_sku"
            DataGridView1.Columns.Item(7).Width = 70
            DataGridView1.Columns.Item(7).ReadOnly = True

            ' The query removes CR-LF pairs from product names so each name shows on one line.
            ' AutoSizeMode None with Resizable True lets the user set this column's width by hand.
            DataGridView1.Columns.Item(8).Name = "product_name"
            DataGridView1.Columns.Item(8).HeaderText = "Item"
            DataGridView1.Columns.Item(8).DataPropertyName = "product_name"
            DataGridView1.Columns.Item(8).ReadOnly = True
            DataGridView1.Columns.Item(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            DataGridView1.Columns.Item(8).Resizable = DataGridViewTriState.True

            ' Same sizing as the product column: no automatic sizing, user-resizable.
            DataGridView1.Columns.Item(9).Name = "supplier_name"
            DataGridView1.Columns.Item(9).HeaderText = "Proveedor"
            DataGridView1.Columns.Item(9).DataPropertyName = "supplier_name"
            DataGridView1.Columns.Item(9).ReadOnly = True
            DataGridView1.Columns.Item(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            DataGridView1.Columns.Item(9).Resizable = DataGridViewTriState.True

            DataGridView1.Columns.Item(10).Name = "quantity"
            DataGridView1.Columns.Item(10).HeaderText = "Cant"
            DataGridView1.Columns.Item(10).DataPropertyName = "quantity"
            DataGridView1.Columns.Item(10).Width = 30
            DataGridView1.Columns.Item(10).ReadOnly = True

            ' purchase_order_id is the alias for sod.flag, the same key the purchase subqueries
            ' and the keyword IN list use.
            DataGridView1.Columns.Item(11).Name = "purchase_order_id"
            DataGridView1.Columns.Item(11).HeaderText = "#PO_iD"
            DataGridView1.Columns.Item(11).DataPropertyName = "purchase_order_id"
            DataGridView1.Columns.Item(11).Width = 70
            DataGridView1.Columns.Item(11).ReadOnly = True

            ' Despite the _id name, this holds the status_name text of the matching purchase line,
            ' taken from the first row found.
            DataGridView1.Columns.Item(12).Name = "purchase_line_status_id"
            DataGridView1.Columns.Item(12).HeaderText = "#PO_Estatus"
            DataGridView1.Columns.Item(12).DataPropertyName = "purchase_line_status_id"
            DataGridView1.Columns.Item(12).Width = 70
            DataGridView1.Columns.Item(12).ReadOnly = True

            DataGridView1.Columns.Item(13).Name = "user_name"
            DataGridView1.Columns.Item(13).HeaderText = "Usuario"
            DataGridView1.Columns.Item(13).DataPropertyName = "user_name"
            DataGridView1.Columns.Item(13).Width = 70
            DataGridView1.Columns.Item(13).ReadOnly = True

            DataGridView1.Columns.Item(14).Name = "date_add"
            DataGridView1.Columns.Item(14).HeaderText = "FechaCreacion"
            DataGridView1.Columns.Item(14).DataPropertyName = "date_add"
            DataGridView1.Columns.Item(14).Width = 70
            DataGridView1.Columns.Item(14).ReadOnly = True

            DataGridView1.Columns.Item(15).Name = "customer_name"
            DataGridView1.Columns.Item(15).HeaderText = "Cliente"
            DataGridView1.Columns.Item(15).DataPropertyName = "customer_name"
            DataGridView1.Columns.Item(15).Width = 70
            DataGridView1.Columns.Item(15).ReadOnly = True

            ' Holds shipment_provider for the two customer ids named in the query's CASE, and the
            ' joined carrier's name for all others.
            DataGridView1.Columns.Item(16).Name = "carrier_name"
            DataGridView1.Columns.Item(16).HeaderText = "Paqueteria"
            DataGridView1.Columns.Item(16).DataPropertyName = "carrier_name"
            DataGridView1.Columns.Item(16).Width = 70
            DataGridView1.Columns.Item(16).ReadOnly = True

            ' Tabs are stripped in the query, and a NULL tracking number shows as NA.
            DataGridView1.Columns.Item(17).Name = "tracking_number"
            DataGridView1.Columns.Item(17).HeaderText = "TrackingNumber"
            DataGridView1.Columns.Item(17).DataPropertyName = "tracking_number"
            DataGridView1.Columns.Item(17).Width = 70
            DataGridView1.Columns.Item(17).ReadOnly = True

            DataGridView1.Columns.Item(18).Name = "carrier_shipping_status"
            DataGridView1.Columns.Item(18).HeaderText = "EstatusPaqueteria"
            DataGridView1.Columns.Item(18).DataPropertyName = "carrier_shipping_status"
            DataGridView1.Columns.Item(18).Width = 70
            DataGridView1.Columns.Item(18).ReadOnly = True

            DataGridView1.Columns.Item(19).Name = "sale_order_detail_id"
            DataGridView1.Columns.Item(19).HeaderText = "Linea"
            DataGridView1.Columns.Item(19).DataPropertyName = "sale_order_detail_id"
            DataGridView1.Columns.Item(19).Width = 70
            DataGridView1.Columns.Item(19).ReadOnly = True

            DataGridView1.Columns.Item(20).Name = "warehouse_name"
            DataGridView1.Columns.Item(20).HeaderText = "Almacen"
            DataGridView1.Columns.Item(20).DataPropertyName = "warehouse_name"
            DataGridView1.Columns.Item(20).Width = 70
            DataGridView1.Columns.Item(20).ReadOnly = True

            ' Hidden columns such as this one keep their values in the grid, reachable by Name,
            ' without being shown to the user.
            DataGridView1.Columns.Item(21).Name = "customer_id"
            DataGridView1.Columns.Item(21).HeaderText = "CustomerId"
            DataGridView1.Columns.Item(21).DataPropertyName = "customer_id"
            DataGridView1.Columns.Item(21).Width = 10
            DataGridView1.Columns.Item(21).ReadOnly = True
            DataGridView1.Columns.Item(21).Visible = False

            DataGridView1.Columns.Item(22).Name = "shipping_recipient"
            DataGridView1.Columns.Item(22).HeaderText = "ShippingRecipient"
            DataGridView1.Columns.Item(22).DataPropertyName = "shipping_recipient"
            DataGridView1.Columns.Item(22).Width = 10
            DataGridView1.Columns.Item(22).ReadOnly = True
            DataGridView1.Columns.Item(22).Visible = False

            ' Shown as "CartNo." but bound to the header's shipping_id_number.
            DataGridView1.Columns.Item(23).Name = "shipping_id_number"
            DataGridView1.Columns.Item(23).HeaderText = "CartNo."
            DataGridView1.Columns.Item(23).DataPropertyName = "shipping_id_number"
            DataGridView1.Columns.Item(23).Width = 10
            DataGridView1.Columns.Item(23).ReadOnly = True
            DataGridView1.Columns.Item(23).Visible = True

            DataGridView1.Columns.Item(24).Name = "codebar"
            DataGridView1.Columns.Item(24).HeaderText = "Barcode"
            DataGridView1.Columns.Item(24).DataPropertyName = "codebar"
            DataGridView1.Columns.Item(24).Width = 10
            DataGridView1.Columns.Item(24).ReadOnly = True
            DataGridView1.Columns.Item(24).Visible = False

            DataGridView1.Columns.Item(25).Name = "product_avg_cost"
            DataGridView1.Columns.Item(25).HeaderText = "CostoProm"
            DataGridView1.Columns.Item(25).DataPropertyName = "product_avg_cost"
            DataGridView1.Columns.Item(25).Width = 10
            DataGridView1.Columns.Item(25).ReadOnly = True
            DataGridView1.Columns.Item(25).Visible = True

            DataGridView1.Columns.Item(26).Name = "unit_cost_tax_exc_last_rec"
            DataGridView1.Columns.Item(26).HeaderText = "CostoUltEntrada"
            DataGridView1.Columns.Item(26).DataPropertyName = "unit_cost_tax_exc_last_rec"
            DataGridView1.Columns.Item(26).Width = 10
            DataGridView1.Columns.Item(26).ReadOnly = True
            DataGridView1.Columns.Item(26).Visible = True

            DataGridView1.Columns.Item(27).Name = "purchase_unit_cost_tax_exc"
            DataGridView1.Columns.Item(27).HeaderText = "CostoPO"
            DataGridView1.Columns.Item(27).DataPropertyName = "purchase_unit_cost_tax_exc"
            DataGridView1.Columns.Item(27).Width = 10
            DataGridView1.Columns.Item(27).ReadOnly = True
            DataGridView1.Columns.Item(27).Visible = True

            DataGridView1.Columns.Item(28).Name = "purchase_unit_cost_discount"
            DataGridView1.Columns.Item(28).HeaderText = "DescuentoPO"
            DataGridView1.Columns.Item(28).DataPropertyName = "purchase_unit_cost_discount"
            DataGridView1.Columns.Item(28).Width = 10
            DataGridView1.Columns.Item(28).ReadOnly = True
            DataGridView1.Columns.Item(28).Visible = True

            DataGridView1.Columns.Item(29).Name = "is_kit"
            DataGridView1.Columns.Item(29).HeaderText = "Kit"
            DataGridView1.Columns.Item(29).DataPropertyName = "is_kit"
            DataGridView1.Columns.Item(29).Width = 10
            DataGridView1.Columns.Item(29).ReadOnly = True
            DataGridView1.Columns.Item(29).Visible = True

            ' Numeric line status kept hidden, next to the visible status_name text in column 3.
            DataGridView1.Columns.Item(30).Name = "sale_order_status_id"
            DataGridView1.Columns.Item(30).HeaderText = "sale_order_status_id"
            DataGridView1.Columns.Item(30).DataPropertyName = "sale_order_status_id"
            DataGridView1.Columns.Item(30).Width = 10
            DataGridView1.Columns.Item(30).ReadOnly = True
            DataGridView1.Columns.Item(30).Visible = False

            DataGridView1.Columns.Item(31).Name = "supplier_id"
            DataGridView1.Columns.Item(31).HeaderText = "supplier_id"
            DataGridView1.Columns.Item(31).DataPropertyName = "supplier_id"
            DataGridView1.Columns.Item(31).Width = 10
            DataGridView1.Columns.Item(31).ReadOnly = True
            DataGridView1.Columns.Item(31).Visible = False

            DataGridView1.Columns.Item(32).Name = "sale_order_type_name"
            DataGridView1.Columns.Item(32).HeaderText = "TipoVenta"
            DataGridView1.Columns.Item(32).DataPropertyName = "sale_order_type_name"
            DataGridView1.Columns.Item(32).Width = 10
            DataGridView1.Columns.Item(32).ReadOnly = True
            DataGridView1.Columns.Item(32).Visible = True

            ' The tax-included unit price of the line, the factor used in the query's total
            ' column.
            DataGridView1.Columns.Item(33).Name = "unit_price_tax_inc"
            DataGridView1.Columns.Item(33).HeaderText = "PVPUnitario"
            DataGridView1.Columns.Item(33).DataPropertyName = "unit_price_tax_inc"
            DataGridView1.Columns.Item(33).Width = 10
            DataGridView1.Columns.Item(33).ReadOnly = True
            DataGridView1.Columns.Item(33).Visible = True

            ' Computed in SQL as unit_price_tax_inc times quantity, so it is a line total, not an
            ' order total.
            DataGridView1.Columns.Item(34).Name = "total_price_tax_inc"
            DataGridView1.Columns.Item(34).HeaderText = "PVPTotal"
            DataGridView1.Columns.Item(34).DataPropertyName = "total_price_tax_inc"
            DataGridView1.Columns.Item(34).Width = 10
            DataGridView1.Columns.Item(34).ReadOnly = True
            DataGridView1.Columns.Item(34).Visible = True

            ' The query returns the constant text '0' here, so every row shows zero.
            DataGridView1.Columns.Item(35).Name = "comission"
            DataGridView1.Columns.Item(35).HeaderText = "ComisionVenta"
            DataGridView1.Columns.Item(35).DataPropertyName = "comission"
            DataGridView1.Columns.Item(35).Width = 10
            DataGridView1.Columns.Item(35).ReadOnly = True
            DataGridView1.Columns.Item(35).Visible = True

            ' Also the constant '0' from the query, independent of the header's shipping_cost.
            DataGridView1.Columns.Item(36).Name = "shipping_amount"
            DataGridView1.Columns.Item(36).HeaderText = "CostoEnvio"
            DataGridView1.Columns.Item(36).DataPropertyName = "shipping_amount"
            DataGridView1.Columns.Item(36).Width = 10
            DataGridView1.Columns.Item(36).ReadOnly = True
            DataGridView1.Columns.Item(36).Visible = True

            DataGridView1.Columns.Item(37).Name = "canceled_comments"
            DataGridView1.Columns.Item(37).HeaderText = "RazonCancelacion"
            DataGridView1.Columns.Item(37).DataPropertyName = "canceled_comments"
            DataGridView1.Columns.Item(37).Width = 10
            DataGridView1.Columns.Item(37).ReadOnly = True
            DataGridView1.Columns.Item(37).Visible = True

            DataGridView1.Columns.Item(38).Name = "mediation_status"
            DataGridView1.Columns.Item(38).HeaderText = "mediation_status"
            DataGridView1.Columns.Item(38).DataPropertyName = "mediation_status"
            DataGridView1.Columns.Item(38).Width = 10
            DataGridView1.Columns.Item(38).ReadOnly = True
            DataGridView1.Columns.Item(38).Visible = True

            DataGridView1.Columns.Item(39).Name = "payment_name"
            DataGridView1.Columns.Item(39).HeaderText = "FormaPago"
            DataGridView1.Columns.Item(39).DataPropertyName = "payment_name"
            DataGridView1.Columns.Item(39).Width = 10
            DataGridView1.Columns.Item(39).ReadOnly = True
            DataGridView1.Columns.Item(39).Visible = True

            ' The earliest stock-move timestamp of the order, the same value the date filter
            ' tests.
            DataGridView1.Columns.Item(40).Name = "date_assigned"
            DataGridView1.Columns.Item(40).HeaderText = "FechaAsignacion"
            DataGridView1.Columns.Item(40).DataPropertyName = "date_assigned"
            DataGridView1.Columns.Item(40).Width = 70
            DataGridView1.Columns.Item(40).ReadOnly = True

            ' The latest tracking row with a fixed status id, as are the packing, shipping and
            ' return columns that follow, each with its own id.
            DataGridView1.Columns.Item(41).Name = "date_printed"
            DataGridView1.Columns.Item(41).HeaderText = "FechaImpresion"
            DataGridView1.Columns.Item(41).DataPropertyName = "date_printed"
            DataGridView1.Columns.Item(41).Width = 70
            DataGridView1.Columns.Item(41).ReadOnly = True

            DataGridView1.Columns.Item(42).Name = "date_packed"
            DataGridView1.Columns.Item(42).HeaderText = "FechaEmpaque"
            DataGridView1.Columns.Item(42).DataPropertyName = "date_packed"
            DataGridView1.Columns.Item(42).Width = 70
            DataGridView1.Columns.Item(42).ReadOnly = True

            DataGridView1.Columns.Item(43).Name = "date_shipped"
            DataGridView1.Columns.Item(43).HeaderText = "FechaEmbarque"
            DataGridView1.Columns.Item(43).DataPropertyName = "date_shipped"
            DataGridView1.Columns.Item(43).Width = 70
            DataGridView1.Columns.Item(43).ReadOnly = True

            DataGridView1.Columns.Item(44).Name = "date_return"
            DataGridView1.Columns.Item(44).HeaderText = "FechaDevolucion"
            DataGridView1.Columns.Item(44).DataPropertyName = "date_return"
            DataGridView1.Columns.Item(44).Width = 70
            DataGridView1.Columns.Item(44).ReadOnly = True

            DataGridView1.Columns.Item(45).Name = "item_id"
            DataGridView1.Columns.Item(45).HeaderText = "item_id"
            DataGridView1.Columns.Item(45).DataPropertyName = "item_id"
            DataGridView1.Columns.Item(45).Width = 70
            DataGridView1.Columns.Item(45).ReadOnly = True

            ' UUID, Facturas and Notas come from database functions called once per returned line
            ' with the order id, and for the last two also the customer id.
            DataGridView1.Columns.Item(46).Name = "UUID"
            DataGridView1.Columns.Item(46).HeaderText = "UUID"
            DataGridView1.Columns.Item(46).DataPropertyName = "UUID"
            DataGridView1.Columns.Item(46).Width = 70
            DataGridView1.Columns.Item(46).ReadOnly = True

            DataGridView1.Columns.Item(47).Name = "Total_facturas"
            DataGridView1.Columns.Item(47).HeaderText = "Facturas"
            DataGridView1.Columns.Item(47).DataPropertyName = "Total_facturas"
            DataGridView1.Columns.Item(47).Width = 70
            DataGridView1.Columns.Item(47).ReadOnly = True

            DataGridView1.Columns.Item(48).Name = "Total_notas"
            DataGridView1.Columns.Item(48).HeaderText = "Notas"
            DataGridView1.Columns.Item(48).DataPropertyName = "Total_notas"
            DataGridView1.Columns.Item(48).Width = 70
            DataGridView1.Columns.Item(48).ReadOnly = True

            ' Header shipping_type, the last configured index, 49.
            DataGridView1.Columns.Item(49).Name = "shipping_type"
            DataGridView1.Columns.Item(49).HeaderText = "TML"
            DataGridView1.Columns.Item(49).DataPropertyName = "shipping_type"
            DataGridView1.Columns.Item(49).Width = 70
            DataGridView1.Columns.Item(49).ReadOnly = True

            ' Binding happens only after every column has its DataPropertyName, so cells fill by
            ' name and not by column order.
            DataGridView1.DataSource = ds.Tables(0)
            MDIParent1.MDIMessage_lbl.Text = "..."

            ' Called only after the grid holds the new rows, so it works on the current result.
            _getTotals()
        End If
    End Sub


End Class
