' Offers a short list of active warehouses and passes the chosen location ID to
' WarehousePurchaseOrderForm, then disposes itself.
Imports MySqlConnector

Public Class WarehousePurchaseOrderRecLocationList
    Private Sub WarehousePurchaseOrderRecLocationList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cmd As New MySqlCommand
        ' Only active rows among the four fixed location IDs are listed, sorted by reference name
        ' (column 2).
        cmd.CommandText = "SELECT location_id, reference AS location_ref_name FROM mu_v_locationinfo WHERE location_id in (36,4,398, 430) AND warehouse_active = 1 order by 2;"
        Dim ds_whlist As DataSet = ModelMain._GetDataSet(cmd, "ds_warehouse_list")
        With WarehouseIdCB
            .DataSource = ds_whlist.Tables(0)
            .DisplayMember = "location_ref_name"
            .ValueMember = "location_id"
            If .Items.Count > 0 Then .SelectedIndex = 0
        End With
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' With an empty list nothing is selected, so the click does nothing and the form stays
        ' open.
        If WarehouseIdCB.SelectedValue Is Nothing Then Exit Sub
        WarehousePurchaseOrderForm.location_id = CInt(WarehouseIdCB.SelectedValue.ToString())
        Me.Dispose()


    End Sub
End Class
