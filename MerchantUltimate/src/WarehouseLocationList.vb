' Fills a combo box with warehouses whose type id is 1 or 2, listed by reference, and closes the
' form when the button is clicked.
Imports MySqlConnector
Public Class WarehouseLocationList
    Private Sub WarehouseLocationList_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim cmd As New MySqlCommand
        ' ORDER BY 2 sorts on the second selected column, reference, which is also the text the
        ' combo box shows.
        cmd.CommandText = "SELECT warehouse_id, reference FROM warehouse WHERE warehouse_type_id IN (1,2) ORDER BY 2"
        Dim ds As DataSet = _GetDataSet(cmd, "ds_warehouse_list")
        With WarehouseIdCB
            .DataSource = ds.Tables(0)
            .DisplayMember = "reference"
            .ValueMember = "warehouse_id"
            .SelectedIndex = 0
        End With

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim str_warehouse_id As String = WarehouseIdCB.SelectedValue.ToString()
        Me.Dispose()

    End Sub
End Class
