' Reconciles a first stock count with its recounts and the frozen inventory snapshot, then writes
' the resulting stock adjustments. Choosing a stock take in StockTakeIDCB loads its related
' recounts into ReliDLb, its header values into labels, and the aisle list. Button1 then runs a
' per-product or per-location query over the selected ids, and Button2 or Button3 turn each
' nonzero Dif into a product_location change plus a stock move through _DoAdjustment. FlagLbl
' holds a state number that gates the change handlers while controls are rebound: 1 after load, 2
' once a stock take is loaded, 3 once a location list is bound.
Imports MerchantBLLWinForm
Imports MySqlConnector


Public Class WarehouseStockTakeConciliation
    ''' <summary>
    ''' Runs once when the form opens; after that, every later step starts from the stock take
    ''' chosen in StockTakeIDCB.
    ''' </summary>
    Private Sub WarehouseStockTakeConciliation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim ds As DataSet
        Dim Cmd As New MySqlCommand

        ' The UNION adds a '0'/'---' placeholder row beside the real headers. A header is offered
        ' only if it has count = 1 and status 1, 2 or 4, so recounts never appear here.
        Cmd.CommandText = "SELECT
									'0' AS 'stocktake_id',
									'---' AS 'stocktake_name' UNION
								SELECT
												sh.stocktake_id,
												sh.`name` AS 'stocktake_name' 
								FROM
												stocktake_header as sh
								WHERE sh.stocktake_status_id IN ( 1,2,4 ) and  sh.count = 1;"
        ds = _GetDataSet(Cmd, "ds_warehouse_list")

        With StockTakeIDCB
            .DataSource = ds.Tables(0)
            .DisplayMember = "stocktake_name"
            .ValueMember = "stocktake_id"
            .SelectedIndex = 0
        End With

        ' FlagLbl is raised to 1 only after the bind, so from then on a selection change in
        ' StockTakeIDCB runs the body of its handler.
        FlagLbl.Text = 1
    End Sub


    Private Sub StockTakeIDCB_SelectedValueChanged(sender As Object, e As EventArgs) Handles StockTakeIDCB.SelectedValueChanged

        ' FlagLbl.Text is a string compared as a number. The values 1, 2 and 3 all pass, so this
        ' handler also runs after a location list has been bound.
        If FlagLbl.Text >= 1 Then


            Dim Cmd As New MySqlCommand
            Dim ds As DataSet
            ' SelectedValue is the stocktake_id column. The placeholder gives 0, which matches no
            ' header below.
            Dim stocktake_id As Integer = StockTakeIDCB.SelectedValue

            ' Recounts point at their first count through rel_id, and only those with status 1 or
            ' 2 are listed. Each is labelled name (count): a header named Shelf check with count 2
            ' shows as 'Shelf check (2)'.
            Cmd.CommandText = "SELECT
									sh.stocktake_id,
									CONCAT(sh.`name`, ' (',sh.`count`, ')' ) AS 'stocktake_name' 
								FROM
									stocktake_header as sh
								WHERE sh.stocktake_status_id IN ( 1,2 ) and  sh.rel_id = " & stocktake_id & ";"

            ds = _GetDataSet(Cmd, "ds")

            ' ReliDLb holds DataRowView items, and the searches read their id with
            ' item.Row.ItemArray(0). Changing this query's column order would change which value
            ' they take.
            With ReliDLb
                .DataSource = ds.Tables(0)
                .DisplayMember = "stocktake_name"
                .ValueMember = "stocktake_id"
            End With


            ' Every related recount is selected by default, so a search covers the first count and
            ' all its recounts unless the user deselects some.
            For i As Integer = 0 To ReliDLb.Items.Count - 1
                ReliDLb.SetSelected(i, True)
            Next


            Dim stockTake As New DataSet
            Dim stockTakeName = ""
            Dim warehouseID = 0
            Dim stockTakeStatusID = 0
            Dim LocationId = 0

            ' Cmd is reused with new text. It has no parameters, so nothing carries over from the
            ' first query.
            Cmd.CommandText = "SELECT `name`,warehouse_id,stocktake_status_id FROM stocktake_header WHERE stocktake_id = " & stocktake_id & ";"
            stockTake = _GetDataSet(Cmd, "ds_1")
            ' The placeholder id 0 has no header row. Any other selected id has exactly one.
            If stockTake.Tables(0).Rows.Count = 0 Then Exit Sub
            stockTakeName = stockTake.Tables(0).Rows(0)("name")
            warehouseID = stockTake.Tables(0).Rows(0)("warehouse_id")
            stockTakeStatusID = stockTake.Tables(0).Rows(0)("stocktake_status_id")

            ' Three warehouse ids map to fixed location ids, and any other warehouse keeps
            ' LocationId 0. Button2 and Button3 later pass this value to _DoAdjustment as both the
            ' source and the destination location.
            If warehouseID = 11 Then
                LocationId = 4
            ElseIf warehouseID = 51 Then
                LocationId = 430
            ElseIf warehouseID = 34 Then
                LocationId = 398
            End If

            ' These controls store the loaded header. Button2 and Button3 read LocationIdTxt and
            ' StockTakeNameTxt back, and the LevelCB handler reads WarehouseIdLbl.
            StockTakeNameTxt.Text = stockTakeName
            WarehouseIdLbl.Text = warehouseID
            LocationIdTxt.Text = LocationId
            StockTakeStatusIDLbl.Text = stockTakeStatusID

            ' Reloads AisleCB and resets LevelCB for this warehouse. The LevelCB handler needs a
            ' non-Nothing SelectedItem, and clearing the items leaves none, so the reset starts no
            ' location query.
            _LoadAisleLevel(warehouseID)

            ' Status 4 hides Button2 and status 2 shows it. Status 1 leaves its visibility as it
            ' was, and in location mode the button stays hidden.
            FlagLbl.Text = 2
            If Not CheckBoxByLocation.Checked Then
                If stockTakeStatusID = 4 Then
                    Button2.Visible = False
                ElseIf stockTakeStatusID = 2 Then
                    Button2.Visible = True
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Lists the distinct aisles (pasillo) of a warehouse and resets the level choices.
    ''' warehouse_id is untyped and is concatenated into the SQL text for ids other than 34.
    ''' </summary>
    Private Sub _LoadAisleLevel(warehouse_id)
        Dim Cmd As New MySqlCommand
        Dim ds As New DataSet
        If warehouse_id = 34 Then
            ' Both branches run the same query. Ordering by LENGTH first groups aisle codes of
            ' equal length, so '2' sorts before '10', where a plain text sort would put '10'
            ' first.
            Cmd.CommandText = "SELECT
	                                                a.pasillo
                                                FROM
	                                                warehouse_location AS a
                                                WHERE
	                                                a.warehouse_id = 34
                                                GROUP BY a.pasillo
                                                ORDER BY LENGTH(a.pasillo),a.pasillo;"
        Else
            Cmd.CommandText = "SELECT a.pasillo
                                                FROM warehouse_location AS a
                                                WHERE a.warehouse_id = " & warehouse_id & " GROUP BY a.pasillo ORDER BY LENGTH(a.pasillo), a.pasillo;"
        End If


        ds = _GetDataSet(Cmd, "ds_list")


        ' Setting SelectedIndex to 0 expects the warehouse to have at least one aisle row.
        With AisleCB
            .DataSource = ds.Tables(0)
            .DisplayMember = "pasillo"
            .ValueMember = "pasillo"
            .SelectedIndex = 0
        End With
        ds.Tables.Clear()


        ' The levels are fixed at '---' plus 1 to 6. The chosen item's text is sent as @level and
        ' compared with warehouse_location.y, so '---' matches no location and only the UNION
        ' placeholder row comes back.
        LevelCB.Items.Clear()
        Dim i As Integer = 0

        LevelCB.Items.Add("---")
        For i = 1 To 6
            LevelCB.Items.Add(i)
        Next
    End Sub


    ''' <summary>
    ''' CheckBoxByLocation picks the view. The per-location view has no Dif column; the per-product
    ''' view has counts, the frozen quantity and Dif.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If CheckBoxByLocation.Checked Then
            _SearchGroupedByLocation()
        Else
            _SearchGroupedBySku()
        End If
    End Sub


    ''' <summary>
    ''' Builds the per-product reconciliation grid. Button2, Button3 and _getCount read this grid by
    ''' the column names product_id, Dif and chk.
    ''' </summary>
    Private Sub _SearchGroupedBySku()

        Dim stocktake_id As Integer = StockTakeIDCB.SelectedValue

        Dim stocktake_reli As String
        Dim search_text = SearchTxt.Text
        Dim sql_filter As String = ""
        Dim sql_filter2 As String = ""

        ' The filter applies only above three characters: 'AB12' filters, while 'A12' returns
        ' everything. The same @search_text is compared with product_id, searched for inside
        ' seller_sku, or matched against the location name. The freeze part of the query checks
        ' product_id and seller_sku only.
        If Len(search_text) > 3 Then
            sql_filter = " AND ( p.product_id IN (@search_text) OR p.seller_sku like CONCAT('%', @search_text, '%') OR sd.location_name = @search_text) "
            sql_filter2 = " AND ( sf.product_id IN (@search_text) OR p1.seller_sku like CONCAT('%', @search_text, '%') ) "
        End If

        stocktake_reli = ""
        Dim i As Integer = 1

        ' With recounts 12 and 13 selected and stock take 10 chosen, stocktake_reli becomes
        ' '12,13,10'. With no recount selected it is just '10'.
        For Each item In ReliDLb.SelectedItems
            stocktake_reli += item.Row.ItemArray(0) & ","
            i += 1
        Next

        ' The chosen stock take's own id always ends the list, so the IN clause always has at
        ' least one id.
        stocktake_reli += stocktake_id.ToString


        Dim Cmd As New MySqlCommand
        Dim ds2 As DataSet


        ' The grid is emptied before querying, so an empty search leaves no stale rows. The query
        ' below groups the detail rows of all listed stock takes by product and sums them
        ' separately for header counts 1, 2 and 3. It shows product_id 0 rows as 'Vacio'.
        ' InvFreeze is the frozen quantity recorded for the chosen stock take only.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing

        'Load items to grid
        Cmd.CommandText = "SELECT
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
								SUM(CASE WHEN sh.count = '1' THEN sd.quantity ELSE 0 END) AS 'Conteo1',
								SUM(CASE WHEN sh.count = '2' THEN sd.quantity ELSE 0 END) AS 'Conteo2',
								SUM(CASE WHEN sh.count = '3' THEN sd.quantity ELSE 0 END) AS 'Conteo3',
								IF(SUM(CASE WHEN sh.count = '3' THEN sd.quantity ELSE NULL END) IS NULL,IF(SUM(CASE WHEN sh.count = '2' THEN sd.quantity ELSE NULL END) IS NULL,SUM(CASE WHEN sh.count = '1' THEN sd.quantity ELSE 0 END),SUM(CASE WHEN sh.count = '2' THEN sd.quantity ELSE NULL END)),SUM(CASE WHEN sh.count = '3' THEN sd.quantity ELSE NULL END)) as 'Unificacion',
								(SELECT sf.quantity FROM stocktake_freeze as sf WHERE sf.product_id = sd.product_id AND sf.stocktake_id = '" & stocktake_id & "') as 'InvFreeze',
								(IF(SUM(CASE WHEN sh.count = '3' THEN sd.quantity ELSE NULL END) IS NULL,IF(SUM(CASE WHEN sh.count = '2' THEN sd.quantity ELSE NULL END) IS NULL,SUM(CASE WHEN sh.count = '1' THEN sd.quantity ELSE 0 END),SUM(CASE WHEN sh.count = '2' THEN sd.quantity ELSE NULL END)),SUM(CASE WHEN sh.count = '3' THEN sd.quantity ELSE NULL END)))-(IF((SELECT sf.quantity FROM stocktake_freeze as sf WHERE sf.product_id = sd.product_id AND sf.stocktake_id = '" & stocktake_id & "') IS NULL,0,(SELECT sf.quantity FROM stocktake_freeze as sf WHERE sf.product_id = sd.product_id AND sf.stocktake_id = '" & stocktake_id & "') )) as 'Dif'
							FROM stocktake_detail AS sd
							INNER JOIN stocktake_header AS sh ON sd.stocktake_id = sh.stocktake_id
							LEFT JOIN product as p on p.product_id = sd.product_id
							LEFT JOIN supplier as s on s.supplier_id = p.supplier_id
							WHERE sd.stocktake_id in (" & stocktake_reli & ") " & sql_filter & "
							GROUP BY sd.product_id
							
							UNION

							SELECT
								sf.product_id,
								p1.seller_sku,
								p1.product_name,
								s1.supplier_name,
								0 as 'Conteo1',
								0 as 'Conteo2',
								0 as 'Conteo3',
								0,
								sf.quantity,
								0 - sf.quantity
							FROM
								stocktake_freeze as sf
							INNER JOIN product as p1 on p1.product_id = sf.product_id
							INNER JOIN supplier as s1 on s1.supplier_id = p1.supplier_id
							LEFT JOIN (
								SELECT 
								sd1.product_id,
								SUM(sd1.quantity) as quantity_c1
								FROM stocktake_detail as sd1
								WHERE sd1.stocktake_id in (" & stocktake_reli & ")
								GROUP BY sd1.product_id
							) as sd on sd.product_id = sf.product_id
							WHERE sf.stocktake_id = '" & stocktake_id & "' AND sd.product_id IS NULL " & sql_filter2
        ' Unificacion takes the latest count that has rows: count 3 if any, else count 2, else
        ' count 1. With Conteo1 10, Conteo2 12 and no count 3, Unificacion is 12; with InvFreeze
        ' 15, Dif is 12 - 15 = -3. A missing freeze counts as 0. The UNION adds frozen products
        ' that have no detail row in any listed stock take, with zero counts and Dif equal to
        ' minus the frozen quantity, e.g. -7 for 7 frozen units.
        Cmd.Parameters.AddWithValue("@search_text", search_text)

        ds2 = _GetDataSet(Cmd, "ds_orderlist")

        Dim count = ds2.Tables(0).Rows.Count
        If count > 0 Then
            GroupBox2.Text = "Resultado: " & count & " registros"
            DataGridView1.AutoGenerateColumns = False
            ' ColumnCount creates ten unbound text columns. Inserting the checkbox at index 0
            ' shifts them to 1-10, which is why the setup below starts at index 1; it must follow
            ' the query's column order.
            DataGridView1.ColumnCount = 10

            Dim Checkboxcolumn As New DataGridViewCheckBoxColumn()
            With Checkboxcolumn
                .HeaderText = ""
                .Width = 25
                .Name = "chk"
            End With
            DataGridView1.Columns.Insert(0, Checkboxcolumn)

            DataGridView1.Columns(1).Name = "product_id"
            DataGridView1.Columns(1).HeaderText = "SKU"
            DataGridView1.Columns(1).DataPropertyName = "product_id"
            DataGridView1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(1).ReadOnly = True
            DataGridView1.Columns(1).Visible = True

            DataGridView1.Columns(2).Name = "seller_sku"
            DataGridView1.Columns(2).HeaderText = "SellerSku"
            DataGridView1.Columns(2).DataPropertyName = "seller_sku"
            DataGridView1.Columns(2).ReadOnly = True
            DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells

            DataGridView1.Columns(3).Name = "product_name"
            DataGridView1.Columns(3).HeaderText = "Item"
            DataGridView1.Columns(3).DataPropertyName = "product_name"
            DataGridView1.Columns(3).Width = 300
            DataGridView1.Columns(3).Resizable = DataGridViewTriState.True
            DataGridView1.Columns(3).ReadOnly = True

            DataGridView1.Columns(4).Name = "supplier_name"
            DataGridView1.Columns(4).HeaderText = "Proveedor"
            DataGridView1.Columns(4).DataPropertyName = "supplier_name"
            DataGridView1.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(4).ReadOnly = True

            DataGridView1.Columns(5).Name = "Conteo1"
            DataGridView1.Columns(5).HeaderText = "Conteo1"
            DataGridView1.Columns(5).DataPropertyName = "Conteo1"
            DataGridView1.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(5).ReadOnly = True

            DataGridView1.Columns(6).Name = "Conteo2"
            DataGridView1.Columns(6).HeaderText = "Conteo2"
            DataGridView1.Columns(6).DataPropertyName = "Conteo2"
            DataGridView1.Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(6).ReadOnly = True

            DataGridView1.Columns(7).Name = "Conteo3"
            DataGridView1.Columns(7).HeaderText = "Conteo3"
            DataGridView1.Columns(7).DataPropertyName = "Conteo3"
            DataGridView1.Columns(7).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(7).ReadOnly = True

            DataGridView1.Columns(8).Name = "Unificacion"
            DataGridView1.Columns(8).HeaderText = "Unificacion"
            DataGridView1.Columns(8).DataPropertyName = "Unificacion"
            DataGridView1.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(8).ReadOnly = True

            DataGridView1.Columns(9).Name = "InvFreeze"
            DataGridView1.Columns(9).HeaderText = "InvFreeze"
            DataGridView1.Columns(9).DataPropertyName = "InvFreeze"
            DataGridView1.Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(9).ReadOnly = True

            DataGridView1.Columns(10).Name = "Dif"
            DataGridView1.Columns(10).HeaderText = "Dif"
            DataGridView1.Columns(10).DataPropertyName = "Dif"
            DataGridView1.Columns(10).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(10).ReadOnly = True

            ' The grid is bound after the columns exist, so each DataPropertyName picks up its
            ' query column. _getCount then totals the bound Dif values.
            DataGridView1.DataSource = ds2.Tables(0)
            _getCount()


        Else
            ' The grid was already cleared above, so it stays empty alongside the message.
            GroupBox2.Text = "Resultados: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
        End If

    End Sub


    ''' <summary>
    ''' Per-location view. It uses the same id list and search filter as the per-product view, but
    ''' groups rows by location and product and has no freeze or Dif column; Button3 and _getCount
    ''' both read Dif.
    ''' </summary>
    Private Sub _SearchGroupedByLocation()
        Dim stocktake_id As Integer = StockTakeIDCB.SelectedValue

        Dim Cmd As MySqlCommand
        Dim stocktake_reli As String
        stocktake_reli = ""

        Dim i As Integer = 1

        For Each item In ReliDLb.SelectedItems
            stocktake_reli += item.Row.ItemArray(0) & ","
            i += 1
        Next

        stocktake_reli += stocktake_id.ToString
        Dim search_text = SearchTxt.Text
        Dim sql_filter = ""
        Dim sql_filter2 = ""


        If Len(search_text) > 3 Then
            sql_filter = " AND ( p.product_id IN (@search_text) OR p.seller_sku like CONCAT('%', @search_text, '%') OR sd.location_name = @search_text) "
            sql_filter2 = " AND ( sf.product_id IN (@search_text) OR p1.seller_sku like CONCAT('%', @search_text, '%') ) "
        End If


        Cmd = New MySqlCommand
        ' In the query below, Conteo2 and Conteo3 sum with ELSE NULL. A location with no rows from
        ' recount 2 or 3 therefore shows an empty cell, where the per-product view shows 0. Frozen
        ' products never counted in any listed stock take appear with location 'NA' and zero
        ' counts.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing

        'Load items to grid
        Cmd.CommandText = "SELECT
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
								SUM(CASE WHEN sh.count = '1' THEN sd.quantity ELSE 0 END) AS 'Conteo1',
								SUM(CASE WHEN sh.count = '2' THEN sd.quantity ELSE NULL END) AS 'Conteo2',
								SUM(CASE WHEN sh.count = '3' THEN sd.quantity ELSE NULL END) AS 'Conteo3'
								
							FROM stocktake_detail AS sd
							INNER JOIN stocktake_header AS sh ON sd.stocktake_id = sh.stocktake_id
							LEFT JOIN product as p on p.product_id = sd.product_id
							LEFT JOIN supplier as s on s.supplier_id = p.supplier_id	
							WHERE sd.stocktake_id in (" & stocktake_reli & ")  " & sql_filter & "
							GROUP BY sd.location_name,sd.product_id 

							UNION

							SELECT
								'NA',
								sf.product_id,
								p1.seller_sku,
								p1.product_name,
								s1.supplier_name,
								0 as 'Conteo1',
								0 as 'Conteo2',
								0 as 'Conteo3'
							FROM
								stocktake_freeze as sf
							INNER JOIN product as p1 on p1.product_id = sf.product_id
							INNER JOIN supplier as s1 on s1.supplier_id = p1.supplier_id
							LEFT JOIN (
								SELECT 
								sd1.product_id,
								SUM(sd1.quantity) as quantity_c1
								FROM stocktake_detail as sd1
								WHERE sd1.stocktake_id in (" & stocktake_reli & ")
								GROUP BY sd1.product_id
							) as sd on sd.product_id = sf.product_id
							WHERE sd.product_id IS NULL AND sf.stocktake_id = " & stocktake_id & " " & sql_filter2
        Cmd.Parameters.AddWithValue("@search_text", search_text)
        Dim ds2 = _GetDataSet(Cmd, "ds_orderlist")
        Dim count = ds2.Tables(0).Rows.Count
        If count > 0 Then
            GroupBox2.Text = "Resultado: " & count & " registros"
            DataGridView1.AutoGenerateColumns = False
            ' Eight text columns plus the inserted checkbox give indices 0-8, which match
            ' location_name through Conteo3.
            DataGridView1.ColumnCount = 8

            Dim Checkboxcolumn As New DataGridViewCheckBoxColumn()
            With Checkboxcolumn
                .HeaderText = ""
                .Width = 25
                .Name = "chk"
            End With
            DataGridView1.Columns.Insert(0, Checkboxcolumn)

            DataGridView1.Columns(1).Name = "location_name"
            DataGridView1.Columns(1).HeaderText = "Ubicacion"
            DataGridView1.Columns(1).DataPropertyName = "location_name"
            DataGridView1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(1).ReadOnly = True
            DataGridView1.Columns(1).Visible = True

            DataGridView1.Columns(2).Name = "product_id"
            DataGridView1.Columns(2).HeaderText = "SKU"
            DataGridView1.Columns(2).DataPropertyName = "product_id"
            DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(2).ReadOnly = True
            DataGridView1.Columns(2).Visible = True

            DataGridView1.Columns(3).Name = "seller_sku"
            DataGridView1.Columns(3).HeaderText = "SellerSku"
            DataGridView1.Columns(3).DataPropertyName = "seller_sku"
            DataGridView1.Columns(3).ReadOnly = True
            DataGridView1.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells

            DataGridView1.Columns(4).Name = "product_name"
            DataGridView1.Columns(4).HeaderText = "Item"
            DataGridView1.Columns(4).DataPropertyName = "product_name"
            DataGridView1.Columns(4).Width = 300
            DataGridView1.Columns(4).Resizable = DataGridViewTriState.True
            DataGridView1.Columns(4).ReadOnly = True

            DataGridView1.Columns(5).Name = "supplier_name"
            DataGridView1.Columns(5).HeaderText = "Proveedor"
            DataGridView1.Columns(5).DataPropertyName = "supplier_name"
            DataGridView1.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(5).ReadOnly = True

            DataGridView1.Columns(6).Name = "Conteo1"
            DataGridView1.Columns(6).HeaderText = "Conteo1"
            DataGridView1.Columns(6).DataPropertyName = "Conteo1"
            DataGridView1.Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(6).ReadOnly = True

            DataGridView1.Columns(7).Name = "Conteo2"
            DataGridView1.Columns(7).HeaderText = "Conteo2"
            DataGridView1.Columns(7).DataPropertyName = "Conteo2"
            DataGridView1.Columns(7).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(7).ReadOnly = True

            DataGridView1.Columns(8).Name = "Conteo3"
            DataGridView1.Columns(8).HeaderText = "Conteo3"
            DataGridView1.Columns(8).DataPropertyName = "Conteo3"
            DataGridView1.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(8).ReadOnly = True

            DataGridView1.DataSource = ds2.Tables(0)

        Else
            GroupBox2.Text = "Resultados: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
        End If

    End Sub


    ''' <summary>
    ''' Applies the whole count. After confirmation, every nonzero Dif not yet applied becomes an
    ''' adjustment, and the header is then set to status 4, which hides this button the next time
    ''' the stock take is selected.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        ' The whole count is loaded first, so the rows confirmed and processed are all of it.
        SearchTxt.Text = ""
        _SearchGroupedBySku()

        Dim msgb = MsgBox("Confirmar si desea aplicar estos cambios al inventrio", MsgBoxStyle.YesNo, "Aviso")

        ' Declining leaves the full unfiltered result on screen and changes nothing in the
        ' database.
        If msgb = MsgBoxResult.Yes Then
            Dim stocktake_id As Integer = StockTakeIDCB.SelectedValue
            Dim product_id As String
            Dim warehouse_id As Integer = WarehouseIdLbl.Text
            Dim comments As String = "Conteo: " & StockTakeNameTxt.Text
            Dim location_id As Integer = LocationIdTxt.Text
            Dim quantity_dif As Integer

            ' Rows are read by column name, so this loop depends on the per-product grid just
            ' loaded by _SearchGroupedBySku.
            For i = 0 To (DataGridView1.Rows.Count - 1)
                product_id = DataGridView1.Rows(i).Cells("product_id").Value.ToString
                quantity_dif = DataGridView1.Rows(i).Cells("Dif").Value
                Dim hasMove = _HasStocMove(product_id, stocktake_id, comments)


                ' Three checks guard each row: no earlier type-4 move for this product, stock take
                ' and comment; a nonzero Dif; and a real product rather than the 'Vacio' marker.
                ' The first check means running the button again, or after Button3, does not apply
                ' the same product twice.
                If hasMove = False Then
                    If quantity_dif <> 0 Then
                        If Not product_id = "Vacio" Then
                            _DoAdjustment(product_id, quantity_dif, 4, stocktake_id, comments, location_id, location_id)
                        End If
                    End If
                End If

            Next

            ' The status update runs after the loop whatever the loop did, including when the grid
            ' had no rows.
            Dim Cmd2 As New MySqlCommand
            Cmd2.CommandText = "UPDATE stocktake_header SET stocktake_status_id = 4 WHERE stocktake_id = '" & stocktake_id & "';"
            _InsertUpdateData(Cmd2)
            MsgBox("Los ajustes ya fueron aplicados correctamente", MsgBoxStyle.Information, "Aviso")

            ' The reload shows the same Dif values. Dif comes from the counts and the freeze, not
            ' from stock moves, so it does not drop to 0 after the adjustments.
            _SearchGroupedBySku()
        Else

        End If

    End Sub


    'Mirar diferencia 
    Private Sub _getCount()
        ' Sums the Dif column of the per-product grid into DiferenceTxt: rows with Dif -3 and -7
        ' give -10. Positive and negative differences cancel, so a total of 0 does not mean every
        ' row matches.
        Dim count As Integer = 0
        For i = 0 To (DataGridView1.Rows.Count - 1)
            count += DataGridView1.Rows(i).Cells("Dif").Value
        Next
        DiferenceTxt.Text = count
    End Sub


    ''' <summary>
    ''' Reports whether a type-4 stock move already exists for this product, with the stock take id
    ''' as text in source and the same comment. The comment embeds StockTakeNameTxt, so moves
    ''' written under an earlier name of the stock take are not matched.
    ''' </summary>
    Private Function _HasStocMove(ByVal product_id, ByVal stocktake_id, ByVal comments) As Boolean
        Dim Cmd As New MySqlCommand
        Cmd.CommandText = "SELECT count(*) FROM stock_move WHERE source = @source AND product_id = @product_id AND move_type_id = 4 AND comments = @comments; "
        Cmd.Parameters.AddWithValue("@source", CStr(stocktake_id))
        Cmd.Parameters.AddWithValue("@product_id", product_id)
        Cmd.Parameters.AddWithValue("@comments", comments)
        Dim cant_move As Integer = _execScalar(Cmd)

        ' Any count above zero means the product was already adjusted for this stock take and
        ' comment.
        If cant_move <= 0 Then
            Return False
        Else

            Return True

        End If


    End Function

    'Sub para realizar ajustes x locacion
    Private Sub _DoAdjustment(ByVal product_id,
                              ByVal quantity,
                              ByVal move_type,
                              ByVal source_id,
                              ByVal comments,
                              ByVal source_location_id,
                              ByVal destination_location_id)
        ' Applies one difference to the product's row in product_location at
        ' destination_location_id and records it as a stock move. quantity is the signed Dif, so a
        ' negative value lowers the stored quantity.
        Dim Cmd As New MySqlCommand
        Dim Cmd2 As New MySqlCommand
        Dim quantity_oh As Integer
        Dim ds As DataSet
        Dim result As Integer
        Dim old_quantity As Integer
        Dim new_quantity As Integer
        Dim quantity_move As Integer

        'Check if product/location combination is in product_location table

        Cmd.CommandText = "SELECT * FROM product_location WHERE product_id = @product_id AND location_id = @location_id"
        ' Only the row count and the first row's quantity are used from this lookup.
        Cmd.Parameters.AddWithValue("@product_id", product_id)
        Cmd.Parameters.AddWithValue("@location_id", destination_location_id)
        ds = _GetDataSet(Cmd, "ds1")
        result = ds.Tables(0).Rows.Count
        old_quantity = 0

        'Si no existe entonces agregarla
        If result <= 0 Then
            'If doesn't exists, then insert
            Cmd2.CommandText = "INSERT INTO `product_location` (`location_id`, `product_id`, `quantity`, `date_creation`) VALUES (@location_id, @product_id, @quantity, NOW());"
            ' A missing row is created holding the difference itself, e.g. -3 when Dif is -3,
            ' since there is no stored quantity to add it to.
            Cmd2.Parameters.AddWithValue("@location_id", destination_location_id)
            Cmd2.Parameters.AddWithValue("@product_id", product_id)
            Cmd2.Parameters.AddWithValue("@quantity", quantity)
            quantity_move = quantity
        Else
            'Si existe, entonces actualizarla
            'Update Quantity
            Dim dif As Integer

            ' old_quantity - (quantity * -1) equals old_quantity + quantity. With 20 stored and
            ' Dif -3, the row becomes 17 and the move is 17 - 20 = -3. In both branches the move
            ' quantity ends up equal to quantity.
            old_quantity = ds.Tables(0).Rows(0)("quantity")
            new_quantity = old_quantity - (quantity * -1)
            dif = new_quantity - old_quantity
            Cmd2.CommandText = "UPDATE `product_location` SET `quantity` = @quantity, `date_updated` = NOW() WHERE location_id = @location_id AND product_id = @product_id;"
            Cmd2.Parameters.AddWithValue("@location_id", destination_location_id)
            Cmd2.Parameters.AddWithValue("@product_id", product_id)
            Cmd2.Parameters.AddWithValue("@quantity", new_quantity)
            quantity_move = dif

        End If
        ' The location row is written before the move is recorded. The move is logged with the
        ' user id from MDIParent1.UserID_lbl, the same location as source and destination, the
        ' given move type and source id, and the signed quantity.
        _InsertUpdateData(Cmd2)


        'Add new movement
        _AddStockMove(MDIParent1.UserID_lbl.Text, product_id, source_location_id, destination_location_id, 2, move_type, source_id, quantity_move, comments)

    End Sub

    ''' <summary>
    ''' Location mode shows the aisle, level and location navigation controls and hides Button2.
    ''' Leaving it shows Button2 again without checking StockTakeStatusIDLbl, so a status-4 stock
    ''' take gets the button back until it is reselected.
    ''' </summary>
    Private Sub CheckBoxByLocation_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxByLocation.CheckedChanged
        If CheckBoxByLocation.Checked Then
            Label4.Visible = True
            LocationListCB.Visible = True
            Button4.Visible = True
            Button5.Visible = True
            Label10.Visible = True
            Label11.Visible = True
            AisleCB.Visible = True
            LevelCB.Visible = True
            Button2.Visible = False
        Else
            Label4.Visible = False
            LocationListCB.Visible = False
            Button4.Visible = False
            Button5.Visible = False
            Label10.Visible = False
            Label11.Visible = False
            AisleCB.Visible = False
            LevelCB.Visible = False
            Button2.Visible = True
        End If

    End Sub

    ''' <summary>
    ''' Checks every row's chk cell. That column exists only after a search has built the grid, and
    ''' Button3 acts on the checked rows.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        For i = 0 To (DataGridView1.Rows.Count - 1)
            DataGridView1.Rows(i).Cells("chk").Value = True
        Next
    End Sub

    ''' <summary>
    ''' Unchecks every row's chk cell.
    ''' </summary>
    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        For i = 0 To (DataGridView1.Rows.Count - 1)
            DataGridView1.Rows(i).Cells("chk").Value = False
        Next

    End Sub

    ''' <summary>
    ''' Applies only the checked rows, with the same three guards as Button2. It asks for no
    ''' confirmation, does not reload the grid and does not change the header status.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        Dim stocktake_id As Integer = StockTakeIDCB.SelectedValue
        Dim product_id As String
        Dim warehouse_id As Integer = WarehouseIdLbl.Text
        Dim comments As String = "Conteo: " & StockTakeNameTxt.Text
        Dim location_id As Integer = LocationIdTxt.Text
        Dim quantity_dif As Integer
        For i = 0 To (DataGridView1.Rows.Count - 1)
            ' A checkbox never touched holds Nothing, which converts to False here, so only rows
            ' the user checked are processed.
            If DataGridView1.Rows(i).Cells("chk").Value Then
                product_id = DataGridView1.Rows(i).Cells("product_id").Value.ToString
                quantity_dif = DataGridView1.Rows(i).Cells("Dif").Value
                Dim hasMove = _HasStocMove(product_id, stocktake_id, comments)
                If hasMove = False Then
                    If quantity_dif <> 0 Then
                        If Not product_id = "Vacio" Then
                            _DoAdjustment(product_id, quantity_dif, 4, stocktake_id, comments, location_id, location_id)

                        End If
                    End If
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Searches the chosen location only in state 3, after LevelCB has finished binding this list.
    ''' In other states a rebind's change event does nothing.
    ''' </summary>
    Private Sub LocationListCB_SelectedValueChanged(sender As Object, e As EventArgs) Handles LocationListCB.SelectedValueChanged
        If FlagLbl.Text = 3 Then
            Dim warehouse_id As Integer
            Dim location_name As String

            warehouse_id = WarehouseIdLbl.Text
            ' ValueMember is location_name, so this is the composed location text, or '---' for
            ' the placeholder row.
            location_name = LocationListCB.SelectedValue
            _SearchGroupedByLocation_Selector(location_name)
        End If

    End Sub


    ''' <summary>
    ''' Per-location view narrowed to one location. It uses the same id list and grid layout as
    ''' _SearchGroupedByLocation.
    ''' </summary>
    Private Sub _SearchGroupedByLocation_Selector(location_name)
        Dim stocktake_id As Integer = StockTakeIDCB.SelectedValue

        Dim Cmd As MySqlCommand
        Dim stocktake_reli As String
        stocktake_reli = ""

        Dim i As Integer = 1

        For Each item In ReliDLb.SelectedItems
            stocktake_reli += item.Row.ItemArray(0) & ","
            i += 1
        Next

        stocktake_reli += stocktake_id.ToString
        Dim search_text As String = location_name
        Dim other_search As String = search_text.Replace(",", "','")
        Dim sql_filter = ""
        Dim sql_filter2 = ""


        ' Only names longer than three characters filter. '---' has three, so the placeholder
        ' lists every location of the listed stock takes. Detail rows must match the location name
        ' exactly; frozen, never-counted products match when their seller_sku contains it.
        If Len(search_text) > 3 Then
            sql_filter = " AND ( sd.location_name = @location_name) "
            sql_filter2 = " AND ( p1.seller_sku like CONCAT('%', @location_name, '%') ) "
        End If


        Cmd = New MySqlCommand
        ' The query below is the same as in _SearchGroupedByLocation, with the location filters in
        ' place of the search filters.
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing

        'Load items to grid
        Cmd.CommandText = "SELECT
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
								SUM(CASE WHEN sh.count = '1' THEN sd.quantity ELSE 0 END) AS 'Conteo1',
								SUM(CASE WHEN sh.count = '2' THEN sd.quantity ELSE NULL END) AS 'Conteo2',
								SUM(CASE WHEN sh.count = '3' THEN sd.quantity ELSE NULL END) AS 'Conteo3'
								
							FROM stocktake_detail AS sd
							INNER JOIN stocktake_header AS sh ON sd.stocktake_id = sh.stocktake_id
							LEFT JOIN product as p on p.product_id = sd.product_id
							LEFT JOIN supplier as s on s.supplier_id = p.supplier_id	
							WHERE sd.stocktake_id in (" & stocktake_reli & ")  " & sql_filter & "
							GROUP BY sd.location_name,sd.product_id 

							UNION

							SELECT
								'NA',
								sf.product_id,
								p1.seller_sku,
								p1.product_name,
								s1.supplier_name,
								0 as 'Conteo1',
								0 as 'Conteo2',
								0 as 'Conteo3'
							FROM
								stocktake_freeze as sf
							INNER JOIN product as p1 on p1.product_id = sf.product_id
							INNER JOIN supplier as s1 on s1.supplier_id = p1.supplier_id
							LEFT JOIN (
								SELECT 
								sd1.product_id,
								SUM(sd1.quantity) as quantity_c1
								FROM stocktake_detail as sd1
								WHERE sd1.stocktake_id in (" & stocktake_reli & ")
								GROUP BY sd1.product_id
							) as sd on sd.product_id = sf.product_id
							WHERE sd.product_id IS NULL AND sf.stocktake_id = " & stocktake_id & " " & sql_filter2
        ' @location_name is bound once and used by both filter fragments.
        Cmd.Parameters.AddWithValue("@location_name", search_text)
        Dim ds2 = _GetDataSet(Cmd, "ds_orderlist")
        Dim count = ds2.Tables(0).Rows.Count
        If count > 0 Then
            GroupBox2.Text = "Resultado: " & count & " registros"
            DataGridView1.AutoGenerateColumns = False
            ' Same layout as the per-location view: eight text columns plus the checkbox at index
            ' 0.
            DataGridView1.ColumnCount = 8

            Dim Checkboxcolumn As New DataGridViewCheckBoxColumn()
            With Checkboxcolumn
                .HeaderText = ""
                .Width = 25
                .Name = "chk"
            End With
            DataGridView1.Columns.Insert(0, Checkboxcolumn)

            DataGridView1.Columns(1).Name = "location_name"
            DataGridView1.Columns(1).HeaderText = "Ubicacion"
            DataGridView1.Columns(1).DataPropertyName = "location_name"
            DataGridView1.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(1).ReadOnly = True
            DataGridView1.Columns(1).Visible = True

            DataGridView1.Columns(2).Name = "product_id"
            DataGridView1.Columns(2).HeaderText = "SKU"
            DataGridView1.Columns(2).DataPropertyName = "product_id"
            DataGridView1.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(2).ReadOnly = True
            DataGridView1.Columns(2).Visible = True

            DataGridView1.Columns(3).Name = "seller_sku"
            DataGridView1.Columns(3).HeaderText = "SellerSku"
            DataGridView1.Columns(3).DataPropertyName = "seller_sku"
            DataGridView1.Columns(3).ReadOnly = True
            DataGridView1.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells

            DataGridView1.Columns(4).Name = "product_name"
            DataGridView1.Columns(4).HeaderText = "Item"
            DataGridView1.Columns(4).DataPropertyName = "product_name"
            DataGridView1.Columns(4).Width = 300
            DataGridView1.Columns(4).Resizable = DataGridViewTriState.True
            DataGridView1.Columns(4).ReadOnly = True

            DataGridView1.Columns(5).Name = "supplier_name"
            DataGridView1.Columns(5).HeaderText = "Proveedor"
            DataGridView1.Columns(5).DataPropertyName = "supplier_name"
            DataGridView1.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(5).ReadOnly = True

            DataGridView1.Columns(6).Name = "Conteo1"
            DataGridView1.Columns(6).HeaderText = "Conteo1"
            DataGridView1.Columns(6).DataPropertyName = "Conteo1"
            DataGridView1.Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(6).ReadOnly = True

            DataGridView1.Columns(7).Name = "Conteo2"
            DataGridView1.Columns(7).HeaderText = "Conteo2"
            DataGridView1.Columns(7).DataPropertyName = "Conteo2"
            DataGridView1.Columns(7).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(7).ReadOnly = True

            DataGridView1.Columns(8).Name = "Conteo3"
            DataGridView1.Columns(8).HeaderText = "Conteo3"
            DataGridView1.Columns(8).DataPropertyName = "Conteo3"
            DataGridView1.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DataGridView1.Columns(8).ReadOnly = True

            DataGridView1.DataSource = ds2.Tables(0)

        Else
            GroupBox2.Text = "Resultados: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
        End If

    End Sub

    ''' <summary>
    ''' Builds the location list for the chosen aisle and level, then turns on location-by-location
    ''' searching.
    ''' </summary>
    Private Sub LevelCB_SelectedValueChanged(sender As Object, e As EventArgs) Handles LevelCB.SelectedValueChanged
        ' This runs in state 2 or 3. The state is set back to 2 first, so binding LocationListCB
        ' below fires its own change event before FlagLbl becomes 3 and no location search runs
        ' during the bind.
        If FlagLbl.Text >= 2 AndAlso LevelCB.SelectedItem IsNot Nothing Then
            FlagLbl.Text = 2
            Dim warehouse_id As Integer
            Dim aisle As String
            Dim level As String


            warehouse_id = WarehouseIdLbl.Text
            aisle = AisleCB.SelectedValue
            level = LevelCB.SelectedItem.ToString
            Dim Cmd As New MySqlCommand
            Dim ds_1 As DataSet

            ' For warehouse 34 the location text depends on zone_id: the aisle alone, aisle-x,
            ' aisle-x-y, or aisle-x-y-z for any other zone. Other warehouses always use
            ' aisle-x-z-y; aisle A with x 3, z 2 and y 1 gives 'A-3-2-1'. The text built here is
            ' compared character for character with sd.location_name in the search.
            If warehouse_id = 34 Then
                Cmd.CommandText = "SELECT 0 as `key`, '---' as location_name UNION SELECT a.`key`,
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
	                                        a.warehouse_id = " & warehouse_id & " AND
	                                        a.pasillo = @aisle AND
	                                        a.y = @level AND `enable` = 1"
            Else
                Cmd.CommandText = "SELECT 0 as `key`, '---' as location_name UNION SELECT a.`key`,
	                                        CONCAT(a.pasillo, '-', a.x, '-', a.z, '-', a.y ) AS 'location_name' 
                                        FROM
	                                        warehouse_location AS a
                                        WHERE
	                                        a.warehouse_id = " & warehouse_id & " AND
	                                        a.pasillo = @aisle AND
	                                        a.y = @level AND `enable` = 1"
            End If
            Cmd.Parameters.AddWithValue("@aisle", aisle)
            Cmd.Parameters.AddWithValue("@level", level)


            ' Only enabled locations on this aisle and level are listed, alongside a '0'/'---' row
            ' added by the UNION.
            ds_1 = _GetDataSet(Cmd, "ds_1")
            With LocationListCB
                .DataSource = ds_1.Tables(0)
                .DisplayMember = "location_name"
                .ValueMember = "location_name"
                ' The UNION row ensures that index 0 exists even when no location matches.
                .SelectedIndex = 0
            End With

            ds_1.Tables.Clear()

            LocationListCB.Enabled = True
            ' From here on, every LocationListCB change runs a location search, including changes
            ' made by _NextLocation and _PreviusLocation.
            FlagLbl.Text = 3


        End If

    End Sub

    ''' <summary>
    ''' Each move fires LocationListCB's change handler and so runs a search. Past the last entry
    ''' the ComboBox rejects the index with an exception, which is caught here and shown as the
    ''' end-of-list message.
    ''' </summary>
    Private Sub _NextLocation()
        Dim position = LocationListCB.SelectedIndex


        Try
            LocationListCB.SelectedIndex = (position + 1)
        Catch ex As Exception
            MsgBox("No hay mas ubicaciones en la lista")
        End Try
    End Sub

    ''' <summary>
    ''' At index 0 only the message is shown. Stepping back onto index 0 selects '---', which lists
    ''' all locations because the name is too short to filter.
    ''' </summary>
    Private Sub _PreviusLocation()
        Dim position = LocationListCB.SelectedIndex
        Try
            If position > 0 Then
                LocationListCB.SelectedIndex = (position - 1)
            Else
                MsgBox("No hay mas ubicaciones en la lista")
            End If
        Catch ex As Exception
            MsgBox("No hay mas ubicaciones en la lista")
        End Try
    End Sub


    ''' <summary>
    ''' Button5 steps forward through LocationListCB and Button4 steps back.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        _NextLocation()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        _PreviusLocation()
    End Sub
End Class
