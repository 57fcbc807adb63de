' Runs the sale-order detail form's actions on kit components and cart lines, and loads the form's
' tabs. Each action handler reads an action name from a combo box and asks for confirmation. It
' then walks the kit or cart grid and, for every checked row, moves stock through ModelStock,
' changes the line's status through ModelSales or creates purchase orders through ModelPurchase.
' Ids and quantities come either from text fields the caller fills before the form opens or from
' each grid row's cells. Load fills the kit and cart grids and the comment-type list; the other
' tabs load their data only when MainTab switches to them.
Imports Telerik.WinControls

Partial Public Class SaleOrderDetailForm
    Inherits Telerik.WinControls.UI.RadForm

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles BtnAsignarKit.Click
        ' The selected item's text picks the branch. If nothing is selected, SelectedItem is
        ' Nothing and reading Text throws before any branch runs. A text that matches none of the
        ' branches leaves the handler without doing anything.
        Dim setActionListItem = ActionSaleDetailCB.SelectedItem.Text

        If setActionListItem = "AsignarOBSOLETE" Then

            ' RadMessageBox.Show returns a DialogResult, which is stored here as its integer
            ' value; only an explicit No answer stops the action.
            Dim result As Integer = RadMessageBox.Show("Esta a punto de ASIGNAR los items de este Kit, ¿Desea continuar?", "Aviso", MessageBoxButtons.YesNo)
            If result = DialogResult.No Then Exit Sub

            AsignarWarehouseList.ShowDialog()
            ' AsignarWarehouseList is shown modally and reports the chosen warehouse through
            ' asignar_warehouse_id; a value of 0 is treated as no choice and stops the action.
            If asignar_warehouse_id = 0 Then
                MsgBox("No se selecciono ningun almacen", MsgBoxStyle.Critical, "Error")
                Exit Sub
            End If

            Dim SaleOrderId As Integer = SaleOrderIdTxt.Text
            Dim SaleDetailId As Integer = SaleOrderDetailIdLBL.Text
            Dim Customer_id As Integer = CustomerIdLBL.Text

            Dim ProductIdStr As Integer = ProductIdTXT.Text

            Dim QuantityInt As Integer = QuantityTxt.Text
            Dim kit_total_cnt As Integer
            kit_total_cnt = DataGridViewKit.Rows.Count
            Dim kit_selected_cnt As Integer
            kit_selected_cnt = 0
            For Row As Integer = 0 To DataGridViewKit.Rows.Count - 1
                If CBool(DataGridViewKit.Rows(Row).Cells.Item("chk_kit").Value) Then
                    kit_selected_cnt = kit_selected_cnt + 1
                End If
            Next

            If kit_selected_cnt <> kit_total_cnt Then
                MsgBox("Para asignar este kit debe seleccionar todos los componentes")
                Exit Sub
            End If

            MsgBox("El proceso termino correctamente")

        ElseIf setActionListItem = "OnHold" Then

            ' A No answer returns before any stock is moved or any status is changed.
            Dim result As Integer = RadMessageBox.Show("Esta a punto de poner en HOLD los items de este Kit, el pedido será puesto en HOLD tambien ¿Desea continuar?", "Aviso", MessageBoxButtons.YesNo)
            If result = DialogResult.No Then Exit Sub

            ' These implicit conversions from text to Integer throw if a field is empty or not
            ' numeric, so the caller must fill these fields with numbers before the action is
            ' used.
            Dim SaleOrderId As Integer = SaleOrderIdTxt.Text
            Dim SaleDetailId As Integer = SaleOrderDetailIdLBL.Text
            Dim Customer_id As Integer = CustomerIdLBL.Text

            Dim ProductIdStr As Integer = ProductIdTXT.Text

            Dim QuantityInt As Integer = QuantityTxt.Text
            ' stockmvttype is passed to ModelStock._ProductStockUpdate as the movement reason id;
            ' the kit UnHold branch passes 31 in the same position.
            Dim stockmvttype As Integer = 1
            Dim employeIdInt As Integer = 31 'Id 31 equivale al GATEWAY de API

            ' Every checked row moves its own component: the product and the quantity (per-kit
            ' quantity times QuantityTxt) that _loadKitItems put in that row.
            For Row As Integer = 0 To DataGridViewKit.Rows.Count - 1
                ' CBool of a checkbox cell that was never set (Nothing) gives False, so untouched
                ' rows are skipped rather than causing an error.
                If CBool(DataGridViewKit.Rows(Row).Cells.Item("chk_kit").Value) Then
                    ProductIdStr = DataGridViewKit.Rows(Row).Cells.Item("kit_product_id").Value
                    QuantityInt = DataGridViewKit.Rows(Row).Cells.Item("kit_quantity").Value
                    ' The note passed is the text Kit OnHold: followed by the order id; for order
                    ' 1234 it reads Kit OnHold:1234.
                    ModelStock._ProductStockUpdate(ProductIdStr, QuantityInt, 6, SaleOrderId, "Kit OnHold:" & SaleOrderId, stockmvttype, employeIdInt)
                End If
            Next

            ' The status update runs once, after the loop and outside the If, so the detail line
            ' gets status 3 even when no component row is checked and no stock moved; no
            ' completion message follows.
            ModelSales._updSaleOrderStatus(SaleOrderId, SaleDetailId, 3) ' 3 = ON HOLD

        ElseIf setActionListItem = "UnHold" Then

            Dim result As Integer = RadMessageBox.Show("Esta a punto de poner en HOLD los items de este Kit, el pedido será puesto en HOLD tambien ¿Desea continuar?", "Aviso", MessageBoxButtons.YesNo)
            If result = DialogResult.No Then Exit Sub

            Dim SaleOrderId As Integer = SaleOrderIdTxt.Text
            Dim SaleDetailId As Integer = SaleOrderDetailIdLBL.Text
            Dim Customer_id As Integer = CustomerIdLBL.Text

            Dim ProductIdStr As Integer = ProductIdTXT.Text

            Dim QuantityInt As Integer = QuantityTxt.Text
            Dim stockmvttype As Integer = 31 'Esta es la stock_mvt_reason_id para producto de regreso de HOLD a STOCK
            Dim employeIdInt As Integer = 1


            For Row As Integer = 0 To DataGridViewKit.Rows.Count - 1
                If CBool(DataGridViewKit.Rows(Row).Cells.Item("chk_kit").Value) Then
                    ProductIdStr = DataGridViewKit.Rows(Row).Cells.Item("kit_product_id").Value
                    QuantityInt = DataGridViewKit.Rows(Row).Cells.Item("kit_quantity").Value
                    ' This call has the same shape and note text as in the kit OnHold branch; only
                    ' the reason id in stockmvttype and the employee id differ.
                    ModelStock._ProductStockUpdate(ProductIdStr, QuantityInt, 6, SaleOrderId, "Kit OnHold:" & SaleOrderId, stockmvttype, employeIdInt)
                End If
            Next

            ' As in OnHold, the status is set to 1 once after the loop, whether or not any row was
            ' checked, and no completion message is shown.
            ModelSales._updSaleOrderStatus(SaleOrderId, SaleDetailId, 1) ' 1 = AVAILABLE STOCK
        ElseIf setActionListItem = "CrearOC" Then

            ' Unlike the other kit actions, CrearOC asks for no confirmation and starts creating
            ' orders at once.
            Dim SaleOrderId As Integer = SaleOrderIdTxt.Text
            Dim SaleDetailId As Integer = SaleOrderDetailIdLBL.Text
            Dim Customer_id As Integer = CustomerIdLBL.Text

            Dim ReferenceOrderStr As String = ReferenceOrderTxt.Text

            Dim ProductIdStr As Integer = ProductIdTXT.Text

            Dim QuantityInt As Integer = QuantityTxt.Text

            Dim supplierIdInt As Integer = SupplierIdTxt.Text
            Dim purchaseId As Integer
            ' The two costs are kept as Object holding the raw field text and are passed as-is to
            ' both the header call and the row call.
            Dim costTaxIncl As Object = CostTaxIncTxt.Text
            Dim costTaxExc As Object = CostTaxExcTxt.Text
            Dim date_delivery_prev As String

            Dim newDate = Date.Now.AddDays(1)

            ' The delivery date is set to one day after now, with a 24-hour time part.
            date_delivery_prev = String.Format("{0:yyyy-MM-dd HH:mm:ss}", newDate)

            ' For every checked component row, two purchase orders are created from the form's own
            ' ProductIdTXT and QuantityTxt values; with three checked rows that makes six headers.
            For Row As Integer = 0 To DataGridViewKit.Rows.Count - 1
                If CBool(DataGridViewKit.Rows(Row).Cells.Item("chk_kit").Value) Then

                    ' Se crea la OC para el producto propio del kit
                    purchaseId = ModelPurchase._addPurchaseOderHeader(1, 0, 0, 55, "", "", 10, "", "", "")
                    ' An Integer used in an If is true when it is nonzero, so a header id of 0
                    ' counts as failure. In that case no row is added and the sale line is not
                    ' linked, but the loop goes on and the second order is still attempted.
                    If purchaseId Then
                        ModelPurchase._addPurchaseOrderRow(QuantityInt, 0, 0, 10, purchaseId, ProductIdStr, 0, ReferenceOrderStr, "", 31, 1)
                        ModelPurchase._updSaleRowtoPurchase(purchaseId, SaleDetailId, False)
                    Else
                        MsgBox("Ocurrio un error al crear orden de compra")
                    End If
                    ' Se crea la OC para el proveedor

                    purchaseId = ModelPurchase._addPurchaseOderHeader(1, costTaxIncl, costTaxExc, supplierIdInt, "", "", 3, "", date_delivery_prev, "")
                    ' Same check for the second order. Unlike the first, this order carries the
                    ' form's costs, the SupplierIdTxt supplier and the next-day delivery date.
                    If purchaseId Then
                        ModelPurchase._addPurchaseOrderRow(QuantityInt, costTaxIncl, costTaxExc, 3, purchaseId, ProductIdStr, 0, ReferenceOrderStr, "", 0, 1)
                        ModelPurchase._updSaleRowtoPurchase(purchaseId, SaleDetailId, False)
                    Else
                        MsgBox("Ocurrio un error al crear orden de compra")
                    End If

                End If
            Next

        End If
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles BtnAsignarCarrito.Click

        ' As in the kit handler, the text of ActionCartCB picks the branch, and an empty selection
        ' throws here.
        Dim setActionListItem = ActionCartCB.SelectedItem.Text
        If setActionListItem = "AsignarOBSOLETE" Then

            Dim result As Integer = RadMessageBox.Show("Esta a punto de ASIGNAR los items de este Carrito, ¿Desea continuar?", "Aviso", MessageBoxButtons.YesNo)
            If result = DialogResult.No Then Exit Sub


            Dim total_cnt As Integer
            total_cnt = DataGridViewCart.Rows.Count
            Dim selected_cnt As Integer
            selected_cnt = 0
            For Row As Integer = 0 To DataGridViewCart.Rows.Count - 1
                If CBool(DataGridViewCart.Rows(Row).Cells.Item("chk").Value) Then
                    selected_cnt = selected_cnt + 1
                End If
            Next

            If selected_cnt <> total_cnt Then
                MsgBox("Para asignar este kit debe seleccionar todos los componentes")
                Exit Sub
            End If


            Dim SaleOrderId As Integer
            Dim SaleOrderDetailID As Integer
            Dim Customer_id As Integer

            Dim ReferenceOrderStr As String
            Dim TrackingNumberStr As String
            Dim ShippingIdNumberStr As String
            Dim ShippingRecipientStr As String
            Dim SupplierNameStr As String
            Dim SODateAddStr As String
            Dim ProductIdStr As Integer
            Dim SellerSkuStr As String
            Dim ProductNameStr As String
            Dim QuantityInt As Integer
            Dim IsKitInt As Integer
            Dim mysqlDataSetKiItems As DataSet

            AsignarWarehouseList.ShowDialog()
            If asignar_warehouse_id = 0 Then
                MsgBox("No se selecciono ningun almacen", MsgBoxStyle.Critical, "Error")
                Exit Sub
            End If


            For Row As Integer = 0 To DataGridViewCart.Rows.Count - 1
                If CBool(DataGridViewCart.Rows(Row).Cells.Item("chk").Value) Then

                    SaleOrderId = DataGridViewCart.Rows(Row).Cells.Item("sale_order_id").Value
                    SaleOrderDetailID = DataGridViewCart.Rows(Row).Cells.Item("sale_order_detail_id").Value
                    Customer_id = CustomerIdLBL.Text

                    ReferenceOrderStr = DataGridViewCart.Rows(Row).Cells.Item("reference_order_number").Value
                    TrackingNumberStr = DataGridViewCart.Rows(Row).Cells.Item("tracking_number").Value
                    ShippingIdNumberStr = DataGridViewCart.Rows(Row).Cells.Item("shipping_id_number").Value
                    ShippingRecipientStr = DataGridViewCart.Rows(Row).Cells.Item("shipping_recipient").Value
                    SupplierNameStr = DataGridViewCart.Rows(Row).Cells.Item("supplier_name").Value
                    SODateAddStr = DataGridViewCart.Rows(Row).Cells.Item("date_add").Value.ToString
                    ProductIdStr = DataGridViewCart.Rows(Row).Cells.Item("product_id").Value
                    SellerSkuStr = DataGridViewCart.Rows(Row).Cells.Item("seller_sku").Value
                    ProductNameStr = DataGridViewCart.Rows(Row).Cells.Item("product_name").Value
                    QuantityInt = DataGridViewCart.Rows(Row).Cells.Item("quantity").Value
                    IsKitInt = DataGridViewCart.Rows(Row).Cells.Item("is_kit").Value

                    If IsKitInt = 1 Then
                        mysqlDataSetKiItems = ModelWarehouse._getKitItems(ProductIdStr)
                    Else
                        mysqlDataSetKiItems = Nothing
                    End If
                End If
            Next

            MsgBox("El proceso termino correctamente")

        ElseIf setActionListItem = "OnHold" Then


            ' Confirmation comes first; the kit check below runs only after the user answers Yes.
            Dim result As Integer = RadMessageBox.Show("Esta a punto de poner OnHold los items de este Carrito, ¿Desea continuar?", "Aviso", MessageBoxButtons.YesNo)
            If result = DialogResult.No Then Exit Sub

            Dim SaleOrderId As Integer
            Dim SaleOrderDetailID As Integer
            Dim Customer_id As Integer

            Dim ReferenceOrderStr As String
            Dim TrackingNumberStr As String
            Dim ShippingIdNumberStr As String
            Dim ShippingRecipientStr As String
            Dim SupplierNameStr As String
            Dim SODateAddStr As String
            Dim ProductIdStr As Integer
            Dim SellerSkuStr As String
            Dim ProductNameStr As String
            Dim QuantityInt As Integer
            ' These are the same reason id and employee id that the kit OnHold branch passes.
            Dim stockmvttype As Integer = 1
            Dim employeIdInt As Integer = 31


            ' Rows are handled in grid order. Any checked kit row ends the whole handler before
            ' any row is put on hold, and no success message is shown.
            If _checkedCartHasKit() Then
                MsgBox("Este carrito no se puede poner en HOLD, use la pestaña de Kit")
                Exit Sub
            End If
            For Row As Integer = 0 To DataGridViewCart.Rows.Count - 1
                If CBool(DataGridViewCart.Rows(Row).Cells.Item("chk").Value) Then

                    ' Each checked row supplies its own order, detail line, product and quantity,
                    ' so one cart action can touch several sale orders. Assigning a cell that
                    ' holds DBNull to these typed variables throws and stops the loop partway.
                    SaleOrderId = DataGridViewCart.Rows(Row).Cells.Item("sale_order_id").Value
                    SaleOrderDetailID = DataGridViewCart.Rows(Row).Cells.Item("sale_order_detail_id").Value
                    Customer_id = CustomerIdLBL.Text

                    ReferenceOrderStr = DataGridViewCart.Rows(Row).Cells.Item("reference_order_number").Value
                    TrackingNumberStr = DataGridViewCart.Rows(Row).Cells.Item("tracking_number").Value
                    ShippingIdNumberStr = DataGridViewCart.Rows(Row).Cells.Item("shipping_id_number").Value
                    ShippingRecipientStr = DataGridViewCart.Rows(Row).Cells.Item("shipping_recipient").Value
                    SupplierNameStr = DataGridViewCart.Rows(Row).Cells.Item("supplier_name").Value
                    SODateAddStr = DataGridViewCart.Rows(Row).Cells.Item("date_add").Value.ToString
                    ProductIdStr = DataGridViewCart.Rows(Row).Cells.Item("product_id").Value
                    SellerSkuStr = DataGridViewCart.Rows(Row).Cells.Item("seller_sku").Value
                    ProductNameStr = DataGridViewCart.Rows(Row).Cells.Item("product_name").Value
                    QuantityInt = DataGridViewCart.Rows(Row).Cells.Item("quantity").Value
                    ' For each row, stock is moved before the status changes, so if the status
                    ' call throws, that row's stock has already moved.
                    ModelStock._ProductStockUpdate(ProductIdStr, QuantityInt, 6, SaleOrderId, "Kit OnHold:" & SaleOrderId, stockmvttype, employeIdInt)
                    ' Unlike the kit branch, the status is set inside the loop, so only the detail
                    ' lines whose stock was moved become ON HOLD.
                    ModelSales._updSaleOrderStatus(SaleOrderId, SaleOrderDetailID, 3) ' Este es el status de ON HOLD - STOCK RESERVADO
                End If
            Next
            MsgBox("El proceso termino correctamente")



        ElseIf setActionListItem = "UnHold" Then

            Dim result As Integer = RadMessageBox.Show("Esta a punto de poner UnHold los items de este Carrito, ¿Desea continuar?", "Aviso", MessageBoxButtons.YesNo)
            If result = DialogResult.No Then Exit Sub

            Dim SaleOrderId As Integer
            Dim SaleOrderDetailID As Integer
            Dim Customer_id As Integer

            Dim ReferenceOrderStr As String
            Dim TrackingNumberStr As String
            Dim ShippingIdNumberStr As String
            Dim ShippingRecipientStr As String
            Dim SupplierNameStr As String
            Dim SODateAddStr As String
            Dim ProductIdStr As Integer
            Dim SellerSkuStr As String
            Dim ProductNameStr As String
            Dim QuantityInt As Integer

            Dim stockmvttype As Integer = 31 ' Esta es la stock_mvt_reason_id para producto de regreso de HOLD a STOCK
            Dim employeIdInt As Integer = 1

            ' As with OnHold, a checked kit row stops the handler before any row is released.
            If _checkedCartHasKit() Then
                MsgBox("Este carrito no se puede poner en UNHOLD, use la pestaña de Kit")
                Exit Sub
            End If
            ' Rows are released in grid order. Each passes 7 as the third argument to the stock
            ' update, where OnHold passed 6, and each is then set back to status 1.
            For Row As Integer = 0 To DataGridViewCart.Rows.Count - 1
                If CBool(DataGridViewCart.Rows(Row).Cells.Item("chk").Value) Then
                    SaleOrderId = DataGridViewCart.Rows(Row).Cells.Item("sale_order_id").Value
                    SaleOrderDetailID = DataGridViewCart.Rows(Row).Cells.Item("sale_order_detail_id").Value
                    Customer_id = CustomerIdLBL.Text

                    ReferenceOrderStr = DataGridViewCart.Rows(Row).Cells.Item("reference_order_number").Value
                    TrackingNumberStr = DataGridViewCart.Rows(Row).Cells.Item("tracking_number").Value
                    ShippingIdNumberStr = DataGridViewCart.Rows(Row).Cells.Item("shipping_id_number").Value
                    ShippingRecipientStr = DataGridViewCart.Rows(Row).Cells.Item("shipping_recipient").Value
                    SupplierNameStr = DataGridViewCart.Rows(Row).Cells.Item("supplier_name").Value
                    SODateAddStr = DataGridViewCart.Rows(Row).Cells.Item("date_add").Value.ToString
                    ProductIdStr = DataGridViewCart.Rows(Row).Cells.Item("product_id").Value
                    SellerSkuStr = DataGridViewCart.Rows(Row).Cells.Item("seller_sku").Value
                    ProductNameStr = DataGridViewCart.Rows(Row).Cells.Item("product_name").Value
                    QuantityInt = DataGridViewCart.Rows(Row).Cells.Item("quantity").Value
                    ModelStock._ProductStockUpdate(ProductIdStr, QuantityInt, 7, SaleOrderId, "Kit OnHold:" & SaleOrderId, stockmvttype, employeIdInt)
                    ModelSales._updSaleOrderStatus(SaleOrderId, SaleOrderDetailID, 1) ' 1= Stock Disponible
                End If
            Next

            MsgBox("El proceso termino correctamente")

        ElseIf setActionListItem = "CrearOC" Then
            ' Cart purchase orders go straight to each row's own supplier; no second order is
            ' made, unlike in the kit branch.
            Dim result As Integer = RadMessageBox.Show("Esta a punto crear una OC para este pedido. ¿Desea continuar?", "Aviso", MessageBoxButtons.YesNo)
            If result = DialogResult.No Then Exit Sub

            Dim SaleOrderId As Integer
            Dim SaleOrderDetailID As Integer

            Dim ReferenceOrderStr As String
            Dim ProductIdStr As Integer
            Dim SellerSkuStr As String
            Dim QuantityInt As Integer
            Dim SupplierIdInt As Integer
            Dim PurchaseId As Integer
            Dim costTaxIncl
            Dim costTaxExc
            Dim date_delivery_prev As String
            Dim newDate As Date

            ' Every checked row gets its own header and row, even when several rows share a
            ' supplier or a sale order.
            For Row As Integer = 0 To DataGridViewCart.Rows.Count - 1
                If CBool(DataGridViewCart.Rows(Row).Cells.Item("chk").Value) Then
                    SaleOrderId = DataGridViewCart.Rows(Row).Cells.Item("sale_order_id").Value
                    SaleOrderDetailID = DataGridViewCart.Rows(Row).Cells.Item("sale_order_detail_id").Value
                    ProductIdStr = DataGridViewCart.Rows(Row).Cells.Item("product_id").Value
                    QuantityInt = DataGridViewCart.Rows(Row).Cells.Item("quantity").Value
                    ReferenceOrderStr = DataGridViewCart.Rows(Row).Cells.Item("reference_order_number").Value
                    SellerSkuStr = DataGridViewCart.Rows(Row).Cells.Item("seller_sku").Value

                    ' The supplier comes from the cart row's supplier_id cell, while the two costs
                    ' are read from DataGridView1 at the same row index.
                    SupplierIdInt = DataGridViewCart.Rows(Row).Cells.Item("supplier_id").Value
                    costTaxIncl = DataGridView1.Rows(Row).Cells.Item("cost_tax_inc").Value
                    costTaxExc = DataGridView1.Rows(Row).Cells.Item("cost_tax_exc").Value
                    ' The delivery date is recomputed for each row as the current time plus one
                    ' day, in the same text format as the kit branch uses.
                    newDate = Date.Now.AddDays(1)

                    date_delivery_prev = String.Format("{0:yyyy-MM-dd HH:mm:ss}", newDate)
                    PurchaseId = ModelPurchase._addPurchaseOderHeader(1, costTaxIncl, costTaxExc, SupplierIdInt, "", "", 3, "", date_delivery_prev, "")

                    ' A header id of 0 counts as failure: the error message is shown and that row
                    ' is skipped, the loop continues, and the final success message is shown
                    ' regardless.
                    If PurchaseId Then
                        ModelPurchase._addPurchaseOrderRow(QuantityInt, costTaxIncl, costTaxExc, 3, PurchaseId, ProductIdStr, 0, ReferenceOrderStr, "", 0, 1)
                        ModelPurchase._updSaleRowtoPurchase(PurchaseId, SaleOrderDetailID, False)
                    Else
                        MsgBox("Ocurrio un error al crear orden de compra")
                    End If
                End If
            Next
            MsgBox("El proceso termino con exito")

        ElseIf setActionListItem = "Separar" Then

            ' Separar only shows a not-ready message and changes nothing.
            MsgBox("Aun no esta lista esta operacion")

        End If
    End Sub

    ''' <summary>
    ''' True when a checked row of the cart grid is a kit, which the cart's Hold and UnHold refuse.
    ''' </summary>
    Private Function _checkedCartHasKit() As Boolean
        ' Scans the whole grid. It is called after confirmation and before any stock movement, so
        ' a single checked kit row blocks the entire batch.
        For Row As Integer = 0 To DataGridViewCart.Rows.Count - 1
            ' AndAlso reads is_kit only for checked rows, so unchecked rows never have that cell
            ' converted; CInt throws for a checked row whose is_kit cell is empty or not numeric.
            If CBool(DataGridViewCart.Rows(Row).Cells.Item("chk").Value) AndAlso CInt(DataGridViewCart.Rows(Row).Cells.Item("is_kit").Value) = 1 Then
                Return True
            End If
        Next
        ' An empty grid or one with no checked rows gives False, and the caller's loop then moves
        ' nothing.
        Return False
    End Function

    ''' <summary>
    ''' The caller fills the order's fields (SaleOrderIdTxt, ProductIdTXT, ReferenceOrderTxt,
    ''' CustomerIdLBL, ShippingIdNumberTxt, isKitLBL, isCartLBL) before ShowDialog. Kit and cart
    ''' lines load only where the caller kept their tab; shipping, warranty and mediation remove
    ''' their tabs when the order has none. The other tabs load their grids when selected.
    ''' </summary>
    Private Sub SaleOrderDetailForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The flags are compared as text, so only the exact value 1 loads the grid; an empty label
        ' or any other value skips it.
        If isKitLBL.Text = "1" Then
            _loadKitItems(ProductIdTXT.Text)
        End If
        If isCartLBL.Text = "1" Then
            _loadCartItems(ShippingIdNumberTxt.Text)
        End If
        ' These three loads run on every open, with ids read as text from the fields the caller
        ' filled.
        _loadWarrantyInfo(SaleOrderIdTxt.Text)
        _loadShippingInfo(SaleOrderIdTxt.Text, ProductIdTXT.Text)
        _loadMediationinfo(ReferenceOrderTxt.Text)

        ' The comment-type list is bound with comment_type shown and comment_type_id as its value,
        ' so CommentTypeCB.SelectedValue gives the id; ORDER BY keeps the list in id order.
        Dim cmd As New MySqlConnector.MySqlCommand
        cmd.CommandText = "SELECT comment_type_id, comment_type FROM comment_type ORDER BY comment_type_id"
        With CommentTypeCB
            .DataSource = ModelMain._GetDataTable(cmd)
            .DisplayMember = "comment_type"
            .ValueMember = "comment_type_id"
        End With
    End Sub

    Private Sub MainTab_SelectedIndexChanged(sender As Object, e As EventArgs) Handles MainTab.SelectedIndexChanged
        ' The switch is on the selected tab's Name, and the tab's data is reloaded each time that
        ' tab is selected. Tabs not listed, including those loaded in Load, trigger nothing here.
        Select Case MainTab.SelectedTab.Name
            Case "TabPage6"
                _loadForwardLabels()
            Case "TabPage5"
                _loadReturnLabels()
            Case "TabPage7"
                ' Only the invoice tab takes an argument: the customer id as text from
                ' CustomerIdLBL.
                _loadInvoice(CustomerIdLBL.Text)
            Case "TabReturns"
                _loadReturnsInfo()
            Case "TabPage9"
                _loadComments()
            Case "TabMovements"
                _loadMovements()
        End Select
    End Sub

    ''' <summary>
    ''' After Dispose the form instance cannot be shown again, so callers must create a new form
    ''' each time they open it.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles BtnCloseForm.Click
        Me.Dispose()

    End Sub
    Private Sub SaleOrderDetailForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing through any other route, such as the title-bar close button, disposes the form
        ' too, so the same rule holds there.
        Me.Dispose()
    End Sub


End Class
