Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports HtmlAgilityPack
Imports MySqlConnector
Imports RestSharp
Imports Telerik.Charting
Imports Telerik.WinControls
Imports Telerik.WinControls.Data
Imports Telerik.WinControls.Enumerations
Imports Telerik.WinControls.UI
Imports Telerik.WinControls.UI.Export
Imports BinaryKits.Zpl.Label
Imports BinaryKits.Zpl.Label.ZplElements

Partial Public Class BitacoraFacturacionListo
	Inherits Telerik.WinControls.UI.RadForm

	''' <summary>
	''' Runs a search over sale order detail lines and shows the result. It reads the date pickers,
	''' the list box selections, the combo boxes and the search box. It appends one filter after
	''' another to a WHERE 1=1 query and runs it through ModelMain._GetDataTable. It binds the table
	''' to DataGridView1 through a fixed layout of 51 columns and writes the sum of the line totals
	''' to TXTTotalAmount. Every filter only adds text after the FROM block, and ORDER BY is
	''' appended last, so a new filter has to be added before that final step.
	''' </summary>
	Public Sub _SearchWarehouseDeliveryOrderList()

		Dim FechaIni As Date = DateTimePicker1.Value
		' The yyyy-MM-dd format drops the time of day and puts year, month and day in fixed-width
		' order. Comparing these strings character by character at the range check therefore gives
		' the same answer as comparing the dates.
		Dim FechakIni As String = String.Format("{0:yyyy-MM-dd}", FechaIni)
		Dim FechaFin As Date = DateTimePicker2.Value
		Dim FechakFin As String = String.Format("{0:yyyy-MM-dd}", FechaFin)
		' Builds a comma-separated id list from the selected rows. For example, ids 5 and 7 give
		' "5,7," and the next line trims it to "5,7".
		Dim txtCustomers As String = CustomerIdLB.SelectedItems.Aggregate("", Function(current, SelectItems) current + (SelectItems("customer_id") & ","))
		' On an empty selection the aggregate is "" and Length - 1 is -1. Math.Max turns that into
		' 0, so Substring(0, 0) returns "" instead of throwing. The later Len checks read that ""
		' as no filter.
		txtCustomers = txtCustomers.Substring(0, Math.Max(0, txtCustomers.Length - 1))
		' Builds the supplier id list the same way as the customer list. With no supplier selected
		' it ends as "", which adds no supplier filter.
		Dim txtSupplierID As String = SupplierIdLB.SelectedItems.Aggregate("", Function(current, SelectItems) current + (SelectItems("supplier_id") & ","))
		txtSupplierID = txtSupplierID.Substring(0, Math.Max(0, txtSupplierID.Length - 1))
		' Builds the status id list the same way. It is used only when ChkFacturable is unchecked,
		' because the checkbox branch supplies its own fixed status list.
		Dim txtStatusID As String = StatusIdLB.SelectedItems.Aggregate("", Function(current, SelectItems) current + (SelectItems("sale_order_status_id") & ","))
		txtStatusID = txtStatusID.Substring(0, Math.Max(0, txtStatusID.Length - 1))
		Dim txtChannelStatus As String = ChannelStatusLB.SelectedItems.Aggregate("", Function(current, SelectItems) current + (SelectItems("status_name") & "','"))
		txtChannelStatus = txtChannelStatus.Substring(0, Math.Max(0, txtChannelStatus.Length - 2))
		Dim txtMediationStatus As String = MediationStatusLB.SelectedItems.Aggregate("", Function(current, SelectItems) current + (SelectItems("mediaton_status") & "','"))
		txtMediationStatus = txtMediationStatus.Substring(0, Math.Max(0, txtMediationStatus.Length - 2))
		' 0 adds no order-type filter. Because the value goes through CInt, only an integer is
		' concatenated into the SQL.
		Dim TipOrderSale As Integer = CInt(OrderTypeCB.SelectedValue.ToString)
		' The visible text of the SAT status combo is read here. Only the three values compared
		' later add a condition on LR.status.
		Dim estatusSAT As String = CmbEstatusSAT.SelectedItem.Text
		Dim Searchstring As String = SearchTxt.Text
		' One command collects both the SQL text and every bound parameter. Parameters are added
		' while the filters are built, so the placeholder names in the text and in Cmd.Parameters
		' must stay in step.
		Dim Cmd As New MySqlCommand
		' Clears the previous result first, so no old rows remain if the search exits early or
		' returns nothing.
		DataGridView1.Columns.Clear()
		' With DataSource set to Nothing and the columns cleared, the grid is empty before any
		' early Exit Sub.
		DataGridView1.DataSource = Nothing

		' The status label is set to "..." again only after a successful bind. On every early exit
		' it keeps this text.
		MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."
		' where 1=1 lets every later filter start with AND. The inner joins drop lines that have
		' no matching product view row, supplier, header, status, customer, user or carrier. The
		' left joins keep lines without a location, type, payment, mediation or invoice row. If
		' vw_listo_combined has several rows for one sale_order_id, each detail line repeats once
		' per row. payment_name lists the sale_order_pays entries as "name amount" and uses the
		' header payment method when there are none. carrier_name uses shipment_provider for
		' customers 23 and 27. return_id comes from the earliest return but return_status_name
		' from the latest, so with several returns they describe different returns. days_diff
		' counts days from now to the responsible party's timeout and turns negative once it has
		' passed.
		Cmd.CommandText = "select `sod`.`sale_order_detail_id`                                                           AS `sale_order_detail_id`,
           `sod`.`sale_order_id`                                                                  AS `sale_order_id`,
           `sod`.`quantity`                                                                       AS `quantity`,
           `sod`.`unit_price_tax_inc`                                                             AS `unit_price_tax_inc`,
           `sod`.`unit_price_tax_exc`                                                             AS `unit_price_tax_exc`,
           IFNULL((`sod`.`unit_price_tax_inc` * `sod`.`quantity`),0)                              AS `total_price_tax_inc`,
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
            -- IFNULL((SELECT x1.response_str from autofactura_request as x1 where soh.sale_order_id = x1.sale_order_id ORDER BY id DESC limit 1),'') as invoice_response_str,
            CASE WHEN `LR`.`uuid` is null and origen is null THEN
			    ''
		    WHEN `LR`.`uuid` is not null and origen = 'conceptos' THEN
			    'Facturado_conceptos'
		    WHEN`LR`.`uuid` is not null and origen = 'listo' THEN
			    'Facturado_Listo'
		    ELSE
			    'NA'
		    END as invoice_response_str,
            (SELECT r.id_return FROM return_header AS r WHERE r.sale_order_id = soh.sale_order_id ORDER BY r.date_created limit 1) as return_id,
            (select rs.return_status_name from merchantu.return_header as r inner join return_status rs on r.status_id = rs.id WHERE r.sale_order_id = soh.sale_order_id ORDER BY r.date_created DESC LIMIT 1) as return_status_name, 0 AS shipping_amount, IF((SELECT COUNT(*) FROM sale_order_refunds WHERE sale_order_id=sod.sale_order_id)=0,'No','Si') AS TieneReembolso,
concat(`LR`.`serie`, '-', `LR`.`folio`) as `SERIE_FOLIO`,
 `LR`.`uuid` as `UUID`,
 `LR`.`invoice_total` as `invoice_total`,
 `LR`.`date_created` as `FECHA_TIMBRADO`,
  case `LR`.`status` when 0 then 'Cancelada' when  1 then 'Activa' when  2 then 'Pre_Cancelada' else 'S/V' end as `status_invoice`
    from `sale_order_detail` `sod` join `mu_v_productinfo_wo_stock` `p` on `sod`.`product_id` = `p`.`product_id` join `supplier` `s` on `p`.`supplier_id` = `s`.`supplier_id` join `sale_order_header` `soh` on `sod`.`sale_order_id` = `soh`.`sale_order_id` join `sale_order_status` `sos` on `sod`.`sale_order_status_id` = `sos`.`sale_order_status_id` join `customer` `c` on `soh`.`customer_id` = `c`.`customer_id` join `user` `u` on `soh`.`user_id` = `u`.`user_id` join `carrier` on `carrier`.`carrier_id` = `soh`.`carrier_id` left join `mu_v_locationinfo` `w` on `w`.`location_id` = `soh`.`warehouse_id` left join `sale_order_type` `sot` on `sot`.`sale_order_type_id` = `soh`.`sale_order_type_id`
             left join `sale_order_payment_list` `sopl` on `sopl`.`payment_id` = `soh`.`payment_id`
            LEFT JOIN m_melimediations as b ON b.meli_oid = soh.reference_order_number
      left join vw_listo_combined LR on `sod`.sale_order_id=LR.sale_order_id
    where 1=1 "
		' Text of three characters or fewer adds no search filter. For example, "123" is ignored
		' but "1234" is searched.
		If Len(Searchstring) > 3 Then
			' The length threshold applies to the whole text before splitting. For example, "1,2"
			' has three characters and is ignored even though it holds two values. The split is on
			' commas only, so "100 200" stays a single value.
			Dim SearchValues As String() = Searchstring.Split(","c)
			Dim SearchParams As New List(Of String)
			For i As Integer = 0 To SearchValues.Length - 1
				' Placeholder names are numbered by position, so "100, 200" produces @search0 and
				' @search1. A trailing comma, as in "100,", adds an empty value as its own
				' placeholder.
				SearchParams.Add("@search" & i)
				' Trim removes the spaces around each value, so " 200" is bound as "200". Every
				' value is bound as a string, whatever column it is later compared with.
				Cmd.Parameters.AddWithValue("@search" & i, SearchValues(i).Trim())
			Next
			' SearchList joins the placeholder names, not the values. For example, it becomes
			' "@search0,@search1" and is placed inside each IN (...) clause.
			Dim SearchList As String = String.Join(",", SearchParams)
			' The LIKE pattern uses the whole raw text, commas included. For example, abc,def
			' becomes %abc,def%, so with several values the LIKE branches match only text
			' containing the entire string.
			Cmd.Parameters.AddWithValue("@searchLike", "%" & Searchstring & "%")
			' Each @searchN placeholder appears in four IN lists, and the same bound value is
			' reused in each. The IN lists compare exact ids, order numbers or UUIDs per
			' comma-separated value. The LIKE branches compare free text.
			Cmd.CommandText = Cmd.CommandText & " AND (sod.sale_order_id in (" & SearchList & ") OR sod.flag in (" & SearchList & ") OR soh.reference_order_number in (" & SearchList & ") OR p.seller_sku like @searchLike OR p.product_name like @searchLike OR soh.tracking_number like @searchLike OR soh.shipping_recipient like @searchLike OR LR.uuid in (" & SearchList & "))"
		End If
		If chb_FilterByDate.Checked Then
			' A start later than the end resets both pickers and stops before any query is built
			' or run. The grid stays cleared from the start of the method.
			If FechakIni > FechakFin Then
				DateTimePicker1.Value = Today
				DateTimePicker2.Value = Today
				RadMessageBox.Show("La fecha final debe ser posterior a la inicial.", "Fecha incorrecta", MessageBoxButtons.OK, RadMessageIcon.Error)
				Exit Sub
			End If
		Else
			' "0" marks that date filtering is off. The date block checks for it and then applies
			' the default two-month window instead.
			FechakIni = "0"
			FechakFin = "0"
		End If
		' A sole selection of id 0 adds no customer filter. The same rule applies to suppliers,
		' statuses, channel statuses and mediation statuses below.
		If Len(txtCustomers) > 0 And txtCustomers <> "0" Then
			' The ids from the list box are inserted as literal text, not as parameters. A
			' selection of 0 together with other ids gives a string such as "0,5", which is not
			' "0" and is therefore filtered as given.
			Cmd.CommandText = Cmd.CommandText & " AND soh.customer_id in (" & txtCustomers & ")"
		End If
		If Len(txtSupplierID) > 0 And txtSupplierID <> "0" Then
			' Filters on p.supplier_id, the supplier of the product on each line. A single order
			' can therefore show only some of its lines.
			Cmd.CommandText = Cmd.CommandText & " AND p.supplier_id in (" & txtSupplierID & ")"
		End If
		' While this box is checked, whatever is selected in StatusIdLB is ignored.
		If ChkFacturable.Checked Then
			' The fixed status list replaces the user's status selection while this box is
			' checked, and order type 6 is always excluded. The literal starts with AND and no
			' space, so it depends on the previous fragment ending in a space or a parenthesis.
			Cmd.CommandText = Cmd.CommandText & "AND sod.sale_order_status_id in (0,13,6,14,16,8,11,2,12,4,7,3,10,9) AND soh.sale_order_type_id <> 6 "
		Else
			If Len(txtStatusID) > 0 And txtStatusID <> "0" Then
				' The status filter applies to sod.sale_order_status_id, the status of each line,
				' not a header status.
				Cmd.CommandText = Cmd.CommandText & " AND sod.sale_order_status_id in (" & txtStatusID & ")"
			End If
		End If
		If TipOrderSale <> 0 Then
			' TipOrderSale is an Integer, so & converts it to its decimal text. For example, 3
			' gives " AND soh.sale_order_type_id = 3".
			Cmd.CommandText = Cmd.CommandText & " AND soh.sale_order_type_id = " & TipOrderSale
		End If
		If Len(txtChannelStatus) > 0 And txtChannelStatus <> "0" Then
			If txtChannelStatus <> "--Todos--'" Then
				Dim ChannelParams As New List(Of String)
				Dim ChannelIndex As Integer = 0
				For Each SelectItem In ChannelStatusLB.SelectedItems
					' Names are numbered by position, from @channelStatus0 upward. The index
					' restarts at 0 on every search because the command is new each time.
					ChannelParams.Add("@channelStatus" & ChannelIndex)
					' Binds each selected name as its own parameter. The same list is checked
					' against both shipping_substatus and shipping_status.
					Cmd.Parameters.AddWithValue("@channelStatus" & ChannelIndex, SelectItem("status_name") & "")
					ChannelIndex += 1
				Next
				Dim ChannelList As String = String.Join(",", ChannelParams)
				' A line passes if either the shipping substatus or the shipping status of its
				' header matches any selected name. The trailing spaces keep the next fragment
				' separated.
				Cmd.CommandText = Cmd.CommandText & " AND (soh.shipping_substatus IN (" & ChannelList & ") OR `soh`.`shipping_status` in (" & ChannelList & ") )  "
			End If
		End If
		If Len(txtMediationStatus) > 0 And txtMediationStatus <> "0" Then
			If txtMediationStatus <> "--Todos--'" Then
				Dim MediationParams As New List(Of String)
				Dim MediationIndex As Integer = 0
				For Each SelectItem In MediationStatusLB.SelectedItems
					MediationParams.Add("@mediationStatus" & MediationIndex)
					' The column name is spelled mediaton_status, matching the list's data source.
					Cmd.Parameters.AddWithValue("@mediationStatus" & MediationIndex, SelectItem("mediaton_status") & "")
					MediationIndex += 1
				Next
				' Filters on soh.mediation_status of the header, so every line of a matching order
				' is kept.
				Cmd.CommandText = Cmd.CommandText & " AND soh.mediation_status in (" & String.Join(",", MediationParams) & ")"
			End If
		End If
		' OrderDate names the column used by every date condition below. Lines are never filtered
		' on both dates at once.
		Dim OrderDate As String
		' A pedido search filters on the order line date, and a timbrado search filters on the
		' invoice stamp date.
		If optPedido.Checked Then
			' sod.date_add is the creation date of each detail line.
			OrderDate = "sod.date_add"
		ElseIf OptTimbrado.Checked Then
			' LR comes from a left join, so with this option any date condition drops lines that
			' have no invoice row.
			OrderDate = "LR.date_created"
		Else
			OrderDate = ""
		End If
		' Both values are "0" only when the date checkbox is off. Otherwise they hold the
		' validated range.
		If FechakIni <> "0" And FechakFin <> "0" Then
			If FechakIni = FechakFin Then
				' For a single day, LIKE on the yyyy-MM-dd prefix matches any time within that
				' day.
				Cmd.CommandText = Cmd.CommandText & " AND " & OrderDate & " like '%" & FechakIni & "%'"
			Else
				' The range is half-open. For example, a start day D1 and an end day D2 give date
				' >= D1 and date < D2 plus one day, so everything stamped during D2, up to the
				' last second, is included.
				Cmd.CommandText = Cmd.CommandText & " AND " & OrderDate & " >= '" & FechakIni & "' AND " & OrderDate & " < DATE_ADD('" & FechakFin & "', INTERVAL 1 DAY)"
			End If
		Else
			' The default window is relative to the server's current date and also applies when a
			' search term is given. An older order looked up by id, order number or UUID does not
			' appear unless the date checkbox is checked with a range that covers it.
			Cmd.CommandText = Cmd.CommandText & " AND " & OrderDate & " >= (DATE_SUB(CURDATE(), INTERVAL 2 MONTH))"
		End If
		' These values match the status codes decoded in the status_invoice CASE of the query.
		' Because LR is left-joined, any of these filters also drops lines that have no invoice.
		' Any other text adds no filter.
		If estatusSAT = "VIGENTE" Then
			Cmd.CommandText = Cmd.CommandText & " AND LR.status =1"
		ElseIf estatusSAT = "CANCELADO" Then
			Cmd.CommandText = Cmd.CommandText & " AND LR.status =0"
		ElseIf estatusSAT = "PRE_CANCELADA" Then
			Cmd.CommandText = Cmd.CommandText & " AND LR.status =2"
		End If
		' This product id is always excluded, whatever other filters are set.
		Cmd.CommandText = Cmd.CommandText & " AND p.product_id <> 30100"
		' Index 0 adds no filter.
		If cmbEnviadoAF.SelectedIndex > 0 Then
			' SelectedValue is compared, not the displayed text. Every choice other than FACTURADO
			' falls to the NOT EXISTS branch.
			If cmbEnviadoAF.SelectedValue.ToString() = "FACTURADO" Then
				' FACTURADO matches an order with a request in any of the three request tables,
				' whatever its date. The other choice checks only requests created after the fixed
				' cutoff, so the two choices are not exact complements.
				Cmd.CommandText = Cmd.CommandText & " AND (soh.sale_order_id in (SELECT x1.sale_order_id from listo_request as x1)  OR soh.sale_order_id  in (SELECT x2.sale_order_id from listo_request_add_sep as x2) OR soh.sale_order_id  in (SELECT x3.sale_order_id from listo_request_reverse as x3)) "
			Else
				' The NOT EXISTS checks are correlated on soh.sale_order_id. An order is excluded
				' as soon as any one of the three tables has a request for it created after the
				' cutoff.
				Cmd.CommandText = Cmd.CommandText & " AND  NOT EXISTS (SELECT 1 from listo_request as x1 where x1.sale_order_id = soh.sale_order_id and x1.date_created> '2023-12-30') AND  NOT EXISTS (SELECT 1 from listo_request_add_sep as x2 where x2.sale_order_id = soh.sale_order_id and x2.date_created> '2023-12-30') AND  NOT EXISTS (SELECT 1 from listo_request_reverse as x3 where x3.sale_order_id = soh.sale_order_id and x3.date_created> '2023-12-30') "
			End If
		End If
		' ORDER BY has to stay the last fragment, because every filter above is appended to the
		' WHERE clause.
		Cmd.CommandText = Cmd.CommandText & " ORDER BY sod.sale_order_id"
		' The command goes out with the text and parameters built above. The result can be
		' Nothing, and the next branch handles that case.
		Dim Dt As DataTable = ModelMain._GetDataTable(Cmd)
		Dim RowsCount As Integer
		' GrandTotal starts at 0 and is filled only after a successful bind.
		Dim GrandTotal As Decimal
		' On a Nothing result the code does not exit, but nothing below this branch runs. In both
		' empty cases the grid stays cleared, TXTTotalAmount keeps its previous value and the
		' status label keeps its running text.
		If IsNothing(Dt) Then
			RowsCount = 0
			GroupBox2.Text = "Resultado: 0"
			' After this message the method runs on to End If and ends, so the Nothing case
			' behaves like an empty result except that it does not use Exit Sub.
			MsgBox("Sin resultados en la busqueda", vbCritical, "Sin resultados")
		Else
			RowsCount = Dt.Rows.Count()
			If RowsCount <= 0 Then
				GroupBox2.Text = "Resultado: 0"
				MsgBox("Sin resultados en la busqueda", vbCritical, "Sin resultados")
				Exit Sub
			End If
			' The count is the number of detail lines, not orders. An order with three lines
			' counts as three.
			GroupBox2.Text = "Resultado: " & RowsCount & " registros"
			' With auto generation off, only the columns configured here are shown. Query columns
			' without a DataPropertyName match stay hidden.
			DataGridView1.AutoGenerateColumns = False
			' There are 50 unbound columns, then the checkbox is inserted at index 0, which shifts
			' them to indices 1 to 50. That shift is why Columns(50) exists below. Changing the
			' count or the insert moves every index that follows.
			DataGridView1.ColumnCount = 50
			' This unbound checkbox column is created anew on every search, because the grid
			' columns were cleared at the start.
			Dim SelectCol As New DataGridViewCheckBoxColumn()
			SelectCol.HeaderText = ""
			SelectCol.Width = 25
			' The name "chk" lets other code find the checkbox column by name rather than by
			' index.
			SelectCol.Name = "chk"
			' The checkbox column has no DataPropertyName, so its checks are not stored in Dt.
			' Rebinding through this method clears them.
			DataGridView1.Columns.Insert(0, SelectCol)
			' Index 1 is the first data column, because the checkbox now takes index 0.
			DataGridView1.Columns(1).Name = "count_items"
			DataGridView1.Columns(1).HeaderText = "#Items"
			DataGridView1.Columns(1).DataPropertyName = "count_items"
			' The width of 10 is set here, but AutoResizeColumns later recomputes the width of
			' every auto-sizable column from its header.
			DataGridView1.Columns(1).Width = 10
			DataGridView1.Columns(1).ReadOnly = True
			DataGridView1.Columns(1).Visible = True

			' sale_order_id is the header key. Several lines of the same order show the same
			' value, and the query sorts on it, so those lines appear together.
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

			' ml_shipping_status is the alias for soh.shipping_status, one of the two columns the
			' channel status filter checks.
			DataGridView1.Columns(4).Name = "ml_shipping_status"
			DataGridView1.Columns(4).HeaderText = "EstatusCanal"
			DataGridView1.Columns(4).DataPropertyName = "ml_shipping_status"
			DataGridView1.Columns(4).ReadOnly = True
			DataGridView1.Columns(4).Width = 50

			' reference_order_number is the channel order number. It is also the key that joins
			' the mediation row and one of the exact-match search fields.
			DataGridView1.Columns(5).Name = "reference_order_number"
			DataGridView1.Columns(5).HeaderText = "OrdenCanal"
			DataGridView1.Columns(5).DataPropertyName = "reference_order_number"

			DataGridView1.Columns(5).Width = 70
			DataGridView1.Columns(5).ReadOnly = True

			' The header reads SKU, but the bound value is the internal product_id.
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

			' The query has already removed CR LF pairs from product_name, so each name shows on
			' one line.
			DataGridView1.Columns(8).Name = "product_name"
			DataGridView1.Columns(8).HeaderText = "Item"
			DataGridView1.Columns(8).DataPropertyName = "product_name"
			DataGridView1.Columns(8).ReadOnly = True
			' With AutoSizeMode set to None, this column keeps its width and the user can drag it
			' wider.
			DataGridView1.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
			DataGridView1.Columns(8).Resizable = DataGridViewTriState.True

			DataGridView1.Columns(9).Name = "supplier_name"
			DataGridView1.Columns(9).HeaderText = "Proveedor"
			DataGridView1.Columns(9).DataPropertyName = "supplier_name"
			DataGridView1.Columns(9).ReadOnly = True
			' The supplier name column is sized the same way as the item column.
			DataGridView1.Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
			DataGridView1.Columns(9).Resizable = DataGridViewTriState.True

			DataGridView1.Columns(10).Name = "quantity"
			DataGridView1.Columns(10).HeaderText = "Cant"
			DataGridView1.Columns(10).DataPropertyName = "quantity"
			DataGridView1.Columns(10).Width = 30
			DataGridView1.Columns(10).ReadOnly = True

			' purchase_order_id is the alias for sod.flag. The purchase line status, cost and
			' discount subqueries look up the purchase line by this id together with the product
			' id.
			DataGridView1.Columns(11).Name = "purchase_order_id"
			DataGridView1.Columns(11).HeaderText = "#PO_iD"
			DataGridView1.Columns(11).DataPropertyName = "purchase_order_id"
			DataGridView1.Columns(11).Width = 70
			DataGridView1.Columns(11).ReadOnly = True

			' Despite its name, purchase_line_status_id holds a status name, taken from the first
			' matching purchase line returned by LIMIT 1. It is null when no purchase line
			' matches.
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

			' date_add is the line creation date, the same column the pedido option filters on.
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

			' For customers 23 and 27, the query fills carrier_name from soh.shipment_provider
			' instead of the carrier table.
			DataGridView1.Columns(16).Name = "carrier_name"
			DataGridView1.Columns(16).HeaderText = "Paqueteria"
			DataGridView1.Columns(16).DataPropertyName = "carrier_name"
			DataGridView1.Columns(16).Width = 70
			DataGridView1.Columns(16).ReadOnly = True

			' A missing tracking number shows as NA rather than blank, because the query wraps it
			' in IFNULL.
			DataGridView1.Columns(17).Name = "tracking_number"
			DataGridView1.Columns(17).HeaderText = "TrackingNumber"
			DataGridView1.Columns(17).DataPropertyName = "tracking_number"
			DataGridView1.Columns(17).Width = 70
			DataGridView1.Columns(17).ReadOnly = True

			DataGridView1.Columns(18).Name = "mediation_status"
			DataGridView1.Columns(18).HeaderText = "EstatusMediacion"
			DataGridView1.Columns(18).DataPropertyName = "mediation_status"
			DataGridView1.Columns(18).Width = 70
			DataGridView1.Columns(18).ReadOnly = True

			' The location join is a left join, so this cell is blank for lines whose header
			' warehouse_id matches no location row.
			DataGridView1.Columns(19).Name = "warehouse_name"
			DataGridView1.Columns(19).HeaderText = "Almacen"
			DataGridView1.Columns(19).DataPropertyName = "warehouse_name"
			DataGridView1.Columns(19).Width = 70
			DataGridView1.Columns(19).ReadOnly = True

			' The customer id stays visible next to the customer name column.
			DataGridView1.Columns(20).Name = "customer_id"
			DataGridView1.Columns(20).HeaderText = "CustomerId"
			DataGridView1.Columns(20).DataPropertyName = "customer_id"
			DataGridView1.Columns(20).Width = 10
			DataGridView1.Columns(20).ReadOnly = True
			DataGridView1.Columns(20).Visible = True

			DataGridView1.Columns(21).Name = "shipping_recipient"
			DataGridView1.Columns(21).HeaderText = "ShippingRecipient"
			DataGridView1.Columns(21).DataPropertyName = "shipping_recipient"
			DataGridView1.Columns(21).Width = 10
			DataGridView1.Columns(21).ReadOnly = True
			' ShippingRecipient is hidden but still searchable through the LIKE branch of the text
			' search.
			DataGridView1.Columns(21).Visible = False
			' The header CartNo. is bound to shipping_id_number.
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
			' Hidden columns still hold their bound value in every row. Only their display is
			' suppressed.
			DataGridView1.Columns(24).Visible = False

			DataGridView1.Columns(25).Name = "supplier_id"
			DataGridView1.Columns(25).HeaderText = "supplier_id"
			DataGridView1.Columns(25).DataPropertyName = "supplier_id"
			DataGridView1.Columns(25).Width = 10
			DataGridView1.Columns(25).ReadOnly = True
			DataGridView1.Columns(25).Visible = False

			' sale_order_type_name comes from a left join, so it is blank when the header's order
			' type has no matching row.
			DataGridView1.Columns(26).Name = "sale_order_type_name"
			DataGridView1.Columns(26).HeaderText = "TipoVenta"
			DataGridView1.Columns(26).DataPropertyName = "sale_order_type_name"
			DataGridView1.Columns(26).Width = 10
			DataGridView1.Columns(26).ReadOnly = True
			DataGridView1.Columns(26).Visible = True

			DataGridView1.Columns(27).Name = "unit_price_tax_inc"
			DataGridView1.Columns(27).HeaderText = "PVPUnitario"
			DataGridView1.Columns(27).DataPropertyName = "unit_price_tax_inc"
			DataGridView1.Columns(27).Width = 10
			DataGridView1.Columns(27).ReadOnly = True
			DataGridView1.Columns(27).Visible = True

			' total_price_tax_inc is unit_price_tax_inc times quantity. For example, 2 units at
			' 150.00 give 300.00. The grand total below sums the same column.
			DataGridView1.Columns(28).Name = "total_price_tax_inc"
			DataGridView1.Columns(28).HeaderText = "PVPTotal"
			DataGridView1.Columns(28).DataPropertyName = "total_price_tax_inc"
			DataGridView1.Columns(28).Width = 10
			DataGridView1.Columns(28).ReadOnly = True
			DataGridView1.Columns(28).Visible = True

			' sale_order_detail_id is the only per-line key. It is hidden but present in every
			' row.
			DataGridView1.Columns(29).Name = "sale_order_detail_id"
			DataGridView1.Columns(29).HeaderText = "sale_order_detail_id"
			DataGridView1.Columns(29).DataPropertyName = "sale_order_detail_id"
			DataGridView1.Columns(29).Width = 10
			DataGridView1.Columns(29).ReadOnly = True
			DataGridView1.Columns(29).Visible = False

			' The header reads avg_cost, but the bound field is the product's cost_tax_exc. The
			' query's product_avg_cost column has no grid column.
			DataGridView1.Columns(30).Name = "cost_tax_exc"
			DataGridView1.Columns(30).HeaderText = "avg_cost"
			DataGridView1.Columns(30).DataPropertyName = "cost_tax_exc"
			DataGridView1.Columns(30).Width = 10
			DataGridView1.Columns(30).ReadOnly = True
			DataGridView1.Columns(30).Visible = False

			DataGridView1.Columns(31).Name = "codebar"
			DataGridView1.Columns(31).HeaderText = "Codigo Barras"
			DataGridView1.Columns(31).DataPropertyName = "codebar"
			DataGridView1.Columns(31).Width = 10
			DataGridView1.Columns(31).ReadOnly = True
			DataGridView1.Columns(31).Visible = True

			' The mediation columns from here to days_diff come from a left join on the channel
			' order number. They are blank for orders with no mediation row.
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

			' The current responsible party decides which set of actions and which timeout appear
			' in the next three columns.
			DataGridView1.Columns(34).Name = "interactions_current_responsible"
			DataGridView1.Columns(34).HeaderText = "CurrentResponsible"
			DataGridView1.Columns(34).DataPropertyName = "interactions_current_responsible"
			DataGridView1.Columns(34).Width = 10
			DataGridView1.Columns(34).ReadOnly = True
			DataGridView1.Columns(34).Visible = True

			' The query shows NA here when the current responsible party is none of complainant,
			' respondent or mediator, including when no mediation row exists.
			DataGridView1.Columns(35).Name = "available_actions"
			DataGridView1.Columns(35).HeaderText = "AvailableActions"
			DataGridView1.Columns(35).DataPropertyName = "available_actions"
			DataGridView1.Columns(35).Width = 10
			DataGridView1.Columns(35).ReadOnly = True
			DataGridView1.Columns(35).Visible = True

			' time_out shows the timeout of the current responsible party, or NA in the same cases
			' as the available actions.
			DataGridView1.Columns(36).Name = "time_out"
			DataGridView1.Columns(36).HeaderText = "TimeOut"
			DataGridView1.Columns(36).DataPropertyName = "time_out"
			DataGridView1.Columns(36).Width = 10
			DataGridView1.Columns(36).ReadOnly = True
			DataGridView1.Columns(36).Visible = True

			' days_diff shows the whole days until the timeout, counted by DATEDIFF against NOW().
			' It is 0 on the day of the timeout and NA when there is no responsible party.
			DataGridView1.Columns(37).Name = "days_diff"
			DataGridView1.Columns(37).HeaderText = "DaysDiff"
			DataGridView1.Columns(37).DataPropertyName = "days_diff"
			DataGridView1.Columns(37).Width = 10
			DataGridView1.Columns(37).ReadOnly = True
			DataGridView1.Columns(37).Visible = True

			' The cell is empty when the invoice join found no uuid and no origin. It shows
			' Facturado_conceptos or Facturado_Listo according to the origin, and NA for any other
			' combination.
			DataGridView1.Columns(38).Name = "invoice_response_str"
			DataGridView1.Columns(38).HeaderText = "Factura"
			DataGridView1.Columns(38).DataPropertyName = "invoice_response_str"
			DataGridView1.Columns(38).Width = 15
			DataGridView1.Columns(38).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
			DataGridView1.Columns(38).ReadOnly = True
			DataGridView1.Columns(38).Visible = True

			' The return id comes from the earliest return of the order. Orders with no return
			' show a blank cell.
			DataGridView1.Columns(39).Name = "return_id"
			DataGridView1.Columns(39).HeaderText = "#DevId"
			DataGridView1.Columns(39).DataPropertyName = "return_id"
			DataGridView1.Columns(39).Width = 10
			DataGridView1.Columns(39).ReadOnly = True
			DataGridView1.Columns(39).Visible = True

			' The return status comes from the most recent return of the order, so with several
			' returns it can belong to a different return than #DevId.
			DataGridView1.Columns(40).Name = "return_status_name"
			DataGridView1.Columns(40).HeaderText = "DevStatus"
			DataGridView1.Columns(40).DataPropertyName = "return_status_name"
			DataGridView1.Columns(40).Width = 10
			DataGridView1.Columns(40).ReadOnly = True
			DataGridView1.Columns(40).Visible = True

			' The header reads SATCategoria, but the bound value is the product's category_id.
			DataGridView1.Columns(41).Name = "category_id"
			DataGridView1.Columns(41).HeaderText = "SATCategoria"
			DataGridView1.Columns(41).DataPropertyName = "category_id"
			DataGridView1.Columns(41).Width = 10
			DataGridView1.Columns(41).ReadOnly = True
			DataGridView1.Columns(41).Visible = True

			' payment_name lists the order's recorded payments as name and amount pairs joined by
			' commas. When there are none, it falls back to the header payment method.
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

			' TieneReembolso is Si when the order has at least one row in sale_order_refunds, and
			' No otherwise.
			DataGridView1.Columns(44).Name = "TieneReembolso"
			DataGridView1.Columns(44).HeaderText = "Tiene Reembolso"
			DataGridView1.Columns(44).DataPropertyName = "TieneReembolso"
			DataGridView1.Columns(44).Width = 10
			DataGridView1.Columns(44).ReadOnly = True
			DataGridView1.Columns(44).Visible = True

			' The grid Name SerieFolio differs from the bound field Serie_Folio. Code that reads
			' cells by name must use SerieFolio. The MySQL CONCAT in the query returns null when
			' serie or folio is null, so lines without an invoice show a blank cell.
			DataGridView1.Columns(45).Name = "SerieFolio"
			DataGridView1.Columns(45).HeaderText = "Serie_Folio"
			DataGridView1.Columns(45).DataPropertyName = "Serie_Folio"
			DataGridView1.Columns(45).Width = 10
			DataGridView1.Columns(45).ReadOnly = True
			DataGridView1.Columns(45).Visible = True

			' The uuid is the invoice identifier from the invoice view. It is also matched exactly
			' by the text search.
			DataGridView1.Columns(46).Name = "uuid"
			DataGridView1.Columns(46).HeaderText = "uuid"
			DataGridView1.Columns(46).DataPropertyName = "uuid"
			' Width 25 is a starting value. AllCells then sizes this column to its longest bound
			' uuid.
			DataGridView1.Columns(46).Width = 25
			DataGridView1.Columns(46).AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
			DataGridView1.Columns(46).ReadOnly = True


			' status_invoice turns the invoice status code into text. A line without an invoice
			' has a null status and falls to the ELSE branch, so it shows S/V.
			DataGridView1.Columns(47).Name = "status_invoice"
			DataGridView1.Columns(47).HeaderText = "EstatusFactura"
			DataGridView1.Columns(47).DataPropertyName = "status_invoice"
			DataGridView1.Columns(47).Width = 10
			DataGridView1.Columns(47).ReadOnly = True
			DataGridView1.Columns(47).Visible = True

			' The grid Name Monto_Fac is bound to invoice_total, so lookups by name and by data
			' field use different keys.
			DataGridView1.Columns(48).Name = "Monto_Fac"
			DataGridView1.Columns(48).HeaderText = "Monto_Fac"
			DataGridView1.Columns(48).DataPropertyName = "invoice_total"
			' C2 formats the invoice total with the current culture's currency symbol and two
			' decimals.
			DataGridView1.Columns(48).DefaultCellStyle.Format = "C2"

			DataGridView1.Columns(48).Width = 10
			DataGridView1.Columns(48).ReadOnly = True
			DataGridView1.Columns(48).Visible = True

			' FechaTimbrado is the invoice stamp date, the same column the timbrado date option
			' filters on.
			DataGridView1.Columns(49).Name = "FechaTimbrado"
			DataGridView1.Columns(49).HeaderText = "Fecha_Timbrado"
			DataGridView1.Columns(49).DataPropertyName = "Fecha_Timbrado"
			DataGridView1.Columns(49).Width = 60
			DataGridView1.Columns(49).ReadOnly = True
			DataGridView1.Columns(49).Visible = True

			' Index 50 is valid only because of the insert at index 0.
			DataGridView1.Columns(50).Name = "Comments"
			' Comments is bound to the header comments field but stays hidden, as
			' ShippingRecipient does.
			DataGridView1.Columns(50).HeaderText = "Comments"
			DataGridView1.Columns(50).DataPropertyName = "comments"
			DataGridView1.Columns(50).Width = 60
			DataGridView1.Columns(50).ReadOnly = True
			DataGridView1.Columns(50).Visible = False

			' This runs before DataSource is set, so widths come from headers alone. Columns 38
			' and 46 keep resizing to their cells through AllCells.
			DataGridView1.AutoResizeColumns()
			' Binding after the columns are configured lets each DataPropertyName attach to a
			' DataTable column. DataTable column lookup ignores case, so Fecha_Timbrado finds
			' FECHA_TIMBRADO.
			DataGridView1.DataSource = Dt
			' The status label changes only after a successful bind. The empty and Nothing paths
			' leave the running text in place.
			MDIParent1.MDIMessage_lbl.Text = "..."
			' The loop reads the DataTable rather than the grid cells, so it sums every returned
			' line, including those in hidden or scrolled-out rows.
			For Each row As DataRow In Dt.Rows()
				' total_price_tax_inc is wrapped in IFNULL(...,0) in the query, so it is never
				' DBNull. Parsing uses the current culture.
				GrandTotal += Decimal.Parse(row.Item("total_price_tax_inc").ToString())
			Next
			' The total sums every returned line, so a line repeated by the invoice join is
			' counted each time.
			TXTTotalAmount.Text = GrandTotal.ToString("C")
		End If
	End Sub

End Class
