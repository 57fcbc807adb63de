' Lets the user change a sale order's carrier. On load, a combo box is filled from the carrier
' table. On click, the selected carrier id and name are written to the order header, and the name
' is copied back to SaleOrderDetailForm before this form closes.
Imports MySqlConnector

Public Class SaleOrderDetailChangeShipmentProvider
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim _Cmd As New MySqlCommand
        ' CInt converts the order id text, and a result of 0 leads to the no-order message instead
        ' of an update.
        Dim _SaleOrderId As Integer = CInt(SaleOrderIDTxt.Text)
        Dim _ShipmentProviderId As String = NewShipmentProvider.SelectedValue.ToString
        Dim _ShipmentProviderName As String = NewShipmentProvider.Text

        If _SaleOrderId <> 0 Then
            _Cmd.CommandText = "UPDATE sale_order_header SET carrier_id = @carrier_id, shipment_provider = @shipment_provider WHERE sale_order_id = @sale_order_id"
            _Cmd.Parameters.AddWithValue("@carrier_id", _ShipmentProviderId)
            _Cmd.Parameters.AddWithValue("@shipment_provider", _ShipmentProviderName)
            _Cmd.Parameters.AddWithValue("@sale_order_id", _SaleOrderId)
            _InsertUpdateData(_Cmd)
            ' Only this text box changes, and the detail form is not reloaded from the database.
            SaleOrderDetailForm.CarrierTxt.Text = _ShipmentProviderName

            Me.Dispose()

        Else
            MsgBox("No se seleccino un pedido de venta", vbInformation, "Aviso")
        End If

    End Sub

    Private Sub SaleOrderDetailChangeShipmentProvider_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim _Cmd As New MySqlCommand
        Dim _Ds As DataSet

        _Cmd.CommandText = "SELECT carrier_id,carrier_name FROM carrier order by carrier_name"
        _Ds = _GetDataSet(_Cmd, "ds_list")

        With NewShipmentProvider
            .DataSource = _Ds.Tables(0)
            .DisplayMember = "carrier_name"
            .ValueMember = "carrier_id"
            ' Preselecting the first carrier gives SelectedValue a value when Button1_Click calls
            ' ToString on it.
            .SelectedIndex = 0
        End With

    End Sub
End Class
