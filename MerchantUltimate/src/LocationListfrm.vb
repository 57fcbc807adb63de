Imports MySqlConnector
''' <summary>
''' Catalogue of locations with their warehouse. Buscar lists the locations of the chosen
''' warehouse (0 = all) whose name or barcode contain the search text.
''' </summary>
Public Class LocationListfrm

    ''' <summary>
    ''' Fills the warehouse combo on load and starts it on its first entry, the id-0 row, which is
    ''' why the first search covers every warehouse. The search button lists rows from the location
    ''' view, adding the location type through a left join so locations without a type still appear.
    ''' The search text is used untrimmed inside LIKE with wildcards on both ends, so a % or _ typed
    ''' in the box also acts as a wildcard. A warehouse filter is added only for a nonzero
    ''' selection. Results are ordered by warehouse reference, then location name. An empty result
    ''' leaves the grid cleared, sets the count to 0 and shows a warning. Otherwise the table is
    ''' bound and the row count shown.
    ''' </summary>
    Private Sub LocationListfrm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cmd As New MySqlCommand
        ' The id-0 row sorts first by its dashes and means no warehouse filter.
        cmd.CommandText = "SELECT 0 AS 'warehouse_id', '--Todos--' AS 'reference' UNION SELECT warehouse_id, reference FROM warehouse ORDER BY 2"
        Dim ds As DataSet = _GetDataSet(cmd, "ds_warehouse_list")
        With WarehouseIdCB
            .DataSource = ds.Tables(0)
            .DisplayMember = "reference"
            .ValueMember = "warehouse_id"
            .SelectedIndex = 0
        End With
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        _SearchLocationList()
    End Sub

    Private Sub _SearchLocationList()
        DataGridView1.DataSource = Nothing
        Dim cmd As New MySqlCommand
        cmd.CommandText = "SELECT a.location_id AS 'ID', a.reference AS 'Almacen', a.location_name AS 'Ubicacion', b.location_type_name AS 'Tipo', " &
                          "a.barcode AS 'CodigoBarras', a.pasillo AS 'Pasillo', a.x AS 'X', a.y AS 'Nivel', a.active AS 'Activo' " &
                          "FROM mu_v_locationinfo AS a LEFT JOIN location_type AS b ON b.location_type_id = a.location_type_id WHERE 1=1 "
        If Len(SearchTxt.Text) > 0 Then
            cmd.CommandText += " AND (a.location_name LIKE CONCAT('%', @search, '%') OR a.barcode LIKE CONCAT('%', @search, '%'))"
            cmd.Parameters.AddWithValue("@search", SearchTxt.Text)
        End If
        If CInt(WarehouseIdCB.SelectedValue) <> 0 Then
            cmd.CommandText += " AND a.warehouse_id = @warehouse_id"
            cmd.Parameters.AddWithValue("@warehouse_id", WarehouseIdCB.SelectedValue)
        End If
        cmd.CommandText += " ORDER BY a.reference, a.location_name"

        Dim ds As DataSet = _GetDataSet(cmd, "ds_location_list")
        Dim count As Integer = ds.Tables(0).Rows.Count
        If count <= 0 Then
            GroupBox2.Text = "Resultados: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Return
        End If
        GroupBox2.Text = "Resultado: " & count & " registros"
        DataGridView1.DataSource = ds.Tables(0)
    End Sub

End Class
