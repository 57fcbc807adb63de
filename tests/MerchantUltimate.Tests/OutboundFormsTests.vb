' The outbound forms (picking, packing, shipping, pre-orders, fiscal destruction,
' selection dialog, shipment monitor), created as the program creates them and driven through their
' controls and handlers, against the MariaDB that .ci/run loaded. Each test makes its own rows.
Public Class OutboundFormsTests
    Implements IDisposable

    ''' <summary>
    ''' Order id for this test's rows, offset from 800000000 so it stays clear of small existing
    ''' ids; the two detail lines use this id and this id + 1, and one of the picking assertions
    ''' reads the first line back by it.
    ''' </summary>
    Private ReadOnly so As Integer = 800000000 + Rnd.Next(100000000)
    ''' <summary>
    ''' Per-instance marker written as reference order number, tracking number, batch or internal
    ''' reference, so each query and each form search finds only this test's rows.
    ''' </summary>
    Private ReadOnly tag As String = "T" & Rnd.Next(100000000)

    Public Sub New()
        ' User 1 is the id the code reads as the logged-in user; the picking validation assertion
        ' expects user_id 1 on its saved row.
        Forms.MDIParent1.UserID_lbl.Text = "1"
        ' The logged-in user's row as Loginfrm leaves it: warehouse 0 sees every warehouse.
        Dim user As New DataTable()
        user.Columns.Add("warehouse_id", GetType(Integer))
        user.Rows.Add(0)
        ' Replaced rather than added to, so a user table left behind by an earlier test cannot be
        ' read instead.
        ModelUser.ds_userinfo = New DataSet()
        ModelUser.ds_userinfo.Tables.Add(user)
        ' Started before any test body runs, so a modal dialog opened by the first action is
        ' already being answered; Dispose stops it after each test.
        answers = Answering()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Without this the timer of a finished test would keep clicking dialogs opened by the next
        ' one.
        answers.Stop()
    End Sub

    ' While the code under test waits in a modal dialog, answer it: dialogs gets each open modal
    ' form and returns True once it has dealt with it. Message boxes are answered with their first
    ' button (OK / Yes) and their text is kept in shown.
    Private ReadOnly answers As Timer
    ''' <summary>
    ''' Set by a test for its own dialog; when it is Nothing, only message boxes are answered.
    ''' </summary>
    Private dialogs As Func(Of Form, Boolean)
    ''' <summary>
    ''' Filled from the timer on the UI thread, in the order the boxes appeared.
    ''' </summary>
    Private ReadOnly shown As New List(Of String)

    Private Function Answering() As Timer
        ' A WinForms timer ticks through the message loop, which ShowDialog keeps pumping, so the
        ' handler runs while the code under test is blocked in the modal call.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick,
            Sub()
                ' OpenForms is copied first because clicking a button or closing a form changes
                ' the collection while it is being walked.
                For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                    ' Forms the tests opened with Show are not modal and are never touched.
                    If Not f.Modal Then Continue For
                    ' The test's handler is asked first; False lets the same form fall through to
                    ' the message-box check. At most one dialog is dealt with per tick.
                    If dialogs IsNot Nothing AndAlso dialogs(f) Then Exit For
                    If f.GetType().Name.Contains("MessageBox") Then
                        ' Non-button texts joined by spaces, then the caption with no separator: a
                        ' label "Hecho" under the caption "Aviso" is kept as "HechoAviso", so
                        ' tests match with Contains.
                        shown.Add(String.Join(" ", f.Controls.Cast(Of Control)().Where(Function(c) TypeOf c IsNot Button).Select(Function(c) c.Text)) & f.Text)
                        ' The leftmost button is taken as the first one, so a Yes/No box gets Yes.
                        Dim first = f.Controls.OfType(Of Button)().OrderBy(Function(b) b.Left).FirstOrDefault()
                        ' A box with no button is closed instead, so the modal call still returns.
                        If first IsNot Nothing Then first.PerformClick() Else f.Close()
                        Exit For
                    End If
                Next
            End Sub
        t.Start()
        Return t
    End Function

    ' An order (so) of two lines: 1001 x2 and 1003 x1, in the given status, with a tracking number.
    Private Sub NewOrder(status As Integer)
        ' @p0 is so and @p1 is tag, which serves as both the reference order number and the
        ' tracking number; the forms load the order by either one.
        Sql("INSERT INTO sale_order_header (sale_order_id, customer_id, user_id, sale_order_type_id, reference_order_number, shipping_id_number, tracking_number, date_add) VALUES (@p0, 27, 1, 1, @p1, '', @p1, NOW())", so, tag)
        Sql("INSERT INTO sale_order_detail (sale_order_detail_id, sale_order_id, product_id, sale_order_status_id, quantity, date_add) VALUES (@p0, @p0, 1001, @p1, 2, NOW()), (@p0 + 1, @p0, 1003, @p1, 1, NOW())", so, status)
    End Sub

    <Fact>
    Public Sub CancelationListReturnsTheChosenReasonOrCarrier()
        ' Returns False until the list has at least two items, so a list still loading is retried
        ' on a later tick. It then picks the second entry and confirms.
        dialogs = Function(f)
                      Dim dialog = TryCast(f, WarehouseCancelationList)
                      If dialog Is Nothing OrElse dialog.ListBox1.Items.Count < 2 Then Return False
                      dialog.ListBox1.SelectedIndex = 1
                      dialog.Button1.PerformClick()
                      Return True
                  End Function
        ' True makes the list offer cancellation reasons; the second reason is expected to be
        ' "Cancelado por el cliente".
        Forms.WarehouseCancelationList.EsCancelacion = True
        Assert.Equal(DialogResult.OK, Forms.WarehouseCancelationList.ShowDialog())
        Assert.Equal("Cancelado por el cliente", Forms.WarehouseCancelationList.Cancel_Reason)

        ' A separate instance with False lists carriers instead. LIMIT 1, 1 skips one row and
        ' takes one, giving the second active carrier by name, the same position the handler
        ' picks.
        Dim carriers As New WarehouseCancelationList()
        carriers.EsCancelacion = False
        Assert.Equal(DialogResult.OK, carriers.ShowDialog())
        Assert.Equal(Sql("SELECT carrier_id FROM carrier WHERE active = 1 ORDER BY carrier_name LIMIT 1, 1"), carriers.Cancel_Reason)
    End Sub

    <Fact>
    Public Sub PickingValidationSavesTheScannedPiecesUnderTheMerchBatch()
        NewOrder(6)
        ' The order is placed in a batch whose additional batch is tag & "CW"; the validation form
        ' is searched by that additional name.
        Sql("INSERT INTO picking_list (batch, adittional_batch, sale_order_id, warehouse_id, user_id) VALUES (@p0, @p1, @p2, 1, 1)", tag, tag & "CW", so)
        Dim validation As New WarehousePickingValidation
        validation.SearchBatchTxt.Text = tag & "CW"
        validation.Show()
        ' One grid row per order line.
        Assert.Equal(2, validation.DataGridView1.Rows.Count)

        ' Product 1001 (quantity 2) is scanned by barcode and then by seller SKU, counting 1 and
        ' 2; the third scan is refused with "Cantidad completa".
        validation._Scan("7501000000011")
        validation._Scan("LIC-001")
        validation._Scan("LIC-001")
        Assert.Equal("Cantidad completa: LIC-001", validation.ErrorLbl.Text)
        ' A barcode belonging to no line of the batch is reported and counts toward nothing.
        validation._Scan("7501000000042")
        Assert.StartsWith("El producto no pertenece al batch", validation.ErrorLbl.Text)

        ' Only product 1001 has scanned pieces, so a single validation row is expected, stored
        ' under the merch batch tag with user 1.
        validation.Button2.PerformClick()
        Assert.Equal("1001:2:1", Sql("SELECT GROUP_CONCAT(CONCAT(product_id, ':', scanned_qty, ':', user_id)) FROM picking_list_validation WHERE batch = @p0", tag))
        validation.Close()
    End Sub

    <Fact>
    Public Sub PickingDetailListsTheLinesOfTheBatch()
        NewOrder(7)
        ' No additional batch is set; the detail form is searched by the merch batch itself.
        Sql("INSERT INTO picking_list (batch, sale_order_id, warehouse_id, user_id) VALUES (@p0, @p1, 1, 1)", tag, so)
        Forms.WarehousePickingDetail.MerchBatchTxt.Text = tag
        Forms.WarehousePickingDetail.Show()
        Dim grid = Forms.WarehousePickingDetail.DataGridView1
        Assert.Equal(2, grid.Rows.Count)
        ' Status 7 is shown as "Impresa".
        Assert.Equal("LIC-001|Impresa", grid.Rows(0).Cells("seller_sku").Value & "|" & grid.Rows(0).Cells("status_name").Value)
        Forms.WarehousePickingDetail.Close()
    End Sub

    <Fact>
    Public Sub PackingAPrintedOrderMarksItPackedAndRecordsIt()
        NewOrder(7)
        Dim station = Forms.WarehouseEmpaque
        station.Show()
        ' The order is loaded by tag, and the station resolves it to so.
        station._LoadOrder(tag)
        Assert.Equal(so.ToString(), station.SaleOrderIdTxt.Text)
        ' Two scans complete the first line, yet its status stays 7 while product 1003 is still
        ' unscanned.
        station._Scan("7501000000011")
        station._Scan("7501000000011")
        Assert.Equal("7", Sql("SELECT sale_order_status_id FROM sale_order_detail WHERE sale_order_detail_id = @p0", so))
        ' The last piece completes the order: both lines become status 2, each gets a tracking
        ' row, and each is recorded as packed under the station's batch.
        station._Scan("SAB-003")

        Assert.Equal("2,2", Sql("SELECT GROUP_CONCAT(sale_order_status_id) FROM sale_order_detail WHERE sale_order_id = @p0", so))
        Assert.Equal("2", Sql("SELECT COUNT(*) FROM sale_order_tracking WHERE sale_order_id = @p0 AND sale_order_status_id = 2", so))
        Assert.Equal("1001:2:Empacado,1003:1:Empacado", Sql("SELECT GROUP_CONCAT(CONCAT(product_id, ':', quantity, ':', merch_status) ORDER BY product_id) FROM packing_validator WHERE sale_order_id = @p0 AND batch = @p1", so, station.BatchTxt.Text))
        Assert.Equal("1", station.TotalCountTXT.Text)
        station.Close()
    End Sub

    <Fact>
    Public Sub PackingRefusesACancelledOrder()
        ' Status 5 is refused at load time, and no lines are listed.
        NewOrder(5)
        Dim station As New WarehouseEmpaque
        station.Show()
        station._LoadOrder(tag)
        Assert.Equal("Pedido Cancelado", station.ErrorLbl.Text)
        Assert.Equal(0, station.DataGridView1.Rows.Count)
        station.Close()
    End Sub

    <Fact>
    Public Sub ShipmentListGroupsTheManifestByBatch()
        ' Two guides, tag & "A" and tag & "B", share batch tag and carrier 1.
        Sql("INSERT INTO shipment_manifest (tracking_number, carrier_id, warehouse_id, batch, user_id, date_created) VALUES (@p0, 1, 1, @p1, 1, NOW()), (@p2, 1, 1, @p1, 1, NOW())", tag & "A", tag, tag & "B")
        Dim list = Forms.WarehouseEmbarqueList
        list.Show()
        ' Searching by only one guide still returns the whole batch as a single row counting both
        ' guides, with carrier 1 named FEDEX.
        list.SearchTxt.Text = tag & "B"
        list._Search()
        Assert.Equal(1, list.DataGridView1.Rows.Count)
        Assert.Equal(tag & "|FEDEX|2", list.DataGridView1.Rows(0).Cells("batch").Value & "|" & list.DataGridView1.Rows(0).Cells("carrier_name").Value & "|" & list.DataGridView1.Rows(0).Cells("guias").Value)
        list.Close()
    End Sub

    <Fact>
    Public Sub RetailShipmentStoresTheBoxesAndShipsTheBoxedLines()
        NewOrder(7)
        ' The boxes dialog is answered with 2 cartons and 1 master carton.
        dialogs = Function(f)
                      Dim dialog = TryCast(f, WarehouseEmbarqueRetailBoxes)
                      If dialog Is Nothing Then Return False
                      dialog.CartonQuantityTxt.Text = "2"
                      dialog.MasterCartonQuantityTxt.Text = "1"
                      dialog.Button1.PerformClick()
                      Return True
                  End Function
        Dim shipment = Forms.WarehouseEmbarqueRetail
        shipment.Show()
        shipment.ReferenceOrderNumberTxt.Text = tag
        shipment._LoadOrder()
        Assert.Equal(2, shipment.DataGridView1.Rows.Count)
        ' Scanning product 1001 (quantity 2) with two cartons gives two box rows.
        shipment._Scan("7501000000011")
        Assert.Equal(2, shipment.DataGridView2.Rows.Count)
        ' Kept for the box query after the shipment is closed.
        Dim batch As String = shipment.BatchTxt.Text
        ' Cerrar Embarque after its confirmation. (Under Mono a dialog that disposes itself, as
        ' the boxes dialog does, leaves its owner disabled, so the button cannot be clicked here.)
        shipment._CloseShipment()

        ' Each of the two boxes holds one piece of 1001.
        Assert.Equal("1:1001:1,2:1001:1", Sql("SELECT GROUP_CONCAT(CONCAT(box_number, ':', product_id, ':', quantity) ORDER BY box_number) FROM retail_shipment_box WHERE batch = @p0 AND sale_order_id = @p1", batch, so))
        ' Only the boxed line becomes 11; the unscanned 1003 line stays 7.
        Assert.Equal("11,7", Sql("SELECT GROUP_CONCAT(sale_order_status_id ORDER BY sale_order_detail_id) FROM sale_order_detail WHERE sale_order_id = @p0", so))
        shipment.Close()
    End Sub

    <Fact>
    Public Sub ShipmentMonitorFindsAShippedOrderAndMarksItDelivered()
        NewOrder(11)
        ' The header's warehouse is 398 while the monitor filter chooses 34, and the search still
        ' returns the order.
        Sql("UPDATE sale_order_header SET warehouse_id = 398 WHERE sale_order_id = @p0", so)
        Dim monitor = Forms.Warehouse_Outs_ShipmentMonitor
        monitor.Show()
        monitor.CBX_warehouse.SelectedValue = 34
        monitor.TBX_search.Text = so.ToString()
        monitor.BTN_search.PerformClick()
        ' One row per detail line; cell 1 holds the order id and cell 9 the tracking number.
        Assert.Equal(2, monitor.DGV_results.Rows.Count)
        Assert.Equal(so.ToString() & "|" & tag, monitor.DGV_results.Rows(0).Cells(1).Value.ToString() & "|" & monitor.DGV_results.Rows(0).Cells(9).Value.ToString())

        monitor.CBX_actions.SelectedValue = "Entregado"
        ' Only the first row is ticked, yet both detail lines become 12, and the grid is refreshed
        ' to show the new status.
        monitor.DGV_results.Rows(0).Cells(0).Value = True
        monitor.BTN_apply.PerformClick()
        Assert.Equal("12,12", Sql("SELECT GROUP_CONCAT(sale_order_status_id) FROM sale_order_detail WHERE sale_order_id = @p0", so))
        Assert.Equal("Entregado", monitor.DGV_results.Rows(0).Cells(3).Value.ToString())
        monitor.Close()
    End Sub

    <Fact>
    Public Sub PreOrderDetailSavesStatusAndComments()
        ' Both statements run in one call, which returns LAST_INSERT_ID, the new header's id.
        Dim id As String = Sql("INSERT INTO retail_pre_order_header (customer_id, pre_order_status_id, user_id, comments) VALUES (20, 1, 1, 'nueva'); SELECT LAST_INSERT_ID();")
        Sql("INSERT INTO retail_pre_order_detail (pre_order_id, product_id, quantity_requested) VALUES (@p0, 1002, 12)", id)
        Dim detail = Forms.WarehouseRetailPreOrdersDetail
        ' Set before Show, since the rows asserted just after showing are those of this id.
        detail.PreOrderIDTxt.Text = id
        detail.Show()
        ' BAT-002 is product 1002's seller SKU.
        Assert.Equal("BAT-002", detail.DataGridView1.Rows(0).Cells("seller_sku").Value)
        detail.CommentsTxt.Text = "surtida completa"
        detail.StatusIdCB.SelectedValue = 2
        detail.Button1.PerformClick()
        Assert.Equal("2|surtida completa", Sql("SELECT CONCAT(pre_order_status_id, '|', comments) FROM retail_pre_order_header WHERE pre_order_id = @p0", id))
    End Sub

    <Fact>
    Public Sub FiscalDestructionDetailListsItsPalletsAndSaves()
        ' Each insert returns its new id, and the pallet is tied to the destruction both by id_df
        ' and by the link row.
        Dim id As String = Sql("INSERT INTO destruccion_fiscal_header (status_id, referencia_interna, user_id) VALUES (1, @p0, 1); SELECT LAST_INSERT_ID();", tag)
        Dim pallet As String = Sql("INSERT INTO pallet_header (id_pallet_type, batch, fecha_recepcion, id_df, destruccion_fiscal) VALUES (4, @p0, NOW(), @p1, 1); SELECT LAST_INSERT_ID();", tag, id)
        Sql("INSERT INTO pallet_detail (id_pallet_header, cantidad, costo_total) VALUES (@p0, 3, 30), (@p0, 2, 20)", pallet)
        Sql("INSERT INTO destruccion_fiscal_detail (id_df, id_pallet) VALUES (@p0, @p1)", id, pallet)

        Dim detail = Forms.WarehouseFiscalDestructionDetail
        detail.IDDFTxt.Text = id
        detail.Show()
        Assert.Equal(1, detail.DataGridView1.Rows.Count)
        ' One grid row per pallet, with its piece count summed over its lines: 3 + 2 = 5.
        Assert.Equal("5", detail.DataGridView1.Rows(0).Cells("piezas").Value.ToString())
        detail.RefExternaTxt.Text = "ACTA-" & tag
        detail.StatusCB.SelectedValue = 3
        detail.Button1.PerformClick()
        ' The trailing "1" is date_adjusted IS NOT NULL, showing that the save sets the
        ' modification date.
        Assert.Equal("3|ACTA-" & tag & "|1", Sql("SELECT CONCAT(status_id, '|', referencia_externa, '|', date_adjusted IS NOT NULL) FROM destruccion_fiscal_header WHERE id_df = @p0", id))
    End Sub

    ' Destrucción Fiscal, Aplicar (ExportarDetalle): with nothing ticked it is refused; the ticked
    ' destruction's pallet lines are written to C:\MerchantExport\df_detail_<yyyyMMddHHmmss>.xlsx.
    <Fact>
    Public Sub FiscalDestructionListExportsTheLinesOfTheTickedDestruction()
        Dim id As String = Sql("INSERT INTO destruccion_fiscal_header (status_id, referencia_interna, user_id) VALUES (1, @p0, 1); SELECT LAST_INSERT_ID();", tag)
        Dim pallet As String = Sql("INSERT INTO pallet_header (id_pallet_type, batch, fecha_recepcion, id_df, destruccion_fiscal) VALUES (4, @p0, NOW(), @p1, 1); SELECT LAST_INSERT_ID();", tag, id)
        Sql("INSERT INTO pallet_detail (id_pallet_header, seller_sku, cantidad, costo_total) VALUES (@p0, 'BAT-002', 3, 30)", pallet)
        Sql("INSERT INTO destruccion_fiscal_detail (id_df, id_pallet) VALUES (@p0, @p1)", id, pallet)

        Dim list = Forms.WarehouseFiscalDestructionList
        list.Show()
        list.SearchTxt.Text = tag
        list.Button1.PerformClick()
        Dim before As Date = Now
        ' From here on the Dialogs helper answers the boxes instead of the timer, so the boxes
        ' appear in its Shown.
        answers.Stop()
        Using boxes As New Dialogs
            list.Button2.PerformClick()
            Assert.Contains("Seleccione al menos una destruccion", boxes.Shown)
            list.DataGridView1.Rows(0).Cells("chk").Value = True
            Try
                list.Button2.PerformClick()
            Catch ex As ComponentModel.Win32Exception
                ' Opening the folder afterwards: Mono's shell-execute fails.
            End Try
        End Using
        ' The file name carries the export's second, so each second from before to now plus one
        ' more is tried. For an export taking 1.4 s, CInt gives 1, plus 2 gives 3 candidates
        ' (before, +1 s, +2 s), and the last one that exists is taken.
        Dim file As String = Enumerable.Range(0, CInt((Now - before).TotalSeconds) + 2).Select(Function(s) "C:\MerchantExport\df_detail_" & before.AddSeconds(s).ToString("yyyyMMddHHmmss") & ".xlsx").Last(Function(f) IO.File.Exists(f))
        Using book As New ClosedXML.Excel.XLWorkbook(file)
            Dim sheet = book.Worksheet(1)
            ' Row 1 is the header, so a last row of 2 means exactly one pallet line was exported.
            Assert.Equal(2, sheet.LastRowUsed().RowNumber())
            ' Columns 1, 2, 5 and 8 hold the destruction id, its internal reference, the seller
            ' SKU and the quantity.
            Assert.Equal(id & "|" & tag & "|BAT-002|3", String.Join("|", {1, 2, 5, 8}.Select(Function(c) sheet.Cell(2, c).GetString())))
        End Using
        list.Close()
    End Sub

    ' Destrucción Fiscal, Buscar with no status chosen lists every status, as --Todos-- does; the
    ' modification date shown is date_adjusted, which the detail's save sets.
    <Fact>
    Public Sub FiscalDestructionListWithNoStatusChosenShowsTheModificationDate()
        ' date_adjusted is written directly, so the list's modification column can be checked
        ' without going through the detail form.
        Sql("INSERT INTO destruccion_fiscal_header (status_id, referencia_interna, user_id, date_adjusted) VALUES (3, @p0, 1, '2030-01-02 10:30:00')", tag)
        Dim list = Forms.WarehouseFiscalDestructionList
        list.Show()
        ' Clearing the status list makes the search cover every status.
        list.DFStatusLB.ClearSelected()
        list.SearchTxt.Text = tag
        list.Button1.PerformClick()
        Assert.Equal(tag & "|2030-01-02 10:30", list.DataGridView1.Rows(0).Cells("referencia_interna").Value & "|" & CDate(list.DataGridView1.Rows(0).Cells("fecha_modificacion").Value).ToString("yyyy-MM-dd HH:mm"))
        list.Close()
    End Sub
End Class
