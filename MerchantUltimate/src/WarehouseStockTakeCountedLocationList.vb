' Lists a warehouse's stock-take locations so the user can see which ones have counted detail rows
' in a chosen stock-take. Load fills the stock-take combo box with headers whose status id is 1, 2
' or 4 and whose count is 1, then sets FlagLbl to 1. After that, each selection looks up the
' stock-take's warehouse id into WarehouseIDLbl. Button1 runs _SearchAll, which picks its query by
' that label, rebuilds the grid columns, binds the result and calls _getCounters to fill the
' counted, uncounted and progress boxes. Double-clicking a row hands its stock-take, count number
' and location to WarehouseStockTakeDetailByLocation, and the two link labels tick or clear every
' row's check box.
Imports MySqlConnector
Imports MerchantBLLWinForm

Public Class WarehouseStockTakeCountedLocationList
    Private Sub WarehouseStockTakeCountedLocationList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.MdiParent = MDIParent1
        Dim _dt As DataSet
        Dim _cmd As New MySqlCommand

        If ModelUser.ds_userinfo.Tables(0).Rows(0).Item("warehouse_id") = 0 Then
            ' Each label is the header name followed by its count in parentheses, so a header
            ' named A with count 1 shows as "A (1)". Because the filter keeps only count = 1,
            ' every real entry ends in "(1)".
            _cmd.CommandText = "SELECT
									'0' AS 'stocktake_id',
									'---' AS 'stocktake_name' UNION
								SELECT
									stocktake_id,
									CONCAT(`name`, ' (',`count`, ')' ) AS 'stocktake_name' 
								FROM
									stocktake_header
								WHERE stocktake_status_id IN ( 1, 2,4 ) and count = 1 ;"
        Else
            ' The same list, of the user's own warehouse only.
            _cmd.CommandText = "SELECT
									'0' AS 'stocktake_id',
									'---' AS 'stocktake_name' UNION
								SELECT
									stocktake_id,
									CONCAT(`name`, ' (',`count`, ')' ) AS 'stocktake_name'
								FROM
									stocktake_header
								WHERE stocktake_status_id IN ( 1, 2,4 ) and count = 1 and warehouse_id = @warehouse_id;"
            _cmd.Parameters.AddWithValue("@warehouse_id", ModelUser.ds_userinfo.Tables(0).Rows(0).Item("warehouse_id"))
        End If

        _dt = ModelMain._GetDataSet(_cmd, "ds_warehouse_list")

        With StockTakeIDCB
            .DataSource = _dt.Tables(0)
            .DisplayMember = "stocktake_name"
            .ValueMember = "stocktake_id"
            ' SelectedIndex 0 selects whichever row the UNION returned first.
            .SelectedIndex = 0
        End With
        ' FlagLbl is set only after the binding above. The SelectedValueChanged events raised
        ' while the combo box fills therefore do not find a 1 placed by this method, and only
        ' later selections run the warehouse lookup.
        FlagLbl.Text = 1

    End Sub

    ''' <summary>
    ''' Fills WarehouseIDLbl, which _SearchAll compares with 34 to choose its query, so a selection
    ''' must happen before Button1 is pressed. It runs only once Load has set FlagLbl to 1.
    ''' </summary>
    Private Sub StockTakeIDCB_SelectedValueChanged(sender As Object, e As EventArgs) Handles StockTakeIDCB.SelectedValueChanged

        If FlagLbl.Text = 1 Then
            Dim _cmd As New MySqlCommand
            Dim _stocktake_id As Integer
            _stocktake_id = StockTakeIDCB.SelectedValue
            _cmd.CommandText = "SELECT sh.warehouse_id FROM stocktake_header as sh WHERE sh.stocktake_id = @stocktake_id"
            _cmd.Parameters.AddWithValue("@stocktake_id", _stocktake_id)
            Dim _warehouse_id As Integer
            _warehouse_id = ModelMain._execScalar(_cmd)
            WarehouseIDLbl.Text = _warehouse_id
        End If

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

    End Sub
    ''' <summary>
    ''' Works on the chk column that the search methods insert at index 0, setting it for every grid
    ''' row.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        For _row As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(_row).Cells("chk").Value = True
        Next
    End Sub

    ''' <summary>
    ''' Same loop as LinkLabel1, clearing the chk column on every row.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        For _row As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(_row).Cells("chk").Value = False
        Next
    End Sub

    ''' <summary>
    ''' Cells are read from CurrentRow by column Name. The names given in the search methods
    ''' (stocktake_id, name, NoConteo, location_name) must stay in step with this handler.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        Dim _location_name As String
        Dim _stocktake_name As String
        Dim _NoConteo As Integer
        Dim _stocktake_id As Integer

        ' For a location with no matching detail group, _SearchAll's IF returns the string '0'
        ' instead of NULL, so this conversion to Integer still succeeds.
        _stocktake_id = DataGridView1.CurrentRow.Cells("stocktake_id").Value

        ' An id of 0 means the row's location has no count in the selected stock-take.
        If _stocktake_id = "0" Then
            MsgBox("Mijo, esta ubicacion no tiene conteo, no hay nada que mostrar")
        Else
            _stocktake_name = DataGridView1.CurrentRow.Cells("name").Value
            _NoConteo = DataGridView1.CurrentRow.Cells("NoConteo").Value
            _location_name = DataGridView1.CurrentRow.Cells("location_name").Value
            ' The values go into text boxes on the default instance of
            ' WarehouseStockTakeDetailByLocation before Show. Double-clicking again while that
            ' window is open refills the same window.
            WarehouseStockTakeDetailByLocation.StocktakeIDLbl.Text = _stocktake_id
            WarehouseStockTakeDetailByLocation.StockTakeNameTxt.Text = _stocktake_name
            WarehouseStockTakeDetailByLocation.NoConteoTxt.Text = _NoConteo
            WarehouseStockTakeDetailByLocation.LocationNameTxt.Text = _location_name
            WarehouseStockTakeDetailByLocation.Show()
        End If

    End Sub

    ''' <summary>
    ''' Button1 runs only the all-locations search; _SearchWith is not called from here.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        _SearchAll()
    End Sub

    ''' <summary>
    ''' Lists only the locations that have detail rows in the selected stock-take, one row per
    ''' location_name, with summed quantity and latest date_created, ordered by count. Unlike
    ''' _SearchAll, it does not set TotalLocationsTxt or call _getCounters.
    ''' </summary>
    Private Sub _SearchWith()

        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing

        Dim _dt As DataSet
        Dim _cmd As New MySqlCommand

        Dim _stocktake_id As Integer

        _stocktake_id = StockTakeIDCB.SelectedValue

        _cmd.CommandText = "SELECT
							sd.stocktake_id,
							warehouse_name,
							sh.count as 'NoConteo',
							sd.location_name,
							SUM(sd.quantity) as 'TotalPiezas',
							u.user_name,
							MAX(sd.date_created) as 'date_created',
							sh.`name`
						FROM
							stocktake_detail AS sd
							INNER JOIN stocktake_header AS sh ON sd.stocktake_id = sh.stocktake_id
							INNER JOIN warehouse as w on w.warehouse_id = sh.warehouse_id
							INNER JOIN `user` as u on u.user_id	 = sd.user_id

						WHERE  sd.stocktake_id = @stocktake_id
						GROUP BY sd.location_name
						ORDER BY sh.count;"
        _cmd.Parameters.AddWithValue("@stocktake_id", _stocktake_id)


        _dt = ModelMain._GetDataSet(_cmd, "ds_orderlist")

        Dim _rows_retruned As Integer = _dt.Tables(0).Rows.Count

        If _rows_retruned <= 0 Then
            GroupBox2.Text = "Resultados: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
        Else

            DataGridView1.Columns.Clear()
            DataGridView1.DataSource = Nothing

            GroupBox2.Text = "Resultado: " + _rows_retruned.ToString + " registros"


            ' ColumnCount 8 creates text columns at indexes 0 to 7. Inserting the check box column
            ' at 0 shifts them to 1 to 8, which is why the setup below addresses Columns(1)
            ' through Columns(8).
            DataGridView1.AutoGenerateColumns = False
            DataGridView1.ColumnCount = 8

            Dim CheckboxColumn As New DataGridViewCheckBoxColumn()
            CheckboxColumn.HeaderText = ""
            CheckboxColumn.Width = 25
            CheckboxColumn.Name = "chk"
            DataGridView1.Columns.Insert(0, CheckboxColumn)


            DataGridView1.Columns(1).Name = "stocktake_id"
            DataGridView1.Columns(1).HeaderText = "#IDConteo"
            DataGridView1.Columns(1).DataPropertyName = "stocktake_id"
            DataGridView1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(1).ReadOnly = True
            DataGridView1.Columns(1).Visible = True

            DataGridView1.Columns(2).Name = "warehouse_name"
            DataGridView1.Columns(2).HeaderText = "Almacen"
            DataGridView1.Columns(2).DataPropertyName = "warehouse_name"
            DataGridView1.Columns(2).ReadOnly = True
            DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells


            DataGridView1.Columns(3).Name = "NoConteo"
            DataGridView1.Columns(3).HeaderText = "NoConteo"
            DataGridView1.Columns(3).DataPropertyName = "NoConteo"
            DataGridView1.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(3).ReadOnly = True

            DataGridView1.Columns(4).Name = "location_name"
            DataGridView1.Columns(4).HeaderText = "Ubicacion"
            DataGridView1.Columns(4).DataPropertyName = "location_name"
            DataGridView1.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(4).ReadOnly = True

            DataGridView1.Columns(5).Name = "TotalPiezas"
            DataGridView1.Columns(5).HeaderText = "TotalPiezas"
            DataGridView1.Columns(5).DataPropertyName = "TotalPiezas"
            DataGridView1.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(5).ReadOnly = True

            DataGridView1.Columns(6).Name = "user_name"
            DataGridView1.Columns(6).HeaderText = "Usuario"
            DataGridView1.Columns(6).DataPropertyName = "user_name"
            DataGridView1.Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(6).ReadOnly = True


            DataGridView1.Columns(7).Name = "date_created"
            DataGridView1.Columns(7).HeaderText = "FechaCaptura"
            DataGridView1.Columns(7).DataPropertyName = "date_created"
            DataGridView1.Columns(7).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(7).ReadOnly = True

            DataGridView1.Columns(8).Name = "name"
            DataGridView1.Columns(8).HeaderText = "name"
            DataGridView1.Columns(8).DataPropertyName = "name"
            DataGridView1.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(8).ReadOnly = True
            ' The name column is hidden but still bound, because the double-click handler reads
            ' it.
            DataGridView1.Columns(8).Visible = False


            ' With AutoGenerateColumns off, binding fills only the columns whose DataPropertyName
            ' matches a result column, so the check box column stays unbound.
            DataGridView1.DataSource = _dt.Tables(0)

        End If

    End Sub

    ''' <summary>
    ''' Left-joins every enabled location of the warehouse to per-location totals for the selected
    ''' stock-take. Locations without detail rows still appear, with '0' as the id and '--' in the
    ''' other columns.
    ''' </summary>
    Private Sub _SearchAll()

        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing

        Dim _dt As DataSet
        Dim _cmd As New MySqlCommand

        Dim _stocktake_id As Integer

        _stocktake_id = StockTakeIDCB.SelectedValue

        ' Warehouse 34 builds location names from zone_id, while every other warehouse uses the
        ' fixed pasillo-x-z-y form.
        If WarehouseIDLbl.Text = 34 Then
            ' For pasillo A, x 1, y 2, z 3, zone 3 gives "A", zone 4 gives "A-1-2", zone 2 gives
            ' "A-1" and any other zone gives "A-1-2-3". The ON clause repeats the same rule as
            ' nested IFs so the join key equals the displayed name. The detail row's location_name
            ' must be stored in exactly that form to match.
            _cmd.CommandText = "SELECT
								IF(x.stocktake_id IS NULL,'0',x.stocktake_id) as 'stocktake_id',
								IF(x.warehouse_name IS NULL,'--',x.warehouse_name) as 'warehouse_name',
								IF(x.NoConteo IS NULL,'--',x.NoConteo) as 'NoConteo',
								CASE 
									 WHEN a.zone_id = 3 THEN -- slot
										a.pasillo 
									 WHEN a.zone_id = 4 THEN -- jaula
										CONCAT( a.pasillo, '-', a.x, '-', a.y ) 
									 WHEN a.zone_id = 2 THEN -- BULK
										CONCAT( a.pasillo, '-', a.x ) 
									 ELSE
										CONCAT( a.pasillo, '-', a.x, '-', a.y, '-', a.z )
								END AS 'location_name' ,
								IF(x.TotalPiezas IS NULL,'--',x.TotalPiezas) as 'TotalPiezas',
								IF(x.date_created IS NULL,'--',x.date_created) as 'date_created',
								IF(x.user_name IS NULL,'--',x.user_name) as 'user_name',
								IF(x.`name` IS NULL,'--',x.`name`) as 'name'
							FROM
								warehouse_location AS a 
							LEFT JOIN (
	
								SELECT 
									SUM(sd.quantity) as 'TotalPiezas',
									sd.location_name,
									MAX(sd.date_created) as 'date_created',
									w.warehouse_name,
									u.user_name,
									sd.stocktake_id,
									sh.count as 'NoConteo',
									sh.`name`
								FROM stocktake_detail as sd 
								INNER JOIN stocktake_header AS sh ON sd.stocktake_id = sh.stocktake_id
								INNER JOIN warehouse as w on w.warehouse_id = sh.warehouse_id
								INNER JOIN `user` as u on u.user_id	 = sd.user_id
								WHERE sd.stocktake_id = @stocktake_id
								GROUP BY sd.location_name 
							) as x on x.location_name = if(a.zone_id = 3,a.pasillo,if(a.zone_id = 4, CONCAT( a.pasillo, '-', a.x, '-', a.y ), if(a.zone_id = 2,CONCAT( a.pasillo, '-', a.x ) ,CONCAT( a.pasillo, '-', a.x, '-', a.y, '-', a.z ))) )--  CONCAT( a.pasillo, '-', a.x, '-', a.z, '-', a.y )
	
							WHERE
								a.warehouse_id = 34
								AND a.`enable` = 1 "

            ' When checked, this keeps only locations the join found no detail group for, which
            ' are the uncounted ones. It relies on the leading space to follow the enable filter.
            If CheckBoxHasCount.Checked Then
                _cmd.CommandText = _cmd.CommandText + " AND (x.stocktake_id IS NULL)"
            End If

        Else

            ' The name here is pasillo-x-z-y: pasillo A, x 1, y 2, z 3 gives "A-1-3-2", which is a
            ' different order from the fallback form of the warehouse 34 branch. The warehouse
            ' comes from the stock-take header through a subquery, so WarehouseIDLbl only chooses
            ' the branch.
            _cmd.CommandText = "SELECT
								IF(x.stocktake_id IS NULL,'0',x.stocktake_id) as 'stocktake_id',
								IF(x.warehouse_name IS NULL,'--',x.warehouse_name) as 'warehouse_name',
								IF(x.NoConteo IS NULL,'--',x.NoConteo) as 'NoConteo',
								CONCAT( a.pasillo, '-', a.x, '-', a.z, '-', a.y ) AS 'location_name',
								IF(x.TotalPiezas IS NULL,'--',x.TotalPiezas) as 'TotalPiezas',
								IF(x.date_created IS NULL,'--',x.date_created) as 'date_created',
								IF(x.user_name IS NULL,'--',x.user_name) as 'user_name',
								IF(x.`name` IS NULL,'--',x.`name`) as 'name'
							FROM
								warehouse_location AS a 
							LEFT JOIN (
	
								SELECT 
									SUM(sd.quantity) as 'TotalPiezas',
									sd.location_name,
									MAX(sd.date_created) as 'date_created',
									w.warehouse_name,
									u.user_name,
									sd.stocktake_id,
									sh.count as 'NoConteo',
									sh.`name`
								FROM stocktake_detail as sd 
								INNER JOIN stocktake_header AS sh ON sd.stocktake_id = sh.stocktake_id
								INNER JOIN warehouse as w on w.warehouse_id = sh.warehouse_id
								INNER JOIN `user` as u on u.user_id	 = sd.user_id
								WHERE sd.stocktake_id = @stocktake_id
								GROUP BY sd.location_name 
							) as x on x.location_name = CONCAT( a.pasillo, '-', a.x, '-', a.z, '-', a.y )
	
							WHERE
								a.warehouse_id = (SELECT sh.warehouse_id FROM stocktake_header as sh WHERE sh.stocktake_id = @stocktake_id)
								AND a.`enable` = 1 "

            If CheckBoxHasCount.Checked Then
                _cmd.CommandText = _cmd.CommandText + " AND (x.stocktake_id IS NULL)"
            End If

            ' Sorting by LENGTH(pasillo) first puts shorter aisle names ahead, so "B" comes before
            ' "AA", and then orders by x and z.
            _cmd.CommandText = _cmd.CommandText + "ORDER BY  LENGTH(a.pasillo), a.x, a.z;"

        End If

        ' A single parameter serves both places the else query uses @stocktake_id, and also the
        ' warehouse 34 query. MySqlConnector binds a named parameter at every occurrence.
        _cmd.Parameters.AddWithValue("@stocktake_id", _stocktake_id)

        _dt = ModelMain._GetDataSet(_cmd, "ds_orderlist")

        Dim _rows_retruned As Integer = _dt.Tables(0).Rows.Count

        If _rows_retruned <= 0 Then
            GroupBox2.Text = "Resultados: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
        Else

            GroupBox2.Text = "Resultado: " + _rows_retruned.ToString + " registros"
            ' TotalLocationsTxt receives the row count that _getCounters divides by. Because this
            ' branch runs only when rows came back, that divisor is at least 1.
            TotalLocationsTxt.Text = _rows_retruned

            DataGridView1.AutoGenerateColumns = False
            DataGridView1.ColumnCount = 8

            Dim CheckboxColumn As New DataGridViewCheckBoxColumn()
            CheckboxColumn.HeaderText = ""
            CheckboxColumn.Width = 25
            CheckboxColumn.Name = "chk"
            DataGridView1.Columns.Insert(0, CheckboxColumn)


            DataGridView1.Columns(1).Name = "stocktake_id"
            DataGridView1.Columns(1).HeaderText = "#IDConteo"
            DataGridView1.Columns(1).DataPropertyName = "stocktake_id"
            DataGridView1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(1).ReadOnly = True
            DataGridView1.Columns(1).Visible = True

            DataGridView1.Columns(2).Name = "warehouse_name"
            DataGridView1.Columns(2).HeaderText = "Almacen"
            DataGridView1.Columns(2).DataPropertyName = "warehouse_name"
            DataGridView1.Columns(2).ReadOnly = True
            DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells


            DataGridView1.Columns(3).Name = "NoConteo"
            DataGridView1.Columns(3).HeaderText = "NoConteo"
            DataGridView1.Columns(3).DataPropertyName = "NoConteo"
            DataGridView1.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(3).ReadOnly = True

            DataGridView1.Columns(4).Name = "location_name"
            DataGridView1.Columns(4).HeaderText = "Ubicacion"
            DataGridView1.Columns(4).DataPropertyName = "location_name"
            DataGridView1.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(4).ReadOnly = True

            DataGridView1.Columns(5).Name = "TotalPiezas"
            DataGridView1.Columns(5).HeaderText = "TotalPiezas"
            DataGridView1.Columns(5).DataPropertyName = "TotalPiezas"
            DataGridView1.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(5).ReadOnly = True

            DataGridView1.Columns(6).Name = "user_name"
            DataGridView1.Columns(6).HeaderText = "Usuario"
            DataGridView1.Columns(6).DataPropertyName = "user_name"
            DataGridView1.Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(6).ReadOnly = True


            DataGridView1.Columns(7).Name = "date_created"
            DataGridView1.Columns(7).HeaderText = "FechaCaptura"
            DataGridView1.Columns(7).DataPropertyName = "date_created"
            DataGridView1.Columns(7).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(7).ReadOnly = True

            DataGridView1.Columns(8).Name = "name"
            DataGridView1.Columns(8).HeaderText = "name"
            DataGridView1.Columns(8).DataPropertyName = "name"
            DataGridView1.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(8).ReadOnly = True
            DataGridView1.Columns(8).Visible = False


            DataGridView1.DataSource = _dt.Tables(0)
            ' _getCounters reads grid cells, so it must run after the DataSource binding above.
            _getCounters()

        End If

    End Sub

    ''' <summary>
    ''' Sorts grid rows into counted and uncounted, then sets AvanceTxt to the counted share of
    ''' TotalLocationsTxt as a rounded percentage. Math.Round rounds halves to even: 3 of 8 gives
    ''' 37.5, shown as 38, and 1 of 8 gives 12.5, shown as 12.
    ''' </summary>
    Private Sub _getCounters()
        Dim _countedLocations As Integer = 0
        Dim _noCountedLocations As Integer = 0
        Dim _TotalLocations As Integer

        For _row As Integer = 0 To DataGridView1.Rows.Count - 1
            ' The query puts '--' in warehouse_name when no detail group matched, so that
            ' placeholder marks an uncounted location.
            If DataGridView1.Rows(_row).Cells("warehouse_name").Value.ToString = "--" Then
                _noCountedLocations = _noCountedLocations + 1
            Else
                _countedLocations = _countedLocations + 1
            End If
        Next

        CountedTxt.Text = _countedLocations
        NoCountedTxt.Text = _noCountedLocations

        ' The total comes from the text box that _SearchAll filled with the query's row count, not
        ' from the two counters.
        _TotalLocations = CInt(TotalLocationsTxt.Text)
        AvanceTxt.Text = Math.Round((_countedLocations / _TotalLocations) * 100)
    End Sub
End Class
