' Lets the user pick a return location: on load a combo box fills with active warehouse locations
' shown as reference/name, and the button copies the chosen id into selected_location_id on both
' ReturnsForm and ReturnList, then disposes this form.
Imports MySqlConnector


Public Class ReturnsLocationList
    Private Sub ReturnsLocationList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cmd As MySqlCommand = New MySqlCommand
        ' ORDER BY 2 sorts by the second selected column, the combined reference/name text, so the
        ' list appears alphabetically by that label.
        cmd.CommandText = "SELECT 	location_id, 	CONCAT( reference, '/', location_name ) AS location_ref_name FROM 	mu_v_locationinfo WHERE 	(location_type_id IN ( 2, 6, 9 ) or location_id = 398) 	AND warehouse_active = 1 ORDER BY 	2"
        Dim ds As DataSet = _GetDataSet(cmd, "ds_warehouse_list")
        With WarehouseIdCB
            .DataSource = ds.Tables(0)
            .DisplayMember = "location_ref_name"
            .ValueMember = "location_id"
            .SelectedIndex = 0
        End With
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim location_id As String = WarehouseIdCB.SelectedValue.ToString
        ReturnsForm.selected_location_id = CInt(location_id)
        ReturnList.selected_location_id = CInt(location_id)
        Me.Dispose()
    End Sub
End Class
