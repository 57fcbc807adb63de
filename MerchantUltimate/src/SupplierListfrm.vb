Imports MySqlConnector
''' <summary>
''' Catalogue of suppliers. Buscar lists the suppliers whose name, fiscal name or RFC contain the
''' search text; an empty search lists them all.
''' </summary>
Public Class SupplierListfrm

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        _SearchSupplierList()
    End Sub

    ''' <summary>
    ''' Each search rebuilds the grid from scratch. The grid is emptied first, so a search that
    ''' finds nothing leaves no rows from the previous search on screen.
    ''' </summary>
    Private Sub _SearchSupplierList()
        DataGridView1.DataSource = Nothing
        Dim cmd As New MySqlCommand
        ' "WHERE 1=1" lets the optional search clause below always start with AND, whether or not
        ' any search text was typed.
        cmd.CommandText = "SELECT supplier_id AS 'ID', supplier_name AS 'Proveedor', supplier_fiscal_name AS 'RazonSocial', supplier_tax_id AS 'RFC', " &
                          "contact_name AS 'Contacto', contact_email AS 'Email', contact_phone AS 'Telefono', supplier_zipcode AS 'CP', " &
                          "zone AS 'Zona', supplier_category AS 'Categoria', active AS 'Activo' FROM supplier WHERE 1=1 "
        If Len(SearchTxt.Text) > 0 Then
            ' The single @search parameter is used three times and matched as a substring. For
            ' example, "ab" matches any supplier whose name, fiscal name or RFC contains "ab"
            ' anywhere.
            cmd.CommandText += " AND (supplier_name LIKE CONCAT('%', @search, '%') OR supplier_fiscal_name LIKE CONCAT('%', @search, '%') OR supplier_tax_id LIKE CONCAT('%', @search, '%'))"
            cmd.Parameters.AddWithValue("@search", SearchTxt.Text)
        End If
        cmd.CommandText += " ORDER BY supplier_name"

        Dim ds As DataSet = _GetDataSet(cmd, "ds_supplier_list")
        Dim count As Integer = ds.Tables(0).Rows.Count
        ' When there are no rows, the grid stays empty because DataSource was cleared above, and
        ' the group caption shows 0 before the message box appears.
        If count <= 0 Then
            GroupBox2.Text = "Resultados: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Return
        End If
        GroupBox2.Text = "Resultado: " & count & " registros"
        DataGridView1.DataSource = ds.Tables(0)
    End Sub

End Class
