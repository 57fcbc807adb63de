Imports MySqlConnector
Public Class ReturnsIncidents
    ''' <summary>
    ''' Runs once when the form opens. The same command object is reused for every list query, with
    ''' only its text replaced, because none of these queries takes parameters.
    ''' </summary>
    Private Sub ReturnsIncidents_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The range defaults to today through tomorrow, so it covers today's returns.
        Me.DateTimePicker1.Value = Date.Now.AddDays(0)
        Me.DateTimePicker2.Value = Date.Now.AddDays(1)

        'source
        Dim cmd2 As New MySqlCommand

        cmd2.CommandText = "SELECT 0 AS 'customer_id', '--Todos--' AS 'customer_name' 
                                UNION SELECT
	                                c.customer_id,
	                                c.customer_name 
                                FROM merchant_filter_customer_id as a
                                INNER JOIN customer as c on (c.customer_id = a.customer_id)
                                GROUP BY c.customer_name 
                                ORDER BY 2;"
        ' Setting index 0 below makes the first row of the sorted table the starting selection.
        Dim ds_channel_list = _GetDataSet(cmd2, "ds_channel_list")
        Me.CustomerIdLB.DataSource = ds_channel_list.Tables(0)
        Me.CustomerIdLB.DisplayMember = "customer_name"
        Me.CustomerIdLB.ValueMember = "customer_id"
        Me.CustomerIdLB.SelectedIndex = 0

        'status merchant
        cmd2.CommandText = "SELECT 0 AS 'sale_order_status_id', '--Todos--' AS 'status_name' UNION SELECT sale_order_status_id,status_name FROM sale_order_status ORDER BY 2;"
        ' This list follows the customer list's pattern: the selected ids are joined into an IN
        ' list by _Search, and the id 0 row chosen alone adds no status filter.
        Dim ds_status_list = _GetDataSet(cmd2, "ds_status_list")
        Me.StatusIdLB.DataSource = ds_status_list.Tables(0)
        Me.StatusIdLB.DisplayMember = "status_name"
        Me.StatusIdLB.ValueMember = "sale_order_status_id"
        Me.StatusIdLB.SelectedIndex = 0

        'substatus
        cmd2.CommandText = "SELECT 0 AS 'id_substatus', '--Todos--' AS 'return_substatus_name' UNION SELECT return_substatus_id as 'id_substatus',return_substatus_name FROM return_substatus WHERE active = 1 ORDER BY 1;"
        Dim ds_substatus_list = _GetDataSet(cmd2, "ds_substatus_list")
        Me.SubStatusLB.DataSource = ds_substatus_list.Tables(0)
        Me.SubStatusLB.DisplayMember = "return_substatus_name"
        Me.SubStatusLB.ValueMember = "id_substatus"
        Me.SubStatusLB.SelectedIndex = 0

        'substatus2

        cmd2.CommandText = "SELECT return_substatus_id,return_substatus_name FROM return_substatus WHERE active = 1 ORDER BY 1;"
        ' The action combo lists only active substatuses and has no id 0 row, so its selection is
        ' a substatus id that Button2_Click writes to the returns.
        Dim ds_substatus_list2 = _GetDataSet(cmd2, "ds_substatus_list2")
        With Me.ActionCB
            .DataSource = ds_substatus_list2.Tables(0)
            .DisplayMember = "return_substatus_name"
            .ValueMember = "return_substatus_id"
            .SelectedIndex = 0
        End With

        'status_return
        cmd2.CommandText = "SELECT 0 AS 'id', '--Todos--' AS 'return_status_name' UNION SELECT id ,return_status_name FROM return_status ORDER BY 2;;"
        ' The ids selected here are matched against H.status_id in _Search; the id 0 row chosen
        ' alone adds no filter.
        Dim ds_returnstatus_list = _GetDataSet(cmd2, "ds_returnstatus_list")
        Me.EstatusDevLB.DataSource = ds_returnstatus_list.Tables(0)
        Me.EstatusDevLB.DisplayMember = "return_status_name"
        Me.EstatusDevLB.ValueMember = "id"
        Me.EstatusDevLB.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Runs the query with whatever filters are currently set on the form.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        _Search()
    End Sub

    ''' <summary>
    ''' Builds the statement in three stages: the fixed select ending in "1 =1", then optional AND
    ''' clauses for text, list boxes and dates, then the ordering. It clears the grid before
    ''' querying and rebuilds the grid columns only when rows come back.
    ''' </summary>
    Private Sub _Search()
        ' The picker text is parsed back to a date and reformatted as zero-padded year-month-day.
        ' That lets the two strings compare in calendar order as text and go straight into SQL
        ' date comparisons.
        Dim FromDate As DateTime = Convert.ToDateTime(Me.DateTimePicker1.Text)
        Dim InDate As String = String.Format("{0:yyyy-MM-dd}", FromDate)

        Dim ToDate As DateTime = Convert.ToDateTime(Me.DateTimePicker2.Text)
        Dim InDateTo As String = String.Format("{0:yyyy-MM-dd}", ToDate)

        ' Used twice below: split on commas as exact ids, and taken whole as a LIKE pattern.
        Dim wwwSearchTxt As String = Me.SearchTxt.Text

        'channel
        Dim customeridSelectedItems = Me.CustomerIdLB.SelectedItems
        ' Each selected item is a row of the list's table, and its id is appended with a trailing
        ' comma. For example, ids 3 and 7 give "3,7,", and the next line trims the last comma to
        ' leave "3,7". No selection leaves an empty string, which the filter step skips.
        Dim id_customerIds As String = customeridSelectedItems.Aggregate("", Function(current, SelectItems) current + (SelectItems("customer_id") & ","))
        If id_customerIds.Length > 0 Then id_customerIds = id_customerIds.Substring(0, id_customerIds.Length - 1)

        'status
        Dim statusSelectedItems = StatusIdLB.SelectedItems
        Dim id_statusId As String = statusSelectedItems.Aggregate("", Function(current, SelectItems) current + (SelectItems("sale_order_status_id") & ","))
        If id_statusId.Length > 0 Then id_statusId = id_statusId.Substring(0, id_statusId.Length - 1)

        'substatus
        Dim substatusSelectedItems = SubStatusLB.SelectedItems
        Dim id_substatusId As String = substatusSelectedItems.Aggregate("", Function(current, SelectItems) current + (SelectItems("id_substatus") & ","))
        If id_substatusId.Length > 0 Then id_substatusId = id_substatusId.Substring(0, id_substatusId.Length - 1)

        'estatustdev
        Dim estatusdevSelectedItems = EstatusDevLB.SelectedItems
        Dim id_EstatusDev As String = estatusdevSelectedItems.Aggregate("", Function(current, SelectItems) current + (SelectItems("id") & ","))
        If id_EstatusDev.Length > 0 Then id_EstatusDev = id_EstatusDev.Substring(0, id_EstatusDev.Length - 1)


        Dim cmd As New MySqlCommand

        ' Clearing the columns and the data source first means a search with no results, or one
        ' stopped by the date check, leaves an empty grid rather than the previous results.
        Me.DataGridView1.Columns.Clear()
        Me.DataGridView1.DataSource = Nothing
        ' Returns one row per return detail line. A return can repeat when several manifest rows
        ' or substatus tracking rows match it. date_diff counts days from date_return to today, so
        ' a return dated three days ago gives 3. The correlated subqueries take the first manifest
        ' user (empty text when there is none), the product's cost row latest by date_created, and
        ' one financial status for the sale order. "1 =1" lets every later filter begin with AND.
        cmd.CommandText = "SELECT
								H.id_return,
								H.sale_order_id,
								H.date_created,
								H.date_return,
								DATEDIFF(CURDATE(), H.date_return) as 'date_diff',
								H.status_id,
								HM.batch,
								H.return_reason_id,
								S.return_status_name,
								R.reason_name,
								D.product_id,
								D.quantity,
								D.trackingNumber_forward,
								D.carrierName_return,
								D.trackingNumber_return,
								D.comments,
								P.seller_sku,
								P.supplier_id,
								P.product_name,
								SU.supplier_name,
								SOH.shipping_recipient,
								SOH.customer_id,
								C.customer_name,
								SOH.shipping_city,
								SOH.shipping_address1,
								SOH.shipping_address2,
								SOH.shipping_state,
								SOH.shipping_neighborhood,
								SOH.shipping_zipcode,
								SOH.shipping_phone,
								SOH.reference_order_number,
								SOH.shipping_status,
								SOH.date_add,
								SOH.sale_order_status_id,
								sod.unit_price_tax_inc,
								SS.status_name,
								L.location_name,
								IFNULL(
								(
									SELECT
									u.user_name 
									FROM
									return_manifest M
									JOIN `user` u ON M.user_id = u.user_id 
									WHERE
									M.id_return = H.id_return 
								LIMIT 1),
								'') AS Usuario,
								(SELECT cost.cpp3 FROM ver4_0_product_avg_cost as cost WHERE cost.product_id = P.product_id ORDER BY date_created DESC LIMIT 1) as 'cpp3',
								(SELECT fee.financial_status FROM fees_transaction as fee WHERE fee.soid = H.sale_order_id LIMIT 1) as 'financial_status',
								H.id_substatus,
								rs.return_substatus_name,
								rst.comments as  'review_comments',
								rst.date_created as 'date_review'
							FROM
								return_header H
								INNER JOIN return_status S ON H.status_id = S.id
								INNER JOIN return_reason R ON H.return_reason_id = R.id
								INNER JOIN return_detail D ON H.id_return = D.id_return
								LEFT JOIN return_substatus as rs on rs.return_substatus_id = H.id_substatus
								LEFT JOIN (
								  SELECT 
									x.id_return,
									x.id_substatus,
									x.date_created,
									x.comments
								  FROM return_substatus_tracking as x
                  
								) as rst on rst.id_return = H.id_return AND rst.id_substatus = H.id_substatus
								INNER JOIN product P ON D.product_id = P.product_id
								INNER JOIN supplier SU ON P.supplier_id = SU.supplier_id
								LEFT JOIN sale_order_header SOH ON H.sale_order_id = SOH.sale_order_id
								LEFT JOIN sale_order_detail as sod on sod.sale_order_id = SOH.sale_order_id AND sod.product_id = D.product_id
								INNER JOIN customer C ON SOH.customer_id = C.customer_id
								INNER JOIN sale_order_status SS ON SOH.sale_order_status_id = SS.sale_order_status_id
								LEFT JOIN location L ON D.location_id = L.location_id
								LEFT JOIN return_manifest HM ON H.id_return = HM.id_return 
							WHERE
								1 =1"

        ' Search text shorter than five characters adds no search clause at all.
        If Len(wwwSearchTxt) >= 5 Then
            ' Each comma-separated piece becomes its own parameter. For example, "1001,1002" gives
            ' @search_id0 and @search_id1, and the IN lists read "@search_id0,@search_id1". Both
            ' sale_order_id and id_return are compared against that same list.
            Dim searchIds As String() = wwwSearchTxt.Split(","c)
            Dim searchIdParams As New List(Of String)
            For i As Integer = 0 To searchIds.Length - 1
                searchIdParams.Add("@search_id" & i)
                cmd.Parameters.AddWithValue("@search_id" & i, searchIds(i))
            Next
            Dim wwwSellerSKU As String = String.Join(",", searchIdParams)
            ' The whole text, commas included, becomes the LIKE pattern. So "1001,1002" only
            ' matches SKUs, product names, tracking numbers or reference numbers that contain that
            ' exact text.
            cmd.Parameters.AddWithValue("@search_like", "%" & wwwSearchTxt & "%")
            cmd.CommandText &= " AND (H.sale_order_id IN (" + wwwSellerSKU + ") OR H.id_return IN (" + wwwSellerSKU + ") OR P.seller_sku like @search_like OR P.product_name like @search_like OR D.trackingNumber_forward like @search_like OR D.trackingNumber_return like @search_like OR SOH.reference_order_number like @search_like )"
        End If

        ' A list is skipped only when nothing is selected or when the id 0 row is the sole
        ' selection. "0" selected together with other ids still filters, with 0 inside the IN
        ' list. Status ids are compared with the sale order detail's status, and the other lists
        ' with the header columns shown.
        If Len(id_customerIds) > 0 And id_customerIds <> "0" Then cmd.CommandText &= " AND SOH.customer_id in (" + id_customerIds + ")"
        If Len(id_statusId) > 0 And id_statusId <> "0" Then cmd.CommandText &= " AND sod.sale_order_status_id in (" + id_statusId + ")"
        If Len(id_substatusId) > 0 And id_substatusId <> "0" Then cmd.CommandText &= " AND H.id_substatus in (" + id_substatusId + ")"
        If Len(id_EstatusDev) > 0 And id_EstatusDev <> "0" Then cmd.CommandText &= " AND H.status_id in (" + id_EstatusDev + ")"

        'filtro manual de fechas
        If chb_FilterByDate.Checked Then
            ' The dates are compared as text, which works because both strings are fixed-width
            ' year-month-day. On a reversed range both pickers reset to today and the search stops
            ' before any query runs.
            If InDate > InDateTo Then
                DateTimePicker1.Value = Today
                DateTimePicker2.Value = Today
                MsgBox("La fecha final debe ser posterior a la inicial.")
                Exit Sub
            End If
        Else
            ' "0" marks that there is no date range, for the check below.
            InDate = "0"
            InDateTo = "0"
        End If


        ' The date clauses compare only H.date_created. The else branch is taken exactly when the
        ' date checkbox is off.
        If (InDate <> "0" And InDateTo <> "0") Then
            ' On a single day, LIKE on the date text matches every time within that day. Otherwise
            ' the range ends before the day after B, so from day A to day B covers both days.
            If InDate = InDateTo Then
                cmd.CommandText &= " AND (H.date_created like '%" + InDate + "%')"
            Else
                cmd.CommandText &= " AND (H.date_created >= '" + InDate + "' AND H.date_created < DATE_ADD('" + InDateTo + "', INTERVAL 1 DAY))"
            End If
            'por default llama un query del ultimo mes
        Else
            ' Without the checkbox, the search is limited to returns created within the last
            ' month, counted back from the server's current date.
            cmd.CommandText &= " AND (H.date_created >= (DATE_SUB(CURDATE(), INTERVAL 1 MONTH)))"
        End If


        ' Newest returns come first.
        cmd.CommandText &= " ORDER BY H.date_created DESC"

        Dim ds_list = _GetDataSet(cmd, "ds_list")
        Dim TotalRows As Integer = ds_list.Tables(0).Rows.Count

        ' When no rows come back, no grid columns are built and the grid stays as it was cleared
        ' above.
        If TotalRows <= 0 Then
            Me.GroupBox2.Text = "Resultados: 0"
            MsgBox("Sin resultados en la busqueda", vbCritical, "Sin resultados")
            Exit Sub
        End If
        Me.GroupBox2.Text = "Resultado: " & TotalRows & " registros"


        ' With auto generation off, only the columns configured below are shown. The other
        ' selected fields stay in the bound table but do not appear in the grid.
        Me.DataGridView1.AutoGenerateColumns = False

        ' 22 columns are created first, and then the checkbox column is inserted at index 0. That
        ' shifts them to indexes 1 through 22, which is why the setup runs up to Columns(22). The
        ' names set here ("chk", "id_return", "sale_order_id") are the ones Button2_Click and the
        ' link labels use to read cells.
        Me.DataGridView1.ColumnCount = 22 'cantidad perzonalizada aqui


        Dim checkCol As DataGridViewCheckBoxColumn = New DataGridViewCheckBoxColumn()
        checkCol.HeaderText = ""
        checkCol.Width = 25
        checkCol.Name = "chk"
        Me.DataGridView1.Columns.Insert(0, checkCol)
        Me.DataGridView1.Columns(1).Name = "sale_order_id"
        Me.DataGridView1.Columns(1).HeaderText = "#SO_iD"
        Me.DataGridView1.Columns(1).DataPropertyName = "sale_order_id"
        Me.DataGridView1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridView1.Columns(1).ReadOnly = True
        Me.DataGridView1.Columns(1).Visible = True

        Me.DataGridView1.Columns(2).Name = "reference_order_number"
        Me.DataGridView1.Columns(2).HeaderText = "OrdenCanal"
        Me.DataGridView1.Columns(2).DataPropertyName = "reference_order_number"
        Me.DataGridView1.Columns(2).ReadOnly = True
        Me.DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells

        Me.DataGridView1.Columns(3).Name = "product_id"
        Me.DataGridView1.Columns(3).HeaderText = "SKU"
        Me.DataGridView1.Columns(3).DataPropertyName = "product_id"
        Me.DataGridView1.Columns(3).ReadOnly = True
        Me.DataGridView1.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells

        Me.DataGridView1.Columns(4).Name = "seller_sku"
        Me.DataGridView1.Columns(4).HeaderText = "SellerSku"
        Me.DataGridView1.Columns(4).DataPropertyName = "seller_sku"
        Me.DataGridView1.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridView1.Columns(4).ReadOnly = True

        Me.DataGridView1.Columns(5).Name = "customer_name"
        Me.DataGridView1.Columns(5).HeaderText = "Plataforma"
        Me.DataGridView1.Columns(5).DataPropertyName = "customer_name"
        Me.DataGridView1.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridView1.Columns(5).ReadOnly = True

        Me.DataGridView1.Columns(6).Name = "trackingNumber_return"
        Me.DataGridView1.Columns(6).HeaderText = "GuiaDevolucion"
        Me.DataGridView1.Columns(6).DataPropertyName = "trackingNumber_return"
        Me.DataGridView1.Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridView1.Columns(6).ReadOnly = True

        Me.DataGridView1.Columns(7).Name = "carrierName_return"
        Me.DataGridView1.Columns(7).HeaderText = "PaqueteriaDev"
        Me.DataGridView1.Columns(7).DataPropertyName = "carrierName_return"
        Me.DataGridView1.Columns(7).ReadOnly = True
        Me.DataGridView1.Columns(7).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridView1.Columns(7).Resizable = DataGridViewTriState.True

        Me.DataGridView1.Columns(8).Name = "date_created"
        Me.DataGridView1.Columns(8).HeaderText = "FechaEnteracion"
        Me.DataGridView1.Columns(8).DataPropertyName = "date_created"
        Me.DataGridView1.Columns(8).ReadOnly = True
        Me.DataGridView1.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridView1.Columns(8).Resizable = DataGridViewTriState.True

        Me.DataGridView1.Columns(9).Name = "date_return"
        Me.DataGridView1.Columns(9).HeaderText = "FechaReembolso"
        Me.DataGridView1.Columns(9).DataPropertyName = "date_return"
        Me.DataGridView1.Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridView1.Columns(9).Resizable = DataGridViewTriState.True
        Me.DataGridView1.Columns(9).ReadOnly = True

        Me.DataGridView1.Columns(10).Name = "date_diff"
        Me.DataGridView1.Columns(10).HeaderText = "DiasTranscurridos"
        Me.DataGridView1.Columns(10).DataPropertyName = "date_diff"
        Me.DataGridView1.Columns(10).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridView1.Columns(10).ReadOnly = True
        Me.DataGridView1.Columns(10).Resizable = DataGridViewTriState.True

        Me.DataGridView1.Columns(11).Name = "trackingNumber_forward"
        Me.DataGridView1.Columns(11).HeaderText = "GuiaSalida"
        Me.DataGridView1.Columns(11).DataPropertyName = "trackingNumber_forward"
        Me.DataGridView1.Columns(11).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridView1.Columns(11).Resizable = DataGridViewTriState.True
        Me.DataGridView1.Columns(11).ReadOnly = True

        Me.DataGridView1.Columns(12).Name = "shipping_status"
        Me.DataGridView1.Columns(12).HeaderText = "EstatusPaqueteriaSalida"
        Me.DataGridView1.Columns(12).DataPropertyName = "shipping_status"
        Me.DataGridView1.Columns(12).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridView1.Columns(12).Width = 70
        Me.DataGridView1.Columns(12).ReadOnly = True
        Me.DataGridView1.Columns(12).Visible = True

        Me.DataGridView1.Columns(13).Name = "financial_status"
        Me.DataGridView1.Columns(13).HeaderText = "EstatusFinanzas"
        Me.DataGridView1.Columns(13).DataPropertyName = "financial_status"
        Me.DataGridView1.Columns(13).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridView1.Columns(13).Width = 70
        Me.DataGridView1.Columns(13).ReadOnly = True

        Me.DataGridView1.Columns(14).Name = "status_name"
        Me.DataGridView1.Columns(14).HeaderText = "EstatusMerch"
        Me.DataGridView1.Columns(14).DataPropertyName = "status_name"
        Me.DataGridView1.Columns(14).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridView1.Columns(14).Width = 100
        Me.DataGridView1.Columns(14).ReadOnly = True

        Me.DataGridView1.Columns(15).Name = "return_substatus_name"
        Me.DataGridView1.Columns(15).HeaderText = "EstatusRevision"
        Me.DataGridView1.Columns(15).DataPropertyName = "return_substatus_name"
        Me.DataGridView1.Columns(15).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridView1.Columns(15).Width = 100
        Me.DataGridView1.Columns(15).ReadOnly = True

        Me.DataGridView1.Columns(16).Name = "date_review"
        Me.DataGridView1.Columns(16).HeaderText = "FechaRevision"
        Me.DataGridView1.Columns(16).DataPropertyName = "date_review"
        Me.DataGridView1.Columns(16).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridView1.Columns(16).Width = 100
        Me.DataGridView1.Columns(16).ReadOnly = True

        Me.DataGridView1.Columns(17).Name = "review_comments"
        Me.DataGridView1.Columns(17).HeaderText = "ComentariosRevision"
        Me.DataGridView1.Columns(17).DataPropertyName = "review_comments"
        Me.DataGridView1.Columns(17).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridView1.Columns(17).ReadOnly = True

        Me.DataGridView1.Columns(18).Name = "return_status_name"
        Me.DataGridView1.Columns(18).HeaderText = "EstatusDevolucion"
        Me.DataGridView1.Columns(18).DataPropertyName = "return_status_name"
        Me.DataGridView1.Columns(18).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridView1.Columns(18).Width = 70
        Me.DataGridView1.Columns(18).ReadOnly = True

        Me.DataGridView1.Columns(19).Name = "id_return"
        Me.DataGridView1.Columns(19).HeaderText = "IdDev"
        Me.DataGridView1.Columns(19).DataPropertyName = "id_return"
        Me.DataGridView1.Columns(19).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridView1.Columns(19).Width = 70
        Me.DataGridView1.Columns(19).ReadOnly = True

        Me.DataGridView1.Columns(20).Name = "unit_price_tax_inc"
        Me.DataGridView1.Columns(20).HeaderText = "PVP"
        Me.DataGridView1.Columns(20).DataPropertyName = "unit_price_tax_inc"
        Me.DataGridView1.Columns(20).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridView1.Columns(20).Width = 70
        Me.DataGridView1.Columns(20).ReadOnly = True

        Me.DataGridView1.Columns(21).Name = "cpp3"
        Me.DataGridView1.Columns(21).HeaderText = "CPP3"
        Me.DataGridView1.Columns(21).DataPropertyName = "cpp3"
        Me.DataGridView1.Columns(21).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridView1.Columns(21).Width = 100
        Me.DataGridView1.Columns(21).ReadOnly = True

        Me.DataGridView1.Columns(22).Name = "reason_name"
        Me.DataGridView1.Columns(22).HeaderText = "RazonDevolucion"
        Me.DataGridView1.Columns(22).DataPropertyName = "reason_name"
        Me.DataGridView1.Columns(22).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        Me.DataGridView1.Columns(22).Width = 100
        Me.DataGridView1.Columns(22).ReadOnly = True
        ' reason_name is bound to the grid but kept hidden.
        Me.DataGridView1.Columns(22).Visible = False

        ' Binding happens after the columns are configured, and each column takes its value
        ' through a DataPropertyName that matches an alias in the query.
        Me.DataGridView1.DataSource = ds_list.Tables(0)

        ds_list.Tables.Clear()
    End Sub

    ''' <summary>
    ''' Applies the substatus chosen in ActionCB to every ticked return. It first asks for a yes/no
    ''' confirmation and then prompts for one comment shared by all of them.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' SelectedValue is the return_substatus_id, taken from the action combo's value member.
        Dim id_action As Integer = Me.ActionCB.SelectedValue
        Dim confirm = MsgBox("¿Esta seguro que desea aplicar este cambio masivo?", vbYesNo)

        If confirm = vbYes Then

            ' If the user simply accepts the prompt, the default text "Cambio Masivo" becomes the
            ' comment.
            Dim Comments As String = InputBox("Escriba los comentarios", "Cambio de Estatus", "Cambio Masivo")

            Dim soid As Integer
            Dim id_return As Integer

            Dim cmd As New MySqlCommand
            ' When one return shows on several ticked rows, the update and the tracking insert run
            ' only once for that return.
            Dim doneReturns As New HashSet(Of Integer)
            ' Rows are read from the grid as _Search built it, so these cell names must match the
            ' ones set there.
            For Each cr As DataGridViewRow In DataGridView1.Rows
                ' A checkbox that was never touched holds Nothing, which converts to False here.
                ' Only rows ticked by the user or by LinkLabel1 are processed.
                If cr.Cells("chk").Value Then
                    id_return = cr.Cells("id_return").Value
                    If Not doneReturns.Add(id_return) Then Continue For
                    soid = cr.Cells("sale_order_id").Value

                    ' Clearing first is required because the same command object still holds
                    ' @comments and @user_id from the previous return. Adding them again would
                    ' create duplicate parameter names.
                    cmd.Parameters.Clear()
                    ' This runs through _InsertUpdateData before the tracking insert, so the
                    ' header's substatus is written first.
                    cmd.CommandText = "UPDATE return_header SET id_substatus = '" & id_action & "' WHERE id_return = '" & id_return & "';"
                    _InsertUpdateData(cmd)

                    ' The user id is the text of the main window's user label.
                    cmd.Parameters.AddWithValue("@comments", Comments)
                    cmd.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
                    ' VALUES is positional: NULL fills the first column, followed by the return
                    ' id, substatus id, comment, user and the server's current time, so the
                    ' table's column order must match. This is also the row that the search's rst
                    ' join pairs with the header's new substatus to show the review date and
                    ' comments.
                    cmd.CommandText = "INSERT INTO return_substatus_tracking VALUES (NULL,'" & id_return & "','" & id_action & "',@comments,@user_id,NOW());"
                    _InsertUpdateData(cmd)
                End If
            Next

            MsgBox("El proceso termino", vbInformation)

            ' Re-running the search reloads the grid with the new substatus names. The ticks are
            ' lost because the grid columns are rebuilt.
            Call _Search()

        Else
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Ticks the "chk" cell of every grid row, ready for a batch change.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        For row As Integer = 0 To Me.DataGridView1.Rows.Count - 1
            Me.DataGridView1.Rows.Item(row).Cells("chk").Value = True
        Next
    End Sub

    ''' <summary>
    ''' Clears the "chk" tick on every grid row.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        For row As Integer = 0 To Me.DataGridView1.Rows.Count - 1
            Me.DataGridView1.Rows.Item(row).Cells("chk").Value = False
        Next
    End Sub
End Class
