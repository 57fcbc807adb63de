' The start: the main window as My.Application creates it, its login and its menu, against the
' MariaDB that .ci/run loaded (seeded user admin@merchant.mx / merchant, user_id 1).
Public Class StartTests
    Implements IDisposable

    Private ReadOnly culture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
    Private ReadOnly uiCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentUICulture

    ' MDIParent1_Load sets es-MX on the thread; the other tests keep theirs.
    Public Sub Dispose() Implements IDisposable.Dispose
        Threading.Thread.CurrentThread.CurrentCulture = culture
        Threading.Thread.CurrentThread.CurrentUICulture = uiCulture
    End Sub

    ' The main window as the program's start makes it: My.Application's OnCreateMainForm, on a
    ' fresh default instance (the other tests' one is dropped first).
    Private Shared Function NewMainForm() As Global.MerchantUltimate.MDIParent1
        Forms.MDIParent1 = Nothing
        Dim app As New Global.MerchantUltimate.My.MyApplication
        Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        GetType(Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase).GetMethod("OnCreateMainForm", flags).Invoke(app, Nothing)
        Return GetType(Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase).GetProperty("MainForm", flags).GetValue(app)
    End Function

    Private ReadOnly so As Integer = 720000000 + Rnd.Next(10000000)

    ' Answers the dialogs the code under test waits in: message boxes get their first button
    ' (OK / Yes) and their texts are kept; every other visible form goes to answer, which deals
    ' with the dialogs it knows. Two timers: under Mono a timer does not tick again while its
    ' handler waits in a modal dialog.
    Private NotInheritable Class Dialogs
        Implements IDisposable
        Public ReadOnly Shown As New List(Of String)
        Private ReadOnly answer As Action(Of Form)
        Private WithEvents Boxes As New Timer With {.Interval = 50, .Enabled = True}
        Private WithEvents Others As New Timer With {.Interval = 50, .Enabled = True}
        Public Sub New(Optional answer As Action(Of Form) = Nothing)
            Me.answer = answer
        End Sub
        Private Sub Boxes_Tick(sender As Object, e As EventArgs) Handles Boxes.Tick
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                If f.GetType().Name.Contains("MessageBox") Then
                    ' Mono's message box keeps its text in a field and paints it.
                    Dim text = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    Shown.Add(f.Text & ": " & If(text Is Nothing, "", CStr(text.GetValue(f))))
                    Dim first = f.Controls.OfType(Of Button)().OrderBy(Function(b) b.Left).FirstOrDefault()
                    If first IsNot Nothing Then first.PerformClick() Else f.Close()
                End If
            Next
        End Sub
        Private Sub Others_Tick(sender As Object, e As EventArgs) Handles Others.Tick
            If answer Is Nothing Then Return
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                If f.Visible AndAlso Not f.GetType().Name.Contains("MessageBox") Then answer(f)
            Next
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            Boxes.Dispose()
            Others.Dispose()
        End Sub
    End Class

    ' The login dialog that MDIParent1_Load shows: each attempt gets the next password of the
    ' list; once the list is used up, Cancelar.
    Private Shared Function Login(ParamArray passwords() As String) As Action(Of Form)
        Dim left As New Queue(Of String)(passwords)
        Return Sub(f As Form)
                   Dim dialog = TryCast(f, Global.MerchantUltimate.Loginfrm)
                   If dialog Is Nothing Then Return
                   If left.Count > 0 Then
                       dialog.EmailTxt.Text = "admin@merchant.mx"
                       dialog.PasswordTxt.Text = left.Dequeue()
                       dialog.Button1.PerformClick()
                   Else
                       dialog.Button2.PerformClick()
                   End If
               End Sub
    End Function

    <Fact>
    Public Sub StartAsksForTheLoginAndTheSeededUserGetsIn()
        Dim main = NewMainForm()
        Assert.Same(Forms.MDIParent1, main)
        Assert.Equal({"Ventas", "Compras", "Facturación", "Servicio a Clientes", "Almacén", "Catalogo", "Bitacoras", "Admin"},
                     main.MenuStrip.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text).ToArray())
        Assert.Equal("0", main.UserID_lbl.Text)

        Using New Dialogs(Login("merchant"))
            main.Show()
        End Using

        Assert.True(main.Visible)
        Assert.True(main.IsMdiContainer)
        Assert.Equal("Merchant U. MX - Version: " & Application.ProductVersion, main.Text)
        Assert.Equal("1", main.UserID_lbl.Text)
        Assert.Equal("admin@merchant.mx", main.UserEmail_lbl.Text)
        Assert.Equal("admin@merchant.mx", Global.MerchantUltimate.ModelUser.ds_userinfo.Tables(0).Rows(0)("email"))
        Assert.Equal("es-MX", Threading.Thread.CurrentThread.CurrentCulture.Name)
        main.Close()
    End Sub

    ' A wrong password is refused and the login stays; cancelling it then closes the main window.
    <Fact>
    Public Sub WrongPasswordIsRefusedAndACancelledLoginClosesTheProgram()
        Global.MerchantUltimate.ModelUser.ds_userinfo = Nothing
        Dim main = NewMainForm()

        Using answers As New Dialogs(Login("otra"))
            main.Show()
            Assert.Equal(1, answers.Shown.Count)
            Assert.Contains("incorrectos", answers.Shown(0))
        End Using

        Assert.Equal("0", main.UserID_lbl.Text)
        Assert.Null(Global.MerchantUltimate.ModelUser.ds_userinfo)
        Assert.True(main.IsDisposed OrElse Not main.Visible)
    End Sub

    ' An exception that leaves an event handler (under Mono, the Process.Start that opens an export)
    ' goes to Application.OnThreadException: the start's handler shows its message and the program
    ' stays. (Every MyApplication made so far answers it, so there may be more than one box.)
    <Fact>
    Public Sub AnExceptionInAHandlerIsShownAndTheProgramGoesOn()
        Dim main = NewMainForm()
        TestKit.LogIn()
        main.Show()

        Using boxes As New Dialogs()
            Application.OnThreadException(New ComponentModel.Win32Exception(2, "Cannot find the specified file"))
            Assert.NotEmpty(boxes.Shown)
            Assert.All(boxes.Shown, Sub(m) Assert.Equal("Error: Cannot find the specified file", m))
        End Using

        Assert.True(main.Visible)
        main.Close()
    End Sub

    ' One item of each top menu, clicked on the logged-in main window, opens its form inside it.
    <Fact>
    Public Sub AnItemOfEachTopMenuOpensItsForm()
        Dim main = NewMainForm()
        TestKit.LogIn()
        main.Show()

        Dim opens As New List(Of Tuple(Of ToolStripMenuItem, String)) From {
            Tuple.Create(main.VentasNuevaMenuItem, "SaleOrderFormfrm"),
            Tuple.Create(main.ComprasListadoComprasMenuItem, "PurchaseOrderList"),
            Tuple.Create(main.ConciliaciónFacturaciónToolStripMenuItem, "ConciliacionFacturacion"),
            Tuple.Create(main.CSSaleOrderListMenuItem, "BitacoraVentasCS"),
            Tuple.Create(main.ValidarEmpacadoToolStripMenuItem, "WarehouseValidaEmpacado"),
            Tuple.Create(main.PedidosPendientesToolStripMenuItem, "CatPendingOrders"),
            Tuple.Create(main.BitacoraCTToolStripMenuItem, "BitacoraCTI"),
            Tuple.Create(main.VersionToolStripMenuItem, "MerchantVersion")}
        Using New Dialogs()
            For Each o In opens
                o.Item1.PerformClick()
                Assert.Contains(o.Item2, main.MdiChildren.Select(Function(f) f.GetType().Name))
            Next
        End Using
        main.Close()
    End Sub

    ' Logistica Inversa > Busqueda opens the return search, which finds a return by its tracking
    ' number.
    <Fact>
    Public Sub BusquedaFindsAReturnByItsTrackingNumber()
        Sql("INSERT INTO `return` (product_id, seller_sku, reference_order_number, channel_id, tracking_number, carrier_id, quantity, user_id) VALUES (1001, 'LIC-001', CONCAT('R-', @p0), 1, CONCAT('DEV', @p0), 1, 1, 1)", so)
        Dim main = NewMainForm()
        TestKit.LogIn()
        main.Show()
        main.BusquedaToolStripMenuItem.PerformClick()
        Dim search = main.MdiChildren.OfType(Of Global.MerchantUltimate.ReturnSearchbyTrackingNumber)().Single()
        search.TrackingNumberTxt.Text = "DEV" & so
        search.Button1.PerformClick()
        Dim row As DataGridViewRow = search.DataGridView1.Rows(0)
        Assert.Equal("R-" & so & "|DEV" & so & "|" & Sql("SELECT id_return FROM `return` WHERE tracking_number = CONCAT('DEV', @p0)", so), row.Cells("reference_order_number").Value & "|" & row.Cells("tracking_number").Value & "|" & row.Cells("id_return").Value)
        main.Close()
    End Sub

    ' ---- Form events, through the forms as the program opens them. ----

    ' An order of two lines in one cart, opened as the lists open it: their double-click fills the
    ' detail form's fields (the kit tab goes when the line is no kit), then shows it.
    Private Function OpenOrder() As Global.MerchantUltimate.SaleOrderDetailForm
        Sql("INSERT INTO sale_order_header (sale_order_id, customer_id, user_id, reference_order_number, shipping_id_number, shipping_recipient, shipping_address1, shipping_address2, shipping_neighborhood, shipping_city, shipping_state, shipping_zipcode, shipping_phone, comments, count_items) " &
            "VALUES (@p0, 27, 1, CONCAT('REF-', @p0), CONCAT('CART-', @p0), 'Juan Perez', 'Av. Obregon 100', '12', 'Centro', 'Culiacan', 'Sinaloa', '80000', '6671234567', 'Porton negro', 2)", so)
        Sql("INSERT INTO sale_order_detail (sale_order_detail_id, sale_order_id, product_id, quantity, date_add) VALUES (@p0, @p0, 1002, 1, NOW()), (@p0 + 1, @p0, 1003, 2, NOW())", so)
        TestKit.LogIn()
        ' Closing disposes the form; a fresh one for each test.
        Forms.SaleOrderDetailForm = Nothing
        Dim form = Forms.SaleOrderDetailForm
        form.SaleOrderIdTxt.Text = so
        form.SaleOrderDetailIdLBL.Text = so
        form.CustomerIdLBL.Text = 27
        form.ProductIdTXT.Text = 1002
        form.ReferenceOrderTxt.Text = "REF-" & so
        form.ShippingIdNumberTxt.Text = "CART-" & so
        form.TrackingNumberTxt.Text = ""
        form.MainTab.TabPages.RemoveByKey("TabPage2")
        form.isKitLBL.Text = 0
        form.isCartLBL.Text = 1
        Return form
    End Function

    ' Load shows the cart's lines and the shipping data; the Comentarios tab lists the order's
    ' comments when selected, and Agregar adds one of a type from the list Load filled.
    <Fact>
    Public Sub OrderDetailLoadsTheOrderAndItsTabsWhenSelected()
        Dim form = OpenOrder()
        Sql("INSERT INTO sale_order_comments (sale_order_id, comments, comment_type_id, user_id, date_created) VALUES (@p0, 'Llamar antes de entregar', 1, 1, NOW() - INTERVAL 1 HOUR)", so)
        Using New Dialogs()
            form.Show()
            Assert.Equal({"1002", "1003"}, form.DataGridViewCart.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("product_id").Value)).OrderBy(Function(p) p).ToArray())
            Assert.Equal("Juan Perez", form.TxtShippingRecipient.Text)

            form.MainTab.SelectedTab = form.TabPage9
            Assert.Equal("Llamar antes de entregar", form.DataGridViewComments.Rows(0).Cells("comments").Value)
            form.CommentTypeCB.SelectedValue = 2
            form.TxtSaleOrderComments.Text = "Pide factura a su nombre"
            form.Button15.PerformClick()
            Assert.Equal("Atencion a clientes|Pide factura a su nombre", form.DataGridViewComments.Rows(0).Cells("comment_type").Value & "|" & form.DataGridViewComments.Rows(0).Cells("comments").Value)
            form.Close()
        End Using
    End Sub

    ' The tracking-number button asks for the number and saves it on the order.
    <Fact>
    Public Sub OrderDetailChangesTheTrackingNumber()
        Dim form = OpenOrder()
        Dim answer = Sub(f As Form)
                         Dim box = f.Controls.OfType(Of TextBox).FirstOrDefault()
                         If f.Modal AndAlso box IsNot Nothing AndAlso f IsNot form Then
                             box.Text = "TRK" & so
                             f.AcceptButton.PerformClick()
                         End If
                     End Sub
        Using New Dialogs(answer)
            form.Show()
            form.BtnChangeTrackingNumber.Visible = True
            form.BtnChangeTrackingNumber.PerformClick()
            form.Close()
        End Using
        Assert.Equal("TRK" & so, Sql("SELECT tracking_number FROM sale_order_header WHERE sale_order_id = @p0", so))
    End Sub

    ' Cancelling the tracking-number box leaves the order's tracking number as it was.
    <Fact>
    Public Sub OrderDetailKeepsTheTrackingNumberWhenItsBoxIsCancelled()
        Dim form = OpenOrder()
        Sql("UPDATE sale_order_header SET tracking_number = 'TRK1' WHERE sale_order_id = @p0", so)
        Dim answer = Sub(f As Form)
                         If f.Modal AndAlso f IsNot form AndAlso f.Controls.OfType(Of TextBox).Any() Then f.CancelButton.PerformClick()
                     End Sub
        Using New Dialogs(answer)
            form.Show()
            form.BtnChangeTrackingNumber.Visible = True
            form.BtnChangeTrackingNumber.PerformClick()
            form.Close()
        End Using
        Assert.Equal("TRK1", Sql("SELECT tracking_number FROM sale_order_header WHERE sale_order_id = @p0", so))
    End Sub

    ' Opened from the cart's second line, the shipping tab shows that line's product measures.
    <Fact>
    Public Sub OrderDetailShowsTheShippingMeasuresOfItsLine()
        Dim form = OpenOrder()
        form.ProductIdTXT.Text = 1003
        Using New Dialogs()
            form.Show()
            Assert.Equal(Sql("SELECT CONCAT(length, '|', width, '|', height) FROM product WHERE product_id = 1003"), form.LenghtTXT.Text & "|" & form.WidthTXT.Text & "|" & form.HeightTXT.Text)
            form.Close()
        End Using
    End Sub

    ' Cart OnHold with a kit line among the ticked ones puts none of the lines on hold.
    <Fact>
    Public Sub CartOnHoldWithAKitLineHoldsNoLine()
        Dim form = OpenOrder()
        Sql("INSERT INTO sale_order_detail (sale_order_detail_id, sale_order_id, product_id, quantity, date_add) VALUES (@p0 + 2, @p0, 1005, 1, NOW())", so)
        Sql("UPDATE sale_order_header SET tracking_number = CONCAT('TRK', @p0) WHERE sale_order_id = @p0", so)
        Using dialogs As New Dialogs()
            form.Show()
            form.MainTab.SelectedTab = form.TabPage3
            For Each r As DataGridViewRow In form.DataGridViewCart.Rows
                r.Cells("chk").Value = True
            Next
            form.ActionCartCB.SelectedIndex = 1
            form.BtnAsignarCarrito.PerformClick()
            Assert.Contains(dialogs.Shown, Function(m) m.Contains("use la pestaña de Kit"))
            form.Close()
        End Using
        Assert.Equal("0", Sql("SELECT COUNT(*) FROM sale_order_detail WHERE sale_order_id = @p0 AND sale_order_status_id = 3", so))
    End Sub

    ' The payment-form button: the payment added in the payments dialog becomes the order's
    ' payments and its header's payment form.
    <Fact>
    Public Sub OrderDetailReplacesThePaymentsWithTheDialogs()
        Dim form = OpenOrder()
        Dim answer = Sub(f As Form)
                         Dim pays = TryCast(f, Global.MerchantUltimate.SaleOrderPays)
                         If pays Is Nothing Then Return
                         pays.PaymentIdCB.SelectedValue = 2
                         pays.MountTxt.Text = "250"
                         pays.BtnAgregar.PerformClick()
                         pays.BtnAceptar.PerformClick()
                     End Sub
        Using New Dialogs(answer)
            form.Show()
            form.cmdFormaPago.PerformClick()
            Assert.Equal(Sql("SELECT payment_name FROM sale_order_payment_list WHERE payment_id = 2") & " 250", form.PaymentNameTxt.Text)
            form.Close()
        End Using
        Assert.Equal("250.00:2:1", Sql("SELECT GROUP_CONCAT(CONCAT(mount, ':', payment_id, ':', user_id)) FROM sale_order_pays WHERE sale_order_id = @p0", so))
        Assert.Equal("2", Sql("SELECT payment_id FROM sale_order_header WHERE sale_order_id = @p0", so))
    End Sub

    ' Garantia: ShipmentWarranty quotes the order from the chosen warehouse (Cotizar, with the
    ' count of labels it opens with) and creates the warranty label of the ticked quote (Crear
    ' Guia) with the stand-in server's FedEx; the detail form then lists it.
    <Fact>
    Public Sub WarrantyLabelIsQuotedAndCreated()
        Dim form = OpenOrder()
        Sql("INSERT INTO sale_order_warranty (sale_order_id, warranty_type_id, comments, user_id) VALUES (@p0, 1, 'Llego roto', 1)", so)
        For Each c In {"ApiAccount|000123456", "UrlQuotes|/fedex/rate/v1/rates/quotes", "UrlShipments|/fedex/ship/v1/shipments"}
            Dim pair = c.Split("|"c)
            Sql("INSERT INTO carrier_credentials (carrier_name, title, value) VALUES ('FEDEX', @p0, @p1) ON DUPLICATE KEY UPDATE value = @p1", pair(0), If(pair(1).StartsWith("/"), "http://127.0.0.1:8089" & pair(1), pair(1)))
        Next
        Sql("INSERT IGNORE INTO m_configuration (name, value, date_upd) VALUES ('ACTIVE_CUSTOMERS_FEDEX_MERCH', '27', NOW())")
        Dim quoted As Boolean = False
        Dim answer = Sub(f As Form)
                         Dim w = TryCast(f, Global.MerchantUltimate.ShipmentWarranty)
                         If w Is Nothing OrElse Not w.Button1.Enabled Then Return
                         If Not quoted Then
                             quoted = True
                             w.ShipmentFormCB.SelectedValue = 34
                             FormContext.Install(w)
                             w.Button1.PerformClick()
                         Else
                             Dim saver = w.DataGridViewSrEnvios.Rows.Cast(Of DataGridViewRow).FirstOrDefault(Function(r) CStr(r.Cells("service_level_name").Value) = "FEDEX_EXPRESS_SAVER")
                             If saver Is Nothing Then
                                 w.Close()
                                 Return
                             End If
                             saver.Cells("chk").Value = True
                             w.btnCreateLabel.PerformClick()
                         End If
                     End Sub
        Using dialogs As New Dialogs(answer)
            form.Show()
            form.MainTab.SelectedTab = form.TabPage4
            form.BtnShippmentWarranty.PerformClick()
            Assert.Contains(dialogs.Shown, Function(m) m.Contains("guia de garantia"))
            Dim tracking As String = Sql("SELECT tracking_number FROM shipping_label_info WHERE sale_order_id = @p0 AND shipment_type = 3", so)
            Assert.NotEmpty(tracking)
            Assert.Equal(tracking, form.WarrantyDataGridView.Rows(0).Cells("tracking_number").Value)
            form.Close()
        End Using
    End Sub

    ' Bitacora Facturacion Listo, Aplicar with "Fac. Cliente Final/Descuento": the discount asked
    ' for becomes one invoice of the ticked order at the stand-in Listo service.
    <Fact>
    Public Sub DiscountInvoiceOfTheTickedOrderIsSentToListo()
        Sql("INSERT INTO sale_order_header (sale_order_id, customer_id, user_id, carrier_id, reference_order_number, shipping_id_number, mediation_status) VALUES (@p0, 27, 1, 1, CONCAT('REF-', @p0), '', '')", so)
        Sql("INSERT INTO sale_order_detail (sale_order_detail_id, sale_order_id, product_id, quantity, date_add) VALUES (@p0, @p0, 1002, 1, NOW())", so)
        Dim answer = Sub(f As Form)
                         Dim amount = TryCast(f, Global.MerchantUltimate.ListoCantidadDescuento)
                         If amount Is Nothing Then Return
                         amount.TexCantidadNC.Text = "116"
                         amount.BtnAceptar.PerformClick()
                     End Sub
        Aplicar("Fac. Cliente Final/Descuento", answer, so)
        Assert.Equal("116.00|REF-" & so, Sql("SELECT CONCAT(invoice_total, '|', reference_order_number) FROM listo_request WHERE sale_order_id = @p0", so))
        Assert.Equal("OK: ENVIADO A LISTO", Sql("SELECT response_str FROM autofactura_request WHERE sale_order_id = @p0", so))
    End Sub

    ' An order (id) of the customer with one line of the product, carrier 1, as the list shows it.
    Private Shared Sub ListoOrder(id As Integer, customer As Integer, product As Integer, quantity As Integer, price As Decimal)
        Sql("INSERT INTO sale_order_header (sale_order_id, customer_id, user_id, carrier_id, reference_order_number, shipping_id_number, mediation_status) VALUES (@p0, @p1, 1, 1, CONCAT('REF-', @p0), '', '')", id, customer)
        ListoLine(id, id, product, quantity, price)
    End Sub

    Private Shared Sub ListoLine(detail As Integer, id As Integer, product As Integer, quantity As Integer, price As Decimal)
        Sql("INSERT INTO sale_order_detail (sale_order_detail_id, sale_order_id, product_id, sale_order_status_id, quantity, unit_price_tax_inc, date_add) VALUES (@p0, @p1, @p2, 7, @p3, @p4, NOW())", detail, id, product, quantity, price)
    End Sub

    ' Bitacora Facturacion Listo as the menu opens it: the orders searched, their rows ticked, the
    ' action applied (Aplicar) and its dialogs answered by answer; the messages shown.
    Private Function Aplicar(action As String, answer As Action(Of Form), ParamArray orders() As Integer) As List(Of String)
        TestKit.LogIn()
        Dim form = Forms.BitacoraFacturacionListo
        Using dialogs As New Dialogs(answer)
            form.Show()
            form.CustomerIdLB.SelectedIndex = 0
            form.SearchTxt.Text = String.Join(",", orders)
            form.Button3.PerformClick()
            For Each row As DataGridViewRow In form.DataGridView1.Rows
                row.Cells("chk").Value = True
            Next
            form.ActionMerchantCB.SelectedValue = action
            form.Button2.PerformClick()
            form.Close()
            Return dialogs.Shown
        End Using
    End Function

    ' ListoCantidadNC / ListoCantidadNCPiezas: the first try gives a mistake (an empty amount, one
    ' piece) that the dialog refuses, the next gives value.
    Private Shared Function Amount(value As String) As Action(Of Form)
        Dim tries As Integer = 0
        Return Sub(f As Form)
                   Dim nc = TryCast(f, Global.MerchantUltimate.ListoCantidadNC)
                   Dim pieces = TryCast(f, Global.MerchantUltimate.ListoCantidadNCPiezas)
                   If nc Is Nothing AndAlso pieces Is Nothing Then Return
                   Dim text As String = If(tries > 0, value, If(pieces Is Nothing, "", "1"))
                   tries += 1
                   If pieces Is Nothing Then
                       nc.TexCantidadNC.Text = text
                       nc.BtnAceptar.PerformClick()
                   Else
                       pieces.TexCantidadNC.Text = text
                       pieces.BtnAceptar.PerformClick()
                   End If
               End Sub
    End Function

    ' AltaClienteListo filled for the final customer rfc (regime 605, form 04, PUE, G03); the
    ' dialogs after it are answered by next.
    Private Shared Function Customer(rfc As String, [next] As Action(Of Form)) As Action(Of Form)
        Return Sub(f As Form)
                   Dim alta = TryCast(f, Global.MerchantUltimate.AltaClienteListo)
                   If alta Is Nothing Then
                       [next](f)
                       Return
                   End If
                   alta.TexRFC.Text = rfc
                   alta.TexName.Text = "CLIENTE " & rfc
                   alta.TexMail.Text = "cliente@correo.mx"
                   alta.TexCP.Text = "06000"
                   alta.CmbRegimen.SelectedIndex = 2
                   alta.CmbFormaPago.SelectedIndex = 3
                   alta.CmbMetodoPago.SelectedIndex = 0
                   alta.CmbUsocfdi.SelectedIndex = 2
                   alta.BtnAgregarCliente.PerformClick()
               End Sub
    End Function

    ' DataInvoiceListo answered with the item of its list at index.
    Private Shared Function Choice(index As Integer) As Action(Of Form)
        Return Sub(f As Form)
                   Dim data = TryCast(f, Global.MerchantUltimate.DataInvoiceListo)
                   If data Is Nothing Then Return
                   data.CmbFormaPago.SelectedIndex = index
                   data.BtnAceptar.PerformClick()
               End Sub
    End Function

    Private Shared Function Invoices(ParamArray orders() As Integer) As String
        Return Sql("SELECT GROUP_CONCAT(CONCAT_WS('|', sale_order_id, invoice_client_name, invoice_total, status) ORDER BY id SEPARATOR ', ') FROM listo_request WHERE sale_order_id IN (@p0, @p1)", orders(0), orders(orders.Length - 1))
    End Function

    ' "Fac. Listo Global": each ticked line gets its own general public invoice when its customer
    ' invoices by hand (20); a customer outside LISTO_CUST_ID_ACTIVE_MANUAL (27) gets none.
    <Fact>
    Public Sub GlobalInvoicesEachLineOfTheManualCustomers()
        ListoOrder(so, 20, 1001, 2, 116D)
        ListoOrder(so + 1, 27, 1003, 1, 399D)
        Aplicar("Fac. Listo Global", Nothing, so, so + 1)
        Assert.Equal(so & "|Publico General|232.00|1", Invoices(so, so + 1))
        Assert.Equal("OK: ENVIADO A LISTO ASIGNACION MANUAL", Sql("SELECT response_str FROM autofactura_request WHERE sale_order_id = @p0", so))
    End Sub

    ' "Fac. Cliente Final": the customer registered in AltaClienteListo and the payment form chosen
    ' in DataInvoiceListo; both lines of the order are invoiced to it and mailed through Listo.
    <Fact>
    Public Sub FinalCustomerInvoiceGoesToTheRegisteredCustomer()
        Dim rfc As String = "GOMA" & (so Mod 1000000).ToString("000000") & "AB1"
        ListoOrder(so, 27, 1001, 3, 232D)
        ListoLine(so + 1, so, 1002, 1, 549D)
        Aplicar("Fac. Cliente Final", Customer(rfc, Choice(2)), so)
        Assert.Equal(so & "|CLIENTE " & rfc & "|696.00|1, " & so & "|CLIENTE " & rfc & "|549.00|1", Invoices(so))
        Assert.Equal("605|06000", Sql("SELECT CONCAT(reg_fis_customer, '|', cp_customer) FROM listo_customer WHERE rfc = @p0", rfc))
        Using wc As New Net.WebClient
            wc.Headers("Authorization") = "Token " & Sql("SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_TOKEN_PROD'")
            Dim xml As String = wc.DownloadString(Sql("SELECT invoice_xml_url FROM listo_request WHERE sale_order_id = @p0 LIMIT 1", so))
            Assert.Contains("FormaPago=""28""", xml)
            Assert.Contains("<cfdi:Receptor Rfc=""" & rfc & """ Nombre=""CLIENTE " & rfc & """ DomicilioFiscalReceptor=""06000"" RegimenFiscalReceptor=""605"" UsoCFDI=""G03"" />", xml)
        End Using
        Assert.Equal("2", Sql("SELECT COUNT(*) FROM pcg_request p JOIN listo_request l ON l.invoice_id = p.sale_order_id WHERE l.sale_order_id = @p0 AND p.source = 'Merch Listo_Mail' AND p.response_str = ''", so))
    End Sub

    ' "Nota de Credito": an empty amount is refused by ListoCantidadNC; the amount given then makes
    ' one credit note of both ticked orders.
    <Fact>
    Public Sub CreditNoteOfTheAmountCoversTheTickedOrders()
        ListoOrder(so, 20, 1001, 1, 116D)
        ListoOrder(so + 1, 20, 1003, 1, 399D)
        Assert.Contains(Aplicar("Nota de Credito", Amount("58"), so, so + 1), Function(m) m.EndsWith(": Debe de introducir una cantidad valida"))
        Assert.Equal(so & "|Publico General|116.00|1, " & (so + 1) & "|Publico General|116.00|1", Invoices(so, so + 1))
        Assert.Equal("1", Sql("SELECT COUNT(DISTINCT UUID) FROM listo_request WHERE sale_order_id IN (@p0, @p1)", so, so + 1))
    End Sub

    ' "Nota Credito/Parcialidad": one piece is refused by ListoCantidadNCPiezas; two pieces credit
    ' twice each line's unit price.
    <Fact>
    Public Sub PartialCreditNoteCreditsThePiecesOfEachLine()
        ListoOrder(so, 20, 1001, 3, 232D)
        ListoLine(so + 1, so, 1002, 1, 549D)
        Assert.Contains(Aplicar("Nota Credito/Parcialidad", Amount("2"), so), Function(m) m.EndsWith(": La Cantidad debe de ser mayor a 1"))
        Assert.Equal(so & "|Publico General|1562.00|1, " & so & "|Publico General|1562.00|1", Invoices(so))
    End Sub

    ' "Nota Credito/Cliente Final": the credit note of the amount goes to the registered customer;
    ' with the registration cancelled nothing is sent.
    <Fact>
    Public Sub FinalCustomerCreditNoteGoesToTheRegisteredCustomer()
        ListoOrder(so, 20, 1001, 1, 116D)
        ListoOrder(so + 1, 20, 1003, 1, 399D)
        Aplicar("Nota Credito/Cliente Final", Sub(f) TryCast(f, Global.MerchantUltimate.AltaClienteListo)?.BtnCancelar.PerformClick(), so, so + 1)
        Assert.Equal("", Invoices(so, so + 1))
        Aplicar("Nota Credito/Cliente Final", Customer("XEXX010101000", Amount("87")), so, so + 1)
        Assert.Equal(so & "|CLIENTE XEXX010101000|174.00|1, " & (so + 1) & "|CLIENTE XEXX010101000|174.00|1", Invoices(so, so + 1))
    End Sub

    ' "Cancelacion Factura": the reason chosen in DataInvoiceListo goes to Listo for each ticked
    ' order's invoice, which both sides then hold as pre-cancelled.
    <Fact>
    Public Sub CancellationLeavesTheInvoicesPreCancelled()
        ListoOrder(so, 20, 1001, 1, 116D)
        ListoOrder(so + 1, 20, 1003, 1, 399D)
        Aplicar("Fac. Listo Global", Nothing, so, so + 1)
        Aplicar("Cancelacion Factura", Choice(1), so, so + 1)
        Assert.Equal(so & "|Publico General|116.00|2, " & (so + 1) & "|Publico General|399.01|2", Invoices(so, so + 1))
        Using wc As New Net.WebClient
            wc.Headers("Authorization") = "Token " & Sql("SELECT value FROM m_configuration WHERE name = 'ENDPOINT_LISTO_TOKEN_PROD'")
            Dim ids As String = Sql("SELECT GROUP_CONCAT(invoice_id) FROM listo_request WHERE sale_order_id IN (@p0, @p1)", so, so + 1)
            Dim export = Newtonsoft.Json.Linq.JObject.Parse(wc.DownloadString(Api & "/listo/api/invoices/export_json?ids=" & ids))
            Assert.Equal({"PRE_CANCELADA", "PRE_CANCELADA"}, export("results").Select(Function(r) CStr(r("status"))).ToArray())
        End Using
    End Sub

    ' "Cancelacion Factura" backed out of in DataInvoiceListo (a reason chosen, then Cancelar): the
    ' invoice stays issued.
    <Fact>
    Public Sub CancellationBackedOutOfLeavesTheInvoice()
        ListoOrder(so, 20, 1001, 1, 116D)
        Aplicar("Fac. Listo Global", Nothing, so)
        Dim backOut = Sub(f As Form)
                          Dim data = TryCast(f, Global.MerchantUltimate.DataInvoiceListo)
                          If data Is Nothing Then Return
                          data.CmbFormaPago.SelectedIndex = 1
                          data.BtnCancelar.PerformClick()
                      End Sub
        Aplicar("Cancelacion Factura", backOut, so)
        Assert.Equal(so & "|Publico General|116.00|1", Invoices(so))
    End Sub

    ' Kit tab, Aplicar with OnHold on an order with no shipping id (as Ventas > Nueva makes it):
    ' the line goes on hold.
    <Fact>
    Public Sub KitOfAnOrderWithoutShippingIdGoesOnHold()
        Dim form = OpenOrder()
        form.ShippingIdNumberTxt.Text = ""
        form.QuantityTxt.Text = "1"
        Using New Dialogs()
            form.Show()
            form.ActionSaleDetailCB.SelectedIndex = form.ActionSaleDetailCB.Items.Cast(Of Object).ToList().FindIndex(Function(i) i.Text = "OnHold")
            ' OpenOrder took the kit tab away (its line is no kit): its Aplicar's handler is called.
            Raise(form, "Button5_Click", form.BtnAsignarKit, EventArgs.Empty)
            form.Close()
        End Using
        Assert.Equal("3", Sql("SELECT sale_order_status_id FROM sale_order_detail WHERE sale_order_detail_id = @p0", so))
    End Sub

    ' Info tab "Sku" on an order opened from another list while Salidas is not open: the line
    ' takes the new product, the change is commented and the form closes.
    <Fact>
    Public Sub SkuIsChangedAndCommentedWithoutTheSalidasList()
        Dim form = OpenOrder()
        Forms.WarehouseDeliveryOrderList = Nothing
        Dim answer = Sub(f As Form)
                         If f.Modal AndAlso f IsNot form AndAlso f.Controls.OfType(Of TextBox).Any() Then
                             f.Controls.OfType(Of TextBox).First().Text = "1004"
                             f.AcceptButton.PerformClick()
                         End If
                     End Sub
        Using New Dialogs(answer)
            form.Show()
            form.BtnChangeSku.PerformClick()
        End Using
        Assert.True(form.IsDisposed)
        Assert.Equal("1004|Cambio de Sku:1002 -> 1004", Sql("SELECT CONCAT(d.product_id, '|', c.comments) FROM sale_order_detail d JOIN sale_order_comments c ON c.sale_order_id = d.sale_order_id WHERE d.sale_order_detail_id = @p0", so))
    End Sub

    ' Guia Retorno: a return label PDF loaded by hand (file, tracking number, carrier) becomes a
    ' return label of the order.
    <Fact>
    Public Sub ReturnLabelIsLoadedFromAPdf()
        Dim form = OpenOrder()
        Dim pdf As String = IO.Path.Combine(IO.Path.GetTempPath(), "guia-" & so & ".pdf")
        IO.File.WriteAllText(pdf, "%PDF-1.4 guia de retorno")
        Dim answer = Sub(f As Form)
                         Dim carriers = TryCast(f, Global.MerchantUltimate.WarehouseCancelationList)
                         If carriers IsNot Nothing Then
                             carriers.ListBox1.SelectedValue = 1
                             carriers.Button1.PerformClick()
                         ElseIf f.Modal AndAlso f IsNot form Then
                             ' Mono's file dialog (file name box, Open) or the InputBox (text box, OK).
                             Dim name = f.Controls.OfType(Of ComboBox).FirstOrDefault(Function(c) c.Text = "OpenFileDialog1")
                             If name IsNot Nothing Then
                                 name.Text = pdf
                                 f.Controls.OfType(Of Button).First(Function(b) b.Text = "Open").PerformClick()
                             ElseIf f.Controls.OfType(Of TextBox).Any() Then
                                 f.Controls.OfType(Of TextBox).First().Text = "RET" & so
                                 f.AcceptButton.PerformClick()
                             End If
                         End If
                     End Sub
        Using New Dialogs(answer)
            form.Show()
            form.MainTab.SelectedTab = form.TabPage5
            form.btnGuiasRetorno.PerformClick()
            ' Back on its tab, the return labels are listed again.
            form.MainTab.SelectedTab = form.TabPage1
            form.MainTab.SelectedTab = form.TabPage5
            Assert.Equal("RET" & so, form.DataGridViewReturnLabel.Rows(0).Cells("tracking_number").Value)
            form.Close()
        End Using
        Assert.Equal("Fedex|2", Sql("SELECT CONCAT(carrier_name, '|', shipment_type) FROM shipping_label_info WHERE sale_order_id = @p0 AND tracking_number = @p1", so, "RET" & so))
        Assert.Equal("%PDF-1.4 guia de retorno", Text.Encoding.ASCII.GetString(Convert.FromBase64String(Sql("SELECT tracking_base64 FROM sale_order_tracking_number WHERE sale_order_id = @p0", so))).TrimEnd(ChrW(0)))
    End Sub

End Class
