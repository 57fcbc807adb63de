' The sales, product, purchase and catalogue forms, created as the program creates them (the
' My.Forms default instance or New), against the MariaDB that .ci/run loaded. Each test makes its own
' rows under fresh ids; the forms' message boxes are answered by Dialogs.
Public Class SalesFormsTests

    ''' <summary>
    ''' xUnit builds a new instance of this class for each test, so every test draws its own n
    ''' between 700000000 and 799999999. Tests use n, n + 1 and n + 2 as ids for the rows they
    ''' insert, which keeps them clear of each other and of the existing rows.
    ''' </summary>
    Private ReadOnly n As Integer = 700000000 + Rnd.Next(100000000)

    ''' <summary>
    ''' The forms read the logged-in user from MDIParent1's UserID_lbl, so every test runs as user
    ''' 1. That is where the user_id 1 checked on the new sale order comes from.
    ''' </summary>
    Public Sub New()
        Global.MerchantUltimate.My.MyProject.Forms.MDIParent1.UserID_lbl.Text = "1"
    End Sub

    ''' <summary>
    ''' Inserts a product whose id is n and whose SKU is "S-" &amp; n, and returns n. Because the id
    ''' is fixed, a test can call it only once, and the order rows in the tests reuse n as their
    ''' product id.
    ''' </summary>
    Private Function NewProduct(Optional supplier_id As Integer = 1) As Integer
        ' These figures feed later checks: cost 116 with tax and 100 without, default price 250
        ' and box weight 7.5.
        Sql("INSERT INTO product (product_id, supplier_id, product_name, seller_sku, cost_tax_inc, cost_tax_exc, default_price, box_weight) VALUES (@p0, @p1, 'Silla', CONCAT('S-', @p0), 116, 100, 250, 7.5)", n, supplier_id)
        Return n
    End Function

    <Fact>
    Public Sub SupplierSearchListsTheMatchingSuppliers()
        ' The name "Prov " & n belongs to this test alone, so the search must return exactly this
        ' one supplier.
        Sql("INSERT INTO supplier (supplier_id, supplier_name, supplier_tax_id) VALUES (@p0, CONCAT('Prov ', @p0), 'XAXX010101000')", n)
        Dim form = Forms.SupplierListfrm
        form.Show()
        form.SearchTxt.Text = "Prov " & n
        ' Button1 runs the search over the text typed into SearchTxt.
        form.Button1.PerformClick()
        Assert.Equal(1, form.DataGridView1.Rows.Count)
        Assert.Equal(n.ToString(), form.DataGridView1.Rows(0).Cells("ID").Value.ToString())
        form.Close()
    End Sub

    <Fact>
    Public Sub WarehouseSearchListsTheMatchingWarehouses()
        Sql("INSERT INTO warehouse (warehouse_id, warehouse_name, reference, city) VALUES (@p0, 'Bodega', CONCAT('B', @p0), 'Culiacan')", n)
        Dim form = Forms.WarehouseListfrm
        form.Show()
        ' Searching by the reference "B" & n, and not by the shared name "Bodega", isolates this
        ' warehouse; the Ciudad column then shows its city.
        form.SearchTxt.Text = "B" & n
        form.Button1.PerformClick()
        Assert.Equal(1, form.DataGridView1.Rows.Count)
        Assert.Equal("Culiacan", form.DataGridView1.Rows(0).Cells("Ciudad").Value)
        form.Close()
    End Sub

    <Fact>
    Public Sub LocationSearchListsOnlyTheChosenWarehouse()
        Sql("INSERT INTO warehouse (warehouse_id, warehouse_name, reference) VALUES (@p0, 'Bodega', CONCAT('B', @p0))", n)
        ' Two locations sit in warehouse n and a third, also named A-1, sits in warehouse 1. All
        ' three match "A-", so only the warehouse filter can keep the third out.
        Sql("INSERT INTO location (location_id, warehouse_id, location_name, barcode) VALUES (@p0, @p0, 'A-1', 'X1'), (@p0 + 1, @p0, 'A-2', 'X2'), (@p0 + 2, 1, 'A-1', 'X3')", n)
        Dim form = Forms.LocationListfrm
        form.Show()
        ' The warehouse is chosen after Show, once the form has loaded its warehouse list.
        form.WarehouseIdCB.SelectedValue = n
        form.SearchTxt.Text = "A-"
        form.Button1.PerformClick()
        ' The rows are compared in grid order, so they must come back as A-1 then A-2.
        Assert.Equal({"A-1", "A-2"}, form.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Ubicacion").Value)).ToArray())
        form.Close()
    End Sub

    ' Only lines still pending (status 1) count.
    <Fact>
    Public Sub PendingOrdersSumOnlyPendingLinesPerProduct()
        Dim product = NewProduct()
        Sql("INSERT INTO sale_order_header (sale_order_id, customer_id) VALUES (@p0, 27), (@p0 + 1, 27)", n)
        ' Order n holds 2 pending pieces; order n + 1 holds 1 pending piece and 5 in status 6.
        ' Counting only status 1 gives 2 orders and 2 + 1 = 3 pieces, while counting every line
        ' would give 8 pieces.
        Sql("INSERT INTO sale_order_detail (sale_order_id, product_id, sale_order_status_id, quantity) VALUES (@p0, @p0, 1, 2), (@p0 + 1, @p0, 1, 1), (@p0 + 1, @p0, 6, 5)", n)
        Dim form = Forms.CatPendingOrders
        form.Show()
        form.SearchTxt.Text = "S-" & product
        form.Button1.PerformClick()
        Assert.Equal(1, form.DataGridView1.Rows.Count)
        ' Both cells are joined into one string so a failing assertion shows both numbers at once.
        Assert.Equal("2|3", form.DataGridView1.Rows(0).Cells("Pedidos").Value.ToString() & "|" & form.DataGridView1.Rows(0).Cells("PiezasPendientes").Value.ToString())
        form.Close()
    End Sub

    ' Menu Catalogo > Nuevo producto.
    <Fact>
    Public Sub NewProductIsSaved()
        Using boxes As New Dialogs
            ' The form is built with New and marked new by product id "0" and EsNuevo before Show,
            ' so it loads empty instead of reading a product.
            Dim form As New Global.MerchantUltimate.ProductFormfrm
            form.TXTProductID.Text = "0"
            form.EsNuevo = True
            form.Show()
            form.ProductNameTxt.Text = "Mesa " & n
            form.SellerSkuTxt.Text = "M-" & n
            form.SupplierIdCB.SelectedValue = 1
            form.CostTaxIncTxt.Text = "232"
            form.WeightTxt.Text = "4.5"
            form.BtnSave.PerformClick()
            ' A successful save closes the form. A form opened with Show is disposed when closed,
            ' so IsDisposed proves the save got past its checks.
            Assert.True(form.IsDisposed)
        End Using
        ' Only the cost with tax is typed: 232 comes back as 200.0000 without tax (232 / 1.16),
        ' with weight 4.500 and the product active. The trailing zeros follow the columns' decimal
        ' scale.
        Assert.Equal("Mesa " & n & "|1|232.0000|200.0000|4.500|1", Sql("SELECT CONCAT(product_name, '|', supplier_id, '|', cost_tax_inc, '|', cost_tax_exc, '|', weight, '|', active) FROM product WHERE seller_sku = @p0", "M-" & n))
    End Sub

    ' A new kit keeps its kit flag and its own part number.
    <Fact>
    Public Sub NewKitIsSavedWithItsPartNumber()
        Using boxes As New Dialogs
            Dim form As New Global.MerchantUltimate.ProductFormfrm
            form.TXTProductID.Text = "0"
            form.EsNuevo = True
            form.Show()
            form.ProductNameTxt.Text = "Juego " & n
            form.SellerSkuTxt.Text = "J-" & n
            form.PartNumberTxt.Text = "PN-" & n
            form.IsKitChk.Checked = True
            form.SupplierIdCB.SelectedValue = 1
            form.BtnSave.PerformClick()
        End Using
        Assert.Equal("PN-" & n & "|1", Sql("SELECT CONCAT(partnumber, '|', is_kit) FROM product WHERE seller_sku = @p0", "J-" & n))
    End Sub

    ' Opened from a list: the product is loaded, and saving keeps what the card does not show.
    <Fact>
    Public Sub ProductOpenedFromAListIsUpdated()
        Dim product = NewProduct()
        Using boxes As New Dialogs
            ' The id is set on the default instance before Show so the form's load reads product
            ' n. Assigning the Integer to Text relies on VB's implicit conversion.
            Forms.ProductFormfrm.TXTProductID.Text = product
            Dim form = Forms.ProductFormfrm
            form.Show()
            ' Proves the load filled the card with NewProduct's name "Silla" and supplier 1.
            Assert.Equal("Silla|1", form.ProductNameTxt.Text & "|" & CStr(form.SupplierIdCB.SelectedValue))
            form.ProductNameTxt.Text = "Silla alta"
            form.BtnSave.PerformClick()
        End Using
        ' 250.0000 and 7.500 are the default price and box weight NewProduct wrote, neither of
        ' which the test typed.
        Assert.Equal("Silla alta|250.0000|7.500", Sql("SELECT CONCAT(product_name, '|', default_price, '|', box_weight) FROM product WHERE product_id = @p0", product))
    End Sub

    ' Menu Ventas > Nueva: header and lines, each line pending and tracked.
    <Fact>
    Public Sub NewSaleOrderIsSavedWithItsLines()
        Dim product = NewProduct()
        Using boxes As New Dialogs
            ' Sale order id 0 opens the form for a new order.
            Forms.SaleOrderFormfrm.TxtSaleOrderId.Text = 0
            Dim form = Forms.SaleOrderFormfrm
            form.Show()
            form.CustomerIdCB.SelectedValue = 27
            form.ReferenceOrderTxt.Text = "REF-" & n
            form.ZipCodeTxt.Text = "80000"
            form.TxtSearchSellerSku.Text = "S-" & product
            ' The Enter key is delivered through Raise straight to the private
            ' TxtSearchSellerSku_KeyDown handler, which looks up S-n and puts it in the grid's
            ' first row.
            Raise(form, "TxtSearchSellerSku_KeyDown", form.TxtSearchSellerSku, New KeyEventArgs(Keys.Enter))
            ' Quantity 2 at the default price 250 makes the 500.00 total checked below.
            form.DataGridView1.Rows(0).Cells("quantity").Value = 2
            form.BtnSave.PerformClick()
        End Using
        ' The form assigns the order id, so the test finds the order by its unique reference.
        Dim so = Sql("SELECT sale_order_id FROM sale_order_header WHERE reference_order_number = @p0", "REF-" & n)
        ' Left to right: customer 27, zip 80000, total 2 × 250 = 500.00, user 1 from the
        ' constructor, quantity 2, unit price 250 from the default price, unit cost 116 from the
        ' cost with tax, and status 1.
        Assert.Equal("27|80000|500.00|1|2|250.0000|116.0000|1",
                     Sql("SELECT CONCAT(h.customer_id, '|', h.shipping_zipcode, '|', h.total_cost_tax_inc, '|', h.user_id, '|', d.quantity, '|', d.unit_price_tax_inc, '|', d.unit_cost_tax_inc, '|', d.sale_order_status_id) FROM sale_order_header h JOIN sale_order_detail d ON d.sale_order_id = h.sale_order_id WHERE h.sale_order_id = @p0", so))
        ' GROUP_CONCAT yields "1" only when the order has exactly one tracking row and that row
        ' carries status 1; two rows would read "1,1".
        Assert.Equal("1", Sql("SELECT GROUP_CONCAT(sale_order_status_id) FROM sale_order_tracking WHERE sale_order_id = @p0", so))
    End Sub

    ' Menu Compras > Nueva.
    <Fact>
    Public Sub NewPurchaseOrderIsSavedWithItsLines()
        ' The product belongs to supplier 2, matching the supplier chosen on the form.
        Dim product = NewProduct(2)
        Using boxes As New Dialogs
            Forms.PurchaseOrderForm.PurchaseOrderIdTXT.Text = 0
            Dim form = Forms.PurchaseOrderForm
            form.Show()
            form.SupplierIdCB.SelectedValue = 2
            form.ReferenceTxt.Text = "OC-" & n
            form.TxtSearchSellerSku.Text = "S-" & product
            Raise(form, "TxtSearchSellerSku_KeyDown", form.TxtSearchSellerSku, New KeyEventArgs(Keys.Enter))
            form.DataGridView1.Rows(0).Cells("quantity").Value = 3
            form.BtnSave.PerformClick()
        End Using
        ' Total 3 × 116 = 348.00 at the product's cost with tax; header and line both start in
        ' status 1.
        Assert.Equal("2|1|348.00|3|116.0000|1", Sql("SELECT CONCAT(h.supplier_id, '|', h.purchase_order_status_id, '|', h.total_tax_inc, '|', d.quantity, '|', d.unit_cost_tax_inc, '|', d.purchase_order_status_id) FROM purchase_order_header h JOIN purchase_order_detail d ON d.purchase_order_id = h.purchase_order_id WHERE h.reference = @p0", "OC-" & n))
    End Sub

    ' PurchaseOrderList: a cancelled purchase order opens read-only.
    <Fact>
    Public Sub CancelledPurchaseOrderCannotBeSaved()
        ' A header in status 4 with no lines is enough to open the order as cancelled.
        Sql("INSERT INTO purchase_order_header (purchase_order_id, supplier_id, purchase_order_status_id) VALUES (@p0, 1, 4)", n)
        Forms.PurchaseOrderForm.PurchaseOrderIdTXT.Text = n
        Dim form = Forms.PurchaseOrderForm
        form.Show()
        Assert.False(form.BtnSave.Enabled)
        Assert.Equal("Cancelada", form.StatusLbl.Text)
        form.Close()
    End Sub

    ' PurchaseOrderList "Cancelar" reads the type and reason the dialog leaves.
    <Fact>
    Public Sub CancelReasonGoesBackToThePurchaseOrderList()
        ' Seeded with 9 so that reading 0 after Show proves the dialog clears the previous choice
        ' when it opens.
        Forms.PurchaseOrderList.ex_cancel_type_id = 9
        Dim form = Forms.PurchaseOrderCancelList
        form.Show()
        Assert.Equal(0, Forms.PurchaseOrderList.ex_cancel_type_id)
        form.CancelTypeCB.SelectedValue = 3
        form.Button1.PerformClick()
        ' Button1 writes the chosen type, 3, and the reason text that goes with it back to
        ' PurchaseOrderList's fields.
        Assert.Equal("3|Venta cancelada", Forms.PurchaseOrderList.ex_cancel_type_id & "|" & Forms.PurchaseOrderList.ex_cancel_reason)
    End Sub

    ' PurchaseOrderList "Programar" and "Proveedor Entrega": the order is listed again with the
    ' status its button gave it.
    <Fact>
    Public Sub ScheduledPurchaseOrderIsListedWithItsStatus()
        ' Creates the header through the program's own model code; the returned id is then used as
        ' the search text.
        Dim po As Integer = ModelPurchase._addPurchaseOderHeader(1, 0, 0, 1, "", "", 1, "", "", "")
        Dim form As New Global.MerchantUltimate.PurchaseOrderList
        ' The Dialogs object is given the answers Yes and OK for every box in the loop.
        Using New Dialogs("Yes", "OK")
            form.Show()
            form.SearchTxt.Text = CStr(po)
            form.Button3.PerformClick()
            For Each action In {"Programar", "Proveedor Entrega"}
                ' The check box is set again on each pass because the list is reloaded after each
                ' action.
                form.DataGridView1.Rows(0).Cells("chk").Value = True
                ' Actions are picked by their Text, read late-bound from each item, so the test
                ' does not depend on the order of the combo's items.
                form.ActionMerchantCB.SelectedIndex = form.ActionMerchantCB.Items.Cast(Of Object).ToList().FindIndex(Function(i) i.Text = action)
                form.Button2.PerformClick()
                ' After Button2 applies the action, row 0 must show the status named like that
                ' action: first Programar, then Proveedor Entrega.
                Assert.Equal(action, form.DataGridView1.Rows(0).Cells("status_name").FormattedValue)
            Next
        End Using
        form.Close()
    End Sub

    ' BitacoraVentas: the order's invoices or its credit notes, by the folio's invoice type.
    <Fact>
    Public Sub InvoiceListShowsInvoicesOrCreditNotes()
        Dim serie As String = "T" & n
        ' Folios 1 and 2 are type 1 and folio 3 is type 7, all under a series unique to this test.
        Sql("INSERT INTO sale_order_folio_listo (serie, folio, id_customer, invoice_type_id) VALUES (@p0, 1, 27, 1), (@p0, 2, 27, 1), (@p0, 3, 27, 7)", serie)
        ' Each of the three folios is linked to sale order n.
        Sql("INSERT INTO listo_request (sale_order_id, serie, folio, user_id) VALUES (@p0, @p1, 1, 1), (@p0, @p1, 2, 1), (@p0, @p1, 3, 1)", n, serie)
        For Each tipo In {Global.MerchantUltimate.BitacoraVentas_ListaFacturas.Tipo.Factura, Global.MerchantUltimate.BitacoraVentas_ListaFacturas.Tipo.Notas}
            ' The fields are set on every pass because Close disposes the default instance.
            ' My.Forms then builds a fresh instance on the next access, which loses the earlier
            ' values.
            Forms.BitacoraVentas_ListaFacturas.sale_order_id = n
            Forms.BitacoraVentas_ListaFacturas.customer_id = "27"
            Forms.BitacoraVentas_ListaFacturas._Tipo = tipo
            Dim form = Forms.BitacoraVentas_ListaFacturas
            form.Show()
            ' The folios are sorted before joining because the assertion is about which folios
            ' appear, not their order.
            Dim folios = String.Join(",", form.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Folio").Value)).OrderBy(Function(f) f))
            Assert.Equal(If(tipo = Global.MerchantUltimate.BitacoraVentas_ListaFacturas.Tipo.Factura, "1,2", "3"), folios)
            form.Close()
        Next
    End Sub

    ' BitacoraVentas from yesterday to today, with no supplier chosen: a line added this morning
    ' is listed.
    <Fact>
    Public Sub SalesLogRangeTakesInTheWholeLastDay()
        NewProduct()
        Sql("INSERT INTO sale_order_header (sale_order_id, customer_id, user_id, carrier_id) VALUES (@p0, 27, 1, 1)", n)
        ' date_add is today at 09:30, while DateTimePicker2 holds today at midnight. The line is
        ' listed only if the range's end takes in the whole of its last day.
        Sql("INSERT INTO sale_order_detail (sale_order_id, product_id, sale_order_status_id, quantity, date_add) VALUES (@p0, @p0, 1, 1, CONCAT(CURDATE(), ' 09:30:00'))", n)
        Dim form As New Global.MerchantUltimate.BitacoraVentas
        Using New Dialogs()
            form.Show()
            ' The first customer is chosen, and clearing SupplierIdLB leaves the supplier filter
            ' open.
            form.CustomerIdLB.SelectedIndex = 0
            form.SupplierIdLB.ClearSelected()
            form.SearchTxt.Text = n.ToString()
            form.DateTimePicker1.Value = Today.AddDays(-1)
            form.DateTimePicker2.Value = Today
            form.chb_FilterByDate.Checked = True
            form.Button3.PerformClick()
            Assert.Equal({n.ToString()}, form.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("sale_order_id").Value)).ToArray())
        End Using
        form.Close()
    End Sub

    ' BitacoraVentasCS "Buscar" over two days with no customer chosen: a line added during the
    ' last day of the range is listed.
    <Fact>
    Public Sub SalesLogSearchListsTheLastDaysLines()
        Sql("INSERT INTO sale_order_header (sale_order_id, customer_id, user_id, carrier_id, reference_order_number, shipping_id_number, mediation_status) VALUES (@p0, 27, 1, 1, CONCAT('REF-', @p0), '', '')", n)
        ' CURDATE() + INTERVAL 10 HOUR puts the line at 10:00 today, after the midnight that
        ' DateTimePicker2 holds. Product 1002 is an existing row.
        Sql("INSERT INTO sale_order_detail (sale_order_detail_id, sale_order_id, product_id, quantity, date_add) VALUES (@p0, @p0, 1002, 1, CURDATE() + INTERVAL 10 HOUR)", n)
        Dim form As New Global.MerchantUltimate.BitacoraVentasCS
        form.Show()
        ' With no customer selected, the search is not narrowed by customer.
        form.CustomerIdLB.ClearSelected()
        form.chb_FilterByDate.Checked = True
        form.DateTimePicker1.Value = Today.AddDays(-1)
        form.DateTimePicker2.Value = Today
        form.SearchTxt.Text = n.ToString()
        form.Button3.PerformClick()
        Assert.Equal({n.ToString()}, form.DataGridView1.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("sale_order_id").Value)).ToArray())
        form.Close()
    End Sub

    ' ReturnList "IngresarInventario": the stock goes in once, where the dialog chose; closing the
    ' dialog without a choice the next time puts nothing in.
    <Fact>
    Public Sub ReturnStockGoesInOnlyWhereAWarehouseWasChosen()
        ' The insert and LAST_INSERT_ID run as one batch, so Sql returns the new return's id. The
        ' return is for one piece of product 1001 in status 1.
        Dim id As String = Sql("INSERT INTO `return` (product_id, seller_sku, reference_order_number, channel_id, tracking_number, carrier_id, current_status, reason_id, merchandise_state_id, quantity, user_id, date_created) VALUES (1001, 'LIC-001', CONCAT('R-', @p0), 1, CONCAT('RL', @p0), 47, 1, 1, 1, 1, 1, NOW());SELECT LAST_INSERT_ID()", n)
        ' IFNULL turns a product with no locations into 0, so CInt never gets a null.
        Dim stock As String = "SELECT IFNULL(SUM(quantity), 0) FROM product_location WHERE product_id = 1001"
        Dim before As Integer = CInt(Sql(stock))
        Dim form = Forms.ReturnList
        form.Show()
        form.SearchTxt.Text = "RL" & n
        ' On pass True the dialog's warehouse is accepted; on pass False the dialog is closed.
        ' Only the first pass may add stock.
        For Each chosen In {True, False}
            ' Button3 reloads the list on each pass, so row 0 is this return again.
            form.Button3.PerformClick()
            form.DataGridView1.Rows(0).Cells("chk").Value = True
            form.ActionMerchantCB.SelectedIndex = form.ActionMerchantCB.Items.Cast(Of Object).ToList().FindIndex(Function(i) i.Text = "IngresarInventario")
            ' The location dialog opens modally inside Button2's click and blocks this code. This
            ' WinForms timer ticks on the UI thread through the dialog's message loop, so its
            ' handler can answer the dialog 100 ms later.
            Dim pick As New Timer With {.Interval = 100, .Enabled = True}
            AddHandler pick.Tick, Sub()
                                      ' ToList copies OpenForms first, because closing a form
                                      ' changes that collection while it is being walked.
                                      For Each f In Application.OpenForms.OfType(Of Global.MerchantUltimate.ReturnsLocationList)().ToList()
                                          ' chosen is the current pass's variable. Button1 accepts
                                          ' the dialog's warehouse; Close leaves no choice.
                                          If chosen Then f.Button1.PerformClick() Else f.Close()
                                      Next
                                  End Sub
            Using boxes As New Dialogs("Yes", "OK")
                form.Button2.PerformClick()
                ' The last message box tells the outcome: the success notice, or the notice that
                ' no warehouse was chosen.
                Assert.Equal(If(chosen, "Se aplicaron los cambios correctamente", "No se selecciono ningun almacen"), boxes.Shown.Last())
            End Using
            ' Disposing the timer stops it ticking into the next pass.
            pick.Dispose()
        Next
        form.Close()
        ' One piece in total, from the first pass only: before + 1.
        Assert.Equal(before + 1, CInt(Sql(stock)))
        ' Status 5 is the return's status once its stock went in.
        Assert.Equal("5", Sql("SELECT current_status FROM `return` WHERE id_return = @p0", id))
    End Sub

    ' ReturnList "Eliminar": only an alpha-level login unlocks it.
    <Fact>
    Public Sub OnlyAnAlphaLevelLoginUnlocks()
        ' User n has alpha level 1 and user n + 1 has level 0, both with password pw.
        Sql("INSERT INTO `user` (user_id, user_name, email, password, alpha_level) VALUES (@p0, 'a', CONCAT('a', @p0, '@m.mx'), 'pw', 1), (@p0 + 1, 'b', CONCAT('b', @p0, '@m.mx'), 'pw', 0)", n)
        Using boxes As New Dialogs
            Dim form = Forms.LoginAlphaLevel
            form.Show()
            form.EmailTxt.Text = "b" & n & "@m.mx"
            form.PasswordTxt.Text = "pw"
            form.Button1.PerformClick()
            ' After the level-0 login the label still reads 0.
            Assert.Equal("0", Forms.MDIParent1.AlphaLevelLBL.Text)
            form.EmailTxt.Text = "a" & n & "@m.mx"
            form.PasswordTxt.Text = "pw"
            form.Button1.PerformClick()
            ' After the alpha-level login the label holds that user's id, n.
            Assert.Equal(n.ToString(), Forms.MDIParent1.AlphaLevelLBL.Text)
            ' Exactly one message box is shown across both attempts.
            Assert.Single(boxes.Shown)
        End Using
    End Sub

    ' An order to ship: one line of a 2 kg box to Culiacan (80000).
    Private Sub NewOrderToShip()
        ' Product, order header and order line all take id n.
        Dim product = NewProduct()
        ' Weight 2 and a 20 × 30 × 40 box are what the carriers quote on.
        Sql("UPDATE product SET weight = 2, height = 20, width = 30, length = 40 WHERE product_id = @p0", n)
        ' Address1, address2 and the zip code reappear in the carta porte's origin as "Calle 1 100
        ' Centro, CP.80000".
        Sql("INSERT INTO sale_order_header (sale_order_id, customer_id, reference_order_number, shipping_recipient, shipping_address1, shipping_address2, shipping_city, shipping_state, shippinig_statecode, shipping_zipcode, shipping_phone) " &
            "VALUES (@p0, 27, CONCAT('REF-', @p0), 'Juan Perez', 'Calle 1 100', 'Centro', 'Culiacan', 'Sinaloa', 'SIN', '80000', '6671234567')", n)
        Sql("INSERT INTO sale_order_detail (sale_order_detail_id, sale_order_id, product_id, quantity) VALUES (@p0, @p0, @p0, 1)", n)
    End Sub

    ' Cotizar on a shipping form shown in its own context (its quotes come from an Async handler);
    ' back once Cotizar is enabled again, or after a minute.
    Private Shared Sub Cotiza(form As Form, cotizar As Button)
        form.Show()
        ' Install comes after Show and before the click, so the click's handler already runs under
        ' it.
        FormContext.Install(form)
        cotizar.PerformClick()
        ' The wait ends as soon as Cotizar reads enabled. If the click returned with the button
        ' still enabled, the loop would end at once, so the helper relies on the handler disabling
        ' it first.
        Dim until = Now.AddSeconds(60)
        Do Until cotizar.Enabled OrElse Now > until
            ' DoEvents pumps queued messages so the Async handler's continuations can run on this
            ' thread; the 20 ms sleep keeps the loop from spinning.
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ' SaleOrderDetailForm (Guia Retorno) of an order to ship: its return label dialog, quoted.
    Private Function QuotedReturnLabels() As Global.MerchantUltimate.ShippmentReturnList
        NewOrderToShip()
        LogIn()
        ' All three fields get n before Cotiza shows the return list and quotes.
        Forms.SaleOrderDetailForm.SaleOrderIdTxt.Text = n
        Forms.SaleOrderDetailForm.ProductIdTXT.Text = n
        Forms.ShippmentReturnList.SaleOrderIdLbl.Text = n
        ' Cotiza returns once quoting has finished or a minute has passed, so the grid can be read
        ' next.
        Cotiza(Forms.ShippmentReturnList, Forms.ShippmentReturnList.Button1)
        Return Forms.ShippmentReturnList
    End Function

    ' SaleOrderDetailForm (Info.Envio): forward label quoted and created with the 99Minutos rate
    ' (stand-in server); then the delivery-order list's "EstatusPaqueteria" asks the carrier for its
    ' status.
    <Fact>
    Public Sub ForwardLabelIsCreatedAndItsCarrierStatusRead()
        NewOrderToShip()
        ' The logged-in admin (admin may create labels).
        LogIn()
        Forms.SaleOrderDetailForm.SaleOrderIdTxt.Text = n

        Using boxes As New Dialogs
            Forms.ShippmentList.SaleOrderIdLbl.Text = n
            Forms.ShippmentList.ProductIdLbl.Text = n
            Dim form = Forms.ShippmentList
            Cotiza(form, form.Button1)
            ' First throws if no quote with id_rate 19 came back, which fails the test at this
            ' point.
            Dim rate = form.DataGridViewSrEnvios.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("id_rate").Value) = "19")
            rate.Cells("chk").Value = True
            form.btnCreateLabel.PerformClick()
            Assert.True(form.IsDisposed)
        End Using
        ' shipment_type 1 marks the forward label. The order header must now carry its tracking
        ' number and carrier id 19, the chosen rate's id.
        Dim tracking = Sql("SELECT tracking_number FROM shipping_label_info WHERE sale_order_id = @p0 AND shipment_type = 1", n)
        Assert.Equal(tracking & "|19", Sql("SELECT CONCAT(tracking_number, '|', carrier_id) FROM sale_order_header WHERE sale_order_id = @p0", n))

        ' The status the carrier returns is also written to the order header, which the next
        ' assertion compares against.
        Dim status As String = New Global.MerchantUltimate.TemplatePaqueteras()._Paqueteras("99MINUTOS", tracking, n)
        Assert.False(String.IsNullOrEmpty(status))
        Assert.Equal(status, Sql("SELECT carrier_shipping_status FROM sale_order_header WHERE sale_order_id = @p0", n))
    End Sub

    ' SaleOrderDetailForm (Guia Retorno): the return label's quotes are listed cheapest first and
    ' the label is created with the AMPM rate (stand-in server).
    <Fact>
    Public Sub ReturnLabelIsQuotedAndCreatedWithAQuotedCarrier()
        Using boxes As New Dialogs
            Dim form = QuotedReturnLabels()
            ' Parsing total_pricing as Double makes the check use numeric order, not text order.
            Dim prices = form.DataGridViewSrEnvios.Rows.Cast(Of DataGridViewRow).Select(Function(r) Double.Parse(CStr(r.Cells("total_pricing").Value))).ToList()
            ' The list equals its own ascending copy only if the grid is already sorted cheapest
            ' first.
            Assert.Equal(prices.OrderBy(Function(p) p), prices)
            ' The quote with id_rate 47 is the AMPM one.
            form.DataGridViewSrEnvios.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("id_rate").Value) = "47").Cells("chk").Value = True
            form.btnCreateLabel.PerformClick()
            Assert.True(form.IsDisposed)
        End Using
        ' shipment_type 2 marks a return label, against 1 for the forward label.
        Assert.Equal("AMPM|2", Sql("SELECT CONCAT(carrier_name, '|', shipment_type) FROM shipping_label_info WHERE sale_order_id = @p0", n))
    End Sub

    ' SaleOrderDetailForm (Guia Retorno) with the 99Minutos rate: the carta porte goes from the
    ' customer's address to the warehouse's (34), its package sized by the 2 kg weight.
    <Fact>
    Public Sub ReturnLabelWith99MinutosFilesItsCartaPorte()
        Using boxes As New Dialogs
            Dim form = QuotedReturnLabels()
            form.DataGridViewSrEnvios.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells("id_rate").Value) = "19").Cells("chk").Value = True
            form.btnCreateLabel.PerformClick()
        End Using
        ' JSON_VALUE reads the origin, the destination and the first item's size out of the stored
        ' request.
        Assert.Equal("Calle 1 100 Centro, CP.80000|Poniente 140 No. 600, CP.02300|xs", Sql("SELECT CONCAT_WS('|', JSON_VALUE(request_str, '$.origin.address'), JSON_VALUE(request_str, '$.destination.address'), JSON_VALUE(request_str, '$.items[0].size')) FROM pcg_carta_porte WHERE sale_order_id = @p0", n))
    End Sub

    ' SaleOrderDetailForm kit tab, OnHold with both components of kit 1005 checked (2 kits): each
    ' component goes on hold, with its own quantity.
    <Fact>
    Public Sub KitOnHoldHoldsEachCheckedComponent()
        ' A single line of 2 units of kit 1005, whose components, going by the check below, are
        ' 1001 and 1002.
        Sql("INSERT INTO sale_order_header (sale_order_id, customer_id, user_id) VALUES (@p0, 27, 1)", n)
        Sql("INSERT INTO sale_order_detail (sale_order_detail_id, sale_order_id, product_id, quantity) VALUES (@p0, @p0, 1005, 2)", n)
        LogIn()
        ' The form is built with New and given the line's ids and quantity before Show, which
        ' reads them to list the kit's components.
        Dim form As New Global.MerchantUltimate.SaleOrderDetailForm
        form.SaleOrderIdTxt.Text = n
        form.SaleOrderDetailIdLBL.Text = n
        form.CustomerIdLBL.Text = 27
        form.ProductIdTXT.Text = 1005
        form.QuantityTxt.Text = "2"
        ' isKitLBL 1 marks the line as a kit, so the kit tab is filled.
        form.isKitLBL.Text = 1
        Using New Dialogs("Yes", "OK")
            form.Show()
            For Each row As DataGridViewRow In form.DataGridViewKit.Rows
                ' Every component row is checked.
                row.Cells("chk_kit").Value = True
            Next
            form.ActionSaleDetailCB.SelectedIndex = form.ActionSaleDetailCB.Items.Cast(Of Object).ToList().FindIndex(Function(i) i.Text = "OnHold")
            ' The kit action runs through the private Button5_Click handler, with BtnAsignarKit as
            ' sender.
            Raise(form, "Button5_Click", form.BtnAsignarKit, EventArgs.Empty)
            form.Close()
        End Using
        ' Each component is held 2 times for the 2 kits, as one stock_move per component with
        ' source n. Moves with zero or negative quantity are left out of the check.
        Assert.Equal("1001:2,1002:2", Sql("SELECT GROUP_CONCAT(CONCAT(product_id, ':', quantity) ORDER BY product_id) FROM stock_move WHERE source = @p0 AND quantity > 0", n))
    End Sub

    ' SaleOrderDetailForm of a cart (Carrito): its lines show their Merchant and channel status.
    <Fact>
    Public Sub CartLinesShowTheirStatuses()
        ' The header carries shipping id "C" & n, the channel status ready_to_ship and 2 items.
        Sql("INSERT INTO sale_order_header (sale_order_id, customer_id, user_id, shipping_id_number, shipping_status, count_items) VALUES (@p0, 27, 1, CONCAT('C', @p0), 'ready_to_ship', 2)", n)
        Sql("INSERT INTO sale_order_detail (sale_order_id, product_id, quantity, sale_order_status_id) VALUES (@p0, 1001, 1, 1), (@p0, 1002, 1, 1)", n)
        Dim form As New Global.MerchantUltimate.SaleOrderDetailForm
        form.SaleOrderIdTxt.Text = n
        form.ShippingIdNumberTxt.Text = "C" & n
        ' isCartLBL 1 together with the shipping id opens the form as a cart.
        form.isCartLBL.Text = 1
        form.Show()
        Dim statuses = form.DataGridViewCart.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells("status_name").FormattedValue & "|" & r.Cells("ml_shipping_status").FormattedValue)
        ' Each line shows status 1 as Pendiente, next to the header's channel status.
        Assert.Equal({"Pendiente|ready_to_ship", "Pendiente|ready_to_ship"}, statuses.ToArray())
        form.Close()
    End Sub

    ' SaleOrderDetailForm (Info.Envio) of an order with two forward labels: deleting the older one,
    ' listed second, deletes its label and its label file and keeps the newer one's.
    <Fact>
    Public Sub DeletedForwardLabelTakesItsOwnLabelFile()
        Sql("INSERT INTO sale_order_header (sale_order_id, customer_id, user_id) VALUES (@p0, 27, 1)", n)
        Sql("INSERT INTO sale_order_detail (sale_order_id, product_id, quantity) VALUES (@p0, 1001, 1)", n)
        ' Labels A and B belong to the same order, and each is also listed in
        ' sale_order_tracking_number.
        Sql("INSERT INTO shipping_label_info (sale_order_id, tracking_number, shipment_type, user_id) VALUES (@p0, 'A', 1, 1), (@p0, 'B', 1, 1)", n)
        Sql("INSERT INTO sale_order_tracking_number (sale_order_id, tracking_number) VALUES (@p0, 'A'), (@p0, 'B')", n)
        LogIn()
        Dim form As New Global.MerchantUltimate.SaleOrderDetailForm
        form.SaleOrderIdTxt.Text = n
        form.ProductIdTXT.Text = 1001
        Using New Dialogs("Yes", "OK")
            form.Show()
            ' The forward-label grid sits on TabPage6, which is selected before the grid is used.
            form.MainTab.SelectedTab = form.TabPage6
            Dim grid = form.ForwardLabelsGridView
            ' The current cell is put on row 1 so the grid's current row and the row in the event
            ' args are the same older label A.
            grid.CurrentCell = grid.Rows(1).Cells(0)
            ' Raise calls the handler directly, as the grid would when the user deletes row 1.
            Raise(form, "ForwardLabelsGridView_UserDeletingRow", grid, New DataGridViewRowCancelEventArgs(grid.Rows(1)))
            form.Close()
        End Using
        ' Only B may remain in both tables, "B|B"; if A were left in either, that side would read
        ' "A,B".
        Assert.Equal("B|B", Sql("SELECT CONCAT((SELECT GROUP_CONCAT(tracking_number) FROM shipping_label_info WHERE sale_order_id = @p0), '|', (SELECT GROUP_CONCAT(tracking_number) FROM sale_order_tracking_number WHERE sale_order_id = @p0))", n))
    End Sub

    ' SaleOrderDetailForm "PDF" of an order with no tracking number, the tracking number prompt
    ' cancelled: nothing is saved.
    <Fact>
    Public Sub CancelledTrackingNumberSavesNoLabel()
        Sql("INSERT INTO sale_order_header (sale_order_id, customer_id, user_id) VALUES (@p0, 27, 1)", n)
        ' A small file with a PDF header, under a name unique to this test.
        Dim pdf As String = IO.Path.Combine(IO.Path.GetTempPath(), "L" & n & ".pdf")
        IO.File.WriteAllText(pdf, "%PDF-1.4 guia")
        LogIn()
        Dim form As New Global.MerchantUltimate.SaleOrderDetailForm
        form.SaleOrderIdTxt.Text = n
        ' The file dialog is answered with that file.
        Using New Dialogs("OK") With {.FileName = pdf, .Answer = ""}
            form.Show()
            ' Button6_Click is AddPdfLblBtn's handler.
            Raise(form, "Button6_Click", form.AddPdfLblBtn, EventArgs.Empty)
            form.Close()
        End Using
        Assert.Equal("0", Sql("SELECT COUNT(*) FROM shipping_label_info WHERE sale_order_id = @p0", n))
    End Sub

    ' SaleOrderDetailForm "AutoFactura" and "ReFactura" of a customer 27 line with shipping, the user
    ' answering Yes to include it: both tickets carry the shipping line.
    <Fact>
    Public Sub AutoFacturaAndReFacturaIncludeTheShipping()
        Sql("INSERT INTO sale_order_header (sale_order_id, customer_id, reference_order_number) VALUES (@p0, 27, CONCAT('AF', @p0))", n)
        ' One line of product 1001 at 116, with 58 of shipping, in status 2.
        Sql("INSERT INTO sale_order_detail (sale_order_id, product_id, quantity, unit_price_tax_inc, shipping_amount, sale_order_status_id) VALUES (@p0, 1001, 1, 116, 58, 2)", n)
        LogIn()
        Dim form As New Global.MerchantUltimate.SaleOrderDetailForm
        form.SaleOrderIdTxt.Text = n
        form.ReferenceOrderTxt.Text = "AF" & n
        Using New Dialogs("Yes", "OK")
            ' Both handlers are raised on a form that is never shown, so it holds only the fields
            ' set above.
            Raise(form, "Button11_Click", form.BtnAutofactura, EventArgs.Empty)
            Raise(form, "Button1_Click_3", form.BtnReFactura, EventArgs.Empty)
        End Using
        ' The form was never shown, so it is disposed directly rather than closed.
        form.Dispose()
        ' Each request must list the shipping as item 1, after the product as item 0. The count of
        ' 2 means each button filed one request.
        Assert.Equal("2", Sql("SELECT COUNT(*) FROM autofactura_request WHERE sale_order_id = @p0 AND request_str LIKE '%items[1][stock_id]=78102205&items[1][description]=envio%'", n))
    End Sub

    ' Cotizar marks the cheapest quote of the warranty and the return label dialogs
    ' (_getCheaper): a quote that costs nothing, listed first, is the cheapest.
    <Fact>
    Public Sub AQuoteThatCostsNothingIsMarkedCheapest()
        ' Both dialogs' default instances get two quotes each: FEDEX at 0 first, then AMPM at 150.
        Dim grids = {Forms.ShipmentWarranty.DataGridViewSrEnvios, Forms.ShippmentReturnList.DataGridViewSrEnvios}
        For Each grid In grids
            ' The values fill the columns in grid order; the fifth is the price and the sixth the
            ' rate id.
            grid.Rows.Add(False, "FEDEX", "FEDEX_EXPRESS_SAVER", "1", "0", "1")
            grid.Rows.Add(False, "AMPM", "TERRESTRE", "3", "150", "47")
        Next
        ' _getCheaper colors the cheapest row LightGreen.
        Forms.ShipmentWarranty._getCheaper()
        Forms.ShippmentReturnList._getCheaper()
        For Each grid In grids
            Assert.Equal(System.Drawing.Color.LightGreen, grid.Rows(0).DefaultCellStyle.BackColor)
            ' The 150 quote must stay unmarked.
            Assert.NotEqual(System.Drawing.Color.LightGreen, grid.Rows(1).DefaultCellStyle.BackColor)
        Next
        ' Assigning Nothing disposes the default instances, so later tests get fresh forms without
        ' these hand-added rows.
        Forms.ShipmentWarranty = Nothing
        Forms.ShippmentReturnList = Nothing
    End Sub

End Class
