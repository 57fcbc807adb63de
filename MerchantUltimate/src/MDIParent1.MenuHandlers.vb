Imports Telerik.WinControls.UI
Imports Telerik.WinControls.Themes
Imports MerchantBLL
Imports System.Data.SqlClient
Imports MerchantBLLWinForm

Partial Public Class MDIParent1
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Forms named by their type here are Visual Basic default instances. Each click reuses the one
    ''' live window of that type. Once the user closes it, the next access creates a fresh instance,
    ''' so a screen's state is lost when it is closed.
    ''' </summary>
    Private Sub InventarioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles InventarioToolStripMenuItem.Click
        ' Show runs before MdiParent here. On first open the form is made visible and then moved
        ' inside the main window. Handlers further down set MdiParent first, so the form is
        ' already a child when it first appears.
        WarehouseInventoryList.Show()
        WarehouseInventoryList.MdiParent = Me
    End Sub


    Private Sub BitacoraDeVentasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BitacoraDeVentasToolStripMenuItem.Click
        ' BitacoraVentas, BitacoraVentasCS, BitacoraVentasBalance and BitacoraCierreVentas are
        ' distinct forms, each opened by exactly one handler in this class, so none of them shares
        ' a window with another.
        BitacoraVentas.Show()
        BitacoraVentas.MdiParent = Me
    End Sub

    Private Sub BitacoraComprasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BitacoraComprasToolStripMenuItem.Click
        BitacoraCompras.Show()
        BitacoraCompras.MdiParent = Me
    End Sub

    Private Sub TrazabilidadInventarioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TrazabilidadInventarioToolStripMenuItem.Click
        ' The Almacen traceability entry and BitacoraTrazabilidad further down also show
        ' WarehouseStockMoves, so all of these bring up one default instance with whatever search
        ' it last ran.
        WarehouseStockMoves.Show()
        WarehouseStockMoves.MdiParent = Me
    End Sub

    Private Sub TrazabilidadToolStripMenuItem_Click(sender As Object, e As EventArgs)
        WarehouseStockMoves.Show()
        WarehouseStockMoves.MdiParent = Me
    End Sub

    Private Sub PurchaseReturnsMenuItem_Click(sender As Object, e As EventArgs) Handles PurchaseReturnsMenuItem.Click
        ' PurchaseReturnsMenuItem, ListadoDeDevoluciones and ReturnListMenuItem all show the one
        ' default ReturnList. That form is separate from the ListadoDevoluciones screen the beta
        ' entry creates anew on each click.
        ReturnList.Show()
        ReturnList.MdiParent = Me
    End Sub

    ''' <summary>
    ''' This entry and the inventory entry above open the same default WarehouseInventoryList, so
    ''' both menu items lead to one shared window.
    ''' </summary>
    Private Sub AjustesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AlmacenInventarioInventarioMenuItem.Click
        WarehouseInventoryList.Show()
        WarehouseInventoryList.MdiParent = Me
    End Sub

    ''' <summary>
    ''' This handler shares the default WarehouseStockMoves window with the traceability entry.
    ''' Opening it from either menu shows the same instance and its current state.
    ''' </summary>
    Private Sub ValoracionDeInventarioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AlmacenInventarioTrazabilidadMenuItem.Click
        WarehouseStockMoves.Show()
        WarehouseStockMoves.MdiParent = Me
    End Sub

    Private Sub AccountingNotasDePagoMenu_Click(sender As Object, e As EventArgs)
        ' AccountingPaynoteList is the same default instance the Nota de pago entry shows, so a
        ' paynote list opened from either place is one window.
        AccountingPaynoteList.Show()
        AccountingPaynoteList.MdiParent = Me
    End Sub

    Private Sub TransferenciasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TransferenciasToolStripMenuItem.Click
        ' Transferencias pendientes shows this same default WarehouseTransferList, so both entries
        ' share one set of filters and rows.
        WarehouseTransferList.Show()
        WarehouseTransferList.MdiParent = Me
    End Sub

    Private Sub BinTransferToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BinTransferToolStripMenuItem.Click
        WarehouseBinTransfer.Show()
        WarehouseBinTransfer.MdiParent = Me
    End Sub

    Private Sub VersionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VersionToolStripMenuItem.Click
        ' Unlike the credit note, MerchantVersion is opened with Show, so the user can keep
        ' working in other screens while it is open.
        MerchantVersion.Show()
        MerchantVersion.MdiParent = Me
    End Sub

    Private Sub ReporteXUbicacionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReporteXUbicacionToolStripMenuItem.Click
        WarehouseInventoryListByLocation.Show()
        WarehouseInventoryListByLocation.MdiParent = Me
    End Sub

    Private Sub CuentasXPagarToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub KardexToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KardexToolStripMenuItem.Click
        WarehouseKardex.Show()
        WarehouseKardex.MdiParent = Me
    End Sub

    Private Sub VentasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CSSaleOrderListMenuItem.Click
        ' CSSaleOrderListMenuItem opens BitacoraVentasCS through this handler. The Handles clause,
        ' not the method name, decides which menu item triggers it.
        BitacoraVentasCS.Show()
        BitacoraVentasCS.MdiParent = Me
    End Sub

    Private Sub ListadoDevolucionesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ListadoDeDevolucionesToolStripMenuItem.Click
        ReturnList.Show()
        ReturnList.MdiParent = Me
    End Sub

    Private Sub BusquedaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BusquedaToolStripMenuItem.Click
        ' ReturnSearchbyTrackingNumber is a default instance too, so whatever was typed into it
        ' stays on screen until the window is closed.
        ReturnSearchbyTrackingNumber.Show()
        ReturnSearchbyTrackingNumber.MdiParent = Me
    End Sub

    Private Sub ReportesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReportesToolStripMenuItem.Click
        ' ReportesToolStripMenuItem opens WarehouseBitacora, while ReportesToolStripMenuItem1
        ' opens InventoryReportConciliation_vb. Only the trailing digit tells the two menu items
        ' apart.
        WarehouseBitacora.Show()
        WarehouseBitacora.MdiParent = Me
    End Sub

    ''' <summary>
    ''' ReturnListMenuItem and PurchaseReturnsMenuItem both open the shared ReturnList window.
    ''' </summary>
    Private Sub ReclamosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReturnListMenuItem.Click
        ReturnList.Show()
        ReturnList.MdiParent = Me
    End Sub

    Private Sub EnviosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnviosToolStripMenuItem.Click
        ' Envios and Cotizador por SKU both show the default ShippmentQuoteSKU, so a quote entered
        ' from one entry is still there when the other is clicked.
        ShippmentQuoteSKU.Show()
        ShippmentQuoteSKU.MdiParent = Me
    End Sub

    Private Sub RecepcionPaquetesToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub


    Private Sub BitacoraVentasBalanceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BitacoraVentasBalanceToolStripMenuItem.Click
        BitacoraVentasBalance.Show()
        BitacoraVentasBalance.MdiParent = Me
    End Sub

    Private Sub CotizaEnviosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CotizaEnviosToolStripMenuItem.Click

    End Sub

    Private Sub CotizadorEnvioPorSKUToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CotizadorPorSKUToolStripMenuItem.Click
        ShippmentQuoteSKU.Show()
        ShippmentQuoteSKU.MdiParent = Me
    End Sub

    Private Sub FacturasProveedorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FacturasProveedorToolStripMenuItem.Click
        AccountingInvoiceList.Show()
        AccountingInvoiceList.MdiParent = Me
    End Sub

    Private Sub AnticiposToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AnticiposToolStripMenuItem.Click
        AccountingAdvanceSupplierList.Show()
        AccountingAdvanceSupplierList.MdiParent = Me
    End Sub

    Private Sub NotaDeCreditoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NotaDeCreditoToolStripMenuItem.Click
        ' ShowDialog opens the credit note modally and blocks the main window until it closes. A
        ' modal form cannot be an MDI child, so MdiParent is not set for this screen.
        AccountingCreditNote.ShowDialog()
    End Sub

    Private Sub NotaDePagoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NotaDePagoToolStripMenuItem.Click
        AccountingPaynoteList.Show()
        AccountingPaynoteList.MdiParent = Me
    End Sub

    Private Sub ListadoDeComprasDropToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ListadoDeComprasDropToolStripMenuItem.Click
        AccountingPurchaseOrderList.Show()
        AccountingPurchaseOrderList.MdiParent = Me
    End Sub

    Private Sub BitacoraCTToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BitacoraCTToolStripMenuItem.Click
        BitacoraCTI.Show()
        BitacoraCTI.MdiParent = Me
    End Sub

    Private Sub EmbarqueNuevoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EmbarqueNuevoToolStripMenuItem.Click
        ' WarehouseEmbarque is a default instance, so a click on Embarque nuevo while one is open
        ' brings back that same screen with its content, not a blank one.
        WarehouseEmbarque.Show()
        WarehouseEmbarque.MdiParent = Me
    End Sub

    Private Sub ListadoToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ListadoToolStripMenuItem1.Click
        ' WarehouseEmbarqueList is a separate form from WarehouseEmbarque and
        ' WarehouseEmbarqueRetail, and nothing here passes a selection between them.
        WarehouseEmbarqueList.Show()
        WarehouseEmbarqueList.MdiParent = Me
    End Sub

    Private Sub SalidasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SalidasSalidasMenuItem.Click
        ' WarehouseDeliveryOrderList and WarehouseDeliveryOrderListByWarehouseNew are two forms,
        ' so the general exit list and the per-warehouse one keep separate filters.
        WarehouseDeliveryOrderList.Show()
        WarehouseDeliveryOrderList.MdiParent = Me
    End Sub

    Private Sub SalidasXAlmacenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SalidasSalidasXAlmacenToolStripMenuItem.Click
        WarehouseDeliveryOrderListByWarehouseNew.Show()
        WarehouseDeliveryOrderListByWarehouseNew.MdiParent = Me
    End Sub

    Private Sub RecepcionOCToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RecepcionOCToolStripMenuItem.Click
        WarehousePurchaseOrderList.Show()
        WarehousePurchaseOrderList.MdiParent = Me
    End Sub


    Private Sub EmpaqueSevillaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EmpaqueSevillaMenuItem.Click
        ' Empaque Sevilla and Empaque Beta open the same default WarehouseEmpaque with no argument
        ' that tells them apart, so the screen cannot know which entry was used.
        WarehouseEmpaque.Show()
        WarehouseEmpaque.MdiParent = Me
    End Sub

    Private Sub EmpaqueBetaToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles EmpaqueBetaMenuItem1.Click
        WarehouseEmpaque.Show()
        WarehouseEmpaque.MdiParent = Me
    End Sub

    Private Sub RecibirToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ' This passes its own sender and e to the package reception handler, so it opens one more
        ' independent RetunrsReception with the current UserID_lbl text.
        RecepciónDePaquetesToolStripMenuItem_Click(sender, e)
    End Sub

    Private Sub ListadoToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles DetalleDeRecepciónesToolStripMenuItem.Click
        ' Detalle de recepciones goes through the beta returns-list handler, so it creates a new
        ' ListadoDevoluciones instead of a screen of its own.
        mnuListadoDevolucionesBeta_Click(sender, e)
    End Sub

    Private Sub PickingListToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PickingListToolStripMenuItem.Click
        WarehousePickingList.Show()
        WarehousePickingList.MdiParent = Me
    End Sub

    Private Sub mnuNuevoReembolso_Click(sender As Object, e As EventArgs) Handles mnuNuevoReembolso.Click
        ' Refund_Invoice is a default instance, so while it is open Nuevo reembolso shows the
        ' refund already in it instead of a blank form.
        Refund_Invoice.Show()
        Refund_Invoice.MdiParent = Me
    End Sub

    Private Sub mnuListadoReembolsos_Click(sender As Object, e As EventArgs) Handles mnuListadoReembolsos.Click
        Refund_List.Show()
        Refund_List.MdiParent = Me
    End Sub

    Private Sub mnuListadoDevolucionesBeta_Click(sender As Object, e As EventArgs) Handles mnuListadoDevolucionesBeta.Click

        ' A new instance is created on every click, so several copies of this screen can be open
        ' at once, each with its own state. None of them is the default instance.
        Dim NewBeta As New ListadoDevoluciones

        ' MdiParent is set before Show so the window first appears inside the main window.
        NewBeta.MdiParent = Me
        NewBeta.StartPosition = FormStartPosition.CenterParent
        ' The id is passed as the label's current text, so the screen gets whatever the status bar
        ' shows at click time.
        NewBeta.User_ID = UserID_lbl.Text
        ' Load runs during this first Show, after MdiParent and User_ID are set, so the id is
        ' already in place while the screen loads.
        NewBeta.Show()

    End Sub


    Private Sub mnuRecepcionDevolucionesBeta_Click(sender As Object, e As EventArgs) Handles mnuRecepcionDevolucionesBeta.Click

        ' Like the beta returns list, ReturnsSync is created on each click, so two receptions can
        ' run side by side, each holding the id that was current when it opened.
        Dim NewBeta As New ReturnsSync

        NewBeta.MdiParent = Me
        NewBeta.StartPosition = FormStartPosition.CenterParent
        ' After a successful Loginfrm this label holds the logged-in user's user_id as text.
        NewBeta.User_ID = UserID_lbl.Text
        NewBeta.Show()

    End Sub

    Private Sub RecepciónDePaquetesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RecepciónDePaquetesToolStripMenuItem.Click

        ' RetunrsReception is reached both from its own menu item and through
        ' RecibirToolStripMenuItem_Click, and each time as a new instance.
        Dim NewBeta As New RetunrsReception

        NewBeta.MdiParent = Me
        NewBeta.StartPosition = FormStartPosition.CenterParent
        NewBeta.User_ID = UserID_lbl.Text
        NewBeta.Show()

    End Sub

    Private Sub mnuNuevoRecepcionDevolucionesBeta_Click(sender As Object, e As EventArgs) Handles mnuNuevoRecepcionDevolucionesBeta.Click

        Dim NewBeta As New RecepcionPaquete

        NewBeta.MdiParent = Me
        NewBeta.StartPosition = FormStartPosition.CenterParent
        NewBeta.User_ID = UserID_lbl.Text
        NewBeta.Show()

    End Sub

    Private Sub ConciliaciónFacturaciónToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConciliaciónFacturaciónToolStripMenuItem.Click

        ' Unlike the other screens created per click here, ConciliacionFacturacion gets no user
        ' id, e-mail or profile data from this window.
        Dim NewForm As New ConciliacionFacturacion
        NewForm.MdiParent = Me
        NewForm.StartPosition = FormStartPosition.CenterParent
        NewForm.Show()

    End Sub

    Private Sub BitacoraCierreVentasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BitacoraCierreVentasToolStripMenuItem.Click
        BitacoraCierreVentas.Show()
        BitacoraCierreVentas.MdiParent = Me
    End Sub

    Private Sub BitacoraFacturaciónListoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BitacoraFacturaciónListoToolStripMenuItem.Click
        BitacoraFacturacionListo.Show()
        BitacoraFacturacionListo.MdiParent = Me
    End Sub

    Private Sub BitacoraFinanzasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BitacoraFinanzasToolStripMenuItem.Click
        BitacoraFinanzas.Show()
        BitacoraFinanzas.MdiParent = Me
    End Sub

    Private Sub LogDetalleToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LogDetalleToolStripMenuItem.Click
        ' Log's row double-click sets filters on this same default TrackingLog and runs its
        ' search, so the menu entry and the summary share one window and its last search.
        TrackingLog.Show()
        TrackingLog.MdiParent = Me
    End Sub

    Private Sub LogResumenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LogResumenToolStripMenuItem.Click
        ' Log's double-click gives TrackingLog its own MdiParent. That parent is this form, set on
        ' the next line, so the detail log also opens inside the main window.
        Log.Show()
        Log.MdiParent = Me
    End Sub

    Private Sub CapturaInventarioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CapturaInventarioToolStripMenuItem.Click

    End Sub

    Private Sub NuevoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NuevoToolStripMenuItem.Click
        CaptureInventoriesForm.MdiParent = Me
        ' The Integer 0 becomes the text "0" through implicit conversion, which compiles only with
        ' Option Strict Off. Because the default instance is reused, this also overwrites the
        ' capture id of a capture window that is already open.
        CaptureInventoriesForm.lblIdCaptura.Text = 0
        CaptureInventoriesForm.StartPosition = FormStartPosition.CenterParent
        ' On first open, Load runs during this Show, so it already sees lblIdCaptura at "0" and
        ' the start position chosen above.
        CaptureInventoriesForm.Show()


    End Sub

    Private Sub ListadoToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles ListadoToolStripMenuItem3.Click
        InventoryList.Show()
        InventoryList.MdiParent = Me
        ' StartPosition is set after Show here, so it has no effect on where the window was placed
        ' when it first appeared.
        InventoryList.StartPosition = FormStartPosition.CenterParent
    End Sub

    Private Sub ReportesToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ReportesToolStripMenuItem1.Click
        InventoryReportConciliation_vb.Show()
        InventoryReportConciliation_vb.MdiParent = Me
    End Sub

    Private Sub ImpresiónUbicacionesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImpresiónUbicacionesToolStripMenuItem.Click
        InventoryPrintLocation.Show()
        InventoryPrintLocation.MdiParent = Me
    End Sub

    Private Sub AlmacenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AlmacenToolStripMenuItem.Click

    End Sub

    Private Sub ReportePorSKUToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReportePorSKUToolStripMenuItem.Click
        InventoryReportSku.Show()
        InventoryReportSku.MdiParent = Me
    End Sub

    Private Sub BitacoraTrazabilidadToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BitacoraTrazabilidadToolStripMenuItem.Click
        WarehouseStockMoves.Show()
        WarehouseStockMoves.MdiParent = Me
    End Sub

    Private Sub FoliosRedpackToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FoliosRedpackToolStripMenuItem.Click
        RedPack.Show()
        RedPack.MdiParent = Me
    End Sub

    Private Sub ValidadorToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ValidadorToolStripMenuItem.Click
        WarehouseOldOrders.Show()
        WarehouseOldOrders.MdiParent = Me
    End Sub

    Private Sub KPIsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles KPIsToolStripMenuItem.Click
        FrmKpis.Show()
        FrmKpis.MdiParent = Me
    End Sub

    Private Sub PorMarketplaceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PorMarketplaceToolStripMenuItem.Click
        BalancesMK.Show()
        BalancesMK.MdiParent = Me
    End Sub

    Private Sub GeneradorCodigoBarrasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GeneradorCodigoBarrasToolStripMenuItem.Click
        ' GeneradorCodigoBarras receives only the profile data set, not the id and e-mail that the
        ' warehouse control screens below receive.
        Dim NewForm As New GeneradorCodigoBarras

        NewForm.MdiParent = Me
        NewForm.StartPosition = FormStartPosition.CenterParent
        ' The screen gets ModelUser.ds_userinfo as it stands when the menu is clicked.
        NewForm.ds_userinfo = ModelUser.ds_userinfo
        NewForm.Show()
    End Sub

    Private Sub ControlDePIASYPIRASToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ControlDePIASYPIRASToolStripMenuItem.Click

        ' WareHouseControlCancelados is created on each click, while the Control de cancelados
        ' entry shows the default WarehouseCanceledOrdersvb, which is a different form.
        Dim NewForm As New WareHouseControlCancelados

        NewForm.MdiParent = Me
        NewForm.StartPosition = FormStartPosition.CenterParent
        ' The id and e-mail come from the status labels, but the profile data comes from
        ' ModelUser. These two sources must describe the same user, or the screen receives mixed
        ' identities.
        NewForm.UserId = UserID_lbl.Text
        NewForm.UserName = UserEmail_lbl.Text
        NewForm.ds_userinfo = ModelUser.ds_userinfo
        NewForm.Show()

    End Sub

    Private Sub ListadoDePalletsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ListadoDePalletsToolStripMenuItem.Click
        ' ListadoPallets receives the profile data twice, once through its constructor and again
        ' through ds_userinfo below. Both times it is the same ModelUser.ds_userinfo, so the
        ' constructor already has it before any property is set.
        Dim NewForm As New WarehouseListPalletsCancelled

        ' WarehouseListPalletsCancelled is built with New and no arguments, and it gets the id,
        ' e-mail and profile data through properties. All of them are set before Show, so they are
        ' in place when Load runs.
        NewForm.MdiParent = Me
        NewForm.StartPosition = FormStartPosition.CenterParent
        NewForm.UserId = UserID_lbl.Text
        NewForm.UserName = UserEmail_lbl.Text
        NewForm.ds_userinfo = ModelUser.ds_userinfo
        NewForm.Show()
    End Sub

    Private Sub ControlDeCanceladosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ControlDeCanceladosToolStripMenuItem.Click
        ' MdiParent is set before Show on this default instance, so the window never appears
        ' outside the main window on first open.
        WarehouseCanceledOrdersvb.MdiParent = Me
        WarehouseCanceledOrdersvb.Show()
    End Sub

    Private Sub ControlDeScrapToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ControlDeScrapToolStripMenuItem.Click
        Dim NewForm As New Scrap

        NewForm.MdiParent = Me
        NewForm.StartPosition = FormStartPosition.CenterParent
        ' Like the pallets and control screens, Scrap receives the label texts and
        ' ModelUser.ds_userinfo as they stand at click time.
        NewForm.UserId = UserID_lbl.Text
        NewForm.UserName = UserEmail_lbl.Text
        NewForm.ds_userinfo = ModelUser.ds_userinfo
        NewForm.Show()
    End Sub

    Private Sub DestruccionFiscalToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DestruccionFiscalToolStripMenuItem.Click
        WarehouseFiscalDestructionList.MdiParent = Me
        WarehouseFiscalDestructionList.Show()
    End Sub

    Private Sub BusquedaMasivaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BusquedaMasivaToolStripMenuItem.Click
        ' FormBusquedaMasiva also receives ModelUser.ds_userinfo in its constructor and again
        ' through the property. Any change to how profile data is passed must keep both in step.
        Dim NewForm As New FormBusquedaMasiva(ModelUser.ds_userinfo)

        NewForm.MdiParent = Me
        NewForm.StartPosition = FormStartPosition.CenterParent
        NewForm.ds_userinfo = ModelUser.ds_userinfo
        NewForm.Show()
    End Sub

    Private Sub ValidacionPickingToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ValidacionPickingToolStripMenuItem.Click
        ' WarehousePickingValidation, like the cycle inventory and stock-take screens below,
        ' becomes a child before Show, so its first Load already runs with this window as parent.
        WarehousePickingValidation.MdiParent = Me
        WarehousePickingValidation.Show()
    End Sub

    Private Sub NuevoConteoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NuevoConteoToolStripMenuItem.Click
        ' WarehouseCycleInventory is a default instance, so Nuevo conteo shows a count already in
        ' progress instead of starting a blank one.
        WarehouseCycleInventory.MdiParent = Me
        WarehouseCycleInventory.Show()
    End Sub

    Private Sub ListadoDeInventariosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ListadoDeInventariosToolStripMenuItem.Click
        WarehouseCycleInventoryList.MdiParent = Me
        WarehouseCycleInventoryList.Show()
    End Sub

    Private Sub IndicenciasDevolucionesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles IndicenciasDevolucionesToolStripMenuItem.Click
        ReturnsIncidents.MdiParent = Me
        ReturnsIncidents.Show()
    End Sub

    Private Sub ListadoToolStripMenuItem4_Click(sender As Object, e As EventArgs) Handles ListadoToolStripMenuItem4.Click
        WarehouseStockTakeList.MdiParent = Me
        WarehouseStockTakeList.Show()
    End Sub

    Private Sub ListadoUbicacionesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ListadoUbicacionesToolStripMenuItem.Click
        WarehouseStockTakeCountedLocationList.MdiParent = Me
        WarehouseStockTakeCountedLocationList.Show()
    End Sub

    Private Sub ConciliacionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ConciliacionToolStripMenuItem.Click
        WarehouseStockTakeConciliation.MdiParent = Me
        WarehouseStockTakeConciliation.Show()
    End Sub

    Private Sub CambioDeSkuToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CambioDeSkuToolStripMenuItem.Click
        WarehouseProductChange.Show()
        WarehouseProductChange.MdiParent = Me
    End Sub

    Private Sub DetalleDeConteosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DetalleDeConteosToolStripMenuItem.Click
        WarehouseStockTakeDetailByCounting.MdiParent = Me
        WarehouseStockTakeDetailByCounting.Show()
    End Sub

    Private Sub ValidarEmpacadoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ValidarEmpacadoToolStripMenuItem.Click
        WarehouseValidaEmpacado.Show()
        WarehouseValidaEmpacado.MdiParent = Me
    End Sub

    Private Sub ReportePlaneacionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReportePlaneacionToolStripMenuItem.Click
        WarehouseShippingPlanningReport.Show()
        WarehouseShippingPlanningReport.MdiParent = Me
    End Sub

    Private Sub NuevoPlanDeEnvioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NuevoPlanDeEnvioToolStripMenuItem.Click
        ' Nuevo plan de envío shows the default WarehouseShippingPlanForm, so while it is open a
        ' second click returns the plan being edited. The plan list below is a separate form.
        WarehouseShippingPlanForm.Show()
        WarehouseShippingPlanForm.MdiParent = Me
    End Sub

    Private Sub ListaPlanDeEnviosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ListaPlanDeEnviosToolStripMenuItem.Click
        WarehouseShippingPlanList.Show()
        WarehouseShippingPlanList.MdiParent = Me
    End Sub

    Private Sub ReporteExtraccionesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReporteExtraccionesToolStripMenuItem.Click
        WarehouseWeeklyDemandExctractionsReport.Show()
        WarehouseWeeklyDemandExctractionsReport.MdiParent = Me
    End Sub

    Private Sub ListadoPreOrdenesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ListadoPreOrdenesToolStripMenuItem.Click
        ' RetailPreOrdersList and WarehouseRetailPreOrdersList are two different forms behind two
        ' pre-order entries, so each keeps its own filters and rows.
        RetailPreOrdersList.Show()
        RetailPreOrdersList.MdiParent = Me
    End Sub

    Private Sub PreOrdenesListadoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PreOrdenesListadoToolStripMenuItem.Click
        WarehouseRetailPreOrdersList.Show()
        WarehouseRetailPreOrdersList.MdiParent = Me
    End Sub

    Private Sub TransferenciasPendientesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TransferenciasPendientesToolStripMenuItem.Click
        ' No pending filter is applied here. Nothing is passed to the list, so it shows whatever
        ' the user last set in the shared window.
        WarehouseTransferList.Show()
        WarehouseTransferList.MdiParent = Me
    End Sub

    Private Sub EmbarqueRetailToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EmbarqueRetailToolStripMenuItem.Click
        ' WarehouseEmbarqueRetail is a separate form from WarehouseEmbarque, so retail shipments
        ' and regular shipments are edited in different windows.
        WarehouseEmbarqueRetail.Show()
        WarehouseEmbarqueRetail.MdiParent = Me
    End Sub

    Private Sub MonitorDePaquetesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MonitorDePaquetesToolStripMenuItem.Click
        ' ShipmentMonitorService reads and fills the default instance's controls.
        Warehouse_Outs_ShipmentMonitor.Show()
        Warehouse_Outs_ShipmentMonitor.MdiParent = Me
    End Sub

    ''' <summary>
    ''' Pre-Ordenes, Planeacion Envios, Garantias Retail and Cotizador only hold the items under them,
    ''' and no form of the program serves Addendas, Nueva Reparacion or Prevalidacion: their Click
    ''' opens nothing.
    ''' </summary>
    Private Sub MenuSinForma_Click(sender As Object, e As EventArgs) Handles PreOrdenesToolStripMenuItem.Click, PlaneacionEnviosToolStripMenuItem.Click, GarantiasRetailToolStripMenuItem.Click, CotizadorToolStripMenuItem.Click, AddendasToolStripMenuItem.Click, NuevaReparacionToolStripMenuItem.Click, PrevalidacionToolStripMenuItem.Click
    End Sub
End Class
