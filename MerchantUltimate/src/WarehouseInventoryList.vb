''' <summary>
''' Stock on hand per product (mu_v_productinfo: the product_location rows of the own warehouses),
''' filtered by text, supplier and with/without stock. A double-click shows where the product is
''' stocked (WarehouseInventoryListStockLocation).
''' </summary>
Public Class WarehouseInventoryList

    Private Sub WarehouseInventoryList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cmd As New MySqlConnector.MySqlCommand
        ' Row 0 is the "any supplier" entry, as in the other warehouse lists.
        cmd.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        Dim ds_supplier As DataSet = _GetDataSet(cmd, "ds_supplier_list")
        With CBSupplier_id
            .DataSource = ds_supplier.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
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

        cmd.CommandText = "SELECT product_id, seller_sku, product_name, supplier_name, qty_onhand FROM mu_v_productinfo WHERE 1=1"
        ' Text of 3 characters or fewer does not filter, as in the other lists.
        If Len(searchTerm) > 3 Then
            cmd.CommandText &= " AND (CAST(product_id AS CHAR) = @search OR seller_sku LIKE @searchLike OR product_name LIKE @searchLike OR codebar = @search)"
            cmd.Parameters.AddWithValue("@search", searchTerm)
            cmd.Parameters.AddWithValue("@searchLike", "%" & searchTerm & "%")
        End If
        If CInt(CBSupplier_id.SelectedValue) <> 0 Then
            cmd.CommandText &= " AND supplier_id = @supplier_id"
            cmd.Parameters.AddWithValue("@supplier_id", CInt(CBSupplier_id.SelectedValue))
        End If
        If Inventory1RB.Checked Then
            cmd.CommandText &= " AND qty_onhand > 0"
        ElseIf Inventory0RB.Checked Then
            cmd.CommandText &= " AND qty_onhand <= 0"
        End If
        cmd.CommandText &= " ORDER BY seller_sku"

        Dim ds As DataSet = _GetDataSet(cmd, "ds_list")
        Dim count As Integer = ds.Tables(0).Rows.Count
        GroupBox2.Text = "Resultado: " & count & " registros"
        MDIParent1.MDIMessage_lbl.Text = "..."
        If count <= 0 Then
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Return
        End If
        DataGridView1.DataSource = ds.Tables(0)
    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        If e.RowIndex < 0 Then Return
        WarehouseInventoryListStockLocation.product_id = DataGridView1.Rows(e.RowIndex).Cells("product_id").Value
        WarehouseInventoryListStockLocation.ShowDialog()
    End Sub

    ''' <summary>
    ''' The grid's rows as an Excel book under C:\MerchantExport, as the inventory reports export.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        _ExportGridToExcel(DataGridView1, "inventario")
    End Sub

End Class
