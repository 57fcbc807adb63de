' Lists active operators in a combo box and, on the button click, hands the chosen operator id to
' WarehousePurchaseOrderList through its operator_id member before closing the form.
Imports MySqlConnector
Public Class WarehouseOperadorEnRuta
    Private Sub WarehouseOperadorEnRuta_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim cmd As New MySqlCommand
        cmd.CommandText = "SELECT operador_id, fullname FROM operator where active = 1"
        Dim ds As DataSet = _GetDataSet(cmd, "ds_operador_list")
        With OperadorIdCB
            .DataSource = ds.Tables(0)
            .DisplayMember = "fullname"
            .ValueMember = "operador_id"
            ' If there are no active operators the list is empty, so the first item is selected
            ' only when one exists.
            If .Items.Count > 0 Then .SelectedIndex = 0
        End With
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' With no selection the form stays open and operator_id keeps its earlier value.
        If OperadorIdCB.SelectedValue Is Nothing Then Exit Sub
        WarehousePurchaseOrderList.operator_id = CInt(OperadorIdCB.SelectedValue.ToString())
        Me.Dispose()

    End Sub
End Class
