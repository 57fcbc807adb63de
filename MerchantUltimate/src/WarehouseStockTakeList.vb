' Lists stocktake headers from a MySQL database in a grid, filtered by warehouse and creation
' date, and lets the user change the status of checked rows or open an open stocktake for
' counting. The load handler fills the warehouse combo box according to the warehouse_id stored in
' ds_userinfo and sets a default date range. _Search rebuilds the SQL text and the grid columns
' each time it runs, and each status action in Button2_Click calls it again so the grid shows the
' new state. The double-click handler depends on the hidden id columns that _Search creates, so
' column names in both places must stay in step.
Imports System.ComponentModel
Imports MySqlConnector
Public Class WarehouseStockTakeList

    Private Sub WarehouseStockTakeList_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim cmd As MySqlCommand = New MySqlCommand
        If ds_userinfo.Tables(0).Rows(0)("warehouse_id") = 0 Then
            cmd.CommandText = "SELECT 0 AS 'warehouse_id', '--Todos--' AS 'reference'
                                UNION
                                SELECT 0 AS 'warehouse_id', '--Todos--' AS 'reference' UNION select warehouse_id, reference from warehouse where warehouse_type_id = 1 and active = 1 ORDER BY 2;"
        Else
            cmd.CommandText = "SELECT warehouse_id, reference FROM warehouse WHERE warehouse_id = @warehouse_id;"
            cmd.Parameters.AddWithValue("@warehouse_id", ds_userinfo.Tables(0).Rows(0)("warehouse_id"))
        End If

        ' SelectedIndex 0 makes the first returned row the initial filter, so _Search can run at
        ' once without the user picking a warehouse.
        Dim ds As DataSet = _GetDataSet(cmd, "ds_warehouse_list")
        With WarehouseIDCb
            .DataSource = ds.Tables(0)
            .DisplayMember = "reference"
            .ValueMember = "warehouse_id"
            .SelectedIndex = 0
        End With

        ' The default range runs from today to tomorrow, which matches records created today when
        ' the date filter is on, because the end bound in _Search is exclusive.
        DateTimePicker1.Value = DateTime.Now.AddDays(0)
        DateTimePicker2.Value = DateTime.Now.AddDays(1)
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        _Search()
    End Sub

    Private Sub _Search()
        ' Both dates are reduced to yyyy-MM-dd text, which drops the time of day and lets the
        ' plain string comparison below order them correctly, since that format sorts lexically in
        ' date order.
        Dim start_date_value As DateTime = Convert.ToDateTime(DateTimePicker1.Text)
        Dim ini_date_value As String = $"{start_date_value:yyyy-MM-dd}"
        Dim end_date_value As DateTime = Convert.ToDateTime(DateTimePicker2.Text)
        Dim end_date As String = $"{end_date_value:yyyy-MM-dd}"

        Dim warehouse_id As Integer = WarehouseIDCb.SelectedValue
        Dim _cmd As MySqlCommand = New MySqlCommand()
        ' Columns and data source are both cleared before the query runs, so a search with no
        ' results leaves an empty grid and a search with results does not stack new columns on top
        ' of the previous ones.
        DataGridView1.Columns.Clear()

        DataGridView1.DataSource = Nothing

        ' The base query only returns stocktakes with status 1, 2 or 4, so rows set to status 3 by
        ' the Cancelar action drop out of the list on the next refresh. count_location is the
        ' number of distinct location names in the stocktake's detail rows.
        _cmd.CommandText = "SELECT
	                            sth.stocktake_id,
	                            sth.`name`,
	                            sth.warehouse_id,
	                            w.warehouse_name,
	                            sth.stocktake_status_id,
	                            stt.`name` as 'status_name',
	                            sth.count,
	                            sth.user_id,
	                            u.user_name,
	                            sth.date_created,
                                sth.stocktake_type_id,
                                stt2.`name` as 'type_name',
                                ( SELECT COUNT( DISTINCT sd.location_name ) FROM stocktake_detail AS sd WHERE sd.stocktake_id = sth.stocktake_id ) AS 'count_location',
                                sth.rel_id
                            FROM
	                            stocktake_header sth
                                INNER JOIN warehouse as w on (w.warehouse_id = sth.warehouse_id)
                                INNER JOIN `user` as u on (u.user_id = sth.user_id)
                                INNER JOIN stocktake_status as stt on (stt.stocktake_status_id = sth.stocktake_status_id)
                                INNER JOIN stocktake_type as stt2 on (stt2.stocktake_type_id = sth.stocktake_type_id )
                            WHERE 1=1 AND (sth.stocktake_status_id IN (1,2,4)) "


        ' When the range is reversed, both pickers are reset to today and the search stops without
        ' touching the grid, so the results already cleared above stay empty.
        If chb_FilterByDate.Checked Then
            If ini_date_value > end_date Then
                DateTimePicker1.Value = Today
                DateTimePicker2.Value = Today
                MsgBox("La fecha final debe ser posterior a la inicial.")
                Return
            End If
        Else
            ' "0" marks both dates as unset, which sends the query to the two-month fallback below
            ' instead of a user range.
            ini_date_value = "0"
            end_date = "0"
        End If

        If ini_date_value <> "0" And end_date <> "0" Then
            ' With equal dates the LIKE matches any date_created whose text contains that day,
            ' i.e. every time on that day; otherwise the range includes the start day and excludes
            ' the end day, so start today and end tomorrow returns only today's records.
            If ini_date_value = end_date Then
                _cmd.CommandText &= " AND (sth.date_created like '%" & ini_date_value & "%')"
            Else
                _cmd.CommandText &= " AND (sth.date_created >= '" & ini_date_value & "' AND sth.date_created < '" & end_date & "')"
            End If
        Else
            ' Without a date filter the list is still limited to stocktakes created in the last
            ' two months counting back from the current date.
            _cmd.CommandText &= " AND (sth.date_created >= (DATE_SUB(CURDATE(), INTERVAL 2 MONTH)))"


        End If
        If warehouse_id <> 0 Then
            _cmd.CommandText &= " AND (sth.warehouse_id = " & warehouse_id & ")"
        End If

        ' Newest stocktakes come first.
        _cmd.CommandText &= " ORDER BY sth.date_created DESC"

        Dim ds As DataSet = _GetDataSet(_cmd, "ds_orderlist")
        Dim ds_rows_count As Integer = ds.Tables(0).Rows.Count

        ' The group box caption doubles as the result count, and a message box is shown when
        ' nothing matches.
        If ds_rows_count <= 0 Then
            GroupBox2.Text = "Resultados: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
        Else
            GroupBox2.Text = "Resultado: " & ds_rows_count & " registros"
            ' AutoGenerateColumns is off, so only the columns set up below are shown, each bound
            ' to a result field through DataPropertyName.
            DataGridView1.AutoGenerateColumns = False
            ' Thirteen text columns are created at indexes 0 to 12; inserting the checkbox at
            ' index 0 shifts them to 1 to 13, which is why the setup below addresses indexes 1 to
            ' 13.
            DataGridView1.ColumnCount = 13

            ' The checkbox column is unbound and exists only so Button2_Click can tell which rows
            ' the user has marked.
            Dim chk As DataGridViewCheckBoxColumn = New DataGridViewCheckBoxColumn()
            chk.HeaderText = ""
            chk.Width = 25
            chk.Name = "chk"

            DataGridView1.Columns.Insert(0, chk)

            ' Column 1 is the only column that CellDoubleClick reacts to.
            DataGridView1.Columns(1).Name = "stocktake_id"
            DataGridView1.Columns(1).HeaderText = "#ID"
            DataGridView1.Columns(1).DataPropertyName = "stocktake_id"
            DataGridView1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(1).ReadOnly = True
            DataGridView1.Columns(1).Visible = True

            DataGridView1.Columns(2).Name = "warehouse_name"
            DataGridView1.Columns(2).HeaderText = "Almacen"
            DataGridView1.Columns(2).DataPropertyName = "warehouse_name"
            DataGridView1.Columns(2).ReadOnly = True
            DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells

            DataGridView1.Columns(3).Name = "name"
            DataGridView1.Columns(3).HeaderText = "Name"
            DataGridView1.Columns(3).DataPropertyName = "name"
            DataGridView1.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(3).ReadOnly = True


            DataGridView1.Columns(4).Name = "status_name"
            DataGridView1.Columns(4).HeaderText = "Estatus"
            DataGridView1.Columns(4).DataPropertyName = "status_name"
            DataGridView1.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(4).ReadOnly = True

            DataGridView1.Columns(5).Name = "count"
            DataGridView1.Columns(5).HeaderText = "Conteo"
            DataGridView1.Columns(5).DataPropertyName = "count"
            DataGridView1.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(5).ReadOnly = True

            DataGridView1.Columns(6).Name = "count_location"
            DataGridView1.Columns(6).HeaderText = "Ubic"
            DataGridView1.Columns(6).DataPropertyName = "count_location"
            DataGridView1.Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(6).ReadOnly = True

            DataGridView1.Columns(7).Name = "user_name"
            DataGridView1.Columns(7).HeaderText = "Usuario"
            DataGridView1.Columns(7).DataPropertyName = "user_name"
            DataGridView1.Columns(7).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(7).ReadOnly = True

            DataGridView1.Columns(8).Name = "date_created"
            DataGridView1.Columns(8).HeaderText = "FechaCaptura"
            DataGridView1.Columns(8).DataPropertyName = "date_created"
            DataGridView1.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(8).ReadOnly = True

            DataGridView1.Columns(9).Name = "type_name"
            DataGridView1.Columns(9).HeaderText = "Tipo"
            DataGridView1.Columns(9).DataPropertyName = "type_name"
            DataGridView1.Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(9).ReadOnly = True

            ' Columns 10 to 13 are hidden but must exist, because CellDoubleClick reads
            ' warehouse_id, stocktake_type_id, stocktake_status_id and rel_id from them by name.
            DataGridView1.Columns(10).Name = "warehouse_id"
            DataGridView1.Columns(10).HeaderText = "warehouse_id"
            DataGridView1.Columns(10).DataPropertyName = "warehouse_id"
            DataGridView1.Columns(10).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(10).ReadOnly = True
            DataGridView1.Columns(10).Visible = False

            DataGridView1.Columns(11).Name = "stocktake_type_id"
            DataGridView1.Columns(11).HeaderText = "stocktake_type_id"
            DataGridView1.Columns(11).DataPropertyName = "stocktake_type_id"
            DataGridView1.Columns(11).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(11).ReadOnly = True
            DataGridView1.Columns(11).Visible = False

            DataGridView1.Columns(12).Name = "stocktake_status_id"
            DataGridView1.Columns(12).HeaderText = "stocktake_status_id"
            DataGridView1.Columns(12).DataPropertyName = "stocktake_status_id"
            DataGridView1.Columns(12).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(12).ReadOnly = True
            DataGridView1.Columns(12).Visible = False

            DataGridView1.Columns(13).Name = "rel_id"
            DataGridView1.Columns(13).HeaderText = "rel_id"
            DataGridView1.Columns(13).DataPropertyName = "rel_id"
            DataGridView1.Columns(13).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(13).ReadOnly = True
            DataGridView1.Columns(13).Visible = False

            ' The data source is bound only after the columns are configured, so the rows fill the
            ' named columns.
            DataGridView1.DataSource = ds.Tables(0)

        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' The text of the item chosen in ActionCB selects the action: Abrir sets status 1, Cerrar
        ' status 2, Cancelar status 3, and Nuevo opens the creation form.
        Dim _strSelectedItemName As String = ActionCB.SelectedItem
        Dim _IntSelectedItem As Integer

        If _strSelectedItemName = "Abrir" Then

            Dim _Cmd As MySqlCommand = New MySqlCommand
            ' Every grid row is checked; an unchecked box holds Nothing or False and CBool turns
            ' both into False, so only marked rows are updated. The single command object is
            ' reused, with its text replaced before each execution.
            For i = 0 To DataGridView1.Rows.Count - 1
                If CBool(DataGridView1.Rows(i).Cells("chk").Value) = True Then
                    _IntSelectedItem = CInt(DataGridView1.Rows(i).Cells("stocktake_id").Value)

                    _Cmd.CommandText = "UPDATE stocktake_header SET stocktake_status_id = 1 WHERE stocktake_id = '" & _IntSelectedItem & "';"
                    _InsertUpdateData(_Cmd)

                End If
            Next
            ' Refreshing reapplies the status filter, so the grid shows the new statuses and the
            ' checkboxes are cleared.
            _Search()

        ElseIf _strSelectedItemName = "Cerrar" Then

            Dim _Cmd As MySqlCommand = New MySqlCommand
            For i = 0 To DataGridView1.Rows.Count - 1
                If CBool(DataGridView1.Rows(i).Cells("chk").Value) = True Then
                    _IntSelectedItem = CInt(DataGridView1.Rows(i).Cells("stocktake_id").Value)

                    _Cmd.CommandText = "UPDATE stocktake_header SET stocktake_status_id = 2 WHERE stocktake_id = '" & _IntSelectedItem & "';"
                    _InsertUpdateData(_Cmd)

                End If
            Next
            _Search()

        ElseIf _strSelectedItemName = "Cancelar" Then

            Dim _Cmd As MySqlCommand = New MySqlCommand
            For i = 0 To DataGridView1.Rows.Count - 1
                If CBool(DataGridView1.Rows(i).Cells("chk").Value) = True Then
                    _IntSelectedItem = CInt(DataGridView1.Rows(i).Cells("stocktake_id").Value)

                    _Cmd.CommandText = "UPDATE stocktake_header SET stocktake_status_id = 3 WHERE stocktake_id = '" & _IntSelectedItem & "';"
                    _InsertUpdateData(_Cmd)

                End If
            Next
            _Search()

        ElseIf _strSelectedItemName = "Nuevo" Then
            ' No refresh follows, so a stocktake created in that form appears only after the next
            ' search.
            WarehouseStockTakeNew.Show()

        End If
    End Sub


    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' Only a double-click on the #ID column acts; clicks on other columns, including the
        ' header row, do nothing.
        If e.ColumnIndex = 1 Then

            Dim _counting As Integer
            Dim n_rel_id As Integer
            Dim _status As Integer
            ' All values are read from the current row, including the hidden columns, and
            ' converted with CInt and CStr before being copied into the target form's labels and
            ' text boxes.
            Dim _Warehouse_id As Integer = CInt(DataGridView1.CurrentRow.Cells("warehouse_id").Value)
            Dim _ID As Integer = CInt(DataGridView1.CurrentRow.Cells("stocktake_id").Value)
            Dim t_type As Integer = CInt(DataGridView1.CurrentRow.Cells("stocktake_type_id").Value)
            Dim _name As String = CStr(DataGridView1.CurrentRow.Cells("name").Value)
            _counting = CInt(DataGridView1.CurrentRow.Cells("count").Value)
            _status = CInt(DataGridView1.CurrentRow.Cells("stocktake_status_id").Value)
            n_rel_id = CInt(DataGridView1.CurrentRow.Cells("rel_id").Value)

            ' Only status 1 stocktakes can be opened for counting; any other status shows a
            ' warning instead.
            If _status = 1 Then
                ' Types 1 and 3 open the location-based form and type 2 opens the SKU form, which
                ' also receives rel_id; any other type does nothing.
                If t_type = 1 Or t_type = 3 Then
                    WarehouseStockTake.WarehouseIDLbl.Text = _Warehouse_id
                    WarehouseStockTake.StockTakeIdLbl.Text = _ID
                    WarehouseStockTake.StockTackeNameTxt.Text = _name
                    WarehouseStockTake.NoCountTxt.Text = _counting
                    WarehouseStockTake.StockTakeTypeIDLbl.Text = t_type
                    WarehouseStockTake.Show()
                ElseIf t_type = 2 Then
                    WarehouseStockTakeBySku.WarehouseIDLbl.Text = _Warehouse_id
                    WarehouseStockTakeBySku.StockTakeIdLbl.Text = _ID
                    WarehouseStockTakeBySku.StockTackeNameTxt.Text = _name
                    WarehouseStockTakeBySku.NoCountTxt.Text = _counting
                    WarehouseStockTakeBySku.StockTakeTypeIDLbl.Text = t_type
                    WarehouseStockTakeBySku.ReliDLbl.Text = n_rel_id
                    WarehouseStockTakeBySku.Show()
                End If
            Else
                MsgBox("Whoooaaa!!! a donde crees que vas mijo! este conteo ya esta cerrado YOU CANT TOUCH THIS", MsgBoxStyle.Critical, "Aviso")
            End If
        End If
    End Sub

End Class
