' Shows, in a read-only grid, the stocktake detail rows captured for one stocktake and one
' location when the form opens. The load handler places the form inside the main MDI window and
' calls _LoadGrid. _LoadGrid reads the stocktake id and location from the form's own label and
' textbox, queries MySQL through _GetDataSet, and either builds and binds the grid or reports that
' nothing matched. Focus then moves to the search box.
Imports MySqlConnector

Public Class WarehouseStockTakeDetailByLocation
    ''' <summary>
    ''' The grid is filled before SearchTxt gets focus, so the search box is only ready after the
    ''' data or the no-results message has been shown.
    ''' </summary>
    Private Sub WarehouseStockTakeDetailByLocation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' My.Forms.MDIParent1 is the default instance, so this form joins that shared parent
        ' window rather than a new one.
        MdiParent = My.Forms.MDIParent1
        _LoadGrid()
        SearchTxt.Select()
    End Sub

    ''' <summary>
    ''' Builds the grid columns by hand and binds them to the query result. It is called only from
    ''' the load handler, so the columns are created once per form instance.
    ''' </summary>
    Private Sub _LoadGrid()
        Dim dsO As DataSet
        Dim cmd As New MySqlCommand
        Dim iStockTakeID As Integer
        Dim iGridCount As Integer
        Dim strLoc As String
        ' The label text is converted implicitly to Integer, so it must hold a whole number or the
        ' assignment throws before any query runs.
        iStockTakeID = StocktakeIDLbl.Text
        strLoc = LocationNameTxt.Text

        'here add sql details for this location
        cmd.CommandText = "SELECT
								sh.stocktake_id,
								w.warehouse_name,
								sh.`name` as 'count_name',
								sh.count as 'NoConteo',
								CASE WHEN sh.warehouse_id = 51 THEN
									(SELECT wl.external_id FROM warehouse_location as wl WHERE CONCAT( wl.zone_id,'-',wl.pasillo, '-', wl.x, '-', wl.z, '-', wl.y ) = sd.location_name LIMIT 1)
								ELSE
									'0'
								END as 'external_id',
	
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
							WHERE sd.stocktake_id = '" & iStockTakeID & "' AND sd.location_name = @location_name
							ORDER BY sd.location_name"
        ' The query joins detail, header, warehouse, user, product and supplier rows. Rows with
        ' product_id 0 show 'Vacio' in the product, SKU, name and supplier columns instead of
        ' values from the left joins. For warehouse 51 only, external_id is found by rebuilding a
        ' location code from warehouse_location columns joined with hyphens, and the first match
        ' is taken. For example, zone A, pasillo 3, x 2, z 1 and y 4 give A-3-2-1-4. Other
        ' warehouses get '0'.
        cmd.Parameters.AddWithValue("@location_name", strLoc)
        ' Only the first table of the returned DataSet is used below.
        dsO = _GetDataSet(cmd, "ds_orderlist")
        ' The row count sets the group box caption and decides whether the grid is built at all.
        iGridCount = dsO.Tables(0).Rows.Count

        If iGridCount > 0 Then

            GroupBox2.Text = "Resultado: " & iGridCount & " registros"
            'LA LISTA
            DataGridView1.AutoGenerateColumns = False
            ' ColumnCount creates twelve text columns at indexes 0 to 11. Inserting the checkbox
            ' at index 0 shifts them to 1 to 12, so the setup below runs from Columns(1) to
            ' Columns(12).
            DataGridView1.ColumnCount = 12
            Dim ColumnChk As New DataGridViewCheckBoxColumn
            ColumnChk.HeaderText = ""
            ColumnChk.Width = 25
            ColumnChk.Name = "chk"
            ' The checkbox column has no DataPropertyName, so it is unbound and starts unchecked
            ' on every row.
            DataGridView1.Columns.Insert(0, ColumnChk)
            'stocktake_id,warehouse_name,NoConteo,location_name,product_id,seller_sku,product_name,supplier_name,quantity,comments,user_name,date_created
            DataGridView1.Columns(1).Name = "stocktake_id"
            ' With AutoGenerateColumns off, a column shows data only through its DataPropertyName.
            ' That name must match a column alias in the query exactly.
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
            DataGridView1.Columns(7).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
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

            ' The data source is bound last, after every column exists. The grid then maps the
            ' first result table onto these columns instead of generating its own.
            DataGridView1.DataSource = dsO.Tables(0)
        Else
            ' With no rows, the grid gets no columns or data source. A critical message box blocks
            ' until it is dismissed.
            GroupBox2.Text = "Resultados: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Sin resultados")
        End If
    End Sub

End Class
