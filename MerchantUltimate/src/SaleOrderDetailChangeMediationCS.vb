' Records a customer-service mediation entry for a sale order. The click handler gathers the order
' id and reference number from labels, the selected status and area, and the typed reason. It then
' inserts one row stamped with the current user and the server time, refreshes the mediation info
' on SaleOrderDetailForm, and closes this form.
Imports MySqlConnector
Public Class SaleOrderDetailChangeMediationCS
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim _Cmd As New MySqlCommand
        Dim _SaleOrderId As Integer
        Dim _ReferenceOrderNumber As String
        Dim _Status As String
        Dim _realReason As String
        Dim _area As String

        ' The label text is converted implicitly to Integer, so a value of 0 skips the insert and
        ' shows the no-order message below.
        _SaleOrderId = SaleOrderIdLbl.Text
        _ReferenceOrderNumber = ReferenceOrderNumberLbl.Text
        ' Status and area need a selection before saving.
        If StatusCSCB.SelectedItem Is Nothing OrElse AreaCB.SelectedItem Is Nothing Then
            MsgBox("Seleccione un estatus y un area", vbInformation, "Aviso")
            Exit Sub
        End If
        _Status = StatusCSCB.SelectedItem.Text
        _realReason = RealReasonTxt.Text
        _area = AreaCB.SelectedItem.Text
        If _SaleOrderId <> 0 Then
            _Cmd.CommandText = "INSERT INTO sale_order_mediation_customer_service(sale_order_id,reference_order_number,status_cs,real_reason,area_cs,user_id,date_created) 
            VALUES(@sale_order_id,@reference_order_number,@status_cs, @real_reason, @area_cs, @user_id, NOW());"
            _Cmd.Parameters.AddWithValue("@sale_order_id", _SaleOrderId)
            _Cmd.Parameters.AddWithValue("@reference_order_number", _ReferenceOrderNumber)
            _Cmd.Parameters.AddWithValue("@status_cs", _Status)
            _Cmd.Parameters.AddWithValue("@real_reason", _realReason)
            _Cmd.Parameters.AddWithValue("@area_cs", _area)
            ' The user id is the current text of the label on MDIParent1 at save time.
            _Cmd.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
            _InsertUpdateData(_Cmd)
            ' The reload runs after the insert so the detail form shows the new row, looked up by
            ' reference number rather than by order id.
            SaleOrderDetailForm._loadMediationCustomerServiceInfo(_ReferenceOrderNumber)

            Me.Dispose()
        Else
            MsgBox("No se seleccino un pedido de venta", vbInformation, "Aviso")
        End If

    End Sub
End Class
