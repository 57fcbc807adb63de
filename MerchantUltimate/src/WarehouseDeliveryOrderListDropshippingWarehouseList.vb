' Lets the user choose one warehouse from those with warehouse_type_id 3, listed by reference. On
' confirmation, the chosen id is written to WarehouseDeliveryOrderList.dropshipping_warehouse_id
' and this form disposes itself.
Imports MerchantUltimate.ModelMain
Imports Telerik.WinControls.UI
Imports MerchantUltimate.ModelWarehouseInvoice
Public Class WarehouseDeliveryOrderListDropshippingWarehouseList

    Private Sub WarehouseDeliveryOrderListDropshippingWarehouseList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cmd As New MySqlConnector.MySqlCommand
        ' "ORDER BY 2" sorts by the second selected column, reference.
        cmd.CommandText = "SELECT warehouse_id, reference FROM warehouse WHERE warehouse_type_id = 3 ORDER BY 2"
        Dim ds_warehouse_list As DataSet = _GetDataSet(cmd, "ds_warehouse_list")
        With WarehouseIdCB
            .DataSource = ds_warehouse_list.Tables(0)
            .DisplayMember = "reference"
            .ValueMember = "warehouse_id"
            If .Items.Count > 0 Then .SelectedIndex = 0
        End With
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' With no selection, for example an empty list, nothing is stored and the dialog stays
        ' open.
        If WarehouseIdCB.SelectedValue Is Nothing Then Exit Sub
        WarehouseDeliveryOrderList.dropshipping_warehouse_id = CInt(WarehouseIdCB.SelectedValue.ToString())
        Me.Dispose()
    End Sub

End Class
