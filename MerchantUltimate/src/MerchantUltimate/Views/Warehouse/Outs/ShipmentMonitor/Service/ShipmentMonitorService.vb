' Backs a shipment-monitor screen. It loads filter lists from a stored procedure, turns the filter
' controls of Warehouse_Outs_ShipmentMonitor into the parameters of a search procedure, and
' reshapes the returned table into the results grid with a leading checkbox column. Search reads
' the lists that FillFilter fills, and FillGrid takes the table that Search returns. After that
' the grid is the shared state: CheckSlectedRows ticks its checkbox column, ApplyAction acts on
' ticked rows using their SO, SOD, carrier and tracking cells, and ExportDataGridViewToExcel
' copies what the grid holds. For the carrier-status action, UpdateCarrierStatus looks up the
' order's carrier id, queries the matching carrier client, normalizes the latest status and date,
' and saves them through InsertStatus.
Imports System.Data
Imports System.Globalization
Imports System.Windows.Forms
Imports Microsoft.Office.Interop
Imports MerchantBLLWPF
Imports MerchantUltimate.MerchantUltimate.Models.DB
Imports Newtonsoft.Json.Linq
Imports Telerik.WinControls.UI


Namespace MerchantUltimate.Views.Warehouse.Outs.ShipmentMonitor.Service

  ''' <summary>
  ''' Keeps no data besides the two user fields. The search, grid, selection, export and action
  ''' methods read and write the controls of Warehouse_Outs_ShipmentMonitor directly, so that form
  ''' must be loaded before they are called.
  ''' </summary>
  Public Class ShipmentMonitorService
    Public CurrentUserId As String
    Public CurrentUserName As String

    ''' <summary>
    ''' Binds one or both controls to the rows of SP_Merch_ComboBox_Info for the option code
    ''' optionSP, showing column name, using column id as the value, and preselecting the first row.
    ''' The option code is placed into the CALL text as is, so it must already be valid argument
    ''' text. Each control gets its own query and its own table. Any exception is caught and
    ''' dropped, so the controls keep whatever state they had reached.
    ''' </summary>
    Public Sub FillFilter(optionSP As String, name As String, id As String, Optional ByRef multiList As RadListControl = Nothing, Optional ByRef comboBox As RadDropDownList = Nothing)
      Try
        'Fill or refill
        If comboBox IsNot Nothing Then
          With comboBox
            .DataSource = _GetDataTable(New MySqlConnector.MySqlCommand($"CALL SP_Merch_ComboBox_Info({optionSP});"))
            .DisplayMember = name
            .ValueMember = id
            .SelectedIndex = 0
          End With
        End If

        If multiList IsNot Nothing Then
          With multiList
            .DataSource = _GetDataTable(New MySqlConnector.MySqlCommand($"CALL SP_Merch_ComboBox_Info({optionSP});"))
            .DisplayMember = name
            .ValueMember = id
            .SelectedIndex = 0
          End With
        End If
      Catch ex As Exception

      End Try
    End Sub

    Public Function Search() As DataTable
      Try
        ' Each multi-select list becomes a comma-and-space list of its selected values, so values
        ' 3 and 7 give "3, 7". An empty selection gives an empty string, and that is what the
        ' procedure receives for that filter.
        Dim customer = String.Join(", ", Warehouse_Outs_ShipmentMonitor.RLT_customer.SelectedItems.Cast(Of RadListDataItem)().Select(Function(item) item.Value))
        Dim carrier = String.Join(", ", Warehouse_Outs_ShipmentMonitor.RLT_carrier.SelectedItems.Cast(Of RadListDataItem)().Select(Function(item) item.Value))
        Dim statusMerch = String.Join(", ", Warehouse_Outs_ShipmentMonitor.RLT_statusMerch.SelectedItems.Cast(Of RadListDataItem)().Select(Function(item) item.Value))
        Dim statusMkp = String.Join(", ", Warehouse_Outs_ShipmentMonitor.RLT_statusMkp.SelectedItems.Cast(Of RadListDataItem)().Select(Function(item) item.Value))
        Dim statusCarrier = String.Join(", ", Warehouse_Outs_ShipmentMonitor.RLT_statusCarrier.SelectedItems.Cast(Of RadListDataItem)().Select(Function(item) item.Value))

        ' Spaces around commas are removed so several keywords can be typed as a list: "A, B ,C"
        ' becomes "A,B,C".
        Dim keyword = Warehouse_Outs_ShipmentMonitor.TBX_search.Text.Trim.Replace(", ", ",").Replace(" ,", ",")
        Dim warehouse_id = CType(Warehouse_Outs_ShipmentMonitor.CBX_warehouse.SelectedValue, String)
        ' Unchecked batch and date filters are sent as empty strings rather than left out, so the
        ' procedure always receives all eleven parameters.
        Dim batch_number = If(Warehouse_Outs_ShipmentMonitor.CHK_batch.Checked,
                              Warehouse_Outs_ShipmentMonitor.TBX_batch.Text.Trim.Replace(", ", ",").Replace(" ,", ","),
                              "")
        ' The date filter covers whole days: the start is the chosen day at 00:00:00 and the end
        ' is the chosen day at 23:59:59, both as yyyy-MM-dd text.
        Dim dateFrom = If(Warehouse_Outs_ShipmentMonitor.CHK_dates.Checked,
                          $"{Convert.ToDateTime(Warehouse_Outs_ShipmentMonitor.DTP_from.Text):yyyy-MM-dd}" & " 00:00:00",
                          "")
        Dim dateTo = If(Warehouse_Outs_ShipmentMonitor.CHK_dates.Checked,
                        $"{Convert.ToDateTime(Warehouse_Outs_ShipmentMonitor.DTP_to.Text):yyyy-MM-dd}" & " 23:59:59",
                        "")
        ' The radio buttons map to delivery type codes 1, 2 and 3 in the order they are tested
        ' here. If none is checked, the search falls back to type 1.
        Dim deliverType As String
        Select Case True
          Case Warehouse_Outs_ShipmentMonitor.RB_normalType.Checked
            deliverType = "1"
          Case Warehouse_Outs_ShipmentMonitor.RB_returnType.Checked
            deliverType = "2"
          Case Warehouse_Outs_ShipmentMonitor.RB_warrantyType.Checked
            deliverType = "3"
          Case Else
            deliverType = "1"
        End Select

        Dim cmd = New MySqlConnector.MySqlCommand("CALL SP_Merch_SearchOrders_ShipmentMonitor(@carrier, @customer, @statusMerch, @statusMkp, @keyword, @warehouse_id, @batch_number, @dateFrom, @dateTo, @deliverType, @statusCarrier);")
        cmd.Parameters.AddWithValue("@carrier", carrier)
        cmd.Parameters.AddWithValue("@customer", customer)
        cmd.Parameters.AddWithValue("@statusMerch", statusMerch)
        cmd.Parameters.AddWithValue("@statusMkp", statusMkp)
        cmd.Parameters.AddWithValue("@keyword", keyword)
        ' A combo with no selected value yields Nothing from the cast, and that is sent as an
        ' empty string.
        cmd.Parameters.AddWithValue("@warehouse_id", If(warehouse_id, ""))
        cmd.Parameters.AddWithValue("@batch_number", batch_number)
        cmd.Parameters.AddWithValue("@dateFrom", dateFrom)
        cmd.Parameters.AddWithValue("@dateTo", dateTo)
        cmd.Parameters.AddWithValue("@deliverType", deliverType)
        cmd.Parameters.AddWithValue("@statusCarrier", statusCarrier)
        ' Any exception returns Nothing instead of a table, so the caller must check the result
        ' before passing it to FillGrid.
        Return _GetDataTableWithoutConstraints(cmd)
      Catch ex As Exception
        Return Nothing
      End Try
    End Function

    ''' <summary>
    ''' Works on a copy, so the caller's table keeps its labels_created and labels_needed columns.
    ''' The added checkbox column starts False on every row and is moved to position 0, where
    ''' CheckSlectedRows and ApplyAction read it as the row's tick state.
    ''' </summary>
    Public Sub FillGrid(results As DataTable)
      Try
        Dim dt = results.Copy
        dt.Columns.Add("labels", GetType(String))
        dt.Columns.Add("checkbox", GetType(Boolean))

        For i = 0 To dt.Rows.Count - 1
          dt.Rows(i)("checkbox") = False
          ' Joins the two label counts into one text cell, so 2 created of 3 needed shows "2/3".
          dt.Rows(i)("labels") = dt.Rows(i)("labels_created").ToString & "/" & dt.Rows(i)("labels_needed").ToString
        Next
        dt.Columns("checkbox").SetOrdinal(0)
        ' The combined label column is placed at ordinal 12 before the two source columns are
        ' removed, so its final index depends on how many of those columns sit ahead of it.
        dt.Columns("labels").SetOrdinal(12)

        dt.Columns.Remove("labels_created")
        dt.Columns.Remove("labels_needed")

        With Warehouse_Outs_ShipmentMonitor.DGV_results
          .DataSource = Nothing
          .Columns.Clear()
          .DataSource = dt
          ' The three removals run one after another on the grid, and each shifts later columns
          ' left. The second call therefore drops the column that was at 13 after binding, and the
          ' third drops the one that was at 22. The header indexes below assume that resulting
          ' layout.
          .Columns.RemoveAt(8)
          .Columns.RemoveAt(12)
          .Columns.RemoveAt(20)

          .Columns(0).HeaderText = "Seleccionar"
          .Columns(1).HeaderText = "SO"
          .Columns(2).HeaderText = "SOD"
          ' The SOD column is hidden but kept, because ApplyAction reads it from cell 2 for the
          ' status-change actions.
          .Columns(2).Visible = False
          .Columns(3).HeaderText = "StatusMerch"
          .Columns(4).HeaderText = "MKP"
          .Columns(5).HeaderText = "OrdenCanal"
          .Columns(6).HeaderText = "EstatusCanal"
          .Columns(7).HeaderText = "SellerSku"
          .Columns(8).HeaderText = "Paqueteria"
          .Columns(9).HeaderText = "Guia"
          .Columns(10).HeaderText = "Quantity"
          .Columns(11).HeaderText = "Labels"
          .Columns(12).HeaderText = "Tipo"
          .Columns(13).HeaderText = "EstatusOG"
          .Columns(14).HeaderText = "EstatusHomologado"
          .Columns(15).HeaderText = "FechaEstatus"
          .Columns(16).HeaderText = "FechaCreacion"
          .Columns(17).HeaderText = "FechaPedido"
          .Columns(18).HeaderText = "FechaEmbarcado"
          .Columns(19).HeaderText = "Batch"
          .Columns(20).HeaderText = "Almacen"

          ' Only column 0, the checkbox, stays editable.
          .Columns.Cast(Of DataGridViewColumn).Skip(1).ToList().ForEach(Sub(x) x.ReadOnly = True)
        End With
      Catch ex As Exception
        MsgBox($"Error Inesperado: {ex.Message}", MsgBoxStyle.Critical, "Error")
      End Try
    End Sub

    ''' <summary>
    ''' With select-all checked, the highlighted rows are ticked, or every row is ticked when none
    ''' is highlighted, and ticks already on other rows stay as they are. With select-all unchecked,
    ''' every row is unticked. Exceptions are caught and dropped.
    ''' </summary>
    Public Sub CheckSlectedRows()
      Try
        Dim selectedRows = Warehouse_Outs_ShipmentMonitor.DGV_results.Rows.Cast(Of DataGridViewRow). _
                                Where(Function(x) x.Selected = True). _
                                ToList()
        If Warehouse_Outs_ShipmentMonitor.CHK_selectAll.Checked = True Then
          If selectedRows.Count <= 0 Then
            For Each item As DataGridViewRow In Warehouse_Outs_ShipmentMonitor.DGV_results.Rows
              item.Cells(0).Value = True
            Next
          Else
            For Each sr In selectedRows
              Warehouse_Outs_ShipmentMonitor.DGV_results.Rows(sr.Index).Cells(0).Value = True
            Next
          End If
        Else
          For Each item As DataGridViewRow In Warehouse_Outs_ShipmentMonitor.DGV_results.Rows
            item.Cells(0).Value = False
          Next
        End If

      Catch ex As Exception

      End Try
    End Sub

    ''' <summary>
    ''' An empty status is stored as "CREATED". An empty date, or the "0001-01-01 00:00:00"
    ''' placeholder that callers use when no event date exists, is replaced by the current local
    ''' time. Errors are shown to the user.
    ''' </summary>
    Private Sub InsertStatus(lastStatus As String, lastDate As String, carrier_name As String, sale_order_id As String, tracking_number As String)
      Try
        Dim qry As MySqlConnector.MySqlCommand =
          New MySqlConnector.MySqlCommand("CALL SP_Updater_UpdateStatus(@carrier_name, @last_status, @last_date, @sale_order_id, @tracking_number);")
        qry.Parameters.AddWithValue("@carrier_name", carrier_name)
        qry.Parameters.AddWithValue("@last_status", If(String.IsNullOrWhiteSpace(lastStatus), "CREATED", lastStatus))
        qry.Parameters.AddWithValue("@last_date", If(String.IsNullOrWhiteSpace(lastDate) OrElse lastDate = "0001-01-01 00:00:00", Date.Now.ToString("yyyy-MM-dd HH:mm:ss"), lastDate))
        qry.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        qry.Parameters.AddWithValue("@tracking_number", tracking_number)
        ' The procedure's returned value is not used.
        _execScalar(qry)
      Catch ex As Exception
        MsgBox($"No se pudo guardar el estatus del SO {sale_order_id}: {ex.Message}", MsgBoxStyle.Critical, "Error")
      End Try
    End Sub

    ''' <summary>
    ''' Writes the grid's header texts in row 1 and each row's cell text from row 2 down, since
    ''' Excel cells are 1-based, then saves to outputPath. Hidden columns such as SOD are exported
    ''' too, because every grid column is copied. The Finally block closes the workbook without
    ''' saving it again and quits Excel, whether or not the export worked.
    ''' </summary>
    Public Sub ExportDataGridViewToExcel(outputPath As String)
      Dim excelApp As Excel.Application = Nothing
      Dim excelWorkbook As Excel.Workbook = Nothing
      Try
        excelApp = New Excel.Application()
        excelWorkbook = excelApp.Workbooks.Add()
        Dim excelWorksheet As Excel.Worksheet = DirectCast(excelWorkbook.Sheets(1), Excel.Worksheet)

        ' Escribir los encabezados de columna en la hoja de cálculo
        For colIndex As Integer = 1 To Warehouse_Outs_ShipmentMonitor.DGV_results.Columns.Count
          excelWorksheet.Cells(1, colIndex) = Warehouse_Outs_ShipmentMonitor.DGV_results.Columns(colIndex - 1).HeaderText
        Next

        ' Escribir los valores de las celdas en la hoja de cálculo
        For rowIndex As Integer = 0 To Warehouse_Outs_ShipmentMonitor.DGV_results.Rows.Count - 1
          For colIndex As Integer = 0 To Warehouse_Outs_ShipmentMonitor.DGV_results.Columns.Count - 1
            excelWorksheet.Cells(rowIndex + 2, colIndex + 1) = Warehouse_Outs_ShipmentMonitor.DGV_results.Rows(rowIndex).Cells(colIndex).Value.ToString()
          Next
        Next

        ' Guardar el archivo de Excel
        excelWorkbook.SaveAs(outputPath)
        MessageBox.Show("Datos exportados a Excel correctamente.", "Exportación completada", MessageBoxButtons.OK, MessageBoxIcon.Information)
      Catch ex As Exception
        MessageBox.Show($"Ocurrio un error exportando a Excel. {ex.Message}", "Exportación Fallida", MessageBoxButtons.OK, MessageBoxIcon.Error)
      Finally
        If excelWorkbook IsNot Nothing Then excelWorkbook.Close(False)
        If excelApp IsNot Nothing Then excelApp.Quit()
      End Try
    End Sub

    ''' <summary>
    ''' Runs the action chosen in CBX_actions on every ticked row, one row at a time. Carrier
    ''' updates are awaited, so each finishes before the next row starts. Following the layout
    ''' FillGrid builds, cell 1 is the SO, cell 2 the SOD, cell 8 the carrier name and cell 9 the
    ''' tracking number. An exception from any row, including one raised inside UpdateCarrierStatus,
    ''' ends the loop and shows a single error, so later rows are not processed.
    ''' </summary>
    Public Async Function ApplyAction() As Task
      Try
        ' The placeholder text counts as no choice, so nothing runs.
        If Warehouse_Outs_ShipmentMonitor.CBX_actions.Text = "--Seleccione una opción--" Then
          MsgBox("Debe selccionar alguna accion.", MsgBoxStyle.Exclamation, "Advertencia")
          Return
        End If
        Dim selectedRows = Warehouse_Outs_ShipmentMonitor.DGV_results.Rows.Cast(Of DataGridViewRow).
                                Where(Function(x) Convert.ToBoolean(x.Cells(0).Value) = True).
                                ToList()

        If Not selectedRows.Count > 0 Then
          MsgBox("No se seleccionó ninguna fila.", MsgBoxStyle.Exclamation, "Advertencia")
          Return
        End If

        For Each item As DataGridViewRow In selectedRows
          Select Case Warehouse_Outs_ShipmentMonitor.CBX_actions.Text
            Case "Actualizar Estatus Paquetera"
              Await UpdateCarrierStatus(item.Cells(1).Value.ToString, item.Cells(9).Value.ToString, item.Cells(8).Value.ToString)
            Case "Indemnizacion"
              ' Both status actions call _updSaleOrderStatus with the SO and SOD and differ only
              ' in the code passed: 20 here and 19 for "Incidencia".
              _updSaleOrderStatus(item.Cells(1).Value.ToString, item.Cells(2).Value.ToString, 20)
            Case "Incidencia"
              _updSaleOrderStatus(item.Cells(1).Value.ToString, item.Cells(2).Value.ToString, 19)
            Case "Entregado"
              ' The trailing 1 is fixed in the command text, and the SO cell value is passed as is
              ' rather than converted to text.
              Dim deliveredCmd As New MySqlConnector.MySqlCommand("CALL SP_Merch_ValidateDeliveryType(@sale_order_id, @user_id, 1)")
              deliveredCmd.Parameters.AddWithValue("@sale_order_id", item.Cells(1).Value)
              deliveredCmd.Parameters.AddWithValue("@user_id", CurrentUserId)
              _execScalar(deliveredCmd)
            Case Else
              ' An unrecognized action shows this warning once for each ticked row.
              MsgBox("Opción no válida, intentelo de nuevo.", MsgBoxStyle.Exclamation, "Advertencia")
          End Select
        Next
      Catch ex As Exception
        MsgBox($"Error Inesperado: {ex.Message}", MsgBoxStyle.Critical, "Error")
      End Try
    End Function

    ''' <summary>
    ''' Has no exception handler of its own, so exceptions pass to the caller, and ApplyAction
    ''' reports them. Each supported branch takes a status string and a date from that carrier's
    ''' response, reformats the date as yyyy-MM-dd HH:mm:ss, and passes both to InsertStatus.
    ''' Unsupported ids only show a warning and save nothing.
    ''' </summary>
    Public Async Function UpdateCarrierStatus(sale_order_id As String, tracking_number As String, carrier_name As String) As Task
      Dim carrierCmd As New MySqlConnector.MySqlCommand("SELECT carrier_id FROM sale_order_header WHERE sale_order_id = @sale_order_id")
      carrierCmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
      ' The id returned here is compared below against numeric literals, and several ids share one
      ' client class.
      Dim carrier_id = _execScalar(carrierCmd)
      If String.IsNullOrWhiteSpace(carrier_id) Then
        MsgBox($"El SO {sale_order_id} no tiene una paquetera asignada o es desconocida.", MsgBoxStyle.Exclamation, "Advertencia")
        Return
      End If

      ' The same order object goes to whichever client is built. Only the id 55 branch changes its
      ' tracking number before use.
      Dim order As New RequiredCarriersProps With {
        .tracking_number = tracking_number,
        .sale_order_id = sale_order_id
      }

      Dim INSERTSTATUS_lastStatus As String = ""
      Dim INSERTSTATUS_lastDate As String = ""
      Dim carrier As IGeneralCarrier
      'Send request by carrier id.
      Select Case carrier_id
        ' Reads the last movement text and its timestamp directly from the top level of the
        ' response.
        Case 47 'ampm
          carrier = New AMPM With {.Order = order}
          Dim response As JObject = Await carrier.GetTrackingStatus
          INSERTSTATUS_lastStatus = response("ultimoMovimiento")
          INSERTSTATUS_lastDate = Date.Parse(response("fUltimoMovimiento").ToString).ToString("yyyy-MM-dd HH:mm:ss")

          If INSERTSTATUS_lastDate Is Nothing AndAlso INSERTSTATUS_lastStatus Is Nothing Then
            Return
          Else
            InsertStatus(INSERTSTATUS_lastStatus, INSERTSTATUS_lastDate, carrier_name, sale_order_id, tracking_number)
          End If

        Case 55 'Castores
          ' Drops the last two characters of the tracking number before the query, so "XYZ987" is
          ' sent as "XYZ9". InsertStatus still receives the full number.
          order.tracking_number = tracking_number.Substring(0, tracking_number.Length - 2)
          carrier = New Castores With {.Order = order}
          Dim response As JObject = Await carrier.GetTrackingStatus
          ' Takes the first entry of the first shipment's history as the current status.
          INSERTSTATUS_lastStatus = response("data")?("shipments")?(0)?("shipment_history")?(0)?("estatus")
          INSERTSTATUS_lastDate = Date.Parse(response("data")?("shipments")?(0)?("shipment_history")?(0)?("created_at").ToString).ToString("yyyy-MM-dd HH:mm:ss")

          If INSERTSTATUS_lastDate Is Nothing AndAlso INSERTSTATUS_lastStatus Is Nothing Then
            Return
          Else
            InsertStatus(INSERTSTATUS_lastStatus, INSERTSTATUS_lastDate, carrier_name, sale_order_id, tracking_number)
          End If

        Case 42, 28 'ProALl y PumpIn (Unsupported =< )
          MsgBox("Esta paquetera no es compatible con esta funcion :(", MsgBoxStyle.Exclamation, "Advertencia")

        Case 61, 7, 41 'enviaclick
          carrier = New EnvioClick With {.Order = order}
          Dim response As JObject = Await carrier.GetTrackingStatus
          If response Is Nothing Then
            MsgBox("Error al obtener estatus", MsgBoxStyle.Exclamation, "Advertencia")
            Return
          End If

          ' A response whose EventId mentions no history, or that has no EventId at all, is saved
          ' as CREATED. Otherwise the first EventInfo description is used.
          INSERTSTATUS_lastStatus = If(If(response("EventId")?.ToString.Contains("no history"), True),
                                       "CREATED",
                                       response("EventInfo")?(0)?("Description").ToString)

          ' A CREATED status keeps the placeholder date, which InsertStatus replaces with the
          ' current time.
          Dim STRdate As String = "0001-01-01 00:00:00"
          If INSERTSTATUS_lastStatus <> "CREATED" Then _
            STRdate = $"{response("_Date")?.ToString} {response("EventInfo")?(0)?("Time").ToString}".Replace(" Hrs.", ":00").Replace(" hrs.", ":00")

          INSERTSTATUS_lastDate = Date.Parse(STRdate).ToString("yyyy-MM-dd HH:mm:ss")

          If INSERTSTATUS_lastDate Is Nothing AndAlso INSERTSTATUS_lastStatus Is Nothing Then
            Return
          Else
            InsertStatus(INSERTSTATUS_lastStatus, INSERTSTATUS_lastDate, carrier_name, sale_order_id, tracking_number)
          End If

        Case 64, 46 'Estafeta & Ocurre (Unsupported =< )
          MsgBox("Esta paquetera no es compatible con esta funcion :(", MsgBoxStyle.Exclamation, "Advertencia")

        Case 1, 50, 58
          carrier = New Fedex With {.Order = order}
          Dim response As JObject = Await carrier.GetTrackingStatus
          ' Uses only the first track result whose shipper address has country code MX, and its
          ' first scan event supplies the status and the date. With no such result, the status is
          ' Nothing and the date stays at the placeholder.
          INSERTSTATUS_lastStatus = response("output")?("completeTrackResults")?(0)?("trackResults")?.FirstOrDefault(Function(x) x("shipperInformation")?("address")?("countryCode") = "MX")?("scanEvents")?(0)?("eventDescription").ToString
          Dim STRdate As String = "0001-01-01 00:00:00"
          If INSERTSTATUS_lastStatus IsNot Nothing Then _
            STRdate = $"{response("output")?("completeTrackResults")?(0)?("trackResults")?.FirstOrDefault(Function(x) x("shipperInformation")?("address")?("countryCode") = "MX")?("scanEvents")?(0)?("date")}"

          INSERTSTATUS_lastDate = Date.Parse(STRdate).ToString("yyyy-MM-dd HH:mm:ss")

          If INSERTSTATUS_lastDate Is Nothing AndAlso INSERTSTATUS_lastStatus Is Nothing Then
            Return
          Else
            InsertStatus(INSERTSTATUS_lastStatus, INSERTSTATUS_lastDate, carrier_name, sale_order_id, tracking_number)
          End If

        Case 10, 62
          carrier = New Sendex With {.Order = order}
          Dim response As JObject = Await carrier.GetTrackingStatus
          ' The token check looks at the raw response text, so it works whatever shape the error
          ' body has.
          If response.ToString().Contains("Access token expired") Then
            MsgBox("El token para Sendex expiró. Intentelo de nuevo en 5 minutos", MsgBoxStyle.Exclamation, "Advertencia")
            Return
          End If

          ' Uses the first Data entry that has details, sorts those details by date with the
          ' newest first, and takes the newest one. If none is found, it falls back to the first
          ' entry's lastSituation.
          INSERTSTATUS_lastStatus = response("Data").FirstOrDefault(Function(x) x("details") IsNot Nothing)?("details").OrderByDescending(Function(obj) Date.Parse(obj("date").ToString)).FirstOrDefault?("situation").ToString
          If INSERTSTATUS_lastStatus Is Nothing Then
            INSERTSTATUS_lastStatus = response("Data").FirstOrDefault(Function(x) x("lastSituation") IsNot Nothing)?("lastSituation")?("situation")
          End If

          Dim STRdate As String = "0001-01-01 00:00:00"
          ' A DOCUMENTADA status keeps the placeholder date, so InsertStatus stores the current
          ' time for it.
          If INSERTSTATUS_lastStatus IsNot Nothing AndAlso INSERTSTATUS_lastStatus <> "DOCUMENTADA" Then _
            STRdate = $"{response("Data").FirstOrDefault(Function(x) x("details") IsNot Nothing)?("details").OrderByDescending(Function(obj) Date.Parse(obj("date").ToString)).FirstOrDefault?("date").ToString}"

          INSERTSTATUS_lastDate = Date.Parse(STRdate).ToString("yyyy-MM-dd HH:mm:ss")

          ' Unlike the other branches, a missing status here stops without saving.
          If INSERTSTATUS_lastDate Is Nothing OrElse INSERTSTATUS_lastStatus Is Nothing Then
            Return
          Else
            InsertStatus(INSERTSTATUS_lastStatus, INSERTSTATUS_lastDate, carrier_name, sale_order_id, tracking_number)
          End If

        Case 13, 52, 59 'EstafetaSR
          carrier = New SrEnvios With {.Order = order}
          Dim response As JArray = Await carrier.GetTrackingStatus

          ' The sort key is the event's fecha, shaped as "dd De <month> Del yyyy" with Spanish
          ' month names, plus its hora as HH:mm. It is parsed and then reformatted as yyyy-MM-dd
          ' HH:mm:ss text, which sorts in the same order as the dates, so the first item is the
          ' newest.
          Dim res As JObject = response.OrderByDescending(Function(obj) Date.ParseExact($"{obj("fecha").ToString.Trim} {obj("hora")}", "dd 'De' MMMM 'Del' yyyy HH:mm", New CultureInfo("es-ES")).ToString("yyyy-MM-dd HH:mm:ss")).FirstOrDefault

          If res Is Nothing Then
            MsgBox("No se encontro un estatus en la API", MsgBoxStyle.Exclamation, "Advertencia")
            Return
          End If

          INSERTSTATUS_lastStatus = res("status").ToString
          Dim STRdate As String = "0001-01-01 00:00:00"
          If INSERTSTATUS_lastStatus IsNot Nothing Then _
            STRdate = Date.ParseExact($"{res("fecha").ToString.Trim} {res("hora")}", "dd 'De' MMMM 'Del' yyyy HH:mm", New CultureInfo("es-ES")).ToString("yyyy-MM-dd HH:mm:ss")

          INSERTSTATUS_lastDate = Date.Parse(STRdate).ToString("yyyy-MM-dd HH:mm:ss")
          InsertStatus(INSERTSTATUS_lastStatus, INSERTSTATUS_lastDate, carrier_name, sale_order_id, tracking_number)

        Case 51, 8 'EstafetaWebServices
          MsgBox("Esta paquetera no es compatible con esta funcion :(", MsgBoxStyle.Exclamation, "Advertencia")

        Case 49, 5, 57 'Dhl
          ' This carrier is queried through the EnvioClick client's separate GetTrackingStatusDHL
          ' call rather than through a class of its own.
          Dim DHL As New EnvioClick With {.Order = order}
          Dim response As JObject = Await DHL.GetTrackingStatusDHL
          ' Events are keyed by the order's tracking number. The newest event by eventDateTime
          ' supplies the status and, below, the date.
          INSERTSTATUS_lastStatus = response("data")?("events")?(order.tracking_number)?.OrderByDescending(Function(obj) Date.Parse(obj("eventDateTime").ToString)).FirstOrDefault?("eventDescription").ToString
          If INSERTSTATUS_lastStatus Is Nothing Then
            MsgBox("No se encontro un estatus en la API", MsgBoxStyle.Exclamation, "Advertencia")
            Return
          End If

          Dim STRdate As String = "0001-01-01 00:00:00"
          If INSERTSTATUS_lastStatus IsNot Nothing Then _
            STRdate = response("data")?("events")?(order.tracking_number).OrderByDescending(Function(obj) Date.Parse(obj("eventDateTime").ToString)).FirstOrDefault?("eventDateTime").ToString

          INSERTSTATUS_lastDate = Date.Parse(STRdate).ToString("yyyy-MM-dd HH:mm:ss")
          InsertStatus(INSERTSTATUS_lastStatus, INSERTSTATUS_lastDate, carrier_name, sale_order_id, tracking_number)

        Case 53, 19, 60 '99Minutos
          carrier = New _99Minutos With {.Order = order}
          Dim response As JObject = Await carrier.GetTrackingStatus
          ' The newest event by created time supplies a code that the client's Status converts.
          ' When Status gives no mapping, the event's comment_client text is stored instead.
          INSERTSTATUS_lastStatus = response("events")?.OrderByDescending(Function(obj) Date.Parse(obj("created").ToString)).FirstOrDefault?("code").ToString
          If INSERTSTATUS_lastStatus Is Nothing Then
            MsgBox("No se encontro un estatus en la API", MsgBoxStyle.Exclamation, "Advertencia")
            Return
          End If

          INSERTSTATUS_lastStatus = CType(carrier, _99Minutos).Status(INSERTSTATUS_lastStatus)
          If INSERTSTATUS_lastStatus Is Nothing Then
            INSERTSTATUS_lastStatus = response("events")?.OrderByDescending(Function(obj) Date.Parse(obj("created").ToString)).FirstOrDefault?("comment_client").ToString
            If INSERTSTATUS_lastStatus Is Nothing Then
              MsgBox("No se encontro un estatus en la API", MsgBoxStyle.Exclamation, "Advertencia")
              Return
            End If
          End If

          ' The date comes from the same newest event as the status.
          Dim STRdate As String = "0001-01-01 00:00:00"
          If INSERTSTATUS_lastStatus IsNot Nothing Then _
            STRdate = response("events")?.OrderByDescending(Function(obj) Date.Parse(obj("created").ToString)).FirstOrDefault?("created").ToString

          INSERTSTATUS_lastDate = Date.Parse(STRdate).ToString("yyyy-MM-dd HH:mm:ss")
          InsertStatus(INSERTSTATUS_lastStatus, INSERTSTATUS_lastDate, carrier_name, sale_order_id, tracking_number)

        ' Any id not listed ends with this warning and no saved status, as the explicitly
        ' unsupported ids above also do.
        Case Else
          MsgBox("Esta paquetera no es compatible con esta funcion :(", MsgBoxStyle.Exclamation, "Advertencia")
      End Select
    End Function
  End Class
End Namespace
