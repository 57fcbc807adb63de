' Searches sale order detail lines using the filters chosen on the form and shows them in
' DataGridView1 with a running price total. _SearchWarehouseDeliveryOrderList first reads the date
' pickers, list boxes, combos and search box into strings. It then builds one large MySQL SELECT
' whose WHERE clause starts as 1=1, so each active filter can be appended as an AND clause. The
' finished command goes to _GetDataTable. A missing or empty result ends the method with a
' message; otherwise the grid gets a fixed set of bound columns before the table is attached and
' the amounts are summed. The grid is cleared before any validation or query runs, so every early
' exit leaves it empty.
Partial Class BitacoraVentasCS
    Inherits Telerik.WinControls.UI.RadForm

    Public Sub _SearchWarehouseDeliveryOrderList()

        ' The picker values are reduced to date-only strings and their time parts are dropped, so
        ' the date filter works on whole days.
        Dim DateD = DateTimePicker1.Value
        ' The fixed-width yyyy-MM-dd form makes plain string comparison follow calendar order, and
        ' the reversed-range check depends on this. For example, a start month of 09 against an
        ' end month of 10 compares '0' with '1' at that position and correctly finds the start
        ' earlier.
        Dim FechaD As String = String.Format("{0:yyyy-MM-dd}", DateD)
        Dim DateF = DateTimePicker2.Value
        Dim FechaF As String = String.Format("{0:yyyy-MM-dd}", DateF)

        ' Joins the customer_id of every selected item into a comma-separated list by appending
        ' each id followed by a comma. Selecting ids 5 and 9 gives "5,9,". With nothing selected,
        ' the seed "" comes back unchanged.
        Dim CustomerIDSelected = CustomerIdLB.SelectedItems.Aggregate("", Function(ByVal current As String, ByVal SelectItems As Telerik.WinControls.UI.RadListDataItem) current + (SelectItems("customer_id") & ","))
        ' Drops the single trailing comma, turning "5,9," into "5,9". The length check skips the
        ' empty case, where Substring(0, -1) would throw.
        If CustomerIDSelected.Length > 0 Then CustomerIDSelected = CustomerIDSelected.Substring(0, CustomerIDSelected.Length - 1)

        ' Builds the same comma list for the selected supplier_id values. It is later placed
        ' inside p.supplier_id in (...).
        Dim SupplierSelected = SupplierIdLB.SelectedItems.Aggregate("", Function(ByVal current As String, ByVal SelectItems As Telerik.WinControls.UI.RadListDataItem) current + (SelectItems("supplier_id") & ","))
        If SupplierSelected.Length > 0 Then SupplierSelected = SupplierSelected.Substring(0, SupplierSelected.Length - 1)

        ' Builds the same list for sale_order_status_id. It is matched against the detail line's
        ' status, not a header status.
        Dim StatusIdSelected = StatusIdLB.SelectedItems.Aggregate("", Function(ByVal current As String, ByVal SelectItems As Telerik.WinControls.UI.RadListDataItem) current + (SelectItems("sale_order_status_id") & ","))
        If StatusIdSelected.Length > 0 Then StatusIdSelected = StatusIdSelected.Substring(0, StatusIdSelected.Length - 1)

        ' These values are text and need quoting, so the separator is quote-comma-quote. Selecting
        ' A and B yields A','B','. The opening quote and closing parenthesis are added when the
        ' clause is appended.
        Dim ChannelStatusSelected = ChannelStatusLB.SelectedItems.Aggregate("", Function(ByVal current As String, ByVal SelectItems As Telerik.WinControls.UI.RadListDataItem) current + (SelectItems("status_name") & "','"))
        If ChannelStatusSelected.Length > 0 Then ChannelStatusSelected = ChannelStatusSelected.Substring(0, ChannelStatusSelected.Length - 2)

        ' Builds the same quoted list for mediation statuses, reading each item's
        ' "mediaton_status" field. The result is compared with soh.mediation_status.
        Dim MedStatusSelected = MediationStatusLB.SelectedItems.Aggregate("", Function(ByVal current As String, ByVal SelectItems As Telerik.WinControls.UI.RadListDataItem) current + (SelectItems("mediaton_status") & "','"))
        ' Trims the trailing comma and quote the same way as for channel statuses.
        If MedStatusSelected.Length > 0 Then MedStatusSelected = MedStatusSelected.Substring(0, MedStatusSelected.Length - 2)

        ' Gets the selected order type id as an integer; 0 adds no order type filter.
        ' SelectedValue must not be Nothing, and CInt throws if its text is not numeric.
        Dim OrderTypeIdValue = CInt(OrderTypeCB.SelectedValue.ToString)
        ' Only the texts "Afecta" and "No Afecta" add a reputation filter; any other item text
        ' leaves it off. If the combo has no selected item, SelectedItem is Nothing and this line
        ' throws.
        Dim ReputationValue As String = ReputationCB.SelectedItem.Text

        ' The raw search box text; its length decides whether it is used at all.
        Dim searchText As String = SearchTxt.Text


        ' The command is built here without a connection, and _GetDataTable receives it later.
        ' Parameters are added to it only for the search text.
        Dim cmd = New MySqlConnector.MySqlCommand
        ' Clearing the columns and data source before anything else means a failed date check or
        ' an empty result leaves the grid blank, not showing the previous search.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing
        ' The status label keeps this text until the grid has been filled.
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."
        ' Selects one row per sale order detail line. Product, supplier, header, status, customer,
        ' user and carrier use inner joins, so a line missing any of those matches is dropped.
        ' Warehouse location, order type, payment list, mediation and listo_request use left joins
        ' and may be NULL. Three subqueries read the purchase_order_detail row whose
        ' purchase_order_id equals the line's flag and whose product matches. The trailing where
        ' 1=1 lets every later filter begin with AND.
        cmd.CommandText = "select distinct `sod`.`sale_order_detail_id`                                                           AS `sale_order_detail_id`,
           `sod`.`sale_order_id`                                                                  AS `sale_order_id`,
           `sod`.`quantity`                                                                       AS `quantity`,
           `sod`.`unit_price_tax_inc`                                                             AS `unit_price_tax_inc`,
           `sod`.`unit_price_tax_exc`                                                             AS `unit_price_tax_exc`,
           IFNULL((`sod`.`unit_price_tax_inc` * `sod`.`quantity`),0)                                        AS `total_price_tax_inc`,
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
           `soh`.`comments`                                                                       AS `comments`,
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
            `sod`.`shipping_amount`                                                               AS `shipping_amount`,
           `sod`.`combination`                                                                    AS `combination`,
           `soh`.`reference_order_number`                                                         AS `reference_order_number`,
           `sod`.`flag`                                                                           AS `purchase_order_id`,
           `soh`.`count_items`                                                                    AS `count_items`,
           `soh`.`shipping_id_number`                                                             AS `shipping_id_number`,
           `soh`.`mediation_status`                                                               AS `mediation_status`,
           `p`.`unit_cost_tax_exc_last_rec`                                                       AS `unit_cost_tax_exc_last_rec`,
           `soh`.`canceled_comments`                                            AS `canceled_comments`,
           IF(IFNULL((SELECT GROUP_CONCAT(PPP.payment_name,' ', PP.mount)
FROM sale_order_pays PP
JOIN sale_order_payment_list PPP ON PP.payment_id=PPP.payment_id
WHERE PP.sale_order_id=soh.sale_order_id
GROUP BY PP.sale_order_id),'')='',sopl.payment_name,IFNULL((SELECT GROUP_CONCAT(PPP.payment_name,' ', PP.mount)
FROM sale_order_pays PP
JOIN sale_order_payment_list PPP ON PP.payment_id=PPP.payment_id
WHERE PP.sale_order_id=soh.sale_order_id
GROUP BY PP.sale_order_id),0))                                                AS `payment_name`,
           `soh`.`multiguia_flag`                                               AS `multiguia_flag`,
           `soh`.`carrier_shipping_status`                                      AS `carrier_shipping_status`,
           `sod`.`product_avg_cost`                                             AS `product_avg_cost`,
           (case
                when (`soh`.`customer_id` = 23) then `soh`.`shipment_provider`
                when (`soh`.`customer_id` = 27) then `soh`.`shipment_provider`
                else `carrier`.`carrier_name` end)                  AS `carrier_name`,
           `soh`.`shipping_status`                                              AS `ml_shipping_status`,
           IFNULL(`soh`.`tracking_number`, 'NA') AS `tracking_number`,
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
           b.reason_claim_opened,
            b.reason_detail,
            b.tags,
            b.interactions_current_responsible,
		    b.interactions_last_action,
		    b.interactions_last_action_responsible,
		    CASE WHEN b.interactions_current_responsible = 'complainant' THEN
			    b.available_actions_complainant_actions
		    WHEN b.interactions_current_responsible = 'respondent' THEN
			    b.available_actions_respondent_actions
		    WHEN b.interactions_current_responsible = 'mediator' THEN
			    b.available_actions_mediator_actions
		    ELSE
			    'NA'
		    END AS available_actions,
		    CASE WHEN b.interactions_current_responsible = 'complainant' THEN
			    b.available_actions_complainant_timeout
		    WHEN b.interactions_current_responsible = 'respondent' THEN
			    b.available_actions_respondent_timeout
		    WHEN b.interactions_current_responsible = 'mediator' THEN
			    b.available_actions_mediator_timeout
		    ELSE
			    'NA'
		    END AS time_out,
		    CASE WHEN b.interactions_current_responsible = 'complainant' THEN
			    DATEDIFF(b.available_actions_complainant_timeout,NOW())
		    WHEN b.interactions_current_responsible = 'respondent' THEN
			    DATEDIFF(b.available_actions_respondent_timeout,NOW())
		    WHEN b.interactions_current_responsible = 'mediator' THEN
			    DATEDIFF(b.available_actions_mediator_timeout,NOW())
		    ELSE
			    'NA'
		    END AS 'days_diff',
            IFNULL((SELECT x1.response_str from autofactura_request as x1 where soh.sale_order_id = x1.sale_order_id ORDER BY id DESC limit 1),'') as invoice_response_str,
            (SELECT r.id_return FROM return_header AS r WHERE r.sale_order_id = soh.sale_order_id ORDER BY r.date_created limit 1) as return_id,
            (select rs.return_status_name from merchantu.return_header as r inner join return_status rs on r.status_id = rs.id WHERE r.sale_order_id = soh.sale_order_id ORDER BY r.date_created DESC LIMIT 1) as return_status_name, 0 AS shipping_amount, IF((SELECT COUNT(*) FROM sale_order_refunds WHERE sale_order_id=sod.sale_order_id)=0,'No','Si') AS TieneReembolso,
               _getObtieneUUID(sod.sale_order_id) as `UUID`,
              _getFacturas(sod.sale_order_id,c.customer_id) as `Total_facturas`,
              _getNotas (sod.sale_order_id, c.customer_id) as `Total_notas`,
`soh`.`shipping_type` as `shipping_type`
    from `sale_order_detail` `sod` join `mu_v_productinfo_wo_stock` `p` on `sod`.`product_id` = `p`.`product_id` join `supplier` `s` on `p`.`supplier_id` = `s`.`supplier_id` join `sale_order_header` `soh` on `sod`.`sale_order_id` = `soh`.`sale_order_id` join `sale_order_status` `sos` on `sod`.`sale_order_status_id` = `sos`.`sale_order_status_id` join `customer` `c` on `soh`.`customer_id` = `c`.`customer_id` join `user` `u` on `soh`.`user_id` = `u`.`user_id` join `carrier` on `carrier`.`carrier_id` = `soh`.`carrier_id` left join `mu_v_locationinfo` `w` on `w`.`location_id` = `soh`.`warehouse_id` left join `sale_order_type` `sot` on `sot`.`sale_order_type_id` = `soh`.`sale_order_type_id`
             left join `sale_order_payment_list` `sopl` on `sopl`.`payment_id` = `soh`.`payment_id`
            LEFT JOIN m_melimediations as b ON b.meli_oid = soh.reference_order_number
      left join listo_request LR on `sod`.sale_order_id=LR.sale_order_id
    where 1=1 "
        ' Search text of three characters or fewer is ignored. Longer text is split on commas for
        ' exact matches and also used whole for substring matches.
        If (Len(searchText) > 3) Then
            ' Each comma-separated part is treated as a separate candidate id or reference number.
            Dim searchParts As String() = searchText.Split(","c)
            Dim searchList As String = ""
            For i As Integer = 0 To searchParts.Length - 1
                ' Each trimmed part gets its own parameter. For example, "1001, 1002" gives
                ' @searchItem0 = "1001" and @searchItem1 = "1002", and searchList becomes
                ' "@searchItem0,@searchItem1" for the IN lists.
                cmd.Parameters.AddWithValue("@searchItem" & i, searchParts(i).Trim())
                searchList &= If(i > 0, ",", "") & "@searchItem" & i
            Next
            ' The untrimmed full text, commas included, feeds the LIKE matches. A row matches by
            ' LIKE only if the field contains that whole string.
            cmd.Parameters.AddWithValue("@searchText", searchText)
            ' The parts are compared with the sale order id, the flag column (shown as the
            ' purchase order id) and the channel reference number. The whole text is compared with
            ' seller SKU, product name, tracking number and recipient. All conditions are ORed
            ' inside one parenthesised AND, so any single match keeps the row.
            cmd.CommandText += " AND (sod.sale_order_id in (" & searchList & ") OR sod.flag in (" & searchList & ") OR soh.reference_order_number in (" & searchList & ") OR p.seller_sku like CONCAT('%', @searchText, '%') OR p.product_name like CONCAT('%', @searchText, '%') OR soh.tracking_number like CONCAT('%', @searchText, '%') OR soh.shipping_recipient like CONCAT('%', @searchText, '%'))"

        End If


        ' When the date filter is on, a reversed range resets both pickers to today, shows an
        ' error and exits before the query runs. The grid has already been cleared at that point.
        If chb_FilterByDate.Checked = True Then
            If (FechaD > FechaF) Then
                DateTimePicker1.Value = Today()
                DateTimePicker2.Value = Today()
                Telerik.WinControls.RadMessageBox.Show("La fecha final debe ser posterior a la inicial.", "Fecha incorrecta", System.Windows.Forms.MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)
                Exit Sub
            End If
        Else
            ' With the date filter off, both strings become "0". This is the marker the date
            ' clause checks to fall back to the last two months.
            FechaD = "0"
            FechaF = "0"
        End If

        ' An empty list adds nothing. A list equal to "0" also adds nothing, which happens only
        ' when the single selected item has id 0; a 0 among other ids stays in the IN list.
        If Len(CustomerIDSelected) > 0 And CustomerIDSelected <> "0" Then
            cmd.CommandText += " AND soh.customer_id in (" & CustomerIDSelected & ")"

        End If


        ' Supplier filter, using the same empty and "0" rules as the customer list.
        If Len(SupplierSelected) > 0 And SupplierSelected <> "0" Then
            cmd.CommandText += " AND p.supplier_id in (" & SupplierSelected & ")"
        End If

        ' Status filter on the detail line's status, using the same empty and "0" rules.
        If Len(StatusIdSelected) > 0 And StatusIdSelected <> "0" Then
            cmd.CommandText += " AND sod.sale_order_status_id in (" & StatusIdSelected & ")"
        End If

        ' The integer is appended directly to the SQL text; a value of 0 leaves order types
        ' unrestricted.
        If OrderTypeIdValue <> 0 Then
            cmd.CommandText += " AND soh.sale_order_type_id = " & OrderTypeIdValue
        End If

        If Len(ChannelStatusSelected) > 0 And ChannelStatusSelected <> "0" Then
            If ChannelStatusSelected <> "--Todos--'" Then
                ' The same quoted list is matched against both shipping_substatus and
                ' shipping_status, and a match in either keeps the row.
                cmd.CommandText += " AND (soh.shipping_substatus IN ('" & ChannelStatusSelected & ") OR `soh`.`shipping_status` in ('" & ChannelStatusSelected & ") )  "
            End If
        End If
        ' Mediation statuses follow the same skip rules and are compared only with
        ' soh.mediation_status.
        If Len(MedStatusSelected) > 0 And MedStatusSelected <> "0" Then
            If MedStatusSelected <> "--Todos--'" Then
                cmd.CommandText += " AND soh.mediation_status in ('" & MedStatusSelected & ")"
            End If
        End If


        ' Both strings are "0" only when the date filter is off, because a formatted picker date
        ' never equals "0".
        If FechaD <> "0" And FechaF <> "0" Then
            If (FechaD = FechaF) Then
                ' For a single day, the datetime column is matched as text containing yyyy-MM-dd,
                ' so any time on that day qualifies.
                cmd.CommandText += " AND sod.date_add like '%" & FechaD & "%'"
            Else
                ' Uses a half-open range: from midnight of the start day up to, but not including,
                ' midnight after the end day. This includes every time on the end day.
                cmd.CommandText += " AND sod.date_add >= '" & FechaD & "' AND sod.date_add < DATE_ADD('" & FechaF & "', INTERVAL 1 DAY)"
            End If
        Else
            ' Without a date filter, the search is still limited to lines added within two months
            ' before the server's CURDATE().
            cmd.CommandText += " AND sod.date_add >= (DATE_SUB(CURDATE(), INTERVAL 2 MONTH))"

        End If

        ' Both reputation options test the mediation tags for avoid_reputation. Lines with no
        ' mediation row have NULL tags, and neither LIKE nor NOT LIKE is true for NULL, so either
        ' option also drops those lines.
        If ReputationValue = "Afecta" Then
            cmd.CommandText += " AND b.tags NOT LIKE '%avoid_reputation%'"
        ElseIf ReputationValue = "No Afecta" Then
            cmd.CommandText += " AND b.tags LIKE '%avoid_reputation%'"
        End If

        ' Product 30100 is excluded from every search, whatever the other filters are.
        cmd.CommandText += " AND p.product_id <> 30100"

        ' Index 0 adds no filter. Otherwise, the prefix of the order's latest autofactura
        ' response, chosen by highest id, decides the match.
        If cmbEnviadoAF.SelectedIndex > 0 Then
            If cmbEnviadoAF.SelectedValue.ToString() = "OK" Then
                ' "OK" keeps orders whose latest response starts with OK:.
                cmd.CommandText += " AND LEFT((SELECT x1.response_str from autofactura_request as x1 where soh.sale_order_id = x1.sale_order_id ORDER BY id DESC limit 1),3)='OK:' "
            Else
                ' Any other selected value keeps orders whose latest response starts with ERROR:.
                ' Orders with no request give NULL and fail both tests.
                cmd.CommandText += " AND LEFT((SELECT x1.response_str from autofactura_request as x1 where soh.sale_order_id = x1.sale_order_id ORDER BY id DESC limit 1),6)='ERROR:' "
            End If
        End If

        ' Ordering by sale order id keeps all lines of one order next to each other in the grid.
        cmd.CommandText += " ORDER BY sod.sale_order_id"

        Dim dtInv As DataTable

        ' _GetDataTable runs the command. A Nothing return is handled the same way as an empty
        ' result below.
        dtInv = _GetDataTable(cmd)

        Dim TotalRows As Integer
        Dim Total_Amount As Decimal
        ' A Nothing result and a zero-row result get the same label and message, and both end the
        ' method with the grid empty.
        If IsNothing(dtInv) Then
            TotalRows = 0
            GroupBox2.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", vbCritical, "Sin resultados")
            Exit Sub
        Else
            TotalRows = dtInv.Rows.Count
            If TotalRows <= 0 Then
                GroupBox2.Text = "Resultado: 0"
                MsgBox("Sin resultados en la busqueda", vbCritical, "Sin resultados")
                Exit Sub
            Else
                ' The count is of detail lines, not distinct orders, because each row is one line
                ' of an order.
                GroupBox2.Text = "Resultado: " & TotalRows & " registros"
            End If

        End If

        ' Columns are defined by hand instead of generated, so only the columns configured below
        ' appear, in this order. ColumnCount = 48 creates unbound text columns at indexes 0 to 47.
        ' Inserting the checkbox at index 0 then shifts them to 1 to 48, which is why the setup
        ' runs from 1 to 48, giving 49 columns in total.
        DataGridView1.AutoGenerateColumns = False
        'Fill Grid
        DataGridView1.ColumnCount = 48

        ' The checkbox column has no DataPropertyName, so it is unbound and its ticks are not
        ' stored in dtInv. They are discarded when the next search clears the columns.
        Dim chk As New DataGridViewCheckBoxColumn
        chk.HeaderText = ""
        chk.Width = 25
        chk.Name = "chk"
        Me.DataGridView1.Columns.Insert(0, chk)

        ' Each DataPropertyName names the query alias the column reads. Renaming an alias in the
        ' SQL requires the same rename here.
        DataGridView1.Columns(1).Name = "count_items"
        DataGridView1.Columns(1).HeaderText = "#Items"
        DataGridView1.Columns(1).DataPropertyName = "count_items"
        DataGridView1.Columns(1).Width = 10
        DataGridView1.Columns(1).ReadOnly = True
        DataGridView1.Columns(1).Visible = True

        ' The same sale_order_id repeats on every line of an order, because rows are detail lines.
        DataGridView1.Columns(2).Name = "sale_order_id"
        DataGridView1.Columns(2).HeaderText = "#SO_iD"
        DataGridView1.Columns(2).DataPropertyName = "sale_order_id"
        DataGridView1.Columns(2).Width = 60
        DataGridView1.Columns(2).ReadOnly = True

        ' EstatusMerchant is the detail line's status name, joined through
        ' sod.sale_order_status_id.
        DataGridView1.Columns(3).Name = "status_name"
        DataGridView1.Columns(3).HeaderText = "EstatusMerchant"
        DataGridView1.Columns(3).DataPropertyName = "status_name"
        DataGridView1.Columns(3).ReadOnly = True
        DataGridView1.Columns(3).Width = 50

        ' EstatusCanal shows soh.shipping_status, which the query renames to ml_shipping_status.
        ' The channel status filter also matches this value.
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


        ' The header reads SKU, but the bound value is product_id.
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
        ' Product and supplier names use a user-resizable width instead of auto-sizing. The query
        ' has already removed \r\n sequences from product names.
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

        ' #PO_iD shows sod.flag, which the query aliases as purchase_order_id. The search text is
        ' also matched against this column.
        DataGridView1.Columns(11).Name = "purchase_order_id"
        DataGridView1.Columns(11).HeaderText = "#PO_iD"
        DataGridView1.Columns(11).DataPropertyName = "purchase_order_id"
        DataGridView1.Columns(11).Width = 70
        DataGridView1.Columns(11).ReadOnly = True

        ' Despite the _id alias, this holds a purchase order status name, taken from the first
        ' purchase_order_detail row with the same flag and product. It is NULL when no such row
        ' exists.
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

        ' date_add comes from the detail line and is the same column the date filters test.
        DataGridView1.Columns(14).Name = "date_add"
        DataGridView1.Columns(14).HeaderText = "FechaCreacion"
        DataGridView1.Columns(14).DataPropertyName = "date_add"
        DataGridView1.Columns(14).Width = 70
        DataGridView1.Columns(14).ReadOnly = True

        DataGridView1.Columns(15).Name = "customer_name"
        DataGridView1.Columns(15).HeaderText = "Cliente"
        DataGridView1.Columns(15).DataPropertyName = "customer_name"
        DataGridView1.Columns(15).Width = 70
        DataGridView1.Columns(15).ReadOnly = True

        ' carrier_name is chosen per row: for customer ids 23 and 27 it is the header's
        ' shipment_provider, and for all other customers it is the joined carrier's name.
        DataGridView1.Columns(16).Name = "carrier_name"
        DataGridView1.Columns(16).HeaderText = "Paqueteria"
        DataGridView1.Columns(16).DataPropertyName = "carrier_name"
        DataGridView1.Columns(16).Width = 70
        DataGridView1.Columns(16).ReadOnly = True

        ' tracking_number shows NA when the header value is NULL.
        DataGridView1.Columns(17).Name = "tracking_number"
        DataGridView1.Columns(17).HeaderText = "TrackingNumber"
        DataGridView1.Columns(17).DataPropertyName = "tracking_number"
        DataGridView1.Columns(17).Width = 70
        DataGridView1.Columns(17).ReadOnly = True

        ' This is the header's mediation_status, the value the mediation status filter compares.
        DataGridView1.Columns(18).Name = "mediation_status"
        DataGridView1.Columns(18).HeaderText = "EstatusMediacion"
        DataGridView1.Columns(18).DataPropertyName = "mediation_status"
        DataGridView1.Columns(18).Width = 70
        DataGridView1.Columns(18).ReadOnly = True

        DataGridView1.Columns(19).Name = "warehouse_name"
        DataGridView1.Columns(19).HeaderText = "Almacen"
        DataGridView1.Columns(19).DataPropertyName = "warehouse_name"
        DataGridView1.Columns(19).Width = 70
        DataGridView1.Columns(19).ReadOnly = True

        ' Hidden columns are still bound, so each grid row holds their values even though they are
        ' not displayed.
        DataGridView1.Columns(20).Name = "customer_id"
        DataGridView1.Columns(20).HeaderText = "CustomerId"
        DataGridView1.Columns(20).DataPropertyName = "customer_id"
        DataGridView1.Columns(20).Width = 10
        DataGridView1.Columns(20).ReadOnly = True
        DataGridView1.Columns(20).Visible = False

        ' The recipient is hidden here but is still one of the fields the search text matches by
        ' substring.
        DataGridView1.Columns(21).Name = "shipping_recipient"
        DataGridView1.Columns(21).HeaderText = "ShippingRecipient"
        DataGridView1.Columns(21).DataPropertyName = "shipping_recipient"
        DataGridView1.Columns(21).Width = 10
        DataGridView1.Columns(21).ReadOnly = True
        DataGridView1.Columns(21).Visible = False

        DataGridView1.Columns(22).Name = "shipping_id_number"
        DataGridView1.Columns(22).HeaderText = "CartNo."
        DataGridView1.Columns(22).DataPropertyName = "shipping_id_number"
        DataGridView1.Columns(22).Width = 10
        DataGridView1.Columns(22).ReadOnly = True
        DataGridView1.Columns(22).Visible = True

        DataGridView1.Columns(23).Name = "is_kit"
        DataGridView1.Columns(23).HeaderText = "Kit"
        DataGridView1.Columns(23).DataPropertyName = "is_kit"
        DataGridView1.Columns(23).Width = 10
        DataGridView1.Columns(23).ReadOnly = True
        DataGridView1.Columns(23).Visible = True

        DataGridView1.Columns(24).Name = "sale_order_status_id"
        DataGridView1.Columns(24).HeaderText = "sale_order_status_id"
        DataGridView1.Columns(24).DataPropertyName = "sale_order_status_id"
        DataGridView1.Columns(24).Width = 10
        DataGridView1.Columns(24).ReadOnly = True
        DataGridView1.Columns(24).Visible = False

        DataGridView1.Columns(25).Name = "supplier_id"
        DataGridView1.Columns(25).HeaderText = "supplier_id"
        DataGridView1.Columns(25).DataPropertyName = "supplier_id"
        DataGridView1.Columns(25).Width = 10
        DataGridView1.Columns(25).ReadOnly = True
        DataGridView1.Columns(25).Visible = False


        DataGridView1.Columns(26).Name = "sale_order_type_name"
        DataGridView1.Columns(26).HeaderText = "TipoVenta"
        DataGridView1.Columns(26).DataPropertyName = "sale_order_type_name"
        DataGridView1.Columns(26).Width = 10
        DataGridView1.Columns(26).ReadOnly = True
        DataGridView1.Columns(26).Visible = True

        ' PVPUnitario is the line's unit price including tax.
        DataGridView1.Columns(27).Name = "unit_price_tax_inc"
        DataGridView1.Columns(27).HeaderText = "PVPUnitario"
        DataGridView1.Columns(27).DataPropertyName = "unit_price_tax_inc"
        DataGridView1.Columns(27).Width = 10
        DataGridView1.Columns(27).ReadOnly = True
        DataGridView1.Columns(27).Visible = True

        ' PVPTotal is computed in SQL as unit price with tax times quantity, or 0 when either
        ' value is NULL. For example, 2 units at 150.00 show 300.00. This column also feeds the
        ' total below.
        DataGridView1.Columns(28).Name = "total_price_tax_inc"
        DataGridView1.Columns(28).HeaderText = "PVPTotal"
        DataGridView1.Columns(28).DataPropertyName = "total_price_tax_inc"
        DataGridView1.Columns(28).Width = 10
        DataGridView1.Columns(28).ReadOnly = True
        DataGridView1.Columns(28).Visible = True

        ' sale_order_detail_id is the one column that identifies a single grid row.
        DataGridView1.Columns(29).Name = "sale_order_detail_id"
        DataGridView1.Columns(29).HeaderText = "sale_order_detail_id"
        DataGridView1.Columns(29).DataPropertyName = "sale_order_detail_id"
        DataGridView1.Columns(29).Width = 10
        DataGridView1.Columns(29).ReadOnly = True
        DataGridView1.Columns(29).Visible = False

        ' The avg_cost header shows p.cost_tax_exc from the product view.
        DataGridView1.Columns(30).Name = "cost_tax_exc"
        DataGridView1.Columns(30).HeaderText = "avg_cost"
        DataGridView1.Columns(30).DataPropertyName = "cost_tax_exc"
        DataGridView1.Columns(30).Width = 10
        DataGridView1.Columns(30).ReadOnly = True
        DataGridView1.Columns(30).Visible = False

        ' The columns from here through days_diff come from the left-joined m_melimediations row
        ' whose meli_oid equals the header's reference order number. They are empty when there is
        ' no such row.
        DataGridView1.Columns(31).Name = "reason_claim_opened"
        DataGridView1.Columns(31).HeaderText = "ReasonClaimOpened"
        DataGridView1.Columns(31).DataPropertyName = "reason_claim_opened"
        DataGridView1.Columns(31).Width = 10
        DataGridView1.Columns(31).ReadOnly = True
        DataGridView1.Columns(31).Visible = True

        DataGridView1.Columns(32).Name = "reason_detail"
        DataGridView1.Columns(32).HeaderText = "ReasonDetail"
        DataGridView1.Columns(32).DataPropertyName = "reason_detail"
        DataGridView1.Columns(32).Width = 10
        DataGridView1.Columns(32).ReadOnly = True
        DataGridView1.Columns(32).Visible = True


        DataGridView1.Columns(33).Name = "tags"
        DataGridView1.Columns(33).HeaderText = "Tags"
        DataGridView1.Columns(33).DataPropertyName = "tags"
        DataGridView1.Columns(33).Width = 10
        DataGridView1.Columns(33).ReadOnly = True
        DataGridView1.Columns(33).Visible = True


        DataGridView1.Columns(34).Name = "interactions_current_responsible"
        DataGridView1.Columns(34).HeaderText = "CurrentResponsible"
        DataGridView1.Columns(34).DataPropertyName = "interactions_current_responsible"
        DataGridView1.Columns(34).Width = 10
        DataGridView1.Columns(34).ReadOnly = True
        DataGridView1.Columns(34).Visible = True


        ' available_actions is the action list of whichever party is the current responsible:
        ' complainant, respondent or mediator. Any other value, including NULL, gives NA.
        DataGridView1.Columns(35).Name = "available_actions"
        DataGridView1.Columns(35).HeaderText = "AvailableActions"
        DataGridView1.Columns(35).DataPropertyName = "available_actions"
        DataGridView1.Columns(35).Width = 10
        DataGridView1.Columns(35).ReadOnly = True
        DataGridView1.Columns(35).Visible = True


        ' time_out makes the same choice and returns that party's timeout.
        DataGridView1.Columns(36).Name = "time_out"
        DataGridView1.Columns(36).HeaderText = "TimeOut"
        DataGridView1.Columns(36).DataPropertyName = "time_out"
        DataGridView1.Columns(36).Width = 10
        DataGridView1.Columns(36).ReadOnly = True
        DataGridView1.Columns(36).Visible = True


        ' days_diff is DATEDIFF between the chosen timeout and NOW(). A timeout three days ahead
        ' shows 3, an expired one shows a negative count, and NA appears when no party matches.
        DataGridView1.Columns(37).Name = "days_diff"
        DataGridView1.Columns(37).HeaderText = "DaysDiff"
        DataGridView1.Columns(37).DataPropertyName = "days_diff"
        DataGridView1.Columns(37).Width = 10
        DataGridView1.Columns(37).ReadOnly = True
        DataGridView1.Columns(37).Visible = True

        ' Factura shows the response text of the order's latest autofactura request, chosen by
        ' highest id, or an empty string when there is none. The invoice filter tests the prefix
        ' of this same value.
        DataGridView1.Columns(38).Name = "invoice_response_str"
        DataGridView1.Columns(38).HeaderText = "Factura"
        DataGridView1.Columns(38).DataPropertyName = "invoice_response_str"
        DataGridView1.Columns(38).Width = 10
        DataGridView1.Columns(38).ReadOnly = True
        DataGridView1.Columns(38).Visible = True

        ' #DevId is the order's earliest return, ordered by date_created.
        DataGridView1.Columns(39).Name = "return_id"
        DataGridView1.Columns(39).HeaderText = "#DevId"
        DataGridView1.Columns(39).DataPropertyName = "return_id"
        DataGridView1.Columns(39).Width = 10
        DataGridView1.Columns(39).ReadOnly = True
        DataGridView1.Columns(39).Visible = True

        ' DevStatus is the status of the order's most recent return. When an order has several
        ' returns, it can belong to a different return than #DevId.
        DataGridView1.Columns(40).Name = "return_status_name"
        DataGridView1.Columns(40).HeaderText = "DevStatus"
        DataGridView1.Columns(40).DataPropertyName = "return_status_name"
        DataGridView1.Columns(40).Width = 10
        DataGridView1.Columns(40).ReadOnly = True
        DataGridView1.Columns(40).Visible = True

        DataGridView1.Columns(41).Name = "category_id"
        DataGridView1.Columns(41).HeaderText = "SATCategoria"
        DataGridView1.Columns(41).DataPropertyName = "category_id"
        DataGridView1.Columns(41).Width = 10
        DataGridView1.Columns(41).ReadOnly = True
        DataGridView1.Columns(41).Visible = True

        ' FormaPago lists every recorded payment for the order as a name followed by an amount,
        ' separated by GROUP_CONCAT's default comma. When the order has no recorded payments, it
        ' falls back to the header's payment method name.
        DataGridView1.Columns(42).Name = "payment_name"
        DataGridView1.Columns(42).HeaderText = "FormaPago"
        DataGridView1.Columns(42).DataPropertyName = "payment_name"
        DataGridView1.Columns(42).Width = 10
        DataGridView1.Columns(42).ReadOnly = True
        DataGridView1.Columns(42).Visible = True

        DataGridView1.Columns(43).Name = "shipping_amount"
        DataGridView1.Columns(43).HeaderText = "Costo envio"
        DataGridView1.Columns(43).DataPropertyName = "shipping_amount"
        DataGridView1.Columns(43).Width = 10
        DataGridView1.Columns(43).ReadOnly = True
        DataGridView1.Columns(43).Visible = True

        ' Shows Si when the order has at least one row in sale_order_refunds, otherwise No.
        DataGridView1.Columns(44).Name = "TieneReembolso"
        DataGridView1.Columns(44).HeaderText = "Tiene Reembolso"
        DataGridView1.Columns(44).DataPropertyName = "TieneReembolso"
        DataGridView1.Columns(44).Width = 10
        DataGridView1.Columns(44).ReadOnly = True
        DataGridView1.Columns(44).Visible = True

        ' UUID, Facturas and Notas are computed per row by the database functions _getObtieneUUID,
        ' _getFacturas and _getNotas, using the sale order id and, for the last two, the customer
        ' id.
        DataGridView1.Columns(45).Name = "uuid"
        DataGridView1.Columns(45).HeaderText = "Uuid"
        DataGridView1.Columns(45).DataPropertyName = "uuid"
        DataGridView1.Columns(45).Width = 10
        DataGridView1.Columns(45).ReadOnly = True
        DataGridView1.Columns(45).Visible = True

        DataGridView1.Columns(46).Name = "total_Facturas"
        DataGridView1.Columns(46).HeaderText = "Facturas"
        DataGridView1.Columns(46).DataPropertyName = "total_facturas"
        DataGridView1.Columns(46).Width = 10
        DataGridView1.Columns(46).ReadOnly = True
        DataGridView1.Columns(46).Visible = True

        DataGridView1.Columns(47).Name = "total_notas"
        DataGridView1.Columns(47).HeaderText = "Notas"
        DataGridView1.Columns(47).DataPropertyName = "total_notas"
        DataGridView1.Columns(47).Width = 10
        DataGridView1.Columns(47).ReadOnly = True
        DataGridView1.Columns(47).Visible = True


        ' TML shows the header's shipping_type.
        DataGridView1.Columns(48).Name = "shipping_type"
        DataGridView1.Columns(48).HeaderText = "TML"
        DataGridView1.Columns(48).DataPropertyName = "shipping_type"
        DataGridView1.Columns(48).Width = 10
        DataGridView1.Columns(48).ReadOnly = True
        DataGridView1.Columns(48).Visible = True

        ' Attaching the table after all columns exist lets the grid fill these predefined columns
        ' instead of creating its own.
        DataGridView1.DataSource = dtInv
        ' Replaces the status message set before the query ran.
        MDIParent1.MDIMessage_lbl.Text = "..."

        ' Sums total_price_tax_inc over every row of dtInv, starting from the Decimal default of
        ' 0. Each value is turned to text and parsed back under the current culture, so the
        ' conversion round-trips. The SQL IFNULL gives 0 instead of NULL, so no row parses as
        ' empty. Rows of 300.00 and 99.50 give 399.50.
        For Each Rows As DataRow In dtInv.Rows
            Total_Amount = Decimal.Add(Total_Amount, Decimal.Parse(Rows("total_price_tax_inc").ToString))
        Next

        ' The sum is shown in the current culture's currency format, so 399.50 appears with that
        ' culture's symbol and separators.
        TXTTotalAmount.Text = Total_Amount.ToString("C")

    End Sub

End Class
