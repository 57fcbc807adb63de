Imports System.IO
Imports Telerik.WinControls.UI
Imports Telerik.WinControls
Imports Telerik.WinControls.Data
Imports System.Data.OleDb
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports MySqlConnector
Imports System.Drawing.Printing
Imports MerchantBLLWPF

Partial Public Class WarehouseDeliveryOrderListByWarehouseNew
    Inherits RadForm
    ''' <summary>
    ''' Runs the action chosen in ActionMerchantCB over the grid rows whose "chk" cell is true.
    ''' Every action loop tests that cell, so unchecked rows are never touched. The print action
    ''' writes one row per outcome to the grid of the WarehouseDeliveryOrderListLog form as order
    ''' id, result word and message. Most actions end by calling _SearchWarehouseDeliveryOrderList,
    ''' which passes the call to the older form instance so the grid reloads with the new statuses.
    ''' An action value that matches no Case does nothing after the confirmation.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        ' The picking-list confirmation is asked before the action is read, so it also appears for
        ' Cancelar, Entregado, Embarcado and the other non-printing actions. Answering No leaves
        ' the handler with nothing changed.
        If (RadMessageBox.Show("¿Al imprimir estos pedidos generará un picking list, desea continuar?", "Aviso", MessageBoxButtons.YesNo, RadMessageIcon.Question) = DialogResult.No) Then
            Return
        End If
        ' These locals are shared by every action and reassigned for each row. A value stays in
        ' them until the next checked row overwrites it. The Catch message of the label loop
        ' reports whatever sale_order_id holds at the moment of the exception.
        Dim sale_order_id As Integer
        Dim so_detail_id As Integer
        Dim seller_sku As String
        Dim shipping_id_number As String
        Dim reference_order_number As String
        Dim sale_order_status_id As String
        Dim shipping_type As String
        Dim product_id As Integer
        Dim quantity As Integer
        Dim carrier_name As String
        Dim c As Integer
        Dim is_kit As Integer
        Dim shipping_recipient As String
        Dim product_name As String
        Dim supplier_name As String
        Dim tracking_number As String
        ' datos holds the three cells of one log row: the order id, "OK" or "ERROR" (sometimes
        ' "Error"), and a Spanish message. It is passed straight to the log grid's Rows.Add.
        Dim datos() As String
        ' counterOK is raised inside the picking-list loops of the ImprimirGuia path. It then
        ' becomes the progress bar maximum and the "de N" total in the bar's text. On
        ' ReImprimeGuia those loops are skipped and it stays 0.
        Dim counterOK As Integer = 0
        ' CStr turns the selected value into the action key. The Case labels below must match it
        ' exactly, including case and inner spaces, as in "Agregar Alerta".
        Dim selectedAction As String = CStr(Me.ActionMerchantCB.SelectedValue)
        Select Case selectedAction
            Case "ImprimirGuia", "ReImprimeGuia"
                ' The log grid belongs to the default instance of the log form. It is cleared here
                ' so that it holds only this run's results, and the form is shown after the label
                ' loop.
                My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Clear()

                ' warehouse_id is a form-level field taken from the warehouse chosen in
                ' WarehouseIdCB. The picking-list calls below receive it, and the Case 100
                ' Estafeta branch tests it against 34. A selection that CInt cannot convert throws
                ' here, before any row is processed.
                warehouse_id = CInt(Me.WarehouseIdCB.SelectedValue.ToString)
                ' Picking lists are built only for a first print. ReImprimeGuia skips straight to
                ' the status pre-check and the label loop, so a reprint never registers or prints
                ' a picking list.
                If selectedAction = "ImprimirGuia" Then
                    ' Randomize seeds Rnd from the system timer, so separate runs do not start
                    ' from the same sequence.
                    Randomize()
                    ' Rnd returns a value in [0, 1), so rq falls between 1 and 100000. For
                    ' example, Rnd = 0.25 gives Int(25000 + 1) = 25001.
                    Dim rq As Integer = Int((100000 * Rnd()) + 1)
                    ' sub_id appends today's date as six digits (yyMMdd) to rq. For rq = 25001
                    ' that makes an 11-character id, "25001" followed by the date digits. Every
                    ' picking-list call of this run uses the same sub_id, so the orders of one
                    ' click share one picking list. AddDays(0) leaves the date unchanged.
                    Dim sub_id As String = rq & String.Format("{0:yyMMdd}", DateTime.Now.AddDays(0))

                    ' habilita_nuevo_picking and the other habilita_* fields are copied from the
                    ' older form on Load, and any value but "0" turns a feature on. With the new
                    ' flow, the checked orders are checked and registered as one batch. With "0",
                    ' each order is checked and added on its own in the Else below.
                    If habilita_nuevo_picking <> "0" Then

                        ' The gate uses the logged-in user's warehouse from ModelUser.ds_userinfo,
                        ' not the warehouse chosen in the combo. Each warehouse id is paired with
                        ' its own flag. A user at warehouse 11 qualifies only when
                        ' habilita_impresion_picking_list_sydarex is not "0", whatever the other
                        ' flags say. Warehouses 51 and 0 share the sydarex2 flag. VB's And and Or
                        ' evaluate every operand, so all the comparisons run.
                        If (ModelUser.ds_userinfo.Tables(0).Rows(0)("warehouse_id") = 34 And habilita_impresion_picking_list_cti <> "0") Or
                            (ModelUser.ds_userinfo.Tables(0).Rows(0)("warehouse_id") = 11 And habilita_impresion_picking_list_sydarex <> "0") Or
                            (ModelUser.ds_userinfo.Tables(0).Rows(0)("warehouse_id") = 51 And habilita_impresion_picking_list_sydarex2 <> "0") Or
                            (ModelUser.ds_userinfo.Tables(0).Rows(0)("warehouse_id") = 0 And habilita_impresion_picking_list_sydarex2 <> "0") Then

                            ' arrPickingOrders starts as an empty array (upper bound -1) and grows
                            ' by one slot for each checked row through ReDim Preserve.
                            ' iPickingSize always holds the next free index.
                            Dim arrPickingOrders(-1) As String
                            Dim iPickingSize As Integer = 0
                            Dim Errds As DataSet
                            ' Every grid row is visited here, checked or not; only checked rows
                            ' enter the batch.
                            For Each row As DataGridViewRow In DataGridView1.Rows

                                counterOK += 1

                                product_name = row.Cells("product_name").Value
                                supplier_name = row.Cells("supplier_name").Value
                                If CBool(row.Cells("chk").Value) Then
                                    counterOK += 1
                                    ReDim Preserve arrPickingOrders(iPickingSize)
                                    ' Order ids are stored as text because the batch calls
                                    ' _CanAddPickingListNew and _addPickingListNew take a String
                                    ' array.
                                    arrPickingOrders(iPickingSize) = CStr(row.Cells("sale_order_id").Value)
                                    iPickingSize += 1
                                End If
                            Next
                            ' _CanAddPickingListNew returns Nothing when the whole batch can be
                            ' added as it is. Otherwise it returns a DataSet whose first table
                            ' lists, in its sale_order_id column, the orders that already belong
                            ' to another picking list.
                            Errds = ModelWarehouse._CanAddPickingListNew(arrPickingOrders)
                            If (IsNothing(Errds)) Then
                                ' With no conflicts, all the checked orders join the picking list
                                ' identified by sub_id in the selected warehouse.
                                ModelWarehouse._addPickingListNew(arrPickingOrders, sub_id, warehouse_id)
                            Else
                                ' Each conflicting order gets an ERROR row reading "Pedido en otro
                                ' Picking List" and is collected in arr1Errresults, so it can be
                                ' dropped from the batch before the add.
                                Dim arr1Errresults(-1) As String
                                Dim iErr1size As Integer = 0
                                For Each row1 As DataRow In Errds.Tables(0).Rows
                                    ReDim Preserve arr1Errresults(iErr1size)
                                    arr1Errresults(iErr1size) = row1("sale_order_id").ToString
                                    datos = {arr1Errresults(iErr1size), "ERROR", "Pedido en otro Picking List"}
                                    My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)
                                    iErr1size += 1
                                Next
                                ' For each conflicting id, the array is rebuilt without it. The
                                ' Where filter removes every occurrence at once, so leaving the
                                ' inner loop after the first match is enough. For example,
                                ' {"10","11","10"} with conflict "10" becomes {"11"}.
                                For Each x In arr1Errresults
                                    For index As Integer = arrPickingOrders.Length - 1 To 0 Step -1
                                        If arrPickingOrders(index) = x Then
                                            arrPickingOrders = arrPickingOrders.Where(Function(item) item <> x).ToArray()
                                            Exit For
                                        End If

                                    Next
                                Next

                                ' The remaining orders are added under the same sub_id, so one
                                ' conflict does not hold back the rest of the batch.
                                ModelWarehouse._addPickingListNew(arrPickingOrders, sub_id, warehouse_id)
                            End If
                        End If
                    Else
                        ' Older flow, used when habilita_nuevo_picking is "0". Each checked order
                        ' is checked and added to the picking list one at a time.
                        For Each row As DataGridViewRow In DataGridView1.Rows

                            If CBool(row.Cells("chk").Value) Then
                                sale_order_id = CInt(row.Cells("sale_order_id").Value)

                                Dim aux As Boolean = False
                                ' When _CheckSaleStatusTrack returns True, the order skips
                                ' picking-list registration. The label loop below treats the same
                                ' result as an order that was cancelled before, and logs it
                                ' instead of printing.
                                aux = ModelWarehouse._CheckSaleStatusTrack(sale_order_id)
                                If aux = True Then
                                    Continue For
                                End If

                                product_name = row.Cells("product_name").Value
                                supplier_name = row.Cells("supplier_name").Value

                                ' Unlike the other three gates, this one has no case for warehouse
                                ' 0. In the older flow, users at warehouse 0 therefore add nothing
                                ' to a picking list.
                                If (ModelUser.ds_userinfo.Tables(0).Rows(0)("warehouse_id") = 34 And habilita_impresion_picking_list_cti <> "0") Or
                                    (ModelUser.ds_userinfo.Tables(0).Rows(0)("warehouse_id") = 11 And habilita_impresion_picking_list_sydarex <> "0") Or
                                    (ModelUser.ds_userinfo.Tables(0).Rows(0)("warehouse_id") = 51 And habilita_impresion_picking_list_sydarex2 <> "0") Then
                                    ' An order already on another picking list is reported in the
                                    ' log instead of added. The others go under this run's sub_id,
                                    ' one call per order.
                                    If (ModelWarehouse._CanAddPickingList(sale_order_id)) Then
                                        ModelWarehouse._addPickingList(sale_order_id, sub_id, warehouse_id)
                                    Else
                                        datos = {sale_order_id, "ERROR", "Pedido en otro Picking List"}
                                        My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)
                                    End If
                                End If
                            End If
                        Next

                    End If

                    ' Once the orders are registered, the picking list for sub_id is printed if
                    ' _CanPrintPickingList accepts it. The same warehouse and flag gate applies,
                    ' so a warehouse whose flag is "0" prints no picking list.
                    If (ModelUser.ds_userinfo.Tables(0).Rows(0)("warehouse_id") = 34 And habilita_impresion_picking_list_cti <> "0") Or
                        (ModelUser.ds_userinfo.Tables(0).Rows(0)("warehouse_id") = 11 And habilita_impresion_picking_list_sydarex <> "0") Or
                        (ModelUser.ds_userinfo.Tables(0).Rows(0)("warehouse_id") = 51 And habilita_impresion_picking_list_sydarex2 <> "0") Or
                        (ModelUser.ds_userinfo.Tables(0).Rows(0)("warehouse_id") = 0 And habilita_impresion_picking_list_sydarex2 <> "0") Then
                        If (ModelWarehouse._CanPrintPickingList(sub_id)) Then
                            ModelWarehouse._printPickingListNew(sub_id)
                        End If
                    End If
                    ' Each checked row raises counterOK once more here, after the picking-list
                    ' loops have run.
                    For Each row As DataGridViewRow In DataGridView1.Rows
                        If CBool(row.Cells("chk").Value) Then
                            counterOK += 1
                        End If
                    Next

                End If

                ' printedCount counts the checked rows reached by the label loop. It drives the
                ' bar's value and the "n" in its text.
                Dim printedCount As Integer = 0

                ' Pre-check before any label is printed. For users at a warehouse whose
                ' picking-list flag is on, one checked order at status 11 stops the whole action;
                ' the message calls that status EMBARCADO. The picking-list steps above have
                ' already run by the time this check can stop the action.
                If (ModelUser.ds_userinfo.Tables(0).Rows(0)("warehouse_id") = 34 And habilita_impresion_picking_list_cti <> "0") Or
                    (ModelUser.ds_userinfo.Tables(0).Rows(0)("warehouse_id") = 11 And habilita_impresion_picking_list_sydarex <> "0") Or
                    (ModelUser.ds_userinfo.Tables(0).Rows(0)("warehouse_id") = 51 And habilita_impresion_picking_list_sydarex2 <> "0") Or
                    (ModelUser.ds_userinfo.Tables(0).Rows(0)("warehouse_id") = 0 And habilita_impresion_picking_list_sydarex2 <> "0") Then
                    For Each row As DataGridViewRow In DataGridView1.Rows
                        If CBool(row.Cells("chk").Value) Then
                            ' The user's warehouse is compared with "0" as text. For a user at
                            ' warehouse 0 the comparison is false, so status 11 orders are not
                            ' blocked for that user even though the gate above let them in.
                            If ModelUser.ds_userinfo.Tables(0).Rows(0)("warehouse_id") <> "0" Then
                                sale_order_status_id = CStr(row.Cells("sale_order_status_id").Value)
                                ' CDbl lets a status held as text, such as "11", be compared as a
                                ' number.
                                If (CDbl(sale_order_status_id) = 11) Then
                                    MsgBox("El pedido ya se encuentra en estatus EMBARCADO, no se puede imprimir", MsgBoxStyle.Information, "Error")
                                    Return
                                End If
                            End If
                        End If
                    Next

                End If

                ' Main label loop. Each row has its own Try, so an exception while handling one
                ' order shows a message box that names it, and the loop goes on with the next row.
                For Each row As DataGridViewRow In DataGridView1.Rows
                    Try
                        ' The maximum is set from counterOK on every pass, before the row's check
                        ' box is even looked at.
                        pgbImpresionGuias.Maximum = counterOK

                        If CBool(row.Cells("chk").Value) Then
                            pgbImpresionGuias.Visible = True
                            ' printedCount moves only for checked rows. On the third checked order
                            ' the text reads "Imprimiendo guia : 3 de N", where N is counterOK.
                            printedCount += 1
                            pgbImpresionGuias.ShowProgressIndicators = True
                            pgbImpresionGuias.SeparatorColor1 = Color.FromArgb(239, 239, 239)
                            pgbImpresionGuias.SeparatorWidth = 0
                            pgbImpresionGuias.StepWidth = 1
                            pgbImpresionGuias.Step = 1
                            pgbImpresionGuias.Value1 = printedCount
                            pgbImpresionGuias.TextAlignment = System.Drawing.ContentAlignment.BottomCenter
                            pgbImpresionGuias.Text = "Imprimiendo guia : " & printedCount.ToString & " de " & counterOK.ToString
                            ' The loop runs on the UI thread with no message pumping between rows.
                            ' Refresh and Show make the bar repaint while the work continues.
                            pgbImpresionGuias.Refresh()
                            pgbImpresionGuias.Show()
                            ' Cells are read by column name. A missing column, or a value that
                            ' CInt cannot convert, throws and ends this row in the Catch.
                            sale_order_id = CInt(row.Cells("sale_order_id").Value)
                            so_detail_id = CInt(row.Cells("sale_order_detail_id").Value)
                            sale_order_status_id = CStr(row.Cells("sale_order_status_id").Value)
                            product_id = CInt(row.Cells("product_id").Value)
                            quantity = CInt(row.Cells("quantity").Value)
                            shipping_type = CStr(row.Cells("shipping_type").Value)

                            ' A True result from _CheckSaleStatusTrack, the same check the picking
                            ' list uses, logs the order as cancelled earlier and moves to the next
                            ' row without printing.
                            Dim aux As Boolean = False
                            aux = ModelWarehouse._CheckSaleStatusTrack(sale_order_id)
                            If aux = True Then
                                datos = {sale_order_id, "ERROR", "No se puede imprimir esta guia, Este pedido ha sido cancelado previamente"}
                                My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)
                                Continue For
                            End If

                            ' A DBNull carrier becomes an empty string, so the text tests below do
                            ' not fail on DBNull. An empty name matches none of the named carriers
                            ' and falls to each chain's last branch.
                            If IsDBNull(row.Cells("carrier_name").Value) Then
                                carrier_name = ""
                            Else
                                carrier_name = row.Cells("carrier_name").Value
                            End If

                            ' Three spellings are folded into one name so later tests see "99Min".
                            ' A carrier cell of "19" or "99MIN" ends up as "99Min". Tests that
                            ' look for "99minutos" or "99 MINUTOS" are not affected by this
                            ' mapping.
                            If carrier_name = "19" Or carrier_name = "99MIN" Or carrier_name = "99Min" Then
                                carrier_name = "99Min"
                            End If

                            ' c is the row's customer_id. It picks the branch of the Select Case
                            ' below and is passed to the converters and to
                            ' Manipulate_PDF_Add_Page_Info_Kit as a parameter.
                            c = CInt(row.Cells("customer_id").Value)

                            ' Any failure while reading shipping_id_number, not only DBNull, falls
                            ' back to 0. Assigning 0 to this String variable stores "0".
                            Try
                                If (IsDBNull(row.Cells("shipping_id_number").Value)) Then
                                    shipping_id_number = 0
                                Else
                                    shipping_id_number = row.Cells("shipping_id_number").Value
                                End If
                            Catch ex As Exception
                                shipping_id_number = 0
                            End Try
                            reference_order_number = row.Cells("reference_order_number").Value
                            seller_sku = row.Cells("seller_sku").Value
                            product_name = row.Cells("product_name").Value
                            supplier_name = row.Cells("supplier_name").Value
                            ' A DBNull tracking number becomes "0". Case 23 later reads "0" as
                            ' missing and looks it up in sale_order_header. Cases 100 and 102 need
                            ' more than 4 or 5 characters before downloading, so "0" skips their
                            ' downloads.
                            If (IsDBNull(row.Cells("tracking_number").Value)) Then
                                tracking_number = 0
                            Else
                                tracking_number = row.Cells("tracking_number").Value
                            End If
                            ' suffix_item comes from count_items and is 0 when that cell is
                            ' DBNull. Case 100 uses it to choose how raw ZPL labels are matched
                            ' before they are sent to the printer.
                            Dim suffix_item As Integer
                            If (IsDBNull(row.Cells("count_items").Value)) Then
                                suffix_item = 0
                            Else
                                suffix_item = CInt(row.Cells("count_items").Value)
                            End If

                            ' "NA" stands in for a DBNull recipient in the print path; the
                            ' download action uses "SinNombre" instead.
                            If (IsDBNull(row.Cells("shipping_recipient").Value)) Then
                                shipping_recipient = "NA"
                            Else
                                shipping_recipient = row.Cells("shipping_recipient").Value
                            End If

                            ' For a kit (is_kit = 1), its component rows are loaded once here.
                            ' Branches below read the columns seller_sku, P_quantity or
                            ' p_quantity, quantity and P_kit_product_id from ds.Tables(0). For
                            ' non-kits ds is Nothing, and only the is_kit = 1 paths read it.
                            is_kit = CInt(row.Cells("is_kit").Value)
                            Dim ds As DataSet
                            If is_kit = 1 Then
                                ds = ModelWarehouse._getKitItems(product_id)
                            Else
                                ds = Nothing
                            End If

                            ' Both strings start as "0", the value every branch uses to mean "no
                            ' label". StrLinkShipping carries a base64 label through download,
                            ' conversion and carrier edits. objMstrLink carries text that goes
                            ' straight to a raw printer, which only Case 100 fills.
                            Dim StrLinkShipping As String = "0"
                            Dim objMstrLink As String = "0"
                            ' The customer id chooses the label source and the carrier handling.
                            ' The branches share one shape: get the label (a merge of several
                            ' labels, a download or a stored one, with fallbacks), convert it with
                            ' the order data, edit it for the carrier, choose printer type, page
                            ' range and size, print, move the order to status 7 and log the
                            ' result.
                            Select Case c
                                ' Customers 27, 86 and 87 use the mdlMercadoLibre model for login,
                                ' label download and PDF edits. Orders whose carrier is
                                ' "to_be_agreed" or "Entrega Personal" are logged as personal
                                ' deliveries and not printed.
                                Case 27, 86, 87
                                    If carrier_name = "to_be_agreed" Or carrier_name = "Entrega Personal" Then
                                        datos = {sale_order_id, "ERROR", "No se puede imprimir guia de entrega personal"}
                                        My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)
                                    Else
                                        ' _isMultiguia gives the order's label count. The branches
                                        ' below treat 0 as a single label and use counts above 1
                                        ' as page counts; for example, 3 gives the range "1-3" in
                                        ' the PAQUETEXPRESS branch.
                                        Dim ismultiguia As Integer = ModelWarehouse._isMultiguia(sale_order_id, 1)
                                        Dim mdmeli As New MerchantBLLWPF.Modelos.mdlMercadoLibre
                                        ' Login runs before GetLabelPDF and the ManipulatePdf
                                        ' calls, all of which use this same mdmeli instance.
                                        mdmeli.Login()

                                        ' A tracking number containing "MEL" takes the path where
                                        ' the label PDF is fetched by shipping_id_number. Any
                                        ' other tracking number uses the labels stored for the
                                        ' order, in the Else further down.
                                        If (InStr(1, tracking_number, "MEL") > 0) Then

                                            ' With a count of 0, the label comes from GetLabelPDF.
                                            ' Any other count uses the merge path in the Else.
                                            If ismultiguia = 0 Then

                                                Dim nmpdf As New MerchantBLLWPF.Modelos.clsPDF

                                                ' For kits, each component adds "sku:qty/", where
                                                ' qty is the component's P_quantity times the
                                                ' ordered quantity. Components A (P_quantity 2) and
                                                ' B (P_quantity 1) on an order of 3 give "A:6/B:3/".
                                                ' backorderMeli has the same shape with
                                                ' P_kit_product_id in place of the sku.
                                                If (is_kit = 1) Then
                                                    Dim seller_skuMeli As String = ""
                                                    Dim backorderMeli As String = ""
                                                    Dim backorderMeliQty As String = ""
                                                    For i = 0 To ds.Tables(0).Rows.Count - 1

                                                        seller_skuMeli += ds.Tables(0).Rows(i)("seller_sku") & ":" & ds.Tables(0).Rows(i)("P_quantity") * quantity & "/"
                                                        backorderMeli += ds.Tables(0).Rows(i)("P_kit_product_id") & ":" & ds.Tables(0).Rows(i)("P_quantity") * quantity & "/"

                                                        backorderMeliQty += ds.Tables(0).Rows(i)("P_quantity") * quantity & "/"

                                                    Next

                                                    objMstrLink = "0"
                                                    ' objMstrLink stays "0" for these customers, so
                                                    ' whether the order prints depends only on
                                                    ' StrLinkShipping.
                                                    StrLinkShipping = mdmeli.GetLabelPDF(shipping_id_number, sale_order_id)

                                                    ' The carrier name picks the PDF edit, and names
                                                    ' must match exactly; "DHL  a sucursal" has two
                                                    ' spaces. Names not listed fall to ManipulatePdfMEL,
                                                    ' the same method "Paquetexpress normal a domicilio"
                                                    ' names explicitly.
                                                    Select Case carrier_name
                                                        Case "Paquetexpress normal a domicilio"
                                                            StrLinkShipping = mdmeli.ManipulatePdfMEL(StrLinkShipping, sale_order_id)
                                                        Case "Estafeta Estándar Domicilio"
                                                            StrLinkShipping = mdmeli.ManipulatePdfEstafeta(StrLinkShipping, sale_order_id)
                                                        Case "DHL", "Express", "FedEx Express Saver", "DHL  a sucursal", "FedEx a sucursal"
                                                            StrLinkShipping = mdmeli.ManipulatePdfDHL(StrLinkShipping, sale_order_id)
                                                        Case "Fedex"
                                                            StrLinkShipping = mdmeli.ManipulatePdfFedex(StrLinkShipping, sale_order_id)
                                                        Case Else
                                                            StrLinkShipping = mdmeli.ManipulatePdfMEL(StrLinkShipping, sale_order_id)
                                                    End Select

                                                    ' The edited PDF is converted with the order data by
                                                    ' clsPDF.Base64Converter. It receives the row's own
                                                    ' seller_sku and quantity, not the kit strings built
                                                    ' above.
                                                    StrLinkShipping = nmpdf.Base64Converter(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number)

                                                Else
                                                    'Flujo para pedido de inventario sin kits
                                                    objMstrLink = "0"
                                                    ' Non-kit orders follow the kit steps, except that
                                                    ' "Fedex" has no Case here and gets
                                                    ' ManipulatePdfMEL.
                                                    StrLinkShipping = mdmeli.GetLabelPDF(shipping_id_number, sale_order_id)
                                                    Select Case carrier_name
                                                        Case "Paquetexpress normal a domicilio"
                                                            StrLinkShipping = mdmeli.ManipulatePdfMEL(StrLinkShipping, sale_order_id)
                                                        Case "Estafeta Estándar Domicilio"
                                                            StrLinkShipping = mdmeli.ManipulatePdfEstafeta(StrLinkShipping, sale_order_id)
                                                        Case "DHL", "Express", "FedEx Express Saver", "DHL  a sucursal", "FedEx a sucursal"
                                                            StrLinkShipping = mdmeli.ManipulatePdfDHL(StrLinkShipping, sale_order_id)
                                                        Case Else
                                                            StrLinkShipping = mdmeli.ManipulatePdfMEL(StrLinkShipping, sale_order_id)
                                                    End Select

                                                    StrLinkShipping = nmpdf.Base64Converter(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number)

                                                End If

                                            Else
                                                ' Here the label count is not 0. A negative count
                                                ' reads the stored label with
                                                ' _getTrackingNumberBase64. A positive count merges
                                                ' all the labels with _mergeTrackingLabelBase4, and
                                                ' a failed merge is logged before the download
                                                ' fallback below is tried.
                                                objMstrLink = "0"
                                                If ismultiguia < 1 Then
                                                    StrLinkShipping = ModelWarehouse._getTrackingNumberBase64(sale_order_id, 1, False)
                                                Else
                                                    StrLinkShipping = ModelWarehouse._mergeTrackingLabelBase4(sale_order_id, ismultiguia, 1, carrier_name)
                                                    If StrLinkShipping = "0" Then
                                                        datos = {sale_order_id, "ERROR", "No se pudo unir multiguia, revise que las guias esten correctas"}
                                                        My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)
                                                    End If
                                                End If

                                                If StrLinkShipping = "0" Then
                                                    ' When no stored or merged label exists, the label
                                                    ' is downloaded with _downloadB64_MLLabel_BETA using
                                                    ' shipping_id_number. A "0" after this means no
                                                    ' label could be had at all.
                                                    StrLinkShipping = ModelWarehouse._downloadB64_MLLabel_BETA(sale_order_id, shipping_id_number, product_id, seller_sku, quantity, carrier_name)
                                                End If

                                                If (StrLinkShipping = "0") Then
                                                    datos = {sale_order_id, "ERROR", "No se ha creado guia o no se puede descargar de api"}
                                                    My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)
                                                Else
                                                    ' Kits send "+"-joined lists here: each component's
                                                    ' seller_sku, and its P_quantity times the ordered
                                                    ' quantity. Components with P_quantity 2 and 1 on an
                                                    ' order of 3 give "A+B+" and "6+3+".
                                                    ' _base64converter receives the quantity list in its
                                                    ' quantity position.
                                                    If (is_kit = 1) Then

                                                        Dim seller_skuMeli As String = ""
                                                        Dim backorderMeli As String = ""
                                                        For i = 0 To ds.Tables(0).Rows.Count - 1
                                                            seller_skuMeli += ds.Tables(0).Rows(i)("seller_sku") & "+"
                                                            backorderMeli += ds.Tables(0).Rows(i)("p_quantity") * quantity & "+"

                                                        Next
                                                        StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_skuMeli, backorderMeli, carrier_name, c, reference_order_number)

                                                    Else
                                                        StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number)
                                                    End If

                                                End If

                                            End If
                                        Else
                                            ' Tracking numbers without "MEL" use the labels stored
                                            ' for the order. A count of 0 or less reads the single
                                            ' label. A positive count merges the labels, with
                                            ' _mergeTrackingLabelBaseMultis for "CODIGO ENVIO" and
                                            ' _mergeTrackingLabelBase4 for other carriers.
                                            objMstrLink = "0"
                                            If ismultiguia < 1 Then
                                                StrLinkShipping = ModelWarehouse._getTrackingNumberBase64(sale_order_id, 1, False)
                                            Else
                                                If carrier_name = "CODIGO ENVIO" Then
                                                    StrLinkShipping = ModelWarehouse._mergeTrackingLabelBaseMultis(sale_order_id, ismultiguia, 1, carrier_name)
                                                Else
                                                    StrLinkShipping = ModelWarehouse._mergeTrackingLabelBase4(sale_order_id, ismultiguia, 1, carrier_name)
                                                End If
                                                If StrLinkShipping = "0" Then
                                                    datos = {sale_order_id, "ERROR", "No se pudo unir multiguia, revise que las guias esten correctas"}
                                                    My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)
                                                End If
                                            End If
                                            ' As in the MEL path, a missing stored or merged label
                                            ' is downloaded through _downloadB64_MLLabel_BETA
                                            ' before the order is given up.
                                            If StrLinkShipping = "0" Then
                                                StrLinkShipping = ModelWarehouse._downloadB64_MLLabel_BETA(sale_order_id, shipping_id_number, product_id, seller_sku, quantity, carrier_name)
                                            End If

                                            If (StrLinkShipping = "0") Then
                                                datos = {sale_order_id, "ERROR", "No se ha creado guia o no se puede descargar de api"}
                                                My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)
                                            Else
                                                ' In this path only the kit's skus are joined with
                                                ' "+"; the ordered quantity is passed as it is, with
                                                ' no per-component quantities.
                                                If (is_kit = 1) Then
                                                    Dim seller_skuMeli As String = ""
                                                    Dim backorderMeli As String = ""
                                                    For i = 0 To ds.Tables(0).Rows.Count - 1
                                                        seller_skuMeli += ds.Tables(0).Rows(i)("seller_sku") & "+"
                                                    Next
                                                    StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_skuMeli, quantity, carrier_name, c, reference_order_number)

                                                Else
                                                    StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number)

                                                End If

                                            End If
                                        End If

                                        ' VB's string comparison treats Nothing as an empty
                                        ' string, so comparing with "0" does not throw on Nothing.
                                        ' The IsNothing test is what turns a Nothing label away.
                                        If (StrLinkShipping <> "0") And Not IsNothing(StrLinkShipping) Then
                                            Dim cmd As New MySqlCommand
                                            ' StrPrinterType defaults to "LASER". Only the exact
                                            ' value "ZEBRA", set in code or read from
                                            ' m_configuration, sends the job to a Zebra print
                                            ' call. Range strings such as "x-x", "1-1" or "1-2"
                                            ' and the size are handed to the print call unchanged.
                                            Dim StrPrinterType As String = "LASER"
                                            Dim strPrinteRange As String
                                            Dim bPrinterType As Boolean
                                            Dim intPrinterSize As Integer

                                            ' The order of this chain matters. These five exact
                                            ' names get the LABEL_PRINT_ML_FEDEX printer and the
                                            ' range "x-x" with no further edit, so "FedEx Express
                                            ' Saver" stops here. "Fedex", or any other name
                                            ' containing FEDEX, reaches the next test.
                                            If carrier_name = "FedEx a sucursal" Or carrier_name = "Express" Or carrier_name = "DHL" Or carrier_name = "FedEx Express Saver" Or carrier_name = "DHL  a sucursal" Then
                                                cmd.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_ML_FEDEX';"
                                                StrPrinterType = ModelMain._execScalar(cmd)
                                                strPrinteRange = "x-x"
                                                bPrinterType = False
                                                intPrinterSize = 1
                                            ElseIf InStr(1, UCase(carrier_name), "FEDEX") > 0 Then
                                                If ismultiguia = 0 Then
                                                    cmd.CommandText = "SELECT `value` from m_configuration where `name` = 'PRINT_RANGE_FEDEX';"
                                                    strPrinteRange = ModelMain._execScalar(cmd)
                                                Else
                                                    strPrinteRange = "x-x"
                                                End If
                                                cmd.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_ML_FEDEX';"
                                                StrPrinterType = ModelMain._execScalar(cmd)
                                                StrLinkShipping = mdmeli.ManipulatePdfFedex(StrLinkShipping, sale_order_id)
                                                ' For kits, a page with the kit's detail is added.
                                                ' habilita_impresion_detalle_kit, copied from the
                                                ' older form on Load, is passed to
                                                ' Manipulate_PDF_Add_Page_Info_Kit. The same step
                                                ' recurs in most carrier branches below.
                                                If is_kit = 1 Then
                                                    Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                    StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                                End If
                                                bPrinterType = True
                                                intPrinterSize = 1
                                            ElseIf carrier_name = "CODIGO ENVIO" Then
                                                StrPrinterType = "ZEBRA"
                                                strPrinteRange = "x-x"
                                                bPrinterType = False
                                                intPrinterSize = 1
                                                StrLinkShipping = mdmeli.ManipulatePdfCodigoEnvio(StrLinkShipping, sale_order_id)
                                                If is_kit = 1 Then
                                                    Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                    StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                                End If
                                                intPrinterSize = 1
                                            ElseIf carrier_name.ToUpper = "REDPACK" Then
                                                StrPrinterType = "ZEBRA"
                                                strPrinteRange = "x-x"
                                                bPrinterType = False
                                                intPrinterSize = 1
                                                StrLinkShipping = mdmeli.ManipulatePdfRedPack(StrLinkShipping, sale_order_id)
                                                If is_kit = 1 Then
                                                    Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                    StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                                End If
                                                intPrinterSize = 1
                                            ElseIf carrier_name.ToUpper = "PAQUETEXPRESS" Then
                                                cmd.CommandText = "SELECT `value` from m_configuration where `name` = 'PRINT_RANGE_PAQUETE_EXPRESS';"
                                                strPrinteRange = ModelMain._execScalar(cmd)
                                                cmd.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_ML_PAQUETEXPRESS';"
                                                StrPrinterType = ModelMain._execScalar(cmd)
                                                StrLinkShipping = mdmeli.ManipulatePdfPaqueteExpress2(StrLinkShipping, sale_order_id, ismultiguia)
                                                ' The configured printer and range are replaced
                                                ' here. The printer is always "ZEBRA", and the range
                                                ' is "1-n" for n labels when the count is above 1 (3
                                                ' gives "1-3"), otherwise "1-1".
                                                If ismultiguia > 1 Then
                                                    StrPrinterType = "ZEBRA"
                                                    strPrinteRange = "1-" & ismultiguia
                                                Else
                                                    StrPrinterType = "ZEBRA"
                                                    strPrinteRange = "1-1"
                                                End If
                                                If is_kit = 1 Then
                                                    Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                    StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                                End If
                                                bPrinterType = True
                                                intPrinterSize = 1
                                            ElseIf InStr(1, UCase(carrier_name), "ESTAFETA") > 0 Then
                                                StrLinkShipping = mdmeli.ManipulatePdfEstafeta2(StrLinkShipping, sale_order_id)
                                                cmd.CommandText = "SELECT `value` from m_configuration where `name` = 'PRINT_RANGE_ESTAFETA';"
                                                strPrinteRange = ModelMain._execScalar(cmd)
                                                cmd.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_ML_ESTAFETA';"
                                                StrPrinterType = ModelMain._execScalar(cmd)
                                                bPrinterType = False
                                                intPrinterSize = 1
                                            ElseIf InStr(1, UCase(carrier_name), "HANDU") > 0 Or InStr(1, UCase(carrier_name), "HANDU-NAL") > 0 Then
                                                cmd.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_ML_HANDU';"
                                                StrPrinterType = ModelMain._execScalar(cmd)
                                                strPrinteRange = "1-1"
                                                bPrinterType = True
                                                intPrinterSize = 1
                                            ElseIf carrier_name = "Paquetexpress normal a domicilio" Then
                                                cmd.CommandText = "SELECT `value` from m_configuration where `name` = 'PRINT_RANGE_MELI';"
                                                strPrinteRange = ModelMain._execScalar(cmd)
                                                cmd.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_ML_MelDistribucion';"
                                                StrPrinterType = ModelMain._execScalar(cmd)
                                                StrLinkShipping = mdmeli.ManipulatePdfPaqueteExpress(StrLinkShipping, sale_order_id)
                                                If is_kit = 1 Then
                                                    Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                    StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                                End If
                                                bPrinterType = False
                                                intPrinterSize = 1
                                            ElseIf carrier_name = "MEL Distribution" Or carrier_name = "Agencias Mercado Libre" Or carrier_name = "MEL Voluminoso" Or carrier_name = "MEL Last Mile Delivery Cell" Then
                                                cmd.CommandText = "SELECT `value` from m_configuration where `name` = 'PRINT_RANGE_MELI';"
                                                strPrinteRange = ModelMain._execScalar(cmd)
                                                cmd.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_ML_MelDistribucion';"
                                                StrPrinterType = ModelMain._execScalar(cmd)
                                                If is_kit = 1 Then
                                                    Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                    StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                                End If
                                                bPrinterType = False
                                                intPrinterSize = 1
                                            ElseIf UCase(carrier_name) = "IENVIOS" Then
                                                cmd.CommandText = "SELECT `value` from m_configuration where `name` = 'PRINT_RANGE_IENVIOS';"
                                                strPrinteRange = ModelMain._execScalar(cmd)
                                                cmd.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_ML_IENVIOS';"
                                                StrPrinterType = ModelMain._execScalar(cmd)
                                                StrLinkShipping = mdmeli.ManipulatePdfIENVIOS(StrLinkShipping, sale_order_id)
                                                If is_kit = 1 Then
                                                    Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                    StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                                End If
                                                bPrinterType = False
                                                intPrinterSize = 1
                                            ElseIf carrier_name = "99Min" Or carrier_name = "99minutos" Then
                                                If shipping_type = "me2" Then
                                                    cmd.CommandText = "SELECT `value` from m_configuration where `name` = 'PRINT_RANGE_MELI';"
                                                    strPrinteRange = ModelMain._execScalar(cmd)
                                                    cmd.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_ML_MelDistribucion';"
                                                    StrPrinterType = ModelMain._execScalar(cmd)
                                                    If is_kit = 1 Then
                                                        Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                        StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                                    End If
                                                    bPrinterType = False
                                                    intPrinterSize = 1
                                                Else
                                                    cmd.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_ML_99MIN';"
                                                    StrPrinterType = ModelMain._execScalar(cmd)
                                                    strPrinteRange = "x-x"
                                                    StrLinkShipping = mdmeli.ManipulatePdf99Min(StrLinkShipping, sale_order_id)
                                                    If is_kit = 1 Then
                                                        Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                        StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                                    End If
                                                    bPrinterType = False
                                                    intPrinterSize = 1
                                                End If
                                            Else
                                                strPrinteRange = "x-x"
                                                bPrinterType = False
                                                intPrinterSize = 1
                                            End If

                                            ' ZEBRA jobs for a carrier named exactly PAQUETEXPRESS
                                            ' (any case) go to the horizontal Zebra call. The
                                            ' print calls receive only the order id, size and
                                            ' range; StrLinkShipping itself is not passed to them.
                                            If StrPrinterType = "ZEBRA" Then
                                                If carrier_name.ToUpper = "PAQUETEXPRESS" Then
                                                    ModelWarehouse._printLabel_Zebra_Horizontal(sale_order_id, intPrinterSize, strPrinteRange)
                                                Else
                                                    ModelWarehouse._printLabel_Zebra(sale_order_id, intPrinterSize, strPrinteRange)
                                                End If
                                            Else
                                                ModelWarehouse._printLabel_Laser(sale_order_id, intPrinterSize, strPrinteRange, bPrinterType)
                                            End If
                                            ' Status after a successful print: an order at status
                                            ' 6 is set to 7 through _updSaleOrderStatus. Any other
                                            ' status gets a tracking entry for 7 through
                                            ' _addSaleTracking instead. This pair recurs after
                                            ' every print below.
                                            If sale_order_status_id = "6" Then
                                                ModelSales._updSaleOrderStatus(sale_order_id, so_detail_id, 7)
                                            Else
                                                ModelSales._addSaleTracking(sale_order_id, so_detail_id, 7)
                                            End If

                                            datos = {sale_order_id, "OK", "Guia impresa correctamente"}
                                            My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)
                                        ElseIf (objMstrLink <> "0") And Not IsNothing(objMstrLink) Then
                                            RAWPOSPrinter.SendStringToPrinter(ModelUser.ds_userinfo.Tables(0).Rows(0)("printer1"), objMstrLink)
                                            If sale_order_status_id = "6" Then
                                                ModelSales._updSaleOrderStatus(sale_order_id, so_detail_id, 7)
                                            Else
                                                ModelSales._addSaleTracking(sale_order_id, so_detail_id, 7)
                                            End If

                                            datos = {sale_order_id, "OK", "Guia impresa correctamente"}
                                            My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)
                                        Else
                                            datos = {sale_order_id, "ERROR", "No se puede imprimir guia"}
                                            My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)
                                        End If
                                    End If
                                ' Customer 23 uses mdlLinio for its PDF edits. Label sources are
                                ' tried in order: merged labels through ContMultiguia when the
                                ' count is above 0, then a kit download, a MOOVA download or the
                                ' stored label.
                                Case 23
                                    Dim ismultiguia As Integer = ModelWarehouse._isMultiguia(sale_order_id, 1)
                                    If ismultiguia > 0 Then
                                        StrLinkShipping = ContMultiguia(ismultiguia, sale_order_id, carrier_name)
                                    End If

                                    If StrLinkShipping = "0" Or IsNothing(StrLinkShipping) Then
                                        If (is_kit = 1) Then
                                            ' A kit downloads with the first component's
                                            ' seller_sku and that component's p_quantity times the
                                            ' ordered quantity. Other components are not passed.
                                            StrLinkShipping = ModelWarehouse._downloadB64_LNLabel_BETA(sale_order_id, shipping_id_number, reference_order_number, product_id, ds.Tables(0).Rows(0)("seller_sku"), ds.Tables(0).Rows(0)("p_quantity") * quantity)
                                        Else
                                            If (carrier_name = "MOOVA") Then
                                                StrLinkShipping = ModelWarehouse._downloadB64_LNMoova_BETA(sale_order_id, shipping_id_number, reference_order_number, product_id, seller_sku, quantity, tracking_number)
                                            Else
                                                StrLinkShipping = ModelWarehouse._getTrackingNumberBase64(sale_order_id, 1, False)
                                            End If
                                        End If
                                    End If
                                    ' A label is kept only if it starts with "J", as base64 of a
                                    ' PDF does because the file begins with "%PDF". Anything else,
                                    ' including "0", is downloaded again with the row's own sku
                                    ' and quantity.
                                    If Not IsNothing(StrLinkShipping) Then
                                        If StrLinkShipping = "0" Or StrLinkShipping.Substring(0, 1) <> "J" Then
                                            If Len(StrLinkShipping) < 100 Or StrLinkShipping.Substring(0, 1) <> "J" Then
                                                StrLinkShipping = ModelWarehouse._downloadB64_LNLabel_BETA(sale_order_id, shipping_id_number, reference_order_number, product_id, seller_sku, quantity)
                                            End If
                                        End If
                                    End If

                                    ' Success path. A tracking number of "0" (a DBNull cell) is
                                    ' read from sale_order_header. If it is still "0", the order
                                    ' is logged as not printable and nothing is sent to a printer.
                                    If (StrLinkShipping <> "0") And Not IsNothing(StrLinkShipping) Then
                                        If tracking_number = "0" Then
                                            Dim cmd1 As New MySqlCommand
                                            cmd1.CommandText = "SELECT tracking_number FROM sale_order_header WHERE sale_order_id = " & sale_order_id
                                            tracking_number = ModelMain._execScalar(cmd1)
                                        End If

                                        If tracking_number = "0" Then
                                            datos = {sale_order_id, "ERROR", "No se pudo imprimir guia"}
                                            My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)
                                        Else
                                            Dim cmd As New MySqlCommand
                                            Dim clsLn As New MerchantBLLWPF.Modelos.mdlLinio
                                            Dim StrPrinterType As String = "LASER"
                                            Dim strPrinteRange As String
                                            Dim bPrinterType As Boolean
                                            Dim intPrinterSize As Integer
                                            ' FEDEX labels use the LABEL_PRINT_LN_FEDEX printer
                                            ' and the range "1-1". The four listed reference
                                            ' numbers are converted without ManipulatePdf and
                                            ' always print on LASER. All others are edited with
                                            ' mdlLinio.ManipulatePdf first and get the kit page
                                            ' when they are kits.
                                            If InStr(1, UCase(carrier_name), "FEDEX") > 0 Then
                                                cmd.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_LN_FEDEX';"
                                                StrPrinterType = ModelMain._execScalar(cmd)

                                                strPrinteRange = "1-1"
                                                If reference_order_number = "274793956" Or
                                                    reference_order_number = "256693956" Or
                                                    reference_order_number = "278413956" Or
                                                    reference_order_number = "299893956" Then
                                                    StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number)

                                                    StrPrinterType = "LASER"
                                                    strPrinteRange = "1-1"
                                                Else

                                                    StrLinkShipping = clsLn.ManipulatePdf(StrLinkShipping, sale_order_id)
                                                    StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number)
                                                    If is_kit = 1 Then
                                                        Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                        StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                                    End If
                                                End If

                                                intPrinterSize = 1

                                            ElseIf InStr(1, UCase(carrier_name), "ESTAFETA") > 0 Then
                                                strPrinteRange = "1-1"
                                                bPrinterType = False
                                                intPrinterSize = 1
                                                StrPrinterType = "ZEBRA"
                                                Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                StrLinkShipping = clsLn.ManipularPdfEstafetaNew(StrLinkShipping, sale_order_id)
                                                StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number)
                                            ElseIf InStr(1, carrier_name, "DHL") > 0 Or InStr(1, carrier_name, "Express") > 0 Or InStr(1, carrier_name, "Estándar") > 0 Then
                                                strPrinteRange = "1-2"
                                                bPrinterType = False
                                                intPrinterSize = 1

                                            ElseIf InStr(1, UCase(carrier_name), "HANDU") > 0 Or InStr(1, UCase(carrier_name), "HANDU-NAL") > 0 Then
                                                cmd.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_LN_HANDU';"
                                                StrPrinterType = ModelMain._execScalar(cmd)
                                                strPrinteRange = "1-1"
                                                bPrinterType = True
                                                intPrinterSize = 1
                                            ElseIf InStr(1, UCase(carrier_name), "99 MINUTOS") > 0 Or InStr(1, UCase(carrier_name), "99 MINUTOS-NAL") > 0 Or InStr(1, UCase(carrier_name), "99MIN") > 0 Then
                                                cmd.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_LN_99MINUTOS';"
                                                StrPrinterType = ModelMain._execScalar(cmd)
                                                strPrinteRange = "1-1"
                                                StrLinkShipping = clsLn.ManipulateLinio99minutos(StrLinkShipping, sale_order_id)
                                                bPrinterType = True
                                                intPrinterSize = 1
                                            ElseIf InStr(1, UCase(carrier_name), "PICKIT") > 0 Then
                                                cmd.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_LN_PICKIT';"
                                                StrPrinterType = ModelMain._execScalar(cmd)
                                                strPrinteRange = "1-1"
                                                bPrinterType = False

                                                intPrinterSize = 1
                                            ElseIf InStr(1, UCase(carrier_name), "MOOVA") > 0 Then
                                                cmd.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_LN_MOOVA';"
                                                StrPrinterType = ModelMain._execScalar(cmd)
                                                StrPrinterType = "LASER"
                                                strPrinteRange = "1-1"
                                                bPrinterType = False
                                                intPrinterSize = 1
                                            ElseIf InStr(1, UCase(carrier_name), "FLECHA AMARILLA") > 0 Then
                                                StrPrinterType = "ZEBRA"
                                                strPrinteRange = "1-1"
                                                StrLinkShipping = clsLn.ManipulatePdfFlechaAmarilla(StrLinkShipping, sale_order_id)
                                                bPrinterType = False
                                                intPrinterSize = 1
                                            ElseIf InStr(1, UCase(carrier_name), "LINIO FLEET - VANS") > 0 Then
                                                StrPrinterType = "ZEBRA"
                                                strPrinteRange = "x-x"
                                                StrLinkShipping = clsLn.ManipulatePdfLinio(StrLinkShipping, sale_order_id)
                                                bPrinterType = False
                                                intPrinterSize = 1
                                            Else
                                                strPrinteRange = "x-x"
                                                StrLinkShipping = clsLn.ManipulatePdfClubPremier(StrLinkShipping, sale_order_id)
                                                bPrinterType = False
                                                intPrinterSize = 1
                                            End If

                                            If StrPrinterType = "ZEBRA" Then
                                                ModelWarehouse._printLabel_Zebra(sale_order_id, intPrinterSize, strPrinteRange)
                                            Else
                                                If InStr(1, UCase(carrier_name), "MOOVA") > 0 Then
                                                    ModelWarehouse._printLabel_Laser_moova(sale_order_id, intPrinterSize, strPrinteRange, bPrinterType)
                                                Else
                                                    ModelWarehouse._printLabel_Laser(sale_order_id, intPrinterSize, strPrinteRange, bPrinterType)
                                                End If
                                            End If
                                            If sale_order_status_id = "6" Then
                                                ModelSales._updSaleOrderStatus(sale_order_id, so_detail_id, 7)
                                            Else
                                                ModelSales._addSaleTracking(sale_order_id, so_detail_id, 7)
                                            End If

                                            datos = {sale_order_id, "OK", "Guia impresa correctamente"}
                                            My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)
                                        End If
                                    Else
                                        StrLinkShipping = ModelWarehouse._getTrackingNumberBase64(sale_order_id, 1, False)
                                        If StrLinkShipping = "0" Or IsNothing(StrLinkShipping) Then
                                            datos = {sale_order_id, "ERROR", "No se pudo imprimir guia, base64 corrupto"}
                                            My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)
                                        Else

                                            If (is_kit = 1) Then
                                                ' Kit conversion here uses the first component's
                                                ' "quantity" column, not p_quantity, times the
                                                ' ordered quantity.
                                                StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, ds.Tables(0).Rows(0)("seller_sku"), ds.Tables(0).Rows(0)("quantity") * quantity, carrier_name, c, reference_order_number)
                                            Else
                                                StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number)
                                            End If

                                            Dim cmd1 As New MySqlCommand
                                            Dim StrPrinterType As String = "LASER"
                                            Dim strPrinteRange As String
                                            Dim bPrinterType As Boolean
                                            Dim intPrinterSize As Integer
                                            If InStr(1, UCase(carrier_name), "FEDEX") > 0 Then

                                                cmd1.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_LN_FEDEX';"
                                                StrPrinterType = ModelMain._execScalar(cmd1)

                                                strPrinteRange = "1-1"
                                                bPrinterType = True
                                                intPrinterSize = 1

                                            ElseIf InStr(1, UCase(carrier_name), "ESTAFETA") > 0 Then

                                                strPrinteRange = "1-1"
                                                bPrinterType = False
                                                intPrinterSize = 1

                                            ElseIf InStr(1, carrier_name, "DHL") > 0 Or InStr(1, carrier_name, "Express") > 0 Then
                                                strPrinteRange = "1-2"
                                                bPrinterType = False
                                                intPrinterSize = 1

                                            ElseIf InStr(1, carrier_name, "UPS") > 0 Or InStr(1, carrier_name, "UPS") > 0 Then
                                                strPrinteRange = "1-1"
                                                bPrinterType = True
                                                intPrinterSize = 1
                                            ElseIf InStr(1, UCase(carrier_name), "HANDU") > 0 Or InStr(1, UCase(carrier_name), "HANDU-NAL") > 0 Then
                                                cmd1.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_LN_HANDU';"
                                                StrPrinterType = ModelMain._execScalar(cmd1)

                                                strPrinteRange = "1-1"
                                                bPrinterType = True
                                                intPrinterSize = 1
                                            Else
                                                strPrinteRange = "x-x"
                                                bPrinterType = False
                                                intPrinterSize = 1
                                            End If

                                            If StrPrinterType = "ZEBRA" Then
                                                ModelWarehouse._printLabel_Zebra(sale_order_id, intPrinterSize, strPrinteRange)
                                            Else
                                                ModelWarehouse._printLabel_Laser(sale_order_id, intPrinterSize, strPrinteRange, bPrinterType)

                                            End If
                                            If sale_order_status_id = "6" Then
                                                ModelSales._updSaleOrderStatus(sale_order_id, so_detail_id, 7)
                                            Else
                                                ModelSales._addSaleTracking(sale_order_id, so_detail_id, 7)
                                            End If

                                        End If
                                    End If

                                ' Customer 81 uses mdlWalmart for its PDF edits. ContMultiguia is
                                ' called whatever the label count is. A tracking number containing
                                ' "FLA" forces "0", which ends in the "No se pudo imprimir,
                                ' base64" log row.
                                Case 81
                                    Dim ismultiguia As Integer = ModelWarehouse._isMultiguia(sale_order_id, 1)
                                    StrLinkShipping = ContMultiguia(ismultiguia, sale_order_id, carrier_name)
                                    If (InStr(1, tracking_number, "FLA") > 0) Then
                                        StrLinkShipping = "0"
                                    Else
                                        ' A result shorter than 100 characters, such as "0"
                                        ' (length 1) or Nothing (length 0), is replaced by a
                                        ' _downloadB64_WMLabel_PANGEA download. Kits send the
                                        ' first component's seller_sku and its P_quantity times
                                        ' the ordered quantity.
                                        If (Len(StrLinkShipping) < 100) Then
                                            If is_kit = 1 Then
                                                StrLinkShipping = ModelWarehouse._downloadB64_WMLabel_PANGEA(sale_order_id, reference_order_number, product_id, ds.Tables(0).Rows(0)("seller_sku"), ds.Tables(0).Rows(0)("P_quantity") * quantity, tracking_number, shipping_id_number)
                                            Else
                                                StrLinkShipping = ModelWarehouse._downloadB64_WMLabel_PANGEA(sale_order_id, reference_order_number, product_id, seller_sku, quantity, tracking_number, shipping_id_number)

                                            End If

                                        End If
                                    End If
                                    Dim mdmeli As New MerchantBLLWPF.Modelos.mdlWalmart
                                    If (StrLinkShipping <> "0") And Not IsNothing(StrLinkShipping) Then
                                        Dim cmd As New MySqlCommand
                                        Dim StrPrinterType As String = "LASER"
                                        Dim strPrinteRange As String
                                        Dim bPrinterType As Boolean
                                        Dim intPrinterSize As Integer

                                        ' A carrier cell of "1" is treated as FEDEX. The edited
                                        ' PDF is converted, and gets the kit page, only when it is
                                        ' longer than 100 characters; a shorter result goes to
                                        ' print as it is.
                                        If InStr(1, UCase(carrier_name), "FEDEX") > 0 Or (carrier_name = "1") Then
                                            cmd.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_WM_FEDEX';"
                                            StrPrinterType = ModelMain._execScalar(cmd)

                                            StrLinkShipping = mdmeli.ManipulatePdf(StrLinkShipping, sale_order_id)
                                            If Len(StrLinkShipping) > 100 Then
                                                StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number)
                                                If is_kit = 1 Then
                                                    Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                    StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                                End If
                                            End If

                                            strPrinteRange = "x-x"
                                            bPrinterType = False
                                            intPrinterSize = 1

                                        ElseIf carrier_name = "ESTAFETA" Then

                                            strPrinteRange = "1-1"
                                            StrLinkShipping = mdmeli.ManipulatePdfEstafeta(StrLinkShipping, sale_order_id)

                                            If is_kit = 1 Then
                                                Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                            End If
                                            bPrinterType = False
                                            intPrinterSize = 1

                                        ElseIf carrier_name = "CODIGO ENVIO" Then
                                            StrPrinterType = "ZEBRA"
                                            strPrinteRange = "x-x"
                                            bPrinterType = False
                                            intPrinterSize = 1

                                            StrLinkShipping = mdmeli.ManipulatePdfCodigoEnvio(StrLinkShipping, sale_order_id)

                                            If is_kit = 1 Then
                                                Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                            End If
                                            intPrinterSize = 1
                                        ElseIf InStr(1, UCase(carrier_name), "REDPACK") > 0 Then
                                            strPrinteRange = "x-x"
                                            StrPrinterType = "ZEBRA"
                                            StrLinkShipping = mdmeli.ManipulatePdfRedPack(StrLinkShipping, sale_order_id)

                                            StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number)

                                            If is_kit = 1 Then
                                                Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                            End If
                                            bPrinterType = False
                                            intPrinterSize = 1

                                        ElseIf carrier_name.ToUpper = "PAQUETEXPRESS" Then

                                            cmd.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_WM_PAQUETEXPRESS';"
                                            StrPrinterType = ModelMain._execScalar(cmd)
                                            StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number)

                                            StrLinkShipping = mdmeli.ManipulatePdfPaqueteExpress(StrLinkShipping, sale_order_id, ismultiguia)

                                            If ismultiguia > 1 Then
                                                StrPrinterType = "ZEBRA"
                                                strPrinteRange = "x-" & ismultiguia
                                            Else
                                                StrPrinterType = "ZEBRA"
                                                strPrinteRange = "x-x"
                                            End If
                                            StrPrinterType = "ZEBRA"
                                            strPrinteRange = "x-x"
                                            If is_kit = 1 Then
                                                Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                            End If
                                            bPrinterType = False
                                            intPrinterSize = 1

                                        ElseIf InStr(1, carrier_name, "DHL") > 0 Or InStr(1, carrier_name, "Express") > 0 Or InStr(1, carrier_name, "Estándar") > 0 Then
                                            StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number)

                                            StrLinkShipping = mdmeli.ManipulatePdfDHL(StrLinkShipping, sale_order_id)
                                            strPrinteRange = "x-x"
                                            If is_kit = 1 Then
                                                Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                            End If
                                            bPrinterType = False
                                            StrPrinterType = "ZEBRA"
                                            intPrinterSize = 1

                                        ElseIf InStr(1, UCase(carrier_name), "HANDU") > 0 Or InStr(1, UCase(carrier_name), "HANDU-NAL") > 0 Then
                                            cmd.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_WM_HANDU';"
                                            StrPrinterType = ModelMain._execScalar(cmd)
                                            strPrinteRange = "1-1"
                                            bPrinterType = True
                                            intPrinterSize = 1
                                        ElseIf carrier_name = "99Min" Then
                                            strPrinteRange = "x-x"
                                            StrPrinterType = "ZEBRA"
                                            StrLinkShipping = mdmeli.ManipulatePdf99Min(StrLinkShipping, sale_order_id)
                                            StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number)

                                            If is_kit = 1 Then
                                                Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                            End If
                                            bPrinterType = False
                                            intPrinterSize = 1

                                        ElseIf carrier_name = "WM Logistics" Or carrier_name = "WALMART" Then
                                            strPrinteRange = "x-x"
                                            StrPrinterType = "ZEBRA"
                                            StrLinkShipping = mdmeli.ManipulatePdfWM(StrLinkShipping, sale_order_id)
                                            StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number)

                                            If is_kit = 1 Then
                                                Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                            End If
                                            bPrinterType = False
                                            intPrinterSize = 1

                                        ElseIf carrier_name = "FLDEXP" Then
                                            strPrinteRange = "x-x"
                                            StrPrinterType = "ZEBRA"
                                            StrLinkShipping = mdmeli.ManipulatePdfWM(StrLinkShipping, sale_order_id)
                                            If is_kit = 1 Then
                                                Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                            End If
                                            bPrinterType = False
                                            intPrinterSize = 1
                                        ElseIf UCase(carrier_name) = "IENVIOS" Then
                                            strPrinteRange = "x-x"
                                            StrPrinterType = "ZEBRA"
                                            If is_kit = 1 Then
                                                Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                            End If
                                            bPrinterType = False
                                            intPrinterSize = 1
                                        Else
                                            strPrinteRange = "x-x"
                                            bPrinterType = False
                                            intPrinterSize = 1
                                        End If
                                        If StrPrinterType = "ZEBRA" Then
                                            If carrier_name.ToUpper = "PAQUETEXPRESS" Then
                                                ModelWarehouse._printLabel_Zebra_Horizontal(sale_order_id, intPrinterSize, strPrinteRange)
                                            Else
                                                ModelWarehouse._printLabel_Zebra(sale_order_id, intPrinterSize, strPrinteRange)
                                            End If
                                        Else
                                            ModelWarehouse._printLabel_Laser(sale_order_id, intPrinterSize, strPrinteRange, bPrinterType)
                                        End If
                                        If sale_order_status_id = "6" Then
                                            ModelSales._updSaleOrderStatus(sale_order_id, so_detail_id, 7)
                                        Else
                                            ModelSales._addSaleTracking(sale_order_id, so_detail_id, 7)
                                        End If

                                        datos = {sale_order_id, "OK", "Guia impresa correctamente"}
                                        My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)

                                    Else
                                        datos = {sale_order_id, "ERROR", "No se pudo imprimir, base64"}
                                        My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)
                                    End If

                                ' Customer 96 takes its label only from ContMultiguia. When that
                                ' returns "0" or Nothing, the order is logged as having no label
                                ' and nothing else happens. Edits use mdlElektra, except in the
                                ' 99MIN, CODIGO ENVIO and IENVIOS branches, which use
                                ' mdlMercadoLibre.
                                Case 96

                                    Dim ismultiguia As Integer = ModelWarehouse._isMultiguia(sale_order_id, 1)
                                    StrLinkShipping = ContMultiguia(ismultiguia, sale_order_id, carrier_name)
                                    If StrLinkShipping = "0" Or IsNothing(StrLinkShipping) Then
                                        datos = {sale_order_id, "ERROR", "No se creado guia para este pedido, no se puede imprimir"}
                                        My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)
                                    End If

                                    If (StrLinkShipping <> "0") And Not IsNothing(StrLinkShipping) Then

                                        If is_kit = 1 Then
                                            ' Kit conversion passes only the first component's
                                            ' seller_sku and its p_quantity times the ordered
                                            ' quantity.
                                            StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, ds.Tables(0).Rows(0)("seller_sku"), ds.Tables(0).Rows(0)("p_quantity") * quantity, carrier_name, c, reference_order_number)
                                        Else
                                            StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number)
                                        End If

                                        Dim cmd1 As New MySqlCommand
                                        Dim StrPrinterType As String = "LASER"
                                        Dim clsLn As New MerchantBLLWPF.Modelos.mdlMercadoLibre
                                        Dim clsElektra As New MerchantBLLWPF.Modelos.mdlElektra
                                        Dim strPrinteRange As String
                                        Dim bPrinterType As Boolean
                                        Dim intPrinterSize As Integer
                                        If InStr(1, UCase(carrier_name), "FEDEX") > 0 Then
                                            cmd1.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_EK_FEDEX';"
                                            StrPrinterType = ModelMain._execScalar(cmd1)

                                            StrLinkShipping = clsElektra.ManipulatePdfNew(StrLinkShipping, sale_order_id)
                                            If is_kit = 1 Then
                                                Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                            End If
                                            strPrinteRange = "x-x"
                                            bPrinterType = True
                                            intPrinterSize = 1

                                        ElseIf carrier_name.ToUpper = "PAQUETEXPRESS" Then

                                            cmd1.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_EK_PAQUETEXPRESS';"
                                            StrPrinterType = ModelMain._execScalar(cmd1)
                                            StrPrinterType = "ZEBRA"

                                            StrLinkShipping = clsElektra.ManipulatePdfPaqueteExpress(StrLinkShipping, sale_order_id)
                                            If is_kit = 1 Then
                                                Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                            End If
                                            strPrinteRange = "x-x"
                                            bPrinterType = False
                                            intPrinterSize = 1

                                        ElseIf InStr(1, UCase(carrier_name), "ESTAFETA") > 0 Then
                                            ' Names containing ESTAFETA read their printer from
                                            ' LABEL_PRINT_EK_ESTAFETA and print the range "1-1".
                                            clsElektra.ManipulatePdfEstafeta(StrLinkShipping, sale_order_id)
                                            cmd1.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_EK_ESTAFETA';"
                                            StrPrinterType = ModelMain._execScalar(cmd1)

                                            strPrinteRange = "1-1"
                                            bPrinterType = False
                                            intPrinterSize = 1

                                        Else

                                            ' The remaining carriers are tested in this nested
                                            ' chain. DHL, Express and Estándar, matched
                                            ' case-sensitively, print "1-2" on the default LASER
                                            ' printer.
                                            If InStr(1, carrier_name, "DHL") > 0 Or InStr(1, carrier_name, "Express") > 0 Or InStr(1, carrier_name, "Estándar") > 0 Then
                                                strPrinteRange = "1-2"
                                                bPrinterType = False
                                                intPrinterSize = 1

                                            ElseIf InStr(1, UCase(carrier_name), "HANDU") > 0 Or InStr(1, UCase(carrier_name), "HANDU-NAL") > 0 Then
                                                cmd1.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_EK_HANDU';"
                                                StrPrinterType = ModelMain._execScalar(cmd1)

                                                strPrinteRange = "1-1"
                                                bPrinterType = True
                                                intPrinterSize = 1
                                            ElseIf InStr(1, UCase(carrier_name), "99MIN") > 0 Then
                                                StrPrinterType = "ZEBRA"
                                                strPrinteRange = "x-x"
                                                intPrinterSize = 1
                                                StrLinkShipping = clsLn.ManipulatePdf99Min(StrLinkShipping, sale_order_id)

                                                If is_kit = 1 Then
                                                    Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                    StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                                End If

                                            Else
                                                If carrier_name = "CODIGO ENVIO" Then

                                                    StrPrinterType = "ZEBRA"
                                                    strPrinteRange = "1-1"
                                                    bPrinterType = False
                                                    intPrinterSize = 1

                                                    StrLinkShipping = clsLn.ManipulatePdfCodigoEnvio(StrLinkShipping, sale_order_id)

                                                    If is_kit = 1 Then
                                                        Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                        StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                                    End If
                                                    intPrinterSize = 1
                                                Else
                                                    If InStr(1, UCase(carrier_name), "IENVIOS") > 0 Then

                                                        StrPrinterType = "ZEBRA"
                                                        strPrinteRange = "1-1"
                                                        intPrinterSize = 1

                                                        StrLinkShipping = clsLn.ManipulatePdfIENVIOS(StrLinkShipping, sale_order_id)
                                                    Else

                                                        ' REDPACK only gets the kit page and then prints on
                                                        ' Zebra with "x-x". Any other carrier ends on LASER
                                                        ' "x-x" with no edit.
                                                        If InStr(1, UCase(carrier_name), "REDPACK") > 0 Then
                                                            If is_kit = 1 Then
                                                                Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                                StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                                            End If
                                                            StrPrinterType = "ZEBRA"
                                                            strPrinteRange = "x-x"
                                                            intPrinterSize = 1

                                                        Else
                                                            strPrinteRange = "x-x"
                                                            bPrinterType = False
                                                            intPrinterSize = 1
                                                        End If

                                                    End If
                                                End If
                                            End If
                                        End If

                                        If StrPrinterType = "ZEBRA" Then
                                            If carrier_name.ToUpper = "PAQUETEXPRESS" Then
                                                ModelWarehouse._printLabel_Zebra_Horizontal(sale_order_id, intPrinterSize, strPrinteRange)
                                            Else
                                                ModelWarehouse._printLabel_Zebra(sale_order_id, intPrinterSize, strPrinteRange)
                                            End If
                                        Else
                                            ModelWarehouse._printLabel_Laser(sale_order_id, intPrinterSize, strPrinteRange, bPrinterType)
                                        End If

                                        If sale_order_status_id = "6" Then
                                            ModelSales._updSaleOrderStatus(sale_order_id, so_detail_id, 7)
                                        Else
                                            ModelSales._addSaleTracking(sale_order_id, so_detail_id, 7)
                                        End If

                                        datos = {sale_order_id, "OK", "Guia impresa correctamente"}
                                        My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)

                                    Else

                                        datos = {sale_order_id, "ERROR", "No se imprimir, base64 corrupto"}
                                        My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)

                                    End If

                                ' Customers 80, 103 and 132 use mdlClaro for their edits.
                                ' Single-label orders download with _downloadB64_CSLabel; kits
                                ' pass the first component's sku and CInt of its P_quantity times
                                ' the ordered quantity. Orders with several labels are merged, and
                                ' a failed merge logs an error and skips to the next row without
                                ' the fallback below.
                                Case 80, 103, 132

                                    Dim ismultiguia As Integer = ModelWarehouse._isMultiguia(sale_order_id, 1)
                                    If ismultiguia < 1 Then
                                        If is_kit = 1 Then
                                            StrLinkShipping = ModelWarehouse._downloadB64_CSLabel(sale_order_id, reference_order_number, product_id, ds.Tables(0).Rows(0)("seller_sku"), CInt(ds.Tables(0).Rows(0)("P_quantity") * quantity), carrier_name, c)
                                        Else
                                            StrLinkShipping = ModelWarehouse._downloadB64_CSLabel(sale_order_id, reference_order_number, product_id, seller_sku, quantity, carrier_name, c)
                                        End If
                                    Else
                                        StrLinkShipping = ModelWarehouse._mergeTrackingLabelBase4(sale_order_id, ismultiguia, 1, carrier_name)
                                        If StrLinkShipping = "0" Then
                                            datos = {sale_order_id, "ERROR", "No se pudo unir multiguia, revise que todas las guias esten correctas"}
                                            My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)
                                            Continue For
                                        End If
                                    End If

                                    ' The stored label is the last source tried before the order
                                    ' is given up as "base64 corrupto".
                                    If StrLinkShipping = "0" Or IsNothing(StrLinkShipping) Then
                                        StrLinkShipping = ModelWarehouse._getTrackingNumberBase64(sale_order_id, 1, False)
                                    End If

                                    If (StrLinkShipping <> "0") And Not IsNothing(StrLinkShipping) Then
                                        If is_kit = 1 Then
                                            StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, ds.Tables(0).Rows(0)("seller_sku"), ds.Tables(0).Rows(0)("P_quantity") * quantity, carrier_name, c, reference_order_number)
                                        Else
                                            StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number)
                                        End If

                                        Dim cmd1 As New MySqlCommand
                                        Dim clsLn As New MerchantBLLWPF.Modelos.mdlClaro
                                        Dim StrPrinterType As String = "LASER"
                                        Dim strPrinteRange As String
                                        Dim bPrinterType As Boolean
                                        Dim intPrinterSize As Integer

                                        ' The FEDEX edit depends on the customer: 103 gets
                                        ' ManipulatePdfSears, 80 gets ManipulatePdfFedexClaro, and
                                        ' 132 gets ManipulatePdf. All of them print "1-1".
                                        If InStr(1, UCase(carrier_name), "FEDEX") > 0 Then

                                            cmd1.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_CS_FEDEX';"
                                            StrPrinterType = ModelMain._execScalar(cmd1)

                                            If (c = 103) Then
                                                StrLinkShipping = clsLn.ManipulatePdfSears(StrLinkShipping, sale_order_id)
                                            ElseIf (c = 80) Then
                                                StrLinkShipping = clsLn.ManipulatePdfFedexClaro(StrLinkShipping, sale_order_id)
                                            Else
                                                StrLinkShipping = clsLn.ManipulatePdf(StrLinkShipping, sale_order_id)
                                            End If

                                            strPrinteRange = "1-1"
                                            bPrinterType = True
                                            intPrinterSize = 1
                                        ElseIf InStr(1, UCase(carrier_name), "ESTAFETA") > 0 Then
                                            cmd1.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_CS_ESTAFETA';"
                                            StrPrinterType = ModelMain._execScalar(cmd1)
                                            strPrinteRange = "1-1"
                                            bPrinterType = False
                                            intPrinterSize = 1
                                        ElseIf carrier_name.ToUpper = "PAQUETEXPRESS" Then
                                            cmd1.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_CS_PAQUETEXPRESS';"
                                            StrPrinterType = ModelMain._execScalar(cmd1)
                                            StrLinkShipping = clsLn.ManipulatePdfPaqueteExpress(StrLinkShipping, sale_order_id)
                                            StrPrinterType = "ZEBRA"
                                            strPrinteRange = "x-x"
                                            bPrinterType = False
                                            intPrinterSize = 1

                                        ElseIf InStr(1, UCase(carrier_name), "DHL") > 0 Or InStr(1, UCase(carrier_name), "EXPRESS") > 0 Then
                                            cmd1.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_CS_DHL';"
                                            StrPrinterType = ModelMain._execScalar(cmd1)
                                            StrLinkShipping = clsLn.ManipulatePdfDHL(StrLinkShipping, sale_order_id)

                                            strPrinteRange = "1-2"
                                            bPrinterType = False
                                            intPrinterSize = 1
                                        ElseIf InStr(1, UCase(carrier_name), "HANDU") > 0 Or InStr(1, UCase(carrier_name), "HANDU-NAL") > 0 Then
                                            cmd1.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_CS_HANDU';"
                                            StrPrinterType = ModelMain._execScalar(cmd1)
                                            strPrinteRange = "1-1"
                                            bPrinterType = True
                                            intPrinterSize = 1
                                        ElseIf carrier_name = "CODIGO ENVIO" Then
                                            StrPrinterType = "ZEBRA"
                                            strPrinteRange = "x-x"
                                            bPrinterType = False
                                            intPrinterSize = 1
                                            StrLinkShipping = clsLn.ManipulatePdfCodigoEnvio(StrLinkShipping, sale_order_id)

                                            If is_kit = 1 Then
                                                Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                            End If
                                            intPrinterSize = 1
                                        ElseIf InStr(1, carrier_name, "REDPACK") > 0 Then
                                            strPrinteRange = "x-x"
                                            StrPrinterType = "ZEBRA"
                                            strPrinteRange = "x-x"
                                            If is_kit = 1 Then
                                                Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                            End If
                                            bPrinterType = False
                                            intPrinterSize = 1
                                        ElseIf InStr(1, carrier_name, "99Min") > 0 Then
                                            strPrinteRange = "x-x"
                                            StrPrinterType = "ZEBRA"
                                            strPrinteRange = "x-x"
                                            If is_kit = 1 Then
                                                Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                            End If
                                            bPrinterType = False
                                            intPrinterSize = 1
                                        Else

                                            strPrinteRange = "x-x"
                                            bPrinterType = False
                                            intPrinterSize = 1
                                        End If

                                        If StrPrinterType = "ZEBRA" Then
                                            If carrier_name.ToUpper = "PAQUETEXPRESS" Then
                                                ModelWarehouse._printLabel_Zebra_Horizontal(sale_order_id, intPrinterSize, strPrinteRange)
                                            Else
                                                ModelWarehouse._printLabel_Zebra(sale_order_id, intPrinterSize, strPrinteRange)
                                            End If
                                        Else
                                            ModelWarehouse._printLabel_Laser(sale_order_id, intPrinterSize, strPrinteRange, bPrinterType)
                                        End If
                                        If sale_order_status_id = "6" Then
                                            ModelSales._updSaleOrderStatus(sale_order_id, so_detail_id, 7)
                                        Else
                                            ModelSales._addSaleTracking(sale_order_id, so_detail_id, 7)
                                        End If

                                        datos = {sale_order_id, "OK", "Guia impresa correctamente"}
                                        My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)

                                    Else
                                        datos = {sale_order_id, "ERROR", "No se puede imprimir, base64 corrupto"}
                                        My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)
                                    End If

                                ' Customer 100 uses mdlLiverpool. A label arrives as a PDF (bIsPdf
                                ' True) or, for "BigTicket" with a tracking number containing
                                ' "BTMKZ", as raw ZPL pieces joined by "$|$" from
                                ' _getGuiaBigticket (bIsPdf False). Downloads only run when the
                                ' tracking number has more than 4 characters, so the "0" stored
                                ' for a missing one skips them.
                                Case 100
                                    Dim clsLp As New MerchantBLLWPF.Modelos.mdlLiverpool
                                    Dim bIsPdf As Boolean = True
                                    Dim ismultiguia As Integer = ModelWarehouse._isMultiguia(sale_order_id, 1)
                                    StrLinkShipping = ContMultiguia(ismultiguia, sale_order_id, carrier_name)
                                    If StrLinkShipping = "0" Or IsNothing(StrLinkShipping) Then
                                        If (is_kit = 1) Then
                                            If Len(tracking_number) > 4 Then
                                                ' Kits download with the first component's
                                                ' seller_sku and its p_quantity times the ordered
                                                ' quantity; bIsPdf is passed along to the download.
                                                StrLinkShipping = ModelWarehouse._downloadB64_LPLabel_BETAZPL(sale_order_id, reference_order_number, product_id, ds.Tables(0).Rows(0)("seller_sku"), ds.Tables(0).Rows(0)("p_quantity") * quantity, carrier_name, bIsPdf)
                                            End If
                                        Else
                                            If Len(tracking_number) > 4 Then
                                                If carrier_name = "BigTicket" And tracking_number.Contains("BTMKZ") Then
                                                    StrLinkShipping = ModelWarehouse._getGuiaBigticket(sale_order_id, tracking_number, reference_order_number)
                                                    bIsPdf = False
                                                Else
                                                    StrLinkShipping = ModelWarehouse._downloadB64_LPLabel_BETAZPL(sale_order_id, reference_order_number, product_id, seller_sku, quantity, carrier_name, bIsPdf)
                                                End If
                                            End If
                                        End If
                                    End If

                                    ' With no label from any source, StrLinkShipping is set to "0"
                                    ' and the order is logged as having no label to ship with.
                                    If StrLinkShipping = "0" Or IsNothing(StrLinkShipping) Then
                                        StrLinkShipping = "0"
                                        datos = {sale_order_id, "ERROR", "No se pudo imprimir, no tiene guia creada, no se puede enviar sin guia"}
                                        My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)
                                    Else
                                        ' PDF labels are converted with the order data first; kits
                                        ' pass "+"-joined skus and quantities. Then an edit is
                                        ' chosen by carrier, ignoring case. ESTAFETA gets none
                                        ' here and is edited later only for warehouse 34.
                                        ' Unmatched names get ManipulatePdfFedex.
                                        If bIsPdf Then
                                            If is_kit = 1 Then
                                                Dim seller_skuTwo As String = ""
                                                Dim backorderTwo As String = ""
                                                For i = 0 To ds.Tables(0).Rows.Count - 1
                                                    seller_skuTwo += ds.Tables(0).Rows(i)("seller_sku") & "+"
                                                    backorderTwo += ds.Tables(0).Rows(i)("p_quantity") * quantity & "+"
                                                Next
                                                StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_skuTwo, backorderTwo, carrier_name, c, reference_order_number)
                                            Else
                                                StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number)
                                            End If

                                            ' String.Compare with CurrentCultureIgnoreCase returns
                                            ' 0 on a match, so both "estafeta" and "ESTAFETA" skip
                                            ' this block.
                                            If String.Compare(carrier_name, "ESTAFETA", StringComparison.CurrentCultureIgnoreCase) <> 0 Then
                                                If String.Compare(carrier_name, "DHL", StringComparison.CurrentCultureIgnoreCase) = 0 Then
                                                    StrLinkShipping = clsLp.ManipulatePdfDHL(StrLinkShipping, sale_order_id)
                                                ElseIf String.Compare(carrier_name, "PAQUETEXPRESS", StringComparison.CurrentCultureIgnoreCase) = 0 Then
                                                    StrLinkShipping = clsLp.ManipulatePdfPaqueteExpress(StrLinkShipping, sale_order_id)
                                                ElseIf String.Compare(carrier_name, "99MIN", StringComparison.CurrentCultureIgnoreCase) = 0 Then
                                                    StrLinkShipping = clsLp.ManipulatePdf99Min(StrLinkShipping, sale_order_id)
                                                    If is_kit = 1 Then
                                                        Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                        StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                                    End If
                                                ElseIf String.Compare(carrier_name, "iENVIOS", StringComparison.CurrentCultureIgnoreCase) = 0 Then
                                                    StrLinkShipping = clsLp.ManipulatePdfIenvios(StrLinkShipping, sale_order_id)
                                                    If is_kit = 1 Then
                                                        Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                        StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                                    End If
                                                ElseIf String.Compare(carrier_name, "REDPACK", StringComparison.CurrentCultureIgnoreCase) = 0 Then
                                                    StrLinkShipping = clsLp.ManipulatePdfRedpack(StrLinkShipping, sale_order_id)
                                                    If is_kit = 1 Then
                                                        Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                        StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                                    End If
                                                Else
                                                    StrLinkShipping = clsLp.ManipulatePdfFedex(StrLinkShipping, sale_order_id)
                                                    If is_kit = 1 Then
                                                        Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                        StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                                    End If
                                                End If
                                            End If
                                        Else
                                            ' Raw path. The text is split on "$|$", and
                                            ' StringSplitOptions.None keeps empty pieces, which
                                            ' the length test skips; "L1$|$L2$|$" splits into
                                            ' "L1", "L2" and "". Each piece longer than 10
                                            ' characters is written to C:\MerchantExport\guias as
                                            ' "<order id>.zpl", read back as base64, converted
                                            ' with _base64converterZPL and appended with a
                                            ' trailing "$|$".
                                            Dim arrLabels As String() = StrLinkShipping.Split(New String() {"$|$"}, StringSplitOptions.None)
                                            Dim strZplLabels As String = ""
                                            Dim zplFolder As String = "C:\MerchantExport\guias"
                                            Dim zplFileName As String = sale_order_id & ".zpl"
                                            For Each zplLabel As String In arrLabels
                                                If zplLabel.Length > 10 Then
                                                    Dim pdfZpl As New MerchantBLLWPF.Modelos.clsPDF
                                                    Dim zplFilePath As String = IO.Path.Combine(zplFolder, zplFileName)
                                                    ' Every piece is written to the same path, so each
                                                    ' write replaces the last one. CreateFileZPL's
                                                    ' Boolean decides whether the piece is read back; a
                                                    ' piece that fails is left out of the result.
                                                    Dim bZplCreated As Boolean = pdfZpl.CreateFileZPL(zplLabel, zplFilePath)
                                                    If bZplCreated Then
                                                        zplLabel = Convert.ToBase64String(IO.File.ReadAllBytes(IO.Path.Combine(zplFolder, zplFileName)))
                                                        StrLinkShipping = zplLabel
                                                        If is_kit = 1 Then
                                                            Dim seller_skuTwo As String = ""
                                                            Dim backorderTwo As String = ""
                                                            For i = 0 To ds.Tables(0).Rows.Count - 1
                                                                seller_skuTwo += ds.Tables(0).Rows(i)("seller_sku") & "+"
                                                                backorderTwo += ds.Tables(0).Rows(i)("p_quantity") * quantity & "+"
                                                            Next
                                                            StrLinkShipping = ModelWarehouse._base64converterZPL(StrLinkShipping, sale_order_id, product_id, seller_skuTwo, backorderTwo, carrier_name, c, reference_order_number)
                                                        Else
                                                            StrLinkShipping = ModelWarehouse._base64converterZPL(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number)
                                                        End If
                                                        strZplLabels = strZplLabels & StrLinkShipping & "$|$"
                                                    End If
                                                End If
                                            Next
                                            StrLinkShipping = strZplLabels
                                        End If

                                        ' Raw results move to objMstrLink and StrLinkShipping
                                        ' becomes "0". That routes them to the raw-printer branch
                                        ' below instead of the PDF print calls.
                                        If Not bIsPdf Then
                                            objMstrLink = StrLinkShipping
                                            StrLinkShipping = "0"
                                        End If

                                        If (StrLinkShipping <> "0") And Not IsNothing(StrLinkShipping) Then
                                            Dim cmd As New MySqlCommand
                                            Dim StrPrinterType As String = "LASER"
                                            Dim strPrinteRange As String
                                            Dim bPrinterType As Boolean
                                            Dim intPrinterSize As Integer

                                            ' FEDEX labels here always print on Zebra with "x-x".
                                            If InStr(1, UCase(carrier_name), "FEDEX") > 0 Then
                                                cmd.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_LP_FEDEX';"
                                                StrPrinterType = "ZEBRA"
                                                strPrinteRange = "x-x"
                                                bPrinterType = False
                                                intPrinterSize = 1
                                            ElseIf InStr(1, UCase(carrier_name), "ESTAFETA") > 0 Then
                                                If warehouse_id = 34 Then
                                                    StrLinkShipping = clsLp.ManipulatePdfEstafeta(StrLinkShipping, sale_order_id)
                                                    StrPrinterType = "ZEBRA"
                                                Else
                                                    cmd.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_OT_ESTAFETA';"
                                                    StrPrinterType = ModelMain._execScalar(cmd)
                                                End If
                                                strPrinteRange = "1-1"
                                                bPrinterType = False
                                                intPrinterSize = 1
                                            ElseIf InStr(1, carrier_name, "DHL") > 0 Or InStr(1, carrier_name, "Express") > 0 Or InStr(1, carrier_name, "Estándar") > 0 Then
                                                strPrinteRange = "x-x"
                                                cmd.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_LP_DHL';"
                                                StrPrinterType = ModelMain._execScalar(cmd)
                                                bPrinterType = False
                                                intPrinterSize = 1
                                            ElseIf InStr(1, carrier_name, "UPS") > 0 Or InStr(1, carrier_name, "UPS") > 0 Then
                                                strPrinteRange = "1-1"
                                                StrPrinterType = "ZEBRA"
                                                bPrinterType = True
                                                intPrinterSize = 1
                                            ElseIf InStr(1, carrier_name, "99Min") > 0 Then
                                                strPrinteRange = "x-x"
                                                StrPrinterType = "ZEBRA"
                                                strPrinteRange = "x-x"
                                                bPrinterType = False
                                                intPrinterSize = 1
                                            ElseIf InStr(1, carrier_name, "REDPACK") > 0 Then
                                                strPrinteRange = "x-x"
                                                StrPrinterType = "ZEBRA"
                                                strPrinteRange = "x-x"
                                                bPrinterType = False
                                                intPrinterSize = 1
                                            ElseIf InStr(1, carrier_name, "PAQUETEXPRESS") > 0 Then
                                                StrPrinterType = "ZEBRA"
                                                strPrinteRange = "x-x"
                                                bPrinterType = False
                                                intPrinterSize = 1
                                            ElseIf InStr(1, UCase(carrier_name), "IENVIOS") > 0 Then
                                                strPrinteRange = "x-x"
                                                StrPrinterType = "ZEBRA"
                                                strPrinteRange = "x-x"
                                                bPrinterType = False
                                                intPrinterSize = 1
                                            Else
                                                strPrinteRange = "x-x"
                                                bPrinterType = False
                                                intPrinterSize = 1
                                            End If

                                            If StrPrinterType = "ZEBRA" Then
                                                If carrier_name.ToUpper = "PAQUETEXPRESS" Then
                                                    ModelWarehouse._printLabel_Zebra_Horizontal(sale_order_id, intPrinterSize, strPrinteRange)
                                                Else
                                                    ModelWarehouse._printLabel_Zebra(sale_order_id, intPrinterSize, strPrinteRange)
                                                End If
                                            Else
                                                ModelWarehouse._printLabel_Laser(sale_order_id, intPrinterSize, strPrinteRange, bPrinterType)
                                            End If
                                            If sale_order_status_id = "6" Then
                                                ModelSales._updSaleOrderStatus(sale_order_id, so_detail_id, 7)
                                            Else
                                                ModelSales._addSaleTracking(sale_order_id, so_detail_id, 7)
                                            End If

                                            datos = {sale_order_id, "OK", "Guia impresa correctamente"}
                                            My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)
                                        ElseIf (objMstrLink <> "0") And Not IsNothing(objMstrLink) Then
                                            Dim arrZplLabels As String() = objMstrLink.Split(New String() {"$|$"}, StringSplitOptions.None)
                                            Dim intPosZpl As Integer = 0
                                            Dim intPosCanal As Integer = 0
                                            ' For BigTicket, ObtienePosicionCanal (handled by the
                                            ' older form) takes a position from the reference
                                            ' number, and ObtienePosicionZPL takes one from each
                                            ' label. A label is printed when either position is 0
                                            ' or both are equal; with channel position 2, only
                                            ' labels whose position is 0 or 2 print. These go to
                                            ' the user's printer2.
                                            If carrier_name = "BigTicket" And tracking_number.Contains("BTMKZ") Then
                                                For Each zplLabel As String In arrZplLabels
                                                    If zplLabel.Length > 10 Then
                                                        intPosCanal = ObtienePosicionCanal(reference_order_number)
                                                        If intPosCanal = 0 Then
                                                            System.Threading.Thread.Sleep(250)
                                                            RAWPOSPrinter.SendStringToPrinter(ModelUser.ds_userinfo.Tables(0).Rows(0)("printer2"), zplLabel)
                                                        Else
                                                            intPosZpl = ObtienePosicionZPL(zplLabel)
                                                            If intPosZpl = 0 Then
                                                                System.Threading.Thread.Sleep(250)
                                                                RAWPOSPrinter.SendStringToPrinter(ModelUser.ds_userinfo.Tables(0).Rows(0)("printer2"), zplLabel)
                                                            Else
                                                                If intPosZpl = intPosCanal Then
                                                                    System.Threading.Thread.Sleep(250)
                                                                    RAWPOSPrinter.SendStringToPrinter(ModelUser.ds_userinfo.Tables(0).Rows(0)("printer2"), zplLabel)
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                Next
                                            Else
                                                ' Other raw labels go to printer1. When suffix_item
                                                ' is below 1, each label's tracking number is taken
                                                ' from its ZPL and checked with
                                                ' BuscaShippingLabelInfoNew. A match prints, updates
                                                ' the status and logs OK for that label. A mismatch
                                                ' logs an error. A label where no number is found is
                                                ' skipped without a log row.
                                                For Each zplLabel As String In arrZplLabels
                                                    If suffix_item < 1 Then
                                                        Dim pdfLv As New MerchantBLLWPF.Modelos.clsPDF
                                                        Dim strGuia As String = pdfLv.BuscaGuiaZPLFedexEstafetaLV(zplLabel)
                                                        If Not IsNothing(strGuia) Then
                                                            If pdfLv.BuscaShippingLabelInfoNew(sale_order_id, strGuia, 0, 4) Then
                                                                System.Threading.Thread.Sleep(250)
                                                                RAWPOSPrinter.SendStringToPrinter(ModelUser.ds_userinfo.Tables(0).Rows(0)("printer1"), zplLabel)
                                                                If sale_order_status_id = "6" Then
                                                                    ModelSales._updSaleOrderStatus(sale_order_id, so_detail_id, 7)
                                                                Else
                                                                    ModelSales._addSaleTracking(sale_order_id, so_detail_id, 7)
                                                                End If
                                                                datos = {sale_order_id, "OK", "Guia impresa correctamente"}
                                                                My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)
                                                            Else
                                                                datos = {sale_order_id, "Error", "No se puede imprimir guia, no coincide el numero de guias"}
                                                                My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)
                                                            End If
                                                        End If
                                                    Else
                                                        ' With suffix_item of 1 or more, only labels
                                                        ' containing the reference number are printed. The
                                                        ' status is set once after the loop, and no OK row
                                                        ' is logged.
                                                        If zplLabel.Length > 10 Then
                                                            If zplLabel.Contains(reference_order_number) Then
                                                                System.Threading.Thread.Sleep(250)
                                                                RAWPOSPrinter.SendStringToPrinter(ModelUser.ds_userinfo.Tables(0).Rows(0)("printer1"), zplLabel)
                                                            End If
                                                        End If
                                                    End If
                                                Next
                                                If sale_order_status_id = "6" Then
                                                    ModelSales._updSaleOrderStatus(sale_order_id, so_detail_id, 7)
                                                Else
                                                    ModelSales._addSaleTracking(sale_order_id, so_detail_id, 7)
                                                End If
                                            End If
                                        Else
                                            datos = {sale_order_id, "Error", "No se puede imprimir guia"}
                                            My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)
                                        End If
                                    End If

                                ' Customer 102 downloads labels through
                                ' _downloadB64_CoppelLabel_BETA and edits them with mdlLiverpool.
                                ' A download needs a tracking number longer than 5 characters.
                                ' Kits pass the first component's sku and its "quantity" column
                                ' times the ordered quantity.
                                Case 102

                                    Dim ismultiguia As Integer = ModelWarehouse._isMultiguia(sale_order_id, 1)
                                    StrLinkShipping = ContMultiguia(ismultiguia, sale_order_id, carrier_name)

                                    If StrLinkShipping = "0" Or IsNothing(StrLinkShipping) Then
                                        If (is_kit = 1) Then

                                            If (Len(tracking_number) > 5) Then
                                                StrLinkShipping = ModelWarehouse._downloadB64_CoppelLabel_BETA(sale_order_id, reference_order_number, product_id, ds.Tables(0).Rows(0)("seller_sku"), ds.Tables(0).Rows(0)("quantity") * quantity, carrier_name)
                                            End If

                                        Else
                                            If (Len(tracking_number) > 5) Then
                                                StrLinkShipping = ModelWarehouse._downloadB64_CoppelLabel_BETA(sale_order_id, reference_order_number, product_id, seller_sku, quantity, carrier_name)

                                            End If

                                        End If
                                    End If

                                    If StrLinkShipping = "0" Or IsNothing(StrLinkShipping) Then
                                        StrLinkShipping = "0"
                                        datos = {sale_order_id, "Error", "No se pudo imprimir, no tiene guia creada, no se puede enviar sin guia"}
                                        My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)

                                    Else
                                        Dim clsLn As New MerchantBLLWPF.Modelos.mdlLiverpool

                                        ' _ifLetter decides the sizing step. For kits, a
                                        ' letter-sized label is converted as it is, and any other
                                        ' is first resized with ManipulatePdfFedexCoppelSizeNew.
                                        ' Non-kit labels are edited and converted only when
                                        ' _ifLetter is true; otherwise they go on unconverted.
                                        If (is_kit = 1) Then

                                            Dim seller_skuTwo As String = ""
                                            Dim backorderTwo As String = ""
                                            For i = 0 To ds.Tables(0).Rows.Count - 1
                                                seller_skuTwo += ds.Tables(0).Rows(i)("seller_sku") & "+"
                                                backorderTwo += ds.Tables(0).Rows(i)("p_quantity") * quantity & "+"

                                            Next

                                            If clsLn._ifLetter(StrLinkShipping, sale_order_id) Then

                                                StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_skuTwo, backorderTwo, carrier_name, c, reference_order_number)

                                            Else

                                                StrLinkShipping = clsLn.ManipulatePdfFedexCoppelSizeNew(StrLinkShipping, sale_order_id)
                                                StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_skuTwo, backorderTwo, carrier_name, c, reference_order_number)

                                            End If

                                        Else

                                            If clsLn._ifLetter(StrLinkShipping, sale_order_id) Then
                                                ' These names are exact and case-sensitive. "COPPEL
                                                ' EXPRESS" deliberately gets no edit in this step.
                                                If carrier_name = "ESTAFETA" Then

                                                    StrLinkShipping = clsLn.ManipulatePdfFedexCoppel(StrLinkShipping, sale_order_id)

                                                ElseIf carrier_name = "ESTAFETA LTL" Then

                                                    StrLinkShipping = clsLn.ManipulatePdfEstafetaSizeNew(StrLinkShipping, sale_order_id)

                                                ElseIf carrier_name = "COPPEL EXPRESS" Then

                                                Else
                                                    StrLinkShipping = clsLn.ManipulatePdfFedexCoppelSizeNew(StrLinkShipping, sale_order_id)
                                                End If
                                                StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number)

                                            End If

                                        End If

                                        ' Second edit pass by carrier, ignoring case, which runs
                                        ' whatever the _ifLetter step did. COPPEL EXPRESS gets
                                        ' none, ESTAFETA and FEDEX get
                                        ' ManipulatePdfFedexCoppelNew, and any other name gets
                                        ' ManipulatePdfDHL.
                                        If String.Compare(carrier_name, "COPPEL EXPRESS", StringComparison.CurrentCultureIgnoreCase) = 0 Then

                                        Else
                                            If String.Compare(carrier_name, "ESTAFETA", StringComparison.CurrentCultureIgnoreCase) = 0 Then
                                                StrLinkShipping = clsLn.ManipulatePdfFedexCoppelNew(StrLinkShipping, sale_order_id)
                                            Else
                                                If String.Compare(carrier_name, "FEDEX", StringComparison.CurrentCultureIgnoreCase) = 0 Then
                                                    StrLinkShipping = clsLn.ManipulatePdfFedexCoppelNew(StrLinkShipping, sale_order_id)
                                                Else

                                                    StrLinkShipping = clsLn.ManipulatePdfDHL(StrLinkShipping, sale_order_id)

                                                End If
                                            End If
                                        End If
                                        Dim cmd As New MySqlCommand
                                        Dim StrPrinterType As String = "LASER"
                                        Dim strPrinteRange As String
                                        Dim bPrinterType As Boolean
                                        Dim intPrinterSize As Integer

                                        ' Both customer branches read LABEL_PRINT_LP_FEDEX and
                                        ' print "x-x"; the c = 102 test gives the same settings
                                        ' either way.
                                        If InStr(1, UCase(carrier_name), "FEDEX") > 0 Then
                                            If c = 102 Then
                                                cmd.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_LP_FEDEX';"
                                                StrPrinterType = ModelMain._execScalar(cmd)

                                                strPrinteRange = "x-x"
                                                bPrinterType = False
                                                intPrinterSize = 1

                                            Else
                                                cmd.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_LP_FEDEX';"
                                                StrPrinterType = ModelMain._execScalar(cmd)

                                                strPrinteRange = "x-x"
                                                bPrinterType = False
                                                intPrinterSize = 1

                                            End If

                                        ElseIf InStr(1, UCase(carrier_name), "ESTAFETA") > 0 Or InStr(1, UCase(carrier_name), "ESTAFETA") > 0 Then
                                            strPrinteRange = "1-1"
                                            bPrinterType = False
                                            StrPrinterType = "ZEBRA"
                                            intPrinterSize = 1

                                        ElseIf InStr(1, carrier_name, "DHL") > 0 Or InStr(1, carrier_name, "Express") > 0 Or InStr(1, carrier_name, "Estándar") > 0 Then
                                            strPrinteRange = "x-x"
                                            cmd.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_CP_DHL';"
                                            StrPrinterType = ModelMain._execScalar(cmd)
                                            bPrinterType = False
                                            intPrinterSize = 1

                                        ElseIf InStr(1, carrier_name, "UPS") > 0 Or InStr(1, carrier_name, "UPS") > 0 Then
                                            strPrinteRange = "1-1"
                                            bPrinterType = True
                                            intPrinterSize = 1
                                        ElseIf InStr(1, carrier_name, "PAQUETEXPRESS") > 0 Then
                                            Dim clsPxp As New MerchantBLLWPF.Modelos.mdlElektra
                                            StrLinkShipping = clsPxp.ManipulatePdfPaqueteExpress(StrLinkShipping, sale_order_id)

                                            StrPrinterType = "ZEBRA"
                                            strPrinteRange = "x-x"
                                            bPrinterType = False
                                            intPrinterSize = 1

                                        ElseIf InStr(1, carrier_name, "COPPEL EXPRESS") > 0 Then
                                            StrPrinterType = "ZEBRA"
                                            strPrinteRange = "x-x"
                                            bPrinterType = False
                                            intPrinterSize = 1

                                        Else
                                            strPrinteRange = "x-x"
                                            bPrinterType = False
                                            intPrinterSize = 1

                                        End If
                                        If StrPrinterType = "ZEBRA" Then
                                            If carrier_name.ToUpper = "PAQUETEXPRESS" Then
                                                ModelWarehouse._printLabel_Zebra_Horizontal(sale_order_id, intPrinterSize, strPrinteRange)
                                            Else
                                                ModelWarehouse._printLabel_Zebra(sale_order_id, intPrinterSize, strPrinteRange)
                                            End If
                                        Else
                                            ModelWarehouse._printLabel_Laser(sale_order_id, intPrinterSize, strPrinteRange, bPrinterType)
                                        End If
                                        If sale_order_status_id = "6" Then
                                            ModelSales._updSaleOrderStatus(sale_order_id, so_detail_id, 7)
                                        Else
                                            ModelSales._addSaleTracking(sale_order_id, so_detail_id, 7)
                                        End If

                                        datos = {sale_order_id, "OK", "Guia impresa correctamente"}
                                        My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)

                                    End If

                                ' Customer 99 takes its label only from ContMultiguia. It is
                                ' converted, passed through clsPDF.AgregaImagen, and printed on
                                ' LASER with "x-x". StrPrinterType is fixed at "LASER", so the
                                ' laser call is the one that runs.
                                Case 99

                                    Dim ismultiguia As Integer = ModelWarehouse._isMultiguia(sale_order_id, 1)
                                    StrLinkShipping = ContMultiguia(ismultiguia, sale_order_id, carrier_name)

                                    If StrLinkShipping = "0" Or IsNothing(StrLinkShipping) Then
                                        StrLinkShipping = "0"
                                        datos = {sale_order_id, "ERROR", "No se pudo imprimir, no tiene guia creada, no se puede enviar sin guia"}
                                        My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)

                                    Else
                                        If is_kit = 1 Then
                                            Dim seller_skuaux As String = ""
                                            Dim backorderaux As String = ""
                                            For i = 0 To ds.Tables(0).Rows.Count - 1
                                                seller_skuaux += ds.Tables(0).Rows(i)("seller_sku") & "+"
                                                backorderaux += ds.Tables(0).Rows(i)("p_quantity") * quantity & "+"

                                            Next
                                            StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_skuaux, backorderaux, carrier_name, c, reference_order_number)
                                        Else

                                            StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number)
                                        End If

                                        Dim StrPrinterType As String = "LASER"
                                        Dim strPrinteRange As String = "x-x"
                                        Dim bPrinterType As Boolean = False
                                        Dim intPrinterSize As Integer = 1
                                        Dim pdfImg As New MerchantBLLWPF.Modelos.clsPDF
                                        StrLinkShipping = pdfImg.AgregaImagen(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c)

                                        If StrPrinterType = "ZEBRA" Then
                                            ModelWarehouse._printLabel_Zebra(sale_order_id, intPrinterSize, strPrinteRange)
                                        Else
                                            ModelWarehouse._printLabel_Laser(sale_order_id, intPrinterSize, strPrinteRange, bPrinterType)
                                        End If
                                        If sale_order_status_id = "6" Then
                                            ModelSales._updSaleOrderStatus(sale_order_id, so_detail_id, 7)
                                        Else
                                            ModelSales._addSaleTracking(sale_order_id, so_detail_id, 7)
                                        End If

                                        datos = {sale_order_id, "OK", "Guia impresa correctamente"}
                                        My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)

                                    End If
                                ' Customer 104 follows the same steps as 99, without the
                                ' AgregaImagen step.
                                Case 104
                                    Dim ismultiguia As Integer = ModelWarehouse._isMultiguia(sale_order_id, 1)
                                    StrLinkShipping = ContMultiguia(ismultiguia, sale_order_id, carrier_name)

                                    If StrLinkShipping = "0" Or IsNothing(StrLinkShipping) Then
                                        StrLinkShipping = "0"
                                        datos = {sale_order_id, "ERROR", "No se pudo imprimir, no tiene guia creada, no se puede enviar sin guia"}
                                        My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)

                                    Else

                                        If is_kit = 1 Then
                                            Dim seller_skuaux As String = ""
                                            Dim backorderaux As String = ""
                                            For i = 0 To ds.Tables(0).Rows.Count - 1
                                                seller_skuaux += ds.Tables(0).Rows(i)("seller_sku") & "+"
                                                backorderaux += ds.Tables(0).Rows(i)("p_quantity") * quantity & "+"

                                            Next
                                            StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_skuaux, backorderaux, carrier_name, c, reference_order_number)
                                        Else

                                            StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number)
                                        End If

                                        Dim StrPrinterType As String = "LASER"
                                        Dim strPrinteRange As String = "x-x"

                                        Dim bPrinterType As Boolean = False

                                        Dim intPrinterSize As Integer = 1

                                        If StrPrinterType = "ZEBRA" Then
                                            ModelWarehouse._printLabel_Zebra(sale_order_id, intPrinterSize, strPrinteRange)
                                        Else
                                            ModelWarehouse._printLabel_Laser(sale_order_id, intPrinterSize, strPrinteRange, bPrinterType)
                                        End If
                                        If sale_order_status_id = "6" Then
                                            ModelSales._updSaleOrderStatus(sale_order_id, so_detail_id, 7)
                                        Else
                                            ModelSales._addSaleTracking(sale_order_id, so_detail_id, 7)
                                        End If

                                        datos = {sale_order_id, "OK", "Guia impresa correctamente"}
                                        My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)

                                    End If

                                ' Customer 106 converts the label first, then applies mdlClaro
                                ' edits for ESTAFETA and Shopee Xpress, ignoring case. Labels
                                ' print on ZEBRA with "x-x", except ESTAFETA, which switches to
                                ' LASER.
                                Case 106
                                    Dim ismultiguia As Integer = ModelWarehouse._isMultiguia(sale_order_id, 1)
                                    StrLinkShipping = ContMultiguia(ismultiguia, sale_order_id, carrier_name)

                                    If StrLinkShipping = "0" Or IsNothing(StrLinkShipping) Then
                                        StrLinkShipping = "0"
                                        datos = {sale_order_id, "ERROR", "No se pudo imprimir, no tiene guia creada, no se puede enviar sin guia"}
                                        My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)

                                    Else

                                        If is_kit = 1 Then
                                            Dim seller_skuaux As String = ""
                                            Dim backorderaux As String = ""
                                            For i = 0 To ds.Tables(0).Rows.Count - 1
                                                seller_skuaux += ds.Tables(0).Rows(i)("seller_sku") & "+"
                                                backorderaux += ds.Tables(0).Rows(i)("p_quantity") * quantity & "+"

                                            Next
                                            StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_skuaux, backorderaux, carrier_name, c, reference_order_number)
                                        Else

                                            StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number)
                                        End If

                                        Dim clsLy As New MerchantBLLWPF.Modelos.mdlClaro

                                        If String.Compare(carrier_name, "ESTAFETA", StringComparison.CurrentCultureIgnoreCase) = 0 Then
                                            If c = 106 Then
                                                StrLinkShipping = clsLy.ManipulatePdfShopeeEstafeta(StrLinkShipping, sale_order_id)
                                            End If
                                        End If

                                        If String.Compare(carrier_name, "Shopee Xpress", StringComparison.CurrentCultureIgnoreCase) = 0 Then
                                            If c = 106 Then
                                                StrLinkShipping = clsLy.ManipulatePdfShopeeExpress(StrLinkShipping, sale_order_id)
                                            End If
                                        End If
                                        Dim StrPrinterType As String = "ZEBRA"
                                        Dim strPrinteRange As String = "x-x"

                                        Dim bPrinterType As Boolean = False

                                        Dim intPrinterSize As Integer = 1

                                        If String.Compare(carrier_name, "ESTAFETA", StringComparison.CurrentCultureIgnoreCase) = 0 Then
                                            If c = 106 Then
                                                StrPrinterType = "LASER"
                                            End If
                                        End If

                                        If StrPrinterType = "ZEBRA" Then
                                            ModelWarehouse._printLabel_Zebra(sale_order_id, intPrinterSize, strPrinteRange)
                                        Else
                                            ModelWarehouse._printLabel_Laser(sale_order_id, intPrinterSize, strPrinteRange, bPrinterType)
                                        End If
                                        If sale_order_status_id = "6" Then
                                            ModelSales._updSaleOrderStatus(sale_order_id, so_detail_id, 7)
                                        Else
                                            ModelSales._addSaleTracking(sale_order_id, so_detail_id, 7)
                                        End If

                                        datos = {sale_order_id, "OK", "Guia impresa correctamente"}
                                        My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)

                                    End If

                                ' Customer 127 uses mdlShein. For each named carrier (ignoring
                                ' case), the label is edited, converted (kits with "+"-joined
                                ' lists), and given the kit page for kits. The tests are separate
                                ' Ifs, but a name can equal only one carrier, so at most one block
                                ' runs. An unmatched carrier prints without conversion.
                                Case 127

                                    Dim ismultiguia As Integer = ModelWarehouse._isMultiguia(sale_order_id, 1)
                                    StrLinkShipping = ContMultiguia(ismultiguia, sale_order_id, carrier_name)

                                    If StrLinkShipping = "0" Or IsNothing(StrLinkShipping) Then
                                        StrLinkShipping = "0"
                                        datos = {sale_order_id, "ERROR", "No se pudo imprimir, no tiene guia creada, no se puede enviar sin guia"}
                                        My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)

                                    Else
                                        Dim clsLy As New MerchantBLLWPF.Modelos.mdlShein
                                        If String.Compare(carrier_name, "iMile", StringComparison.CurrentCultureIgnoreCase) = 0 Then

                                            If c = 127 Then

                                                StrLinkShipping = clsLy.ManipulatePdfSheiniMile(StrLinkShipping, sale_order_id)

                                                If (is_kit = 1) Then

                                                    Dim seller_skuTwo As String = ""
                                                    Dim backorderTwo As String = ""
                                                    For i = 0 To ds.Tables(0).Rows.Count - 1
                                                        seller_skuTwo += ds.Tables(0).Rows(i)("seller_sku") & "+"
                                                        backorderTwo += ds.Tables(0).Rows(i)("p_quantity") * quantity & "+"

                                                    Next

                                                    StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_skuTwo, backorderTwo, carrier_name, c, reference_order_number)

                                                Else

                                                    StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number)

                                                End If
                                            End If
                                            If is_kit = 1 Then
                                                Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                            End If

                                        End If

                                        If String.Compare(carrier_name, "Shein", StringComparison.CurrentCultureIgnoreCase) = 0 Then

                                            If c = 127 Then

                                                StrLinkShipping = clsLy.ManipulatePdfSheiniMile(StrLinkShipping, sale_order_id)

                                                If (is_kit = 1) Then

                                                    Dim seller_skuTwo As String = ""
                                                    Dim backorderTwo As String = ""
                                                    For i = 0 To ds.Tables(0).Rows.Count - 1
                                                        seller_skuTwo += ds.Tables(0).Rows(i)("seller_sku") & "+"
                                                        backorderTwo += ds.Tables(0).Rows(i)("p_quantity") * quantity & "+"

                                                    Next

                                                    StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_skuTwo, backorderTwo, carrier_name, c, reference_order_number)

                                                Else

                                                    StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number)

                                                End If
                                            End If
                                            If is_kit = 1 Then
                                                Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                            End If

                                        End If

                                        If String.Compare(carrier_name, "J&T Estandar", StringComparison.CurrentCultureIgnoreCase) = 0 Then

                                            If c = 127 Then

                                                StrLinkShipping = clsLy.ManipulatePdfSheinJT(StrLinkShipping, sale_order_id)

                                                If (is_kit = 1) Then

                                                    Dim seller_skuTwo As String = ""
                                                    Dim backorderTwo As String = ""
                                                    For i = 0 To ds.Tables(0).Rows.Count - 1
                                                        seller_skuTwo += ds.Tables(0).Rows(i)("seller_sku") & "+"
                                                        backorderTwo += ds.Tables(0).Rows(i)("p_quantity") * quantity & "+"

                                                    Next

                                                    StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_skuTwo, backorderTwo, carrier_name, c, reference_order_number)

                                                Else

                                                    StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number)

                                                End If
                                            End If
                                            If is_kit = 1 Then
                                                Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                            End If

                                        ElseIf String.Compare(carrier_name, "J&T Estandar", StringComparison.CurrentCultureIgnoreCase) = 0 Then

                                            If c = 127 Then

                                                StrLinkShipping = clsLy.ManipulatePdfSheinJT(StrLinkShipping, sale_order_id)
                                                If (is_kit = 1) Then

                                                    Dim seller_skuTwo As String = ""
                                                    Dim backorderTwo As String = ""
                                                    For i = 0 To ds.Tables(0).Rows.Count - 1
                                                        seller_skuTwo += ds.Tables(0).Rows(i)("seller_sku") & "+"
                                                        backorderTwo += ds.Tables(0).Rows(i)("p_quantity") * quantity & "+"

                                                    Next

                                                    StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_skuTwo, backorderTwo, carrier_name, c, reference_order_number)

                                                Else

                                                    StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number)

                                                End If
                                            End If
                                            If is_kit = 1 Then
                                                Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                            End If

                                        End If
                                        If String.Compare(carrier_name, "FEDEX", StringComparison.CurrentCultureIgnoreCase) = 0 Then

                                            If c = 127 Then

                                                StrLinkShipping = clsLy.ManipulatePdf(StrLinkShipping, sale_order_id)

                                                If (is_kit = 1) Then

                                                    Dim seller_skuTwo As String = ""
                                                    Dim backorderTwo As String = ""
                                                    For i = 0 To ds.Tables(0).Rows.Count - 1
                                                        seller_skuTwo += ds.Tables(0).Rows(i)("seller_sku") & "+"
                                                        backorderTwo += ds.Tables(0).Rows(i)("p_quantity") * quantity & "+"

                                                    Next

                                                    StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_skuTwo, backorderTwo, carrier_name, c, reference_order_number)

                                                Else

                                                    StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number)

                                                End If
                                            End If
                                            If is_kit = 1 Then
                                                Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                            End If

                                        End If

                                        If String.Compare(carrier_name, "REDPACK", StringComparison.CurrentCultureIgnoreCase) = 0 Then

                                            If c = 127 Then

                                                StrLinkShipping = clsLy.ManipulatePdfRedPack(StrLinkShipping, sale_order_id)

                                                If (is_kit = 1) Then

                                                    Dim seller_skuTwo As String = ""
                                                    Dim backorderTwo As String = ""
                                                    For i = 0 To ds.Tables(0).Rows.Count - 1
                                                        seller_skuTwo += ds.Tables(0).Rows(i)("seller_sku") & "+"
                                                        backorderTwo += ds.Tables(0).Rows(i)("p_quantity") * quantity & "+"

                                                    Next

                                                    StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_skuTwo, backorderTwo, carrier_name, c, reference_order_number)

                                                Else

                                                    StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number)

                                                End If
                                            End If
                                            If is_kit = 1 Then
                                                Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                            End If

                                        End If

                                        ' For PAQUETEXPRESS, non-kits are converted and then
                                        ' edited with ManipulatePdfPaqueteExpress. Kits are only
                                        ' converted and given the kit page.
                                        If String.Compare(carrier_name, "PAQUETEXPRESS", StringComparison.CurrentCultureIgnoreCase) = 0 Then

                                            If c = 127 Then

                                                If (is_kit = 1) Then

                                                    Dim seller_skuTwo As String = ""
                                                    Dim backorderTwo As String = ""
                                                    For i = 0 To ds.Tables(0).Rows.Count - 1
                                                        seller_skuTwo += ds.Tables(0).Rows(i)("seller_sku") & "+"
                                                        backorderTwo += ds.Tables(0).Rows(i)("p_quantity") * quantity & "+"

                                                    Next

                                                    StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_skuTwo, backorderTwo, carrier_name, c, reference_order_number)

                                                Else

                                                    StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number)

                                                    StrLinkShipping = clsLy.ManipulatePdfPaqueteExpress(StrLinkShipping, sale_order_id)

                                                End If

                                            End If

                                            If is_kit = 1 Then
                                                Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                            End If
                                        End If

                                        ' Customer 127 prints on ZEBRA "x-x" by default. ESTAFETA
                                        ' switches to LASER, although no ESTAFETA edit block
                                        ' exists for this customer.
                                        Dim StrPrinterType As String = "ZEBRA"
                                        Dim strPrinteRange As String = "x-x"

                                        Dim bPrinterType As Boolean = False

                                        Dim intPrinterSize As Integer = 1

                                        If String.Compare(carrier_name, "ESTAFETA", StringComparison.CurrentCultureIgnoreCase) = 0 Then
                                            If c = 127 Then
                                                StrPrinterType = "LASER"
                                            End If
                                        End If

                                        If StrPrinterType = "ZEBRA" Then
                                            ModelWarehouse._printLabel_Zebra(sale_order_id, intPrinterSize, strPrinteRange)
                                        Else
                                            ModelWarehouse._printLabel_Laser(sale_order_id, intPrinterSize, strPrinteRange, bPrinterType)
                                        End If
                                        If sale_order_status_id = "6" Then
                                            ModelSales._updSaleOrderStatus(sale_order_id, so_detail_id, 7)
                                        Else
                                            ModelSales._addSaleTracking(sale_order_id, so_detail_id, 7)
                                        End If

                                        datos = {sale_order_id, "OK", "Guia impresa correctamente"}
                                        My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)

                                    End If

                                ' Customers 20, 62, 107 to 113 and 134 take their label only from
                                ' ContMultiguia, convert it first, and then choose the printer by
                                ' carrier, using mdlMercadoLibre edits.
                                Case 20, 62, 107, 108, 109, 110, 111, 112, 113, 134

                                    Dim ismultiguia As Integer = ModelWarehouse._isMultiguia(sale_order_id, 1)
                                    StrLinkShipping = ContMultiguia(ismultiguia, sale_order_id, carrier_name)

                                    Dim clsSams As New MerchantBLLWPF.Modelos.mdlMercadoLibre

                                    If StrLinkShipping = "0" Or IsNothing(StrLinkShipping) Then
                                        StrLinkShipping = "0"
                                        datos = {sale_order_id, "ERROR", "No se pudo imprimir, no tiene guia creada, no se puede enviar sin guia"}
                                        My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)

                                    Else

                                        If (is_kit = 1) Then

                                            Dim seller_skuTwo As String = ""
                                            Dim backorderTwo As String = ""
                                            For i = 0 To ds.Tables(0).Rows.Count - 1
                                                seller_skuTwo += ds.Tables(0).Rows(i)("seller_sku") & "+"
                                                backorderTwo += ds.Tables(0).Rows(i)("p_quantity") * quantity & "+"

                                            Next

                                            StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_skuTwo, backorderTwo, carrier_name, c, reference_order_number)

                                        Else
                                            StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number)
                                        End If

                                        Dim StrPrinterType As String = "LASER"
                                        Dim strPrinteRange As String
                                        Dim bPrinterType As Boolean
                                        Dim intPrinterSize As Integer

                                        If InStr(1, UCase(carrier_name), "REDPACK") > 0 Then
                                            StrPrinterType = "ZEBRA"
                                            strPrinteRange = "x-x"
                                            bPrinterType = False
                                            intPrinterSize = 1

                                        ElseIf InStr(1, UCase(carrier_name), "FEDEX") > 0 Then
                                            StrPrinterType = "ZEBRA"
                                            strPrinteRange = "x-x"

                                            ' The FEDEX edit depends on the customer: 113 gets
                                            ' Manipulate_SamsPdf; 62, 108, 107, 110, 111, 112, 20
                                            ' and 134 get ManipulatePdfFedexMP; the rest of this
                                            ' Case (109) gets ManipulatePdf.
                                            If c = 113 Then
                                                StrLinkShipping = clsSams.Manipulate_SamsPdf(StrLinkShipping, sale_order_id)
                                            ElseIf c = 62 Or c = 108 Or c = 107 Or c = 110 Or c = 111 Or c = 112 Or c = 20 Or c = 134 Then
                                                StrLinkShipping = clsSams.ManipulatePdfFedexMP(StrLinkShipping, sale_order_id)
                                            Else
                                                StrLinkShipping = clsSams.ManipulatePdf(StrLinkShipping, sale_order_id)
                                            End If

                                            bPrinterType = False
                                            intPrinterSize = 1

                                        ElseIf InStr(1, UCase(carrier_name), "IENVIOS") > 0 Then

                                            StrPrinterType = "ZEBRA"
                                            strPrinteRange = "x-x"
                                            bPrinterType = False
                                            intPrinterSize = 1

                                        ElseIf InStr(1, UCase(carrier_name), "99MIN") > 0 Then
                                            StrPrinterType = "ZEBRA"

                                            strPrinteRange = "x-x"

                                            StrLinkShipping = clsSams.ManipulatePdf99Min(StrLinkShipping, sale_order_id)
                                            StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number)

                                            bPrinterType = True
                                            intPrinterSize = 1
                                        ElseIf InStr(1, UCase(carrier_name), "ESTAFETA") > 0 Then

                                            If c = 109 Then
                                                StrLinkShipping = clsSams.ManipulatePdfEstafeta3Vivia(StrLinkShipping, sale_order_id)
                                            End If

                                            StrPrinterType = "ZEBRA"
                                            strPrinteRange = "x-x"

                                            bPrinterType = False
                                            intPrinterSize = 1
                                        ElseIf InStr(1, UCase(carrier_name), "CODIGO ENVIO") > 0 Then

                                            StrPrinterType = "ZEBRA"
                                            strPrinteRange = "x-x"

                                            bPrinterType = False
                                            intPrinterSize = 1
                                            StrLinkShipping = clsSams.ManipulatePdfCodigoEnvio(StrLinkShipping, sale_order_id)

                                            If is_kit = 1 Then
                                                Dim pdfE As New MerchantBLLWPF.Modelos.clsPDF
                                                StrLinkShipping = pdfE.Manipulate_PDF_Add_Page_Info_Kit(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number, habilita_impresion_detalle_kit)
                                            End If
                                            intPrinterSize = 1

                                        ElseIf InStr(1, UCase(carrier_name), "PAQUETEXPRESS") > 0 Then
                                            ' ManipulatePdfPaqueteExpress2 receives the label
                                            ' count. The exact-name test below sends PAQUETEXPRESS
                                            ' to the horizontal Zebra call.
                                            StrLinkShipping = clsSams.ManipulatePdfPaqueteExpress2(StrLinkShipping, sale_order_id, ismultiguia)

                                            StrPrinterType = "ZEBRA"
                                            strPrinteRange = "x-x"
                                            bPrinterType = True
                                            intPrinterSize = 1

                                        Else
                                            strPrinteRange = "x-x"
                                            bPrinterType = True
                                            intPrinterSize = 1
                                        End If

                                        If StrPrinterType = "ZEBRA" Then
                                            If carrier_name.ToUpper = "PAQUETEXPRESS" Then
                                                ModelWarehouse._printLabel_Zebra_Horizontal(sale_order_id, intPrinterSize, strPrinteRange)
                                            Else
                                                ModelWarehouse._printLabel_Zebra(sale_order_id, intPrinterSize, strPrinteRange)
                                            End If
                                        Else
                                            ModelWarehouse._printLabel_Laser(sale_order_id, intPrinterSize, strPrinteRange, bPrinterType)
                                        End If
                                        If sale_order_status_id = "6" Then
                                            ModelSales._updSaleOrderStatus(sale_order_id, so_detail_id, 7)
                                        Else
                                            ModelSales._addSaleTracking(sale_order_id, so_detail_id, 7)
                                        End If
                                        datos = {sale_order_id, "OK", "Guia impresa correctamente"}
                                        My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)

                                    End If

                                ' Any customer not listed takes its label only from ContMultiguia,
                                ' uses mdlMercadoLibre edits, and reads its printer settings from
                                ' the LABEL_PRINT_OT_* keys.
                                Case Else
                                    Dim ismultiguia As Integer = ModelWarehouse._isMultiguia(sale_order_id, 1)
                                    StrLinkShipping = ContMultiguia(ismultiguia, sale_order_id, carrier_name)

                                    Dim clsLn As New MerchantBLLWPF.Modelos.mdlMercadoLibre
                                    If StrLinkShipping = "0" Or IsNothing(StrLinkShipping) Then

                                        StrLinkShipping = "0"
                                        datos = {sale_order_id, "ERROR", "No se pudo imprimir, no tiene guia creada, no se puede enviar sin guia"}
                                        My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)

                                    Else
                                        Dim strPrinteRange As String
                                        Dim StrPrinterType As String
                                        Dim bPrinterType As Boolean
                                        Dim intPrinterSize As Integer
                                        Dim cmd1 As MySqlCommand

                                        If is_kit = 1 Then

                                            Dim seller_skuTwo As String = ""
                                            Dim backorderTwo As String = ""
                                            For i = 0 To ds.Tables(0).Rows.Count - 1
                                                seller_skuTwo += ds.Tables(0).Rows(i)("seller_sku") & "+"
                                                backorderTwo += ds.Tables(0).Rows(i)("p_quantity") * quantity & "+"

                                            Next

                                            StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_skuTwo, backorderTwo, carrier_name, c, reference_order_number)

                                        Else
                                            StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_sku, quantity, carrier_name, c, reference_order_number)
                                        End If

                                        cmd1 = New MySqlCommand
                                        StrPrinterType = "LASER"

                                        If InStr(1, UCase(carrier_name), "FEDEX") > 0 Then
                                            cmd1.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_OT_FEDEX';"
                                            StrPrinterType = ModelMain._execScalar(cmd1)

                                            ' Customers 53, 116 and 98 get the
                                            ' ManipulatePdfFedexAZ edit for FEDEX; other customers
                                            ' get ManipulatePdf. Both print "x-x".
                                            If (c = 53 Or c = 116 Or c = 98) Then
                                                StrLinkShipping = clsLn.ManipulatePdfFedexAZ(StrLinkShipping, sale_order_id)
                                            Else
                                                StrLinkShipping = clsLn.ManipulatePdf(StrLinkShipping, sale_order_id)
                                            End If
                                            strPrinteRange = "x-x"
                                            bPrinterType = True
                                            intPrinterSize = 1

                                        ElseIf InStr(1, UCase(carrier_name), "ESTAFETA") > 0 Then
                                            cmd1.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_OT_ESTAFETA';"
                                            StrPrinterType = ModelMain._execScalar(cmd1)
                                            strPrinteRange = "1-1"
                                            bPrinterType = False
                                            intPrinterSize = 1
                                        ElseIf carrier_name.ToUpper = "PAQUETEXPRESS" Then
                                            cmd1.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_CS_PAQUETEXPRESS';"
                                            StrPrinterType = ModelMain._execScalar(cmd1)
                                            Dim clsLy As New MerchantBLLWPF.Modelos.mdlElektra
                                            StrLinkShipping = clsLy.ManipulatePdfPaqueteExpress(StrLinkShipping, sale_order_id)
                                            StrPrinterType = "ZEBRA"
                                            strPrinteRange = "x-x"
                                            bPrinterType = False
                                            intPrinterSize = 1

                                        ElseIf InStr(1, carrier_name, "DHL") > 0 Or InStr(1, carrier_name, "Express") > 0 Or InStr(1, carrier_name, "Estándar") > 0 Then
                                            If c = 132 Then
                                                StrPrinterType = "ZEBRA"
                                            End If
                                            strPrinteRange = "1-2"
                                            bPrinterType = False
                                            intPrinterSize = 1

                                        ElseIf InStr(1, UCase(carrier_name), "HANDU") > 0 Or InStr(1, UCase(carrier_name), "HANDU-NAL") > 0 Then
                                            cmd1.CommandText = "SELECT `value` from m_configuration where `name` = 'LABEL_PRINT_OT_HANDU';"
                                            StrPrinterType = ModelMain._execScalar(cmd1)
                                            strPrinteRange = "1-1"
                                            bPrinterType = True
                                            intPrinterSize = 1
                                        ElseIf InStr(1, UCase(carrier_name), "99Min") > 0 Or InStr(1, UCase(carrier_name), "99MIN") > 0 Then
                                            If c <> 106 Then
                                                StrPrinterType = "ZEBRA"
                                                strPrinteRange = "x-x"

                                                StrLinkShipping = clsLn.ManipulatePdf99Min(StrLinkShipping, sale_order_id)
                                                bPrinterType = True
                                                intPrinterSize = 1
                                            Else
                                                If (c = 0) Then
                                                    strPrinteRange = "x-x"
                                                    bPrinterType = False
                                                    intPrinterSize = 1
                                                Else

                                                    StrPrinterType = "ZEBRA"
                                                    strPrinteRange = "x-x"

                                                    StrLinkShipping = clsLn.ManipulatePdf99MinShopee(StrLinkShipping, sale_order_id)
                                                    bPrinterType = False
                                                    intPrinterSize = 1

                                                End If
                                            End If

                                        ElseIf InStr(1, UCase(carrier_name), "REDPACK") > 0 Then
                                            StrPrinterType = "ZEBRA"
                                            strPrinteRange = "x-x"
                                            bPrinterType = False
                                            intPrinterSize = 1

                                        Else
                                            strPrinteRange = "x-x"
                                            bPrinterType = False
                                            intPrinterSize = 1

                                        End If

                                        If StrPrinterType = "ZEBRA" Then
                                            If carrier_name.ToUpper = "PAQUETEXPRESS" Then
                                                ModelWarehouse._printLabel_Zebra_Horizontal(sale_order_id, intPrinterSize, strPrinteRange)
                                            Else
                                                ModelWarehouse._printLabel_Zebra(sale_order_id, intPrinterSize, strPrinteRange)
                                            End If
                                        Else
                                            ModelWarehouse._printLabel_Laser(sale_order_id, intPrinterSize, strPrinteRange, bPrinterType)
                                        End If
                                        If sale_order_status_id = "6" Then
                                            ModelSales._updSaleOrderStatus(sale_order_id, so_detail_id, 7)
                                        Else
                                            ModelSales._addSaleTracking(sale_order_id, so_detail_id, 7)
                                        End If

                                        datos = {sale_order_id, "OK", "Guia impresa correctamente"}
                                        My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(datos)

                                    End If

                            End Select
                        End If
                    Catch ex As Exception
                        ' Any exception for one row shows this box and the loop moves on, so a
                        ' failure stops only that order. No log row is added for it.
                        RadMessageBox.Show("error en el pedido: " & sale_order_id & " descripcion: " & ex.Message, "Aviso", MessageBoxButtons.OK, RadMessageIcon.Error)
                    End Try

                Next
                ' ShowInTaskbar is a shared RadMessageBox setting, so it stays True for later
                ' message boxes. The completion message appears even when every order failed; the
                ' log form shows the per-order results.
                RadMessageBox.ShowInTaskbar = True
                RadMessageBox.Show("El proceso termino correctamente.", "Aviso", MessageBoxButtons.OK, RadMessageIcon.Info)
                pgbImpresionGuias.Visible = False
                ' The log form's default instance is shown with this run's rows. The grid reload
                ' then goes through the older form instance.
                My.Forms.WarehouseDeliveryOrderListLog.Show()
                _SearchWarehouseDeliveryOrderList()

            ' DescargarGuia saves labels as files instead of printing them, one checked order at a
            ' time, with a 5 second pause after each.
            Case "DescargarGuia"

                Dim seller_sku_mlc As String
                Dim intGuiaMultiple As Integer
                For x As Integer = 0 To DataGridView1.Rows.Count - 1 Step 1
                    If CBool(DataGridView1.Rows(x).Cells("chk").Value) Then
                        sale_order_id = CInt(DataGridView1.Rows(x).Cells("sale_order_id").Value)
                        seller_sku_mlc = CStr(DataGridView1.Rows(x).Cells("seller_sku").Value)
                        so_detail_id = CInt(DataGridView1.Rows(x).Cells("sale_order_detail_id").Value)
                        product_id = CInt(DataGridView1.Rows(x).Cells("product_id").Value)
                        quantity = CInt(DataGridView1.Rows(x).Cells("quantity").Value)
                        If (IsDBNull(DataGridView1.Rows(x).Cells("shipping_id_number").Value)) Then
                            shipping_id_number = 0
                        Else
                            shipping_id_number = DataGridView1.Rows(x).Cells("shipping_id_number").Value
                        End If
                        reference_order_number = DataGridView1.Rows(x).Cells("reference_order_number").Value
                        If (IsDBNull(DataGridView1.Rows(x).Cells("shipping_recipient").Value)) Then
                            shipping_recipient = "SinNombre"
                        Else
                            shipping_recipient = DataGridView1.Rows(x).Cells("shipping_recipient").Value
                        End If
                        If (IsDBNull(DataGridView1.Rows(x).Cells("carrier_name").Value)) Then

                            carrier_name = ""
                        Else

                            carrier_name = DataGridView1.Rows(x).Cells("carrier_name").Value
                        End If

                        ' The Select Case runs on the cell's object value; VB compares it
                        ' numerically with the Case values.
                        Select Case DataGridView1.Rows(x).Cells("customer_id").Value
                            Case 27, 86, 87
                                Dim StrLinkShipping As String
                                intGuiaMultiple = ModelWarehouse._isMultiguia(sale_order_id, 1)

                                ' With more than one label, the merged label is written to
                                ' C:\MerchantExport\guias as "<order id>.pdf", overwriting any
                                ' earlier file. A failed merge ends the whole action with a
                                ' message, so later orders are skipped and the folder is not
                                ' opened.
                                If intGuiaMultiple > 1 Then
                                    StrLinkShipping = ModelWarehouse._mergeTrackingLabelBase4(sale_order_id, intGuiaMultiple, 1, carrier_name)
                                    If StrLinkShipping = "0" Then
                                        MsgBox("No se pudo unir la multiguia, revise que todas las guias esten correctas, el proceso termina aqui", MsgBoxStyle.Information, "Error")
                                        Return
                                    End If
                                    Dim lb As Byte() = Convert.FromBase64String(StrLinkShipping)
                                    Dim filePath As String = "C:\MerchantExport\guias"
                                    Dim fileName As String = sale_order_id & ".pdf"
                                    ' The folder is created if it is missing, so the FileStream
                                    ' below can create the file.
                                    If (Not IO.Directory.Exists(filePath)) Then
                                        IO.Directory.CreateDirectory(filePath)
                                    End If
                                    Dim fs As New FileStream(filePath & "\" & fileName, FileMode.Create)

                                    fs.Write(lb, 0, lb.Length)
                                    fs.Close()
                                Else
                                    ' For a single label, _download_MLLabel gets the shipping id,
                                    ' recipient and customer. When it returns False, the stored
                                    ' label is read and passed through _base64converter instead;
                                    ' this handler writes no file on that path.
                                    If ModelWarehouse._download_MLLabel(sale_order_id, so_detail_id, DataGridView1.Rows(x).Cells("shipping_id_number").Value, shipping_recipient, DataGridView1.Rows(x).Cells("customer_id").Value) Then
                                    Else
                                        StrLinkShipping = ModelWarehouse._getTrackingNumberBase64(sale_order_id, 1, False)
                                        StrLinkShipping = ModelWarehouse._base64converter(StrLinkShipping, sale_order_id, product_id, seller_sku_mlc, quantity, carrier_name, DataGridView1.Rows(x).Cells("customer_id").Value, reference_order_number)
                                    End If
                                End If

                            ' For customer 23, _download_LNLabel gets the recipient, shipping id
                            ' and reference number; its Boolean result leads to no further step
                            ' here.
                            Case 23
                                If ModelWarehouse._download_LNLabel(sale_order_id, so_detail_id, shipping_recipient, shipping_id_number, reference_order_number) Then
                                End If

                            ' Customer 81 calls _downloadB64_WMLabel_BETA, and customers 80, 103
                            ' and 132 call _downloadB64_CSLabel, with the row's sku and quantity.
                            Case 81
                                Dim StrLinkShipping As String = ModelWarehouse._downloadB64_WMLabel_BETA(sale_order_id, reference_order_number, product_id, DataGridView1.Rows(x).Cells("seller_sku").Value, quantity)

                            Case 80, 103, 132
                                Dim StrLinkShipping As String = ModelWarehouse._downloadB64_CSLabel(sale_order_id, reference_order_number, product_id, seller_sku_mlc, quantity, carrier_name, DataGridView1.Rows(x).Cells("customer_id").Value)

                            ' Other customers get a merged label (for more than one label) or the
                            ' stored one. A missing label shows a message and the loop continues
                            ' with the next order.
                            Case Else
                                Dim StrLinkShipping As String
                                intGuiaMultiple = ModelWarehouse._isMultiguia(sale_order_id, 1)
                                If intGuiaMultiple > 1 Then
                                    StrLinkShipping = ModelWarehouse._mergeTrackingLabelBase4(sale_order_id, intGuiaMultiple, 1, carrier_name)
                                    If StrLinkShipping = "0" Then
                                        MsgBox("No se pudo unir la multiguia, revise que todas las guias esten correctas, el proceso termina aqui", MsgBoxStyle.Information, "Error")
                                        Return
                                    End If
                                Else
                                    StrLinkShipping = ModelWarehouse._getTrackingNumberBase64(sale_order_id, 1, False)

                                End If
                                If StrLinkShipping = "0" Or IsNothing(StrLinkShipping) Then

                                    MsgBox("El pedido: " & sale_order_id & " no tiene guia  o ya fue archivada, favor de crear una antes de asignarlo." & vbNewLine & "El proceso continuará con el resto de los pedidos seleccionados", MsgBoxStyle.Information, "Aviso")
                                Else
                                    ' The base64 text is decoded to bytes and written as "<order
                                    ' id>.pdf". FileMode.Create overwrites a file of the same
                                    ' name.
                                    Dim lb As Byte() = Convert.FromBase64String(StrLinkShipping)
                                    Dim filePath As String = "C:\MerchantExport\guias"
                                    Dim fileName As String = sale_order_id & ".pdf"
                                    If (Not IO.Directory.Exists(filePath)) Then
                                        IO.Directory.CreateDirectory(filePath)
                                    End If
                                    Dim fs As New FileStream(filePath & "\" & fileName, FileMode.Create)

                                    fs.Write(lb, 0, lb.Length)
                                    fs.Close()
                                End If

                        End Select
                        ' The 5000 ms pause runs after every checked order, so 10 orders add at
                        ' least 50 seconds.
                        System.Threading.Thread.Sleep(5000)
                    End If
                Next
                MsgBox("El proceso termino con exito", MsgBoxStyle.Information, "Aviso")
                ' Process.Start on a folder path opens that folder in the Windows shell.
                System.Diagnostics.Process.Start("C:\MerchantExport\guias")

            ' The separator entry in the action list is not an action; picking it shows a message
            ' and ends the handler.
            Case "-------"
                MsgBox("Seleccione una accion valida", MsgBoxStyle.Information, "Aviso")
                Return

            ' EstatusPaqueteria asks TemplatePaqueteras._Paqueteras about each checked order,
            ' using the carrier and tracking number ("0" when DBNull) and the order id, and shows
            ' one message box per order.
            Case "EstatusPaqueteria"

                Dim NOSale As String
                Dim guia As String
                Dim TrlinkShip As String
                Dim cliente As Integer
                Dim paqueteras As New TemplatePaqueteras

                For x As Integer = 0 To DataGridView1.Rows.Count - 1 Step 1

                    If CBool(DataGridView1.Rows(x).Cells("chk").Value) Then
                        sale_order_id = CInt(DataGridView1.Rows(x).Cells("sale_order_id").Value)
                        NOSale = CStr(DataGridView1.Rows(x).Cells("reference_order_number").Value)
                        cliente = CInt(DataGridView1.Rows(x).Cells("customer_id").Value)

                        If (IsDBNull(DataGridView1.Rows(x).Cells("tracking_number").Value)) Then
                            guia = "0"
                        Else
                            guia = (DataGridView1.Rows(x).Cells("tracking_number").Value)
                        End If
                        If (IsDBNull(DataGridView1.Rows(x).Cells("carrier_name").Value)) Then
                            carrier_name = "0"
                        Else
                            carrier_name = (DataGridView1.Rows(x).Cells("carrier_name").Value)
                        End If

                        TrlinkShip = paqueteras._Paqueteras(carrier_name, guia, sale_order_id)

                        ' In VB a String compared with Nothing counts as equal when it is Nothing
                        ' or empty, so both cases show "Sin informacion de la paquetera".
                        If TrlinkShip <> Nothing Then

                            MsgBox("El proceso termino con exito", MsgBoxStyle.Information, "Aviso")

                        Else
                            MsgBox("Sin informacion de la paquetera", MsgBoxStyle.Information, "Aviso")
                        End If

                    End If

                Next
                _SearchWarehouseDeliveryOrderList()
            ' Cancelar sets checked orders to status 5 and saves the chosen reason in
            ' canceled_comments. Depending on the warehouse type and status, it can also return
            ' stock to the order's location and update the marketplace listing.
            Case "Cancelar"

                ' The permission check uses the user id shown in MDIParent1's label. Without
                ' permission, the action stops before the reason dialog opens.
                If (ModelUser._CanCancel(MDIParent1.UserID_lbl.Text) = False) Then

                    MsgBox("No tiene persmisos para cancelar pedidos desde este modulo", MsgBoxStyle.Critical, "Error")
                    Exit Sub
                End If

                Dim cmd As New MySqlCommand

                ' EsCancelacion is set before ShowDialog. The dialog is modal, so the code waits
                ' here until the user closes it and Cancel_Reason is filled.
                My.Forms.WarehouseCancelationList.EsCancelacion = True
                My.Forms.WarehouseCancelationList.ShowDialog()

                If My.Forms.WarehouseCancelationList.Cancel_Reason.Length <= 0 Then 'Revisar que verdaderamente se haya seleccionado una razon de cancelacion
                    MsgBox("No se selecciono ningun valor", MsgBoxStyle.Critical, "Error")
                    Exit Sub
                End If

                cancel_reason = My.Forms.WarehouseCancelationList.Cancel_Reason
                ' The parameter is added once and reused by every UPDATE below; only CommandText
                ' changes from row to row.
                cmd.Parameters.AddWithValue("@canceled_comments", cancel_reason)

                Dim location_id As Integer
                Dim type As Integer
                Dim customer As String
                Dim isKit As Integer
                Dim reference As String

                For x As Integer = 0 To DataGridView1.Rows.Count - 1 Step 1

                    If CBool(DataGridView1.Rows(x).Cells("chk").Value) Then
                        product_id = CInt(DataGridView1.Rows(x).Cells("product_id").Value)
                        quantity = CInt(DataGridView1.Rows(x).Cells("quantity").Value)
                        sale_order_id = CInt(DataGridView1.Rows(x).Cells("sale_order_id").Value)
                        so_detail_id = CInt(DataGridView1.Rows(x).Cells("sale_order_detail_id").Value)
                        customer = CStr(DataGridView1.Rows(x).Cells("customer_id").Value)
                        reference = CStr(DataGridView1.Rows(x).Cells("reference_order_number").Value)
                        isKit = CInt(DataGridView1.Rows(x).Cells("is_kit").Value)
                        ' A DBNull warehouse_type_id becomes 0, which takes the plain cancel in
                        ' the final Else with no stock change.
                        If (IsDBNull(DataGridView1.Rows(x).Cells("warehouse_type_id").Value)) Then
                            type = 0
                        Else
                            type = CInt(DataGridView1.Rows(x).Cells("warehouse_type_id").Value)
                        End If

                        ' Kits take their location from location_id_kit and other items from
                        ' location_id; DBNull becomes 0 in both cases.
                        If isKit = 1 Then

                            If (IsDBNull(DataGridView1.Rows(x).Cells("location_id_kit").Value)) Then
                                location_id = 0
                            Else
                                location_id = CInt(DataGridView1.Rows(x).Cells("location_id_kit").Value)
                            End If

                        Else

                            If (IsDBNull(DataGridView1.Rows(x).Cells("location_id").Value)) Then
                                location_id = 0
                            Else
                                location_id = CInt(DataGridView1.Rows(x).Cells("location_id").Value)
                            End If

                        End If

                        Dim aux As Boolean = False
                        Dim aux2 As Boolean = False
                        ' When both checks return True, the order is only set to status 5 with the
                        ' comment. There is no stock change and no marketplace update.
                        aux2 = ModelWarehouse._CheckSaleStatusTrack(sale_order_id)
                        aux = ModelWarehouse._loadSaleStatusTrack(sale_order_id)

                        If aux = True And aux2 = True Then
                            ModelSales._updSaleOrderStatus(sale_order_id, so_detail_id, 5)
                            cmd.CommandText = "UPDATE sale_order_header SET canceled_comments = @canceled_comments WHERE sale_order_id = " & sale_order_id
                            ModelMain._InsertUpdateData(cmd)
                        Else

                            ' Warehouse types 1 and 2 may move stock. Orders at status 1 or 5 are
                            ' cancelled without any stock move. Others are cancelled only if they
                            ' have a location and the user confirms. With location 0, the order is
                            ' left as it is, with no message.
                            If type = 1 Or type = 2 Then
                                If (DataGridView1.Rows(x).Cells("sale_order_status_id").Value = 1 Or DataGridView1.Rows(x).Cells("sale_order_status_id").Value = 5) Then
                                    ModelSales._updSaleOrderStatus(sale_order_id, so_detail_id, 5)
                                    cmd.CommandText = "UPDATE sale_order_header SET canceled_comments = @canceled_comments WHERE sale_order_id = " & sale_order_id
                                    ModelMain._InsertUpdateData(cmd)
                                Else

                                    If location_id <> 0 Then
                                        If RadMessageBox.Show("Al cancelar este pedido: " & sale_order_id & ", el stock regresara a la ubcacion seleccionada y se afectara el inventario. ¿Desea continuar?", "Atención", MessageBoxButtons.YesNo, RadMessageIcon.Question) = DialogResult.Yes Then

                                            ' neqq is the negative of the ordered quantity: 2
                                            ' gives -2. A kit component with P_quantity 3 then
                                            ' moves -6. Each call passes 3, 18 and "Pedido
                                            ' Cancelado" along with the order and location.
                                            Dim neqq As Integer = quantity * (-1)

                                            If isKit = 1 Then
                                                Dim dsKit As DataSet = ModelWarehouse._getKitItems(product_id)
                                                For item = 0 To dsKit.Tables(0).Rows.Count - 1
                                                    ModelStock._ProductStockUpdate(dsKit.Tables(0).Rows(item)("P_kit_product_id"), dsKit.Tables(0).Rows(item)("P_quantity") * neqq, 3, sale_order_id, "Pedido Cancelado", location_id, 18)
                                                Next
                                            Else
                                                ModelStock._ProductStockUpdate(product_id, neqq, 3, sale_order_id, "Pedido Cancelado", location_id, 18)
                                            End If

                                            ModelSales._updSaleOrderStatus(sale_order_id, so_detail_id, 5)
                                            cmd.CommandText = "UPDATE sale_order_header SET canceled_comments = @canceled_comments WHERE sale_order_id = " & sale_order_id
                                            ModelMain._InsertUpdateData(cmd)
                                        Else
                                            MsgBox("Este pedido:" & sale_order_id & " no fue cancelado porque se cancelo la accion", MsgBoxStyle.Information, "Aviso")
                                        End If
                                    End If

                                End If

                            Else
                                ' Other warehouse types are cancelled at once, without touching
                                ' stock.
                                ModelSales._updSaleOrderStatus(sale_order_id, so_detail_id, 5)
                                cmd.CommandText = "UPDATE sale_order_header SET canceled_comments = @canceled_comments WHERE sale_order_id = " & sale_order_id
                                ModelMain._InsertUpdateData(cmd)

                            End If

                            ' customer holds text, and comparing it with a number converts it, so
                            ' "27" matches 27. AndAlso means _loadSaleStatusTrack is called again
                            ' only for these three customers.
                            If (customer = 27 Or customer = 87 Or customer = 86) AndAlso ModelWarehouse._loadSaleStatusTrack(sale_order_id) Then

                                Dim cmdMeli As New MySqlCommand
                                ' The order's listing rows are read by reference number. The item
                                ' id from the first row then selects the current stock from
                                ' mu_v_meliitemsmerchantstock.
                                cmdMeli.CommandText = "SELECT * FROM m_meliorderitem WHERE meli_oid = @meli_oid;"
                                cmdMeli.Parameters.AddWithValue("@meli_oid", reference)
                                Dim ds As DataTable = ModelMain._GetDataTable(cmdMeli)
                                cmdMeli.CommandText = "SELECT a.new_qty FROM mu_v_meliitemsmerchantstock AS a WHERE a_id = @item_id"
                                ' When no table comes back, DBNull is sent as the item id.
                                cmdMeli.Parameters.AddWithValue("@item_id", If(ds Is Nothing, DBNull.Value, ds.Rows(0)("item_id")))
                                Dim actualStock As String = ModelMain._execScalar(cmdMeli)
                                ' The buyer feedback call receives the reference and cancellation
                                ' reason, followed by a 250 ms pause before the stock update.
                                ModelMeli._Meli_feedback(reference, cancel_reason)
                                System.Threading.Thread.Sleep(250)
                                Dim num As Integer = If(ds Is Nothing, 0, ds.Rows.Count)

                                ' A reason of "Falta de Stock" sends 0 as the listing's stock
                                ' instead of the value read above.
                                If cancel_reason = "Falta de Stock" Then
                                    actualStock = 0
                                End If
                                If num > 0 Then
                                    Dim changeSTock As String = ModelMeli._Meli_ItemStockChange(ds.Rows(0)("item_id"), actualStock, product_id, ds.Rows(0)("variation_id"))
                                    ' When the stock change reply contains "429", the same call is
                                    ' repeated once after 250 ms; its second reply is not checked.
                                    If changeSTock.IndexOf("429", StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                                        System.Threading.Thread.Sleep(250)
                                        ModelMeli._Meli_ItemStockChange(ds.Rows(0)("item_id"), actualStock, product_id, ds.Rows(0)("variation_id"))
                                    End If
                                End If

                            End If

                        End If

                    End If

                Next
                MsgBox("El proceso termino con exito", MsgBoxStyle.Information, "Aviso")
                _SearchWarehouseDeliveryOrderList()

                'Agregacion de opcion para marcar como entregada los pedidos.

            Case "Entregado"

                ' Entregado sets each checked order to status 12 with no log rows and no stock
                ' change, then reloads the grid.
                For i As Integer = 0 To DataGridView1.Rows.Count - 1 Step 1

                    If CBool(DataGridView1.Rows(i).Cells("chk").Value) Then
                        sale_order_id = CInt(DataGridView1.Rows(i).Cells("sale_order_id").Value)
                        so_detail_id = CInt(DataGridView1.Rows(i).Cells("sale_order_detail_id").Value)

                        ModelSales._updSaleOrderStatus(sale_order_id, so_detail_id, 12)

                    End If

                Next
                MsgBox("El proceso termino con exito", MsgBoxStyle.Information, "Aviso")
                _SearchWarehouseDeliveryOrderList()

            Case "Embarcado"

                ' Embarcado sets each checked order to status 11, the status the print pre-check
                ' refuses, then reloads the grid.
                For i As Integer = 0 To DataGridView1.Rows.Count - 1 Step 1

                    If CBool(DataGridView1.Rows(i).Cells("chk").Value) Then
                        sale_order_id = CInt(DataGridView1.Rows(i).Cells("sale_order_id").Value)
                        so_detail_id = CInt(DataGridView1.Rows(i).Cells("sale_order_detail_id").Value)
                        ModelSales._updSaleOrderStatus(sale_order_id, so_detail_id, 11)

                    End If

                Next
                MsgBox("El proceso termino con exito", MsgBoxStyle.Information, "Aviso")
                _SearchWarehouseDeliveryOrderList()

            ' Agregar Alerta registers alerts, through RegistrarAlerta on the older form, for the
            ' tracking numbers of each checked order.
            Case "Agregar Alerta"
                Dim confirm As Integer = RadMessageBox.Show("¿Deseá agregar una alerta para los siguientes pedidos?", "Aviso", MessageBoxButtons.YesNo, RadMessageIcon.Question)
                ' vbNo and DialogResult.No share the value 7, so comparing the Integer result with
                ' vbNo detects the No button.
                If confirm = vbNo Then Exit Sub

                Dim counter As Integer = 0
                Dim counterOK2 As Integer = 0
                Dim trackingNumber As String = ""
                Dim cmd As New MySqlCommand

                My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Clear()

                warehouse_id = CInt(Me.WarehouseIdCB.SelectedValue.ToString)
                ' Checked rows are counted first, so the progress bar knows its maximum before the
                ' main loop starts.
                For Each row As DataGridViewRow In DataGridView1.Rows
                    If CBool(row.Cells("chk").Value) Then
                        counter += 1
                    End If
                Next
                pgbImpresionGuias.Maximum = counter
                For w As Integer = 0 To DataGridView1.Rows.Count - 1 Step 1
                    If CBool(DataGridView1.Rows(w).Cells("chk").Value) Then

                        pgbImpresionGuias.Visible = True
                        counterOK2 += 1
                        pgbImpresionGuias.ShowProgressIndicators = True
                        pgbImpresionGuias.ShowProgressIndicators = True
                        pgbImpresionGuias.SeparatorColor1 = Color.FromArgb(239, 239, 239)
                        pgbImpresionGuias.SeparatorWidth = 0
                        pgbImpresionGuias.StepWidth = 1
                        pgbImpresionGuias.Step = 1
                        pgbImpresionGuias.Value1 = counterOK2
                        pgbImpresionGuias.TextAlignment = System.Drawing.ContentAlignment.BottomCenter
                        pgbImpresionGuias.Text = "Pedidos Procesados : " & counterOK2.ToString & " de " & counter.ToString
                        pgbImpresionGuias.Refresh()
                        pgbImpresionGuias.Show()
                        sale_order_id = CInt(DataGridView1.Rows(w).Cells("sale_order_id").Value)
                        trackingNumber = Convert.ToString(DataGridView1.Rows(w).Cells("tracking_number").Value)
                        carrier_name = Convert.ToString(DataGridView1.Rows(w).Cells("carrier_name").Value)

                        ' Orders with one or more registered labels read their tracking numbers
                        ' from the database, and Continue For skips the single-label handling
                        ' below for them. A count below 1 uses the grid's tracking number.
                        Dim intGuiaMultiple As Integer = ModelWarehouse._isMultiguia(sale_order_id, 1)
                        If intGuiaMultiple < 1 Then

                        Else
                            ' For PAQUETEXPRESS (exact, uppercase), only tracking numbers in
                            ' shipping_label_info that contain "MEX" get an alert.
                            If carrier_name = "PAQUETEXPRESS" Then
                                cmd.CommandText = "select tracking_number from shipping_label_info WHERE sale_order_id=" & sale_order_id & ";"
                                Dim ds As DataSet = ModelMain._GetDataSet(cmd, "ds_guias")
                                For x As Integer = 0 To ds.Tables(0).Rows.Count - 1
                                    trackingNumber = ds.Tables(0).Rows(x)("tracking_number")
                                    If trackingNumber.Contains("MEX") Then
                                        RegistrarAlerta(sale_order_id, trackingNumber)
                                    End If
                                Next
                            Else
                                ' Other carriers register every tracking number stored with
                                ' label_type 1, newest first.
                                cmd.CommandText = "SELECT tracking_number FROM sale_order_tracking_number WHERE sale_order_id = " & sale_order_id & " AND tracking_number is not null AND label_type = 1 ORDER BY date_created desc;"
                                Dim ds As DataSet = ModelMain._GetDataSet(cmd, "ds_multis")
                                For x As Integer = 0 To ds.Tables(0).Rows.Count - 1
                                    trackingNumber = ds.Tables(0).Rows(x)("tracking_number")
                                    RegistrarAlerta(sale_order_id, trackingNumber)
                                Next
                            End If

                            Continue For
                        End If

                        If (carrier_name = "PAQUETEXPRESS") Then
                            cmd.CommandText = "select tracking_number from shipping_label_info WHERE sale_order_id=" & sale_order_id & ";"
                            Dim ds As DataSet = ModelMain._GetDataSet(cmd, "ds_guias")
                            For x As Integer = 0 To ds.Tables(0).Rows.Count - 1
                                trackingNumber = ds.Tables(0).Rows(x)("tracking_number")
                                If trackingNumber.Contains("MEX") Then
                                    RegistrarAlerta(sale_order_id, trackingNumber)
                                End If
                            Next
                        Else
                            ' Tracking numbers containing "MEL" lose that text, and then "FMXDF01"
                            ' or "FMXDF02", before the alert is registered. For example,
                            ' "MEL12345" becomes "12345".
                            If InStr(1, trackingNumber, "MEL") > 0 Then
                                trackingNumber = trackingNumber.Replace("MEL", "")
                                If InStr(1, trackingNumber, "FMXDF01") > 0 Then
                                    trackingNumber = trackingNumber.Replace("FMXDF01", "")
                                ElseIf InStr(1, trackingNumber, "FMXDF02") > 0 Then
                                    trackingNumber = trackingNumber.Replace("FMXDF02", "")
                                End If

                                RegistrarAlerta(sale_order_id, trackingNumber)
                            Else
                                RegistrarAlerta(sale_order_id, trackingNumber)
                            End If

                        End If

                    End If

                Next

                ' The completion message and grid reload follow. The progress bar is left visible
                ' after this action.
                MsgBox("El proceso termino con exito", MsgBoxStyle.Information, "Aviso")
                _SearchWarehouseDeliveryOrderList()

        End Select

    End Sub
End Class
