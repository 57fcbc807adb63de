' Shows the tracking history of one shipment number in a read-only grid. The caller sets
' tracking_number before the form loads, and the load handler queries only when that number is not
' blank. Each call to _loadShippmentTracking clears the grid, then either reports no results or
' builds five fixed columns bound to the query result.
Imports System.ComponentModel
Imports MerchantUltimate.ModelMain
Imports MySqlConnector
Imports Telerik.WinControls.UI
Public Class ShippmentTracking
    ''' <summary>
    ''' Shipment number to look up; it must be set before Load runs.
    ''' </summary>
    Public tracking_number As String
    Public Sub ShimppmentTracking_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If Not String.IsNullOrWhiteSpace(tracking_number) Then
            _loadShippmentTracking()
        End If
    End Sub
    Public Sub _loadShippmentTracking()
        Dim newCommand As New MySqlCommand

        ' Removing the old columns and binding lets repeated calls rebuild the grid instead of
        ' adding columns.
        DGTracking.Columns.Clear()
        DGTracking.DataSource = Nothing
        ' Keeping only the row with the latest date_tracking for each status_name gives the newest row per status, with the newest dates first.
        newCommand.CommandText = "SELECT * FROM `sale_order_tracking_history` h where h.tracking_number = @tracking_number " & vbTab & "AND h.date_tracking = (SELECT MAX(x.date_tracking) FROM `sale_order_tracking_history` x WHERE x.tracking_number = @tracking_number AND x.status_name = h.status_name) ORDER BY h.date_tracking DESC"
        ' One parameter serves both the outer query and the subquery.
        newCommand.Parameters.AddWithValue("@tracking_number", tracking_number)

        Dim dsTracking = _GetDataSet(newCommand, "ds_tracking")
        Dim trackingRowCount As Integer = dsTracking.Tables(0).Rows.Count
        ' With no rows the grid stays empty from the clearing step.
        If trackingRowCount <= 0 Then

            MsgBox("Sin resultados en la Búsqueda")
        Else

            ' Columns are built by hand so only these five fields show, in this order.
            DGTracking.AutoGenerateColumns = False
            DGTracking.ColumnCount = 5

            DGTracking.Columns(0).Name = "sale_order_id"
            DGTracking.Columns(0).HeaderText = "#SO_ID"
            DGTracking.Columns(0).DataPropertyName = "sale_order_id"
            DGTracking.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DGTracking.Columns(0).ReadOnly = True
            DGTracking.Columns(1).Name = "carrier_name"
            DGTracking.Columns(1).HeaderText = "Paqueteria"
            DGTracking.Columns(1).DataPropertyName = "carrier_name"
            DGTracking.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DGTracking.Columns(1).ReadOnly = True
            DGTracking.Columns(2).Name = "tracking_number"
            DGTracking.Columns(2).HeaderText = "TrackingNumber"
            DGTracking.Columns(2).DataPropertyName = "tracking_number"
            DGTracking.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DGTracking.Columns(2).ReadOnly = True
            DGTracking.Columns(3).Name = "status_name"
            DGTracking.Columns(3).HeaderText = "Status"
            DGTracking.Columns(3).DataPropertyName = "status_name"
            DGTracking.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DGTracking.Columns(3).ReadOnly = True
            DGTracking.Columns(4).Name = "date_tracking"
            DGTracking.Columns(4).HeaderText = "Fecha"
            DGTracking.Columns(4).DataPropertyName = "date_tracking"
            DGTracking.Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
            DGTracking.Columns(4).ReadOnly = True
            ' The table is bound after the columns exist, so the grid fills them by
            ' DataPropertyName.
            DGTracking.DataSource = dsTracking.Tables(0)

        End If
    End Sub
End Class
