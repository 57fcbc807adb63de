' Lets a user filter sale-order lines together with their statement figures, show them in a grid
' with a running total, export the checked rows to a semicolon-delimited text file, open one order
' in a detail dialog, and run a bulk status refresh on the checked rows. On load, the form fills
' six filter lists from lookup queries. The search reads those filters, builds one SQL command
' piece by piece through _AddInParameters, fetches it through ModelMain._GetDataSet, rebuilds the
' grid's columns and then sums the totals. The export, double-click, formatting and bulk handlers
' all find cells by the column names the search assigns, so they only work on a grid that a search
' has filled.
Imports MySqlConnector
Imports Telerik.WinControls

''' <summary>
''' Form state lives entirely in its controls; DataGridView1 is the one structure the search,
''' export, detail and bulk-action handlers all share.
''' </summary>
Public Class BitacoraVentasBalance
    Private Sub BitacoraVentasBalance_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        '----------- Query ComboBox Supplier -----------
        Dim cmd As New MySqlCommand
        ' The UNION puts the sentinel row (id 0) in the same result as the active suppliers, and
        ' ORDER BY 2 sorts the combined rows by the name column, sentinel included.
        cmd.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        ' Only Tables(0) of the returned DataSet is used; the second argument names the DataSet.
        Dim ds_supplier_list As DataSet = ModelMain._GetDataSet(cmd, "ds_supplier_list")

        ' The search reads SelectedItems from this control, so several suppliers can be chosen at
        ' once; SelectedIndex = 0 preselects the first sorted row.
        With SupplierIdLB
            .DataSource = ds_supplier_list.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            .SelectedIndex = 0
        End With

        '----------- Query ComboBox Sales Channel -----------
        Dim cmd2 As New MySqlCommand
        ' Channels are the distinct customer names that have orders of types 1, 3 or 5 added in
        ' the last 12 months; GROUP BY customer_name collapses repeated orders to one entry per
        ' name.
        cmd2.CommandText = "SELECT 0 AS 'customer_id', '--Todos--' AS 'customer_name' UNION SELECT customer_id,customer_name FROM v_getSaleOrderHeaderList WHERE 1=1 AND (sale_order_type_id in (1,3,5)) AND (date_add>=CURDATE() + INTERVAL '-12' MONTH) GROUP BY customer_name ORDER BY 2;"
        Dim ds_channel_list As DataSet = ModelMain._GetDataSet(cmd2, "ds_channel_list")

        ' No SelectedIndex is assigned here; if nothing ends up selected, the search builds an
        ' empty customerId and adds no customer filter.
        With CustomerIdLB
            .DataSource = ds_channel_list.Tables(0)
            .DisplayMember = "customer_name"
            .ValueMember = "customer_id"
        End With

        '----------- Query ComboBox Sales Status -----------
        cmd2.CommandText = "SELECT 0 AS 'sale_order_status_id', '--Todos--' AS 'status_name' UNION SELECT sale_order_status_id,status_name FROM sale_order_status ORDER BY 2;"
        ' cmd2 is reused by overwriting CommandText; this works because none of these lookup
        ' queries adds parameters.
        Dim ds_status_list As DataSet = ModelMain._GetDataSet(cmd2, "ds_status_list")

        With StatusIdLB
            .DataSource = ds_status_list.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "sale_order_status_id"
            .SelectedIndex = 0
        End With

        '----------- Query ComboBox Sales Channel Status -----------
        cmd2.CommandText = "SELECT '--Todos--' AS 'status_name' UNION SELECT status_name FROM sale_mkp_status ORDER BY 1;"
        Dim ds_status_ml_list As DataSet = ModelMain._GetDataSet(cmd2, "ds_status_list")

        ' The search joins these names with "','" and recognises the lone sentinel by its quoted
        ' form, so the sentinel text here and the check in the search must stay identical.
        With ChannelStatusLB
            .DataSource = ds_status_ml_list.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "status_name"
            .SelectedIndex = 0
        End With

        '----------- Query ComboBox Sales Order Type -----------
        cmd2.CommandText = "SELECT 0 AS 'sale_order_type_id', '--Todos--' AS 'order_sale_name' UNION SELECT sale_order_type_id,order_sale_name FROM sale_order_type ORDER BY 2;"
        ' The search converts this combo's SelectedValue with CInt, so every value here must be
        ' numeric; 0 (the sentinel) means no order-type filter.
        Dim ds_sale_order_type_list As DataSet = ModelMain._GetDataSet(cmd2, "ds_sale_order_type_list")

        With OrderTypeCB
            .DataSource = ds_sale_order_type_list.Tables(0)
            .DisplayMember = "order_sale_name"
            .ValueMember = "sale_order_type_id"
            .SelectedIndex = 0
        End With

        '----------- Query ComboBox Form Actions -----------
        cmd2.CommandText = "select action_name from merchant_action where action_active = 1 and action_form = 'BitacoraVentasBalance' order by action_order;"
        ' Actions come from merchant_action rows for this form's name, in action_order; Button2
        ' acts only when the chosen value is "ActualizarInfoML".
        Dim ds_form_action_list As DataSet = ModelMain._GetDataSet(cmd2, "ds_form_action_list")

        With ActionMerchantCB
            .DataSource = ds_form_action_list.Tables(0)
            .DisplayMember = "action_name"
            .ValueMember = "action_name"
            .SelectedIndex = 0
        End With

        ' The defaults span today and tomorrow; with date filtering on, days D and D+1 produce
        ' date_add >= D and date_add < D+2.
        DateTimePicker1.Value = Date.Now.AddDays(0)
        DateTimePicker2.Value = Date.Now.AddDays(1)

    End Sub

    ''' <summary>
    ''' Button3 runs the search.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        _SearchWarehouseDeliveryOrderList()
    End Sub

    ''' <summary>
    ''' Reads every filter, appends one AND clause per active filter to a base query, and loads the
    ''' result into a freshly rebuilt grid, then totals it. Invalid date input aborts the search
    ''' before anything is queried.
    ''' </summary>
    Public Sub _SearchWarehouseDeliveryOrderList()

        ' Dates are taken from the pickers' text and reformatted as yyyy-MM-dd. In that format,
        ' string comparison orders the same way as the dates do, which is what the dtFrom > dtTo
        ' check relies on.
        Dim dtFromPicker As Date = Convert.ToDateTime(DateTimePicker1.Text)
        Dim dtFrom As String = String.Format("{0:yyyy-MM-dd}", dtFromPicker)
        Dim dtToPicker As Date = Convert.ToDateTime(DateTimePicker2.Text)
        Dim dtTo As String = String.Format("{0:yyyy-MM-dd}", dtToPicker)
        ' With no item selected in a list, Aggregate returns "" and that list adds no filter.
        Dim customerId As String = CustomerIdLB.SelectedItems.Aggregate("", Function(current, SelectItems) current + (SelectItems("customer_id") & ","))
        ' Drops the trailing comma. Math.Max keeps Substring valid for an empty string (length 0
        ' gives Substring(0, 0)). For example, items 4 and 9 give "4,9," and then "4,9".
        customerId = customerId.Substring(0, Math.Max(customerId.Length - 1, 0))
        Dim supplierId As String = SupplierIdLB.SelectedItems.Aggregate("", Function(current, SelectItems) current + (SelectItems("supplier_id") & ","))
        supplierId = supplierId.Substring(0, Math.Max(supplierId.Length - 1, 0))
        Dim statusId As String = StatusIdLB.SelectedItems.Aggregate("", Function(current, SelectItems) current + (SelectItems("sale_order_status_id") & ","))
        statusId = statusId.Substring(0, Math.Max(statusId.Length - 1, 0))
        ' Names are joined with quote-comma-quote, and then only 2 characters are cut. For names A
        ' and B, "A','B','" becomes "A','B'", which leaves a trailing quote that the
        ' channel-status filter strips again.
        Dim statusMlList As String = ChannelStatusLB.SelectedItems.Aggregate("", Function(current, SelectItems) current + (SelectItems("status_name") & "','"))
        statusMlList = statusMlList.Substring(0, Math.Max(statusMlList.Length - 2, 0))
        ' A non-numeric or missing SelectedValue would make CInt throw; the lookup only supplies
        ' integer ids.
        Dim orderTypeId As Integer = CInt(OrderTypeCB.SelectedValue.ToString())
        Dim search_str As String = SearchTxt.Text

        Dim cmd As New MySqlCommand
        ' Clearing the columns and the binding first lets each search rebuild the column set from
        ' scratch. Without this, the checkbox column and the 40 bound columns would be added again
        ' on top of the previous ones.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing

        ' Progress text goes to a label on the MDI parent form, not on this form.
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."
        ' The LEFT JOIN keeps order lines that have no statement row; their balance, charges,
        ' comission_1, shipping_charge and others come back NULL. The two CASE subqueries take the
        ' newest return row only when mediation_status is non-empty, otherwise 'NA' and '0'.
        ' last_comment concatenates all of an order's comments with ' | '. WHERE 1=1 lets every
        ' filter below simply append " AND ...".
        cmd.CommandText = "SELECT a.*,b.balance,b.charges,b.comission as comission_1,b.shipping_charge,b.others,      
                            CASE WHEN (a.mediation_status<>'') THEN	
	                            (SELECT r.return_status_name FROM mu_v_returninfo AS r WHERE r.sale_order_id = a.sale_order_id ORDER BY r.date_created DESC LIMIT 1)
                            ELSE
	                            'NA'
                            END AS 'return_status_name',
                            CASE WHEN (a.mediation_status<>'') THEN	
	                            (SELECT r.id_return FROM mu_v_returninfo AS r WHERE r.sale_order_id = a.sale_order_id ORDER BY r.date_created DESC LIMIT 1)
                            ELSE
	                            '0'
                            END AS 'id_return',
                            (SELECT GROUP_CONCAT(c.comments SEPARATOR ' | ') FROM sale_order_comments AS c WHERE c.sale_order_id = a.sale_order_id ORDER BY date_created DESC) as last_comment
                            FROM mu_v_bitacoraventas_light AS a 
                            LEFT JOIN sale_order_statement AS b ON b.sale_order_id = a.sale_order_id  WHERE 1=1"

        ' The free-text search applies only to more than 3 characters. The text is split on commas
        ' into an IN list for the three id columns and also used whole as a LIKE pattern. For
        ' example, "123,456" gives @search0='123', @search1='456' and @search_like='%123,456%'.
        If (Len(search_str) > 3) Then
            Dim search_in As String = _AddInParameters(cmd, "search", search_str.Split(","c))
            cmd.Parameters.AddWithValue("@search_like", "%" & search_str & "%")
            cmd.CommandText += " AND (a.sale_order_id in (" & search_in & ") OR a.purchase_order_id in (" & search_in & ") OR a.reference_order_number in (" & search_in & ") OR a.seller_sku like @search_like OR a.product_name like @search_like OR a.tracking_number like @search_like)"
        End If

        ' The check runs after the search parameters were added, but Exit Sub leaves before the
        ' query executes. An inverted range resets both pickers to today and shows a message.
        If (chb_FilterByDate.Checked) Then
            If (dtFrom > dtTo) Then
                DateTimePicker1.Value = Today
                DateTimePicker2.Value = Today
                MsgBox("La fecha final debe ser posterior a la inicial.")
                Exit Sub
            End If
        Else
            ' "0" is a marker that the date clause below reads to choose the default two-month
            ' window instead of the pickers.
            dtFrom = "0"
            dtTo = "0"
        End If

        '----------- Customer parameter -----------
        If (Len(customerId) > 0 And customerId <> "0") Then
            ' The filter is skipped only when the sentinel is the sole selection. If it is
            ' selected alongside real ids, e.g. "0,5", the IN list contains both values.
            cmd.CommandText += " AND (a.customer_id in (" & _AddInParameters(cmd, "customer", customerId.Split(","c)) & "))"
        End If

        '----------- Supplier parameter -----------
        If (Len(supplierId) > 0 And supplierId <> "0") Then
            cmd.CommandText += " AND (a.supplier_id in (" & _AddInParameters(cmd, "supplier", supplierId.Split(","c)) & "))"
        End If
        '----------- Status parameter -----------
        If (Len(statusId) > 0 And statusId <> "0") Then
            ' The "status" prefix keeps these placeholder names apart from the customer, supplier
            ' and search ones on the same command, since _AddInParameters numbers each prefix from
            ' 0.
            cmd.CommandText += " AND (a.sale_order_status_id in (" & _AddInParameters(cmd, "status", statusId.Split(","c)) & "))"
        End If
        '----------- Order Type parameter -----------
        If (orderTypeId <> 0) Then
            ' orderTypeId is an Integer, so only its digits are concatenated into the SQL text.
            cmd.CommandText += " AND (a.sale_order_type_id = " & orderTypeId & ")"
        End If
        '---------------------------------------------
        If (Len(statusMlList) > 0 And statusMlList <> "0") Then
            If (statusMlList <> "--Todos--'") Then
                ' Strips the trailing quote and splits on the same separator used to join. For
                ' example, "A','B'" becomes "A','B" and then {"A", "B"}, with each value bound as
                ' a parameter.
                Dim statusMlValues() As String = statusMlList.Substring(0, statusMlList.Length - 1).Split(New String() {"','"}, StringSplitOptions.None)
                cmd.CommandText += " AND (a.ml_shipping_status in (" & _AddInParameters(cmd, "mlStatus", statusMlValues) & "))"
            End If
        End If

        If dtFrom <> "0" And dtTo <> "0" Then
            If dtFrom = dtTo Then
                ' When both dates are the same day, the clause matches any date_add whose text
                ' contains that yyyy-MM-dd string.
                cmd.CommandText = cmd.CommandText & " AND (a.date_add like '%" & dtFrom & "%')"
            Else
                ' The upper bound is the day after dtTo, exclusive, so rows at any time on the end
                ' day are included.
                cmd.CommandText = cmd.CommandText & " AND (a.date_add >= '" & dtFrom & "' AND a.date_add < DATE_ADD('" & dtTo & "', INTERVAL 1 DAY))"
            End If
        Else
            ' Reached when date filtering is off: only orders added since two months before the
            ' current date.
            cmd.CommandText = cmd.CommandText & " AND (a.date_add >= (DATE_SUB(CURDATE(), INTERVAL 2 MONTH)))"
        End If

        ' Product 30100 is always excluded from the result.
        cmd.CommandText += " AND (a.product_id <> 30100)"

        ' ORDER BY 2 sorts by the second output column, which is whatever the view lists second in
        ' a.*.
        cmd.CommandText += " ORDER BY 2"

        Dim ds_orderlist As DataSet = ModelMain._GetDataSet(cmd, "ds_orderlist")
        Dim totalRows As Integer = ds_orderlist.Tables(0).Rows.Count

        ' On zero rows the grid stays empty because it was cleared above, and _getTotals is not
        ' called, so TXTTotalAmount keeps its previous value.
        If totalRows <= 0 Then
            GroupBox2.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
        Else
            GroupBox2.Text = "Resultado: " + CStr(totalRows) + " registros"
            ' With AutoGenerateColumns off, ColumnCount = 40 creates 40 unbound columns. Inserting
            ' the checkbox at index 0 shifts them to indexes 1..40, so the grid has 41 columns and
            ' indexes 1 to 40 below are all valid.
            DataGridView1.AutoGenerateColumns = False
            DataGridView1.ColumnCount = 40

            Dim checkboxcolumn As New DataGridViewCheckBoxColumn()
            checkboxcolumn.HeaderText = ""
            checkboxcolumn.Width = 25
            checkboxcolumn.Name = "chk"
            ' The checkbox column must stay at index 0 and be named "chk": the export reads
            ' Cells(0) as the check flag, and the select-all links and the bulk action read
            ' Cells("chk").
            DataGridView1.Columns.Insert(0, checkboxcolumn)

            ' Each column is bound by DataPropertyName to a result column name and found elsewhere
            ' by its Name, so renaming either side breaks the handlers that look it up.
            DataGridView1.Columns(1).Name = "count_items"
            DataGridView1.Columns(1).HeaderText = "#Items"
            DataGridView1.Columns(1).DataPropertyName = "count_items"
            DataGridView1.Columns(1).Width = 10
            DataGridView1.Columns(1).ReadOnly = True
            DataGridView1.Columns(1).Visible = True

            ' Index 2 matters: the double-click handler opens the detail dialog only for clicks in
            ' column 2, which is this one.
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

            DataGridView1.Columns(18).Name = "sale_order_detail_id"
            DataGridView1.Columns(18).HeaderText = "Linea"
            DataGridView1.Columns(18).DataPropertyName = "sale_order_detail_id"
            DataGridView1.Columns(18).Width = 70
            DataGridView1.Columns(18).ReadOnly = True

            DataGridView1.Columns(19).Name = "warehouse_name"
            DataGridView1.Columns(19).HeaderText = "Almacen"
            DataGridView1.Columns(19).DataPropertyName = "warehouse_name"
            DataGridView1.Columns(19).Width = 70
            DataGridView1.Columns(19).ReadOnly = True

            ' Hidden columns like this one still carry data: the detail dialog and the bulk action
            ' read customer_id from the row.
            DataGridView1.Columns(20).Name = "customer_id"
            DataGridView1.Columns(20).HeaderText = "CustomerId"
            DataGridView1.Columns(20).DataPropertyName = "customer_id"
            DataGridView1.Columns(20).Width = 10
            DataGridView1.Columns(20).ReadOnly = True
            DataGridView1.Columns(20).Visible = False

            ' Also hidden, but read by the detail dialog, which shows "NA" when it is DBNull.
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

            DataGridView1.Columns(23).Name = "codebar"
            DataGridView1.Columns(23).HeaderText = "Barcode"
            DataGridView1.Columns(23).DataPropertyName = "codebar"
            DataGridView1.Columns(23).Width = 10
            DataGridView1.Columns(23).ReadOnly = True
            DataGridView1.Columns(23).Visible = False

            DataGridView1.Columns(24).Name = "product_avg_cost"
            DataGridView1.Columns(24).HeaderText = "CostoProm"
            DataGridView1.Columns(24).DataPropertyName = "product_avg_cost"
            DataGridView1.Columns(24).Width = 10
            DataGridView1.Columns(24).ReadOnly = True
            DataGridView1.Columns(24).Visible = True

            DataGridView1.Columns(25).Name = "unit_cost_tax_exc_last_rec"
            DataGridView1.Columns(25).HeaderText = "CostoUltEntrada"
            DataGridView1.Columns(25).DataPropertyName = "unit_cost_tax_exc_last_rec"
            DataGridView1.Columns(25).Width = 10
            DataGridView1.Columns(25).ReadOnly = True
            DataGridView1.Columns(25).Visible = True

            DataGridView1.Columns(26).Name = "purchase_unit_cost_tax_exc"
            DataGridView1.Columns(26).HeaderText = "CostoPO"
            DataGridView1.Columns(26).DataPropertyName = "purchase_unit_cost_tax_exc"
            DataGridView1.Columns(26).Width = 10
            DataGridView1.Columns(26).ReadOnly = True
            DataGridView1.Columns(26).Visible = True

            DataGridView1.Columns(27).Name = "purchase_unit_cost_discount"
            DataGridView1.Columns(27).HeaderText = "DescuentoPO"
            DataGridView1.Columns(27).DataPropertyName = "purchase_unit_cost_discount"
            DataGridView1.Columns(27).Width = 10
            DataGridView1.Columns(27).ReadOnly = True
            DataGridView1.Columns(27).Visible = True

            ' is_kit stays hidden but drives both the beige highlight in CellFormatting and
            ' whether the detail dialog keeps its kit tab.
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

            DataGridView1.Columns(31).Name = "sale_order_type_name"
            DataGridView1.Columns(31).HeaderText = "TipoVenta"
            DataGridView1.Columns(31).DataPropertyName = "sale_order_type_name"
            DataGridView1.Columns(31).Width = 10
            DataGridView1.Columns(31).ReadOnly = True
            DataGridView1.Columns(31).Visible = False

            DataGridView1.Columns(32).Name = "unit_price_tax_inc"
            DataGridView1.Columns(32).HeaderText = "PVPUnitario"
            DataGridView1.Columns(32).DataPropertyName = "unit_price_tax_inc"
            DataGridView1.Columns(32).Width = 10
            DataGridView1.Columns(32).ReadOnly = True
            DataGridView1.Columns(32).Visible = True

            DataGridView1.Columns(33).Name = "total_price_tax_inc"
            DataGridView1.Columns(33).HeaderText = "PVPTotal"
            DataGridView1.Columns(33).DataPropertyName = "total_price_tax_inc"
            DataGridView1.Columns(33).Width = 10
            DataGridView1.Columns(33).ReadOnly = True
            DataGridView1.Columns(33).Visible = True

            ' This column and the four after it come from the LEFT JOINed statement, so they can
            ' be DBNull for orders without one.
            DataGridView1.Columns(34).Name = "balance"
            DataGridView1.Columns(34).HeaderText = "Balance"
            DataGridView1.Columns(34).DataPropertyName = "balance"
            DataGridView1.Columns(34).Width = 10
            DataGridView1.Columns(34).ReadOnly = True
            DataGridView1.Columns(34).Visible = True

            DataGridView1.Columns(35).Name = "charges"
            DataGridView1.Columns(35).HeaderText = "Cargos"
            DataGridView1.Columns(35).DataPropertyName = "charges"
            DataGridView1.Columns(35).Width = 10
            DataGridView1.Columns(35).ReadOnly = True
            DataGridView1.Columns(35).Visible = True

            DataGridView1.Columns(36).Name = "comission_1"
            DataGridView1.Columns(36).HeaderText = "Comision"
            DataGridView1.Columns(36).DataPropertyName = "comission_1"
            DataGridView1.Columns(36).Width = 10
            DataGridView1.Columns(36).ReadOnly = True
            DataGridView1.Columns(36).Visible = True

            DataGridView1.Columns(37).Name = "shipping_charge"
            DataGridView1.Columns(37).HeaderText = "Envios"
            DataGridView1.Columns(37).DataPropertyName = "shipping_charge"
            DataGridView1.Columns(37).Width = 10
            DataGridView1.Columns(37).ReadOnly = True
            DataGridView1.Columns(37).Visible = True

            DataGridView1.Columns(38).Name = "others"
            DataGridView1.Columns(38).HeaderText = "Otros"
            DataGridView1.Columns(38).DataPropertyName = "others"
            DataGridView1.Columns(38).Width = 10
            DataGridView1.Columns(38).ReadOnly = True
            DataGridView1.Columns(38).Visible = True

            ' CellFormatting reads this column to colour the sale_order_id cell.
            DataGridView1.Columns(39).Name = "mediation_status"
            DataGridView1.Columns(39).HeaderText = "mediation_status"
            DataGridView1.Columns(39).DataPropertyName = "mediation_status"
            DataGridView1.Columns(39).Width = 10
            DataGridView1.Columns(39).ReadOnly = True
            DataGridView1.Columns(39).Visible = True

            DataGridView1.Columns(40).Name = "last_comment"
            DataGridView1.Columns(40).HeaderText = "UltimoComentario"
            DataGridView1.Columns(40).DataPropertyName = "last_comment"
            DataGridView1.Columns(40).Width = 10
            DataGridView1.Columns(40).ReadOnly = True
            DataGridView1.Columns(40).Visible = True

            ' Binding happens only after every column is configured, so only these 41 columns
            ' appear, whatever else the query returns.
            DataGridView1.DataSource = ds_orderlist.Tables(0)
            MDIParent1.MDIMessage_lbl.Text = "..."

            ' The totals are computed from the grid cells, so this call must follow the binding.
            _getTotals()

        End If
    End Sub

    Private Function _AddInParameters(cmd As MySqlCommand, prefix As String, values As String()) As String
        Dim names As New List(Of String)
        For i As Integer = 0 To values.Length - 1
            names.Add("@" & prefix & i)
            cmd.Parameters.AddWithValue("@" & prefix & i, values(i).Trim())
        Next
        Return String.Join(",", names)
    End Function

    ''' <summary>
    ''' Sums total_price_tax_inc over every grid row, checked or not.
    ''' </summary>
    Private Sub _getTotals()
        Dim TotalAmount As Decimal
        For index As Integer = 0 To DataGridView1.Rows.Count - 1
            ' DBNull totals count as zero instead of failing the conversion.
            If (IsDBNull(DataGridView1.Rows(index).Cells("total_price_tax_inc").Value)) Then
                TotalAmount += 0
            Else
                ' The cell's Object value is converted to Decimal implicitly when it is added.
                TotalAmount += DataGridView1.Rows(index).Cells("total_price_tax_inc").Value
            End If
        Next
        ' Formatted with group separators and two decimals in the current culture; under en-US,
        ' 1234.5 shows as 1,234.50.
        TXTTotalAmount.Text = TotalAmount.ToString("0,0.00")
    End Sub

    ''' <summary>
    ''' Checks every grid row by setting its "chk" cell; this only works after a search has created
    ''' that column.
    ''' </summary>
    Private Sub LinkSelectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked
        Dim rowCount As Integer = DataGridView1.Rows.Count - 1

        For index As Integer = 0 To rowCount
            DataGridView1.Rows(index).Cells("chk").Value = True
        Next
    End Sub

    ''' <summary>
    ''' Same loop as select-all, clearing the "chk" cell in every row.
    ''' </summary>
    Private Sub LinkUnselectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked
        Dim rowCount As Integer = DataGridView1.Rows.Count - 1

        For index As Integer = 0 To rowCount
            DataGridView1.Rows(index).Cells("chk").Value = False
        Next
    End Sub

    ''' <summary>
    ''' Writes a header of the visible column names and then one line per checked row to a new
    ''' timestamped file, and opens the folder. The checkbox column is visible, so "chk" heads the
    ''' file and each exported row starts with its value.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim currentTime As DateTime = DateTime.Now
        ' The folder is fixed; CreateDirectory runs only when it does not exist yet.
        Dim path_folder As String = "C:\MerchantExport"
        Dim isExists As Boolean = System.IO.Directory.Exists(path_folder)  ' // It will return either True or False
        If isExists = False Then
            System.IO.Directory.CreateDirectory(path_folder)
        End If

        ' -- Aqui escribimos los registros en un archivo de texto delimitado por ; --
        Dim fs = System.IO.File.CreateText(path_folder & "\bitacora_ventas_balance_" & currentTime.ToString("yyyyMMdd_HHmmss") & ".txt")
        ' Every value has this delimiter stripped before writing, so a field never splits into
        ' extra columns.
        Dim delimiter As String = ";"
        Dim val As String
        Dim lastColumn As Integer = DataGridView1.Columns.Count - 1
        Dim line As String = ""
        Dim lineEmpty As Boolean = True

        '-- Escribimos la primera linea con el nombre de columnas --
        Dim curCol As Integer
        If lineEmpty Then
            ' Hidden columns are skipped, but the delimiter test compares against the last
            ' column's index. Lines stay well-formed because that last column, last_comment, is
            ' visible.
            For curCol = 0 To lastColumn
                If DataGridView1.Columns(curCol).Visible = True Then
                    line = line + Replace(DataGridView1.Columns(curCol).Name, delimiter, "") + IIf((curCol < lastColumn), delimiter, "")
                End If
            Next
            fs.WriteLine(line)
        End If

        ' -- Escribimos la lista de registros posteriormente --
        Dim item As Integer
        Dim item_col As Integer
        For item = 0 To (DataGridView1.Rows.Count - 1)
            ' An unchecked checkbox cell may hold Nothing, which CBool turns into False, so only
            ' rows the user ticked are written.
            If CBool(DataGridView1.Rows(item).Cells(0).Value) Then
                line = ""
                For item_col = 0 To lastColumn
                    If DataGridView1.Columns(item_col).Visible = True Then
                        ' DBNull and Nothing are both written as NA.
                        If IsDBNull(DataGridView1.Rows(item).Cells(item_col).Value) Or IsNothing(DataGridView1.Rows(item).Cells(item_col).Value) Then
                            line = line + Replace("NA", delimiter, "") + IIf((item_col < lastColumn), delimiter, "")
                        Else
                            val = DataGridView1.Rows(item).Cells(item_col).Value.ToString()
                            ' Carriage returns and line feeds are removed so each record stays on
                            ' one line of the file.
                            val = val.Replace(vbCr, "")
                            val = val.Replace(vbLf, "")
                            line = line + Replace(val, delimiter, "") + IIf((item_col < lastColumn), delimiter, "")
                        End If
                    End If
                Next
                fs.WriteLine(line)
            End If
        Next
        ' Closing the writer flushes the buffered lines before the folder is opened.
        fs.Close()
        MsgBox("Se exporto correctamente")
        ' Opens the export folder in the shell so the user can find the new file.
        System.Diagnostics.Process.Start("C:\MerchantExport")
    End Sub

    ''' <summary>
    ''' Copies the clicked row's fields into the SaleOrderDetailForm default instance and shows it
    ''' modally. Nullable fields get fallbacks ("NA", 0 or ""), and the kit and items tabs are
    ''' removed when they do not apply.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' Only double-clicks in column index 2, the sale_order_id column, open the dialog; the
        ' data is read from CurrentRow, not from e.RowIndex.
        If (e.ColumnIndex = 2) Then
            Dim sale_order_id As Integer
            sale_order_id = CInt(DataGridView1.CurrentRow.Cells.Item("sale_order_id").Value)

            SaleOrderDetailForm.SaleOrderDetailIdLBL.Text = DataGridView1.CurrentRow.Cells.Item("sale_order_detail_id").Value
            SaleOrderDetailForm.CustomerIdLBL.Text = DataGridView1.CurrentRow.Cells.Item("customer_id").Value
            SaleOrderDetailForm.ProductNameTxt.Text = DataGridView1.CurrentRow.Cells.Item("product_name").Value
            SaleOrderDetailForm.SaleOrderStatusIdTxt.Text = DataGridView1.CurrentRow.Cells.Item("sale_order_status_id").Value
            SaleOrderDetailForm.SaleOrderStatusNameTxt.Text = DataGridView1.CurrentRow.Cells.Item("status_name").Value

            ' shipping_recipient is copied into the dialog's payment-name box, with "NA" when it
            ' is DBNull.
            If (IsDBNull(DataGridView1.CurrentRow.Cells.Item("shipping_recipient").Value)) Then
                SaleOrderDetailForm.PaymentNameTxt.Text = "NA"
            Else
                SaleOrderDetailForm.PaymentNameTxt.Text = DataGridView1.CurrentRow.Cells.Item("shipping_recipient").Value
            End If

            If (IsDBNull(DataGridView1.CurrentRow.Cells.Item("shipping_id_number").Value)) Then
                ' The Integer 0 is converted to the text "0" for the Text property.
                SaleOrderDetailForm.ShippingIdNumberTxt.Text = 0
            Else
                SaleOrderDetailForm.ShippingIdNumberTxt.Text = DataGridView1.CurrentRow.Cells.Item("shipping_id_number").Value
            End If

            SaleOrderDetailForm.SODateAddTxt.Text = DataGridView1.CurrentRow.Cells.Item("date_add").Value.ToString
            SaleOrderDetailForm.ProductIdTXT.Text = DataGridView1.CurrentRow.Cells.Item("product_id").Value
            SaleOrderDetailForm.SellerSkuTxt.Text = DataGridView1.CurrentRow.Cells.Item("seller_sku").Value
            SaleOrderDetailForm.SupplierNameTxt.Text = DataGridView1.CurrentRow.Cells.Item("supplier_name").Value
            SaleOrderDetailForm.QuantityTxt.Text = DataGridView1.CurrentRow.Cells.Item("quantity").Value
            SaleOrderDetailForm.SupplierIdTxt.Text = DataGridView1.CurrentRow.Cells.Item("supplier_id").Value

            If (IsDBNull(DataGridView1.CurrentRow.Cells.Item("product_avg_cost").Value)) Then
                SaleOrderDetailForm.CostTaxExcTxt.Text = 0
            Else
                SaleOrderDetailForm.CostTaxExcTxt.Text = DataGridView1.CurrentRow.Cells.Item("product_avg_cost").Value
            End If

            If (IsDBNull(DataGridView1.CurrentRow.Cells.Item("reference_order_number").Value)) Then
                SaleOrderDetailForm.ReferenceOrderTxt.Text = ""
            Else
                SaleOrderDetailForm.ReferenceOrderTxt.Text = DataGridView1.CurrentRow.Cells.Item("reference_order_number").Value
            End If

            SaleOrderDetailForm.ChannelTxt.Text = DataGridView1.CurrentRow.Cells.Item("customer_name").Value

            If (IsDBNull(DataGridView1.CurrentRow.Cells.Item("carrier_name").Value)) Then
                SaleOrderDetailForm.CarrierTxt.Text = ""
            Else
                SaleOrderDetailForm.CarrierTxt.Text = DataGridView1.CurrentRow.Cells.Item("carrier_name").Value
            End If

            If (IsDBNull(DataGridView1.CurrentRow.Cells.Item("tracking_number").Value)) Then
                SaleOrderDetailForm.TrackingNumberTxt.Text = ""
            Else
                SaleOrderDetailForm.TrackingNumberTxt.Text = DataGridView1.CurrentRow.Cells.Item("tracking_number").Value
            End If

            If (IsDBNull(DataGridView1.CurrentRow.Cells.Item("ml_shipping_status").Value)) Then
                SaleOrderDetailForm.ShippingStatus.Text = ""
            Else
                SaleOrderDetailForm.ShippingStatus.Text = DataGridView1.CurrentRow.Cells.Item("ml_shipping_status").Value
            End If

            ' ----- Si el item es un kit, se mostrara la ficha técnica -----
            If (IsDBNull(DataGridView1.CurrentRow.Cells.Item("is_kit").Value)) Then
                ' A DBNull is_kit is treated like a non-kit: the second tab is removed and the
                ' label is set to 0.
                SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage2")
                SaleOrderDetailForm.isKitLBL.Text = 0
            Else
                ' is_kit 0 removes the kit tab; any other value keeps it and sets the label to 1.
                If (DataGridView1.CurrentRow.Cells.Item("is_kit").Value = 0) Then
                    SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage2")
                    SaleOrderDetailForm.isKitLBL.Text = 0
                Else
                    SaleOrderDetailForm.isKitLBL.Text = 1
                End If
            End If

            ' ----- Si la orden tiene más de 1 item, se mostrara la pestaña de items -----
            If (IsDBNull(DataGridView1.CurrentRow.Cells.Item("count_items").Value)) Then
                SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage3")
                SaleOrderDetailForm.isCartLBL.Text = 0
            Else
                ' Orders with one item or fewer lose the items tab; for example, count_items 3
                ' keeps it and sets isCartLBL to 1.
                If (DataGridView1.CurrentRow.Cells.Item("count_items").Value <= 1) Then
                    SaleOrderDetailForm.MainTab.TabPages.RemoveByKey("TabPage3")
                    SaleOrderDetailForm.isCartLBL.Text = 0
                Else
                    SaleOrderDetailForm.isCartLBL.Text = 1
                End If
            End If


            ' The order id is set last, just before ShowDialog blocks until the dialog closes.
            SaleOrderDetailForm.SaleOrderIdTxt.Text = CStr(sale_order_id)
            SaleOrderDetailForm.ShowDialog()

        End If
    End Sub

    ''' <summary>
    ''' Runs for every displayed cell and recolours the cells of that row. Each block first checks
    ''' that its column exists, so the handler does nothing harmful before a search has built the
    ''' grid.
    ''' </summary>
    Private Sub DataGridView1_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting

        ' RowIndex -1 is the header row, which has no data cells.
        If e.RowIndex >= 0 Then

            ' Columns("name") returns Nothing when no column has that name, which is the guard for
            ' a grid that has not been searched yet.
            If (DataGridView1.Columns("mediation_status") Is Nothing) Then
            Else
                Dim mediation_status As String = (DataGridView1.Rows(e.RowIndex).Cells("mediation_status").Value)

                ' The sale_order_id cell is coloured by mediation state: opened claims or disputes
                ' IndianRed, closed ones LightYellow, returns LightSkyBlue, anything else White.
                If mediation_status = "claim_opened" Or mediation_status = "dispute_opened" Then
                    DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.IndianRed
                ElseIf mediation_status = "claim_closed" Or mediation_status = "dispute_closed" Then
                    DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.LightYellow
                ElseIf mediation_status = "return_opened" Or mediation_status = "return_closed" Then
                    DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.LightSkyBlue
                Else
                    DataGridView1.Rows(e.RowIndex).Cells("sale_order_id").Style.BackColor = Color.White
                End If
            End If

            If (DataGridView1.Columns("timing") Is Nothing) Then

            Else
                If (IsDBNull(DataGridView1.Rows(e.RowIndex).Cells("timing").Value)) Then
                Else
                    Dim timing As String = DataGridView1.Rows(e.RowIndex).Cells("timing").Value

                    If timing = "Vencida" Then
                        DataGridView1.Rows(e.RowIndex).Cells("DaysDiff").Style.BackColor = Color.Red
                    ElseIf timing = "Por Vencer" Then
                        DataGridView1.Rows(e.RowIndex).Cells("DaysDiff").Style.BackColor = Color.Yellow
                    Else

                        DataGridView1.Rows(e.RowIndex).Cells("DaysDiff").Style.BackColor = Color.White
                    End If
                End If
            End If

            ' Kit rows get a beige seller_sku and product_name. A DBNull is_kit leaves the
            ' existing colour unchanged.
            If (DataGridView1.Columns("is_kit") Is Nothing) Then

            Else
                If (IsDBNull(DataGridView1.Rows(e.RowIndex).Cells("is_kit").Value)) Then
                Else
                    ' The cell value is converted to Integer implicitly before it is compared with
                    ' 1.
                    Dim is_kit As Integer = DataGridView1.Rows(e.RowIndex).Cells("is_kit").Value

                    If is_kit = 1 Then
                        DataGridView1.Rows(e.RowIndex).Cells("seller_sku").Style.BackColor = Color.Beige
                        DataGridView1.Rows(e.RowIndex).Cells("product_name").Style.BackColor = Color.Beige
                    Else
                        DataGridView1.Rows(e.RowIndex).Cells("seller_sku").Style.BackColor = Color.White
                        DataGridView1.Rows(e.RowIndex).Cells("product_name").Style.BackColor = Color.White
                    End If
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' After a Telerik confirmation, runs the selected bulk action on every checked row. For
    ''' "ActualizarInfoML", each row's customer_id chooses a channel module, which fetches the order
    ''' by reference number and updates its status.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        ' RadMessageBox returns a DialogResult, stored here as an Integer and compared with
        ' DialogResult.Yes.
        Dim result As Integer = RadMessageBox.Show("¿Esta a punto de hacer un cambio masivo en MERCHANT, desea continuar?", "Aviso", MessageBoxButtons.YesNo, RadMessageIcon.Question)
        If (result = DialogResult.Yes) Then

            Dim selectMerchantAction As String

            ' SelectedValue holds the action_name string, because the action list uses action_name
            ' as its value.
            selectMerchantAction = ActionMerchantCB.SelectedValue

            If (selectMerchantAction = "ActualizarInfoML") Then

                Dim saleOdrId As Integer
                Dim customerId As Integer
                Dim referenceOrderNumber As String

                ' Obtenemos las filas que fueron seleccionadas en el datagrid
                For Each r As DataGridViewRow In DataGridView1.Rows

                    ' Unchecked rows, including untouched ones whose cell is Nothing, are skipped.
                    If CBool(r.Cells("chk").Value) Then

                        saleOdrId = r.Cells("sale_order_id").Value
                        ' Convert.ToString turns a DBNull reference number into an empty string
                        ' instead of throwing.
                        referenceOrderNumber = Convert.ToString(r.Cells("reference_order_number").Value)
                        customerId = r.Cells("customer_id").Value

                        ' Each case creates its own module object per row, so the logins below
                        ' happen once for every checked row of that channel.
                        Select Case customerId
                            ' The first lookup is tried first; if it returns Nothing, the second
                            ' lookup is used, and its shipment is fetched from the order's
                            ' shipping id before ActualizaEstatus2 runs.
                            Case 27, 86, 87 'Mercado Libre, Segunda Seleccion
                                Dim _Modmkp As New MerchantBLLWPF.Modelos.mdlMercadoLibre
                                _Modmkp.Login()
                                Dim _lstOrder As MerchantBLLWPF.Modelos.clsPedidoMercadoLibre = _Modmkp.GetOrder(referenceOrderNumber)

                                If _lstOrder Is Nothing Then
                                    Dim _lstOrder2 As MerchantBLLWPF.Modelos.clsPedidoMercadoLibre2 = _Modmkp.GetOrder2(referenceOrderNumber)
                                    Dim _shipment2 As MerchantBLLWPF.Modelos.clsShipmentMercadoLibre = _Modmkp.GetShipmentInfo(_lstOrder2.shipping.id)

                                    _Modmkp.ActualizaEstatus2(_lstOrder2, _shipment2)
                                Else
                                    Dim _shipment As MerchantBLLWPF.Modelos.clsShipmentMercadoLibre = _Modmkp.GetShipmentInfo(_lstOrder.shipping.id)
                                    _Modmkp.ActualizaEstatus(_lstOrder, _shipment)
                                End If


                            ' Same fallback pattern: if the first module finds nothing, a second
                            ' module class retrieves the order and updates it using the reference
                            ' number.
                            Case 23 ' Linio
                                Dim _Modmkp As New MerchantBLLWPF.Modelos.mdlLinio
                                Dim _lstOrder As MerchantBLLWPF.Modelos.clsPedidoLinio = _Modmkp.GetOrder(referenceOrderNumber)

                                If _lstOrder Is Nothing Then
                                    Dim _Modmkp2 As New MerchantBLLWPF.Modelos.mdlLinio2
                                    Dim _lstOrder2 As MerchantBLLWPF.Modelos.clsPedidoLinio2 = _Modmkp2.GetOrder(referenceOrderNumber)
                                    _Modmkp2.ActualizaEstatus(_lstOrder2, referenceOrderNumber)
                                Else
                                    _Modmkp.ActualizaEstatus(_lstOrder, referenceOrderNumber)
                                End If
                            ' No login step here: the order is fetched and its status updated in
                            ' place.
                            Case 80 ' Claro Shop
                                Dim _Modmkp As New MerchantBLLWPF.Modelos.mdlClaro
                                Dim _lstOrder As MerchantBLLWPF.Modelos.clsPedidoClaro = _Modmkp.GetOrder(referenceOrderNumber)
                                _Modmkp.ActualizaEstatus(_lstOrder, referenceOrderNumber)
                            ' Login runs before GetOrder on this module, as in the first case.
                            Case 81 ' Walmart
                                Dim _Modmkp As New MerchantBLLWPF.Modelos.mdlWalmart
                                _Modmkp.Login()
                                Dim _lstOrder As MerchantBLLWPF.Modelos.clsPedidoWalmart = _Modmkp.GetOrder(referenceOrderNumber)
                                _Modmkp.ActualizaEstatus(_lstOrder, referenceOrderNumber)
                            ' Login's returned token is stored in _tkn, while GetOrder is called
                            ' on the same module object.
                            Case 96 ' elektra
                                Dim _Modmkp As New MerchantBLLWPF.Modelos.mdlElektra
                                Dim _tkn As String = _Modmkp.Login()

                                Dim _lstOrder As MerchantBLLWPF.Modelos.clsPedidoElektra = _Modmkp.GetOrder(referenceOrderNumber)
                                _Modmkp.ActualizaEstatus(_lstOrder)
                            Case 100 ' Liverpool
                                Dim _Modmkp As New MerchantBLLWPF.Modelos.mdlLiverpool
                            Case 102
                                Dim _Modmkp As New MerchantBLLWPF.Modelos.mdlLiverpool
                        End Select

                    End If
                Next

            End If
            MsgBox("El proceso termino con exito", MsgBoxStyle.Information, "Aviso")
        End If

    End Sub
End Class
