Imports MySqlConnector

''' <summary>
''' Loads active warehouses of type 1 into a combo box when the form opens, then on button click
''' passes the chosen warehouse id to the delivery order list and sale order detail screens and
''' disposes itself.
''' </summary>
Public Class AsignarWarehouseList
    Private Sub AsignarWarehouseList_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim cmd As New MySqlCommand
        ' ORDER BY 2 sorts by reference, the column shown in the list.
        cmd.CommandText = "SELECT warehouse_id, reference FROM warehouse WHERE warehouse_type_id = 1 AND active = 1 ORDER BY 2"
        Dim ds As DataSet
        ds = _GetDataSet(cmd, "ds_warehouse_list")
        With WarehouseIdCB
            .DataSource = ds.Tables(0)
            .DisplayMember = "reference"
            .ValueMember = "warehouse_id"
            ' Selecting the first entry gives a value at once; when no warehouse matches, nothing
            ' is selected and the button click exits without doing anything.
            If .Items.Count > 0 Then .SelectedIndex = 0
        End With

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        If WarehouseIdCB.SelectedValue Is Nothing Then Exit Sub
        Dim warehouseId As String = WarehouseIdCB.SelectedValue.ToString()
        ' Both screens receive the same warehouse id.
        WarehouseDeliveryOrderList.asignar_warehouse_id = CInt(warehouseId)
        SaleOrderDetailForm.asignar_warehouse_id = CInt(warehouseId)
        Me.Dispose()

    End Sub

End Class
