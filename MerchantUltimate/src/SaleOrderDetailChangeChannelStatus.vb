' Sets a new channel status on a sale order: the button reads the order id from the text box,
' requires a chosen status, and updates shipping_status in sale_order_header through parameters.
' It then copies the value into ShippingStatus on SaleOrderDetailForm and closes.
Imports MySqlConnector


Public Class SaleOrderDetailChangeChannelStatus

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim cmd As MySqlCommand = New MySqlCommand
        ' CInt throws if the text is empty or not numeric, while an id of 0 reaches the message in
        ' the Else branch.
        Dim sale_order_id As Integer = CInt(SaleOrderIDTxt.Text)
        If NewChannelStatus.SelectedItem Is Nothing Then
            MsgBox("No se selecciono un estatus del canal", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        Dim new_channel_status As String = NewChannelStatus.SelectedItem.Text

        If sale_order_id <> 0 Then
            cmd.CommandText = "UPDATE sale_order_header SET shipping_status = @shipping_status WHERE sale_order_id = @sale_order_id"
            cmd.Parameters.AddWithValue("@shipping_status", new_channel_status)
            cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
            _InsertUpdateData(cmd)

            'Actualizar el nuevo estatus del canal en la ventana pedido de venta
            SaleOrderDetailForm.ShippingStatus.Text = new_channel_status

            Me.Dispose()
        Else
            MsgBox("No se seleccino un pedido de venta", MsgBoxStyle.Information, "Aviso")
        End If
    End Sub

    Private Sub SaleOrderDetailChangeChannelStatus_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub
End Class
