' Colours the rows of the delivery-order grid once binding completes, and holds helpers the form
' calls elsewhere. ActualizaEstatus loads an order and its shipment through the mdlMercadoLibre
' model and hands both to its status update. ContMultiguia returns a base64 label string, merging
' several labels when an order has more than one. Any merge failure is reported through the
' WarehouseDeliveryOrderListLog form's grid, using the same three-column row shape that AgregaLog
' builds.
Imports MerchantUltimate.ModelWarehouse
Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports MerchantBLLWPF.Modelos
Imports MySqlConnector
Imports MerchantUltimate.ModelSydarex
Imports MerchantUltimate.ModelWarehouseInvoice
Imports MerchantUltimate.ModelMain

Partial Public Class WarehouseDeliveryOrderList

    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Tries GetOrder first. If that returns Nothing, it reloads the order with GetOrder2 and uses
    ''' ActualizaEstatus2, because each update method expects the order type its own loader returns.
    ''' </summary>
    Private Sub ActualizaEstatus(modelomercadolibre As mdlMercadoLibre, reference_order_number As String)
        Dim orden = modelomercadolibre.GetOrder(reference_order_number)
        'Viene en una estructura diferente
        If orden Is Nothing Then
            Dim orden2 = modelomercadolibre.GetOrder2(reference_order_number)
            Dim shipment = modelomercadolibre.GetShipmentInfo(orden2.shipping.id)
            modelomercadolibre.ActualizaEstatus2(orden2, shipment)
        Else
            Dim shipment = modelomercadolibre.GetShipmentInfo(orden.shipping.id)
            modelomercadolibre.ActualizaEstatus(orden, shipment)
        End If

    End Sub

    ''' <summary>
    ''' Runs after each rebind and styles every row from its bound values. Back colours are set in
    ''' both branches, so each cell shows only its current state. Fore colours on sale_order_id are
    ''' only ever set, so a later rule overrides an earlier one. For example, a PreVenta row that
    ''' has a warranty tracking number and customer_id "20" with address "Calle 1" turns green, then
    ''' red, then green again.
    ''' </summary>
    Private Sub DataGridView1_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles DataGridView1.DataBindingComplete
        For Each row As DataGridViewRow In Me.DataGridView1.Rows
            If row.Index >= 0 Then
                '-- Disputas 20220415-- Colores
                If DataGridView1.Columns("mediation_status") IsNot Nothing Then
                    ' A DBNull value becomes an empty string here, so it matches none of the
                    ' statuses and falls through to White.
                    Dim mediation_status As String = row.Cells("mediation_status").Value.ToString()
                    If (mediation_status = "claim_opened") OrElse (mediation_status = "dispute_opened") Then
                        row.Cells("sale_order_id").Style.BackColor = Color.IndianRed
                    ElseIf (mediation_status = "claim_closed") OrElse (mediation_status = "dispute_closed") Then
                        row.Cells("sale_order_id").Style.BackColor = Color.LightYellow
                    ElseIf (mediation_status = "return_opened") OrElse (mediation_status = "return_closed") Then
                        row.Cells("sale_order_id").Style.BackColor = Color.LightSkyBlue
                    Else
                        row.Cells("sale_order_id").Style.BackColor = Color.White
                    End If
                End If

                ' COLORES PACKAGE_QUANTITY
                If (IsDBNull(row.Cells("flag_package_quantity").Value) = False) AndAlso row.Cells("flag_package_quantity").Value.ToString = "1" Then
                    ' Cambiar color - package quantity
                    row.Cells("quantity").Style.BackColor = Color.BlueViolet
                Else
                    ' Cambiar color random
                    row.Cells("quantity").Style.BackColor = Color.White
                End If

                ' COLORES DE KIT
                If DataGridView1.Columns("is_kit") IsNot Nothing Then
                    ' When is_kit is DBNull, neither branch runs, so seller_sku and product_name
                    ' keep their existing colour.
                    If (IsDBNull(row.Cells("is_kit").Value) = False) Then
                        Dim kit_val As Integer = CInt(row.Cells("is_kit").Value)
                        If kit_val = 1 Then
                            ' Cambiar color - kit
                            row.Cells("seller_sku").Style.BackColor = Color.Beige
                            row.Cells("product_name").Style.BackColor = Color.Beige
                        Else
                            ' Cambiar color random
                            row.Cells("seller_sku").Style.BackColor = Color.White
                            row.Cells("product_name").Style.BackColor = Color.White
                        End If
                    End If
                End If

                ' COLOR DE CELDA MAS DE UN ITEM
                If (row.Cells("customer_id").Value = "27" OrElse row.Cells("customer_id").Value = "87") OrElse row.Cells("customer_id").Value = "86" Then
                    If IsDBNull(row.Cells("count_items").Value) = False AndAlso CInt(row.Cells("count_items").Value) > 1 Then
                        row.Cells("count_items").Style.BackColor = Color.OrangeRed
                    Else
                        row.Cells("count_items").Style.BackColor = Color.White
                    End If
                Else
                    row.Cells("count_items").Style.BackColor = Color.White
                End If

                ' Color - PreVenta
                If row.Cells("shipping_type").Value.ToString() = "PreVenta" Then
                    row.Cells("sale_order_id").Style.ForeColor = Color.Green
                End If

                ' Color - warranty_tracking_number
                If IsDBNull(row.Cells("warranty_tracking_number").Value) = False Then
                    row.Cells("sale_order_id").Style.ForeColor = Color.Red
                End If

                ' Color - sale_order_id
                If String.IsNullOrEmpty(row.Cells("shipping_address1").Value.ToString) = False Then
                    ' The address is trimmed before it is compared with "NA", so a value of " NA "
                    ' also counts as NA and leaves the colour unchanged.
                    If (row.Cells("customer_id").Value = "20" AndAlso row.Cells("shipping_address1").Value.ToString.Trim <> "NA") Then
                        row.Cells("sale_order_id").Style.ForeColor = Color.Green
                    End If
                End If
            End If
        Next
    End Sub

    Private Sub Button1_Click_1(sender As Object, e As EventArgs)
        Dim HoraInicioBloqueo As String = "1"
        ' Hour returns 0 to 23 and is stored as text, so the comparison with "1" is true for the
        ' whole hour from 1:00 to 1:59.
        Dim HoraActual As String = Hour(Now)
        If HoraActual = HoraInicioBloqueo Then
            MsgBox("No se puede asignar en el horario de 1:15 am a 2:00 am", DirectCast(MsgBoxStyle.Information + MsgBoxStyle.OkOnly, MsgBoxStyle), "Aviso")
            Exit Sub

        End If

    End Sub

    Private Sub DataGridView1_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub InventoryAllRB_ToggleStateChanged(sender As Object, args As StateChangedEventArgs) Handles InventoryAllRB.ToggleStateChanged

    End Sub

    Private Sub ActionMerchantCB_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ActionMerchantCB.SelectedIndexChanged

    End Sub

    Private Sub GroupBox5_Enter(sender As Object, e As EventArgs) Handles GroupBox5.Enter

    End Sub

    ''' <summary>
    ''' When cont is greater than 1, the labels are merged. A result of "0" marks a failed merge: it
    ''' is logged and the log form is shown, but "0" is still returned to the caller. Otherwise the
    ''' single label for the order is fetched.
    ''' </summary>
    Private Function ContMultiguia(cont As Integer, sale_order_id As String, carrier_name As String) As String
        Dim imagen_64 As String
        If (cont > 1) Then
            imagen_64 = _mergeTrackingLabelBaseMultis(sale_order_id, cont, 1, carrier_name)
            If imagen_64 = "0" Then
                Dim muestraError1 As String() = New String() {sale_order_id, "ERROR", "No se pudo unir multiguia, revise que todas las guias esten correctas"}
                WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(muestraError1)
                WarehouseDeliveryOrderListLog.Show()
            End If
        Else
            imagen_64 = _getTrackingNumberBase64(sale_order_id, 1, False)
        End If
        Return imagen_64
    End Function
    ''' <summary>
    ''' Builds a row in the same order-id, status, message layout that ContMultiguia adds to the log
    ''' grid.
    ''' </summary>
    Private Function AgregaLog(sale_order_id As String, tipo As String, mensaje As String) As String()
        Return New String() {sale_order_id, "ERROR", "No se puede enviar a Sydarex. Error de WS."}
    End Function


End Class
