' Lists cycle-inventory counts from MySQL in a grid, either one row per batch and location or one
' row per batch and product, and exports the detail of ticked batches to an Excel file. Load fills
' the warehouse and supplier lists and sets LoadFlagLbl to 1 as its last step; only after that
' does a warehouse change refill the location list that both searches read. Button1 picks one of
' the two search methods by the state of ChkSearchByProduct. Each search builds its SQL from the
' filters, using _AddInParameters for typed batches, products and locations, and binds the result
' to DataGridView1 behind an unbound check column. Ticked rows feed Button2's export, and a
' double-click on a batch cell opens the detail form.
Imports System.IO
Imports MySqlConnector
Public Class WarehouseCycleInventoryList
    ''' <summary>
    ''' Reads the first row of ModelUser.ds_userinfo, so that table must already hold the user's row
    ''' when the form loads; its warehouse_id decides whether the user sees all warehouses or only
    ''' their own.
    ''' </summary>
    Private Sub WarehouseCycleInventoryList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cmd_warehouse As New MySqlCommand
        Dim ds_warehouse As DataSet

        Dim cmd_supplier_list As New MySqlCommand
        Dim ds_supplier_list As DataSet


        If ModelUser.ds_userinfo.Tables(0).Rows(0).Item("warehouse_id") = 0 Then
            cmd_warehouse.CommandText = "SELECT 0 AS 'warehouse_id', '--Todos--' AS 'reference'
                                UNION
                                SELECT 0 AS 'warehouse_id', '--Todos--' AS 'reference' UNION select warehouse_id, reference from warehouse where warehouse_type_id = 1 and active = 1 ORDER BY 2;"
        Else
            ' The user's own warehouse id goes straight into the text, so the list should hold a
            ' single row that SelectedIndex 0 then selects.
            cmd_warehouse.CommandText = "SELECT warehouse_id, reference FROM warehouse WHERE warehouse_id = " & ModelUser.ds_userinfo.Tables(0).Rows(0).Item("warehouse_id") & ";"
        End If
        ds_warehouse = ModelMain._GetDataSet(cmd_warehouse, "ds_warehouse_list")

        ' Binding and setting SelectedIndex raise SelectedValueChanged. That handler does its work
        ' only when LoadFlagLbl holds 1, which this method sets only at its end.
        With WarehouseIDCB
            .DataSource = ds_warehouse.Tables(0)
            .DisplayMember = "reference"
            .ValueMember = "warehouse_id"
            .SelectedIndex = 0
        End With

        ' The placeholder row has supplier_id 0; _SearchByProduct skips the supplier filter when
        ' the joined selection is exactly "0".
        cmd_supplier_list.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        ds_supplier_list = ModelMain._GetDataSet(cmd_supplier_list, "ds_supplier_list")
        With SupplierIdLB
            .DataSource = ds_supplier_list.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            .SelectedIndex = 0
        End With

        ' Same toggle as ChkSearchByProduct_CheckedChanged, applied once so the controls match the
        ' check box's starting state.
        If ChkSearchByProduct.Checked = False Then
            Label2.Visible = False
            SupplierIdLB.Visible = False
            SupplierIdLB.Enabled = False
            SearchByProductTxt.Text = ""
            SearchByProductTxt.Visible = False
        Else
            Label2.Visible = True
            SupplierIdLB.Visible = True
            SupplierIdLB.Enabled = True
            SearchByProductTxt.Text = ""
            SearchByProductTxt.Visible = True
        End If
        ' The default range runs from now to the same time tomorrow; the searches keep only the
        ' yyyy-MM-dd part of each value.
        DateTimePicker1.Value = DateTime.Now.AddDays(+0)
        DateTimePicker2.Value = DateTime.Now.AddDays(+1)
        ' From here on, a warehouse change refills the location list. The text is compared with
        ' the number 1 through VB's own conversion.
        LoadFlagLbl.Text = 1
    End Sub


    Private Sub WarehouseIDCB_SelectedValueChanged(sender As Object, e As EventArgs) Handles WarehouseIDCB.SelectedValueChanged
        If LoadFlagLbl.Text = 1 Then
            Dim cmd_location As New MySqlCommand
            Dim ds_location As DataSet
            ' Runs only after Load has bound the list, so SelectedValue is the warehouse_id value
            ' and not a whole row.
            Dim warehouse_id = CType(WarehouseIDCB.SelectedValue.ToString, Integer)
            Dim number_locations As Integer

            cmd_location.CommandText = "SELECT '--Todos--' as location_name UNION 
                                SELECT
	                                ci.location_name
                                FROM
	                                cycle_inventory as ci
                                WHERE ci.warehouse_id = " & warehouse_id & "
                                GROUP BY ci.location_name"

            ds_location = ModelMain._GetDataSet(cmd_location, "ds_1_list")

            number_locations = ds_location.Tables(0).Rows.Count
            ' A count of one or zero means nothing but the placeholder came back. For example, a
            ' warehouse with no counts yet gives 1 row, so the list is unbound and disabled, and
            ' the searches then find no selected location to filter on.
            If number_locations <= 1 Then
                LocationNameLB.DataSource = Nothing
                LocationNameLB.Enabled = False
                Exit Sub
            End If
            LocationNameLB.Enabled = True
            With LocationNameLB
                .DataSource = ds_location.Tables(0)
                .DisplayMember = "location_name"
                .ValueMember = "location_name"
                .SelectedIndex = 0
            End With
        End If
    End Sub


    ''' <summary>
    ''' Product mode and batch mode are exclusive; exactly one search runs per click.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If ChkSearchByProduct.Checked = True Then
            _SearchByProduct()
            Exit Sub
        End If
        _SearchByBatch()
    End Sub

    Private Function _AddInParameters(cmd As MySqlCommand, prefix As String, values As String()) As String
        Dim names As New List(Of String)
        For i = 0 To values.Length - 1
            Dim name As String = "@" & prefix & i
            cmd.Parameters.AddWithValue(name, values(i).Trim())
            names.Add(name)
        Next
        Return String.Join(",", names)
    End Function

    'SEARCH CI BATCH AGRUPADAS POR PRODUCTO
    Private Sub _SearchByProduct()
        Dim CIBatchTxt_b As String
        Dim warehouse_id_b As String
        Dim supplier_id_b As String
        Dim searchbyproducttxt_b As String

        'FILTROS DE FECHA
        Dim date1_converted As Date
        Dim date1_b_p As String
        Dim date2_converted As Date
        Dim date2_t_p As String
        ' Both dates are turned into yyyy-MM-dd text, so comparing them as strings follows
        ' calendar order (day 09 sorts before day 10) and they can be written straight into SQL
        ' date literals.
        date1_converted = Convert.ToDateTime(DateTimePicker1.Text)
        date1_b_p = String.Format("{0:yyyy-MM-dd}", date1_converted)
        date2_converted = Convert.ToDateTime(DateTimePicker2.Text)
        date2_t_p = String.Format("{0:yyyy-MM-dd}", date2_converted)

        Dim location_name As String
        Dim location_names As New List(Of String)
        Dim cmd_ci As MySqlCommand
        Dim ds_ci As DataSet
        Dim number As Integer
        warehouse_id_b = WarehouseIDCB.SelectedValue.ToString

        'SELECIONARA UNA (0) UBICACION
        If warehouse_id_b <> "0" Then
            'SUB SELECCION DE UBICACIONES
            location_name = ""
            For Each row In LocationNameLB.SelectedItems
                location_name += row.Row.ItemArray(0) & "','"
                location_names.Add(CStr(row.Row.ItemArray(0)))
            Next
            If location_name.Length >= 2 Then
                location_name = location_name.Substring(0, location_name.Length - 2)
            End If
        Else
            'trae todos los almacenes con la condicion de que coincidan con location_name
            location_name = "0"
        End If

        'SUB SELECCION DE PROVEERDORES
        supplier_id_b = ""
        ' Joins the selected supplier ids with commas, so ids 3 and 7 give "3,7". The placeholder
        ' alone gives "0", which skips the filter. If the placeholder is selected together with
        ' real suppliers, 0 stays in the IN list.
        For Each row_p In SupplierIdLB.SelectedItems
            supplier_id_b += row_p.Row.ItemArray(0) & ","
        Next
        If supplier_id_b.Length >= 1 Then
            supplier_id_b = supplier_id_b.Substring(0, supplier_id_b.Length - 1)
        End If

        CIBatchTxt_b = CIBatchTxt.Text
        searchbyproducttxt_b = SearchByProductTxt.Text
        cmd_ci = New MySqlCommand
        ' Columns and binding are cleared before any validation, so a reversed date range or an
        ' empty result leaves an empty grid rather than the previous search's columns.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing
        'ARMAR LA CONSULTA		
        cmd_ci.CommandText = "SELECT
	                            ci.batch,
	                            w.warehouse_name,
	                            ci.location_name,
	                            ci.product_id,
	                            p.seller_sku,
	                            s.supplier_id,
	                            s.supplier_name,
	                            p.codebar,
	                            SUM(ci.quantity) as 'sum_qty',
	                            u.user_name,
	                            ci.date_created,
                                w.warehouse_id
                            FROM
	                            cycle_inventory as ci
                            INNER JOIN product as p on (p.product_id = ci.product_id)
                            INNER JOIN supplier as s on (s.supplier_id = p.supplier_id)
                            INNER JOIN `user` as u on (u.user_id = ci.user_id)
                            INNER JOIN warehouse as w on (w.warehouse_id = ci.warehouse_id)
                            WHERE 1=1"

        ' Typed batches are used only when the text has at least five characters, so shorter input
        ' is ignored. "AB123, CD456" becomes @batch0="AB123" and @batch1="CD456".
        If Len(CIBatchTxt_b) >= 5 Then
            Dim string_batch_find = _AddInParameters(cmd_ci, "batch", CIBatchTxt_b.Split(","c))
            cmd_ci.CommandText += " AND (ci.batch IN (" & string_batch_find & "))"
        End If

        ' Each typed value matches either the product id or the seller SKU, so the same
        ' placeholder list appears twice in the SQL text while the parameters are added once.
        If Len(searchbyproducttxt_b) >= 5 Then
            Dim string_searchbyproduct_find = _AddInParameters(cmd_ci, "product", searchbyproducttxt_b.Split(","c))
            cmd_ci.CommandText += " AND (p.product_id in (" + string_searchbyproduct_find + ") or p.seller_sku in (" + string_searchbyproduct_find + "))"
        End If

        ' The supplier ids are the list's supplier_id values and are written straight into the IN
        ' list, not sent as parameters.
        If Len(supplier_id_b) > 0 And supplier_id_b <> "0" Then
            cmd_ci.CommandText += " AND p.supplier_id in (" & supplier_id_b & ")"
        End If

        ' The IN list is built from location_names, not from the quoted text, which only decides
        ' whether to filter at all.
        If Len(location_name) > 0 And location_name <> "0" Then
            If location_name <> "--Todos--'" Then
                Dim string_location_find = _AddInParameters(cmd_ci, "location", location_names.ToArray())
                cmd_ci.CommandText += " AND (ci.location_name in (" & string_location_find & "))"
            End If
        End If

        ' With date filtering off, both dates become "0", which sends the query to the default
        ' two-month window below.
        If chb_FilterByDate.Checked = True Then
            'VALIDAR QUE NO SEA LA FECHA INVERTIDA
            If date1_b_p > date2_t_p Then
                ' A reversed range resets both pickers to today and ends the search before any
                ' query runs.
                DateTimePicker1.Value = Today
                DateTimePicker2.Value = Today
                MsgBox("La fecha final debe ser posterior a la inicial.")
                Exit Sub
            End If
        Else
            date1_b_p = "0"
            date2_t_p = "0"
        End If

        If date1_b_p <> "0" And date2_t_p <> "0" Then
            ' Equal From and To match a single day as text against date_created.
            If (date1_b_p = date2_t_p) Then
                cmd_ci.CommandText += " AND (ci.date_created like '%" + date1_b_p + "%')"
            Else
                ' The range ends before the day after To, so From on day 1 and To on day 3 return
                ' rows from days 1 to 3.
                cmd_ci.CommandText += " AND (ci.date_created >= '" & date1_b_p & "' AND ci.date_created < DATE_ADD('" & date2_t_p & "', INTERVAL 1 DAY))"
            End If
        Else
            ' With no date filter, only rows created from the start of the day two months ago
            ' onwards are returned.
            cmd_ci.CommandText += " AND (ci.date_created >= (DATE_SUB(CURDATE(), INTERVAL 2 MONTH)))"
        End If
        ' The string is compared with the number 0 through VB conversion. Any other id is written
        ' into the SQL as a literal.
        If warehouse_id_b <> 0 Then
            cmd_ci.CommandText += " AND (w.warehouse_id = " + warehouse_id_b + ")"
        End If

        ' Only batch and product_id are grouped, while warehouse, location, user and date are
        ' neither grouped nor aggregated. The MySQL server must therefore accept such columns and
        ' will return values from one row of each group.
        cmd_ci.CommandText += " GROUP BY ci.batch,ci.product_id"

        ' Newest groups come first.
        cmd_ci.CommandText += " ORDER BY ci.date_created DESC"
        'EJECUTAR
        ds_ci = ModelMain._GetDataSet(cmd_ci, "ds_orderlist")

        ' With zero rows the grid stays empty from the clearing above, and only the count label
        ' and a message change.
        number = ds_ci.Tables(0).Rows.Count
        If number <= 0 Then
            GroupBox2.Text = "Resultados: 0"
            MsgBox("Sin resultados en la busqueda", vbCritical + vbOKOnly, "Sin resultados")
            Exit Sub
        Else
            GroupBox2.Text = "Resultado: " + CType(number, String) + " registros"

            ' Without this, binding would add a column for every field in the result; only the
            ' columns set up here are shown.
            DataGridView1.AutoGenerateColumns = False
            ' Twelve text columns plus the check column inserted at 0 make thirteen. Indexes 1 to 12
            ' follow the SELECT order, and each DataPropertyName must match a column alias.
            DataGridView1.ColumnCount = 12

            ' The check column named "chk" is not bound to data. LinkLabel1, LinkLabel2 and
            ' Button2 reach it by name, and its ticks are lost when the next search clears the
            ' columns.
            Dim colChk As New DataGridViewCheckBoxColumn()
            colChk.HeaderText = ""
            colChk.Width = 25
            colChk.Name = "chk"
            DataGridView1.Columns.Insert(0, colChk)

            DataGridView1.Columns(1).Name = "batch"
            DataGridView1.Columns(1).HeaderText = "#Batch"
            DataGridView1.Columns(1).DataPropertyName = "batch"
            DataGridView1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(1).ReadOnly = True
            DataGridView1.Columns(1).Visible = True

            DataGridView1.Columns(2).Name = "warehouse_name"
            DataGridView1.Columns(2).HeaderText = "Almacen"
            DataGridView1.Columns(2).DataPropertyName = "warehouse_name"
            DataGridView1.Columns(2).ReadOnly = True
            DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells

            DataGridView1.Columns(3).Name = "location_name"
            DataGridView1.Columns(3).HeaderText = "Ubicacion"
            DataGridView1.Columns(3).DataPropertyName = "location_name"
            DataGridView1.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(3).ReadOnly = True

            DataGridView1.Columns(4).Name = "product_id"
            DataGridView1.Columns(4).HeaderText = "SKU"
            DataGridView1.Columns(4).DataPropertyName = "product_id"
            DataGridView1.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(4).ReadOnly = True

            DataGridView1.Columns(5).Name = "seller_sku"
            DataGridView1.Columns(5).HeaderText = "SellerSku"
            DataGridView1.Columns(5).DataPropertyName = "seller_sku"
            DataGridView1.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(5).ReadOnly = True

            ' Hidden but kept so each row still carries its supplier id.
            DataGridView1.Columns(6).Name = "supplier_id"
            DataGridView1.Columns(6).HeaderText = "supplier_id"
            DataGridView1.Columns(6).DataPropertyName = "supplier_id"
            DataGridView1.Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(6).ReadOnly = True
            DataGridView1.Columns(6).Visible = False

            DataGridView1.Columns(7).Name = "supplier_name"
            DataGridView1.Columns(7).HeaderText = "Proveedor"
            DataGridView1.Columns(7).DataPropertyName = "supplier_name"
            DataGridView1.Columns(7).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(7).ReadOnly = True


            DataGridView1.Columns(8).Name = "codebar"
            DataGridView1.Columns(8).HeaderText = "EAN"
            DataGridView1.Columns(8).DataPropertyName = "codebar"
            DataGridView1.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(8).ReadOnly = True

            ' Total of quantity over all cycle_inventory rows of that batch and product.
            DataGridView1.Columns(9).Name = "sum_qty"
            DataGridView1.Columns(9).HeaderText = "Total"
            DataGridView1.Columns(9).DataPropertyName = "sum_qty"
            DataGridView1.Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(9).ReadOnly = True

            DataGridView1.Columns(10).Name = "user_name"
            DataGridView1.Columns(10).HeaderText = "Usuario"
            DataGridView1.Columns(10).DataPropertyName = "user_name"
            DataGridView1.Columns(10).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(10).ReadOnly = True

            DataGridView1.Columns(11).Name = "date_created"
            DataGridView1.Columns(11).HeaderText = "FechaCaptura"
            DataGridView1.Columns(11).DataPropertyName = "date_created"
            DataGridView1.Columns(11).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(11).ReadOnly = True

            ' Hidden column read by name in DataGridView1_CellDoubleClick to tell the detail form
            ' which warehouse to use.
            DataGridView1.Columns(12).Name = "warehouse_id"
            DataGridView1.Columns(12).HeaderText = "warehouse_id"
            DataGridView1.Columns(12).DataPropertyName = "warehouse_id"
            DataGridView1.Columns(12).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(12).ReadOnly = True
            DataGridView1.Columns(12).Visible = False

            ' Binding comes last, after every column has its DataPropertyName, so each field lands
            ' in the column prepared for it.
            DataGridView1.DataSource = ds_ci.Tables(0)
        End If

    End Sub
    ''' <summary>
    ''' Lists one row per batch and location, with summed quantity and the latest capture time, and
    ''' has no supplier or product filters.
    ''' </summary>
    Private Sub _SearchByBatch()
        Dim CIBatchTxt_b As String
        Dim warehouse_id_b As String
        Dim location_name As String

        'FILTROS DE FECHA
        Dim date1_converted As Date
        Dim date1_b_p As String
        Dim date2_converted As Date
        Dim date2_t_p As String
        date1_converted = Convert.ToDateTime(DateTimePicker1.Text)
        date1_b_p = String.Format("{0:yyyy-MM-dd}", date1_converted)
        date2_converted = Convert.ToDateTime(DateTimePicker2.Text)
        date2_t_p = String.Format("{0:yyyy-MM-dd}", date2_converted)

        warehouse_id_b = WarehouseIDCB.SelectedValue.ToString
        location_name = ""
        Dim location_names As New List(Of String)
        For Each row In LocationNameLB.SelectedItems
            location_name += row.Row.ItemArray(0) & "','"
            location_names.Add(CStr(row.Row.ItemArray(0)))
        Next
        If location_name.Length >= 2 Then
            location_name = location_name.Substring(0, location_name.Length - 2)
        End If
        CIBatchTxt_b = CIBatchTxt.Text
        Dim cmd_ci As New MySqlCommand
        Dim ds_ci As DataSet
        Dim number As Integer
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing

        'ARMAR LA CONSULTA
        cmd_ci.CommandText = "SELECT
	                            ci.batch,
	                            w.warehouse_name,
	                            ci.location_name,
	                            SUM(ci.quantity) as 'sum_qty',
	                            u.user_name,
	                            MAX(ci.date_created) as 'date_created',
                                w.warehouse_id
                            FROM
	                            cycle_inventory as ci
                            INNER JOIN product as p on (p.product_id = ci.product_id)
                            INNER JOIN `user` as u on (u.user_id = ci.user_id)
                            INNER JOIN warehouse as w on (w.warehouse_id = ci.warehouse_id)
                            WHERE 1=1"

        ' Same five-character rule and parameter naming as the product search.
        If Len(CIBatchTxt_b) >= 5 Then
            Dim string_batch_find = _AddInParameters(cmd_ci, "batch", CIBatchTxt_b.Split(","c))
            cmd_ci.CommandText += " AND (ci.batch IN (" & string_batch_find & "))"
        End If

        If Len(location_name) > 0 And location_name <> "0" Then
            If location_name <> "--Todos--'" And location_name <> "--Todos--" Then
                Dim string_location_find = _AddInParameters(cmd_ci, "location", location_names.ToArray())
                cmd_ci.CommandText += " AND (ci.location_name in (" & string_location_find & "))"
            End If
        End If

        If chb_FilterByDate.Checked = True Then
            'VALIDAR QUE NO SEA LA FECHA INVERTIDA
            If date1_b_p > date2_t_p Then
                DateTimePicker1.Value = Today
                DateTimePicker2.Value = Today
                MsgBox("La fecha final debe ser posterior a la inicial.")
                Exit Sub
            End If
        Else
            date1_b_p = "0"
            date2_t_p = "0"
        End If

        ' Same date handling as the product search: LIKE for a single day, and a half-open range
        ' up to the day after the end date otherwise.
        If date1_b_p <> "0" And date2_t_p <> "0" Then
            If (date1_b_p = date2_t_p) Then
                cmd_ci.CommandText += " AND (ci.date_created like '%" & date1_b_p & "%')"
            Else
                cmd_ci.CommandText += " AND (ci.date_created >= '" & date1_b_p & "' AND ci.date_created < DATE_ADD('" & date2_t_p & "', INTERVAL 1 DAY))"
            End If
        Else
            ' With no date filter, the last two months are searched.
            cmd_ci.CommandText += " AND (ci.date_created >= (DATE_SUB(CURDATE(), INTERVAL 2 MONTH)))"
        End If
        If warehouse_id_b <> 0 Then
            cmd_ci.CommandText += " AND (w.warehouse_id = " + warehouse_id_b + ")"
        End If

        ' Grouping by batch and location sums quantity per pair. User and warehouse columns are
        ' not aggregated, so the same server setting about ungrouped columns applies here.
        cmd_ci.CommandText += " GROUP BY ci.batch,ci.location_name"

        cmd_ci.CommandText += " ORDER BY ci.date_created DESC"
        'EJECUTAR
        ds_ci = ModelMain._GetDataSet(cmd_ci, "ds_orderlist")

        number = ds_ci.Tables(0).Rows.Count
        If number <= 0 Then
            GroupBox2.Text = "Resultados: 0"
            MsgBox("Sin resultados en la busqueda", vbCritical + vbOKOnly, "Sin resultados")
            Exit Sub
        Else
            GroupBox2.Text = "Resultado: " + CType(number, String) + " registros"

            DataGridView1.AutoGenerateColumns = False
            ' Seven text columns follow the SELECT order at indexes 1 to 7 once the check column
            ' takes index 0.
            DataGridView1.ColumnCount = 7

            Dim colChk As New DataGridViewCheckBoxColumn()
            colChk.HeaderText = ""
            colChk.Width = 25
            colChk.Name = "chk"
            DataGridView1.Columns.Insert(0, colChk)

            DataGridView1.Columns(1).Name = "batch"
            DataGridView1.Columns(1).HeaderText = "#Batch"
            DataGridView1.Columns(1).DataPropertyName = "batch"
            DataGridView1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(1).ReadOnly = True
            DataGridView1.Columns(1).Visible = True

            DataGridView1.Columns(2).Name = "warehouse_name"
            DataGridView1.Columns(2).HeaderText = "Almacen"
            DataGridView1.Columns(2).DataPropertyName = "warehouse_name"
            DataGridView1.Columns(2).ReadOnly = True
            DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells

            DataGridView1.Columns(3).Name = "location_name"
            DataGridView1.Columns(3).HeaderText = "Ubicacion"
            DataGridView1.Columns(3).DataPropertyName = "location_name"
            DataGridView1.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(3).ReadOnly = True

            ' Summed pieces for the batch and location pair.
            DataGridView1.Columns(4).Name = "sum_qty"
            DataGridView1.Columns(4).HeaderText = "TotalPiezas"
            DataGridView1.Columns(4).DataPropertyName = "sum_qty"
            DataGridView1.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(4).ReadOnly = True

            DataGridView1.Columns(5).Name = "user_name"
            DataGridView1.Columns(5).HeaderText = "Usuario"
            DataGridView1.Columns(5).DataPropertyName = "user_name"
            DataGridView1.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(5).ReadOnly = True

            ' Bound to the MAX(date_created) alias, so this shows the latest capture in the group.
            DataGridView1.Columns(6).Name = "date_created"
            DataGridView1.Columns(6).HeaderText = "FechaCaptura"
            DataGridView1.Columns(6).DataPropertyName = "date_created"
            DataGridView1.Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(6).ReadOnly = True

            ' Hidden, but needed by the double-click handler, which reads it by name.
            DataGridView1.Columns(7).Name = "warehouse_id"
            DataGridView1.Columns(7).HeaderText = "warehouse_id"
            DataGridView1.Columns(7).DataPropertyName = "warehouse_id"
            DataGridView1.Columns(7).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(7).ReadOnly = True
            DataGridView1.Columns(7).Visible = False
            DataGridView1.DataSource = ds_ci.Tables(0)
        End If

    End Sub
    'SELECCIONH DE BUSQUEDA
    Private Sub ChkSearchByProduct_CheckedChanged(sender As Object, e As EventArgs) Handles ChkSearchByProduct.CheckedChanged
        ' Shows the supplier list and product box only in product mode. It empties the product
        ' text on every switch so earlier text cannot filter a later product search.
        If ChkSearchByProduct.Checked = False Then
            Label2.Visible = False
            SupplierIdLB.Visible = False
            SupplierIdLB.Enabled = False
            SearchByProductTxt.Text = ""
            SearchByProductTxt.Visible = False
        Else
            Label2.Visible = True
            SupplierIdLB.Visible = True
            SupplierIdLB.Enabled = True
            SearchByProductTxt.Text = ""
            SearchByProductTxt.Visible = True
        End If
    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' Column 0 is the check box, so only a double-click on the batch column opens the detail.
        ' The warehouse_id cell read below is created by both search modes.
        If e.ColumnIndex.Equals(1) Then
            ' Values come from the current row by column name, so they work with either grid
            ' layout. The default form instance is reused: each double-click overwrites its batch
            ' and warehouse fields before Show.
            Dim cycle_inventory_batch = CType(DataGridView1.CurrentRow.Cells("batch").Value, String)
            Dim warehouse_id_b = CType(DataGridView1.CurrentRow.Cells("warehouse_id").Value, String)
            WarehouseCycleInventoryDetail.BatchCycleInventoryTxt.Text = cycle_inventory_batch
            WarehouseCycleInventoryDetail.WarehouseIdLbl.Text = warehouse_id_b
            WarehouseCycleInventoryDetail.MdiParent = MdiParent
            WarehouseCycleInventoryDetail.Show()
        End If
    End Sub

    ''' <summary>
    ''' Only the "ExportarDetalle" action does anything, and only in batch mode; product mode shows
    ''' a notice instead.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim action As String
        Dim batch As String
        Dim warehouse_id_csv As String
        action = ActionCB.SelectedItem
        If action = "ExportarDetalle" Then
            ' The warehouse comes from the combo at click time, not from the grid rows, so
            ' changing the combo after a search changes which stock location the export uses.
            warehouse_id_csv = WarehouseIDCB.SelectedValue.ToString
            If ChkSearchByProduct.Checked = True Then
                MsgBox("Soon!!", vbInformation + vbOKOnly)
            Else
                batch = ""
                ' Cells never ticked hold Nothing, which CBool reads as False. Ticked batches B1
                ' and B3 give "B1,B3," and the trailing comma is removed below.
                For i = 0 To DataGridView1.Rows.Count - 1
                    If CBool(DataGridView1.Rows(i).Cells("chk").Value) Then
                        batch = batch & DataGridView1.Rows(i).Cells("batch").Value & ","
                    End If
                Next
                If batch.Length = 0 Then
                    MsgBox("No hay registros seleccionados para exportar.", vbInformation + vbOKOnly)
                    Exit Sub
                End If
                batch = batch.Substring(0, batch.Length - 1)
                ' The comma list is split again into parameters inside the export.
                _CycleInventoryListDetailCSV(batch, warehouse_id_csv)
            End If
        Else

        End If
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' LinkLabel1 ticks every row's check cell and LinkLabel2 clears them; both work by the
        ' column name "chk".
        For i = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(i).Cells("chk").Value = True
        Next
    End Sub
    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        For i = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(i).Cells("chk").Value = False
        Next
    End Sub
    ''' <summary>
    ''' Exports every cycle_inventory row of the given batches, one row per count and not summed,
    ''' together with stock at a chosen location and recently pending order quantity, to a
    ''' time-stamped .xls file. Both parameters are untyped and are converted as they are used.
    ''' </summary>
    Public Sub _CycleInventoryListDetailCSV(batch_list, warehouse_id)
        Try
            Dim cmd As New MySqlCommand
            ' Each batch in the comma list becomes its own parameter, @batch0, @batch1 and so on.
            Dim batch_list_b As String = _AddInParameters(cmd, "batch", CStr(batch_list).Split(","c))
            Dim location_id As String
            ' The warehouse id, compared through VB conversion, picks the location whose stock
            ' fills in_stock. Ids 34, 11 and 51 each have their own location, and any other value,
            ' including "0", uses 389.
            If warehouse_id = 34 Then
                location_id = 398
            ElseIf warehouse_id = 11 Then
                location_id = 4
            ElseIf warehouse_id = 51 Then
                location_id = 430
            Else
                location_id = 389
            End If

            ' Only the batch list filters rows. Subquery c sums product_location quantities at the
            ' chosen location per product. Subquery sumpending sums sale_order_detail quantities
            ' with status 1 on orders of type 6 or 7 added in the last 15 days. Both are LEFT
            ' JOINs, so products with no stock or no pending orders still appear with NULL in
            ' those columns.
            cmd.CommandText = "SELECT
	                                ci.batch,
	                                w.warehouse_name,
	                                ci.location_name,
	                                ci.product_id,
	                                p.seller_sku,
	                                p.product_name,
	                                ci.quantity,
	                                c.in_stock,
                                    sumpending.quantity_pending,
	                                p.codebar,
	                                u.user_name,
	                                ci.date_created,
                                    ci.pallet_number
                                FROM
	                                cycle_inventory AS ci
	                                INNER JOIN product AS p ON ( p.product_id = ci.product_id )
	                                INNER JOIN `user` AS u ON ( u.user_id = ci.user_id )
	                                INNER JOIN warehouse AS w ON ( w.warehouse_id = ci.warehouse_id ) 
	                                LEFT JOIN ( 
                                    SELECT 
                                        product_id, 
                                        sum( pl.quantity ) AS 'in_stock' 
                                    FROM product_location AS pl 
                                    WHERE pl.location_id = " & location_id & " 
                                    GROUP BY pl.product_id ) AS c ON (c.product_id = p.product_id)
                                    /*	SUMA DE PIEZAS DE PEDIDOS PENDIENTES DE MERCH */
	                                LEFT JOIN
		                            (
		                            SELECT
				                            sod.product_id,
				                            IFNULL(sum( `sod`.`quantity` ),0)  as 'quantity_pending'
			                            FROM
				                            `sale_order_detail` `sod` 
			                            INNER JOIN sale_order_header as soh on (soh.sale_order_id = sod.sale_order_id)
			                            WHERE
				                            `sod`.`sale_order_status_id` = '1' 
				                            and soh.sale_order_type_id in (6,7)
				                            AND (`sod`.`date_add` >= ( curdate() - INTERVAL 15 DAY ))
			                            GROUP BY sod.product_id
		                            ) as sumpending on (sumpending.product_id = p.product_id )
                                WHERE
	                                1 =1
	                                ANd ci.batch in (" & batch_list_b + ") ORDER BY 1;"

            ' The rows come back as a single table, which is handed directly to the Excel writer.
            Dim ds As DataTable = ModelMain._GetDataTable(cmd)
            Dim D = DateTime.Now
            ' Fixed export folder, created on first use if it does not exist.
            Dim strExportPath As String = "C:\MerchantExport"
            Dim strReportName As String = "ci_detail"

            If Not Directory.Exists(strExportPath) Then
                Directory.CreateDirectory(strExportPath)
            End If
            'EXPORTAR
            Dim exportar As New MerchantBLLWinForm.Exporta_dt_to_excel
            ' The name carries the date and time to the second, so 14 March 2024 at 10:05:09 gives
            ' "ci_detail_20240314100509.xls".
            If exportar.GeneraExcel(ds, Path.Combine(strExportPath, strReportName & "_" & D.ToString("yyyyMMddHHmmss") & ".xls")) = False Then
                ' A False result from GeneraExcel is reported without an exception; only thrown
                ' errors reach the Catch below.
                MsgBox(" Error al generar el archivo, consulta a tu area de IT")
                Exit Sub
            Else
                MsgBox("Se exporto correctamente")
                ' After a successful write, the export folder is started with Process.Start.
                Process.Start("C:\MerchantExport")
            End If
        Catch ex As Exception
            ' Any exception from the query, the folder or the file write ends the export with this
            ' message, and nothing is rethrown.
            MsgBox("Error al crear el archivo de Excel " & ex.Message)
        End Try
    End Sub

End Class
