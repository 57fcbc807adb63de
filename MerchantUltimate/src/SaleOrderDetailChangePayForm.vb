' Lets the user change the payment method of a sale order. The load handler fills the payment list
' from the payment table, and the button writes the chosen payment id to the order header and
' shows the new name on the detail form.
Imports MySqlConnector

Public Class SaleOrderDetailChangePayForm
    Private Sub SaleOrderDetailChangePayForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim new_command As New MySqlCommand

        new_command.CommandText = "SELECT payment_id,payment_name FROM sale_order_payment_list order by payment_name"
        Dim dataset As DataSet = ModelMain._GetDataSet(new_command, "ds_list")
        With NewPaymentForm
            .DataSource = dataset.Tables(0)
            .DisplayMember = "payment_name"
            .ValueMember = "payment_id"
            ' Preselects the first payment, sorted by name, so SelectedValue already has a value
            ' if the user never changes it.
            .SelectedIndex = 0
        End With

    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim new_command As New MySqlCommand
        Dim saleOrderIdSelect As Integer = CInt(SaleOrderIDTxt.Text)

        Dim payment_id As String = CStr(NewPaymentForm.SelectedValue)


        ' An order id of zero means no order was passed in, so nothing is written.
        If saleOrderIdSelect <> 0 Then
            new_command.CommandText = "UPDATE sale_order_header SET payment_id = @payment_id WHERE sale_order_id = @sale_order_id"
            new_command.Parameters.AddWithValue("@payment_id", payment_id)
            new_command.Parameters.AddWithValue("@sale_order_id", saleOrderIdSelect)
            ModelMain._InsertUpdateData(new_command)
            ' Keeps the open detail form in step with the stored payment without reloading it.
            SaleOrderDetailForm.PaymentNameTxt.Text = NewPaymentForm.SelectedItem.Text
            Me.Dispose()
        Else
            MsgBox("No se seleccino un pedido de venta", MsgBoxStyle.Information, "Aviso")
        End If

    End Sub
End Class
