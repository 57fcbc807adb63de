' The inventory forms as the program opens them (My.Forms default instances), against the
' MariaDB that .ci/run loaded. Each test makes its own product, stock and documents under fresh ids.
Public Class InventoryFormsTests
    Implements IDisposable

    Private ReadOnly id As Integer = 800000000 + Rnd.Next(100000000)
    Private ReadOnly sku As String
    Private shown As Form

    Public Sub New()
        sku = "INV-" & id
        LogIn()
        Sql("INSERT INTO product (product_id, supplier_id, product_name, seller_sku, codebar) VALUES (@p0, 1, 'Producto prueba', @p1, @p1)", id, sku)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If shown IsNot Nothing AndAlso Not shown.IsDisposed Then shown.Dispose()
    End Sub

    Private Function Open(Of T As Form)(f As T) As T
        shown = f
        f.Show()
        Return f
    End Function

    ' Runs a step on a machine that writes decimals with a comma (es-ES), then puts the culture back.
    Private Shared Sub WithCommaDecimals(run As Action)
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("es-ES")
        Try
            run()
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    Private Shared Function Cell(grid As DataGridView, row As Integer, column As String) As String
        Return Convert.ToString(grid.Rows(row).Cells(column).Value)
    End Function

    ' Location 4 (SYDAREX/GENERAL) holds 5, 398 (CTI/GENERAL) holds 3.
    Private Sub Stock()
        Sql("INSERT INTO product_location (product_id, location_id, quantity) VALUES (@p0, 4, 5), (@p0, 398, 3)", id)
    End Sub

    <Fact>
    Public Sub InventoryListShowsStockOnHandOfTheProductsWithStock()
        Stock()
        Dim f = Open(Forms.WarehouseInventoryList)
        f.SearchTxt.Text = sku
        f.Inventory1RB.Checked = True
        f._Search()
        Assert.Equal(1, f.DataGridView1.Rows.Count)
        Assert.Equal("8", Cell(f.DataGridView1, 0, "qty_onhand"))
    End Sub

    <Fact>
    Public Sub InventoryByLocationListsOnlyTheChosenLocation()
        Stock()
        Dim f = Open(Forms.WarehouseInventoryListByLocation)
        f.LocationCB.SelectedValue = 398
        f.SearchTxt.Text = sku
        f._Search()
        Assert.Equal(1, f.DataGridView1.Rows.Count)
        Assert.Equal("CTI/GENERAL|3", Cell(f.DataGridView1, 0, "location_reference") & "|" & Cell(f.DataGridView1, 0, "quantity"))
    End Sub

    <Fact>
    Public Sub StockLocationDialogListsEveryLocationOfTheProduct()
        Stock()
        Forms.WarehouseInventoryListStockLocation.product_id = id
        Dim f = Open(Forms.WarehouseInventoryListStockLocation)
        Assert.Equal(2, f.DataGridView1.Rows.Count)
        Assert.Equal("Total: 8", f.TotalLbl.Text)
    End Sub

    ' A transfer of 2 from 4 to 398 as ModelStock writes it: -2 at the source, +2 at the destination.
    <Fact>
    Public Sub StockMovesListTheMovesOfTheProductNewestFirst()
        ModelStock._ProductStockUpdate(id, 2, 2, "TR" & id, "prueba", 4, 398)
        Dim f = Open(Forms.WarehouseStockMoves)
        f.SearchTxt.Text = sku
        f._Search()
        Assert.Equal(2, f.DataGridView1.Rows.Count)
        Assert.Equal("2", Cell(f.DataGridView1, 0, "quantity"))
        Assert.Equal("-2", Cell(f.DataGridView1, 1, "quantity"))
    End Sub

    <Fact>
    Public Sub KardexSplitsEntriesAndExitsWithTheBalanceAndItsValue()
        Sql("INSERT INTO stock_move (product_id, move_type_id, source, quantity, balance, c1, date_created) VALUES (@p0, 1, 'OC1', 5, 5, 10, NOW() - INTERVAL 1 HOUR), (@p0, 3, 'SO1', -2, 3, 10, NOW())", id)
        Dim f = Open(Forms.WarehouseKardex)
        f.SearchTxt.Text = sku
        f._Search()
        Assert.Equal(2, f.DataGridView1.Rows.Count)
        Assert.Equal("5|0|5", Cell(f.DataGridView1, 0, "entrada") & "|" & Cell(f.DataGridView1, 0, "salida") & "|" & Cell(f.DataGridView1, 0, "existencia"))
        Assert.Equal("0|2|3|30.00", Cell(f.DataGridView1, 1, "entrada") & "|" & Cell(f.DataGridView1, 1, "salida") & "|" & Cell(f.DataGridView1, 1, "existencia") & "|" & Convert.ToDecimal(f.DataGridView1.Rows(1).Cells("valor").Value).ToString("0.00", Globalization.CultureInfo.InvariantCulture))
    End Sub

    <Fact>
    Public Sub BinTransferMovesTheStockAndKeepsADoneTransfer()
        Stock()
        Dim f = Open(Forms.WarehouseBinTransfer)
        Dim t As Integer = f._doBinTransfer(id, 4, 4, 398, "rack 2")
        Assert.Equal("1|7", Sql("SELECT CONCAT(SUM(IF(location_id = 4, quantity, 0)), '|', SUM(IF(location_id = 398, quantity, 0))) FROM product_location WHERE product_id = @p0", id))
        Assert.Equal("2|1|4", Sql("SELECT CONCAT(current_status, '|', total_items, '|', total_qty) FROM mu_v_transferheaderinfo WHERE transfer_id = @p0", t))
        Assert.Equal("2", Sql("SELECT COUNT(*) FROM stock_move WHERE product_id = @p0 AND source = @p1", id, t))
    End Sub

    ' Almacén > Bin Transfer: Producto opens the selection dialog, where the supplier's suggestion
    ' of the product and Enter fill the form and the dialog disposes itself; the form and the main
    ' window are usable again, and Transferir moves 2 from 4 to 398.
    <Fact>
    Public Sub BinTransferMovesTheProductPickedInItsSelectionDialog()
        Stock()
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture, uiCulture = Threading.Thread.CurrentThread.CurrentUICulture
        ' A main window of its own: forms of other tests took the shared one as their MdiParent.
        Forms.MDIParent1 = Nothing
        LogIn()
        Dim main = Open(Forms.MDIParent1)
        ' MDIParent1_Load sets es-MX on the thread; the other tests keep theirs.
        Threading.Thread.CurrentThread.CurrentCulture = culture
        Threading.Thread.CurrentThread.CurrentUICulture = uiCulture
        Raise(main, "BinTransferToolStripMenuItem_Click", main, EventArgs.Empty)
        Dim f = Forms.WarehouseBinTransfer
        f.BeginInvoke(Sub()
                          Dim d = Forms.WarehouseBinTransferProductSelection
                          d.CBSupplier_id.SelectedValue = 1
                          d.TxtSearchSellerSku.Text = d.TxtSearchSellerSku.AutoCompleteCustomSource.Cast(Of String)().Single(Function(s) s.StartsWith(sku & " *"))
                          Raise(d, "TxtSearchSellerSku_KeyDown", d.TxtSearchSellerSku, New KeyEventArgs(Keys.Enter))
                      End Sub)
        f.Button2.PerformClick()
        Assert.True(f.Enabled AndAlso main.Enabled)
        Assert.Equal(CStr(id), f.ProductIdLbl.Text)
        f.SourceLocationCB.SelectedValue = 4
        f.DestinationLocationCB.SelectedValue = 398
        f.QuantityTxt.Text = "2"
        Using New Dialogs
            f.Button1.PerformClick()
        End Using
        Assert.Equal("3|5", Sql("SELECT CONCAT(SUM(IF(location_id = 4, quantity, 0)), '|', SUM(IF(location_id = 398, quantity, 0))) FROM product_location WHERE product_id = @p0", id))
    End Sub

    ' Nuevo Conteo (a first count of Sydarex 2) freezes the warehouse's stock, 12; the conciliation
    ' of a count of 2 shows Dif -10 and Aplicar leaves the stock at 2.
    <Fact>
    Public Sub FirstCountFreezesTheStockAndConciliationSetsTheCountedStock()
        Sql("INSERT INTO product_location (product_id, location_id, quantity) VALUES (@p0, 430, 12)", id)
        Using boxes As New Dialogs("Yes", "OK")
            Dim f = Forms.WarehouseStockTakeNew
            f.Show()
            f.WarehouseIdCB.SelectedValue = 51
            f.NoCountCB.SelectedItem = 1
            f.StockTakeTypeCB.SelectedValue = 3
            f.StockTakeNameTxt.Text = sku
            Raise(f, "Button1_Click", f, EventArgs.Empty)
            Dim stocktake As String = Sql("SELECT stocktake_id FROM stocktake_header WHERE name = @p0", sku)
            Assert.Equal("12", Sql("SELECT quantity FROM stocktake_freeze WHERE stocktake_id = @p0 AND product_id = @p1", stocktake, id))
            Sql("INSERT INTO stocktake_detail (stocktake_id, location_name, product_id, quantity) VALUES (@p0, 'C-1-1-1', @p1, 2)", stocktake, id)
            Sql("UPDATE stocktake_header SET stocktake_status_id = 2 WHERE stocktake_id = @p0", stocktake)

            Dim c = Open(Forms.WarehouseStockTakeConciliation)
            c.StockTakeIDCB.SelectedValue = stocktake
            c.SearchTxt.Text = sku
            Raise(c, "Button1_Click", c, EventArgs.Empty)
            Assert.Equal("2|12|-10", Cell(c.DataGridView1, 0, "Unificacion") & "|" & Cell(c.DataGridView1, 0, "InvFreeze") & "|" & Cell(c.DataGridView1, 0, "Dif"))
            Raise(c, "Button2_Click", c, EventArgs.Empty)
        End Using
        Assert.Equal("2", Sql("SELECT quantity FROM product_location WHERE product_id = @p0 AND location_id = 430", id))
    End Sub

    ' Nuevo Conteo left on the "---" of Almacen, or of No.Conteo, creates no count.
    <Fact>
    Public Sub NewCountIsNotCreatedOnThePlaceholderWarehouseOrCount()
        Using New Dialogs
            Dim f = Open(Forms.WarehouseStockTakeNew)
            f.NoCountCB.SelectedItem = 1
            f.StockTakeTypeCB.SelectedValue = 3
            f.StockTakeNameTxt.Text = sku
            Raise(f, "Button1_Click", f, EventArgs.Empty)
            f.WarehouseIdCB.SelectedValue = 51
            f.NoCountCB.SelectedItem = "---"
            Raise(f, "Button1_Click", f, EventArgs.Empty)
        End Using
        Assert.Equal("0", Sql("SELECT COUNT(*) FROM stocktake_header WHERE name = @p0", sku))
    End Sub

    ' Ubicacion capturada in CTI: a location saved with 2 pieces, entered again and saved with one
    ' more scan, keeps the 2.
    <Fact>
    Public Sub CapturedLocationSavedAgainKeepsItsEarlierCount()
        Dim stocktake As String = Sql("INSERT INTO stocktake_header (name, warehouse_id, count, stocktake_type_id) VALUES (@p0, 34, 1, 3); SELECT LAST_INSERT_ID()", sku)
        Sql("INSERT INTO stocktake_detail (stocktake_id, location_name, product_id, quantity) VALUES (@p0, 'C-1-1-1', @p1, 2)", stocktake, id)
        ' A window of its own, left open: Mono still paints an MDI child after it is disposed.
        Dim f = New Global.MerchantUltimate.WarehouseStockTake
        f.WarehouseIDLbl.Text = "34"
        f.StockTakeIdLbl.Text = stocktake
        f.NoCountTxt.Text = "1"
        f.StockTakeTypeIDLbl.Text = "3"
        f.Show()
        f.LocationTXT.Text = "C-1-1-1"
        Raise(f, "LocationTXT_KeyPress", f, New KeyPressEventArgs(ChrW(Keys.Return)))
        For Each code In {sku, "000"}
            f.SearchCodeBarTxt.Text = code
            Raise(f, "SearchCodeBarTxt_KeyPress", f, New KeyPressEventArgs(ChrW(Keys.Return)))
        Next
        Assert.Equal("2|3", Sql("SELECT CONCAT(COUNT(*), '|', SUM(quantity)) FROM stocktake_detail WHERE stocktake_id = @p0 AND location_name = 'C-1-1-1'", stocktake))
    End Sub

    ' OffLine ticked where its exported files are missing is unticked again, and a scan then finds
    ' the product in the database.
    <Fact>
    Public Sub OfflineWithoutItsFilesIsUntickedAndTheScanStillAddsTheProduct()
        ' A window of its own, left open: Mono still paints an MDI child after it is disposed.
        Dim f = New Global.MerchantUltimate.WarehouseStockTake
        f.WarehouseIDLbl.Text = "34"
        f.StockTakeIdLbl.Text = "1"
        f.NoCountTxt.Text = "1"
        f.StockTakeTypeIDLbl.Text = "3"
        f.Show()
        Using New Dialogs
            f.ChkOffline.Checked = True
        End Using
        Assert.False(f.ChkOffline.Checked)
        f.LocationTXT.Text = "C-" & id
        Raise(f, "LocationTXT_KeyPress", f, New KeyPressEventArgs(ChrW(Keys.Return)))
        f.SearchCodeBarTxt.Text = sku
        Raise(f, "SearchCodeBarTxt_KeyPress", f, New KeyPressEventArgs(ChrW(Keys.Return)))
        Assert.Equal(CStr(id), Cell(f.DataGridView1, 0, "product_id"))
    End Sub

    ' A closed count of Sydarex 2 with two products, 2 and 7 counted against 12 and 5 frozen. Aplicar
    ' with the grid searched down to the first still books both and marks the count adjusted (4).
    <Fact>
    Public Sub ConciliationApplyBooksTheWholeCountWhenTheGridIsSearched()
        Sql("INSERT INTO product (product_id, supplier_id, product_name, seller_sku, codebar) VALUES (@p0 + 1, 1, 'Producto prueba', @p1, @p1)", id, "INV2-" & id)
        Sql("INSERT INTO product_location (product_id, location_id, quantity) VALUES (@p0, 430, 12), (@p0 + 1, 430, 5)", id)
        Dim stocktake As String = Sql("INSERT INTO stocktake_header (name, warehouse_id, stocktake_status_id, count, stocktake_type_id, comments, rel_id, user_id, date_created) VALUES (@p0, 51, 2, 1, 3, '', 0, 1, NOW()); SELECT LAST_INSERT_ID()", sku)
        Sql("INSERT INTO stocktake_freeze (stocktake_id, product_id, quantity) VALUES (@p0, @p1, 12), (@p0, @p1 + 1, 5)", stocktake, id)
        Sql("INSERT INTO stocktake_detail (stocktake_id, location_name, product_id, quantity) VALUES (@p0, 'C-1-1-1', @p1, 2), (@p0, 'C-1-1-1', @p1 + 1, 7)", stocktake, id)
        Dim c = Open(Forms.WarehouseStockTakeConciliation)
        c.StockTakeIDCB.SelectedValue = stocktake
        c.SearchTxt.Text = sku
        Using New Dialogs("Yes", "OK")
            Raise(c, "Button1_Click", c, EventArgs.Empty)
            Raise(c, "Button2_Click", c, EventArgs.Empty)
        End Using
        Assert.Equal("2|7|4", Sql("SELECT CONCAT(SUM(IF(product_id = @p0, quantity, 0)), '|', SUM(IF(product_id = @p0 + 1, quantity, 0)), '|', (SELECT stocktake_status_id FROM stocktake_header WHERE stocktake_id = @p1)) FROM product_location WHERE location_id = 430", id, stocktake))
    End Sub

    ' Ubicaciones Contadas of a count of Sydarex 2 with nothing counted lists its one location
    ' (C-1-1-1) as missing; double-clicking it says so instead of opening the detail.
    <Fact>
    Public Sub CountedLocationListSaysAnUncountedLocationHasNoCount()
        Dim stocktake As String = Sql("INSERT INTO stocktake_header (name, warehouse_id, stocktake_status_id, count, stocktake_type_id, comments, rel_id, user_id, date_created) VALUES (@p0, 51, 2, 1, 1, '', 0, 1, NOW()); SELECT LAST_INSERT_ID()", sku)
        Dim f = Open(Forms.WarehouseStockTakeCountedLocationList)
        f.StockTakeIDCB.SelectedValue = stocktake
        Raise(f, "Button1_Click", f, EventArgs.Empty)
        Assert.Equal("C-1-1-1|0", Cell(f.DataGridView1, 0, "location_name") & "|" & Cell(f.DataGridView1, 0, "stocktake_id"))
        f.DataGridView1.CurrentCell = f.DataGridView1.Rows(0).Cells("location_name")
        Using boxes As New Dialogs
            Raise(f, "DataGridView1_CellDoubleClick", f.DataGridView1, New DataGridViewCellEventArgs(4, 0))
            Assert.Equal({"Mijo, esta ubicacion no tiene conteo, no hay nada que mostrar"}, boxes.Shown)
        End Using
    End Sub

    ' A user of Sydarex 2 (51) only: the list offers that warehouse's counts, not CTI's.
    <Fact>
    Public Sub CountedLocationListOfAWarehouseUserOffersItsOwnCounts()
        Dim own As String = Sql("INSERT INTO stocktake_header (name, warehouse_id, stocktake_status_id, count, stocktake_type_id, comments, rel_id, user_id, date_created) VALUES (@p0, 51, 2, 1, 1, '', 0, 1, NOW()); SELECT LAST_INSERT_ID()", sku)
        Dim other As String = Sql("INSERT INTO stocktake_header (name, warehouse_id, stocktake_status_id, count, stocktake_type_id, comments, rel_id, user_id, date_created) VALUES (@p0, 34, 2, 1, 1, '', 0, 1, NOW()); SELECT LAST_INSERT_ID()", sku)
        ModelUser.ds_userinfo.Tables(0).Rows(0)("warehouse_id") = 51
        Dim f = Open(New Global.MerchantUltimate.WarehouseStockTakeCountedLocationList)
        Dim ids = CType(f.StockTakeIDCB.DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("stocktake_id"))).ToList()
        Assert.Contains(own, ids)
        Assert.DoesNotContain(other, ids)
    End Sub

    ' Extracciones: a weekly demand of 10 and no national stock need 25 (2.5 weeks); the ticked
    ' line's new extraction takes those 25 out of its container's 50.
    <Fact>
    Public Sub ExtractionTakesTheNeededQuantityOfTheTickedLineOutOfItsContainer()
        Sql("INSERT INTO merchantdao.product (product_id, product_name, seller_sku) VALUES (@p0, 'Producto prueba', @p1)", id, sku)
        Sql("INSERT INTO merchantdao.product_location (product_id, location_id, quantity, date_creation) VALUES (@p0, 1, 50, NOW())", id)
        Sql("INSERT INTO weekly_demand (product_id, quantity) VALUES (@p0, 10)", id)
        Dim f = Open(New Global.MerchantUltimate.WarehouseWeeklyDemandExctractionsReport)
        f.Button1.PerformClick()
        f.DataGridView1.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells("product_id").Value) = CStr(id)).Cells("chk").Value = True
        f._NewG1()
        Assert.Equal("25|25", Sql("SELECT CONCAT(e.quantity, '|', pl.quantity) FROM merchantdao.extraction AS e, merchantdao.product_location AS pl WHERE e.product_id = @p0 AND pl.product_id = @p0", id))
    End Sub

    ' Extracciones filtered to less than 0,5 weeks available on a machine that writes decimals with
    ' a comma: the line with no national stock (0 weeks) is listed.
    <Fact>
    Public Sub ExtractionReportFiltersByAFractionOfWeeksWrittenWithAComma()
        Sql("INSERT INTO merchantdao.product (product_id, product_name, seller_sku) VALUES (@p0, 'Producto prueba', @p1)", id, sku)
        Sql("INSERT INTO merchantdao.product_location (product_id, location_id, quantity, date_creation) VALUES (@p0, 1, 50, NOW())", id)
        Sql("INSERT INTO weekly_demand (product_id, quantity) VALUES (@p0, 10)", id)
        WithCommaDecimals(Sub()
                              Dim f = Open(New Global.MerchantUltimate.WarehouseWeeklyDemandExctractionsReport)
                              f.SemDisponiblesTxt.Text = "0,5"
                              f.CompareCB.SelectedItem = "<"
                              f.Button1.PerformClick()
                              Assert.Contains(f.DataGridView1.Rows.Cast(Of DataGridViewRow)(), Function(r) CStr(r.Cells("product_id").Value) = CStr(id))
                          End Sub)
    End Sub

    ' What InventoryList reads back for the folio.
    <Fact>
    Public Sub NewCaptureIsSavedUnderItsFolio()
        Sql("INSERT INTO inventories_locations_sydarex (location) VALUES (@p0)", "U-" & id)
        Dim f = Forms.CaptureInventoriesForm
        f.lblIdCaptura.Text = 0
        Open(f)
        f.TexFolio.Text = "F" & id
        f.TexUbicacion.Text = "U-" & id
        f.TexProducto.Text = sku
        f.TexCantidad.Text = "7"
        Assert.True(f._addLine())
        Dim capture As Integer = f._saveCapture()
        Assert.Equal(CStr(capture), f.lblIdCaptura.Text)
        Assert.Equal("U-" & id & "|" & sku & "|7", Sql("select CONCAT(c.location, '|', seller_sku, '|', b.total) from inventories_capture_header as a left join inventories_capture_detail as b on a.Capture_ID=b.Capture_ID left join inventories_locations_sydarex as c on b.inventories_location_id=c.inventoriers_locations_Id left join product as d on d.product_id=b.product_id where a.folio = @p0 and a.warehouse_id = 11", "F" & id))
    End Sub

    <Fact>
    Public Sub CaptureReportSumsTheCountsOfTheSkuPerLocation()
        Dim loc As String = Sql("INSERT INTO inventories_locations_sydarex (location) VALUES (@p0); SELECT LAST_INSERT_ID()", "U-" & id)
        Dim h1 As String = Sql("INSERT INTO inventories_capture_header (folio, warehouse_id, user_id) VALUES ('A', 11, 1); SELECT LAST_INSERT_ID()")
        Dim h2 As String = Sql("INSERT INTO inventories_capture_header (folio, warehouse_id, user_id) VALUES ('B', 11, 1); SELECT LAST_INSERT_ID()")
        Sql("INSERT INTO inventories_capture_detail (Capture_ID, inventories_location_id, product_id, total) VALUES (@p0, @p2, @p3, 4), (@p1, @p2, @p3, 6)", h1, h2, loc, id)
        Dim f = Open(Forms.InventoryReportSku)
        f.TexSku.Text = sku
        f._Search()
        Assert.Equal(1, f.DataGridView1.Rows.Count)
        Assert.Equal("10", f.TexTotal.Text)
        Assert.Equal("2", Cell(f.DataGridView1, 0, "folios"))
    End Sub

    ' WarehousePurchaseOrderList opens the order; 3 of 5 received now, the rest later. Back in the
    ' list, Recibido is what came in (3 x 116) and Saldo what is still due (2 x 116).
    <Fact>
    Public Sub PartialReceptionEntersStockLeavesTheOrderIncompleteAndListsWhatIsDue()
        Dim po As Integer = ModelPurchase._addPurchaseOderHeader(1, 580D, 500D, 1, "REF" & id, "", 1, "", "", "")
        ModelPurchase._addPurchaseOrderRow(5, 116D, 100D, 1, po, id, 0, "", "", 0, 1)
        Dim f = Forms.WarehousePurchaseOrderForm
        f.SourceLBL.Text = 0
        f.PurchaseOrderIdTXT.Text = po
        Open(f)
        Assert.Equal(1, f.DataGridView1.Rows.Count)
        f.DataGridView1.Rows(0).Cells("recibir").Value = 3
        f.location_id = 4
        f._receivePurchaseOrder()
        Assert.Equal("3", Sql("SELECT quantity FROM product_location WHERE product_id = @p0 AND location_id = 4", id))
        Assert.Equal("3|3|3", Sql("SELECT CONCAT(d.quantity_received, '|', d.purchase_order_status_id, '|', h.purchase_order_status_id) FROM purchase_order_detail d JOIN purchase_order_header h ON h.purchase_order_id = d.purchase_order_id WHERE d.purchase_order_id = @p0", po))
        f.Close()
        Dim list = Open(Forms.WarehousePurchaseOrderList)
        list.chb_FilterByDate.Checked = False
        list.SearchTxt.Text = "REF" & id
        list.Button3.PerformClick()
        Assert.Equal(348D, CDec(list.DataGridView1.Rows(0).Cells("received_total_cost_tax_inc").Value))
        Assert.Equal(232D, CDec(list.DataGridView1.Rows(0).Cells("balance_due").Value))
    End Sub

    ' Recepción OC: the order is listed with its total, and a double-click on it opens its reception.
    <Fact>
    Public Sub PurchaseOrderListOpensTheReceptionOfTheOrderDoubleClicked()
        Dim po As Integer = ModelPurchase._addPurchaseOderHeader(1, 580D, 500D, 1, "REF" & id, "", 1, "", "", "")
        ModelPurchase._addPurchaseOrderRow(5, 116D, 100D, 1, po, id, 0, "", "", 0, 1)
        Dim list = Open(Forms.WarehousePurchaseOrderList)
        list.chb_FilterByDate.Checked = False
        list.SearchTxt.Text = "REF" & id
        list.Button3.PerformClick()
        Assert.Equal(580D, CDec(list.DataGridView1.Rows(0).Cells("total_tax_inc").Value))
        Raise(list.DataGridView1, "OnCellDoubleClick", New DataGridViewCellEventArgs(1, 0))
        Dim f = Forms.WarehousePurchaseOrderForm
        Assert.True(f.Visible)
        Assert.Equal(po.ToString(), f.PurchaseOrderIdTXT.Text)
        Assert.Equal(1, f.DataGridView1.Rows.Count)
        f.Close()
    End Sub

    ' Impresión Ubicaciones: the aisle's sheet, with its logo and footer, lists its locations.
    <Fact>
    Public Sub LocationSheetListsTheLocationsOfTheAisle()
        Dim aisle As String = "P" & id
        Sql("INSERT INTO inventories_locations (warehouse_id, LOCATION, PASILLO, y, OrderID) VALUES (11, @p0, @p1, 2, 1)", "L-" & id, aisle)
        Dim f = Open(Forms.InventoryPrintLocation)
        f.CmbAlmacen.Text = "11-SYDAREX"
        f.CmbPasillo.Text = aisle
        f.TexFolio.Text = "1"
        ' Under Mono the PDF is closed and then opening it fails: the form's own box says so.
        Using New Dialogs
            f.BtnImprimir.PerformClick()
        End Using
        ' The iTextSharp port keeps the file open until its stream is collected.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        Dim reader As New iTextSharp.text.pdf.PdfReader(IO.Directory.GetFiles(".", "*IMPRESION_UBICACIONES_PASILLO_ " & aisle & "_*.pdf").Single())
        Dim text As String = String.Join(" ", Enumerable.Range(1, reader.NumberOfPages).Select(Function(page) iTextSharp.text.pdf.parser.PdfTextExtractor.GetTextFromPage(reader, page, New iTextSharp.text.pdf.parser.SimpleTextExtractionStrategy())))
        Assert.Contains("L-" & id, text)
        Assert.Contains("FOLIO 1", text)
    End Sub

    ' An aisle whose first location is on level 3 and the next on level 2: level 3 fills the first
    ' sheet, FOLIO 1, and level 2 the next, FOLIO 2.
    <Fact>
    Public Sub LocationSheetStartsWithTheFirstLevelOfTheAisle()
        Dim aisle As String = "Q" & id
        Sql("INSERT INTO inventories_locations (warehouse_id, LOCATION, PASILLO, y, OrderID) VALUES (11, @p0, @p1, 3, 2), (11, @p2, @p1, 2, 1)", "L3-" & id, aisle, "L2-" & id)
        Dim f = Open(Forms.InventoryPrintLocation)
        f.CmbAlmacen.Text = "11-SYDAREX"
        f.CmbPasillo.Text = aisle
        f.TexFolio.Text = "1"
        Using New Dialogs
            f.BtnImprimir.PerformClick()
        End Using
        GC.Collect()
        GC.WaitForPendingFinalizers()
        Dim reader As New iTextSharp.text.pdf.PdfReader(IO.Directory.GetFiles(".", "*IMPRESION_UBICACIONES_PASILLO_ " & aisle & "_*.pdf").Single())
        Assert.Equal(2, reader.NumberOfPages)
        Dim first As String = iTextSharp.text.pdf.parser.PdfTextExtractor.GetTextFromPage(reader, 1, New iTextSharp.text.pdf.parser.SimpleTextExtractionStrategy())
        Assert.Contains("FOLIO 1", first)
        Assert.Contains("L3-" & id, first)
    End Sub

    ' Nuevo Plan de Envio saved before its line and final site are picked, then before a CSV is
    ' imported: each stops with its message and no plan is written.
    <Fact>
    Public Sub ShippingPlanFormStopsASaveMissingTheLineOrTheCsv()
        Dim f = Open(New Global.MerchantUltimate.WarehouseShippingPlanForm)
        f.ShipmentIDTxt.Text = "FBA" & id
        Using d As New Dialogs
            f.Button1.PerformClick()
            f.TransportNameCB.SelectedIndex = 0
            f.DestinationFListCB.SelectedIndex = 0
            f.Button1.PerformClick()
            Assert.Equal({"Seleccione la linea de transporte y el destino final", "Importe el archivo CSV antes de guardar"}, d.Shown)
        End Using
        Assert.Equal("0", Sql("SELECT COUNT(*) FROM shipping_plan_header WHERE shipment_id = @p0", "FBA" & id))
    End Sub

    ' Reporte Planeación, FBA, on a machine that writes decimals with a comma: a coverage of 2,5
    ' weeks of OLL-006 (no sales, so a weekly demand of 1) is an ideal stock of 3.
    <Fact>
    Public Sub PlanningReportTakesAFractionalCoverageWrittenWithAComma()
        WithCommaDecimals(Sub()
                              Dim f = Open(New Global.MerchantUltimate.WarehouseShippingPlanningReport)
                              f.AZCoberturaMaxTxt.Text = "2,5"
                              f.FulfillmentSelect.SelectedItem = "FBA"
                              Using New Dialogs
                                  f.Button1.PerformClick()
                              End Using
                              Dim row = f.DataGridView1.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CStr(r.Cells("seller_sku").Value) = "OLL-006")
                              Assert.Equal("3", Convert.ToString(row.Cells("StockIdeal").Value))
                          End Sub)
    End Sub

    ' WarehouseShippingPlanList opens the plan; the new date is what it flags as 'Changed'.
    <Fact>
    Public Sub ShippingPlanDetailSavesTheNewAppointmentDate()
        Dim plan As String = Sql("INSERT INTO shipping_plan_header (shipment_id, source_location_id, destination_location_id, date_appointment, user_id) VALUES (@p0, 398, 414, '2030-01-10 09:30:00', 1); SELECT LAST_INSERT_ID()", "FBA" & id)
        Sql("INSERT INTO shipping_plan_detail (shipping_plan_id, product_id, product_external_reference, quantity_shipped) VALUES (@p0, @p1, @p2, 12)", plan, id, sku)
        Dim f = Forms.WarehouseShippingPlanDetail
        f.ShippingPlanIDLbl.Text = plan
        Open(f)
        Assert.Equal(1, f.DataGridView1.Rows.Count)
        f.DateTimePicker1.Value = New Date(2030, 1, 12)
        f.ExternalReferenceTxt.Text = "EXT-1"
        f._saveShippingPlan()
        Assert.Equal("2030-01-12 09:30:00|EXT-1|-2", Sql("SELECT CONCAT(DATE_FORMAT(date_appointment_change, '%Y-%m-%d %H:%i:%s'), '|', external_reference, '|', DATEDIFF(date_appointment, date_appointment_change)) FROM shipping_plan_header WHERE shipping_plan_id = @p0", plan))
    End Sub

    ' Cambio de Sku: Validar shows the code's 3 at CTI/GENERAL; Guardar takes the stock as it is on
    ' saving (5, after another move) and adds the 2 moved to the new code's own 4 there.
    <Fact>
    Public Sub ProductChangeMovesTheQuantityOntoTheStockOfTheNewCode()
        Stock()
        Sql("INSERT INTO product (product_id, supplier_id, product_name, seller_sku) VALUES (@p0 + 1, 1, 'Producto prueba', CONCAT(@p1, '-2'))", id, sku)
        Sql("INSERT INTO product_location (product_id, location_id, quantity) VALUES (@p0 + 1, 398, 4)", id)
        Dim f = Open(Forms.WarehouseProductChange)
        f.ProductIDORGTxt.Text = CStr(id)
        f.QuantityORGTxt.Text = "2"
        f.LocationNameCB.SelectedValue = 398
        f.Button2.PerformClick()
        Assert.Equal("3", f.CurrentStockTxt.Text)
        Sql("UPDATE product_location SET quantity = 5 WHERE product_id = @p0 AND location_id = 398", id)
        f.ProductIDNewTxt.Text = CStr(id + 1)
        Using New Dialogs
            f.Button1.PerformClick()
        End Using
        Assert.Equal("3|6", Sql("SELECT CONCAT(SUM(IF(product_id = @p0, quantity, 0)), '|', SUM(IF(product_id = @p0 + 1, quantity, 0))) FROM product_location WHERE product_id IN (@p0, @p0 + 1) AND location_id = 398", id))
    End Sub

    ' Transferencias, Guardar: two lines of the code from SYDAREX/GENERAL, each within its 5 there
    ' but 6 together, are refused before any stock moves; the transfer stays open.
    <Fact>
    Public Sub TransferWhoseLinesTogetherExceedTheStockMovesNothing()
        Stock()
        Dim t As Integer = ModelWarehouse._addTransferHeader("TR-" & id, "rack 1", 4, 398)
        ModelWarehouse._addTransferDetailRow(t, id, 3, 4, 398)
        ModelWarehouse._addTransferDetailRow(t, id, 3, 4, 398)
        Dim f = Forms.WarehouseTransferForm
        f.SourceLBL.Text = "0"
        f.TransferIDTxt.Text = CStr(t)
        Open(f)
        Using boxes As New Dialogs("Yes", "OK")
            f.Button1.PerformClick()
            Assert.Contains("No se puede realizar esta transferencia porque no hay suficiente inventario en el origen: " & sku, boxes.Shown)
        End Using
        Assert.Equal("5|3|1", Sql("SELECT CONCAT(SUM(IF(location_id = 4, quantity, 0)), '|', SUM(IF(location_id = 398, quantity, 0)), '|', (SELECT current_status FROM transfer_header WHERE transfer_id = @p1)) FROM product_location WHERE product_id = @p0", id, t))
    End Sub

End Class
