' Quotes and creates forward labels for one sale order, keeping one instance of each of the five
' carriers for the life of the form. Each quote run builds a fresh order and warehouse pair, gives
' both to every carrier through UpdateProps, starts all quotes together and fills the grid from
' their combined answers. Label creation reuses whichever carrier the ticked rate maps to, with
' the Order it received on the last quote, so a quote must run before a label can be created.
Imports MySqlConnector
Imports Telerik.WinControls
Imports MerchantUltimate.MerchantUltimate.Models.DB
''' <summary>
''' Forward labels (label type 1) of a sale order: Cotizar asks every carrier for a rate from the
''' chosen warehouse to the order's address, Crear Guia creates the label with the carrier of the
''' ticked rate. The return and warranty counterparts are ShippmentReturnList and ShipmentWarranty.
''' SaleOrderDetailForm sets SaleOrderIdLbl and ProductIdLbl before it opens.
''' </summary>
Public Class ShippmentList
    ''' <summary>
    ''' Replaced on each quote run and handed to every carrier by UpdateProps; label creation reads
    ''' them through the selected carrier's Order.
    ''' </summary>
    Private _order As RequiredCarriersProps
    Private _sender As TableWarehouse
    Private _SrEnvios As New SrEnvios
    Private _Fedex As New Fedex
    Private _99Minutos As New _99Minutos
    Private _AMPM As New AMPM
    Private _T1Envios As New T1Envios
    Private _SelectedCarrier As IGeneralCarrier
    Private _carrierList As List(Of IGeneralCarrier) = New List(Of IGeneralCarrier)

    Private Sub ShippmentList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim _command As New MySqlCommand
        _command.CommandText = "select warehouse_id,reference from warehouse where warehouse_type_id =1 and active = 1"
        With ShipmentFormCB
            .DataSource = ModelMain._GetDataSet(_command, "ds_warehouse_list").Tables(0)
            .DisplayMember = "reference"
            .ValueMember = "warehouse_id"
            .SelectedIndex = 0
        End With
        cbototalguias.SelectedIndex = 0
        ' The label button depends on the user's api_fedex_createlabel flag being nonzero; the
        ' quote handler restores it with the same check in its Finally.
        btnCreateLabel.Enabled = (ds_userinfo.Tables(0).Rows(0)("api_fedex_createlabel") <> 0)
        ' Clearing first keeps the list at five carriers if Load runs again on this instance.
        _carrierList.Clear()
        _carrierList.Add(_T1Envios)
        _carrierList.Add(_Fedex)
        _carrierList.Add(_SrEnvios)
        _carrierList.Add(_99Minutos)
        _carrierList.Add(_AMPM)
    End Sub

    Private Sub UpdateProps(ByVal carrierEntity As IGeneralCarrier)
        carrierEntity.Order = _order
        carrierEntity.Sender = _sender
        ' The number of labels comes from the combo's text, whose first entry is selected on Load.
        carrierEntity.Order.Guides = cbototalguias.Text
        carrierEntity.Order.LabelType = 1
        carrierEntity.Order.QuoteByZip = False
    End Sub

    Private Async Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        DataGridViewSrEnvios.Rows.Clear()
        Button1.Enabled = False
        btnCreateLabel.Enabled = False
        Try
            Dim orderCommand As New MySqlCommand("CALL SP_Merch_Get_Shippment_Info(@orderId)")
            orderCommand.Parameters.AddWithValue("@orderId", SaleOrderIdLbl.Text)
            Dim dtOrder As DataTable = ModelMain._GetDataTable(orderCommand)
            Dim warehouseCommand As New MySqlCommand("select * from warehouse where warehouse_id = @warehouse_id")
            warehouseCommand.Parameters.AddWithValue("@warehouse_id", ShipmentFormCB.SelectedValue)
            Dim dtWarehouse As DataTable = ModelMain._GetDataTable(warehouseCommand)
            ' Either lookup returning Nothing stops before any carrier is touched; the Finally
            ' still re-enables both buttons.
            If dtOrder Is Nothing Or dtWarehouse Is Nothing Then
                RadMessageBox.Show("No pudo cargar la información del pedido o del almacen, intentelo de nuevo.", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Exit Sub
            End If
            _order = New RequiredCarriersProps(dtOrder)
            _sender = New TableWarehouse(dtWarehouse)

            ' Every carrier's quote starts before any is awaited.
            Dim quoteTasks As New List(Of Task(Of List(Of String())))
            For Each _carrier In _carrierList
                UpdateProps(_carrier)
                quoteTasks.Add(_carrier.QuoteListAsync())
            Next
            ' Task.WhenAll keeps the order of quoteTasks. If any quote task faults, the Await
            ' throws, no rows are added, and the Finally still runs.
            Dim results = Await Task.WhenAll(quoteTasks)

            ' Rows go in cheapest first; carriers that answered nothing add no rows.
            Dim quotes As New List(Of String())
            For Each _quote In results
                If _quote IsNot Nothing Then quotes.AddRange(_quote)
            Next
            ' Column 4 is total_pricing, parsed as a Double. For example, prices "120.50" and "98"
            ' put the 98 rate in row 0, which is then highlighted as the cheapest.
            For Each _q In quotes.OrderBy(Function(q) Double.Parse(q(4)))
                DataGridViewSrEnvios.Rows.Add(_q)
            Next
            GroupBox2.Text = "Resultados: " & DataGridViewSrEnvios.Rows.Count
            If DataGridViewSrEnvios.Rows.Count = 0 Then
                RadMessageBox.Show("No se encontro cobertura en ninguna paquetera.", "Pedido sin cobertura", MessageBoxButtons.OK, RadMessageIcon.Error)
            Else
                DataGridViewSrEnvios.Rows(0).DefaultCellStyle.BackColor = Color.LightGreen
            End If
        Finally
            Button1.Enabled = True
            btnCreateLabel.Enabled = (ds_userinfo.Tables(0).Rows(0)("api_fedex_createlabel") <> 0)
        End Try
    End Sub

    Private Sub btnCreateLabel_Click(sender As Object, e As EventArgs) Handles btnCreateLabel.Click
        ' These defaults match no Case, so with no ticked row the selection stays Nothing and the
        ' user is asked to pick a rate.
        Dim idRate = "0"
        Dim carrier = "NA"
        Dim serviceType = "NA"
        Dim amount = "0"
        ' Only the first ticked rate is used.
        For Each fila As DataGridViewRow In DataGridViewSrEnvios.Rows
            If CBool(fila.Cells("chk").Value) Then
                idRate = fila.Cells("id_rate").Value
                carrier = fila.Cells("provider").Value
                serviceType = fila.Cells("service_level_name").Value
                amount = fila.Cells("total_pricing").Value
                Exit For
            End If
        Next

        _SelectedCarrier = Nothing
        ' Fixed rate ids pick Fedex, SrEnvios, 99Minutos and AMPM; any other id counts only when
        ' it carries the T1 prefix.
        Select Case idRate
            Case "1"
                _SelectedCarrier = _Fedex
            Case "13"
                _SelectedCarrier = _SrEnvios
            Case "19"
                _SelectedCarrier = _99Minutos
            Case "47"
                _SelectedCarrier = _AMPM
            Case Else
                ' T1 rates carry a "T1-" prefix in the grid, e.g. "T1-305" is sent as "305".
                If idRate.StartsWith("T1-") Then
                    idRate = idRate.Replace("T1-", "")
                    _SelectedCarrier = _T1Envios
                End If
        End Select
        If _SelectedCarrier Is Nothing Then
            MsgBox("Seleccione una tarifa", MsgBoxStyle.Information, "Aviso")
            Return
        End If

        ' These are the final choices written over the Order that UpdateProps gave this carrier on
        ' the last quote.
        _SelectedCarrier.Order.ServiceType = serviceType
        _SelectedCarrier.Order.FinalCarrier = carrier
        _SelectedCarrier.Order.FinalCarrierId = idRate
        _SelectedCarrier.Order.AmountQuote = Double.Parse(amount)
        ' A forward label becomes the order's carrier and tracking number.
        _SelectedCarrier.Order.UpdateHeader = 1

        ' The detail form is refreshed and this form released only when CreateLabel reports
        ' success; otherwise the form stays open with its rates.
        If _SelectedCarrier.CreateLabel() Then
            MsgBox(String.Format("Se creo correctamente la guia para este pedido: {0}.", SaleOrderIdLbl.Text), MsgBoxStyle.Information, "Aviso")
            SaleOrderDetailForm.CarrierTxt.Text = carrier
            SaleOrderDetailForm._loadForwardLabels()
            Me.Dispose()
        End If
    End Sub

End Class
