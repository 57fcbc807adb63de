' The accounting, log, refund, return and RedPack folio forms, created as the program creates
' them (the My.Forms default instance), against the MariaDB that .ci/run loaded. Each test makes its
' own rows under fresh ids; the forms' message boxes are answered by MessageBoxes.
Public Class AccountingFormsTests

    Private ReadOnly n As Integer = 600000000 + Rnd.Next(100000000)

    Public Sub New()
        Forms.MDIParent1.UserID_lbl.Text = "1"
    End Sub

    ' Closes the message boxes the forms show (under Mono a message box is a form) and keeps their
    ' captions; the first other modal form is handed to OnModal, once, from the message loop.
    Private NotInheritable Class MessageBoxes
        Implements IDisposable
        Public ReadOnly Shown As New List(Of String)
        Public OnModal As Action(Of Form)
        Private WithEvents Tick As New Timer With {.Interval = 100, .Enabled = True}
        Private Sub Tick_Tick(sender As Object, e As EventArgs) Handles Tick.Tick
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                If f.GetType().Name.Contains("MessageBox") Then
                    Shown.Add(f.Text)
                    f.Close()
                ElseIf f.Modal AndAlso OnModal IsNot Nothing Then
                    Dim handler = OnModal
                    OnModal = Nothing
                    f.BeginInvoke(Sub() handler(f))
                End If
            Next
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            Tick.Dispose()
        End Sub
    End Class

    Private Shared Function Column(grid As DataGridView, name As String) As String()
        Return grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) Convert.ToString(r.Cells(name).Value)).ToArray()
    End Function

    ' A purchase order n of supplier 1 (total 116, type 1) with two lines: 1002 x2 (1 received) and
    ' 1004 x1, at 58.
    Private Sub NewPurchaseOrder(Optional type_id As Integer = 1, Optional status_id As Integer = 1)
        Sql("INSERT INTO purchase_order_header (purchase_order_id, supplier_id, purchase_order_status_id, purchase_type_id, total_tax_inc, user_id, date_add) VALUES (@p0, 1, @p2, @p1, 116, 1, NOW())", n, type_id, status_id)
        Sql("INSERT INTO purchase_order_detail (purchase_order_detail_id, purchase_order_id, product_id, quantity, quantity_received, unit_cost_tax_inc) VALUES (@p0, @p0, 1002, 2, 1, 58), (@p0 + 1, @p0, 1004, 1, 0, 58)", n)
    End Sub

    ' An order n of channel (customer) 27 with lines 1002 x2 at 100 (cost 60) and 1004 x1 at 50
    ' (cost 30), the second cancelled (5).
    Private Sub NewSaleOrder(Optional customer_id As Integer = 27)
        Sql("INSERT INTO sale_order_header (sale_order_id, customer_id, user_id, reference_order_number, tracking_number, date_add) VALUES (@p0, @p1, 1, CONCAT('R', @p0), CONCAT('T', @p0), NOW())", n, customer_id)
        Sql("INSERT INTO sale_order_detail (sale_order_detail_id, sale_order_id, product_id, sale_order_status_id, quantity, unit_price_tax_inc, unit_cost_tax_inc) VALUES (@p0, @p0, 1002, 1, 2, 100, 60), (@p0 + 1, @p0, 1004, 5, 1, 50, 30)", n)
    End Sub

    <Fact>
    Public Sub PurchasesLogListsTheLinesOfAnOrder()
        NewPurchaseOrder()
        Dim form = Forms.BitacoraCompras
        form.Show()
        form.SearchTxt.Text = n.ToString()
        form.Button3.PerformClick()
        Assert.Equal({"BAT-002", "FRE-004"}, Column(form.DataGridView1, "seller_sku"))
        Assert.Equal((174D).ToString("0,0.00"), form.TXTTotalAmount.Text)
        form.Close()
    End Sub

    ' A line whose invoiced amount is left empty is invoiced at what was received of it. The
    ' amount typed in is still being edited when Asignar is clicked.
    <Fact>
    Public Sub SupplierInvoiceIsGivenToTheTickedLines()
        NewPurchaseOrder()
        Using boxes As New MessageBoxes
            Dim form = Forms.AccountingInvoiceList
            form.Show()
            form.SearchTxt.Text = n.ToString()
            form.Button3.PerformClick()
            form.DataGridView1.Rows(0).Cells("chk").Value = True
            form.DataGridView1.Rows(1).Cells("chk").Value = True
            form.DataGridView1.Rows(1).Cells("invoice_amount").Value = 60D
            form.DataGridView1.CurrentCell = form.DataGridView1.Rows(1).Cells("invoice_amount")
            form.DataGridView1.BeginEdit(True)
            form.InvoiceNbrTxt.Text = "F-" & n
            form.Button2.PerformClick()
            form.Close()
        End Using
        Assert.Equal("F-" & n & "|58.00,F-" & n & "|60.00", Sql("SELECT GROUP_CONCAT(CONCAT(invoice_nbr, '|', invoice_amount) ORDER BY purchase_order_detail_id) FROM purchase_order_detail WHERE purchase_order_id = @p0", n))
    End Sub

    ' BalancesMK "Procesar" the first time, with nothing in its log yet: the Mercado Libre balance
    ' is processed and the dates logged. (Limpiar y Cargar, which enables it, needs the SSH host.)
    <Fact>
    Public Sub FirstBalanceIsProcessedAndLogged()
        Sql("DELETE FROM bitacora_carga_balance_ml")
        Using boxes As New MessageBoxes
            Dim form = Forms.BalancesMK
            form.Show()
            form.dtpfechainicio.Value = New Date(2023, 8, 1)
            form.dtpfechafin.Value = New Date(2023, 8, 31)
            form.BtnProcesar.Enabled = True
            form.BtnProcesar.PerformClick()
            form.Close()
        End Using
        Assert.Equal("2023-08-01|2023-08-31|PROCESADO", Sql("SELECT CONCAT(date_inicio, '|', date_final, '|', status) FROM bitacora_carga_balance_ml"))
    End Sub

    ' BalancesMK "Procesar" once August is logged: a range that starts on its last day (the picker
    ' keeps the time of day) or that encloses it is refused.
    <Fact>
    Public Sub BalanceOverALoggedMonthIsRefused()
        Sql("DELETE FROM bitacora_carga_balance_ml")
        Sql("INSERT INTO bitacora_carga_balance_ml (date_inicio, date_final, status, user_id) VALUES ('2023-08-01', '2023-08-31', 'PROCESADO', 1)")
        Using boxes As New MessageBoxes
            Dim form = Forms.BalancesMK
            form.Show()
            form.BtnProcesar.Enabled = True
            For Each range In {({New Date(2023, 8, 31, 14, 0, 0), New Date(2023, 9, 30)}), ({New Date(2023, 7, 1), New Date(2023, 9, 30)})}
                form.dtpfechainicio.Value = range(0)
                form.dtpfechafin.Value = range(1)
                form.BtnProcesar.PerformClick()
            Next
            form.Close()
            Assert.Equal({"Error", "Error"}, boxes.Shown)
        End Using
        Assert.Equal("1", Sql("SELECT COUNT(*) FROM bitacora_carga_balance_ml"))
    End Sub

    ' BalancesMK "Limpiar y Cargar" for August 2023 while the files do not reach the SSH host (none
    ' runs here): the month's billing rows stay.
    <Fact>
    Public Sub FailedUploadKeepsTheMonthsBilling()
        Dim bill As String = IO.Path.Combine(IO.Path.GetTempPath(), "BILL_" & n & ".xlsx")
        IO.File.WriteAllText(bill, "")
        Sql("INSERT INTO m_bml_billing (Fecha_del_cargo, reference_order_number, monto) VALUES ('2023-08-15', @p0, 10)", n)
        ' On the culture MDIParent1_Load gives the program (the period's start is read as dd/MM/yyyy).
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-MX")
        Try
            Using d As New Dialogs With {.FileName = bill}
                Dim form = Forms.BalancesMK
                form.Show()
                form.CmbAño.SelectedIndex = 1
                form.CmbMes.SelectedIndex = 7
                form.BtnFile5.PerformClick()
                form.TexMov.Text = bill
                form.TexLib.Text = bill
                form.TexTrans.Text = bill
                form.TexCobr.Text = bill
                form.BtnLimpiar.PerformClick()
                form.Close()
                Assert.Equal({"Error en el proceso de Carga/Limpiar; Contacte al administrador"}, d.Shown)
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
        Assert.Equal("1", Sql("SELECT COUNT(*) FROM m_bml_billing WHERE reference_order_number = @p0", n))
    End Sub

    ' The order (116) is paid once an advance (50) and a pay note (66) cover it.
    <Fact>
    Public Sub PayNoteThatCoversTheOrderMarksItPaid()
        NewPurchaseOrder()
        Sql("INSERT INTO purchase_order_payment (purchase_order_id, payment_type_id, amount) VALUES (@p0, 1, 50)", n)
        Using boxes As New MessageBoxes
            Dim form = Forms.AccountingPaynoteList
            form.Show()
            form.PurchaseOrderIdTxt.Text = n.ToString()
            form.FolioTxt.Text = "NP-" & n
            form.AmountTxt.Text = "66"
            form.Button1.PerformClick()
            Assert.Equal({"NP-" & n}, Column(form.DataGridView1, "folio").Where(Function(f) f = "NP-" & n).ToArray())
            form.Close()
        End Using
        Assert.Equal("2", Sql("SELECT payment_status_id FROM purchase_order_header WHERE purchase_order_id = @p0", n))
    End Sub

    ' An advance goes only on an order whose goods have not all arrived.
    <Fact>
    Public Sub AdvanceIsRefusedOnACompletedOrder()
        NewPurchaseOrder(status_id:=2)
        Using boxes As New MessageBoxes
            Dim form = Forms.AccountingAdvanceSupplierList
            form.Show()
            form.PurchaseOrderIdTxt.Text = n.ToString()
            form.AmountTxt.Text = "50"
            form.Button1.PerformClick()
            form.Close()
            Assert.Equal({"Error"}, boxes.Shown)
        End Using
        Assert.Equal("0", Sql("SELECT COUNT(*) FROM purchase_order_payment WHERE purchase_order_id = @p0", n))
    End Sub

    ' Menu Facturacion > Nota de credito (modal).
    <Fact>
    Public Sub CreditNoteIsSavedAndTheDialogCloses()
        NewPurchaseOrder()
        Dim result As DialogResult
        Using boxes As New MessageBoxes
            boxes.OnModal = Sub(f)
                                Dim dialog = DirectCast(f, Global.MerchantUltimate.AccountingCreditNote)
                                dialog.PurchaseOrderIdTxt.Text = n.ToString()
                                dialog.FolioTxt.Text = "NC-" & n
                                dialog.AmountTxt.Text = "16"
                                dialog.BtnGuardar.PerformClick()
                            End Sub
            result = Forms.AccountingCreditNote.ShowDialog()
        End Using
        Assert.Equal(DialogResult.OK, result)
        Assert.Equal("3|NC-" & n & "|16.00|1", Sql("SELECT CONCAT(payment_type_id, '|', folio, '|', amount, '|', user_id) FROM purchase_order_payment WHERE purchase_order_id = @p0", n))
    End Sub

    <Fact>
    Public Sub DropPurchaseListShowsTheSaleAndWhatIsOwed()
        NewPurchaseOrder(type_id:=10)
        NewSaleOrder()
        Sql("UPDATE sale_order_detail SET flag = @p0 WHERE sale_order_id = @p0", n)
        Sql("INSERT INTO purchase_order_payment (purchase_order_id, payment_type_id, amount) VALUES (@p0, 2, 16)", n)
        Dim form = Forms.AccountingPurchaseOrderList
        form.Show()
        form.SearchTxt.Text = n.ToString()
        form.Button3.PerformClick()
        Assert.Equal(1, form.DataGridView1.Rows.Count)
        Assert.Equal("R" & n & "|100.00", form.DataGridView1.Rows(0).Cells("reference_order_number").Value & "|" & CDec(form.DataGridView1.Rows(0).Cells("balance_due").Value).ToString("0.00", Globalization.CultureInfo.InvariantCulture))
        form.Close()
    End Sub

    ' The day's sale less its cancelled lines.
    <Fact>
    Public Sub SalesCloseGivesTheDaysNetSalePerChannel()
        Sql("INSERT INTO customer (customer_id, customer_name, enable) VALUES (@p0, CONCAT('Canal ', @p0), 1)", n)
        NewSaleOrder(n)
        Dim form = Forms.BitacoraCierreVentas
        form.Show()
        form.CustomerIdCB.SelectedValue = n
        form.Button3.PerformClick()
        Dim row = form.DataGridView1.Rows(0)
        Assert.Equal(1, form.DataGridView1.Rows.Count)
        Assert.Equal("1|2|3|250|50|200", String.Join("|", {"pedidos", "partidas", "piezas", "total_venta", "total_cancelado", "venta_neta"}.Select(Function(c) CDec(row.Cells(c).Value).ToString("0"))))
        form.Close()
    End Sub

    ' Sold 200 at a cost of 120, less commission 20, charges 5, shipping 10 and a refund of 15.
    <Fact>
    Public Sub FinanceLogGivesWhatIsLeftOfAnOrder()
        NewSaleOrder()
        Sql("INSERT INTO sale_order_statement (sale_order_id, comission, charges, shipping_charge) VALUES (@p0, 20, 5, 10)", n)
        Sql("INSERT INTO sale_order_pays (sale_order_id, payment_id, mount) VALUES (@p0, 1, 150), (@p0, 2, 50)", n)
        Sql("INSERT INTO sale_order_refunds (sale_order_id, Total) VALUES (@p0, 15)", n)
        Dim form = Forms.BitacoraFinanzas
        form.Show()
        form.SearchTxt.Text = n.ToString()
        form.Button3.PerformClick()
        Dim row = form.DataGridView1.Rows(0)
        Assert.Equal("200|120|200|15|30", String.Join("|", {"total_venta", "total_costo", "pagos", "reembolsos", "utilidad"}.Select(Function(c) CDec(row.Cells(c).Value).ToString("0"))))
        form.Close()
    End Sub

    ' Log Resumen: a day's requests of one origin; a double-click opens them in Log Detalle.
    <Fact>
    Public Sub LogSummaryCountsTheDaysRequestsAndOpensThem()
        Dim source = "Test " & n
        Sql("INSERT INTO pcg_request (request_str, response_str, purchase_order_id, sale_order_id, source, user_id, date_created) VALUES ('a', 'b', '0', @p0, @p1, 1, NOW()), ('c', 'd', '0', @p0, @p1, 1, NOW()), ('e', 'f', '0', @p0 + 1, @p1, 1, NOW())", n, source)
        Dim form = Forms.Log
        form.Show()
        form.SourceCB.SelectedValue = source
        form.Button3.PerformClick()
        Assert.Equal("3|2", form.DataGridView1.Rows(0).Cells("peticiones").Value.ToString() & "|" & form.DataGridView1.Rows(0).Cells("pedidos").Value.ToString())
        form.DataGridView1.CurrentCell = form.DataGridView1.Rows(0).Cells("source")
        form.GetType().GetMethod("DataGridView1_CellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form, {form.DataGridView1, New DataGridViewCellEventArgs(2, 0)})
        Assert.Equal(3, Forms.TrackingLog.DataGridView1.Rows.Count)
        Forms.TrackingLog.Close()
        form.Close()
    End Sub

    ' Log Detalle: an order's status changes and requests in time order; a double-click shows a
    ' request and its response.
    <Fact>
    Public Sub TrackingLogShowsAnOrdersHistory()
        Sql("INSERT INTO sale_order_tracking (sale_order_id, sale_order_status_id, user_id, date_created) VALUES (@p0, 1, 1, NOW() - INTERVAL 2 HOUR), (@p0, 7, 1, NOW())", n)
        Sql("INSERT INTO pcg_request (request_str, response_str, purchase_order_id, sale_order_id, source, user_id, date_created) VALUES ('{""guia"":1}', '{""ok"":true}', '0', @p0, 'Fedex', 1, NOW() - INTERVAL 1 HOUR)", n)
        Dim form = Forms.TrackingLog
        form.Show()
        form.SearchTxt.Text = n.ToString()
        form.Button3.PerformClick()
        Assert.Equal({"Estatus", "Fedex", "Estatus"}, Column(form.DataGridView1, "source"))
        form.DataGridView1.CurrentCell = form.DataGridView1.Rows(1).Cells("source")
        form.GetType().GetMethod("DataGridView1_CellDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form, {form.DataGridView1, New DataGridViewCellEventArgs(3, 1)})
        Assert.Equal("{""guia"":1}|{""ok"":true}", form.RequestTxt.Text & "|" & form.ResponseTxt.Text)
        form.Close()
    End Sub

    ' A non-bank refund (Refund_Invoice saves bank row 93) lists its bank as N/A.
    <Fact>
    Public Sub RefundListShowsTheRefundsOfAnOrder()
        NewSaleOrder()
        Sql("INSERT INTO sale_order_refunds (sale_order_id, payment_id, TipoDevolucion, Total, CLABE, bank_id, FechaSolicitudDevolucion, CantidadDevolver, user_created, status_refund) VALUES (@p0, '12', 'P', 100, '999999999999999999', 93, NOW(), 1, 1, 6)", n)
        Dim form = Forms.Refund_List
        form.Show()
        form.SearchTxt.Text = "R" & n
        form.TipoCB.SelectedIndex = 2
        form.Button3.PerformClick()
        Assert.Equal({n.ToString()}, Column(form.DataGridView1, "sale_order_id"))
        Assert.Equal({"N/A"}, Column(form.DataGridView1, "bank_name"))
        Assert.Equal((100D).ToString("0,0.00"), form.TXTTotalAmount.Text)
        form.Close()
    End Sub

    ' Nuevo Reembolso, T-TOTAL of the order's line (2 pieces at 100) by a non-bank method (01, bank
    ' row 93): the whole line is refunded.
    <Fact>
    Public Sub TotalRefundIsThePiecesTimesThePrice()
        NewSaleOrder()
        Using boxes As New MessageBoxes
            Dim form = Forms.Refund_Invoice
            form.Show()
            form.SearchTxt.Text = n.ToString()
            form.Btnbuscar.PerformClick()
            form.BtnCrear.PerformClick()
            form.CmbDevolucion.SelectedIndex = 0
            form.CmbReembolso.SelectedIndex = 0
            form.BtnGuardar.PerformClick()
            form.Close()
        End Using
        Assert.Equal("200.00|2", Sql("SELECT CONCAT(Total, '|', CantidadDevolver) FROM sale_order_refunds WHERE sale_order_id = @p0", n))
    End Sub

    ' ReturnList "Nuevo": the return is created for the order of its reference, and opens again
    ' with what was saved.
    <Fact>
    Public Sub NewReturnIsCreatedAndOpensAgain()
        NewSaleOrder()
        Dim id As String
        Using boxes As New MessageBoxes
            Dim form = Forms.ReturnsForm
            form.SourceLBL.Text = "1"
            form.Show()
            form.ReferenceOrderTxt.Text = "R" & n
            form.SellerSkuTxt.Text = "BAT-002"
            form.QuantityTxt.Text = "1"
            form.TrackingNumberTxt.Text = "DEV" & n
            form.ChannelCB.SelectedValue = 2
            form.CarrierCB.SelectedValue = 1
            form.ReasonCB.SelectedValue = 3
            form.CommentsTxt.Text = "caja rota"
            form.BtnGuardar.PerformClick()
            id = form.ReturnIdTXT.Text
            Assert.True(form.IsDisposed)
        End Using
        Assert.Equal("1002|R" & n & "|2|1|1|3|7|caja rota", Sql("SELECT CONCAT(product_id, '|', reference_order_number, '|', channel_id, '|', carrier_id, '|', current_status, '|', reason_id, '|', merchandise_state_id, '|', comments) FROM `return` WHERE id_return = @p0 AND tracking_number = @p1", id, "DEV" & n))
        Assert.Equal("1", Sql("SELECT COUNT(*) FROM return_header WHERE sale_order_id = @p0", n))

        Dim again = Forms.ReturnsForm
        again.SourceLBL.Text = "0"
        again.ReturnIdTXT.Text = id
        again.Show()
        Assert.Equal("DEV" & n & "|BAT-002|3", again.TrackingNumberTxt.Text & "|" & again.SellerSkuTxt.Text & "|" & again.ReasonCB.SelectedValue.ToString())
        again.Close()
    End Sub

    ' A range loaded for account 2 adds only the folios it lacks, free and shared.
    <Fact>
    Public Sub RedPackFolioRangeIsLoadedOnce()
        Sql("INSERT INTO sale_order_folio_2 (folio, carrier_id, estatus, user_id_assigned) VALUES (@p0, 6, 0, 1)", n)
        Using boxes As New MessageBoxes
            Dim form = Forms.RedPack
            form.Show()
            form.AccountCB.SelectedIndex = 1
            form.FolioInicialTxt.Text = n.ToString()
            form.FolioFinalTxt.Text = (n + 2).ToString()
            form.Button1.PerformClick()
            form.Close()
        End Using
        Assert.Equal("0|1,1|0,1|0", Sql("SELECT GROUP_CONCAT(CONCAT(estatus, '|', user_id_assigned) ORDER BY folio) FROM sale_order_folio_2 WHERE folio BETWEEN @p0 AND @p0 + 2", n))
    End Sub

End Class
