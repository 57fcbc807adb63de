' A WinForms list screen for sale-order lines: it searches open lines with stock figures and lets
' the user build a purchase order, apply bulk status actions or export the checked rows. The Load
' handler fills three filter combos, each headed by a 0 row meaning "none/all".
' _SearchPurchaseDeliveryOrderList reads those combos into a MySQL query and rebuilds the grid.
' The purchase-order, bulk-action and export handlers all walk that grid and act only on rows
' whose "chk" cell is ticked. So a search has to run before they have anything to work on.
Imports MySqlConnector

Public Class PurchaseSaleOrderList
    ''' <summary>
    ''' Set from the dropshipping warehouse chosen in Button1_Click and kept on the form after that.
    ''' A value of 0 means no warehouse was chosen, and the action is aborted.
    ''' </summary>
    Public warehouse_id As Integer = 0
    Private Sub PurchaseSaleOrderList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cmd As New MySqlCommand
        ' The UNION puts a placeholder row with supplier_id 0 into the list of active suppliers.
        ' The search treats 0 as "no supplier filter", and Button2_Click refuses to create a
        ' purchase order while it is selected.
        cmd.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        Dim ds As DataSet = ModelMain._GetDataSet(cmd, "ds_supplier_list")
        With CBSupplier_id
            .DataSource = ds.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            .SelectedIndex = 0
        End With

        ' Canales
        Dim cmd2 As New MySqlCommand
        ' Channels are the customers that appear on sale orders of type 1 or 3. GROUP BY
        ' customer_name lists each name once, and the 0 row means "all channels".
        cmd2.CommandText = "SELECT 0 AS 'customer_id', '--Todos--' AS 'customer_name' UNION SELECT customer_id,customer_name FROM v_getSaleOrderHeaderList WHERE 1=1 AND (sale_order_type_id in (1,3)) GROUP BY customer_name ORDER BY 2;"
        Dim ds2 As DataSet = ModelMain._GetDataSet(cmd2, "ds_channel_list")

        With CustomerIdCB
            .DataSource = ds2.Tables(0)
            .DisplayMember = "customer_name"
            .ValueMember = "customer_id"
            .SelectedIndex = 0
        End With

        ' Tipo de Ordenes
        cmd2.CommandText = "SELECT 0 AS 'sale_order_type_id', '--Todos--' AS 'order_sale_name' UNION SELECT sale_order_type_id,order_sale_name FROM sale_order_type ORDER BY 2;"
        ' cmd2 is reused with new text. Its 0 row means "all order types" in the search.
        Dim ds3 As DataSet = ModelMain._GetDataSet(cmd2, "ds_sale_order_type_list")

        With OrderTypeCB
            .DataSource = ds3.Tables(0)
            .DisplayMember = "order_sale_name"
            .ValueMember = "sale_order_type_id"
            .SelectedIndex = 0
        End With
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        _SearchPurchaseDeliveryOrderList()
    End Sub
    Public Sub _SearchPurchaseDeliveryOrderList()
        ' SelectedValue is turned into a string and then implicitly into an Integer. A combo that
        ' is not yet bound or has no selection would fail here, before any query runs.
        Dim _customer_id As Integer = CustomerIdCB.SelectedValue.ToString
        Dim _supplier_id As Integer = CBSupplier_id.SelectedValue.ToString
        ' Fixed at 1, so the status filter below is always appended and only lines with
        ' sale_order_status_id 1 are listed.
        Dim _order_status_id As Integer = 1
        Dim _order_type_id As Integer = OrderTypeCB.SelectedValue.ToString
        Dim _record_count As Integer
        Dim _search As String = SearchTxt.Text


        ' Clearing both the columns and the DataSource first means the grid stays empty when the
        ' search finds no rows. The columns are rebuilt from scratch on every successful search.
        Dim cmd As New MySqlCommand
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing
        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."

        ' qty_available covers warehouses 1, 28 and 11, while qty_available_fenvevia covers only 1
        ' and 28. The inventory filters below repeat the qty_available subquery.
        cmd.CommandText = "SELECT a.*,
	                            (
		                            SELECT
			                            sum(`pi_x2`.`quantity`)
		                            FROM
			                            `mu_v_product_to_location` `pi_x2`
		                            WHERE
			                            (
				                            (
					                            `pi_x2`.`warehouse_type_id` = 1
				                            )
				                            AND (
					                            `pi_x2`.`location_type_id` IN (1, 6)
				                            )
				                            AND (
					                            `pi_x2`.`warehouse_id` IN (1, 28)
				                            )
				                            AND (
					                            `pi_x2`.`product_id` = `a`.`product_id`
				                            )
			                            )
	                            ) AS `qty_available_fenvevia`,
	                            (
		                            SELECT
			                            sum(`pi_x5`.`quantity`)
		                            FROM
			                            `product_location` `pi_x5`
		                            WHERE
			                            (
				                            (
					                            `pi_x5`.`product_id` = `a`.`product_id`
				                            )
				                            AND (`pi_x5`.`location_id` = 4)
			                            )
	                            ) AS `qty_available_sydarex`,
	                            (
		                            SELECT
			                            sum(`pi_x6`.`quantity`)
		                            FROM
			                            `mu_v_product_to_location` `pi_x6`
		                            WHERE
			                            (
				                            (
					                            `pi_x6`.`warehouse_type_id` = 1
				                            )
				                            AND (
					                            `pi_x6`.`location_type_id` IN (1, 6)
				                            )
				                            AND (
					                            `pi_x6`.`warehouse_id` IN (1, 28, 11)
				                            )
				                            AND (
					                            `pi_x6`.`product_id` = `a`.`product_id`
				                            )
			                            )
	                            ) AS `qty_available` 
                            FROM mu_v_bitacoraventas_reload as a WHERE 1=1"

        ' Text of 3 characters or fewer is ignored. "AB12" filters and "AB1" does not. IDs and the
        ' channel reference must match exactly, while SKU, name and tracking number match anywhere
        ' in the text through the %…% pattern.
        If Len(_search) > 3 Then
            cmd.CommandText = cmd.CommandText & " AND (a.sale_order_id = @search OR a.purchase_order_id = @search OR a.reference_order_number = @search OR a.seller_sku like @search_like OR a.product_name like @search_like OR a.tracking_number like @search_like)"
            cmd.Parameters.AddWithValue("@search", _search)
            cmd.Parameters.AddWithValue("@search_like", "%" & _search & "%")
        End If
        ' These IDs come from the combos as Integers and are concatenated into the SQL. A 0 in any
        ' of them skips its filter.
        If _customer_id <> 0 Then cmd.CommandText = cmd.CommandText & " AND (a.customer_id = " & _customer_id & ")"
        If _supplier_id <> 0 Then cmd.CommandText = cmd.CommandText & " AND (a.supplier_id = " & _supplier_id & ")"
        If _order_status_id <> 0 Then cmd.CommandText = cmd.CommandText & " AND (a.sale_order_status_id = " & _order_status_id & ")"
        If _order_type_id <> 0 Then cmd.CommandText = cmd.CommandText & " AND (a.sale_order_type_id = " & _order_type_id & ")"

        ' The radio buttons are exclusive. "With stock" needs a positive summed quantity over the
        ' same warehouses as qty_available. A product with no stock rows gives NULL, which fails
        ' "> 0" and is excluded here. If neither button is checked, no stock filter is added.
        If Inventory1RB.IsChecked Then
            cmd.CommandText = cmd.CommandText & " AND ((SELECT
			sum(`pi_x6`.`quantity`)
		FROM
			`mu_v_product_to_location` `pi_x6`
		WHERE
			(
				(
					`pi_x6`.`warehouse_type_id` = 1
				)
				AND (
					`pi_x6`.`location_type_id` IN (1, 6)
				)
				AND (
					`pi_x6`.`warehouse_id` IN (1, 28, 11)
				)
				AND (
					`pi_x6`.`product_id` = `a`.`product_id`
				)
			)) > 0)"
        ElseIf Inventory0RB.IsChecked Then
            ' Same subquery as the "Con Inventario" branch; a NULL sum counts as 0, so products
            ' with no stock rows are listed here.
            cmd.CommandText = cmd.CommandText & " AND (IFNULL((SELECT
			sum(`pi_x6`.`quantity`)
		FROM
			`mu_v_product_to_location` `pi_x6`
		WHERE
			(
				(
					`pi_x6`.`warehouse_type_id` = 1
				)
				AND (
					`pi_x6`.`location_type_id` IN (1, 6)
				)
				AND (
					`pi_x6`.`warehouse_id` IN (1, 28, 11)
				)
				AND (
					`pi_x6`.`product_id` = `a`.`product_id`
				)
			)), 0) <=0 )"
        End If

        ' Splits lines by whether a purchase order is already linked (purchase_order_id set or
        ' NULL). With neither button checked, both kinds are listed.
        If ConOCRB.IsChecked Then
            cmd.CommandText = cmd.CommandText & " AND (a.purchase_order_id is not null)"
        ElseIf SinOCRB.IsChecked Then
            cmd.CommandText = cmd.CommandText & " AND (a.purchase_order_id is null)"
        End If

        ' These two exclusions are added to every search, whatever the filters are.
        cmd.CommandText = cmd.CommandText & " AND (a.supplier_id <> 54)"
        cmd.CommandText = cmd.CommandText & " AND (a.product_id <> 30100)"

        ' Sorts by the second column of the select list, that is the second column of the view a.
        cmd.CommandText = cmd.CommandText & " ORDER BY 2"

        ' _GetDataSet is expected to return a DataSet with the result in Tables(0). The row count
        ' decides between the empty message and the grid build.
        Dim ds As DataSet = ModelMain._GetDataSet(cmd, "ds_orderlist")
        _record_count = ds.Tables(0).Rows.Count

        If _record_count <= 0 Then
            GroupBox2.Text = "Resultado: 0"
            MsgBox("Sin resultados en la busqueda", MsgBoxStyle.Critical, "Sin resultados")
        Else
            ' AutoGenerateColumns is off, so only the columns defined below appear. Each is bound
            ' to a result field through DataPropertyName.
            GroupBox2.Text = "Resultado: " & _record_count & " registros"
            With DataGridView1
                .AutoGenerateColumns = False
                ' ColumnCount 25 creates text columns 0–24. Inserting the checkbox at index 0
                ' shifts them to 1–25, which gives 26 columns in all. That is why the indexes
                ' below run from 1 to 25.
                .ColumnCount = 25

                ' The "chk" column is not bound to data. The purchase-order, bulk-action and
                ' export handlers all use its value to decide which rows they act on.
                Dim col0 As New DataGridViewCheckBoxColumn
                col0.HeaderText = ""
                col0.Width = 25
                col0.Name = "chk"
                .Columns.Insert(0, col0)

                .Columns(1).Name = "sale_order_id"
                .Columns(1).HeaderText = "#SO_iD"
                .Columns(1).DataPropertyName = "sale_order_id"
                .Columns(1).Width = 60
                .Columns(1).ReadOnly = True

                .Columns(2).Name = "status_name"
                .Columns(2).HeaderText = "EstatusMerchant"
                .Columns(2).DataPropertyName = "status_name"
                .Columns(2).ReadOnly = True
                .Columns(2).Width = 50

                .Columns(3).Name = "shipping_status"
                .Columns(3).HeaderText = "EstatusCanal"
                .Columns(3).DataPropertyName = "shipping_status"
                .Columns(3).ReadOnly = True
                .Columns(3).Width = 50

                .Columns(4).Name = "reference_order_number"
                .Columns(4).HeaderText = "OrdenCanal"
                .Columns(4).DataPropertyName = "reference_order_number"
                .Columns(4).Width = 70
                .Columns(4).ReadOnly = True

                .Columns(5).Name = "product_id"
                .Columns(5).HeaderText = "SKU"
                .Columns(5).DataPropertyName = "product_id"
                .Columns(5).Width = 50
                .Columns(5).ReadOnly = True

                .Columns(6).Name = "seller_sku"
                .Columns(6).HeaderText = "SellerSku"
                .Columns(6).DataPropertyName = "seller_sku"
                .Columns(6).Width = 70
                .Columns(6).ReadOnly = True

                .Columns(7).Name = "cost_tax_inc"
                .Columns(7).HeaderText = "CostoU.(c/IVA)"
                .Columns(7).DataPropertyName = "cost_tax_inc"
                .Columns(7).Width = 40
                .Columns(7).ReadOnly = True

                .Columns(8).Name = "product_name"
                .Columns(8).HeaderText = "Item"
                .Columns(8).DataPropertyName = "product_name"
                .Columns(8).ReadOnly = True
                .Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                .Columns(8).Resizable = DataGridViewTriState.True

                .Columns(9).Name = "supplier_name"
                .Columns(9).HeaderText = "Proveedor"
                .Columns(9).DataPropertyName = "supplier_name"
                .Columns(9).ReadOnly = True
                .Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                .Columns(9).Resizable = DataGridViewTriState.True

                .Columns(10).Name = "quantity"
                .Columns(10).HeaderText = "Cant"
                .Columns(10).DataPropertyName = "quantity"
                .Columns(10).Width = 30
                .Columns(10).ReadOnly = True

                ' Hidden, but still bound, so its value can be read from the row.
                .Columns(11).Name = "qty_available_fenvevia"
                .Columns(11).HeaderText = "Inv"
                .Columns(11).DataPropertyName = "qty_available_fenvevia"
                .Columns(11).Width = 30
                .Columns(11).ReadOnly = True
                .Columns(11).Visible = False

                .Columns(12).Name = "unit_price_tax_inc"
                .Columns(12).HeaderText = "PVP"
                .Columns(12).DataPropertyName = "unit_price_tax_inc"
                .Columns(12).Width = 30
                .Columns(12).ReadOnly = True

                .Columns(13).Name = "user_name"
                .Columns(13).HeaderText = "Usuario"
                .Columns(13).DataPropertyName = "user_name"
                .Columns(13).Width = 70
                .Columns(13).ReadOnly = True

                .Columns(14).Name = "date_add"
                .Columns(14).HeaderText = "FechaCreacion"
                .Columns(14).DataPropertyName = "date_add"
                .Columns(14).Width = 70
                .Columns(14).ReadOnly = True

                .Columns(15).Name = "customer_name"
                .Columns(15).HeaderText = "Cliente"
                .Columns(15).DataPropertyName = "customer_name"
                .Columns(15).Width = 70
                .Columns(15).ReadOnly = True

                .Columns(16).Name = "carrier_name"
                .Columns(16).HeaderText = "Paqueteria"
                .Columns(16).DataPropertyName = "carrier_name"
                .Columns(16).Width = 70
                .Columns(16).ReadOnly = True

                .Columns(17).Name = "purchase_order_id"
                .Columns(17).HeaderText = "#PO_iD"
                .Columns(17).DataPropertyName = "purchase_order_id"
                .Columns(17).Width = 70
                .Columns(17).ReadOnly = True

                .Columns(18).Name = "purchase_line_status_id"
                .Columns(18).HeaderText = "#PO_Estatus"
                .Columns(18).DataPropertyName = "purchase_line_status_id"
                .Columns(18).Width = 70
                .Columns(18).ReadOnly = True

                .Columns(19).Name = "sale_order_detail_id"
                .Columns(19).HeaderText = "Linea"
                .Columns(19).DataPropertyName = "sale_order_detail_id"
                .Columns(19).Width = 70
                .Columns(19).ReadOnly = True

                .Columns(20).Name = "warehouse_name"
                .Columns(20).HeaderText = "Almacen"
                .Columns(20).DataPropertyName = "warehouse_name"
                .Columns(20).Width = 70
                .Columns(20).ReadOnly = True

                .Columns(21).Name = "shipping_recipient"
                .Columns(21).HeaderText = "ShippingRecipient"
                .Columns(21).DataPropertyName = "shipping_recipient"
                .Columns(21).Width = 10
                .Columns(21).ReadOnly = True
                .Columns(21).Visible = False

                ' Hidden columns keep these values on each row without showing them.
                .Columns(22).Name = "customer_id"
                .Columns(22).HeaderText = "CustomerId"
                .Columns(22).DataPropertyName = "customer_id"
                .Columns(22).Width = 10
                .Columns(22).ReadOnly = True
                .Columns(22).Visible = False

                .Columns(23).Name = "shipping_recipient"
                .Columns(23).HeaderText = "ShippingRecipient"
                .Columns(23).DataPropertyName = "shipping_recipient"
                .Columns(23).Width = 10
                .Columns(23).ReadOnly = True
                .Columns(23).Visible = False

                .Columns(24).Name = "shipping_id_number"
                .Columns(24).HeaderText = "shipping_id_number"
                .Columns(24).DataPropertyName = "shipping_id_number"
                .Columns(24).Width = 10
                .Columns(24).ReadOnly = True
                .Columns(24).Visible = False

                .Columns(25).Name = "tracking_number"
                .Columns(25).HeaderText = "TrackingNumber"
                .Columns(25).DataPropertyName = "tracking_number"
                .Columns(25).Width = 70
                .Columns(25).ReadOnly = True

                ' The DataSource is assigned last, after the columns and their DataPropertyName
                ' bindings exist, so rows fill the named columns.
                .DataSource = ds.Tables(0)
                MDIParent1.MDIMessage_lbl.Text = "..."
            End With
        End If
    End Sub
    ''' <summary>
    ''' Ticks "chk" on every grid row. The unselect link below clears it the same way.
    ''' </summary>
    Private Sub LinkSelectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked
        For x As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(x).Cells("chk").Value = True
        Next
    End Sub
    Private Sub LinkUnselectAll_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked
        For x As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(x).Cells("chk").Value = False
        Next
    End Sub

    ''' <summary>
    ''' SelectedValue is converted implicitly. The 0 placeholder row stops the purchase order from
    ''' being created, because its lines need a real supplier.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim _supplier_id As Integer = CBSupplier_id.SelectedValue
        If _supplier_id = 0 Then
            MsgBox("Debe seleccionar un proveedor para realizar la orden de compra", MsgBoxStyle.Information, "Alerta")
            Exit Sub
        End If

        Dim _product_id As Integer
        Dim _quantity As Integer
        Dim _unit_price_tax_exc As Decimal
        Dim _unit_price_tax_inc As Decimal
        Dim _sale_order_detail_id As Integer
        Dim _reference_sale_number As String

        Dim _position_y As Integer

        Dim _amount_tax_exc_derecho As String

        ' The first pass validates every checked row and totals cost × quantity before anything is
        ' written. A bad quantity therefore stops the process before a header exists. For example,
        ' two rows at 116 × 2 and 58 × 1 total 290.
        Dim total As Decimal = 0
        For index As Integer = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Rows(index).Cells("chk").Value Then
                If CInt(DataGridView1.Rows(index).Cells("quantity").Value) <= 0 Then
                    MsgBox("La ""cantidad"" de producto no puede ser menor a cero, verifiquelo por favor", MsgBoxStyle.Critical)
                    DataGridView1.Rows(index).Selected = True
                    Exit Sub
                End If
                ' Cells are multiplied as Objects through late binding, so both must hold numeric
                ' values.
                total = total + (DataGridView1.Rows(index).Cells("cost_tax_inc").Value * DataGridView1.Rows(index).Cells("quantity").Value)
            End If
        Next

        ' The totals include tax. Dividing by 1.16 gives the tax-excluded subtotal, so 290 becomes
        ' 250.
        Dim sub_total As Decimal = total / 1.16

        ' Se agrega la canticad de dias que desea posponer la SO
        Dim _due_date As Date = Date.Now.AddDays(1)

        ' "HH" is a 24-hour hour, so 15:30 is written as 15:30:00.
        Dim _due_date_str As String = String.Format("{0:yyyy-MM-dd HH:mm:ss}", _due_date)

        'Generamos OC...
        Dim _sale_number As Integer = ModelPurchase._addPurchaseOderHeader(1, total, sub_total, _supplier_id, "", "", 3, "", _due_date_str, "")


        ' Registramos el detalle de la orden de compra
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            ' The header already exists when these checks run; checked quantities were validated
            ' before it was created.
            If DataGridView1.Rows(i).Cells("chk").Value Then
                _product_id = DataGridView1.Rows(i).Cells("product_id").Value
                _reference_sale_number = ""
                _quantity = DataGridView1.Rows(i).Cells("quantity").Value
                _unit_price_tax_inc = DataGridView1.Rows(i).Cells("cost_tax_inc").Value
                ' The tax-excluded unit cost is derived the same way: 116 gives 100.
                _unit_price_tax_exc = _unit_price_tax_inc / 1.16
                _sale_order_detail_id = DataGridView1.Rows(i).Cells("sale_order_detail_id").Value
                _position_y = 0

                ' The channel order number goes into _amount_tax_exc_derecho, which is later
                ' passed to the row call as its last argument.
                _amount_tax_exc_derecho = DataGridView1.Rows(i).Cells("reference_order_number").Value

                ' _quantity is already an Integer here, so the empty check works on its digits. A
                ' zero or negative quantity is caught by the next branch.
                If Len(_quantity) <= 0 Or IsNothing(_quantity) = True Then
                    MsgBox("La ""cantidad"" de producto no puede ir vacio, verifiquelo por favor", MsgBoxStyle.Critical)
                    DataGridView1.Rows(i).Selected = True
                    Exit Sub
                ElseIf _quantity <= 0 Then
                    MsgBox("La ""cantidad"" de producto no puede ser menor a cero, verifiquelo por favor", MsgBoxStyle.Critical)
                    DataGridView1.Rows(i).Selected = True
                    Exit Sub
                ElseIf Len(_unit_price_tax_inc) <= 0 Or IsNothing(_unit_price_tax_inc) = True Then
                    MsgBox("El ""costo unitario"" de producto no puede ir vacio o ser menor a cero, verifiquelo por favor", MsgBoxStyle.Critical)
                    DataGridView1.Rows(i).Selected = True
                    Exit Sub
                End If


                ' _position_y was set to 0 just above, so the condition is False and each checked
                ' line goes through _addPurchaseOrderRow with the new order number from the header
                ' call.
                If _position_y Then
                    ModelPurchase._updPurchaseOrderRow(_quantity, _unit_price_tax_inc, _unit_price_tax_exc, 3, _sale_number, _product_id, _position_y, "0", _amount_tax_exc_derecho)
                Else
                    ModelPurchase._addPurchaseOrderRow(_quantity, _unit_price_tax_inc, _unit_price_tax_exc, 3, _sale_number, _product_id, 0, _amount_tax_exc_derecho, _reference_sale_number, "0", 1)
                End If

                ' Links the sale line to the purchase order just created. This runs once for each
                ' checked row, after its purchase row is added.
                ModelPurchase._updSaleRowtoPurchase(_sale_number, _sale_order_detail_id, False)
            End If
        Next

        ' The new order number is shown and put into PurchaseOrderForm, which is then opened on
        ' that order.
        MsgBox("Se creo OC: " & _sale_number)

        PurchaseOrderForm.PurchaseOrderIdTXT.Text = _sale_number
        PurchaseOrderForm.SourceLBL.Text = 0
        PurchaseOrderForm.Show()
    End Sub
    ''' <summary>
    ''' Runs for each cell painted. It only acts when the grid has a "timing" column, which the
    ''' column set built by the search does not define. When it does act, it colours the row's
    ''' promise_date cell red, yellow or white according to the timing text.
    ''' </summary>
    Private Sub DataGridView1_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles DataGridView1.CellFormatting
        If e.RowIndex >= 0 Then
            If DataGridView1.Columns("timing") Is Nothing Then Exit Sub
            If IsDBNull(DataGridView1.Rows(e.RowIndex).Cells("timing").Value) Then Exit Sub
            ' CStr is used because the cell holds an Object. Any text other than the two known
            ' states resets the colour to white, so reused cells do not keep an old colour.
            Select Case CStr(DataGridView1.Rows(e.RowIndex).Cells("timing").Value)
                Case "Vencida" : DataGridView1.Rows(e.RowIndex).Cells("promise_date").Style.BackColor = Color.Red
                Case "Por Vencer" : DataGridView1.Rows(e.RowIndex).Cells("promise_date").Style.BackColor = Color.Yellow
                Case Else
                    DataGridView1.Rows(e.RowIndex).Cells("promise_date").Style.BackColor = Color.White
            End Select
        End If

    End Sub

    ''' <summary>
    ''' The RadMessageBox result is compared with DialogResult.No. Any other answer continues into
    ''' the bulk change.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim DialogResult As Integer = Telerik.WinControls.RadMessageBox.Show("¿Esta a punto de hacer un cambio masivo en MERCHANT, desea continuar?", "Aviso", Windows.Forms.MessageBoxButtons.YesNo, Telerik.WinControls.RadMessageIcon.Question)
        If DialogResult = Windows.Forms.DialogResult.No Then Exit Sub

        Dim _sale_order_id As Integer
        Dim _sale_order_detail As Integer
        Dim _product_id As Integer
        Dim _quantity As Integer

        ' SelectedItem is Nothing until an action is picked.
        If ActionMerchantCB.SelectedItem Is Nothing Then
            MsgBox("Debe seleccionar una accion", MsgBoxStyle.Information, "Alerta")
            Exit Sub
        End If
        ' The action is chosen by the item's display text, so these string literals must match the
        ' combo's items exactly.
        Dim _MerchantAction As String = ActionMerchantCB.SelectedItem.Text
        ' Dropshipping first asks for a warehouse in a modal dialog and reads the chosen ID from
        ' WarehouseDeliveryOrderList.dropshipping_warehouse_id. It then sets each checked line to
        ' status 8 and records that warehouse on its sale order.
        If _MerchantAction = "Dropshipping" Then
            WarehouseDeliveryOrderListDropshippingWarehouseList.ShowDialog()
            warehouse_id = WarehouseDeliveryOrderList.dropshipping_warehouse_id
            If warehouse_id = 0 Then
                MsgBox("No se selecciono ningun almacen", MsgBoxStyle.Critical, "Error")
                Exit Sub
            End If
            For Row As Integer = 0 To DataGridView1.Rows.Count - 1
                If DataGridView1.Rows(Row).Cells("chk").Value Then
                    _sale_order_id = DataGridView1.Rows(Row).Cells("sale_order_id").Value
                    _sale_order_detail = DataGridView1.Rows(Row).Cells("sale_order_detail_id").Value
                    _product_id = DataGridView1.Rows(Row).Cells("product_id").Value
                    _quantity = DataGridView1.Rows(Row).Cells("quantity").Value

                    ' _product_id and _quantity are read but not passed on. Only the order, detail
                    ' and warehouse IDs reach ModelSales.
                    ModelSales._updSaleOrderStatus(_sale_order_id, _sale_order_detail, 8)
                    ' Called once for each checked line, so an order with several checked lines
                    ' gets the same warehouse several times.
                    ModelSales._updSaleOrderDropshipping(_sale_order_id, warehouse_id)
                End If
            Next
            MsgBox("Accion Terminada")
        Else
            ' This branch re-runs the search afterwards so the grid shows the changed statuses.
            ' The dropshipping branch above does not refresh the grid.
            For Row As Integer = 0 To DataGridView1.Rows.Count - 1
                If DataGridView1.Rows(Row).Cells("chk").Value Then
                    _sale_order_id = DataGridView1.Rows(Row).Cells("sale_order_id").Value
                    _sale_order_detail = DataGridView1.Rows(Row).Cells("sale_order_detail_id").Value
                    _product_id = DataGridView1.Rows(Row).Cells("product_id").Value
                    _quantity = DataGridView1.Rows(Row).Cells("quantity").Value

                    ' "Asignar" matches but makes no call. Only "Cancelar" changes data, setting
                    ' the line status to 5.
                    If _MerchantAction = "Asignar" Then
                    ElseIf _MerchantAction = "Cancelar" Then
                        ModelSales._updSaleOrderStatus(_sale_order_id, _sale_order_detail, 5)
                    End If
                End If
            Next
            MsgBox("Accion Terminada")
            _SearchPurchaseDeliveryOrderList()
        End If

    End Sub

    ''' <summary>
    ''' Exports the checked grid rows to a semicolon-separated text file, then opens the folder.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim d As Date = Date.Now
        ' The export folder is a fixed path on drive C and is created if it is missing.
        Dim FileDirectory As String = ("C:\MerchantExport")
        If Not IO.Directory.Exists(FileDirectory) Then
            IO.Directory.CreateDirectory(FileDirectory)
        End If
        ' Full date and time to the second, e.g. March 5 2024 at 09:07:03 gives
        ' picking_20240305_090703.txt. CreateText overwrites an existing file.
        Dim sw As IO.StreamWriter = IO.File.CreateText(FileDirectory & "\" & "picking_" & d.ToString("yyyyMMdd_HHmmss") & ".txt")
        Dim delimiter As String
        Dim ColumnasMaximo, i As Integer
        Dim myString As String
        Dim WriteHeaders As Boolean
        ' Every grid column is exported, hidden ones and "chk" included, so each line has 26
        ' fields in the grid's current column order.
        ColumnasMaximo = DataGridView1.Columns.Count - 1
        myString = ""
        delimiter = ";"
        WriteHeaders = True
        If WriteHeaders = True Then
            For i = 0 To ColumnasMaximo
                ' The header row uses the column Names, not the HeaderTexts. Any ";" inside a name
                ' is removed so it cannot shift the fields. IIf leaves out the separator after the
                ' last column.
                myString = myString + Replace(DataGridView1.Columns(i).Name, delimiter, "") & IIf(i < ColumnasMaximo, delimiter, "")
            Next i
            sw.WriteLine(myString)
        End If
        For Fila As Integer = 0 To DataGridView1.Rows.Count - 1
            ' Cell 0 is the "chk" checkbox, so only ticked rows are written. Its value, True,
            ' becomes the first field of each line.
            If DataGridView1.Rows(Fila).Cells(0).Value Then
                myString = ""
                For i = 0 To ColumnasMaximo
                    ' DBNull and Nothing cells are both written as "NA". Every other value has ";"
                    ' stripped out of its text, so a name such as "A;B" is exported as "AB".
                    If IsDBNull(DataGridView1.Rows(Fila).Cells(i).Value) Or IsNothing(DataGridView1.Rows(Fila).Cells(i).Value) Then
                        myString = myString & Replace("NA", delimiter, "") & IIf(i < ColumnasMaximo, delimiter, "")
                    Else
                        myString = myString & Replace(DataGridView1.Rows(Fila).Cells(i).Value.ToString, delimiter, "") & IIf(i < ColumnasMaximo, delimiter, "")
                    End If
                Next i
                sw.WriteLine(myString)
            End If
        Next Fila
        ' The writer is closed only here, so an exception while writing would leave the file open.
        sw.Close()
        MsgBox("Se exporto correctamente")
        ' Starting a folder path opens it in the Windows shell's file browser.
        Process.Start("C:\MerchantExport")
    End Sub

End Class
