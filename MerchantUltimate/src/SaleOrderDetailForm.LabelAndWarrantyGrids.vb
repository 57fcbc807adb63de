Imports MySqlConnector

Partial Public Class SaleOrderDetailForm
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Fills the return-label grid with this order's shipping_label_info rows of shipment_type 2.
    ''' The forward and warranty loaders use types 1 and 3 on the same table.
    ''' </summary>
    Public Sub _loadReturnLabels()

        ' The grid is emptied before querying, so an order with no labels shows an empty grid
        ' rather than the previous order's rows.
        Me.DataGridViewReturnLabel.Columns.Clear()
        ' Unbinding the previous order's table leaves the grid with neither columns nor data, and
        ' that is the state it keeps when the query below returns no rows.
        Me.DataGridViewReturnLabel.DataSource = Nothing

        ' Only CommandText is set on this command before it is handed to _GetDataTable. No
        ' connection, parameters or timeout are assigned to it in this method.
        Dim cmd As New MySqlCommand
        ' Implicit String-to-Integer conversion. Empty or non-numeric text raises
        ' InvalidCastException here, before any query runs.
        Dim _sale_order_id As Integer = Me.SaleOrderIdTxt.Text

        ' The order id is joined into the SQL as an Integer, so the text "1052" produces the
        ' clause a.sale_order_id = 1052 AND a.shipment_type = 2. The INNER JOIN on user keeps only
        ' labels whose user_id has a matching user row. Rows are sorted with the latest
        ' date_created first, while the forward and warranty loaders sort by key.
        cmd.CommandText = "SELECT
	                            a.`key`,
	                            a.sale_order_id,
	                            a.tracking_number,
	                            a.carrier_name,
	                            a.service_type,
	                            a.shipment_cost,
	                            a.user_id,
	                            a.date_created,
	                            c.user_fullname
                            FROM
	                            shipping_label_info AS a
                            INNER JOIN `user` AS c ON a.user_id = c.user_id
                            WHERE
	                            a.sale_order_id = " & _sale_order_id & " AND a.shipment_type = 2
                            ORDER BY
	                            a.date_created DESC"

        ' The whole result is loaded at once and later becomes the grid's DataSource, so the
        ' DataTable's column names are the names that each DataPropertyName below must match.
        Dim dt As DataTable = _GetDataTable(cmd)
        ' _Counter only decides whether the grid gets built. Nothing reads it after the If below.
        Dim _Counter As Integer
        ' A Nothing table is handled like zero rows, so the grid is left empty with no columns.
        If dt Is Nothing Then
            _Counter = 0
        Else
            _Counter = dt.Rows.Count
        End If

        ' With zero rows nothing below runs, so the grid stays in the cleared state from the top
        ' of the method. AutoGenerateColumns and ColumnCount keep whatever values they already
        ' had.
        If _Counter > 0 Then

            ' With auto-generation off, only the columns defined below are shown. The key,
            ' sale_order_id and user_id fields that the query also returns stay hidden.
            Me.DataGridViewReturnLabel.AutoGenerateColumns = False
            ' This creates six text columns at indexes 0 to 5. A seventh column needs this count
            ' raised first, or Columns(6) is out of range.
            Me.DataGridViewReturnLabel.ColumnCount = 6

            ' Column indexes fix the display order from left to right: carrier, service, tracking
            ' number, cost, date, user. Name is what a lookup such as Columns("carrier_name")
            ' uses, and here it equals the source field name.
            Me.DataGridViewReturnLabel.Columns(0).Name = "carrier_name"
            ' HeaderText is only the caption the user sees and plays no part in binding, so these
            ' Spanish labels can change without touching the query.
            Me.DataGridViewReturnLabel.Columns(0).HeaderText = "Paqueteria"
            ' DataPropertyName must match a column name in the SELECT list exactly, or the cell
            ' stays blank after binding.
            Me.DataGridViewReturnLabel.Columns(0).DataPropertyName = "carrier_name"
            ' Read-only cells keep the user from editing the bound DataTable's values through this
            ' grid.
            Me.DataGridViewReturnLabel.Columns(0).ReadOnly = True
            ' DisplayedCells fits the width to the widest value among the rows currently on
            ' screen, including the header, so the width can change as the user scrolls.
            Me.DataGridViewReturnLabel.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridViewReturnLabel.Columns(0).Resizable = DataGridViewTriState.True

            Me.DataGridViewReturnLabel.Columns(1).Name = "service_type"
            Me.DataGridViewReturnLabel.Columns(1).HeaderText = "Servicio"
            Me.DataGridViewReturnLabel.Columns(1).DataPropertyName = "service_type"
            Me.DataGridViewReturnLabel.Columns(1).ReadOnly = True
            Me.DataGridViewReturnLabel.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridViewReturnLabel.Columns(1).Resizable = DataGridViewTriState.True

            Me.DataGridViewReturnLabel.Columns(2).Name = "tracking_number"
            Me.DataGridViewReturnLabel.Columns(2).HeaderText = "NoGuia"
            Me.DataGridViewReturnLabel.Columns(2).DataPropertyName = "tracking_number"
            Me.DataGridViewReturnLabel.Columns(2).ReadOnly = True
            Me.DataGridViewReturnLabel.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridViewReturnLabel.Columns(2).Resizable = DataGridViewTriState.True

            Me.DataGridViewReturnLabel.Columns(3).Name = "shipment_cost"
            Me.DataGridViewReturnLabel.Columns(3).HeaderText = "Costo"
            ' No DefaultCellStyle.Format is set, so the cost shows in the default text form of
            ' whatever value the DataTable holds.
            Me.DataGridViewReturnLabel.Columns(3).DataPropertyName = "shipment_cost"
            Me.DataGridViewReturnLabel.Columns(3).ReadOnly = True
            Me.DataGridViewReturnLabel.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.DataGridViewReturnLabel.Columns(3).Resizable = DataGridViewTriState.True

            ' date_created also has no format set, so it shows in the default date and time text
            ' of the current culture.
            Me.DataGridViewReturnLabel.Columns(4).Name = "date_created"
            Me.DataGridViewReturnLabel.Columns(4).HeaderText = "FechaGarantia"
            Me.DataGridViewReturnLabel.Columns(4).DataPropertyName = "date_created"
            Me.DataGridViewReturnLabel.Columns(4).ReadOnly = True
            ' Date and user columns do not auto-size, so they keep their default width, but the
            ' user can still drag them wider.
            Me.DataGridViewReturnLabel.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            Me.DataGridViewReturnLabel.Columns(4).Resizable = DataGridViewTriState.True

            ' user_fullname is the one displayed field that comes from the joined user table
            ' rather than from shipping_label_info.
            Me.DataGridViewReturnLabel.Columns(5).Name = "user_fullname"
            Me.DataGridViewReturnLabel.Columns(5).HeaderText = "Usuario"
            Me.DataGridViewReturnLabel.Columns(5).DataPropertyName = "user_fullname"
            Me.DataGridViewReturnLabel.Columns(5).ReadOnly = True
            Me.DataGridViewReturnLabel.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            Me.DataGridViewReturnLabel.Columns(5).Resizable = DataGridViewTriState.True

            ' Binding happens last, after the columns exist, so the data maps onto these
            ' predefined columns instead of generating new ones.
            Me.DataGridViewReturnLabel.DataSource = dt

        End If

    End Sub

    ''' <summary>
    ''' Fills the warranty-label grid with shipment_type 3 rows, newest key first. Unlike the return
    ''' grid, it also shows the key column.
    ''' </summary>
    Public Sub _loadWarrantyLabels()

        ' Same reset as the return-label loader, so an order with no warranty labels shows a blank
        ' grid instead of a previous order's rows.
        Me.WarrantyDataGridView.Columns.Clear()
        Me.WarrantyDataGridView.DataSource = Nothing

        Dim cmd As New MySqlCommand
        ' The id is read again from the text box, so each loader reflects whatever SaleOrderIdTxt
        ' holds at the moment it is called. The four loaders share no stored id.
        Dim _sale_order_id As Integer = Me.SaleOrderIdTxt.Text

        ' key is wrapped in backticks because KEY is a reserved word in MySQL. Type 3 picks the
        ' warranty labels, and sorting by key descending shows keys 7, 9 and 8 as 9, 8, 7.
        cmd.CommandText = "SELECT
	                            a.`key`,
	                            a.sale_order_id,
	                            a.tracking_number,
	                            a.carrier_name,
	                            a.service_type,
	                            a.shipment_cost,
	                            a.user_id,
	                            a.date_created,
	                            c.user_fullname
                            FROM
	                            shipping_label_info AS a
                            INNER JOIN `user` AS c ON a.user_id = c.user_id
                            WHERE
	                            a.sale_order_id = " & _sale_order_id & " AND a.shipment_type = 3
                            ORDER BY
	                            a.`key` DESC"

        ' As in the return loader, a Nothing table and an empty table both leave this grid blank.
        Dim dt As DataTable = _GetDataTable(cmd)
        Dim _Counter As Integer
        If dt Is Nothing Then
            _Counter = 0
        Else
            _Counter = dt.Rows.Count
        End If

        If _Counter > 0 Then

            ' With auto-generation off, the sale_order_id and user_id fields stay out of the grid
            ' even though the query returns them.
            Me.WarrantyDataGridView.AutoGenerateColumns = False
            ' Seven columns here, because index 6 holds the label key.
            Me.WarrantyDataGridView.ColumnCount = 7

            ' Columns 0 to 5 repeat the return grid's names and bindings, so code that reads a
            ' cell by one of these six names works the same on both grids.
            Me.WarrantyDataGridView.Columns(0).Name = "carrier_name"
            Me.WarrantyDataGridView.Columns(0).HeaderText = "Paqueteria"
            Me.WarrantyDataGridView.Columns(0).DataPropertyName = "carrier_name"
            Me.WarrantyDataGridView.Columns(0).ReadOnly = True
            Me.WarrantyDataGridView.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.WarrantyDataGridView.Columns(0).Resizable = DataGridViewTriState.True

            Me.WarrantyDataGridView.Columns(1).Name = "service_type"
            Me.WarrantyDataGridView.Columns(1).HeaderText = "Servicio"
            Me.WarrantyDataGridView.Columns(1).DataPropertyName = "service_type"
            Me.WarrantyDataGridView.Columns(1).ReadOnly = True
            Me.WarrantyDataGridView.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.WarrantyDataGridView.Columns(1).Resizable = DataGridViewTriState.True

            Me.WarrantyDataGridView.Columns(2).Name = "tracking_number"
            Me.WarrantyDataGridView.Columns(2).HeaderText = "NoGuia"
            Me.WarrantyDataGridView.Columns(2).DataPropertyName = "tracking_number"
            Me.WarrantyDataGridView.Columns(2).ReadOnly = True
            Me.WarrantyDataGridView.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.WarrantyDataGridView.Columns(2).Resizable = DataGridViewTriState.True

            Me.WarrantyDataGridView.Columns(3).Name = "shipment_cost"
            Me.WarrantyDataGridView.Columns(3).HeaderText = "Costo"
            Me.WarrantyDataGridView.Columns(3).DataPropertyName = "shipment_cost"
            Me.WarrantyDataGridView.Columns(3).ReadOnly = True
            Me.WarrantyDataGridView.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.WarrantyDataGridView.Columns(3).Resizable = DataGridViewTriState.True


            Me.WarrantyDataGridView.Columns(4).Name = "date_created"
            Me.WarrantyDataGridView.Columns(4).HeaderText = "FechaGarantia"
            Me.WarrantyDataGridView.Columns(4).DataPropertyName = "date_created"
            Me.WarrantyDataGridView.Columns(4).ReadOnly = True
            ' The date column has a fixed width here, as in the return grid, and the user can
            ' still widen it.
            Me.WarrantyDataGridView.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            Me.WarrantyDataGridView.Columns(4).Resizable = DataGridViewTriState.True

            Me.WarrantyDataGridView.Columns(5).Name = "user_fullname"
            Me.WarrantyDataGridView.Columns(5).HeaderText = "Usuario"
            Me.WarrantyDataGridView.Columns(5).DataPropertyName = "user_fullname"
            Me.WarrantyDataGridView.Columns(5).ReadOnly = True
            Me.WarrantyDataGridView.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            Me.WarrantyDataGridView.Columns(5).Resizable = DataGridViewTriState.True

            ' The backticked name in the SELECT reaches the DataTable as plain key, so
            ' DataPropertyName needs no backticks.
            Me.WarrantyDataGridView.Columns(6).Name = "key"
            Me.WarrantyDataGridView.Columns(6).HeaderText = "key"
            Me.WarrantyDataGridView.Columns(6).DataPropertyName = "key"
            Me.WarrantyDataGridView.Columns(6).ReadOnly = True
            ' Keeping this column visible places the label key at the right edge, after the user
            ' name.
            Me.WarrantyDataGridView.Columns(6).Visible = True
            Me.WarrantyDataGridView.Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            Me.WarrantyDataGridView.Columns(6).Resizable = DataGridViewTriState.True

            ' Binding after all seven columns exist maps each DataTable field onto the column with
            ' the same DataPropertyName.
            Me.WarrantyDataGridView.DataSource = dt

        End If

    End Sub

    ''' <summary>
    ''' Lists the warranty orders raised from this order, matched on sale_order_origen_warranty_id.
    ''' </summary>
    Public Sub _loadSalesOrdersWarrantys()

        ' Reset first, so an order that has no warranty orders shows an empty grid.
        Me.SalesOrdersWarrantysDataGridView.Columns.Clear()
        Me.SalesOrdersWarrantysDataGridView.DataSource = Nothing

        Dim cmd As New MySqlCommand
        ' The current id is matched against sale_order_origen_warranty_id, so the grid lists
        ' orders raised from this one, not the order itself. For id 1052 it finds every warranty
        ' row whose origin is 1052, highest warranty id first.
        Dim _sale_order_id As Integer = Me.SaleOrderIdTxt.Text

        ' All joins are LEFT JOINs, so a warranty row is listed even without a matching user,
        ' order header or status. The missing name or status then shows as a blank cell.
        cmd.CommandText = "Select
                                a.sale_order_warranty_id as garantia,
                                d.status_name as Estatus,
                                b.user_fullname as usuario
                            From
                                sales_orders_warrantys As a
                            Left Join `user` AS b ON a.user_id = b.user_id
                            Left Join `sale_order_header` AS c on a.sale_order_warranty_id=c.sale_order_id
                            Left Join `sale_order_status` AS d on c.sale_order_status_id=d.sale_order_status_id
                            WHERE a.sale_order_origen_warranty_id = " & _sale_order_id & " ORDER BY a.sale_order_warranty_id DESC;"

        ' A Nothing or empty result leaves this grid blank.
        Dim dt As DataTable = _GetDataTable(cmd)
        Dim _Counter As Integer
        If dt Is Nothing Then
            _Counter = 0
        Else
            _Counter = dt.Rows.Count
        End If

        If _Counter > 0 Then

            ' With auto-generation off, the three columns defined below are the only ones shown,
            ' in this order.
            Me.SalesOrdersWarrantysDataGridView.AutoGenerateColumns = False
            ' Three columns, one for each alias in the SELECT list.
            Me.SalesOrdersWarrantysDataGridView.ColumnCount = 3
            ' WinForms does not accept a row header width below 4, so 4 is the narrowest setting
            ' allowed.
            Me.SalesOrdersWarrantysDataGridView.RowHeadersWidth = 4
            ' Name, caption and DataPropertyName all equal the alias garantia from the SELECT, so
            ' renaming that alias means changing DataPropertyName too.
            Me.SalesOrdersWarrantysDataGridView.Columns(0).Name = "garantia"
            Me.SalesOrdersWarrantysDataGridView.Columns(0).HeaderText = "garantia"
            Me.SalesOrdersWarrantysDataGridView.Columns(0).DataPropertyName = "garantia"
            Me.SalesOrdersWarrantysDataGridView.Columns(0).ReadOnly = True
            Me.SalesOrdersWarrantysDataGridView.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.SalesOrdersWarrantysDataGridView.Columns(0).Resizable = DataGridViewTriState.True

            ' Estatus is reached through the order header and then sale_order_status. If either
            ' LEFT JOIN finds no row, this cell is empty.
            Me.SalesOrdersWarrantysDataGridView.Columns(1).Name = "Estatus"
            Me.SalesOrdersWarrantysDataGridView.Columns(1).HeaderText = "Estatus"
            Me.SalesOrdersWarrantysDataGridView.Columns(1).DataPropertyName = "Estatus"
            Me.SalesOrdersWarrantysDataGridView.Columns(1).ReadOnly = True
            Me.SalesOrdersWarrantysDataGridView.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.SalesOrdersWarrantysDataGridView.Columns(1).Resizable = DataGridViewTriState.True

            ' The column Name differs from its DataPropertyName. Binding uses the alias "usuario",
            ' while code that looks this column up by name must use "Creada por".
            Me.SalesOrdersWarrantysDataGridView.Columns(2).Name = "Creada por"
            Me.SalesOrdersWarrantysDataGridView.Columns(2).HeaderText = "Usuario"
            ' Binding follows the alias usuario from the SELECT, not the underlying user_fullname
            ' field.
            Me.SalesOrdersWarrantysDataGridView.Columns(2).DataPropertyName = "usuario"
            Me.SalesOrdersWarrantysDataGridView.Columns(2).ReadOnly = True
            Me.SalesOrdersWarrantysDataGridView.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.SalesOrdersWarrantysDataGridView.Columns(2).Resizable = DataGridViewTriState.True

            ' Binding last fills the three predefined columns from dt.
            Me.SalesOrdersWarrantysDataGridView.DataSource = dt

        End If

    End Sub

    ''' <summary>
    ''' Fills the forward-label grid with shipment_type 1 rows, newest key first, including the key
    ''' column.
    ''' </summary>
    Public Sub _loadForwardLabels()

        ' Reset as in the other loaders, so the forward grid never keeps another order's labels.
        Me.ForwardLabelsGridView.Columns.Clear()
        Me.ForwardLabelsGridView.DataSource = Nothing

        Dim cmd As New MySqlCommand
        ' The grid was already cleared above, so text in SaleOrderIdTxt that isn't a whole number
        ' stops the method here and leaves the forward grid empty.
        Dim _sale_order_id As Integer = Me.SaleOrderIdTxt.Text

        ' Type 1 picks the forward labels. Apart from that filter the SQL matches the warranty
        ' loader's, and the grids bind by field name, so any change to the selected fields has to
        ' be made in all three label queries.
        cmd.CommandText = "SELECT
	                            a.`key`,
	                            a.sale_order_id,
	                            a.tracking_number,
	                            a.carrier_name,
	                            a.service_type,
	                            a.shipment_cost,
	                            a.user_id,
	                            a.date_created,
	                            c.user_fullname
                            FROM
	                            shipping_label_info AS a
                            INNER JOIN `user` AS c ON a.user_id = c.user_id
                            WHERE
	                            a.sale_order_id = " & _sale_order_id & " AND a.shipment_type = 1
                            ORDER BY
	                            a.`key` DESC"

        ' A Nothing or empty result leaves the forward grid without columns or data.
        Dim dt As DataTable = _GetDataTable(cmd)
        Dim _Counter As Integer
        If dt Is Nothing Then
            _Counter = 0
        Else
            _Counter = dt.Rows.Count
        End If

        If _Counter > 0 Then

            ' With auto-generation off, sale_order_id and user_id stay hidden and only the seven
            ' mapped fields appear.
            Me.ForwardLabelsGridView.AutoGenerateColumns = False
            ' Seven columns; index 6 shows the label key, as in the warranty-label grid.
            Me.ForwardLabelsGridView.ColumnCount = 7

            Me.ForwardLabelsGridView.Columns(0).Name = "carrier_name"
            Me.ForwardLabelsGridView.Columns(0).HeaderText = "Paqueteria"
            Me.ForwardLabelsGridView.Columns(0).DataPropertyName = "carrier_name"
            Me.ForwardLabelsGridView.Columns(0).ReadOnly = True
            Me.ForwardLabelsGridView.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.ForwardLabelsGridView.Columns(0).Resizable = DataGridViewTriState.True

            Me.ForwardLabelsGridView.Columns(1).Name = "service_type"
            Me.ForwardLabelsGridView.Columns(1).HeaderText = "Servicio"
            Me.ForwardLabelsGridView.Columns(1).DataPropertyName = "service_type"
            Me.ForwardLabelsGridView.Columns(1).ReadOnly = True
            Me.ForwardLabelsGridView.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.ForwardLabelsGridView.Columns(1).Resizable = DataGridViewTriState.True

            Me.ForwardLabelsGridView.Columns(2).Name = "tracking_number"
            Me.ForwardLabelsGridView.Columns(2).HeaderText = "NoGuia"
            Me.ForwardLabelsGridView.Columns(2).DataPropertyName = "tracking_number"
            Me.ForwardLabelsGridView.Columns(2).ReadOnly = True
            Me.ForwardLabelsGridView.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.ForwardLabelsGridView.Columns(2).Resizable = DataGridViewTriState.True

            Me.ForwardLabelsGridView.Columns(3).Name = "shipment_cost"
            Me.ForwardLabelsGridView.Columns(3).HeaderText = "Costo"
            Me.ForwardLabelsGridView.Columns(3).DataPropertyName = "shipment_cost"
            Me.ForwardLabelsGridView.Columns(3).ReadOnly = True
            Me.ForwardLabelsGridView.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            Me.ForwardLabelsGridView.Columns(3).Resizable = DataGridViewTriState.True

            Me.ForwardLabelsGridView.Columns(4).Name = "date_created"
            ' This grid captions date_created as FechaCreacion, while the return and warranty
            ' grids caption the same field FechaGarantia.
            Me.ForwardLabelsGridView.Columns(4).HeaderText = "FechaCreacion"
            Me.ForwardLabelsGridView.Columns(4).DataPropertyName = "date_created"
            Me.ForwardLabelsGridView.Columns(4).ReadOnly = True
            Me.ForwardLabelsGridView.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            Me.ForwardLabelsGridView.Columns(4).Resizable = DataGridViewTriState.True

            Me.ForwardLabelsGridView.Columns(5).Name = "user_fullname"
            Me.ForwardLabelsGridView.Columns(5).HeaderText = "Usuario"
            Me.ForwardLabelsGridView.Columns(5).DataPropertyName = "user_fullname"
            Me.ForwardLabelsGridView.Columns(5).ReadOnly = True
            Me.ForwardLabelsGridView.Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            Me.ForwardLabelsGridView.Columns(5).Resizable = DataGridViewTriState.True

            ' The key column sits at index 6, the same position it has in the warranty grid.
            Me.ForwardLabelsGridView.Columns(6).Name = "key"
            Me.ForwardLabelsGridView.Columns(6).HeaderText = "key"
            Me.ForwardLabelsGridView.Columns(6).DataPropertyName = "key"
            Me.ForwardLabelsGridView.Columns(6).ReadOnly = True
            Me.ForwardLabelsGridView.Columns(6).Visible = True
            Me.ForwardLabelsGridView.Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
            Me.ForwardLabelsGridView.Columns(6).Resizable = DataGridViewTriState.True

            ' Binding happens only after the seven columns are configured, so the rows fill them
            ' instead of generating new ones.
            Me.ForwardLabelsGridView.DataSource = dt

        End If

    End Sub

End Class
