''' <summary>
''' Stock per location (mu_v_product_to_location): every product a location holds, for one location
''' or all, filtered by text. A double-click shows where else the product is stocked.
''' </summary>
Public Class WarehouseInventoryListByLocation

    ''' <summary>
    ''' Fills the location filter before any search runs: each active location of an active
    ''' warehouse, shown as reference/location_name, plus the id-0 row.
    ''' </summary>
    Private Sub WarehouseInventoryListByLocation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cmd As New MySqlConnector.MySqlCommand
        ' Row 0 ('--') means every location. Same list as WarehouseTransferForm's locations.
        cmd.CommandText = "SELECT 0 as location_id, '--' as location_name_concat UNION SELECT location_id,CONCAT(reference,'/',location_name) AS location_name_concat FROM mu_v_locationinfo WHERE active=1 and warehouse_active = 1 ORDER BY 2"
        Dim ds_location_list As DataSet = _GetDataSet(cmd, "ds_location_list")
        With LocationCB
            .DataSource = ds_location_list.Tables(0)
            .DisplayMember = "location_name_concat"
            .ValueMember = "location_id"
            ' Index 0 is the first row after the ORDER BY 2 text sort; the filter below treats
            ' only the id-0 row as all locations.
            .SelectedIndex = 0
        End With
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        _Search()
    End Sub

    Public Sub _Search()
        Dim cmd As New MySqlConnector.MySqlCommand
        Dim searchTerm As String = SearchTxt.Text

        DataGridView1.DataSource = Nothing
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."

        ' Only zero balances are dropped, so a location with a negative quantity still appears.
        cmd.CommandText = "SELECT CONCAT(a.reference,'/',a.location_name) AS location_reference, a.product_id, p.seller_sku, p.product_name, a.quantity FROM mu_v_product_to_location AS a INNER JOIN product AS p ON p.product_id = a.product_id WHERE a.quantity <> 0"
        ' A SelectedValue of 0 adds no condition, so every location's rows are returned.
        If CInt(LocationCB.SelectedValue) <> 0 Then
            cmd.CommandText &= " AND a.location_id = @location_id"
            cmd.Parameters.AddWithValue("@location_id", CInt(LocationCB.SelectedValue))
        End If
        ' "ABC" searches nothing, while "ABCD" matches an exact product id or any sku or name
        ' containing it; unlike the per-product list, codebar is not compared here.
        If Len(searchTerm) > 3 Then
            cmd.CommandText &= " AND (CAST(a.product_id AS CHAR) = @search OR p.seller_sku LIKE @searchLike OR p.product_name LIKE @searchLike)"
            cmd.Parameters.AddWithValue("@search", searchTerm)
            cmd.Parameters.AddWithValue("@searchLike", "%" & searchTerm & "%")
        End If
        ' Column 1 is location_reference, so rows group by location and then run by seller sku
        ' within each.
        cmd.CommandText &= " ORDER BY 1, p.seller_sku"

        Dim ds As DataSet = _GetDataSet(cmd, "ds_list")
        Dim count As Integer = ds.Tables(0).Rows.Count
        GroupBox2.Text = "Resultado: " & count & " registros"
        MDIParent1.MDIMessage_lbl.Text = "..."
        ' The grid was emptied before the query, so on no rows it stays empty while the count
        ' label shows 0.
        If count <= 0 Then
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Return
        End If
        DataGridView1.DataSource = ds.Tables(0)
    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' A negative row index is the header row, which has no product.
        If e.RowIndex < 0 Then Return
        WarehouseInventoryListStockLocation.product_id = DataGridView1.Rows(e.RowIndex).Cells("product_id").Value
        WarehouseInventoryListStockLocation.ShowDialog()
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' The file name base differs from the per-product list's "inventario", so the two exports
        ' can be told apart.
        _ExportGridToExcel(DataGridView1, "inventario_ubicacion")
    End Sub

End Class
