Partial Public Class WarehouseDeliveryOrderList
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' "Aplicar": runs the action chosen in ActionMerchantCB on every ticked row, in grid order, and
    ''' lists one result per row (order id, OK/ERROR, message) in WarehouseDeliveryOrderListLog. An
    ''' error on one row is logged and the next row goes on. The list is searched again at the end.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim accion As String = ActionMerchantCB.Text
        ' "-------" is the separator entry of the action list and cannot be applied.
        If accion = "" Or accion = "-------" Then
            MsgBox("Seleccione una accion valida", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If
        If Telerik.WinControls.RadMessageBox.Show("¿Esta a punto de aplicar """ & accion & """ a los pedidos seleccionados, desea continuar?", "Aviso", MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question) = DialogResult.No Then
            Exit Sub
        End If

        ' Cancel, assign and dropship actions ask for their extra value once, before the loop, so
        ' every ticked row gets the same reason or warehouse.
        If accion = "Cancelar" Then
            If ModelUser._CanCancel(MDIParent1.UserID_lbl.Text) = False Then
                MsgBox("No tiene persmisos para cancelar pedidos desde este modulo", MsgBoxStyle.Critical, "Error")
                Exit Sub
            End If
            My.Forms.WarehouseCancelationList.EsCancelacion = True
            My.Forms.WarehouseCancelationList.ShowDialog()
            ' cancel_reason is a form field that _AplicaAccion reads for every row. The dialog
            ' returns "" when nothing was chosen, which stops the run before any row is touched.
            cancel_reason = My.Forms.WarehouseCancelationList.Cancel_Reason
            If cancel_reason.Length <= 0 Then
                MsgBox("No se selecciono ningun valor", MsgBoxStyle.Critical, "Error")
                Exit Sub
            End If
        ElseIf accion.StartsWith("Asignar") Then
            ' Same block as Button1_Click_1: no assignments from 1:00 to 1:59.
            If Hour(Now) = 1 Then
                MsgBox("No se puede asignar en el horario de 1:15 am a 2:00 am", MsgBoxStyle.Information, "Aviso")
                Exit Sub
            End If
            ' The warehouse id is reset to 0 first, so a value left over from an earlier run
            ' cannot pass the check. Still being 0 after the dialog means nothing was chosen.
            asignar_warehouse_id = 0
            AsignarWarehouseList.ShowDialog()
            If asignar_warehouse_id = 0 Then
                MsgBox("No se selecciono ningun almacen", MsgBoxStyle.Critical, "Error")
                Exit Sub
            End If
        ElseIf accion = "Dropshipping" Or accion = "ReenvioDrop" Then
            ' As PurchaseSaleOrderList's Dropshipping: the dropshipping warehouse the lines ship from.
            dropshipping_warehouse_id = 0
            ' The same reset-and-check pattern as the assign branch is applied to
            ' dropshipping_warehouse_id.
            WarehouseDeliveryOrderListDropshippingWarehouseList.ShowDialog()
            If dropshipping_warehouse_id = 0 Then
                MsgBox("No se selecciono ningun almacen", MsgBoxStyle.Critical, "Error")
                Exit Sub
            End If
        End If

        ' The log grid is cleared, so it shows only this run's results.
        WarehouseDeliveryOrderListLog.DataGridView1.Rows.Clear()
        For Each row As DataGridViewRow In DataGridView1.Rows
            ' Only ticked rows are processed, in grid order, and every processed row adds exactly
            ' one log line.
            If CBool(row.Cells("chk").Value) Then
                Try
                    WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(_AplicaAccion(accion, row))
                Catch ex As Exception
                    ' An exception from one row becomes an ERROR line carrying the exception
                    ' message, and the loop continues with the next row.
                    WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(New String() {CStr(row.Cells("sale_order_id").Value), "ERROR", ex.Message})
                End Try
            End If
        Next
        WarehouseDeliveryOrderListLog.Show()
        _SearchWarehouseDeliveryOrderList()
    End Sub

    ''' <summary>
    ''' One action on one grid row; returns its log row.
    ''' </summary>
    Private Function _AplicaAccion(accion As String, row As DataGridViewRow) As String()
        ' The columns are read by name. CInt on a NULL cell throws, and Button2_Click logs that as
        ' an ERROR line for the order.
        Dim sale_order_id As String = CStr(row.Cells("sale_order_id").Value)
        Dim sale_order_detail_id As Integer = CInt(row.Cells("sale_order_detail_id").Value)
        Dim product_id As Integer = CInt(row.Cells("product_id").Value)
        Dim quantity As Integer = CInt(row.Cells("quantity").Value)
        ' Appending "" turns a NULL or empty cell into an empty string instead of throwing.
        Dim carrier_name As String = row.Cells("carrier_name").Value & ""
        Dim tracking_number As String = row.Cells("tracking_number").Value & ""
        ' A NULL is_kit is treated as 0, so the line is handled as a single product.
        Dim is_kit As Integer = If(IsDBNull(row.Cells("is_kit").Value), 0, CInt(row.Cells("is_kit").Value))
        Dim cmd As New MySqlConnector.MySqlCommand

        ' The status actions only set the line's status, then fall through to the common OK line
        ' at the end, whose message is the action name.
        Select Case accion
            Case "Pendiente"
                ModelSales._updSaleOrderStatus(sale_order_id, sale_order_detail_id, 1)
            Case "Surtido"
                ModelSales._updSaleOrderStatus(sale_order_id, sale_order_detail_id, 2)
            Case "Enviado", "Embarcado"
                ModelSales._updSaleOrderStatus(sale_order_id, sale_order_detail_id, 11)
            Case "Entregado"
                ModelSales._updSaleOrderStatus(sale_order_id, sale_order_detail_id, 12)

            Case "Cancelar"
                ' The line is set to status 5, and then the reason is stored on the order header.
                ' Each cancelled line of an order writes the same reason again.
                ModelSales._updSaleOrderStatus(sale_order_id, sale_order_detail_id, 5)
                cmd.CommandText = "UPDATE sale_order_header SET canceled_comments = @canceled_comments WHERE sale_order_id = @sale_order_id"
                cmd.Parameters.AddWithValue("@canceled_comments", cancel_reason)
                cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                ModelMain._InsertUpdateData(cmd)

            Case "ImprimirGuia", "DescargarGuia"
                ' The stored label (merged when the order has several) is stamped and written to
                ' C:\MerchantExport\guias\<order>.pdf; ImprimirGuia also prints it and marks the line
                ' printed (7).
                Dim label As String = ContMultiguia(ModelWarehouse._isMultiguia(sale_order_id, 1), sale_order_id, carrier_name)
                ' "0" and Nothing both mean the order has no stored label, and no file is written
                ' in that case.
                If label = "0" Or IsNothing(label) Then
                    Return New String() {sale_order_id, "ERROR", "No se ha creado guia para este pedido"}
                End If
                ModelWarehouse._base64converter(label, sale_order_id, product_id, row.Cells("seller_sku").Value, quantity, carrier_name, row.Cells("customer_id").Value, row.Cells("reference_order_number").Value)
                If accion = "DescargarGuia" Then
                    Return New String() {sale_order_id, "OK", "Guia descargada en C:\MerchantExport\guias"}
                End If
                ModelWarehouse._printLabel_Laser(sale_order_id, 1, "x-x", False)
                ' Only a line in status 6 moves to 7. In any other status, 7 is added as a
                ' tracking entry and the line's status stays as it is.
                If CInt(row.Cells("sale_order_status_id").Value) = 6 Then
                    ModelSales._updSaleOrderStatus(sale_order_id, sale_order_detail_id, 7)
                Else
                    ModelSales._addSaleTracking(sale_order_id, sale_order_detail_id, 7)
                End If
                Return New String() {sale_order_id, "OK", "Guia impresa correctamente"}

            Case "Agregar Alerta"
                ' The alert always has flag 1 and the reason 'Validar empaque'. It is tied to the
                ' current user and the row's tracking number.
                cmd.CommandText = "INSERT INTO sale_order_alert (sale_order_id, alert, alert_reason, date_created, user_id, tracking_number) VALUES (@sale_order_id, 1, 'Validar empaque', NOW(), @user_id, @tracking_number)"
                cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                cmd.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
                cmd.Parameters.AddWithValue("@tracking_number", tracking_number)
                ModelMain._InsertUpdateData(cmd)

            Case "ActualizaEstatusMkp"
                ' Only customer ids 27, 86 and 87 pass, compared as text. Other orders get an
                ' ERROR line and nothing is sent.
                If {"27", "86", "87"}.Contains(CStr(row.Cells("customer_id").Value)) = False Then
                    Return New String() {sale_order_id, "ERROR", "Solo pedidos de Mercado Libre"}
                End If
                ActualizaEstatus(New MerchantBLLWPF.Modelos.mdlMercadoLibre, CStr(row.Cells("reference_order_number").Value))

            Case "Asignar ==> SYDAREX", "Asignar ==> VALLEJO", "Asignar ==> SEVILLA"
                ' _AsignaPedido builds its own log line, so its result is returned as it stands.
                Return _AsignaPedido(row, sale_order_id, sale_order_detail_id, product_id, quantity, carrier_name, tracking_number, is_kit)

            Case "CrearOC"
                Dim purchase_order_id As Integer = _CreaOrdenCompra(row, sale_order_detail_id, product_id, quantity)
                ' _CreaOrdenCompra returns 0 when the purchase header was not saved.
                If purchase_order_id = 0 Then
                    Return New String() {sale_order_id, "ERROR", "Ocurrio un error al crear orden de compra"}
                End If
                Return New String() {sale_order_id, "OK", "Orden de compra " & purchase_order_id}

            Case "Dropshipping", "ReenvioDrop", "DropMikels-CrearOC", "DropMikels-Reenvio"
                ' DropMikels-* ship from Mikels (60), the others from the warehouse chosen in
                ' WarehouseDeliveryOrderListDropshippingWarehouseList; DropMikels-CrearOC buys the line
                ' first (CrearOC). The warehouse's partner is sent the order under the line's purchase
                ' order; then, as PurchaseSaleOrderList's Dropshipping, the line is Dropshipping (8)
                ' and ships from that warehouse. The Reenvio actions only send it again.
                Dim almacen As Integer = If(accion.StartsWith("DropMikels"), 60, dropshipping_warehouse_id)
                ' Dropshipping and the resend actions use the purchase order already on the grid
                ' row; a NULL cell becomes "".
                Dim purchase_order_id As String = row.Cells("purchase_order_id").Value & ""
                If accion = "DropMikels-CrearOC" Then
                    purchase_order_id = _CreaOrdenCompra(row, sale_order_detail_id, product_id, quantity)
                    ' The new Integer id is stored in the String variable, so a failure shows up
                    ' as the text "0".
                    If purchase_order_id = "0" Then
                        Return New String() {sale_order_id, "ERROR", "Ocurrio un error al crear orden de compra"}
                    End If
                End If
                ' enviado starts as True, so warehouses other than 60 and 61 are sent nothing and
                ' go straight to the status change.
                Dim enviado As Boolean = True
                If almacen = 60 Then
                    enviado = ModelDropshippingMikels._sendMikelsRest(purchase_order_id, sale_order_id, row.Cells("date_add").Value, tracking_number, row.Cells("seller_sku").Value, quantity, carrier_name, row.Cells("codebar").Value)
                ElseIf almacen = 61 Then
                    enviado = ModelDropshippingNaviplastic._sendNaviplastic(Newtonsoft.Json.JsonConvert.SerializeObject(New With {.pedido = sale_order_id, .oc = purchase_order_id, .sku = row.Cells("seller_sku").Value, .cantidad = quantity, .guia = tracking_number, .paqueteria = carrier_name}), sale_order_id)
                End If
                If Not enviado Then
                    Return New String() {sale_order_id, "ERROR", "El almacen de dropshipping no recibio el pedido"}
                End If
                If Not accion.Contains("Reenvio") Then
                    ModelSales._updSaleOrderStatus(sale_order_id, sale_order_detail_id, 8)
                    ModelSales._updSaleOrderDropshipping(sale_order_id, almacen)
                End If

            Case Else
                ' Any action not listed here is refused for every row, with the action's name in
                ' the message.
                Return New String() {sale_order_id, "ERROR", "La accion " & accion & " no se aplica desde este listado"}
        End Select
        Return New String() {sale_order_id, "OK", accion}
    End Function

    ''' <summary>
    ''' Assigns the line to the warehouse chosen in AsignarWarehouseList, as SaleOrderDetailForm
    ''' assigns a warranty: a location of that warehouse with stock for every piece (each component
    ''' of a kit); Sydarex (11), Sydarex 2 (51) and CTI (34) are sent the order with its label
    ''' first; then the stock leaves the location, the line is Asignado (6) and ships from it.
    ''' </summary>
    Private Function _AsignaPedido(row As DataGridViewRow, sale_order_id As String, sale_order_detail_id As Integer, product_id As Integer, quantity As Integer, carrier_name As String, tracking_number As String, is_kit As Integer) As String()
        ' Kit components are loaded only for kits. The same DataSet is passed to the assignment
        ' senders below, which receive Nothing for non-kits.
        Dim kit_items As DataSet = If(is_kit = 1, ModelWarehouse._getKitItems(product_id), Nothing)
        Dim piezas As New List(Of Object())
        If is_kit = 1 Then
            For Each item As DataRow In kit_items.Tables(0).Rows
                ' Each component's per-kit quantity is multiplied by the line's quantity. For
                ' example, 2 of a component per kit and a line quantity of 3 need 6 pieces. The
                ' third slot holds the location found below.
                piezas.Add({item("P_kit_product_id"), item("P_quantity") * quantity, 0})
            Next
        Else
            piezas.Add({product_id, quantity, 0})
        End If
        For Each pieza As Object() In piezas
            ' Every piece must find a location holding its full quantity, and the first row
            ' returned is used. All pieces are checked before anything is sent or moved, so a
            ' shortage in one component stops the whole line.
            Dim ubicacion As DataSet = ModelWarehouse._getLocation(asignar_warehouse_id, pieza(0), pieza(1))
            If ubicacion.Tables(0).Rows.Count = 0 Then
                Return New String() {sale_order_id, "ERROR", "No hay stock suficiente del sku " & pieza(0) & " en el almacen"}
            End If
            pieza(2) = ubicacion.Tables(0).Rows(0)("location_id")
        Next

        Dim seller_sku As String = LCase(row.Cells("seller_sku").Value)
        ' The stored label is fetched and handed to the warehouse senders below, even when the
        ' order has none.
        Dim label As String = ContMultiguia(ModelWarehouse._isMultiguia(sale_order_id, 1), sale_order_id, carrier_name)
        Dim enviado As Boolean = True
        If asignar_warehouse_id = 11 Then
            enviado = ModelDropshippingSydarex._sendSydarex(sale_order_id, seller_sku, quantity, tracking_number, label, carrier_name, is_kit, kit_items, "0")
        ElseIf asignar_warehouse_id = 51 Then
            enviado = ModelDropshippingSydarex._sendSydarex2(sale_order_id, seller_sku, quantity, tracking_number, label, carrier_name, is_kit, kit_items, "0")
        ElseIf asignar_warehouse_id = 34 Then
            enviado = ModelDropshippingCtiGroup._sendCtiCargowise(sale_order_id, seller_sku, quantity, tracking_number, label, carrier_name, is_kit, kit_items, "0", product_id)
        End If
        If Not enviado Then
            ' If the warehouse did not take the order, the line is logged as ERROR and its stock
            ' and status stay as they were.
            Return AgregaLog(sale_order_id, "ERROR", "")
        End If

        For Each pieza As Object() In piezas
            ' The stock for each piece leaves the location found for it, with the sale order and
            ' line as the reference.
            ModelStock._ProductStockUpdate(pieza(0), pieza(1), 8, sale_order_id, sale_order_detail_id, pieza(2), 18)
        Next
        ModelSales._updSaleOrderStatus(sale_order_id, sale_order_detail_id, 6)
        ' The first piece's location is recorded for the order; for a kit, that is the first
        ' component's location.
        ModelSales._updSaleOrderDropshipping(sale_order_id, piezas(0)(2))
        Return New String() {sale_order_id, "OK", "Asignado"}
    End Function

    ''' <summary>
    ''' The purchase order that buys the line from its supplier, as SaleOrderDetailForm's cart
    ''' CrearOC makes it (a sale's purchase, 3, due tomorrow); the line keeps its id (flag). 0 if
    ''' the order could not be saved.
    ''' </summary>
    Private Function _CreaOrdenCompra(row As DataGridViewRow, sale_order_detail_id As Integer, product_id As Integer, quantity As Integer) As Integer
        Dim costTaxIncl = row.Cells("cost_tax_inc").Value
        Dim costTaxExc = row.Cells("cost_tax_exc").Value
        ' The header uses the row's costs and supplier, type 3, and a due date of the current time
        ' plus one day, formatted as "yyyy-MM-dd HH:mm:ss".
        Dim purchase_order_id As Integer = ModelPurchase._addPurchaseOderHeader(1, costTaxIncl, costTaxExc, row.Cells("supplier_id").Value, "", "", 3, "", Date.Now.AddDays(1).ToString("yyyy-MM-dd HH:mm:ss"), "")
        ' A nonzero id counts as True, so the purchase row and the sale-line link are added only
        ' when the header was saved.
        If purchase_order_id Then
            ModelPurchase._addPurchaseOrderRow(quantity, costTaxIncl, costTaxExc, 3, purchase_order_id, product_id, 0, row.Cells("reference_order_number").Value, "", 0, 1)
            ' The sale line is linked to the new purchase order, which lets later dropship actions
            ' read its id from the purchase_order_id column.
            ModelPurchase._updSaleRowtoPurchase(purchase_order_id, sale_order_detail_id, False)
        End If
        Return purchase_order_id
    End Function

    ''' <summary>
    ''' Stock columns with no stock row come back NULL from the search; they show as 0.
    ''' </summary>
    Private Sub DataGridView1_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting
        ' Only columns whose names begin with "qty_available" are changed. Setting
        ' FormattingApplied stops the grid from applying its own formatting to the replaced value.
        If e.RowIndex >= 0 AndAlso DataGridView1.Columns(e.ColumnIndex).Name.StartsWith("qty_available") AndAlso IsDBNull(e.Value) Then
            e.Value = "0"
            e.FormattingApplied = True
        End If
    End Sub

End Class
