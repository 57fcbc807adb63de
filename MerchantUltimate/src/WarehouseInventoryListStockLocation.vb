''' <summary>
''' Dialog: where a product is stocked. The caller sets product_id before ShowDialog; every
''' location holding it (mu_v_product_to_location) is listed with its quantity.
''' </summary>
Public Class WarehouseInventoryListStockLocation

    Public product_id As String = "0"

    ''' <summary>
    ''' The callers reuse the default instance with another product_id each time, so the rows are
    ''' loaded whenever the dialog is shown, not only on its first Load.
    ''' </summary>
    Private Sub WarehouseInventoryListStockLocation_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        If Me.Visible Then _loadStock()
    End Sub

    Public Sub _loadStock()
        Dim cmd As New MySqlConnector.MySqlCommand
        cmd.CommandText = "SELECT CONCAT(seller_sku, ' - ', product_name) FROM product WHERE product_id = @product_id"
        cmd.Parameters.AddWithValue("@product_id", product_id)
        ProductLbl.Text = product_id & ": " & _execScalar(cmd)

        cmd.CommandText = "SELECT warehouse_name, reference, location_name, location_type_id, quantity FROM mu_v_product_to_location WHERE product_id = @product_id AND quantity <> 0 ORDER BY warehouse_name, location_name"
        Dim ds As DataSet = _GetDataSet(cmd, "ds_stock_location")
        Dim total As Integer = 0
        For Each row As DataRow In ds.Tables(0).Rows
            total += CInt(row("quantity"))
        Next
        TotalLbl.Text = "Total: " & total
        DataGridView1.DataSource = ds.Tables(0)
    End Sub

End Class
