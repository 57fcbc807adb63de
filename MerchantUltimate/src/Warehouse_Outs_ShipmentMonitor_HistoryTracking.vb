' Looks up and shows in a grid the stored tracking status history for one sale order and tracking
' number, and closes itself when there is nothing to show or the query fails.
Imports MySqlConnector
Imports Telerik.WinControls

Public Class Warehouse_Outs_ShipmentMonitor_HistoryTracking
    ''' <summary>
    ''' The caller must set this and trackingNumber before the form loads, because Load reads both
    ''' as query parameters.
    ''' </summary>
    Public saleOrderId As String
    Public trackingNumber As String
    Dim _transientDT As DataTable
    Private Sub Warehouse_Outs_ShipmentMonitor_HistoryTracking_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Me.Text = String.Format("Historial de rastreos - SO: {0}", saleOrderId)
            ' The column aliases serve as the grid's column headers once the table is bound.
            Dim command As New MySqlCommand("SELECT carrier_name AS 'Paquetera', tracking_number AS 'Guia', status_name AS 'Estatus', date_tracking AS 'FechaEstatus', date_created AS 'FechaCreacion', shipment_type AS 'Tipo' FROM sale_order_tracking_history " +
                                            "WHERE sale_order_id = @sale_order_id " +
                                            "AND tracking_number = @tracking_number;")
            command.Parameters.AddWithValue("@sale_order_id", saleOrderId)
            command.Parameters.AddWithValue("@tracking_number", trackingNumber)
            _transientDT = ModelMain._GetDataTable(command)

            ' A missing table or zero rows both count as no history.
            If (_transientDT Is Nothing OrElse _transientDT.Rows.Count = 0) Then
                RadMessageBox.Show("No existen estatus registrados previamente", "Aviso", MessageBoxButtons.OK, RadMessageIcon.Exclamation)
                Me.Dispose()
                Exit Sub
            End If

            ' Both are cleared before binding so the grid's columns come from this table.
            DGV_results.DataSource = Nothing
            DGV_results.Columns.Clear()

            DGV_results.DataSource = _transientDT
        Catch ex As Exception
            ' Any exception closes the form after a generic notice.
            RadMessageBox.Show("Ocurrio un error al cargar los resultados", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
            Me.Dispose()
        End Try

    End Sub
End Class
