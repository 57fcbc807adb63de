Imports MerchantBLLWinForm.DB
Imports MerchantBLLWinForm.MySQL
Imports MerchantBLLWPF
Imports MerchantUltimate.clases
Imports MerchantUltimate.ZebraPrinter
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports MySqlConnector
Partial Public Class WarehouseDeliveryOrderList
    Inherits RadForm

    ''' <summary>
    ''' Builds the search query from the filter controls, runs it, and rebuilds the grid from
    ''' scratch on every call.
    ''' </summary>
    Sub _SearchWarehouseDeliveryOrderList()

        ' DoEvents lets the wait cursor show and the form repaint before the query blocks the UI
        ' thread.
        Windows.Forms.Application.UseWaitCursor = True
        System.Windows.Forms.Application.DoEvents()
        ' Parses the picker's displayed text under the current culture. The picker format must be
        ' one that culture can read back, otherwise this throws FormatException.
        Dim dateStart As Date = Convert.ToDateTime(DateTimePicker1.Text)
        ' yyyy-MM-dd keeps text order equal to date order for the range check below. It is also
        ' the form MySQL reads as a date literal.
        Dim sdateStar As String = String.Format("{0:yyyy-MM-dd}", dateStart)
        ' The end picker goes through the same culture-dependent parse and yyyy-MM-dd formatting
        ' as the start picker, so both strings have one shape. The range check, the single-day
        ' LIKE and the DATE_ADD fragment further down all depend on that shape.
        Dim dateFinally = Convert.ToDateTime(DateTimePicker2.Text)
        Dim sDateFinally As String = String.Format("{0:yyyy-MM-dd}", dateFinally)
        ' Each of these four strings starts empty and is filled from a multi-select list below. An
        ' empty string is the signal, tested with Len before each filter, that nothing was
        ' selected and the filter must be left out.
        Dim customer_id As String = ""
        Dim supplier_id As String = ""
        Dim StatusId As String = ""
        Dim ChannelStatus As String = ""
        ' Starts at 0 and is overwritten from OrderTypeCB before it is used.
        Dim ordertypeid As Integer
        ' The command text is concatenated piece by piece from here on, while user values go in as
        ' named parameters. No connection is set on the command in this method, because it is
        ' passed as it stands to ModelMain._GetDataSet at the end.
        Dim cmd As MySqlCommand
        Dim ds As DataSet
        Dim numOrders As Integer
        Dim carrierName As String
        Dim shippinType As String
        Dim order_id As String
        ' Each selected item is read late bound through its Row property, and only the first field
        ' of that row is taken as the id. The list's data source must therefore keep the id in its
        ' first column. Selecting rows with ids 3 and 7 builds "3,7,".
        For Each drview In CustomerIdLB.SelectedItems
            customer_id += drview.Row.ItemArray(0) & ","
        Next
        ' Drops the trailing comma, so "3,7," becomes "3,7". With nothing selected the string
        ' stays empty and that filter is not added. Values must not contain commas, because the
        ' lists are split on commas again when the filters are added.
        If customer_id.Length > 0 Then customer_id = customer_id.Substring(0, customer_id.Length - 1)

        ' Built the same way as the customer list, from the first field of each selected supplier
        ' row, and trimmed of its last comma by the check that follows.
        For Each drview In SupplierIdLB.SelectedItems
            supplier_id += drview.Row.ItemArray(0) & ","
        Next

        If supplier_id.Length > 0 Then supplier_id = supplier_id.Substring(0, supplier_id.Length - 1)

        ' Status ids follow the same comma scheme. They filter sod.sale_order_status_id, the
        ' status of each order line rather than of the header.
        For Each drview In StatusIdLB.SelectedItems
            StatusId += drview.Row.ItemArray(0) & ","
        Next

        If StatusId.Length > 0 Then StatusId = StatusId.Substring(0, StatusId.Length - 1)

        ' Channel statuses are joined with quote, comma, quote instead of a bare comma. Selecting
        ' A and B builds "A','B','", which is eight characters long.
        For Each drview In ChannelStatusLB.SelectedItems
            ChannelStatus += drview.Row.ItemArray(0) & "','"
        Next

        If ChannelStatus.Length > 0 Then ChannelStatus = ChannelStatus.Substring(0, ChannelStatus.Length - 2)
        ' The SelectedValue text is converted implicitly to Integer, so a non-numeric value throws
        ' here. 0 means no order type filter.
        ordertypeid = OrderTypeCB.SelectedValue.ToString
        carrierName = CarrierListLB.SelectedValue.ToString
        shippinType = ""
        ' Shipping types use plain commas, like the id lists, and are compared with IN against
        ' soh.shipping_type, so each selected value must equal a stored value as MySQL compares
        ' them.
        For Each drview In cbshippingtype.SelectedItems
            shippinType += drview.Row.ItemArray(0) & ","
        Next
        If shippinType.Length > 0 Then shippinType = shippinType.Substring(0, shippinType.Length - 1)
        ' The search text is used untrimmed. Leading or trailing spaces count toward the length
        ' check and travel into both the IN parameters and the LIKE pattern.
        order_id = SearchTxt.Text
        cmd = New MySqlCommand
        ' Columns are rebuilt on every search. Clearing both first makes the column count, the
        ' insert and the hard-coded indices below start from an empty grid.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing

        ' This label is set back to "..." only at the very end of a successful search. The early
        ' returns for a bad date range and for an empty result leave this text showing.
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."
        ' Returns one row per sale order line, with header, status, product, supplier, user,
        ' customer, order type, carrier and location data attached by left joins. DISTINCT only
        ' drops rows that are equal in every selected column. The picking_list join adds one row
        ' per picking_list row of the order, so one line can appear once for each batch. The
        ' constant condition 1=1 ends the text so that every filter added below can start with
        ' AND.
        cmd.CommandText = "select distinct `soh`.`sale_order_id`                                                                                                                   AS `sale_order_id`,
           `soh`.`count_items`                                                                                                                     AS `count_items`,
           `sos`.`status_name`                                                                                                                     AS `status_name`,
           (case
                when (`soh`.`shipping_substatus` = 'buffered') then 'buffered'
                when (`soh`.`shipping_substatus` = 'manufacturing') then 'manufacturing'
                when (`soh`.`shipping_substatus` = 'cost_exceeded') then 'cost_exceeded'
                else `soh`.`shipping_status` end)                                                                                                  AS `shipping_status`,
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
                                                                                                    from `shipping_label_info` `s`
                                                                                                    where (`s`.`sale_order_id` = `soh`.`sale_order_id`)
                                                                                                    order by `s`.`date_created` desc
                                                                                                    limit 1) using utf8),
              `soh`.`tracking_number`)                                                                                                             AS `tracking_number`,
           (select `sw`.`tracking_number`
            from `sale_order_warranty` `sw`
            where `sw`.`sale_order_id` = `soh`.`sale_order_id`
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
                                                                                                           from `shipping_label_info` `s`
                                                                                                           where (`s`.`sale_order_id` = `soh`.`sale_order_id`)
                                                                                                           order by `s`.`date_created` desc
                                                                                                           limit 1) using utf8)
                when (`sod`.`sale_order_status_id` in (6, 8, 2) and `soh`.`customer_id` <> 81) then convert(
                        if((`soh`.`shipment_provider` = 'custom'), convert((select `s`.`carrier_name`
                                                                            from `shipping_label_info` `s`
                                                                            where (`s`.`sale_order_id` = `soh`.`sale_order_id`)
                                                                            order by `s`.`date_created` desc
                                                                            limit 1) using utf8), `soh`.`shipment_provider`) using utf8)
                else (case
                          when ((`soh`.`customer_id` = 23) or (`soh`.`customer_id` = 80) or (`soh`.`customer_id` = 27) or (`soh`.`customer_id` = 53))
                              then `soh`.`shipment_provider`
                          when (`soh`.`customer_id` = 81) then `carrier`.`carrier_name`
                          else `carrier`.`carrier_name` end) end)                                                                      AS `carrier_name`,
	        soh.carrier_id                                                                                                             AS carrier_id,
           (select `y`.`status_name`
            from (`purchase_order_detail` `x`
                     join `purchase_order_status` `y` on ((`x`.`purchase_order_status_id` = `y`.`purchase_order_status_id`)))
            where ((`x`.`purchase_order_id` = `sod`.`flag`) and (`x`.`product_id` = `sod`.`product_id`)))                                          AS `purchase_line_status_id`,
           `p`.`weight`                                                                                                                            AS `weight`,
           `p`.`height`                                                                                                                            AS `height`,
           `p`.`width`                                                                                                                             AS `width`,
           `p`.`length`                                                                                                                            AS `length`,
           `soh`.`pack_id`                                                                                                                         AS `pack_id`,
           '0'                                                                                                                                     AS `shipping_amount`,
           (
		                                SELECT
			                                sum(`pi_x2`.`quantity`)
		                                FROM
			                                `mu_v_product_to_location` `pi_x2`
		                                WHERE
					                                `pi_x2`.`warehouse_type_id` = 1
				                                AND
					                                `pi_x2`.`location_type_id` IN (1, 6)
				                                AND
					                                `pi_x2`.`warehouse_id` IN (1, 28)
				                                AND
					                                `pi_x2`.`product_id` = sod.`product_id`
	                                ) AS `qty_available_fenvevia`,           
		                                ( SELECT
			                                sum(`pi_x2`.`quantity`)
		                                FROM
			                                `mu_v_product_to_location` `pi_x2`
		                                WHERE
					                                `pi_x2`.`warehouse_type_id` = 1
				                                AND
					                                `pi_x2`.`location_type_id` IN (7)
				                                AND
					                                `pi_x2`.`location_id` IN (5)
				                                AND
					                                `pi_x2`.`warehouse_id` IN (11)
				                                AND
					                                `pi_x2`.`product_id` = sod.`product_id`
	                                ) AS `qty_available_sydarex_fiscal`,
																	
																	( SELECT
			                                sum(`pi_x2`.`quantity`)
		                                FROM
			                                `mu_v_product_to_location` `pi_x2`
		                                WHERE
					                                `pi_x2`.`warehouse_type_id` = 1
				                                AND
					                                `pi_x2`.`location_type_id` IN (7)
				                                AND
					                                `pi_x2`.`location_id` IN (431)
				                                AND
					                                `pi_x2`.`warehouse_id` IN (51)
				                                AND
					                                `pi_x2`.`product_id` = sod.`product_id`
	                                ) AS `qty_available_sydarex2_fiscal`,
																						 
		                                ( SELECT
			                                sum(`pi_x2`.`quantity`)
		                                FROM
			                                `mu_v_product_to_location` `pi_x2`
		                                WHERE
					                                `pi_x2`.`warehouse_type_id` = 1
				                                AND
					                                `pi_x2`.`location_type_id` IN (7)
				                                AND
					                                `pi_x2`.`location_id` IN (5)
				                                AND
					                                `pi_x2`.`warehouse_id` IN (11)
				                                AND
					                                `pi_x2`.`product_id` = sod.`product_id`
	                                ) AS `qty_available_sydarex_fiscal`,
																	
                                    ( SELECT
			                                sum(`pi_x2`.`quantity`)
		                                FROM
			                                `mu_v_product_to_location` `pi_x2`
		                                WHERE
					                                `pi_x2`.`warehouse_type_id` = 1
				                                AND
					                                `pi_x2`.`location_type_id` IN (7)
				                                AND
					                                `pi_x2`.`location_id` IN (421)
				                                AND
					                                `pi_x2`.`warehouse_id` IN (34)
				                                AND
					                                `pi_x2`.`product_id` = sod.`product_id`
	                                ) AS `qty_available_cti_fiscal`,
	                                (
		                                SELECT
			                                sum(`pi_x5`.`quantity`)
		                                FROM
			                                `product_location` `pi_x5`
		                                WHERE
					                                `pi_x5`.`product_id` = sod.`product_id`
				                                AND `pi_x5`.`location_id` = 430
	                                ) AS `qty_available_sydarex2`,
																	(
		                                SELECT
			                                sum(`pi_x5`.`quantity`)
		                                FROM
			                                `product_location` `pi_x5`
		                                WHERE
					                                `pi_x5`.`product_id` = sod.`product_id`
				                                AND `pi_x5`.`location_id` = 4
	                                ) AS `qty_available_sydarex`,
                                    (
		                                SELECT
			                                sum(`pi_x5`.`quantity`)
		                                FROM
			                                `product_location` `pi_x5`
		                                WHERE
					                                `pi_x5`.`product_id` = sod.`product_id`
				                                AND `pi_x5`.`location_id` = 398
	                                ) AS `qty_available_vallejo`,
                                     (
		                                SELECT
			                                sum(`pi_x2`.`quantity`)
		                                FROM
			                                `mu_v_product_to_location` `pi_x2`
		                                WHERE
					                                `pi_x2`.`warehouse_type_id` = 3
				                                AND
					                                `pi_x2`.`location_type_id` IN (3)
				                                AND
					                                `pi_x2`.`product_id` = sod.`product_id`
	                                ) AS `qty_available_supplier`,
	                                (
		                                SELECT
			                                sum(`pi_x6`.`quantity`)
		                                FROM
			                                `mu_v_product_to_location` `pi_x6`
		                                WHERE
					                                `pi_x6`.`warehouse_type_id` = 1
				                                AND
					                                `pi_x6`.`location_type_id` IN (1, 6)
				                                AND
					                                `pi_x6`.`warehouse_id` IN (1, 28, 11,34,51)
				                                AND
					                                `pi_x6`.`product_id` = sod.`product_id`
	                                ) AS `qty_available`,
                                CASE WHEN soh.customer_id = 27 THEN
                                    (SELECT count(*) FROM sale_order_header as y1 WHERE y1.shipping_id_number = soh.shipping_id_number AND y1.shipping_id_number <> '' AND y1.date_add>='2019-03-15')
                                ELSE
                                    soh.count_items
                                END AS `count_items_2`,
sod.combination,
soh.carrier_date_tracking AS carrier_date_tracking,
soh.shipping_type,
       msi.date_buffering, soh.count_label,soh.status_split_carrito,sod.item_id as item_id,
       pkl.aditional_batch as batch_adicional, soh.shipping_type
    from `sale_order_detail` `sod` left join `sale_order_header` `soh` on `soh`.`sale_order_id` = `sod`.`sale_order_id` left join `sale_order_status` `sos` on `sod`.`sale_order_status_id` = `sos`.`sale_order_status_id` left join `product` `p` on `sod`.`product_id` = `p`.`product_id` left join `supplier` `s` on `p`.`supplier_id` = `s`.`supplier_id` left join `user` `u` on `soh`.`user_id` = `u`.`user_id` left join `customer` `c` on `soh`.`customer_id` = `c`.`customer_id` left join `sale_order_type` `sot` on `soh`.`sale_order_type_id` = `sot`.`sale_order_type_id` left join `carrier` on `soh`.`carrier_id` = `carrier`.`carrier_id`
             left join `mu_v_locationinfo` `w` on `w`.`location_id` = `soh`.`warehouse_id`
             left join m_melishippinginfo msi on soh.reference_order_number=msi.meli_oid
             Left Join(SELECT xt.sale_order_id, xt.adittional_batch as 'aditional_batch' From picking_list As xt) as pkl ON soh.sale_order_id = pkl.sale_order_id 
    where 1=1 "

        ' Holds the comma-joined parameter names from AddInParameters, so one list can be pasted
        ' into all four IN clauses of the search condition.
        Dim ids As String
        ' Search text of three characters or fewer is ignored entirely. The text is split on
        ' commas for the exact-match IN lists, while the LIKE patterns use the whole text.
        ' "123,456" gives @orderId0 = '123' and @orderId1 = '456', but @search = '%123,456%', so a
        ' LIKE only matches when a field contains the whole string, comma included.
        If Len(order_id) > 3 Then
            ' The text "123,456" adds @orderId0 = "123" and @orderId1 = "456" and returns
            ' "@orderId0,@orderId1". A trailing comma, as in "1234,", adds an empty string as
            ' @orderId1, and "123, 456" passes " 456" with its leading space.
            ids = AddInParameters(cmd, "orderId", order_id.Split(","c))
            ' The user text is placed between percent signs without escaping, so any % or _ typed
            ' into the search box also acts as a LIKE wildcard.
            cmd.Parameters.AddWithValue("@search", "%" & order_id & "%")
            ' The same @orderId parameters appear in every IN list. Each list checks a different
            ' field: the sale order id, a shipping label tracking number, the purchase order kept
            ' in sod.flag, and the channel reference.
            cmd.CommandText = cmd.CommandText & " AND (sod.sale_order_id in (" & ids & ") OR sod.sale_order_id IN (SELECT sale_order_id FROM shipping_label_info WHERE tracking_number IN (" & ids & ")) OR sod.flag in (" & ids & ") OR soh.reference_order_number in (" & ids & ") OR p.seller_sku like @search OR p.product_name like @search OR soh.tracking_number like @search OR soh.sale_order_id IN (select sale_order_id from sale_order_warranty `sw` where `sw`.`sale_order_id` = `soh`.`sale_order_id` AND `sw`.`tracking_number` LIKE @search)  OR soh.shipping_id_number like @search OR soh.shipping_recipient like @search OR soh.pack_id LIKE @search OR pkl.aditional_batch like @search)"

        End If

        ' A list that is exactly "0" means all customers. If 0 is selected together with other
        ' ids, it is sent as an ordinary id and the filter applies. The supplier and status lists
        ' follow the same rule.
        If Len(customer_id) > 0 And customer_id <> "0" Then

            ' The ids become parameters, so "3,7" yields "soh.customer_id in
            ' (@customerId0,@customerId1)". VB's And evaluates both sides here. Both are plain
            ' string tests, so the result is the same as with AndAlso.
            cmd.CommandText = cmd.CommandText & " AND soh.customer_id in (" & AddInParameters(cmd, "customerId", customer_id.Split(","c)) & ")"
        End If
        If Len(supplier_id) > 0 And supplier_id <> "0" Then

            ' Filters by the product's supplier, not by any field of the order, so a line is kept
            ' only when its product belongs to one of the chosen suppliers.
            cmd.CommandText = cmd.CommandText & " AND p.supplier_id in (" & AddInParameters(cmd, "supplierId", supplier_id.Split(","c)) & ")"
        End If
        If Len(StatusId) > 0 And StatusId <> "0" Then

            ' Tests the line status sod.sale_order_status_id, the same value carried in the hidden
            ' sale_order_status_id column.
            cmd.CommandText = cmd.CommandText & " AND sod.sale_order_status_id in (" & AddInParameters(cmd, "statusId", StatusId.Split(","c)) & ")"
        End If
        If ordertypeid <> 0 Then

            ' Concatenated rather than parameterised. The value can only be an Integer.
            cmd.CommandText = cmd.CommandText & " AND soh.sale_order_type_id = " & ordertypeid
        End If
        If Len(ChannelStatus) > 0 And ChannelStatus <> "0" Then
            If ChannelStatus <> "--Todos--'" Then
                ' Strips the last quote and splits on "','", so "A','B'" becomes the parameters A
                ' and B. This CASE maps buffered and manufacturing but not cost_exceeded. Such
                ' lines are therefore filtered by their raw shipping_status, not by the value
                ' shown under EstatusCanal.
                cmd.CommandText = cmd.CommandText & " AND (case when (`soh`.`shipping_substatus` = 'buffered') then 'buffered' when (`soh`.`shipping_substatus` = 'manufacturing') then 'manufacturing'                 else `soh`.`shipping_status` end) IN (" & AddInParameters(cmd, "channelStatus", ChannelStatus.Substring(0, ChannelStatus.Length - 1).Split({"','"}, StringSplitOptions.None)) & ") "
            End If

        End If
        If Len(shippinType) > 0 And shippinType <> "0" Then
            If shippinType <> "--Todos--" Then
                ' Values are split on commas into @shippingType0, @shippingType1 and so on, one
                ' parameter per selected type.
                cmd.CommandText = cmd.CommandText & " AND `soh`.`shipping_type`  in (" & AddInParameters(cmd, "shippingType", shippinType.Split(","c)) & ")"
            End If

        End If

        If carrierName <> "--Todos--" Then

            ' The carrier text is wrapped in percent signs, so it matches as a substring. A name
            ' that is contained in another carrier's name selects both carriers.
            cmd.Parameters.AddWithValue("@carrierName", "%" & carrierName & "%")
            ' The CASE is copied from the select list because MySQL does not allow a select alias
            ' such as carrier_name in WHERE. The two copies must be changed together, or the
            ' filter will match a different carrier from the one the Paqueteria column shows.
            cmd.CommandText = cmd.CommandText & " AND (case when ((`soh`.`shipment_provider` = '') or isnull(`soh`.`shipment_provider`)) then convert((select `s`.`carrier_name` from `shipping_label_info` `s` where (`s`.`sale_order_id` = `soh`.`sale_order_id`) order by `s`.`date_created` desc limit 1) using utf8) when (`sod`.`sale_order_status_id` in (6, 8, 2) and `soh`.`customer_id` <> 81) then convert(if((`soh`.`shipment_provider` = 'custom'), convert((select `s`.`carrier_name` from `shipping_label_info` `s` where (`s`.`sale_order_id` = `soh`.`sale_order_id`) order by `s`.`date_created` desc limit 1) using utf8), `soh`.`shipment_provider`) using utf8) else (case when ((`soh`.`customer_id` = 23) or (`soh`.`customer_id` = 80) or (`soh`.`customer_id` = 27) or (`soh`.`customer_id` = 53)) then `soh`.`shipment_provider` when (`soh`.`customer_id` = 81) then `carrier`.`carrier_name` else `carrier`.`carrier_name` end) end) like @carrierName"
        End If

        ' Both branches sum stock over warehouses 28, 11, 34 and 51. The qty_available column also
        ' counts warehouse 1, so the filter and that column can disagree. SUM over no matching
        ' rows gives NULL, and NULL is neither > 0 nor <= 0. The no-inventory option reads NULL
        ' as 0, so a product with no location rows is excluded only by the in-stock option.
        If Inventory1RB.IsChecked Then
            'Aqui vamos a buscar productos que si tengan inventario:
            cmd.CommandText = cmd.CommandText & " AND ((SELECT
			    sum(`pi_x6`.`quantity`)
		    FROM
			    `mu_v_product_to_location` `pi_x6`
		    WHERE
					    `pi_x6`.`warehouse_type_id` = 1
				    AND 
					    `pi_x6`.`location_type_id` IN (1, 6)
				    AND 
					    `pi_x6`.`warehouse_id` IN (28, 11,34,51)
				    AND 
					    `pi_x6`.`product_id` = `p`.`product_id`
			    ) > 0)"

        ElseIf Inventory0RB.IsChecked Then
            'Aqui vamos a buscar productos que no tengan inventario:
            cmd.CommandText = cmd.CommandText & " AND (IFNULL((SELECT
			    sum(`pi_x6`.`quantity`)
		    FROM
			    `mu_v_product_to_location` `pi_x6`
		    WHERE
					    `pi_x6`.`warehouse_type_id` = 1
				    AND 
					    `pi_x6`.`location_type_id` IN (1, 6)
				    AND 
					    `pi_x6`.`warehouse_id` IN (28, 11,34,51)
				    AND 
					    `pi_x6`.`product_id` = `p`.`product_id`
			    ), 0) <=0 )"
        End If


        ' Filters on the product's kit flag. This is the same is_kit value that
        ' DataBindingComplete uses to paint seller_sku and product_name beige.
        If isKitCHK.IsChecked = True Then

            cmd.CommandText = cmd.CommandText & " AND p.is_kit = 1"
        End If

        If isCartCHK.IsChecked = True Then

            ' Keeps only orders whose header counts more than one item.
            cmd.CommandText = cmd.CommandText & " AND soh.count_items > 1"
        End If
        ' vamos a buscar por fechas:


        If chb_FilterByDate.Checked Then

            ' This works as a date comparison only because both strings are yyyy-MM-dd, where text
            ' order equals date order. The grid was already cleared above, so returning here
            ' leaves it empty.
            If sdateStar > sDateFinally Then
                ' Both pickers are reset to today, so if the date filter stays on, the next search
                ' covers a single day.
                DateTimePicker1.Value = Today
                DateTimePicker2.Value = Today
                ' The wait cursor set at the start is cleared here because this return skips the
                ' reset further down.
                Windows.Forms.Application.UseWaitCursor = False
                RadMessageBox.Show("La fecha final debe ser posterior a la inicial.", "Fecha incorrecta", MessageBoxButtons.OK, RadMessageIcon.Error)
                ' The command and the parameters already added to it are dropped on return, and no
                ' query is run.
                Return
            End If
        Else
            ' "0" marks the date filter as off for the check below. Any other value would be
            ' treated as a date.
            sdateStar = "0"
            sDateFinally = "0"
        End If

        ' Both strings are set to "0" together, so this test is true only when the date filter is
        ' on and the range passed the check above.
        If sdateStar <> "0" And sDateFinally <> "0" Then


            ' A single day is matched as text with LIKE, so every time of day on that date
            ' matches.
            If sdateStar = sDateFinally Then

                cmd.CommandText = cmd.CommandText & " AND sod.date_add like '%" & sdateStar & "%'"
            Else
                ' The range ends before the day after the end date, so lines added at any time on
                ' the final day are included. The strings come from formatted
                ' Date values, so they contain only digits and dashes.
                cmd.CommandText = cmd.CommandText & " AND sod.date_add >= '" & sdateStar & "' AND sod.date_add < DATE_ADD('" & sDateFinally & "', INTERVAL 1 DAY)"
            End If

        Else
            ' With the date filter off, only lines added in the last two months before the
            ' server's current date are returned.
            cmd.CommandText = cmd.CommandText & " AND sod.date_add >= DATE_SUB(CURDATE(), INTERVAL 2 MONTH)"
        End If

        ' The batch filter needs more than three characters. It is an exact match on the whole
        ' text, unlike the search box, which also matches the batch with LIKE.
        If (chkBatch.Checked = True) Then
            ' Text of three characters or fewer is ignored even with the box checked, and the
            ' search then runs with no batch filter at all.
            If Len(txtbatch.Text) > 3 Then
                cmd.Parameters.AddWithValue("@batch", txtbatch.Text)
                ' IN with a single parameter is an equality test against pkl.aditional_batch. Only
                ' rows whose joined picking_list batch equals the whole text keep their line.
                cmd.CommandText = cmd.CommandText & " AND ( pkl.aditional_batch in (@batch))"
            End If
        End If

        ' Product 30100 is excluded from every result.
        cmd.CommandText = cmd.CommandText & " AND p.product_id <> 30100"
        ' Returns the oldest lines first.
        cmd.CommandText = cmd.CommandText & " ORDER BY sod.date_add "

        ' Only the first table of the returned DataSet is read, both for the count and for
        ' binding, so the query's rows must arrive there.
        ds = ModelMain._GetDataSet(cmd, "ds_orderlist")
        ' Counts result rows, which are order lines rather than orders. An order with three lines
        ' adds 3, and extra picking_list rows add more.
        numOrders = ds.Tables(0).Rows.Count
        ' The wait cursor is cleared before either message. With no rows the grid stays empty,
        ' because its columns and data source were cleared before the query.
        Windows.Forms.Application.UseWaitCursor = False
        If numOrders <= 0 Then
            GroupBox2.Text = "Resultado: 0"

            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Exit Sub
        Else
            ' Shows the same row count as numOrders, so it counts lines, not distinct sale orders.
            GroupBox2.Text = "Resultado: " & numOrders & " registros"
        End If
        ' With AutoGenerateColumns off, only the columns set up below are shown. Other query
        ' fields such as weight or shipping_amount stay in the DataTable. The 58 plain columns
        ' plus the checkbox inserted at index 0 make 59 columns. Query fields sit at the
        ' hard-coded indices 1 to 57, and index 58 receives no setup. Adding a field means raising
        ' this count and giving it a new index.
        DataGridView1.AutoGenerateColumns = False
        ' Setting ColumnCount adds plain text box columns with default settings. Each one then
        ' gets a Name, HeaderText and DataPropertyName below, and the Name is what other handlers
        ' use to reach its cells.
        DataGridView1.ColumnCount = 58


        ' This check column is unbound, so its state is not stored in the DataTable. It is lost on
        ' every new search, because all columns are cleared before the rebuild.
        Dim chkColumn As New DataGridViewCheckBoxColumn()
        ' An empty header and a width of 25 keep the column at about the size of the check box.
        chkColumn.HeaderText = ""
        chkColumn.Width = 25
        ' Named chk so that marked rows can be read by cell name rather than by position.
        chkColumn.Name = "chk"
        ' Inserting at 0 after ColumnCount shifts every generated column up by one, which is why
        ' the first bound column below is index 1.
        DataGridView1.Columns.Insert(0, chkColumn)
        ' The column is named count_items but shows count_items_2. Code that reads the cell by
        ' this name gets the per-customer count computed in the query, not the header's
        ' count_items.
        DataGridView1.Columns(1).Name = "count_items"
        DataGridView1.Columns(1).HeaderText = "#Items"
        ' Because of this binding, the multi-item highlight in DataBindingComplete behaves
        ' differently by customer. For customer 27 it tests the number of headers that share the
        ' order's shipping_id_number. For customers 86 and 87 it tests the header's own
        ' count_items.
        DataGridView1.Columns(1).DataPropertyName = "count_items_2"
        ' A width of 10 leaves little more than the cell border in view. The column is still
        ' shown.
        DataGridView1.Columns(1).Width = 10
        DataGridView1.Columns(1).ReadOnly = True
        DataGridView1.Columns(1).Visible = True

        ' DataBindingComplete paints this cell by the name sale_order_id for the mediation,
        ' pre-sale, warranty and customer 20 rules, so the name must not change.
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

        ' Shows the query's CASE, so a line whose substatus is buffered, manufacturing or
        ' cost_exceeded shows that substatus here instead of shipping_status.
        DataGridView1.Columns(4).Name = "shipping_status"
        DataGridView1.Columns(4).HeaderText = "EstatusCanal"
        DataGridView1.Columns(4).DataPropertyName = "shipping_status"
        DataGridView1.Columns(4).ReadOnly = True
        DataGridView1.Columns(4).Width = 50

        ' Holds the channel's own order number. The search box matches it exactly through the
        ' @orderId list.
        DataGridView1.Columns(5).Name = "reference_order_number"
        DataGridView1.Columns(5).HeaderText = "OrdenCanal"
        DataGridView1.Columns(5).DataPropertyName = "reference_order_number"
        DataGridView1.Columns(5).Width = 70
        DataGridView1.Columns(5).ReadOnly = True

        ' Shows the internal product_id under the header SKU. The seller's own code is in the next
        ' column.
        DataGridView1.Columns(6).Name = "product_id"
        DataGridView1.Columns(6).HeaderText = "SKU"
        DataGridView1.Columns(6).DataPropertyName = "product_id"
        DataGridView1.Columns(6).Width = 50
        DataGridView1.Columns(6).ReadOnly = True

        DataGridView1.Columns(7).Name = "seller_sku"
        DataGridView1.Columns(7).HeaderText = "SellerSku"
        DataGridView1.Columns(7).DataPropertyName = "seller_sku"
        ' With auto-size off and no Width set, the column starts at the DataGridView default width
        ' and the user may resize it.
        DataGridView1.Columns(7).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(7).Resizable = DataGridViewTriState.True
        DataGridView1.Columns(7).ReadOnly = True

        DataGridView1.Columns(8).Name = "product_name"
        DataGridView1.Columns(8).HeaderText = "Item"
        DataGridView1.Columns(8).DataPropertyName = "product_name"
        DataGridView1.Columns(8).ReadOnly = True
        DataGridView1.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(8).Resizable = DataGridViewTriState.True

        DataGridView1.Columns(9).Name = "supplier_name"
        DataGridView1.Columns(9).HeaderText = "Proveedor"
        DataGridView1.Columns(9).DataPropertyName = "supplier_name"
        DataGridView1.Columns(9).ReadOnly = True

        DataGridView1.Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        DataGridView1.Columns(9).Resizable = DataGridViewTriState.True

        ' DataBindingComplete reaches this cell by name and paints it blue violet when
        ' flag_package_quantity is "1", white otherwise.
        DataGridView1.Columns(10).Name = "quantity"
        DataGridView1.Columns(10).HeaderText = "Cant"
        DataGridView1.Columns(10).DataPropertyName = "quantity"
        DataGridView1.Columns(10).Width = 30
        DataGridView1.Columns(10).ReadOnly = True

        DataGridView1.Columns(11).Name = "count_label"
        DataGridView1.Columns(11).HeaderText = "Label"
        DataGridView1.Columns(11).DataPropertyName = "count_label"
        DataGridView1.Columns(11).Width = 30
        DataGridView1.Columns(11).ReadOnly = True


        ' Each inventory column shows a correlated SUM from the query. A product with no matching
        ' location rows gets NULL, so its cell is blank rather than 0.
        DataGridView1.Columns(12).Name = "qty_available_sydarex"
        DataGridView1.Columns(12).HeaderText = "InvSydarex"
        DataGridView1.Columns(12).DataPropertyName = "qty_available_sydarex"
        DataGridView1.Columns(12).Width = 30
        DataGridView1.Columns(12).ReadOnly = True


        DataGridView1.Columns(13).Name = "qty_available_sydarex2"
        DataGridView1.Columns(13).HeaderText = "InvSydarex2"
        DataGridView1.Columns(13).DataPropertyName = "qty_available_sydarex2"
        DataGridView1.Columns(13).Width = 30
        DataGridView1.Columns(13).ReadOnly = True

        DataGridView1.Columns(14).Name = "qty_available_vallejo"
        DataGridView1.Columns(14).HeaderText = "InvCTI"
        DataGridView1.Columns(14).DataPropertyName = "qty_available_vallejo"
        DataGridView1.Columns(14).Width = 30
        DataGridView1.Columns(14).ReadOnly = True

        ' Hidden but still bound, so its value stays readable from the cell and from the
        ' DataTable.
        DataGridView1.Columns(15).Name = "qty_available_fenvevia"
        DataGridView1.Columns(15).HeaderText = "InvFENVEVIA"
        DataGridView1.Columns(15).DataPropertyName = "qty_available_fenvevia"
        DataGridView1.Columns(15).Width = 30
        DataGridView1.Columns(15).ReadOnly = True
        DataGridView1.Columns(15).Visible = False

        DataGridView1.Columns(16).Name = "qty_available_sydarex_fiscal"
        DataGridView1.Columns(16).HeaderText = "InvSydarexFiscal"
        DataGridView1.Columns(16).DataPropertyName = "qty_available_sydarex_fiscal"
        DataGridView1.Columns(16).Width = 30
        DataGridView1.Columns(16).ReadOnly = True
        DataGridView1.Columns(16).Visible = True

        DataGridView1.Columns(17).Name = "qty_available_sydarex2_fiscal"
        DataGridView1.Columns(17).HeaderText = "InvSydarex2Fiscal"
        DataGridView1.Columns(17).DataPropertyName = "qty_available_sydarex2_fiscal"
        DataGridView1.Columns(17).Width = 30
        DataGridView1.Columns(17).ReadOnly = True
        DataGridView1.Columns(17).Visible = True


        DataGridView1.Columns(18).Name = "qty_available_cti_fiscal"
        DataGridView1.Columns(18).HeaderText = "InvCTIFiscal"
        DataGridView1.Columns(18).DataPropertyName = "qty_available_cti_fiscal"
        DataGridView1.Columns(18).Width = 30
        DataGridView1.Columns(18).ReadOnly = True
        DataGridView1.Columns(18).Visible = True

        ' This sum uses a different warehouse_type_id and location_type_id from the other
        ' inventory columns and is not limited to any warehouse id.
        DataGridView1.Columns(19).Name = "qty_available_supplier"
        DataGridView1.Columns(19).HeaderText = "InvProv"
        DataGridView1.Columns(19).DataPropertyName = "qty_available_supplier"
        DataGridView1.Columns(19).Width = 30
        DataGridView1.Columns(19).ReadOnly = True


        ' Bound to sod.flag, which the query exposes under the purchase_order_id alias.
        DataGridView1.Columns(20).Name = "purchase_order_id"
        DataGridView1.Columns(20).HeaderText = "#PO_iD"
        DataGridView1.Columns(20).DataPropertyName = "purchase_order_id"
        DataGridView1.Columns(20).Width = 70
        DataGridView1.Columns(20).ReadOnly = True
        DataGridView1.Columns(20).Visible = True

        ' Bound to a subquery that returns the purchase_order_status name for the line's purchase
        ' order and product, so the cell holds a name, not an id.
        DataGridView1.Columns(21).Name = "purchase_line_status_id"
        DataGridView1.Columns(21).HeaderText = "#PO_Estatus"
        DataGridView1.Columns(21).DataPropertyName = "purchase_line_status_id"
        DataGridView1.Columns(21).Width = 70
        DataGridView1.Columns(21).ReadOnly = True
        DataGridView1.Columns(21).Visible = False

        ' The user joined through the header's user_id. The cell is blank when that header has no
        ' matching user row.
        DataGridView1.Columns(22).Name = "user_name"
        DataGridView1.Columns(22).HeaderText = "Usuario"
        DataGridView1.Columns(22).DataPropertyName = "user_name"
        DataGridView1.Columns(22).Width = 70
        DataGridView1.Columns(22).ReadOnly = True


        ' This is the same sod.date_add that the date filters and the final ORDER BY use, so rows
        ' arrive sorted by this column.
        DataGridView1.Columns(23).Name = "date_add"
        DataGridView1.Columns(23).HeaderText = "FechaCreacion"
        DataGridView1.Columns(23).DataPropertyName = "date_add"
        DataGridView1.Columns(23).Width = 70
        DataGridView1.Columns(23).ReadOnly = True

        ' DataBindingComplete colours sale_order_id only when a column with this name exists, and
        ' after this setup it always does. A status of claim_opened or dispute_opened turns the ID
        ' cell indian red, and the two return states turn it light sky blue.
        DataGridView1.Columns(24).Name = "mediation_status"
        DataGridView1.Columns(24).HeaderText = "EstatusMediacion"
        DataGridView1.Columns(24).DataPropertyName = "mediation_status"
        DataGridView1.Columns(24).Width = 70
        DataGridView1.Columns(24).ReadOnly = True

        DataGridView1.Columns(25).Name = "customer_name"
        DataGridView1.Columns(25).HeaderText = "Cliente"
        DataGridView1.Columns(25).DataPropertyName = "customer_name"
        DataGridView1.Columns(25).Width = 70
        DataGridView1.Columns(25).ReadOnly = True

        ' The query's CASE decides the name shown here. With an empty provider, the newest
        ' shipping_label_info carrier is shown. For line status 6, 8 or 2 and a customer other
        ' than 81, the header's shipment_provider is shown, or the label carrier when the provider
        ' is custom. Otherwise customers 23, 80, 27 and 53 show shipment_provider, and all others
        ' show the carrier table's name.
        DataGridView1.Columns(26).Name = "carrier_name"
        DataGridView1.Columns(26).HeaderText = "Paqueteria"
        DataGridView1.Columns(26).DataPropertyName = "carrier_name"
        DataGridView1.Columns(26).Width = 70
        DataGridView1.Columns(26).ReadOnly = True

        ' Shows the header's tracking number, or the newest shipping_label_info number when the
        ' header's is empty or null.
        DataGridView1.Columns(27).Name = "tracking_number"
        DataGridView1.Columns(27).HeaderText = "TrackingNumber"
        DataGridView1.Columns(27).DataPropertyName = "tracking_number"
        DataGridView1.Columns(27).Width = 70
        DataGridView1.Columns(27).ReadOnly = True

        ' Both carrier status fields come straight from the header, unlike the carrier name, which
        ' is derived.
        DataGridView1.Columns(28).Name = "carrier_shipping_status"
        DataGridView1.Columns(28).HeaderText = "EstatusPaqueteria"
        DataGridView1.Columns(28).DataPropertyName = "carrier_shipping_status"
        DataGridView1.Columns(28).Width = 70
        DataGridView1.Columns(28).ReadOnly = True

        DataGridView1.Columns(29).Name = "carrier_date_tracking"
        DataGridView1.Columns(29).HeaderText = "Fecha estatus paqueteria"
        DataGridView1.Columns(29).DataPropertyName = "carrier_date_tracking"
        DataGridView1.Columns(29).Width = 70
        DataGridView1.Columns(29).ReadOnly = True


        ' The hidden key of each line. Because of the picking_list join, the same line id can
        ' occur in more than one grid row.
        DataGridView1.Columns(30).Name = "sale_order_detail_id"
        DataGridView1.Columns(30).HeaderText = "Linea"
        DataGridView1.Columns(30).DataPropertyName = "sale_order_detail_id"
        DataGridView1.Columns(30).Width = 70
        DataGridView1.Columns(30).ReadOnly = True
        DataGridView1.Columns(30).Visible = False


        ' The location view is joined on its location_id against the header's warehouse_id. So
        ' warehouse_name, location_name and the hidden ids in columns 39 and 40 all come from that
        ' one view row.
        DataGridView1.Columns(31).Name = "warehouse_name"
        DataGridView1.Columns(31).HeaderText = "Almacen"
        DataGridView1.Columns(31).DataPropertyName = "warehouse_name"
        DataGridView1.Columns(31).Width = 70
        DataGridView1.Columns(31).ReadOnly = True

        ' Hidden, but DataBindingComplete reads it by name for the 27, 86, 87 and 20 rules, so it
        ' must stay bound.
        DataGridView1.Columns(32).Name = "customer_id"
        DataGridView1.Columns(32).HeaderText = "customerid"
        DataGridView1.Columns(32).DataPropertyName = "customer_id"
        DataGridView1.Columns(32).Width = 70
        DataGridView1.Columns(32).ReadOnly = True
        DataGridView1.Columns(32).Visible = False

        ' Hidden and narrow, but the search box still matches soh.shipping_recipient with LIKE.
        DataGridView1.Columns(33).Name = "shipping_recipient"
        DataGridView1.Columns(33).HeaderText = "ShippingRecipient"
        DataGridView1.Columns(33).DataPropertyName = "shipping_recipient"
        DataGridView1.Columns(33).Width = 10
        DataGridView1.Columns(33).ReadOnly = True
        DataGridView1.Columns(33).Visible = False

        ' For customer 27, the #Items column counts the headers whose shipping_id_number equals
        ' this value. An empty value is not counted.
        DataGridView1.Columns(34).Name = "shipping_id_number"
        DataGridView1.Columns(34).HeaderText = "CartNo."
        DataGridView1.Columns(34).DataPropertyName = "shipping_id_number"
        DataGridView1.Columns(34).Width = 10
        DataGridView1.Columns(34).ReadOnly = True
        DataGridView1.Columns(34).Visible = True

        DataGridView1.Columns(35).Name = "codebar"
        DataGridView1.Columns(35).HeaderText = "Barcode"
        DataGridView1.Columns(35).DataPropertyName = "codebar"
        DataGridView1.Columns(35).Width = 10
        DataGridView1.Columns(35).ReadOnly = True
        DataGridView1.Columns(35).Visible = False

        ' Hidden. DataBindingComplete reads it by name and paints seller_sku and product_name
        ' beige when it is 1.
        DataGridView1.Columns(36).Name = "is_kit"
        DataGridView1.Columns(36).HeaderText = "is_kit"
        DataGridView1.Columns(36).DataPropertyName = "is_kit"
        DataGridView1.Columns(36).Width = 10
        DataGridView1.Columns(36).ReadOnly = True
        DataGridView1.Columns(36).Visible = False

        ' The line status id that the StatusIdLB filter tests, kept hidden beside the visible
        ' status_name.
        DataGridView1.Columns(37).Name = "sale_order_status_id"
        DataGridView1.Columns(37).HeaderText = "sale_order_status_id"
        DataGridView1.Columns(37).DataPropertyName = "sale_order_status_id"
        DataGridView1.Columns(37).Width = 10
        DataGridView1.Columns(37).ReadOnly = True
        DataGridView1.Columns(37).Visible = False

        ' The product's supplier id, the value the SupplierIdLB filter tests.
        DataGridView1.Columns(38).Name = "supplier_id"
        DataGridView1.Columns(38).HeaderText = "supplier_id"
        DataGridView1.Columns(38).DataPropertyName = "supplier_id"
        DataGridView1.Columns(38).Width = 10
        DataGridView1.Columns(38).ReadOnly = True
        DataGridView1.Columns(38).Visible = False


        DataGridView1.Columns(39).Name = "warehouse_type_id"
        DataGridView1.Columns(39).HeaderText = "warehouse_type_id"
        DataGridView1.Columns(39).DataPropertyName = "warehouse_type_id"
        DataGridView1.Columns(39).Width = 70
        DataGridView1.Columns(39).ReadOnly = True
        DataGridView1.Columns(39).Visible = False


        DataGridView1.Columns(40).Name = "location_id"
        DataGridView1.Columns(40).HeaderText = "location_id"
        DataGridView1.Columns(40).DataPropertyName = "location_id"
        DataGridView1.Columns(40).Width = 70
        DataGridView1.Columns(40).ReadOnly = True
        DataGridView1.Columns(40).Visible = False

        ' Comes from the header, not from the location view that feeds the neighbouring columns.
        DataGridView1.Columns(41).Name = "location_id_kit"
        DataGridView1.Columns(41).HeaderText = "location_id_kit"
        DataGridView1.Columns(41).DataPropertyName = "location_id_kit"
        DataGridView1.Columns(41).Width = 70
        DataGridView1.Columns(41).ReadOnly = True
        DataGridView1.Columns(41).Visible = False

        DataGridView1.Columns(42).Name = "cost_tax_inc"
        DataGridView1.Columns(42).HeaderText = "cost_tax_inc"
        DataGridView1.Columns(42).DataPropertyName = "cost_tax_inc"
        DataGridView1.Columns(42).Width = 70
        DataGridView1.Columns(42).ReadOnly = True
        DataGridView1.Columns(42).Visible = False

        DataGridView1.Columns(43).Name = "cost_tax_exc"
        DataGridView1.Columns(43).HeaderText = "cost_tax_exc"
        DataGridView1.Columns(43).DataPropertyName = "cost_tax_exc"
        DataGridView1.Columns(43).Width = 70
        DataGridView1.Columns(43).ReadOnly = True
        DataGridView1.Columns(43).Visible = False

        ' The location name from the same view row as warehouse_name.
        DataGridView1.Columns(44).Name = "location_name"
        DataGridView1.Columns(44).HeaderText = "Ubicacion"
        DataGridView1.Columns(44).DataPropertyName = "location_name"
        DataGridView1.Columns(44).Width = 70
        DataGridView1.Columns(44).ReadOnly = True

        DataGridView1.Columns(45).Name = "product_avg_cost"
        DataGridView1.Columns(45).HeaderText = "product_avg_cost"
        DataGridView1.Columns(45).DataPropertyName = "product_avg_cost"
        DataGridView1.Columns(45).Width = 70
        DataGridView1.Columns(45).ReadOnly = True
        DataGridView1.Columns(45).Visible = False

        ' Compared with quantity in the query. A package of 6 with a quantity of 8 sets
        ' flag_package_quantity to '1', a quantity of 6 leaves '0', and a package of 0 always
        ' leaves '0'.
        DataGridView1.Columns(46).Name = "package_quantity"
        DataGridView1.Columns(46).HeaderText = "CantxEmpaque"
        DataGridView1.Columns(46).DataPropertyName = "package_quantity"
        DataGridView1.Columns(46).Width = 70
        DataGridView1.Columns(46).ReadOnly = True
        DataGridView1.Columns(46).Visible = True

        ' Hidden. DataBindingComplete reads it by name and turns quantity blue violet when it is
        ' "1".
        DataGridView1.Columns(47).Name = "flag_package_quantity"
        DataGridView1.Columns(47).HeaderText = "flag_package_quantity"
        DataGridView1.Columns(47).DataPropertyName = "flag_package_quantity"
        DataGridView1.Columns(47).Width = 70
        DataGridView1.Columns(47).ReadOnly = True
        DataGridView1.Columns(47).Visible = False

        DataGridView1.Columns(48).Name = "combination"
        DataGridView1.Columns(48).HeaderText = "combination"
        DataGridView1.Columns(48).DataPropertyName = "combination"
        DataGridView1.Columns(48).Width = 70
        DataGridView1.Columns(48).ReadOnly = True
        DataGridView1.Columns(48).Visible = False

        DataGridView1.Columns(49).Name = "unit_price_tax_inc"
        DataGridView1.Columns(49).HeaderText = "unit_price_tax_inc"
        DataGridView1.Columns(49).DataPropertyName = "unit_price_tax_inc"
        DataGridView1.Columns(49).Width = 70
        DataGridView1.Columns(49).ReadOnly = True
        DataGridView1.Columns(49).Visible = False

        ' DataBindingComplete shows sale_order_id in green when this value is exactly "PreVenta".
        ' The cbshippingtype filter matches the same field.
        DataGridView1.Columns(50).Name = "shipping_type"
        DataGridView1.Columns(50).HeaderText = "TML"
        DataGridView1.Columns(50).DataPropertyName = "shipping_type"
        DataGridView1.Columns(50).ReadOnly = True
        DataGridView1.Columns(50).Width = 50

        ' Comes from the newest sale_order_warranty row of the order, and a non-null value drives
        ' the red foreground in DataBindingComplete. The search box matches it with LIKE.
        DataGridView1.Columns(51).Name = "warranty_tracking_number"
        DataGridView1.Columns(51).HeaderText = "GarantiaTrackingNumber"
        DataGridView1.Columns(51).DataPropertyName = "warranty_tracking_number"
        DataGridView1.Columns(51).ReadOnly = True
        DataGridView1.Columns(51).Width = 50

        ' Comes from m_melishippinginfo, joined on reference_order_number. The cell is blank when
        ' no row matches.
        DataGridView1.Columns(52).Name = "date_buffering"
        DataGridView1.Columns(52).HeaderText = "date_buffering"
        DataGridView1.Columns(52).DataPropertyName = "date_buffering"
        DataGridView1.Columns(52).ReadOnly = True
        DataGridView1.Columns(52).Width = 50

        ' A hidden copy of the header's order type, the value that the OrderTypeCB filter
        ' compares.
        DataGridView1.Columns(53).Name = "sale_order_type_id"
        DataGridView1.Columns(53).HeaderText = "sale_order_type_id"
        DataGridView1.Columns(53).DataPropertyName = "sale_order_type_id"
        DataGridView1.Columns(53).ReadOnly = True
        DataGridView1.Columns(53).Visible = False
        DataGridView1.Columns(53).Width = 50

        ' The batch from the picking_list join. The batch filter and the search box both test this
        ' value.
        DataGridView1.Columns(54).Name = "batch_adicional"
        DataGridView1.Columns(54).HeaderText = "batch_adicional"
        DataGridView1.Columns(54).DataPropertyName = "batch_adicional"
        DataGridView1.Columns(54).Width = 70
        DataGridView1.Columns(54).ReadOnly = True
        DataGridView1.Columns(54).Visible = True

        ' Hidden, and read by name for the customer 20 rule. A null address becomes an empty
        ' string through ToString, so that rule is skipped for it.
        DataGridView1.Columns(55).Name = "shipping_address1"
        DataGridView1.Columns(55).HeaderText = "shipping_address1"
        DataGridView1.Columns(55).DataPropertyName = "shipping_address1"
        DataGridView1.Columns(55).Width = 70
        DataGridView1.Columns(55).ReadOnly = True
        DataGridView1.Columns(55).Visible = False


        DataGridView1.Columns(56).Name = "item_id"
        DataGridView1.Columns(56).HeaderText = "item_id"
        DataGridView1.Columns(56).DataPropertyName = "item_id"
        DataGridView1.Columns(56).Width = 70
        DataGridView1.Columns(56).ReadOnly = True
        DataGridView1.Columns(56).Visible = False

        ' The hidden header carrier_id, the key the query uses to join the carrier table for the
        ' carrier name.
        DataGridView1.Columns(57).Name = "carrier_id"
        DataGridView1.Columns(57).HeaderText = "carrier_id"
        DataGridView1.Columns(57).DataPropertyName = "carrier_id"
        DataGridView1.Columns(57).Width = 70
        DataGridView1.Columns(57).ReadOnly = True
        DataGridView1.Columns(57).Visible = False

        ' Bound only after the columns exist, so each field maps to its column by
        ' DataPropertyName.
        DataGridView1.DataSource = ds.Tables(0)

        ' Reached only when the search returned rows.
        MDIParent1.MDIMessage_lbl.Text = "..."


    End Sub

    Private Function AddInParameters(cmd As MySqlCommand, prefix As String, values As String()) As String
        Dim names As New List(Of String)
        ' An empty array returns an empty string. The callers here always pass the result of
        ' Split, which has at least one element.
        For i As Integer = 0 To values.Length - 1
            names.Add("@" & prefix & i)
            ' Values are added untrimmed as strings with AddWithValue, so MySQL does any
            ' conversion when comparing them with the column.
            cmd.Parameters.AddWithValue("@" & prefix & i, values(i))
        Next
        Return String.Join(",", names)
    End Function

End Class
