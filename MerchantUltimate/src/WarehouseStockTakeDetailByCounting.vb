Imports MySqlConnector

Public Class WarehouseStockTakeDetailByCounting
    Private Sub WareshouseStockTakeDetailByCounting_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim dt As DataSet
        Dim qry As New MySqlCommand

        ' A warehouse_id of 0 in the user info gets the full list with a placeholder row of value
        ' 0; UNION drops duplicate rows, so the placeholder appears once.
        If ds_userinfo.Tables(0).Rows(0).Item("warehouse_id") = 0 Then
            qry.CommandText = "SELECT 0 AS 'warehouse_id', '--Todos--' AS 'reference'
                                UNION
                                SELECT 0 AS 'warehouse_id', '--Todos--' AS 'reference' UNION select warehouse_id, reference from warehouse where warehouse_type_id = 1 and active = 1 ORDER BY 2;"
        Else
            qry.CommandText = "SELECT warehouse_id, reference FROM warehouse WHERE warehouse_id = " & ds_userinfo.Tables(0).Rows(0).Item("warehouse_id") & ";"
        End If

        ' Only the first table of the returned DataSet is used; its reference column is shown and
        ' warehouse_id is the value.
        dt = _GetDataSet(qry, "ds_warehouse_list")

        With WarehouseIdCB
            .DataSource = dt.Tables(0)
            .DisplayMember = "reference"
            .ValueMember = "warehouse_id"
            .SelectedIndex = 0
        End With

        ' Binding the combo above already raises SelectedValueChanged, but the handler only acts
        ' once this reads 1, so it is set after binding; the string "1" compares equal to the
        ' integer 1 in the handler.
        FlagLBL.Text = 1
        If ds_userinfo.Tables(0).Rows(0).Item("warehouse_id") <> 0 Then
            ' A user tied to one warehouse gets a single-row combo whose selection never changes
            ' again, so the handler is called by hand to fill the count list and locations.
            WarehouseIdCB_SelectedValueChanged(WarehouseIdCB, EventArgs.Empty)
        End If
    End Sub

    Private Sub WarehouseIdCB_SelectedValueChanged(sender As Object, e As EventArgs) Handles WarehouseIdCB.SelectedValueChanged
        If FlagLBL.Text = 1 Then

            Dim dt As DataSet
            ' SelectedValue is converted to Integer here, and the comparison with "0" below
            ' converts that string back to a number.
            Dim WarehouseId As Integer = WarehouseIdCB.SelectedValue

            If WarehouseId = "0" Then
                ' Choosing the placeholder only shows this message; the count list and location
                ' combo keep whatever they last held.
                MsgBox("Seleccione un almacen para comenzar su consulta",
                        MsgBoxStyle.Critical + MsgBoxStyle.OkOnly,
                        "Aviso")
            Else
                ' Each count is labelled with its name and count number, e.g. name "Rack A" and
                ' count 2 give "Rack A (2)"; only statuses 1, 2 and 4 are listed.
                Dim qry As New MySqlCommand

                'Cargos la información a la lista
                qry.CommandText = "SELECT
									sh.stocktake_id,
									CONCAT( sh.`name`, ' (', sh.count, ')' ) AS 'stocktake_name' 
								FROM stocktake_header as sh
								WHERE sh.stocktake_status_id IN ( 1,2,4 ) AND warehouse_id = " & WarehouseId & ";"

                dt = _GetDataSet(qry, "ds_warehouse_list")

                With StockTakeIdListLB
                    .DataSource = dt.Tables(0)
                    .DisplayMember = "stocktake_name"
                    .ValueMember = "stocktake_id"
                    ' Setting SelectedIndex to 0 on an empty list would throw, so it is skipped
                    ' when the warehouse has no counts.
                    If .Items.Count > 0 Then .SelectedIndex = 0
                End With

                'Carga los datos en ubicaciones
                If WarehouseId = 34 Then
                    ' Warehouse 34 builds the location text from zone_id, e.g. zone 2 with pasillo
                    ' "A" and x 5 gives "A-5".
                    qry.CommandText = "SELECT '--Todas--' as location_name UNION SELECT
										CASE 
												WHEN a.zone_id = 3 THEN -- slot
												a.pasillo 
												WHEN a.zone_id = 4 THEN -- jaula
												CONCAT( a.pasillo, '-', a.x, '-', a.y ) 
												WHEN a.zone_id = 2 THEN -- BULK
												CONCAT( a.pasillo, '-', a.x ) 
												ELSE
												CONCAT( a.pasillo, '-', a.x, '-', a.y, '-', a.z )
										END AS 'location_name' 
									FROM
										warehouse_location AS a 
									WHERE
										a.warehouse_id = " & WarehouseId & "
										AND a.`enable` = 1;"
                Else
                    ' Other warehouses always use pasillo-x-z-y, e.g. pasillo "A", x 1, y 2, z 3
                    ' gives "A-1-3-2".
                    qry.CommandText = "SELECT '--Todas--' as location_name UNION SELECT
										CONCAT( a.pasillo, '-', a.x, '-', a.z, '-', a.y ) AS 'location_name'
									FROM
										warehouse_location AS a 
									WHERE
										a.warehouse_id = " & WarehouseId & "
										AND a.`enable` = 1;"
                End If
                dt = _GetDataSet(qry, "ds_location_list")

                With LocationCB
                    .DataSource = dt.Tables(0)
                    .DisplayMember = "location_name"
                    ' The value is the text itself, so _Search receives the shown string and
                    ' treats "--Todas--" as no location filter.
                    .ValueMember = "location_name"
                    .SelectedIndex = 0
                End With

            End If
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        _Search()
    End Sub

    ''' <summary>
    ''' Builds the query from fixed joins plus optional clauses, runs it, and rebuilds the grid
    ''' columns before binding the rows.
    ''' </summary>
    Private Sub _Search()
        Dim qry As New MySqlCommand
        Dim search As String = SearchTxt.Text
        Dim searchArray As String
        ' This is Nothing if no warehouse has been loaded yet; VB then compares it as an empty
        ' string, so the location filter below is still added, using "".
        Dim location As String = LocationCB.SelectedValue

        ' Rows with product_id 0 show "Vacio" in every product column, and the LEFT JOINs keep
        ' detail rows whose product or supplier is missing; WHERE 1=1 lets each later clause start
        ' with AND.
        qry.CommandText = "SELECT
								sh.stocktake_id,
								w.warehouse_name,
								sh.`name` as 'count_name',
								sh.count as 'NoConteo',
								'0' as 'external_id',
	
								sd.location_name,
	
								CASE WHEN sd.product_id = 0 THEN 
									'Vacio'
								ELSE
									sd.product_id
								END as 'product_id',
								CASE WHEN sd.product_id = 0 THEN 
									'Vacio'
								ELSE
									p.seller_sku
								END as 'seller_sku',
								CASE WHEN sd.product_id = 0 THEN 
									'Vacio'
								ELSE
									p.product_name
								END as 'product_name',
								CASE WHEN sd.product_id = 0 THEN 
									'Vacio'
								ELSE
									s.supplier_name
								END as 'supplier_name',
								sd.quantity,
								sd.comments,
								u.user_name,
								sd.date_created
							FROM
								stocktake_detail AS sd
								INNER JOIN stocktake_header AS sh ON sd.stocktake_id = sh.stocktake_id
								INNER JOIN warehouse AS w ON sh.warehouse_id = w.warehouse_id
								INNER JOIN `user` AS u ON sd.user_id = u.user_id
								LEFT JOIN product AS p ON p.product_id = sd.product_id
								LEFT JOIN supplier AS s ON s.supplier_id = p.supplier_id
							WHERE 1=1"

        ' Text of three characters or fewer is ignored; longer text is split on commas, e.g.
        ' "123,ABC" gives @search0 = "123" and @search1 = "ABC" inside IN (@search0,@search1).
        ' Pieces are not trimmed, so "123, ABC" gives " ABC".
        If Len(search) > 3 Then
            Dim searchItems As String() = search.Split(","c)
            searchArray = ""
            For i As Integer = 0 To searchItems.Length - 1
                If i > 0 Then searchArray &= ","
                searchArray &= "@search" & i
                qry.Parameters.AddWithValue("@search" & i, searchItems(i))
            Next
            ' The whole text, commas included, is also matched as a substring of product_name.
            qry.Parameters.AddWithValue("@searchText", search)

            qry.CommandText = qry.CommandText & " AND ( (sd.product_id IN (" & searchArray & ")) 
                                                            OR (p.seller_sku in (" & searchArray & ")) 
                                                            OR (p.product_name like CONCAT('%', @searchText, '%'))
                                                           )"
        End If

        If location <> "--Todas--" Then
            ' A substring match, so a location such as "A-1" also matches "A-10-2".
            qry.CommandText = qry.CommandText & " AND sd.location_name like CONCAT('%', @location, '%')"
            qry.Parameters.AddWithValue("@location", If(location, ""))
        End If

        Dim stockTakeId As String = ""
        ' Each selected item is a row of the count list, whose first column is stocktake_id;
        ' selecting 5 and 9 gives "5,9," and the trailing comma is cut below.
        For Each itm In StockTakeIdListLB.SelectedItems
            stockTakeId += itm.Row.ItemArray(0) & ","
        Next
        If stockTakeId.Length > 0 Then
            stockTakeId = stockTakeId.Substring(0, stockTakeId.Length - 1)
        End If

        ' With no count selected, no count filter is added and rows from every count and warehouse
        ' that pass the other filters are returned.
        If Len(stockTakeId) >= 1 Then
            qry.CommandText = qry.CommandText & " AND (sd.stocktake_id IN (" & stockTakeId & "))"
        End If

        ' Sorting by location then count number puts repeated counts of one location next to each
        ' other.
        qry.CommandText = qry.CommandText & " ORDER BY sd.location_name,sh.count "

        Dim dt As DataSet = _GetDataSet(qry, "ds_orderlist")
        Dim qt_result As Integer = dt.Tables(0).Rows.Count

        ' With no rows the grid is left unchanged and still shows the previous search.
        If qt_result <= 0 Then
            GroupBox2.Text = "Resultados: 0"
            MsgBox("Sin resultados en la busqueda",
                    MsgBoxStyle.Critical + MsgBoxStyle.OkOnly,
                    "Sin resultados")
        Else
            ' Columns are cleared on every search so the checkbox column is not inserted twice.
            DataGridView1.Columns.Clear()
            DataGridView1.DataSource = Nothing
            GroupBox2.Text = "Resultado: " & qt_result & " registros"

            DataGridView1.AutoGenerateColumns = False
            ' Creates text columns 0 to 11; inserting the checkbox at 0 shifts them to 1 to 12,
            ' which is why the settings below run up to index 12.
            DataGridView1.ColumnCount = 12

            Dim checkboxColumn As New DataGridViewCheckBoxColumn
            checkboxColumn.HeaderText = ""
            checkboxColumn.Width = 25
            checkboxColumn.Name = "chk"

            DataGridView1.Columns.Insert(0, checkboxColumn)

            ' AutoGenerateColumns is off, so only columns with a DataPropertyName set below show
            ' data; count_name and external_id from the query are never displayed.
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

            DataGridView1.Columns(5).Name = "product_id"
            DataGridView1.Columns(5).HeaderText = "SKU"
            DataGridView1.Columns(5).DataPropertyName = "product_id"
            DataGridView1.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(5).ReadOnly = True

            DataGridView1.Columns(6).Name = "seller_sku"
            DataGridView1.Columns(6).HeaderText = "SellerSku"
            DataGridView1.Columns(6).DataPropertyName = "seller_sku"
            DataGridView1.Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(6).ReadOnly = True

            DataGridView1.Columns(7).Name = "product_name"
            DataGridView1.Columns(7).HeaderText = "Item"
            DataGridView1.Columns(7).DataPropertyName = "product_name"
            ' The item name column keeps a fixed width of 300 instead of sizing to content, but
            ' the user may resize it.
            DataGridView1.Columns(7).Width = 300
            DataGridView1.Columns(7).Resizable = DataGridViewTriState.True
            DataGridView1.Columns(7).ReadOnly = True

            DataGridView1.Columns(8).Name = "supplier_name"
            DataGridView1.Columns(8).HeaderText = "Proveedor"
            DataGridView1.Columns(8).DataPropertyName = "supplier_name"
            DataGridView1.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(8).ReadOnly = True

            DataGridView1.Columns(9).Name = "quantity"
            DataGridView1.Columns(9).HeaderText = "Cant"
            DataGridView1.Columns(9).DataPropertyName = "quantity"
            DataGridView1.Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(9).ReadOnly = True

            DataGridView1.Columns(10).Name = "comments"
            DataGridView1.Columns(10).HeaderText = "Comentarios"
            DataGridView1.Columns(10).DataPropertyName = "comments"
            DataGridView1.Columns(10).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(10).ReadOnly = True

            DataGridView1.Columns(11).Name = "user_name"
            DataGridView1.Columns(11).HeaderText = "Usuario"
            DataGridView1.Columns(11).DataPropertyName = "user_name"
            DataGridView1.Columns(11).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(11).ReadOnly = True

            DataGridView1.Columns(12).Name = "date_created"
            DataGridView1.Columns(12).HeaderText = "FechaCaptura"
            DataGridView1.Columns(12).DataPropertyName = "date_created"
            DataGridView1.Columns(12).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(12).ReadOnly = True

            ' The source is bound last, after every column has its DataPropertyName.
            DataGridView1.DataSource = dt.Tables(0)

        End If
    End Sub
End Class
