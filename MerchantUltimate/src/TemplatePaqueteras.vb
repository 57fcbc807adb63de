Imports MySqlConnector
Imports MerchantUltimate.MerchantUltimate.Views.Warehouse.Outs.ShipmentMonitor.Service
''' <summary>
''' Carrier tracking status of one label, for the "EstatusPaqueteria" action of the delivery-order
''' list. The query to the carrier is the shipment monitor's (ShipmentMonitorService.UpdateCarrierStatus),
''' which keeps the status in sale_order_tracking_history and on the order header.
''' </summary>
Public Class TemplatePaqueteras

    ''' <summary>
    ''' Returns the label's last status, or Nothing when the order has no label or the carrier
    ''' gave no status.
    ''' </summary>
    Public Function _Paqueteras(carrier_name, guia, sale_order_id) As String
        If CStr(guia) = "0" Then Return Nothing
        Try
            Dim monitor As New ShipmentMonitorService()
            ' Run away from the UI thread: the carrier calls are awaited and would otherwise wait
            ' for the thread that is blocked here.
            Task.Run(Function() monitor.UpdateCarrierStatus(CStr(sale_order_id), CStr(guia), CStr(carrier_name))).Wait()
        Catch ex As Exception
            Return Nothing
        End Try

        Dim cmd As New MySqlCommand
        cmd.CommandText = "SELECT status_name FROM sale_order_tracking_history WHERE sale_order_id = @sale_order_id AND tracking_number = @tracking_number ORDER BY date_tracking DESC, id DESC LIMIT 1"
        cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        cmd.Parameters.AddWithValue("@tracking_number", guia)
        Dim status As String = _execScalar(cmd)
        If status = "0" Then Return Nothing
        Return status
    End Function

End Class
