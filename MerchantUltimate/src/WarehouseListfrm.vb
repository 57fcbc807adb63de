Imports MySqlConnector
''' <summary>
''' Catalogue of warehouses (type 1 own, 3 dropshipping supplier). Buscar lists those whose name,
''' reference or city contain the search text; an empty search lists them all.
''' </summary>
Public Class WarehouseListfrm

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        _SearchWarehouseList()
    End Sub

    Private Sub _SearchWarehouseList()
        DataGridView1.DataSource = Nothing
        Dim cmd As New MySqlCommand
        ' The aliases become the grid headers. In MySQL, CONCAT returns NULL if any part is NULL,
        ' so IFNULL keeps Direccion showing when one address line is missing.
        cmd.CommandText = "SELECT warehouse_id AS 'ID', warehouse_name AS 'Almacen', reference AS 'Referencia', warehouse_type_id AS 'Tipo', " &
                          "company AS 'Empresa', CONCAT(IFNULL(address_1, ''), ' ', IFNULL(address_2, '')) AS 'Direccion', city AS 'Ciudad', " &
                          "state AS 'Estado', zipcode AS 'CP', contact_name AS 'Contacto', contact_phone AS 'Telefono', active AS 'Activo' " &
                          "FROM warehouse WHERE 1=1 "
        ' Any non-empty text filters, even one character, unlike the other lists, which need more
        ' than 3.
        If Len(SearchTxt.Text) > 0 Then
            ' The wildcards are added in SQL, so the parameter carries the raw text, and "Mon"
            ' matches any name, reference or city containing it.
            cmd.CommandText += " AND (warehouse_name LIKE CONCAT('%', @search, '%') OR reference LIKE CONCAT('%', @search, '%') OR city LIKE CONCAT('%', @search, '%'))"
            cmd.Parameters.AddWithValue("@search", SearchTxt.Text)
        End If
        cmd.CommandText += " ORDER BY warehouse_id"

        Dim ds As DataSet = _GetDataSet(cmd, "ds_warehouse_list")
        Dim count As Integer = ds.Tables(0).Rows.Count
        ' The grid was cleared above, so on no results it stays empty.
        If count <= 0 Then
            GroupBox2.Text = "Resultados: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Return
        End If
        GroupBox2.Text = "Resultado: " & count & " registros"
        DataGridView1.DataSource = ds.Tables(0)
    End Sub

End Class
