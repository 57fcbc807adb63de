''' <summary>
''' Package monitor: the window over ShipmentMonitorService, which reads and fills its controls.
''' Buscar lists the orders (SP_Merch_SearchOrders_ShipmentMonitor), Aplicar runs the chosen action
''' on the ticked rows (carrier tracking refresh through IGeneralCarrier, Entregado, Incidencia,
''' Indemnizacion), Exportar writes the grid to Excel and a double-click shows the tracking history.
''' </summary>
Public Class Warehouse_Outs_ShipmentMonitor
    Private _service As New MerchantUltimate.Views.Warehouse.Outs.ShipmentMonitor.Service.ShipmentMonitorService

    Private Sub Warehouse_Outs_ShipmentMonitor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        _service.CurrentUserId = MDIParent1.UserID_lbl.Text
        _service.FillFilter(1, "name", "id", multiList:=RLT_customer)
        _service.FillFilter(2, "name", "id", multiList:=RLT_carrier)
        _service.FillFilter(3, "name", "id", multiList:=RLT_statusMerch)
        _service.FillFilter(4, "name", "id", multiList:=RLT_statusMkp)
        _service.FillFilter(5, "name", "id", multiList:=RLT_statusCarrier)
        _service.FillFilter(6, "name", "id", comboBox:=CBX_warehouse)
        _service.FillFilter(7, "name", "id", comboBox:=CBX_actions)
        ' The lists start with nothing selected: no selection searches every value.
        RLT_customer.ClearSelected()
        RLT_carrier.ClearSelected()
        RLT_statusMerch.ClearSelected()
        RLT_statusMkp.ClearSelected()
        RLT_statusCarrier.ClearSelected()
        DTP_from.Value = Date.Now.AddDays(-7)
        DTP_to.Value = Date.Now
    End Sub

    Private Sub BTN_search_Click(sender As Object, e As EventArgs) Handles BTN_search.Click
        _Search()
    End Sub

    Public Sub _Search()
        Dim results As DataTable = _service.Search()
        ' The service answers Nothing for no rows as well as for an error.
        If results Is Nothing Then
            GBX_results.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
            Exit Sub
        End If
        _service.FillGrid(results)
        GBX_results.Text = "Resultado: " & results.Rows.Count & " registros"
    End Sub

    Private Sub CHK_selectAll_CheckedChanged(sender As Object, e As EventArgs) Handles CHK_selectAll.CheckedChanged
        _service.CheckSlectedRows()
    End Sub

    Private Async Sub BTN_apply_Click(sender As Object, e As EventArgs) Handles BTN_apply.Click
        BTN_apply.Enabled = False
        Await _service.ApplyAction()
        BTN_apply.Enabled = True
        _Search()
    End Sub

    Private Sub BTN_export_Click(sender As Object, e As EventArgs) Handles BTN_export.Click
        Dim dir As String = "C:\MerchantExport"
        If Not System.IO.Directory.Exists(dir) Then
            System.IO.Directory.CreateDirectory(dir)
        End If
        _service.ExportDataGridViewToExcel(dir & "\monitor_paquetes_" & Date.Now.ToString("yyyyMMddHHmmss") & ".xlsx")
    End Sub

    ' Column 1 is the SO and column 9 the tracking number (ShipmentMonitorService.FillGrid).
    Private Sub DGV_results_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DGV_results.CellDoubleClick
        If e.RowIndex < 0 Then Exit Sub
        Dim history As New Warehouse_Outs_ShipmentMonitor_HistoryTracking
        history.saleOrderId = DGV_results.Rows(e.RowIndex).Cells(1).Value.ToString
        history.trackingNumber = DGV_results.Rows(e.RowIndex).Cells(9).Value.ToString
        history.StartPosition = FormStartPosition.CenterScreen
        history.Show()
    End Sub
End Class
