Imports MySqlConnector
Imports System.Data
Imports Telerik.WinControls.UI
Imports MerchantUltimate.MerchantUltimate.Models.DB
Imports Newtonsoft.Json
Imports RestSharp
Imports HtmlAgilityPack
Imports System.Drawing.Text

Partial Public Class ShipmentWarranty
    Inherits Telerik.WinControls.UI.RadForm

    Public Property Ancho As Integer

    Public Property Alto As Integer

    Public Property Largo As Integer

    Public Property Peso As Integer

    ''' <summary>
    ''' Runs once when the form loads. It fills the sender combo from the warehouse query, picks the
    ''' first entry, and builds the list of carriers that Button1_Click will quote.
    ''' </summary>
    Private Sub ShipmentWarranty_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim _command As New MySqlCommand
        ' Only active warehouses of type 1 are offered as senders.
        _command.CommandText = "select warehouse_id,reference from warehouse where warehouse_type_id =1 and active = 1"
        Dim ds As DataSet = ModelMain._GetDataSet(_command, "ds_warehouse_list")
        With ShipmentFormCB
            .DataSource = ds.Tables(0)
            .DisplayMember = "reference"
            .ValueMember = "warehouse_id"
            .SelectedIndex = 0
        End With
        ' Selecting the first entry gives cbototalguias.Text a value before UpdateProps copies it
        ' into Guides.
        cbototalguias.SelectedIndex = 0
        ' Quotes are requested in this order. The grid is later sorted by price, and because
        ' OrderBy is stable, rows with equal prices keep this carrier order.
        _carrierList.Add(_Fedex)
        _carrierList.Add(_SrEnvios)
        _carrierList.Add(_99Minutos)
        _carrierList.Add(_AMPM)
        _carrierList.Add(_CodigoEnvio)



    End Sub

    ''' <summary>
    ''' Every carrier gets the same _order object. Setting Guides, LabelType and QuoteByZip through
    ''' one carrier therefore changes what every other carrier sees. Label type 3 marks these labels
    ''' as warranty labels.
    ''' </summary>
    Private Sub UpdateProps(carrierEntity As IGeneralCarrier)
        carrierEntity.Order = _order
        carrierEntity.Sender = _sender
        carrierEntity.Order.Guides = cbototalguias.Text
        carrierEntity.Order.LabelType = 3
        carrierEntity.Order.QuoteByZip = False

    End Sub

    ''' <summary>
    ''' Marks the row with the lowest total price in light green.
    ''' </summary>
    Public Sub _getCheaper()
        Dim idxCheaper As Integer = 0
        Dim totalPricingAux As Decimal = 0
        Dim totalPricingActual As Decimal = 0
        ' With one row or none, nothing is highlighted.
        If DataGridViewSrEnvios.Rows.Count > 1 Then
            ' This scans every row and keeps the index of the smallest total_pricing value.
            For x As Integer = 0 To DataGridViewSrEnvios.Rows.Count - 1
                ' Spaces are removed before the text is converted to Decimal, so "1 250.00"
                ' becomes 1250.00. Text that still isn't numeric throws.
                totalPricingActual = DataGridViewSrEnvios.Rows(x).Cells("total_pricing").Value.ToString.Replace(" ", String.Empty)
                ' On the first row no price is held yet, so the current row becomes
                ' the new minimum.
                If x <> 0 Then
                    ' The comparison is strict, so when prices tie, the earliest row keeps the
                    ' highlight. With 150, 120 and 120, row 1 is marked.
                    If totalPricingActual < totalPricingAux Then
                        totalPricingAux = totalPricingActual
                        idxCheaper = x

                    End If

                Else
                    totalPricingAux = totalPricingActual
                    idxCheaper = x
                End If
            Next
            ' Only this one row is coloured, and earlier colours are not reset. Button1_Click
            ' clears all rows before it refills the grid, so only one row ends up green.
            DataGridViewSrEnvios.Rows(idxCheaper).DefaultCellStyle.BackColor = System.Drawing.Color.LightGreen


        End If

    End Sub

    ''' <summary>
    ''' Cotizar: quotes the warranty shipment of the order in SaleOrderIdLbl, from the warehouse
    ''' chosen in ShipmentFormCB, with every carrier of the list at once (as ShippmentReturnList
    ''' does), cheapest first.
    ''' </summary>
    Private Async Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Clearing the rows first removes the previous quotes and their highlight. Disabling both
        ' buttons stops a second quote or a label request while the await is pending.
        DataGridViewSrEnvios.Rows.Clear()
        Button1.Enabled = False
        btnCreateLabel.Enabled = False

        Dim orderCommand As New MySqlCommand("CALL SP_Merch_Get_Shippment_Info(@orderId)")
        orderCommand.Parameters.AddWithValue("@orderId", SaleOrderIdLbl.Text)
        _transientDT = ModelMain._GetDataTable(orderCommand)
        ' Only a Nothing result is rejected here. Both buttons are re-enabled before the early
        ' return so the user can try again.
        If _transientDT IsNot Nothing Then
            _order = New RequiredCarriersProps(_transientDT)
        Else
            Telerik.WinControls.RadMessageBox.Show("No pudo cargar la indormación del pedido, intentelo de nuevo.", "Error al cargar la orden", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)
            Button1.Enabled = True
            btnCreateLabel.Enabled = True
            Return
        End If

        Dim warehouseCommand As New MySqlCommand("select * from warehouse where warehouse_id = @warehouse_id")
        warehouseCommand.Parameters.AddWithValue("@warehouse_id", ShipmentFormCB.SelectedValue)
        _transientDT = ModelMain._GetDataTable(warehouseCommand)
        If _transientDT IsNot Nothing Then
            ' The chosen warehouse becomes the sender for every carrier through UpdateProps.
            _sender = New TableWarehouse(_transientDT)
        Else
            Telerik.WinControls.RadMessageBox.Show("No pudo cargar la indormación del almacen, intentelo de nuevo.", "Error al cargar almacen", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)
            Button1.Enabled = True
            btnCreateLabel.Enabled = True
            Return
        End If

        ' Clearing the list keeps quotes from an earlier click from piling up.
        _quoteList.Clear()
        Dim quoteTasks As New List(Of Task(Of List(Of String())))
        ' Each carrier gets the current order and sender before its quote starts. All the tasks
        ' are started before any of them is awaited, so the carriers are queried at the same time.
        For Each _carrier In _carrierList
            UpdateProps(_carrier)
            quoteTasks.Add(_carrier.QuoteListAsync())
        Next
        Dim results As List(Of String())()
        Try
            ' WhenAll throws if any single task fails. In that case the quotes that did succeed
            ' are also dropped and nothing is shown.
            results = Await Task.WhenAll(quoteTasks)
        Catch ex As Exception
            Telerik.WinControls.RadMessageBox.Show("No se pudieron obtener las cotizaciones, intentelo de nuevo.", "Error al cotizar", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)
            Button1.Enabled = True
            btnCreateLabel.Enabled = True
            Return
        End Try
        For Each _quotes As List(Of String()) In results
            ' A carrier that returns Nothing contributes no rows.
            If _quotes IsNot Nothing Then
                _quoteList.AddRange(_quotes)
            End If
        Next

        If _quoteList.Count = 0 Then
            Telerik.WinControls.RadMessageBox.Show("No se encontro cobertura en ninguna paquetera.", "Pedido sin cobertura", MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)
        Else
            ' Rows are sorted by element 4, the total_pricing column, in ascending order. For
            ' example, prices 120, 95 and 150 are shown as 95, 120 and 150.
            For Each _quote In _quoteList.OrderBy(Function(q) Double.Parse(q(4)))
                DataGridViewSrEnvios.Rows.Add(_quote)
            Next
            ' After the sort the cheapest row is row 0, so _getCheaper colours that row.
            _getCheaper()
        End If

        Button1.Enabled = True
        btnCreateLabel.Enabled = True
    End Sub

    ''' <summary>
    ''' Crear Guia: creates the warranty label (type 3) with the carrier of the first ticked quote;
    ''' on success the warranty labels of SaleOrderDetailForm are reloaded and the dialog closes.
    ''' </summary>
    Private Sub btnCreateLabel_Click(sender As Object, e As EventArgs) Handles btnCreateLabel.Click
        ' These defaults remain when no row is ticked. An idRate of "0" matches no case below, so
        ' the method returns without any message.
        Dim idRate = "0"
        Dim carrier = "NA"
        Dim serviceType = "NA"
        Dim amount = "0"

        ' Only the first ticked row is used. Any later ticked rows are ignored.
        For Each fila As DataGridViewRow In DataGridViewSrEnvios.Rows
            ' An untouched checkbox cell can hold Nothing, and converting Nothing to Boolean gives
            ' False.
            Dim checkCell As Boolean = fila.Cells("chk").Value
            If checkCell Then
                idRate = fila.Cells("id_rate").Value
                carrier = fila.Cells("provider").Value
                serviceType = fila.Cells("service_level_name").Value
                amount = fila.Cells("total_pricing").Value
                Exit For
            End If
        Next

        _SelectedCarrier = Nothing
        ' The id_rate text of the row selects the carrier object, and each of these codes maps to
        ' one carrier in _carrierList.
        Select Case idRate
            Case "1"
                _SelectedCarrier = _Fedex
            Case "13"
                _SelectedCarrier = _SrEnvios
            Case "19"
                _SelectedCarrier = _99Minutos
            Case "47"
                _SelectedCarrier = _AMPM
            Case "54"
                _SelectedCarrier = _CodigoEnvio
        End Select
        If _SelectedCarrier Is Nothing Then
            Return
        End If

        ' These values are written to the shared _order object that UpdateProps assigned during
        ' the last quote. Without a quote first, the grid is empty and the method already returned
        ' above.
        _SelectedCarrier.Order.ServiceType = serviceType
        _SelectedCarrier.Order.FinalCarrier = carrier
        _SelectedCarrier.Order.FinalCarrierId = idRate
        _SelectedCarrier.Order.AmountQuote = Double.Parse(amount)
        ' ShippmentList sets this to 1 for forward labels, while warranty labels use 0.
        _SelectedCarrier.Order.UpdateHeader = 0

        ' If CreateLabel returns False, the form stays open and the user can tick another rate. On
        ' success, the warranty labels on SaleOrderDetailForm are reloaded and this form is
        ' disposed.
        If _SelectedCarrier.CreateLabel() Then
            MsgBox(String.Format("Se creo correctamente la guia de garantia para este pedido: {0}.", SaleOrderIdLbl.Text), MsgBoxStyle.Information, "Aviso")
            SaleOrderDetailForm._loadWarrantyLabels()
            Me.Dispose()
        End If
    End Sub
End Class
