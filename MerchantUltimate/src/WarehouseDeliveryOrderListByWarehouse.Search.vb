Imports MerchantBLLWinForms
Imports MySqlConnector
Imports Telerik.WinControls
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Data

Partial Public Class WarehouseDeliveryOrderListByWarehouse
    Inherits RadForm

    ''' <summary>
    ''' Builds one parameterised query from every filter on the form, runs it and rebuilds the grid
    ''' from scratch. The result has one row per sale order line. SQL fragments are appended in
    ''' order: the base select, then the tracking join that opens WHERE 1=1, then AND clauses, then
    ''' ORDER BY. The tracking join must come before any AND clause.
    ''' </summary>
    Sub _SearchWarehouseDeliveryOrderList()
        Dim warehouse_id As Integer
        Dim str_searchtxt, customerSelect, supplierSelect, statusselect, status_name, carrierSelect, shipping_type, saleOrderType As String
        Dim ds_warehousedeliveryorder As DataSet

        'fechas
        Dim fecha_ini As Date = Convert.ToDateTime(DateTimePicker1.Text)
        ' The picker text is parsed back into a Date with the current culture and reformatted as
        ' yyyy-MM-dd, which drops any time of day; every date condition below compares tracking
        ' timestamps against this day-only text.
        Dim iniciostring As String = String.Format("{0:yyyy-MM-dd}", fecha_ini)

        ' Same conversion for the end of the range; the SQL later adds one day to this value, so
        ' the whole end day is included.
        Dim fecha_fin As Date = Convert.ToDateTime(DateTimePicker2.Text)
        Dim finstring As String = String.Format("{0:yyyy-MM-dd}", fecha_fin)

        ' The trailing comma is cut with Substring. With nothing selected in a list joined this
        ' way its string stays empty and adds no filter.
        customerSelect = CustomerIdLB.SelectedItems.Aggregate("", Function(current, SelectItems) current + (SelectItems("customer_id") & ","))
        ' For selected ids 4 and 9 the aggregate gives "4,9," and the Substring leaves "4,9". A
        ' lone selection with id 0 yields "0", which the filter check further down treats as no
        ' filter.
        If customerSelect.Length > 0 Then customerSelect = customerSelect.Substring(0, customerSelect.Length - 1)

        supplierSelect = ""
        ' Holds the raw first-column values in selection order. It is passed to AddListParameters,
        ' so each supplier becomes its own @supplier_idN parameter instead of being spliced into
        ' the text.
        Dim supplierIds As New List(Of Object)
        ' Each selected item is read late-bound, and the first column of its bound row is taken as
        ' the supplier id. The ids go to supplierIds for parameter binding; the joined string is
        ' only used for the empty and "0" checks.
        For Each row As Object In SupplierIdLB.SelectedItems
            ' row.Row resolves only at run time, so this relies on late binding. Each selected
            ' item must expose a Row with an ItemArray, or this line throws when the search runs.
            supplierSelect += row.Row.ItemArray(0) & ","
            supplierIds.Add(row.Row.ItemArray(0))
        Next row
        ' Cuts the trailing comma as for customers; a lone id of 0 gives "0", and the supplier
        ' filter then stays off.
        If supplierSelect.Length > 0 Then supplierSelect = supplierSelect.Substring(0, supplierSelect.Length - 1)

        ' Only tested for emptiness and for "0". The values bound into the query are read again
        ' from StatusIdLB when status_cmd is built.
        statusselect = StatusIdLB.SelectedItems.Aggregate("", Function(current, SelectItems) current + (SelectItems("sale_order_status_id") & ","))
        If statusselect.Length > 0 Then statusselect = statusselect.Substring(0, statusselect.Length - 1)

        status_name = ChannelStatusLB.SelectedItems.Aggregate("", Function(current, SelectItems) current + (SelectItems("status_name") & "','"))
        If status_name.Length > 0 Then status_name = status_name.Substring(0, status_name.Length - 2)


        ' The selected value must convert to an integer. 0 means no warehouse filter.
        warehouse_id = CInt(WarehouseIdCB.SelectedValue.ToString())

        carrierSelect = CarrierListLB.SelectedValue.ToString

        shipping_type = ""
        shipping_type = cbshippingtype.SelectedItems.Aggregate("", Function(current, SelectItems) current + (SelectItems("shipping_type") & ","))
        If shipping_type.Length > 0 Then shipping_type = shipping_type.Substring(0, shipping_type.Length - 1)

        ' Selections are joined with commas, so two chosen types such as "Retail" and "Ventas
        ' Segundamano" give "Retail,Ventas Segundamano", which matches neither named branch of the
        ' sale-order-type filter.
        saleOrderType = DLTypeOrder.SelectedItems.Aggregate("", Function(current, SelectItems) current + (SelectItems("order_sale_name") & ","))
        If saleOrderType.Length > 0 Then saleOrderType = saleOrderType.Substring(0, saleOrderType.Length - 1)


        ' Not trimmed: the length test and the split pieces both keep any spaces the user typed.
        str_searchtxt = SearchTxt.Text

        ' SQL text and parameters build up on this one command until it is handed to
        ' ModelMain._GetDataSet; no connection is assigned here.
        Dim sConsultagrid As New MySqlCommand

        ' Columns are dropped and the source cleared so the index-based setup below starts from an
        ' empty column set. On zero results the grid stays empty.
        DataGridView1.Columns.Clear()
        ' With the source removed, the grid shows nothing while the query runs. It stays empty if
        ' the date check aborts the search or no rows come back, because binding happens only in
        ' the found-rows branch.
        DataGridView1.DataSource = Nothing


        ' This label is reset to "..." only when rows are found.
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."

        ' Any date filter below applies to the latest tracking date per order from the appended
        ' sale_order_tracking join. A line with no matching tracking entry gets a null date and is
        ' dropped by those conditions, even though the join is a LEFT JOIN.
        sConsultagrid.CommandText = "SELECT `soh`.`sale_order_id`                                                                                                                   AS `sale_order_id`,
       `soh`.`count_items`                                                                                                                     AS `count_items`,
       `sos`.`status_name`                                                                                                                     AS `status_name`,
       (case
           when (`soh`.`shipping_substatus` = 'buffered') then 'buffered'
           when (`soh`.`shipping_substatus` = 'manufacturing') then 'manufacturing'
           when (`soh`.`shipping_substatus` = 'cost_exceeded') then 'cost_exceeded'
           else `soh`.`shipping_status` end)                                                                                                   AS `shipping_status`,
       `soh`.`shipping_substatus`                                                                                                              AS `shipping_substatus`,
       `soh`.`reference_order_number`                                                                                                          AS `reference_order_number`,
       `sod`.`product_id`                                                                                                                      AS `product_id`,
       `p`.`seller_sku`                                                                                                                        AS `seller_sku`,
       replace(`p`.`product_name`, '\r\n', '')                                                                                                 AS `product_name`,
       `p`.`supplier_id`                                                                                                                       AS `supplier_id`,
       `s`.`supplier_name`                                                                                                                     AS `supplier_name`,
       `sod`.`quantity`                                                                                                                        AS `quantity`,
       `sod`.`flag`                                                                                                                            AS `purchase_order_id`,
       `sod`.`unit_price_tax_inc`                                                                                                              AS `unit_price_tax_inc`,
       `soh`.`user_id`                                                                                                                         AS `user_id`,
       `soh`.`carrier_shipping_status`                                                                                                         AS `carrier_shipping_status`,
       `u`.`user_name`                                                                                                                         AS `user_name`,
       `sod`.`date_add`                                                                                                                        AS `date_add`, 
       `soh`.`customer_id`                                                                                                                     AS `customer_id`,
       `soh`.`multiguia_flag`                                                                                                                  AS `multiguia_flag`,
       `c`.`customer_name`                                                                                                                     AS `customer_name`,
       if(((length(`soh`.`tracking_number`) <= 0) or isnull(`soh`.`tracking_number`)), convert((select `s`.`tracking_number`
                                                                                                from `merchantu`.`shipping_label_info` `s`
                                                                                                where (`s`.`sale_order_id` = `soh`.`sale_order_id`)
                                                                                                order by `s`.`date_created` desc
                                                                                                limit 1) using utf8),
          `soh`.`tracking_number`)                                                                                                             AS `tracking_number`,
       (select `sw`.`tracking_number`
        from `merchantu`.`sale_order_warranty` `sw`
        where (`sw`.`sale_order_id` = `soh`.`sale_order_id`)
        order by `sw`.`date_created` desc
        limit 1)                                                                                                                               AS `warranty_tracking_number`,
       `sod`.`sale_order_detail_id`                                                                                                            AS `sale_order_detail_id`,
       `soh`.`shipping_recipient`                                                                                                              AS `shipping_recipient`,
       `soh`.`shipping_state`                                                                                                                  AS `shipping_state`,
       `soh`.`shipping_neighborhood`                                                                                                           AS `shipping_neighborhood`,
       `soh`.`shipping_address1`                                                                                                               AS `shipping_address1`,
       `soh`.`shipping_address2`                                                                                                               AS `shipping_address2`,
       `soh`.`shipping_city`                                                                                                                   AS `shipping_city`,
       `soh`.`shipping_phone`                                                                                                                  AS `shipping_phone`,
       `soh`.`shipping_zipcode`                                                                                                                AS `shipping_zipcode`,
       `soh`.`shipping_id_number`                                                                                                              AS `shipping_id_number`,
       `soh`.`comments`                                                                                                                        AS `comments`,
       `p`.`codebar`                                                                                                                           AS `codebar`,
       `p`.`cost_tax_inc`                                                                                                                      AS `cost_tax_inc`,
       `p`.`cost_tax_exc`                                                                                                                      AS `cost_tax_exc`,
       `p`.`is_kit`                                                                                                                            AS `is_kit`,
       `p`.`package_quantity`                                                                                                                  AS `package_quantity`,
       if((`p`.`package_quantity` <> 0), if((`sod`.`quantity` > `p`.`package_quantity`), '1', '0'),
          '0')                                                                                                                                 AS `flag_package_quantity`,
       `soh`.`mediation_status`                                                                                                                AS `mediation_status`,
       `sod`.`sale_order_status_id`                                                                                                            AS `sale_order_status_id`,
       `soh`.`sale_order_type_id`                                                                                                              AS `sale_order_type_id`,
       `soh`.`location_id_kit`                                                                                                                 AS `location_id_kit`,
       `sot`.`order_sale_name`                                                                                                                 AS `sale_order_type_name`,
       `w`.`warehouse_id`                                                                                                                      AS `warehouse_id`,
       `w`.`warehouse_name`                                                                                                                    AS `warehouse_name`,
       `w`.`warehouse_type_id`                                                                                                                 AS `warehouse_type_id`,
       `w`.`location_id`                                                                                                                       AS `location_id`,
       `w`.`location_name`                                                                                                                     AS `location_name`,
       `w`.`location_type_id`                                                                                                                  AS `location_type_id`,
       `w`.`barcode`                                                                                                                           AS `location_barcode`,
       `sod`.`product_avg_cost`                                                                                                                AS `product_avg_cost`,
       (case
           when ((`soh`.`shipment_provider` = '') or isnull(`soh`.`shipment_provider`)) then convert((select `s`.`carrier_name`
                                                                                                      from `merchantu`.`shipping_label_info` `s`
                                                                                                      where (`s`.`sale_order_id` = `soh`.`sale_order_id`)
                                                                                                      order by `s`.`date_created` desc
                                                                                                      limit 1) using utf8)
           when (`sod`.`sale_order_status_id` in (6, 8, 2) and `soh`.`customer_id` <> 81) then convert(if((`soh`.`shipment_provider` = 'custom'), convert((select `s`.`carrier_name`
                                                                                                                             from `merchantu`.`shipping_label_info` `s`
                                                                                                                             where (`s`.`sale_order_id` = `soh`.`sale_order_id`)
                                                                                                                             order by `s`.`date_created` desc
                                                                                                                             limit 1) using utf8),
                                                                            `soh`.`shipment_provider`) using utf8)
           else (case
                    when ((`soh`.`customer_id` = 23) or (`soh`.`customer_id` = 80) or (`soh`.`customer_id` = 27) or (`soh`.`customer_id` = 53))
                       then `soh`.`shipment_provider`
                    when (`soh`.`customer_id` = 81) then `merchantu`.`carrier`.`carrier_name`
                    else `merchantu`.`carrier`.`carrier_name` end) end)                                                                        AS `carrier_name`,
       (select `y`.`status_name`
        from (`merchantu`.`purchase_order_detail` `x`
                join `merchantu`.`purchase_order_status` `y` on ((`x`.`purchase_order_status_id` = `y`.`purchase_order_status_id`)))
        where ((`x`.`purchase_order_id` = `sod`.`flag`) and (`x`.`product_id` = `sod`.`product_id`)))                                          AS `purchase_line_status_id`,
       `p`.`weight`                                                                                                                            AS `weight`,
       `p`.`height`                                                                                                                            AS `height`,
       `p`.`width`                                                                                                                             AS `width`,
       `p`.`length`                                                                                                                            AS `length`,
       `soh`.`pack_id`                                                                                                                         AS `pack_id`,
       '0'                                                                                                                                     AS `shipping_amount`,
       '0' as qty_available_vallejo,     
                                    IF(soh.customer_id = 27, (SELECT count(*) FROM sale_order_header as y1 WHERE y1.shipping_id_number = soh.shipping_id_number AND y1.shipping_id_number <> ''
                               AND y1.date_add >= '2019-03-15'), soh.count_items) AS `count_items_2` ,
                                    (SELECT xt.date_created FROM sale_order_tracking as xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id = 6 ORDER BY xt.date_created DESC LIMIT 1) as date_assigned,
                                    (SELECT xt.date_created FROM sale_order_tracking as xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id = 7 ORDER BY xt.date_created DESC LIMIT 1) as date_printed,
                                    (SELECT xt.date_created FROM m_order_shipping as xt WHERE xt.sale_order_id = soh.sale_order_id ORDER BY xt.date_created asc LIMIT 1) as date_packed,
                                    (SELECT xt.date_created FROM sale_order_tracking as xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id = 11 ORDER BY xt.date_created DESC LIMIT 1) as date_shipped, 
                                    pkl.adittional_batch as batch_adicional, soh.shipping_type
                                    FROM `merchantu`.`sale_order_detail` `sod` 
                                    left join `merchantu`.`sale_order_header` `soh` on `soh`.`sale_order_id` = `sod`.`sale_order_id` 
                                    left join `merchantu`.`sale_order_status` `sos` on `sod`.`sale_order_status_id` = `sos`.`sale_order_status_id` 
                                    left join `merchantu`.`product` `p` on `sod`.`product_id` = `p`.`product_id` 
                                    left join `merchantu`.`supplier` `s` on `p`.`supplier_id` = `s`.`supplier_id` 
                                    left join `merchantu`.`user` `u` on `soh`.`user_id` = `u`.`user_id` 
                                    left join `merchantu`.`customer` `c` on `soh`.`customer_id` = `c`.`customer_id` 
                                    left join `merchantu`.`sale_order_type` `sot` on `soh`.`sale_order_type_id` = `sot`.`sale_order_type_id` 
                                    left join `merchantu`.`carrier` on `soh`.`carrier_id` = `merchantu`.`carrier`.`carrier_id`
                                    left join `merchantu`.`mu_v_locationinfo` `w` on `w`.`location_id` = `soh`.`warehouse_id` 
                                    LEFT JOIN (SELECT a.sale_order_id, a.adittional_batch, MAX(a.date_created) AS max_date_created FROM picking_list a WHERE a.date_created >= (DATE_SUB( CURDATE(), INTERVAL 1 MONTH ))  GROUP BY a.sale_order_id, a.adittional_batch) AS pkl ON sod.sale_order_id = pkl.sale_order_id "

        ' Ends up as either a list of parameter names or a literal list of status ids. It is
        ' spliced into the tracking join and, when the user picked statuses, into the status
        ' filter as well.
        Dim status_cmd = ""

        ' A single selected status with id 0 gives "0" and takes the default-list branch. A mixed
        ' selection such as "0,3" is not "0" and is bound as given, id 0 included. VB's And
        ' evaluates both sides, which does no harm here.
        If Len(statusselect) > 0 And statusselect <> "0" Then
            ' status_cmd holds parameter names such as "@status_id0,@status_id1". The same names
            ' are used twice: in the tracking join and in the status filter later. The parameters
            ' are added only once here.
            status_cmd = AddListParameters(sConsultagrid, "status_id", StatusIdLB.SelectedItems.Select(Function(SelectItems) CObj(SelectItems("sale_order_status_id"))))
        Else
            ' With no explicit status selection, users whose info row has warehouse_id 0 also get
            ' status 11 (the status whose tracking date feeds date_shipped). Other users get 2, 5,
            ' 6 and 7 only. The same lists are repeated at the status filter below, so change both
            ' together.
            If ModelUser.ds_userinfo.Tables(0).Rows(0).Item("warehouse_id") = 0 Then
                ' This literal goes into the join SQL as text; the default status filter appends
                ' the same list later, so both agree on which statuses count.
                status_cmd = "2,5,6,7,11"
            Else
                status_cmd = "2,5,6,7"
            End If
        End If

        ' Chooses which tracking rows feed sot.date_created: those inside the picked range, or
        ' those from the last two months when the checkbox is off.
        If chb_FilterByDate.Checked = True Then

            ' Both strings come from formatting a Date, so here they hold yyyy-MM-dd text.
            If iniciostring <> "0" And finstring <> "0" Then
                ' When the start and end fall on the same day, LIKE on the date text matches any
                ' time within that day. Otherwise the window is half-open, from midnight of the
                ' start day to just before midnight after the end day.
                If iniciostring = finstring Then
                    ' MAX keeps the latest qualifying tracking time per order, so an order tracked
                    ' twice that day with listed statuses still joins as a single row. The
                    ' trailing WHERE 1=1 lets every later clause start with AND.
                    sConsultagrid.CommandText &= " Left Join(SELECT xt.sale_order_id, MAX(xt.date_created) as 'date_created'
                                                          From sale_order_tracking As xt
                                                          Where xt.date_created like '%" & iniciostring & "%' And xt.sale_order_status_id in (" & status_cmd & ") group by xt.sale_order_id) as sot ON sot.sale_order_id = sod.sale_order_id WHERE 1=1"

                Else

                    ' For a start S and end E this keeps tracking rows where S <= date_created < E
                    ' plus one day. A row at 23:59 on E is kept, and one at 00:00 the next day is
                    ' not.
                    sConsultagrid.CommandText &= " Left Join(SELECT xt.sale_order_id, MAX(xt.date_created) as 'date_created'
                                                          From sale_order_tracking As xt
                                                          Where xt.date_created >= '" & iniciostring & "' AND xt.date_created < DATE_ADD('" & finstring & "', INTERVAL 1 DAY) And xt.sale_order_status_id in (" & status_cmd & ") group by xt.sale_order_id) as sot ON sot.sale_order_id = sod.sale_order_id WHERE 1=1"
                End If

            Else
                ' Same half-open range join as the multi-day branch.
                sConsultagrid.CommandText &= " Left Join(SELECT xt.sale_order_id, MAX(xt.date_created) as 'date_created'
                                                          From sale_order_tracking As xt
                                                          Where xt.date_created >= '" & iniciostring & "' AND xt.date_created < DATE_ADD('" & finstring & "', INTERVAL 1 DAY) And xt.sale_order_status_id in (" & status_cmd & ") group by xt.sale_order_id) as sot ON sot.sale_order_id = sod.sale_order_id WHERE 1=1"
            End If
        Else
            ' DATE_SUB from CURDATE counts two calendar months back from midnight today; the WHERE
            ' part later repeats the same bound on sot.date_created.
            sConsultagrid.CommandText &= " Left Join(SELECT xt.sale_order_id, MAX(xt.date_created) as 'date_created'
                                                          From sale_order_tracking As xt
                                                          Where xt.date_created >= (DATE_SUB(CURDATE(), INTERVAL 2 MONTH)) And xt.sale_order_status_id in (" & status_cmd & ") group by xt.sale_order_id) as sot ON sot.sale_order_id = sod.sale_order_id WHERE 1=1"
        End If

        ' Receives the comma-joined parameter names for the search pieces, for example
        ' "@search0,@search1".
        Dim CadenaConComas As String
        ' Each comma-separated piece becomes its own parameter for the exact-match IN lists. For
        ' example, "123,456" gives @search0='123' and @search1='456', and the IN list
        ' "@search0,@search1". The full text, commas included, is used for the LIKE searches.
        Dim searchValues = str_searchtxt.Split(","c)
        Dim searchParams As New List(Of String)
        ' One name per piece, even for empty pieces: "12,,34" splits into three pieces and yields
        ' @search0 to @search2, with the middle one bound to an empty string.
        For i = 0 To searchValues.Length - 1
            searchParams.Add("@search" & i)
        Next
        ' Split always returns at least one piece, so this is never empty. Even blank search text
        ' gives "@search0", which is used only when the length test below passes.
        CadenaConComas = String.Join(",", searchParams)


        ' Search text of three characters or fewer adds no search filter. The names built above
        ' are then left unused.
        If Len(str_searchtxt) > 3 Then
            For i = 0 To searchValues.Length - 1
                ' Values are bound as strings. A piece with a leading space, as in "123, 456", is
                ' bound as " 456" and will not equal the id 456 in the exact-match lists.
                sConsultagrid.Parameters.AddWithValue("@search" & i, searchValues(i))
            Next
            ' The whole text feeds the LIKE comparisons through CONCAT with % on both sides, so it
            ' matches anywhere inside the field.
            sConsultagrid.Parameters.AddWithValue("@searchtxt", str_searchtxt)
            ' Exact matches apply to order id, to the flag column (selected as purchase_order_id)
            ' and to reference number. Partial matches apply to seller SKU, name, header tracking
            ' number, cart number and recipient. The tracking test reads soh.tracking_number
            ' itself, not the shipping_label_info fallback that the grid shows when the header
            ' value is empty.
            sConsultagrid.CommandText &= " AND (sod.sale_order_id in (" & CadenaConComas & ") OR sod.flag in (" & CadenaConComas & ") OR soh.reference_order_number in (" & CadenaConComas & ") OR p.seller_sku like CONCAT('%', @searchtxt, '%') OR p.product_name like CONCAT('%', @searchtxt, '%') OR soh.tracking_number like CONCAT('%', @searchtxt, '%') OR soh.shipping_id_number like CONCAT('%', @searchtxt, '%') OR soh.shipping_recipient like CONCAT('%', @searchtxt, '%'))"

        End If

        ' A lone selection whose id is 0 leaves the customer filter off.
        If Len(customerSelect) > 0 And customerSelect <> "0" Then
            ' AddListParameters reads the selected customer ids again and returns names like
            ' "@customer_id0,@customer_id1" for the IN list. customerSelect is non-empty only when
            ' something is selected, so the list always has at least one name.
            sConsultagrid.CommandText &= " AND soh.customer_id in (" & AddListParameters(sConsultagrid, "customer_id", CustomerIdLB.SelectedItems.Select(Function(SelectItems) CObj(SelectItems("customer_id")))) & ")"
        End If

        If Len(supplierSelect) > 0 And supplierSelect <> "0" Then
            ' Binds the ids collected from the first column of each selected supplier row, in
            ' selection order.
            sConsultagrid.CommandText &= " AND p.supplier_id in (" & AddListParameters(sConsultagrid, "supplier_id", supplierIds) & ")"
        End If

        ' Same condition as the one that built status_cmd, so status_cmd here is always the
        ' parameter list, never the literal defaults.
        If Len(statusselect) > 0 And statusselect <> "0" Then
            sConsultagrid.CommandText &= " AND sod.sale_order_status_id in (" & status_cmd & ")"
        Else
            ' Must stay in step with the default lists used for the tracking join.
            If ModelUser.ds_userinfo.Tables(0).Rows(0).Item("warehouse_id") = 0 Then
                sConsultagrid.CommandText &= " AND sod.sale_order_status_id in (2,5,6,7,11)"
            Else
                sConsultagrid.CommandText &= " AND sod.sale_order_status_id in (2,5,6,7)"

            End If

        End If

        If Len(status_name) > 0 And status_name <> "0" Then
            If status_name <> "--Todos--'" Then
                ' The CASE here mirrors the shipping_status column so the filter compares the same
                ' value the grid shows.
                sConsultagrid.CommandText &= " AND (case when (`soh`.`shipping_substatus` = 'buffered') then 'buffered' when (`soh`.`shipping_substatus` = 'manufacturing') then 'manufacturing'                 else `soh`.`shipping_status` end) IN (" & AddListParameters(sConsultagrid, "channel_status", ChannelStatusLB.SelectedItems.Select(Function(SelectItems) CObj(SelectItems("status_name") & ""))) & ") "
            End If
        End If

        ' No selection, or a lone selection whose value is "0", skips the shipping-type filter.
        If Len(shipping_type) > 0 And shipping_type <> "0" Then
            If shipping_type <> "--Todos--" Then
                sConsultagrid.Parameters.AddWithValue("@shippingtype", shipping_type)
                ' The IN list holds the single @shippingtype value, so a row matches when its
                ' shipping_type equals that whole text, commas included.
                sConsultagrid.CommandText &= " AND `soh`.`shipping_type`  in (@shippingtype)"
            End If

        End If

        If carrierSelect <> "--Todos--" Then
            ' Bound with the user's casing and without % wildcards. The same parameter serves both
            ' LIKE tests in whichever branch runs.
            sConsultagrid.Parameters.AddWithValue("@carrier", carrierSelect)
            If LCase(carrierSelect) = "fedex" Then
                ' MySQL does not resolve select-list aliases in WHERE, so carrier_name here is the
                ' carrier table column, not the computed carrier_name above. AND binds tighter
                ' than OR, so this reads as (name match and provider match) or provider = 1. A row
                ' with provider 1 passes whatever its names.
                sConsultagrid.CommandText &= " AND (LOWER(carrier_name) LIKE @carrier and (LOWER(soh.shipment_provider) like @carrier) or (soh.shipment_provider = 1))"
            ElseIf LCase(carrierSelect) = "wm logistics" Then
                ' Same precedence as the fedex branch: provider 24 alone is enough to match.
                sConsultagrid.CommandText &= " AND (LOWER(carrier_name) LIKE @carrier and (LOWER(soh.shipment_provider) like @carrier) or (soh.shipment_provider = 24))"
            ElseIf LCase(carrierSelect) = "fldexp" Then
                ' Same precedence: provider 35 alone is enough to match.
                sConsultagrid.CommandText &= " AND (LOWER(carrier_name) LIKE @carrier and (LOWER(soh.shipment_provider) like @carrier) or (soh.shipment_provider = 35))"
            Else
                ' No wildcards are added to @carrier, so LIKE only matches the whole value.
                sConsultagrid.CommandText &= " AND (LOWER(carrier_name) LIKE @carrier and (LOWER(soh.shipment_provider) like @carrier))"
            End If
        End If


        ' w.warehouse_id comes from the location view joined on the header's warehouse_id, so this
        ' filter follows the order header's location.
        If warehouse_id <> 0 Then
            ' Concatenated directly; the CInt conversion above keeps this numeric.
            sConsultagrid.CommandText &= " AND w.warehouse_id = " & warehouse_id
        End If

        If isKitCHK.IsChecked Then
            ' Applies line by line: only lines whose own product is flagged as a kit are kept, so
            ' an order can appear with some of its lines missing.
            sConsultagrid.CommandText &= " AND p.is_kit = 1"
        End If

        If isCartCHK.IsChecked Then
            ' The kit, cart and normal checks are ANDed independently. Normal requires count_items
            ' < 1 and is_kit = 0, so combining it with kit or cart returns nothing.
            sConsultagrid.CommandText &= " AND soh.count_items > 1"
        End If

        If IsNormalChk.IsChecked Then
            ' count_items is a header value, so every line of a qualifying order passes the count
            ' test; is_kit is then checked against each line's own product.
            sConsultagrid.CommandText &= " AND (soh.count_items < 1 AND p.is_kit = 0)"
        End If

        If chb_FilterByDate.Checked = True Then
            ' Both strings are yyyy-MM-dd, so text order equals date order. For example,
            ' "2024-03-01" > "2024-02-28". This check runs after the SQL is assembled but before
            ' it is executed, so an inverted range returns without querying.
            If iniciostring > finstring Then
                ' Both pickers are set to today, so the next search starts from a one-day range.
                DateTimePicker1.Value = Today
                DateTimePicker2.Value = Today
                ' The command built so far is dropped. The grid columns were already cleared, and
                ' the message label still shows the running text.
                MsgBox("La fecha final debe ser posterior a la inicial.")
                Exit Sub
            End If
        Else
            ' "0" makes the date block below fall back to the two-month window. This matches the
            ' join chosen when the date filter is off.
            iniciostring = "0"
            finstring = "0"
        End If

        If iniciostring <> "0" And finstring <> "0" Then

            ' Equal dates use LIKE '%yyyy-MM-dd%' so any time on that day matches. This is the
            ' same test as the join at the top.
            If iniciostring = finstring Then
                sConsultagrid.CommandText &= " AND sot.date_created like '%" & iniciostring & "%'"
            Else
                ' Mirrors the multi-day join condition, applied to the joined MAX date.
                sConsultagrid.CommandText &= " AND sot.date_created >= '" & iniciostring & "' AND sot.date_created < DATE_ADD('" & finstring & "', INTERVAL 1 DAY)"
            End If

        Else
            ' Same two-month bound as the join used when the date filter is off.
            sConsultagrid.CommandText &= " AND sot.date_created >= (DATE_SUB(CURDATE(), INTERVAL 2 MONTH))"
        End If

        If chkBatch.Checked = True Then
            If Len(txtbatch.Text) > 3 Then

                sConsultagrid.Parameters.AddWithValue("@batch", txtbatch.Text)
                ' The batch filter only applies to text longer than three characters, and only
                ' matches batches from the one-month picking_list window.
                sConsultagrid.CommandText &= " and pkl.adittional_batch = @batch"
            End If
        End If

        ' This product id is left out of every search, whatever the other filters say.
        sConsultagrid.CommandText &= " AND p.product_id <> 30100"

        ' Matched against the joined text of the selection. Any text other than "Retail" or
        ' "Ventas Segundamano" maps to types 1 and 6.
        If Len(saleOrderType) > 0 And saleOrderType <> "0" Then
            ' Exact, case-sensitive match against the joined selection text.
            If saleOrderType = "Retail" Then
                sConsultagrid.CommandText &= " AND soh.sale_order_type_id in(5)"
            ElseIf saleOrderType = "Ventas Segundamano" Then
                sConsultagrid.CommandText &= " AND soh.sale_order_type_id in(7)"
            Else
                sConsultagrid.CommandText &= " AND soh.sale_order_type_id in(1,6)"
            End If
        End If


        ' MySQL sorts nulls first in ascending order, so lines never assigned come first.
        sConsultagrid.CommandText = sConsultagrid.CommandText & " ORDER BY date_assigned asc"

        ' Text and parameters are final at this point. The first table of the returned DataSet
        ' drives both the result count and the grid.
        ds_warehousedeliveryorder = ModelMain._GetDataSet(sConsultagrid, "ds_orderlist")

        Dim numrows = ds_warehousedeliveryorder.Tables(0).Rows.Count() 'Guardar en Variable

        ' Rows.Count is never negative, so this branch means an empty result. The grid keeps its
        ' cleared columns and has no source.
        If numrows <= 0 Then
            GroupBox2.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
        Else
            ' Counts result rows, not orders: an order with three lines adds three.
            GroupBox2.Text = "Resultado: " & numrows & " registros"

            DataGridView1.AutoGenerateColumns = False
            ' ColumnCount 43 creates indexes 0 to 42. Inserting the checkbox at 0 shifts them to 1
            ' to 43, which is why index 43 exists below. AutoGenerateColumns is off, so only these
            ' mapped properties are shown.
            DataGridView1.ColumnCount = 43

            ' An unbound check column named "chk". With no DataPropertyName its ticks live only in
            ' the grid, and the Columns.Clear at the start of the next search drops them.
            Dim column0chk = New DataGridViewCheckBoxColumn With {
                .HeaderText = "",
                .Width = 25,
                .Name = "chk"
            }
            DataGridView1.Columns.Insert(0, column0chk)


            ' Each index from here on is the shifted position. Name is how code finds the column,
            ' and DataPropertyName is the result column bound into it. For customer 27 the bound
            ' count is the number of headers sharing the same non-empty shipping_id_number; other
            ' customers get count_items unchanged.
            DataGridView1.Columns(1).Name = "count_items"
            DataGridView1.Columns(1).HeaderText = "#Items"
            ' Bound to count_items_2 so customer 27 shows the shared-cart count.
            DataGridView1.Columns(1).DataPropertyName = "count_items_2"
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
            ' The status name comes from sale_order_status joined on the detail line's status id,
            ' not on a header field.
            DataGridView1.Columns(3).DataPropertyName = "status_name"
            DataGridView1.Columns(3).ReadOnly = True
            DataGridView1.Columns(3).Width = 50

            DataGridView1.Columns(4).Name = "shipping_status"
            DataGridView1.Columns(4).HeaderText = "EstatusCanal"
            ' Computed in the select: a buffered, manufacturing or cost_exceeded substatus
            ' replaces the header's shipping_status.
            DataGridView1.Columns(4).DataPropertyName = "shipping_status"
            DataGridView1.Columns(4).ReadOnly = True
            DataGridView1.Columns(4).Width = 50

            DataGridView1.Columns(5).Name = "reference_order_number"
            DataGridView1.Columns(5).HeaderText = "OrdenCanal"
            DataGridView1.Columns(5).DataPropertyName = "reference_order_number"
            DataGridView1.Columns(5).Width = 70
            DataGridView1.Columns(5).ReadOnly = True

            ' The header reads "SKU", but the bound value is product_id; seller_sku is the next
            ' column.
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
            ' No width is set and autosizing is off, so the column opens at the grid's default
            ' width and the user can drag it wider.
            DataGridView1.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            DataGridView1.Columns(8).Resizable = DataGridViewTriState.True

            DataGridView1.Columns(9).Name = "supplier_name"
            DataGridView1.Columns(9).HeaderText = "Proveedor"
            DataGridView1.Columns(9).DataPropertyName = "supplier_name"
            DataGridView1.Columns(9).ReadOnly = True
            DataGridView1.Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            DataGridView1.Columns(9).Resizable = DataGridViewTriState.True

            DataGridView1.Columns(10).Name = "quantity"
            DataGridView1.Columns(10).HeaderText = "Cant"
            DataGridView1.Columns(10).DataPropertyName = "quantity"
            DataGridView1.Columns(10).Width = 30
            DataGridView1.Columns(10).ReadOnly = True


            ' The select always returns the literal '0' for this column, and it is hidden.
            DataGridView1.Columns(11).Name = "qty_available_vallejo"
            DataGridView1.Columns(11).HeaderText = "InvCTI"
            DataGridView1.Columns(11).DataPropertyName = "qty_available_vallejo"
            DataGridView1.Columns(11).Width = 30
            DataGridView1.Columns(11).ReadOnly = True
            DataGridView1.Columns(11).Visible = False

            DataGridView1.Columns(12).Name = "user_name"
            DataGridView1.Columns(12).HeaderText = "Usuario"
            DataGridView1.Columns(12).DataPropertyName = "user_name"
            DataGridView1.Columns(12).Width = 70
            DataGridView1.Columns(12).ReadOnly = True

            ' date_add comes from the detail line, not from the order header.
            DataGridView1.Columns(13).Name = "date_add"
            DataGridView1.Columns(13).HeaderText = "FechaCreacion"
            DataGridView1.Columns(13).DataPropertyName = "date_add"
            DataGridView1.Columns(13).Width = 70
            DataGridView1.Columns(13).ReadOnly = True

            ' The latest tracking time with status 6 for the order; the final ORDER BY sorts on
            ' this value.
            DataGridView1.Columns(14).Name = "date_assigned"
            DataGridView1.Columns(14).HeaderText = "FechaAsignacion"
            DataGridView1.Columns(14).DataPropertyName = "date_assigned"
            DataGridView1.Columns(14).Width = 70
            DataGridView1.Columns(14).ReadOnly = True
            DataGridView1.Columns(14).Visible = True

            ' The latest tracking time with status 7 for the order.
            DataGridView1.Columns(15).Name = "date_printed"
            DataGridView1.Columns(15).HeaderText = "FechaImpresion"
            DataGridView1.Columns(15).DataPropertyName = "date_printed"
            DataGridView1.Columns(15).Width = 70
            DataGridView1.Columns(15).ReadOnly = True

            ' The earliest, not the latest, m_order_shipping entry for the order.
            DataGridView1.Columns(16).Name = "date_packed"
            DataGridView1.Columns(16).HeaderText = "FechaEmpaque"
            DataGridView1.Columns(16).DataPropertyName = "date_packed"
            DataGridView1.Columns(16).Width = 70
            DataGridView1.Columns(16).ReadOnly = True

            ' The latest tracking time with status 11. These four date subqueries ignore the date
            ' filters; they always read the order's full history.
            DataGridView1.Columns(17).Name = "date_shipped"
            DataGridView1.Columns(17).HeaderText = "FechaEmbarque"
            DataGridView1.Columns(17).DataPropertyName = "date_shipped"
            DataGridView1.Columns(17).Width = 70
            DataGridView1.Columns(17).ReadOnly = True

            DataGridView1.Columns(18).Name = "customer_name"
            DataGridView1.Columns(18).HeaderText = "Cliente"
            DataGridView1.Columns(18).DataPropertyName = "customer_name"
            DataGridView1.Columns(18).Width = 70
            DataGridView1.Columns(18).ReadOnly = True

            ' Computed carrier. An empty or null shipment_provider falls back to the newest
            ' shipping_label_info carrier. Lines in status 6, 8 or 2 of customers other than 81
            ' show the provider, or the label carrier when the provider is 'custom'. All other
            ' rows show the provider for customers 23, 80, 27 and 53, and the carrier table name
            ' otherwise.
            DataGridView1.Columns(19).Name = "carrier_name"
            DataGridView1.Columns(19).HeaderText = "Paqueteria"
            DataGridView1.Columns(19).DataPropertyName = "carrier_name"
            DataGridView1.Columns(19).Width = 70
            DataGridView1.Columns(19).ReadOnly = True

            ' Shows the header tracking number when it is non-empty; otherwise it shows the newest
            ' shipping_label_info tracking number for the order.
            DataGridView1.Columns(20).Name = "tracking_number"
            DataGridView1.Columns(20).HeaderText = "TrackingNumber"
            DataGridView1.Columns(20).DataPropertyName = "tracking_number"
            DataGridView1.Columns(20).Width = 70
            DataGridView1.Columns(20).ReadOnly = True

            DataGridView1.Columns(21).Name = "carrier_shipping_status"
            DataGridView1.Columns(21).HeaderText = "EstatusPaqueteria"
            DataGridView1.Columns(21).DataPropertyName = "carrier_shipping_status"
            DataGridView1.Columns(21).Width = 70
            DataGridView1.Columns(21).ReadOnly = True

            ' Hidden but bound, so each row's cells still carry the detail line id.
            DataGridView1.Columns(22).Name = "sale_order_detail_id"
            DataGridView1.Columns(22).HeaderText = "Linea"
            DataGridView1.Columns(22).DataPropertyName = "sale_order_detail_id"
            DataGridView1.Columns(22).Width = 70
            DataGridView1.Columns(22).ReadOnly = True
            DataGridView1.Columns(22).Visible = False

            ' Comes from the location view, joined by matching the header's warehouse_id to
            ' location_id.
            DataGridView1.Columns(23).Name = "warehouse_name"
            DataGridView1.Columns(23).HeaderText = "Almacen"
            DataGridView1.Columns(23).DataPropertyName = "warehouse_name"
            DataGridView1.Columns(23).Width = 70
            DataGridView1.Columns(23).ReadOnly = True


            DataGridView1.Columns(24).Name = "customer_id"
            DataGridView1.Columns(24).HeaderText = "customerid"
            DataGridView1.Columns(24).DataPropertyName = "customer_id"
            DataGridView1.Columns(24).Width = 70
            DataGridView1.Columns(24).ReadOnly = True
            DataGridView1.Columns(24).Visible = False

            DataGridView1.Columns(25).Name = "shipping_recipient"
            DataGridView1.Columns(25).HeaderText = "ShippingRecipient"
            DataGridView1.Columns(25).DataPropertyName = "shipping_recipient"
            DataGridView1.Columns(25).Width = 10
            DataGridView1.Columns(25).ReadOnly = True
            DataGridView1.Columns(25).Visible = False


            ' The header reads CartNo.; the search box also matches this field by substring.
            DataGridView1.Columns(26).Name = "shipping_id_number"
            DataGridView1.Columns(26).HeaderText = "CartNo."
            DataGridView1.Columns(26).DataPropertyName = "shipping_id_number"
            DataGridView1.Columns(26).Width = 10
            DataGridView1.Columns(26).ReadOnly = True
            DataGridView1.Columns(26).Visible = True


            DataGridView1.Columns(27).Name = "codebar"
            DataGridView1.Columns(27).HeaderText = "Barcode"
            DataGridView1.Columns(27).DataPropertyName = "codebar"
            DataGridView1.Columns(27).Width = 10
            DataGridView1.Columns(27).ReadOnly = True
            DataGridView1.Columns(27).Visible = False

            ' The hidden bound columns from here on keep per-line ids, flags and costs in the row
            ' cells without showing them.
            DataGridView1.Columns(28).Name = "is_kit"
            DataGridView1.Columns(28).HeaderText = "is_kit"
            DataGridView1.Columns(28).DataPropertyName = "is_kit"
            DataGridView1.Columns(28).Width = 10
            DataGridView1.Columns(28).ReadOnly = True
            DataGridView1.Columns(28).Visible = False

            DataGridView1.Columns(29).Name = "sale_order_status_id"
            DataGridView1.Columns(29).HeaderText = "sale_order_status_id"
            DataGridView1.Columns(29).DataPropertyName = "sale_order_status_id"
            DataGridView1.Columns(29).Width = 10
            DataGridView1.Columns(29).ReadOnly = True
            DataGridView1.Columns(29).Visible = False

            DataGridView1.Columns(30).Name = "supplier_id"
            DataGridView1.Columns(30).HeaderText = "supplier_id"
            DataGridView1.Columns(30).DataPropertyName = "supplier_id"
            DataGridView1.Columns(30).Width = 10
            DataGridView1.Columns(30).ReadOnly = True
            DataGridView1.Columns(30).Visible = False


            DataGridView1.Columns(31).Name = "warehouse_type_id"
            DataGridView1.Columns(31).HeaderText = "warehouse_type_id"
            DataGridView1.Columns(31).DataPropertyName = "warehouse_type_id"
            DataGridView1.Columns(31).Width = 70
            DataGridView1.Columns(31).ReadOnly = True
            DataGridView1.Columns(31).Visible = False


            DataGridView1.Columns(32).Name = "location_id"
            DataGridView1.Columns(32).HeaderText = "location_id"
            DataGridView1.Columns(32).DataPropertyName = "location_id"
            DataGridView1.Columns(32).Width = 70
            DataGridView1.Columns(32).ReadOnly = True
            DataGridView1.Columns(32).Visible = False

            DataGridView1.Columns(33).Name = "location_id_kit"
            DataGridView1.Columns(33).HeaderText = "location_id_kit"
            DataGridView1.Columns(33).DataPropertyName = "location_id_kit"
            DataGridView1.Columns(33).Width = 70
            DataGridView1.Columns(33).ReadOnly = True
            DataGridView1.Columns(33).Visible = False


            DataGridView1.Columns(34).Name = "cost_tax_inc"
            DataGridView1.Columns(34).HeaderText = "cost_tax_inc"
            DataGridView1.Columns(34).DataPropertyName = "cost_tax_inc"
            DataGridView1.Columns(34).Width = 70
            DataGridView1.Columns(34).ReadOnly = True
            DataGridView1.Columns(34).Visible = False

            DataGridView1.Columns(35).Name = "cost_tax_exc"
            DataGridView1.Columns(35).HeaderText = "cost_tax_exc"
            DataGridView1.Columns(35).DataPropertyName = "cost_tax_exc"
            DataGridView1.Columns(35).Width = 70
            DataGridView1.Columns(35).ReadOnly = True
            DataGridView1.Columns(35).Visible = False



            DataGridView1.Columns(36).Name = "location_name"
            DataGridView1.Columns(36).HeaderText = "Ubicacion"
            DataGridView1.Columns(36).DataPropertyName = "location_name"
            DataGridView1.Columns(36).Width = 70
            DataGridView1.Columns(36).ReadOnly = True

            DataGridView1.Columns(37).Name = "product_avg_cost"
            DataGridView1.Columns(37).HeaderText = "product_avg_cost"
            DataGridView1.Columns(37).DataPropertyName = "product_avg_cost"
            DataGridView1.Columns(37).Width = 70
            DataGridView1.Columns(37).ReadOnly = True
            DataGridView1.Columns(37).Visible = False

            DataGridView1.Columns(38).Name = "package_quantity"
            DataGridView1.Columns(38).HeaderText = "CantxEmpaque"
            DataGridView1.Columns(38).DataPropertyName = "package_quantity"
            DataGridView1.Columns(38).Width = 70
            DataGridView1.Columns(38).ReadOnly = True
            DataGridView1.Columns(38).Visible = True

            ' '1' when the line quantity exceeds a nonzero package quantity: 5 against 3 gives
            ' '1', 3 against 3 gives '0', and any quantity against 0 gives '0'. The values are
            ' strings.
            DataGridView1.Columns(39).Name = "flag_package_quantity"
            DataGridView1.Columns(39).HeaderText = "flag_package_quantity"
            DataGridView1.Columns(39).DataPropertyName = "flag_package_quantity"
            DataGridView1.Columns(39).Width = 70
            DataGridView1.Columns(39).ReadOnly = True
            DataGridView1.Columns(39).Visible = False

            DataGridView1.Columns(40).Name = "mediation_status"
            DataGridView1.Columns(40).HeaderText = "Mediacion"
            DataGridView1.Columns(40).DataPropertyName = "mediation_status"
            DataGridView1.Columns(40).Width = 70
            DataGridView1.Columns(40).ReadOnly = True
            DataGridView1.Columns(40).Visible = True


            ' Comes from picking_list rows of the last month. The derived table is grouped by
            ' order and batch, so an order with several batches there joins once per batch and its
            ' lines repeat.
            DataGridView1.Columns(41).Name = "batch_adicional"
            DataGridView1.Columns(41).HeaderText = "batch_adicional"
            DataGridView1.Columns(41).DataPropertyName = "batch_adicional"
            DataGridView1.Columns(41).Width = 70
            DataGridView1.Columns(41).ReadOnly = True
            DataGridView1.Columns(41).Visible = True

            ' The newest sale_order_warranty tracking number for the order, kept hidden.
            DataGridView1.Columns(42).Name = "warranty_tracking_number"
            DataGridView1.Columns(42).HeaderText = "warranty_tracking_number"
            DataGridView1.Columns(42).DataPropertyName = "warranty_tracking_number"
            DataGridView1.Columns(42).Width = 70
            DataGridView1.Columns(42).ReadOnly = True
            DataGridView1.Columns(42).Visible = False

            ' The header's shipping_type, the same field the shipping-type filter compares.
            DataGridView1.Columns(43).Name = "shipping_type"
            DataGridView1.Columns(43).HeaderText = "TML"
            DataGridView1.Columns(43).DataPropertyName = "shipping_type"
            DataGridView1.Columns(43).ReadOnly = True
            DataGridView1.Columns(43).Width = 50

            ' The source is bound last, after all columns carry their DataPropertyName.
            DataGridView1.DataSource = ds_warehousedeliveryorder.Tables(0)
            MDIParent1.MDIMessage_lbl.Text = "..."

        End If

    End Sub

    Private Function AddListParameters(cmd As MySqlCommand, prefix As String, values As IEnumerable(Of Object)) As String
        Dim names As New List(Of String)
        ' With no values nothing is added and the result is an empty string; each caller here
        ' checks first that its selection is non-empty.
        For Each value In values
            Dim name = "@" & prefix & names.Count
            ' AddWithValue takes the MySQL type from the boxed value, so an id read as an integer
            ' binds as an integer, and a name binds as a string.
            cmd.Parameters.AddWithValue(name, value)
            names.Add(name)
        Next
        Return String.Join(",", names)
    End Function


End Class
