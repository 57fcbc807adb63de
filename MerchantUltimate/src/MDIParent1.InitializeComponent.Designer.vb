Partial Class MDIParent1
    Inherits Telerik.WinControls.UI.RadForm

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.VentasMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VentasNuevaMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VentasInventarioenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KPIsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RetailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreOrdenesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListadoPreOrdenesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComprasMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComprasNuevaMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComprasListadoComprasMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComprasListadoVentasMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InventarioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PurchaseReturnsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FacturacionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnticiposToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FacturasProveedorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotaDePagoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NotaDeCreditoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListadoDeComprasDropToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConciliaciónFacturaciónToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BalancesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PorMarketplaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GlobalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ServicioAClientesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CSSaleOrderListMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReturnListMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IndicenciasDevolucionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReembolsos = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNuevoReembolso = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuListadoReembolsos = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDevolucionesBeta = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuListadoDevolucionesBeta = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRecepcionDevolucionesBeta = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNuevoRecepcionDevolucionesBeta = New System.Windows.Forms.ToolStripMenuItem()
        Me.CotizaEnviosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnviosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CotizadorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CotizadorPorSKUToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlmacenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ControlDeInventarioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlmacenInventarioInventarioMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlmacenInventarioTrazabilidadMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReporteXUbicacionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KardexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CambioDeSkuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CapturaInventarioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NuevoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListadoToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImpresiónUbicacionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportePorSKUToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConteoInventarioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NuevoConteoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListadoDeInventariosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConteoInventarioToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListadoToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListadoUbicacionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConciliacionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DetalleDeConteosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WarehouseIngresosMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RecepcionOCToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WarehouseSalidasMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SalidasSalidasMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SalidasSalidasXAlmacenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PickingListToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ValidacionPickingToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ValidadorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MonitorDePaquetesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FoliosRedpackToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WarehouseEmpaqueMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmpaqueSevillaMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmpaqueBetaMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ValidarEmpacadoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrevalidacionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WarehouseEmbarqueMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmbarqueNuevoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListadoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.WarehouseTransferenciasMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransferenciasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BinTransferToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransferenciasPendientesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LogisticaInversaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RecepciónDePaquetesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DetalleDeRecepciónesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListadoDeDevolucionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BusquedaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PlaneacionEnviosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportePlaneacionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.NuevoPlanDeEnvioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListaPlanDeEnviosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExtraccionesDMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReporteExtraccionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RetailToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreOrdenesListadoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.AddendasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmbarqueRetailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GuiasDeRetailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GarantiasRetailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NuevaReparacionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ControlDePIASYPIRASToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListadoDePalletsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ControlDeCanceladosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ControlDeScrapToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DestruccionFiscalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BusquedaMasivaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GeneradorCodigoBarrasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfiguracionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlmacenesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.UbicacionesToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CatalogoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.NuevoProductoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CatalogoListaPublicacionesMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MercadolibreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PedidosPendientesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BitacorasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BitacoraDeVentasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BitacoraComprasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BitacoraVentasBalanceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BitacoraCierreVentasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BitacoraFacturaciónListoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BitacoraFinanzasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BitacoraCTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TrazabilidadInventarioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BitacoraTrazabilidadToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.LogDetalleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LogResumenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdminToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CatalogosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EmpresasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProveedoresToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TipoDeProductoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VentasToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TipoDeSOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ClientesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CanalesDeVentaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FormasDePagoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TipoDeEnvioToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EstatusSOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TiposDeImpuestoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComprasToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TiposPOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProveedoresToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CompañiasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EstatusPOToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TiposDeImpuestoToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlmacenToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AlmacenesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UbicacionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TipoDeUbicacionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TipoDeMovimientoStockToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EstatusDeMovimientosStockToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UsuariosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListadoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CronjobsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AsignadorCTIToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VersionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.MDIStatus_lbl = New System.Windows.Forms.ToolStripStatusLabel()
        Me.UserEmail_lbl = New System.Windows.Forms.ToolStripStatusLabel()
        Me.UserID_lbl = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MDIMessage_lbl = New System.Windows.Forms.ToolStripStatusLabel()
        Me.AlphaLevelLBL = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Pais = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MDIVersion_lbl = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.MenuStrip.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VentasMenuItem, Me.ComprasMenuItem, Me.FacturacionToolStripMenuItem, Me.ServicioAClientesToolStripMenuItem, Me.AlmacenToolStripMenuItem, Me.CatalogoToolStripMenuItem1, Me.BitacorasToolStripMenuItem, Me.AdminToolStripMenuItem})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(1008, 24)
        Me.MenuStrip.TabIndex = 5
        Me.MenuStrip.Text = "MenuStrip"
        '
        'VentasMenuItem
        '
        Me.VentasMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VentasNuevaMenuItem, Me.VentasInventarioenuItem, Me.KPIsToolStripMenuItem, Me.RetailToolStripMenuItem})
        Me.VentasMenuItem.Name = "VentasMenuItem"
        Me.VentasMenuItem.Text = "Ventas"
        '
        'VentasNuevaMenuItem
        '
        Me.VentasNuevaMenuItem.Name = "VentasNuevaMenuItem"
        Me.VentasNuevaMenuItem.Text = "Nueva"
        '
        'VentasInventarioenuItem
        '
        Me.VentasInventarioenuItem.Name = "VentasInventarioenuItem"
        Me.VentasInventarioenuItem.Text = "Inventario"
        '
        'KPIsToolStripMenuItem
        '
        Me.KPIsToolStripMenuItem.Name = "KPIsToolStripMenuItem"
        Me.KPIsToolStripMenuItem.Text = "KPIs"
        '
        'RetailToolStripMenuItem
        '
        Me.RetailToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PreOrdenesToolStripMenuItem})
        Me.RetailToolStripMenuItem.Name = "RetailToolStripMenuItem"
        Me.RetailToolStripMenuItem.Text = "Retail"
        '
        'PreOrdenesToolStripMenuItem
        '
        Me.PreOrdenesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ListadoPreOrdenesToolStripMenuItem})
        Me.PreOrdenesToolStripMenuItem.Name = "PreOrdenesToolStripMenuItem"
        Me.PreOrdenesToolStripMenuItem.Text = "Pre-Ordenes"
        '
        'ListadoPreOrdenesToolStripMenuItem
        '
        Me.ListadoPreOrdenesToolStripMenuItem.Name = "ListadoPreOrdenesToolStripMenuItem"
        Me.ListadoPreOrdenesToolStripMenuItem.Text = "Listado Pre-Ordenes"
        '
        'ComprasMenuItem
        '
        Me.ComprasMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ComprasNuevaMenuItem, Me.ComprasListadoComprasMenuItem, Me.ComprasListadoVentasMenuItem, Me.InventarioToolStripMenuItem, Me.PurchaseReturnsMenuItem})
        Me.ComprasMenuItem.Name = "ComprasMenuItem"
        Me.ComprasMenuItem.Text = "Compras"
        '
        'ComprasNuevaMenuItem
        '
        Me.ComprasNuevaMenuItem.Name = "ComprasNuevaMenuItem"
        Me.ComprasNuevaMenuItem.Text = "Nueva"
        '
        'ComprasListadoComprasMenuItem
        '
        Me.ComprasListadoComprasMenuItem.Name = "ComprasListadoComprasMenuItem"
        Me.ComprasListadoComprasMenuItem.Text = "Listado de compras"
        '
        'ComprasListadoVentasMenuItem
        '
        Me.ComprasListadoVentasMenuItem.Name = "ComprasListadoVentasMenuItem"
        Me.ComprasListadoVentasMenuItem.Text = "Listado de ventas"
        '
        'InventarioToolStripMenuItem
        '
        Me.InventarioToolStripMenuItem.Name = "InventarioToolStripMenuItem"
        Me.InventarioToolStripMenuItem.Text = "Inventario"
        '
        'PurchaseReturnsMenuItem
        '
        Me.PurchaseReturnsMenuItem.Name = "PurchaseReturnsMenuItem"
        Me.PurchaseReturnsMenuItem.Text = "Devoluciones"
        '
        'FacturacionToolStripMenuItem
        '
        Me.FacturacionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AnticiposToolStripMenuItem, Me.FacturasProveedorToolStripMenuItem, Me.NotaDePagoToolStripMenuItem, Me.NotaDeCreditoToolStripMenuItem, Me.ListadoDeComprasDropToolStripMenuItem, Me.ConciliaciónFacturaciónToolStripMenuItem, Me.BalancesToolStripMenuItem})
        Me.FacturacionToolStripMenuItem.Name = "FacturacionToolStripMenuItem"
        Me.FacturacionToolStripMenuItem.Text = "Facturación"
        '
        'AnticiposToolStripMenuItem
        '
        Me.AnticiposToolStripMenuItem.Name = "AnticiposToolStripMenuItem"
        Me.AnticiposToolStripMenuItem.Text = "Anticipos"
        '
        'FacturasProveedorToolStripMenuItem
        '
        Me.FacturasProveedorToolStripMenuItem.Name = "FacturasProveedorToolStripMenuItem"
        Me.FacturasProveedorToolStripMenuItem.Text = "Facturas Proveedor"
        '
        'NotaDePagoToolStripMenuItem
        '
        Me.NotaDePagoToolStripMenuItem.Name = "NotaDePagoToolStripMenuItem"
        Me.NotaDePagoToolStripMenuItem.Text = "Nota de Pago"
        '
        'NotaDeCreditoToolStripMenuItem
        '
        Me.NotaDeCreditoToolStripMenuItem.Name = "NotaDeCreditoToolStripMenuItem"
        Me.NotaDeCreditoToolStripMenuItem.Text = "Nota de Credito"
        '
        'ListadoDeComprasDropToolStripMenuItem
        '
        Me.ListadoDeComprasDropToolStripMenuItem.Name = "ListadoDeComprasDropToolStripMenuItem"
        Me.ListadoDeComprasDropToolStripMenuItem.Text = "Listado de Compras Drop"
        '
        'ConciliaciónFacturaciónToolStripMenuItem
        '
        Me.ConciliaciónFacturaciónToolStripMenuItem.Name = "ConciliaciónFacturaciónToolStripMenuItem"
        Me.ConciliaciónFacturaciónToolStripMenuItem.Text = "Conciliación Facturación"
        '
        'BalancesToolStripMenuItem
        '
        Me.BalancesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PorMarketplaceToolStripMenuItem, Me.GlobalToolStripMenuItem})
        Me.BalancesToolStripMenuItem.Name = "BalancesToolStripMenuItem"
        Me.BalancesToolStripMenuItem.Text = "Balances"
        '
        'PorMarketplaceToolStripMenuItem
        '
        Me.PorMarketplaceToolStripMenuItem.Name = "PorMarketplaceToolStripMenuItem"
        Me.PorMarketplaceToolStripMenuItem.Text = "Por Marketplace"
        '
        'GlobalToolStripMenuItem
        '
        Me.GlobalToolStripMenuItem.Name = "GlobalToolStripMenuItem"
        Me.GlobalToolStripMenuItem.Text = "Global"
        '
        'ServicioAClientesToolStripMenuItem
        '
        Me.ServicioAClientesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CSSaleOrderListMenuItem, Me.ReturnListMenuItem, Me.IndicenciasDevolucionesToolStripMenuItem, Me.mnuReembolsos, Me.mnuDevolucionesBeta, Me.CotizaEnviosToolStripMenuItem, Me.CotizadorToolStripMenuItem})
        Me.ServicioAClientesToolStripMenuItem.Name = "ServicioAClientesToolStripMenuItem"
        Me.ServicioAClientesToolStripMenuItem.Text = "Servicio a Clientes"
        '
        'CSSaleOrderListMenuItem
        '
        Me.CSSaleOrderListMenuItem.Name = "CSSaleOrderListMenuItem"
        Me.CSSaleOrderListMenuItem.Text = "Ventas"
        '
        'ReturnListMenuItem
        '
        Me.ReturnListMenuItem.Name = "ReturnListMenuItem"
        Me.ReturnListMenuItem.Text = "Reclamos"
        '
        'IndicenciasDevolucionesToolStripMenuItem
        '
        Me.IndicenciasDevolucionesToolStripMenuItem.Name = "IndicenciasDevolucionesToolStripMenuItem"
        Me.IndicenciasDevolucionesToolStripMenuItem.Text = "Incidencias Devoluciones"
        '
        'mnuReembolsos
        '
        Me.mnuReembolsos.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNuevoReembolso, Me.mnuListadoReembolsos})
        Me.mnuReembolsos.Name = "mnuReembolsos"
        Me.mnuReembolsos.Text = "Reembolsos"
        '
        'mnuNuevoReembolso
        '
        Me.mnuNuevoReembolso.Name = "mnuNuevoReembolso"
        Me.mnuNuevoReembolso.Text = "Nuevo Reembolso"
        '
        'mnuListadoReembolsos
        '
        Me.mnuListadoReembolsos.Name = "mnuListadoReembolsos"
        Me.mnuListadoReembolsos.Text = "Listado Reembolsos"
        '
        'mnuDevolucionesBeta
        '
        Me.mnuDevolucionesBeta.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuListadoDevolucionesBeta, Me.mnuRecepcionDevolucionesBeta, Me.mnuNuevoRecepcionDevolucionesBeta})
        Me.mnuDevolucionesBeta.Name = "mnuDevolucionesBeta"
        Me.mnuDevolucionesBeta.Text = "Devoluciones (Beta)"
        '
        'mnuListadoDevolucionesBeta
        '
        Me.mnuListadoDevolucionesBeta.Name = "mnuListadoDevolucionesBeta"
        Me.mnuListadoDevolucionesBeta.Text = "Listado Devoluciones"
        '
        'mnuRecepcionDevolucionesBeta
        '
        Me.mnuRecepcionDevolucionesBeta.Name = "mnuRecepcionDevolucionesBeta"
        Me.mnuRecepcionDevolucionesBeta.Text = "Recepcion Devoluciones"
        '
        'mnuNuevoRecepcionDevolucionesBeta
        '
        Me.mnuNuevoRecepcionDevolucionesBeta.Name = "mnuNuevoRecepcionDevolucionesBeta"
        Me.mnuNuevoRecepcionDevolucionesBeta.Text = "Nueva Recepcion Devoluciones"
        '
        'CotizaEnviosToolStripMenuItem
        '
        Me.CotizaEnviosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnviosToolStripMenuItem})
        Me.CotizaEnviosToolStripMenuItem.Name = "CotizaEnviosToolStripMenuItem"
        Me.CotizaEnviosToolStripMenuItem.Text = "Cotiza Envios"
        '
        'EnviosToolStripMenuItem
        '
        Me.EnviosToolStripMenuItem.Name = "EnviosToolStripMenuItem"
        Me.EnviosToolStripMenuItem.Text = "Envios"
        '
        'CotizadorToolStripMenuItem
        '
        Me.CotizadorToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CotizadorPorSKUToolStripMenuItem})
        Me.CotizadorToolStripMenuItem.Name = "CotizadorToolStripMenuItem"
        Me.CotizadorToolStripMenuItem.Text = "Cotizador"
        '
        'CotizadorPorSKUToolStripMenuItem
        '
        Me.CotizadorPorSKUToolStripMenuItem.Name = "CotizadorPorSKUToolStripMenuItem"
        Me.CotizadorPorSKUToolStripMenuItem.Text = "Cotizador por SKU"
        '
        'AlmacenToolStripMenuItem
        '
        Me.AlmacenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ControlDeInventarioToolStripMenuItem, Me.ConteoInventarioToolStripMenuItem1, Me.WarehouseIngresosMenuItem, Me.WarehouseSalidasMenuItem, Me.WarehouseEmpaqueMenuItem, Me.WarehouseEmbarqueMenuItem, Me.WarehouseTransferenciasMenuItem, Me.LogisticaInversaToolStripMenuItem, Me.PlaneacionEnviosToolStripMenuItem, Me.ExtraccionesDMToolStripMenuItem, Me.RetailToolStripMenuItem1, Me.ReportesToolStripMenuItem, Me.ToolStripSeparator1, Me.ControlDePIASYPIRASToolStripMenuItem, Me.ListadoDePalletsToolStripMenuItem, Me.ControlDeCanceladosToolStripMenuItem, Me.ControlDeScrapToolStripMenuItem, Me.DestruccionFiscalToolStripMenuItem, Me.BusquedaMasivaToolStripMenuItem, Me.GeneradorCodigoBarrasToolStripMenuItem, Me.ConfiguracionToolStripMenuItem})
        Me.AlmacenToolStripMenuItem.Name = "AlmacenToolStripMenuItem"
        Me.AlmacenToolStripMenuItem.Text = "Almacén"
        '
        'ControlDeInventarioToolStripMenuItem
        '
        Me.ControlDeInventarioToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AlmacenInventarioInventarioMenuItem, Me.AlmacenInventarioTrazabilidadMenuItem, Me.ReporteXUbicacionToolStripMenuItem, Me.KardexToolStripMenuItem, Me.CambioDeSkuToolStripMenuItem, Me.CapturaInventarioToolStripMenuItem, Me.ConteoInventarioToolStripMenuItem})
        Me.ControlDeInventarioToolStripMenuItem.Name = "ControlDeInventarioToolStripMenuItem"
        Me.ControlDeInventarioToolStripMenuItem.Text = "Control de Inventario"
        '
        'AlmacenInventarioInventarioMenuItem
        '
        Me.AlmacenInventarioInventarioMenuItem.Name = "AlmacenInventarioInventarioMenuItem"
        Me.AlmacenInventarioInventarioMenuItem.Text = "Inventario"
        '
        'AlmacenInventarioTrazabilidadMenuItem
        '
        Me.AlmacenInventarioTrazabilidadMenuItem.Name = "AlmacenInventarioTrazabilidadMenuItem"
        Me.AlmacenInventarioTrazabilidadMenuItem.Text = "Trazabilidad"
        '
        'ReporteXUbicacionToolStripMenuItem
        '
        Me.ReporteXUbicacionToolStripMenuItem.Name = "ReporteXUbicacionToolStripMenuItem"
        Me.ReporteXUbicacionToolStripMenuItem.Text = "Reporte x Ubicacion"
        '
        'KardexToolStripMenuItem
        '
        Me.KardexToolStripMenuItem.Name = "KardexToolStripMenuItem"
        Me.KardexToolStripMenuItem.Text = "Kardex"
        '
        'CambioDeSkuToolStripMenuItem
        '
        Me.CambioDeSkuToolStripMenuItem.Name = "CambioDeSkuToolStripMenuItem"
        Me.CambioDeSkuToolStripMenuItem.Text = "Cambio de Sku"
        '
        'CapturaInventarioToolStripMenuItem
        '
        Me.CapturaInventarioToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NuevoToolStripMenuItem, Me.ListadoToolStripMenuItem3, Me.ReportesToolStripMenuItem1, Me.ImpresiónUbicacionesToolStripMenuItem, Me.ReportePorSKUToolStripMenuItem})
        Me.CapturaInventarioToolStripMenuItem.Name = "CapturaInventarioToolStripMenuItem"
        Me.CapturaInventarioToolStripMenuItem.Text = "Captura Inventario"
        '
        'NuevoToolStripMenuItem
        '
        Me.NuevoToolStripMenuItem.Name = "NuevoToolStripMenuItem"
        Me.NuevoToolStripMenuItem.Text = "Nuevo"
        '
        'ListadoToolStripMenuItem3
        '
        Me.ListadoToolStripMenuItem3.Name = "ListadoToolStripMenuItem3"
        Me.ListadoToolStripMenuItem3.Text = "Listado"
        '
        'ReportesToolStripMenuItem1
        '
        Me.ReportesToolStripMenuItem1.Name = "ReportesToolStripMenuItem1"
        Me.ReportesToolStripMenuItem1.Text = "Reportes"
        '
        'ImpresiónUbicacionesToolStripMenuItem
        '
        Me.ImpresiónUbicacionesToolStripMenuItem.Name = "ImpresiónUbicacionesToolStripMenuItem"
        Me.ImpresiónUbicacionesToolStripMenuItem.Text = "Impresión Ubicaciones"
        '
        'ReportePorSKUToolStripMenuItem
        '
        Me.ReportePorSKUToolStripMenuItem.Name = "ReportePorSKUToolStripMenuItem"
        Me.ReportePorSKUToolStripMenuItem.Text = "Reporte por SKU"
        '
        'ConteoInventarioToolStripMenuItem
        '
        Me.ConteoInventarioToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NuevoConteoToolStripMenuItem, Me.ListadoDeInventariosToolStripMenuItem})
        Me.ConteoInventarioToolStripMenuItem.Name = "ConteoInventarioToolStripMenuItem"
        Me.ConteoInventarioToolStripMenuItem.Text = "Conteo Inventario"
        '
        'NuevoConteoToolStripMenuItem
        '
        Me.NuevoConteoToolStripMenuItem.Name = "NuevoConteoToolStripMenuItem"
        Me.NuevoConteoToolStripMenuItem.Text = "Nuevo Conteo"
        '
        'ListadoDeInventariosToolStripMenuItem
        '
        Me.ListadoDeInventariosToolStripMenuItem.Name = "ListadoDeInventariosToolStripMenuItem"
        Me.ListadoDeInventariosToolStripMenuItem.Text = "Listado de Inventarios"
        '
        'ConteoInventarioToolStripMenuItem1
        '
        Me.ConteoInventarioToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ListadoToolStripMenuItem4, Me.ListadoUbicacionesToolStripMenuItem, Me.ConciliacionToolStripMenuItem, Me.DetalleDeConteosToolStripMenuItem})
        Me.ConteoInventarioToolStripMenuItem1.Name = "ConteoInventarioToolStripMenuItem1"
        Me.ConteoInventarioToolStripMenuItem1.Text = "Conteo Inventario"
        '
        'ListadoToolStripMenuItem4
        '
        Me.ListadoToolStripMenuItem4.Name = "ListadoToolStripMenuItem4"
        Me.ListadoToolStripMenuItem4.Text = "Listado"
        '
        'ListadoUbicacionesToolStripMenuItem
        '
        Me.ListadoUbicacionesToolStripMenuItem.Name = "ListadoUbicacionesToolStripMenuItem"
        Me.ListadoUbicacionesToolStripMenuItem.Text = "Listado Ubicaciones"
        '
        'ConciliacionToolStripMenuItem
        '
        Me.ConciliacionToolStripMenuItem.Name = "ConciliacionToolStripMenuItem"
        Me.ConciliacionToolStripMenuItem.Text = "Conciliacion"
        '
        'DetalleDeConteosToolStripMenuItem
        '
        Me.DetalleDeConteosToolStripMenuItem.Name = "DetalleDeConteosToolStripMenuItem"
        Me.DetalleDeConteosToolStripMenuItem.Text = "Detalle de Conteos"
        '
        'WarehouseIngresosMenuItem
        '
        Me.WarehouseIngresosMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RecepcionOCToolStripMenuItem})
        Me.WarehouseIngresosMenuItem.Name = "WarehouseIngresosMenuItem"
        Me.WarehouseIngresosMenuItem.Text = "Ingresos"
        '
        'RecepcionOCToolStripMenuItem
        '
        Me.RecepcionOCToolStripMenuItem.Name = "RecepcionOCToolStripMenuItem"
        Me.RecepcionOCToolStripMenuItem.Text = "Recepcion OC"
        '
        'WarehouseSalidasMenuItem
        '
        Me.WarehouseSalidasMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SalidasSalidasMenuItem, Me.SalidasSalidasXAlmacenToolStripMenuItem, Me.PickingListToolStripMenuItem, Me.ValidacionPickingToolStripMenuItem, Me.ValidadorToolStripMenuItem, Me.MonitorDePaquetesToolStripMenuItem, Me.FoliosRedpackToolStripMenuItem})
        Me.WarehouseSalidasMenuItem.Name = "WarehouseSalidasMenuItem"
        Me.WarehouseSalidasMenuItem.Text = "Salidas"
        '
        'SalidasSalidasMenuItem
        '
        Me.SalidasSalidasMenuItem.Name = "SalidasSalidasMenuItem"
        Me.SalidasSalidasMenuItem.Text = "Salidas"
        '
        'SalidasSalidasXAlmacenToolStripMenuItem
        '
        Me.SalidasSalidasXAlmacenToolStripMenuItem.Name = "SalidasSalidasXAlmacenToolStripMenuItem"
        Me.SalidasSalidasXAlmacenToolStripMenuItem.Text = "Salidas x Almacen"
        '
        'PickingListToolStripMenuItem
        '
        Me.PickingListToolStripMenuItem.Name = "PickingListToolStripMenuItem"
        Me.PickingListToolStripMenuItem.Text = "Picking List"
        '
        'ValidacionPickingToolStripMenuItem
        '
        Me.ValidacionPickingToolStripMenuItem.Name = "ValidacionPickingToolStripMenuItem"
        Me.ValidacionPickingToolStripMenuItem.Text = "Validacion Picking"
        '
        'ValidadorToolStripMenuItem
        '
        Me.ValidadorToolStripMenuItem.Name = "ValidadorToolStripMenuItem"
        Me.ValidadorToolStripMenuItem.Text = "Validador"
        '
        'MonitorDePaquetesToolStripMenuItem
        '
        Me.MonitorDePaquetesToolStripMenuItem.Name = "MonitorDePaquetesToolStripMenuItem"
        Me.MonitorDePaquetesToolStripMenuItem.Text = "Monitor de Paquetes"
        '
        'FoliosRedpackToolStripMenuItem
        '
        Me.FoliosRedpackToolStripMenuItem.Name = "FoliosRedpackToolStripMenuItem"
        Me.FoliosRedpackToolStripMenuItem.Text = "Folios Redpack"
        '
        'WarehouseEmpaqueMenuItem
        '
        Me.WarehouseEmpaqueMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EmpaqueSevillaMenuItem, Me.EmpaqueBetaMenuItem1, Me.ToolStripSeparator2, Me.ValidarEmpacadoToolStripMenuItem, Me.PrevalidacionToolStripMenuItem})
        Me.WarehouseEmpaqueMenuItem.Name = "WarehouseEmpaqueMenuItem"
        Me.WarehouseEmpaqueMenuItem.Text = "Empaque"
        '
        'EmpaqueSevillaMenuItem
        '
        Me.EmpaqueSevillaMenuItem.Name = "EmpaqueSevillaMenuItem"
        Me.EmpaqueSevillaMenuItem.Text = "Empaque Sevilla"
        '
        'EmpaqueBetaMenuItem1
        '
        Me.EmpaqueBetaMenuItem1.Name = "EmpaqueBetaMenuItem1"
        Me.EmpaqueBetaMenuItem1.Text = "Empaque Beta"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        '
        'ValidarEmpacadoToolStripMenuItem
        '
        Me.ValidarEmpacadoToolStripMenuItem.Name = "ValidarEmpacadoToolStripMenuItem"
        Me.ValidarEmpacadoToolStripMenuItem.Text = "Validar Empacado"
        '
        'PrevalidacionToolStripMenuItem
        '
        Me.PrevalidacionToolStripMenuItem.Name = "PrevalidacionToolStripMenuItem"
        Me.PrevalidacionToolStripMenuItem.Text = "Prevalidacion"
        '
        'WarehouseEmbarqueMenuItem
        '
        Me.WarehouseEmbarqueMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EmbarqueNuevoToolStripMenuItem, Me.ListadoToolStripMenuItem1})
        Me.WarehouseEmbarqueMenuItem.Name = "WarehouseEmbarqueMenuItem"
        Me.WarehouseEmbarqueMenuItem.Text = "Embarque"
        '
        'EmbarqueNuevoToolStripMenuItem
        '
        Me.EmbarqueNuevoToolStripMenuItem.Name = "EmbarqueNuevoToolStripMenuItem"
        Me.EmbarqueNuevoToolStripMenuItem.Text = "Nuevo"
        '
        'ListadoToolStripMenuItem1
        '
        Me.ListadoToolStripMenuItem1.Name = "ListadoToolStripMenuItem1"
        Me.ListadoToolStripMenuItem1.Text = "Listado"
        '
        'WarehouseTransferenciasMenuItem
        '
        Me.WarehouseTransferenciasMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TransferenciasToolStripMenuItem, Me.BinTransferToolStripMenuItem, Me.TransferenciasPendientesToolStripMenuItem})
        Me.WarehouseTransferenciasMenuItem.Name = "WarehouseTransferenciasMenuItem"
        Me.WarehouseTransferenciasMenuItem.Text = "Transferencias"
        '
        'TransferenciasToolStripMenuItem
        '
        Me.TransferenciasToolStripMenuItem.Name = "TransferenciasToolStripMenuItem"
        Me.TransferenciasToolStripMenuItem.Text = "Transferencias"
        '
        'BinTransferToolStripMenuItem
        '
        Me.BinTransferToolStripMenuItem.Name = "BinTransferToolStripMenuItem"
        Me.BinTransferToolStripMenuItem.Text = "Bin Transfer"
        '
        'TransferenciasPendientesToolStripMenuItem
        '
        Me.TransferenciasPendientesToolStripMenuItem.Name = "TransferenciasPendientesToolStripMenuItem"
        Me.TransferenciasPendientesToolStripMenuItem.Text = "Transferencias Pendientes"
        '
        'LogisticaInversaToolStripMenuItem
        '
        Me.LogisticaInversaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RecepciónDePaquetesToolStripMenuItem, Me.DetalleDeRecepciónesToolStripMenuItem, Me.ListadoDeDevolucionesToolStripMenuItem, Me.BusquedaToolStripMenuItem})
        Me.LogisticaInversaToolStripMenuItem.Name = "LogisticaInversaToolStripMenuItem"
        Me.LogisticaInversaToolStripMenuItem.Text = "Logistica Inversa"
        '
        'RecepciónDePaquetesToolStripMenuItem
        '
        Me.RecepciónDePaquetesToolStripMenuItem.Name = "RecepciónDePaquetesToolStripMenuItem"
        Me.RecepciónDePaquetesToolStripMenuItem.Text = "Recepción de Paquetes"
        '
        'DetalleDeRecepciónesToolStripMenuItem
        '
        Me.DetalleDeRecepciónesToolStripMenuItem.Name = "DetalleDeRecepciónesToolStripMenuItem"
        Me.DetalleDeRecepciónesToolStripMenuItem.Text = "Detalle de Recepciónes"
        '
        'ListadoDeDevolucionesToolStripMenuItem
        '
        Me.ListadoDeDevolucionesToolStripMenuItem.Name = "ListadoDeDevolucionesToolStripMenuItem"
        Me.ListadoDeDevolucionesToolStripMenuItem.Text = "Listado de Devoluciones"
        '
        'BusquedaToolStripMenuItem
        '
        Me.BusquedaToolStripMenuItem.Name = "BusquedaToolStripMenuItem"
        Me.BusquedaToolStripMenuItem.Text = "Búsqueda"
        '
        'PlaneacionEnviosToolStripMenuItem
        '
        Me.PlaneacionEnviosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReportePlaneacionToolStripMenuItem, Me.ToolStripSeparator3, Me.NuevoPlanDeEnvioToolStripMenuItem, Me.ListaPlanDeEnviosToolStripMenuItem})
        Me.PlaneacionEnviosToolStripMenuItem.Name = "PlaneacionEnviosToolStripMenuItem"
        Me.PlaneacionEnviosToolStripMenuItem.Text = "Planeacion Envios"
        '
        'ReportePlaneacionToolStripMenuItem
        '
        Me.ReportePlaneacionToolStripMenuItem.Name = "ReportePlaneacionToolStripMenuItem"
        Me.ReportePlaneacionToolStripMenuItem.Text = "Reporte Planeacion"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        '
        'NuevoPlanDeEnvioToolStripMenuItem
        '
        Me.NuevoPlanDeEnvioToolStripMenuItem.Name = "NuevoPlanDeEnvioToolStripMenuItem"
        Me.NuevoPlanDeEnvioToolStripMenuItem.Text = "Nuevo Plan de Envio"
        '
        'ListaPlanDeEnviosToolStripMenuItem
        '
        Me.ListaPlanDeEnviosToolStripMenuItem.Name = "ListaPlanDeEnviosToolStripMenuItem"
        Me.ListaPlanDeEnviosToolStripMenuItem.Text = "Lista Plan de Envios"
        '
        'ExtraccionesDMToolStripMenuItem
        '
        Me.ExtraccionesDMToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReporteExtraccionesToolStripMenuItem})
        Me.ExtraccionesDMToolStripMenuItem.Name = "ExtraccionesDMToolStripMenuItem"
        Me.ExtraccionesDMToolStripMenuItem.Text = "Extracciones DM"
        '
        'ReporteExtraccionesToolStripMenuItem
        '
        Me.ReporteExtraccionesToolStripMenuItem.Name = "ReporteExtraccionesToolStripMenuItem"
        Me.ReporteExtraccionesToolStripMenuItem.Text = "Reporte Extracciones"
        '
        'RetailToolStripMenuItem1
        '
        Me.RetailToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PreOrdenesListadoToolStripMenuItem, Me.ToolStripSeparator4, Me.AddendasToolStripMenuItem, Me.EmbarqueRetailToolStripMenuItem, Me.GuiasDeRetailToolStripMenuItem, Me.GarantiasRetailToolStripMenuItem})
        Me.RetailToolStripMenuItem1.Name = "RetailToolStripMenuItem1"
        Me.RetailToolStripMenuItem1.Text = "Retail"
        '
        'PreOrdenesListadoToolStripMenuItem
        '
        Me.PreOrdenesListadoToolStripMenuItem.Name = "PreOrdenesListadoToolStripMenuItem"
        Me.PreOrdenesListadoToolStripMenuItem.Text = "Pre-Ordenes Listado"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        '
        'AddendasToolStripMenuItem
        '
        Me.AddendasToolStripMenuItem.Name = "AddendasToolStripMenuItem"
        Me.AddendasToolStripMenuItem.Text = "Addendas"
        '
        'EmbarqueRetailToolStripMenuItem
        '
        Me.EmbarqueRetailToolStripMenuItem.Name = "EmbarqueRetailToolStripMenuItem"
        Me.EmbarqueRetailToolStripMenuItem.Text = "Embarque Retail"
        '
        'GuiasDeRetailToolStripMenuItem
        '
        Me.GuiasDeRetailToolStripMenuItem.Name = "GuiasDeRetailToolStripMenuItem"
        Me.GuiasDeRetailToolStripMenuItem.Text = "Guias de Retail"
        '
        'GarantiasRetailToolStripMenuItem
        '
        Me.GarantiasRetailToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NuevaReparacionToolStripMenuItem})
        Me.GarantiasRetailToolStripMenuItem.Name = "GarantiasRetailToolStripMenuItem"
        Me.GarantiasRetailToolStripMenuItem.Text = "Garantias Retail"
        '
        'NuevaReparacionToolStripMenuItem
        '
        Me.NuevaReparacionToolStripMenuItem.Name = "NuevaReparacionToolStripMenuItem"
        Me.NuevaReparacionToolStripMenuItem.Text = "Nueva Reparacion"
        '
        'ReportesToolStripMenuItem
        '
        Me.ReportesToolStripMenuItem.Name = "ReportesToolStripMenuItem"
        Me.ReportesToolStripMenuItem.Text = "Reportes"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'ControlDePIASYPIRASToolStripMenuItem
        '
        Me.ControlDePIASYPIRASToolStripMenuItem.Name = "ControlDePIASYPIRASToolStripMenuItem"
        Me.ControlDePIASYPIRASToolStripMenuItem.Text = "Control de PIAS y PIRAS"
        '
        'ListadoDePalletsToolStripMenuItem
        '
        Me.ListadoDePalletsToolStripMenuItem.Name = "ListadoDePalletsToolStripMenuItem"
        Me.ListadoDePalletsToolStripMenuItem.Text = "Listado de Pallets"
        '
        'ControlDeCanceladosToolStripMenuItem
        '
        Me.ControlDeCanceladosToolStripMenuItem.Name = "ControlDeCanceladosToolStripMenuItem"
        Me.ControlDeCanceladosToolStripMenuItem.Text = "Control de Cancelados"
        '
        'ControlDeScrapToolStripMenuItem
        '
        Me.ControlDeScrapToolStripMenuItem.Name = "ControlDeScrapToolStripMenuItem"
        Me.ControlDeScrapToolStripMenuItem.Text = "Control de Scrap"
        '
        'DestruccionFiscalToolStripMenuItem
        '
        Me.DestruccionFiscalToolStripMenuItem.Name = "DestruccionFiscalToolStripMenuItem"
        Me.DestruccionFiscalToolStripMenuItem.Text = "Destruccion Fiscal"
        '
        'BusquedaMasivaToolStripMenuItem
        '
        Me.BusquedaMasivaToolStripMenuItem.Name = "BusquedaMasivaToolStripMenuItem"
        Me.BusquedaMasivaToolStripMenuItem.Text = "Busqueda Masiva"
        '
        'GeneradorCodigoBarrasToolStripMenuItem
        '
        Me.GeneradorCodigoBarrasToolStripMenuItem.Name = "GeneradorCodigoBarrasToolStripMenuItem"
        Me.GeneradorCodigoBarrasToolStripMenuItem.Text = "Generador Codigo Barras"
        '
        'ConfiguracionToolStripMenuItem
        '
        Me.ConfiguracionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AlmacenesToolStripMenuItem1, Me.UbicacionesToolStripMenuItem1})
        Me.ConfiguracionToolStripMenuItem.Name = "ConfiguracionToolStripMenuItem"
        Me.ConfiguracionToolStripMenuItem.Text = "Configuracion"
        '
        'AlmacenesToolStripMenuItem1
        '
        Me.AlmacenesToolStripMenuItem1.Name = "AlmacenesToolStripMenuItem1"
        Me.AlmacenesToolStripMenuItem1.Text = "Almacenes"
        '
        'UbicacionesToolStripMenuItem1
        '
        Me.UbicacionesToolStripMenuItem1.Name = "UbicacionesToolStripMenuItem1"
        Me.UbicacionesToolStripMenuItem1.Text = "Ubicaciones"
        '
        'CatalogoToolStripMenuItem1
        '
        Me.CatalogoToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NuevoProductoToolStripMenuItem, Me.CatalogoListaPublicacionesMenuItem, Me.PedidosPendientesToolStripMenuItem})
        Me.CatalogoToolStripMenuItem1.Name = "CatalogoToolStripMenuItem1"
        Me.CatalogoToolStripMenuItem1.Text = "Catalogo"
        '
        'NuevoProductoToolStripMenuItem
        '
        Me.NuevoProductoToolStripMenuItem.Name = "NuevoProductoToolStripMenuItem"
        Me.NuevoProductoToolStripMenuItem.Text = "Nuevo Producto"
        '
        'CatalogoListaPublicacionesMenuItem
        '
        Me.CatalogoListaPublicacionesMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MercadolibreToolStripMenuItem})
        Me.CatalogoListaPublicacionesMenuItem.Name = "CatalogoListaPublicacionesMenuItem"
        Me.CatalogoListaPublicacionesMenuItem.Text = "Lista Publicaciones"
        '
        'MercadolibreToolStripMenuItem
        '
        Me.MercadolibreToolStripMenuItem.Name = "MercadolibreToolStripMenuItem"
        Me.MercadolibreToolStripMenuItem.Text = "Mercadolibre"
        '
        'PedidosPendientesToolStripMenuItem
        '
        Me.PedidosPendientesToolStripMenuItem.Name = "PedidosPendientesToolStripMenuItem"
        Me.PedidosPendientesToolStripMenuItem.Text = "Pedidos Pendientes"
        '
        'BitacorasToolStripMenuItem
        '
        Me.BitacorasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BitacoraDeVentasToolStripMenuItem, Me.BitacoraComprasToolStripMenuItem, Me.BitacoraVentasBalanceToolStripMenuItem, Me.BitacoraCierreVentasToolStripMenuItem, Me.BitacoraFacturaciónListoToolStripMenuItem, Me.BitacoraFinanzasToolStripMenuItem, Me.BitacoraCTToolStripMenuItem, Me.TrazabilidadInventarioToolStripMenuItem, Me.BitacoraTrazabilidadToolStripMenuItem, Me.ToolStripMenuItem1})
        Me.BitacorasToolStripMenuItem.Name = "BitacorasToolStripMenuItem"
        Me.BitacorasToolStripMenuItem.Text = "Bitacoras"
        '
        'BitacoraDeVentasToolStripMenuItem
        '
        Me.BitacoraDeVentasToolStripMenuItem.Name = "BitacoraDeVentasToolStripMenuItem"
        Me.BitacoraDeVentasToolStripMenuItem.Text = "Bitacora de Ventas"
        '
        'BitacoraComprasToolStripMenuItem
        '
        Me.BitacoraComprasToolStripMenuItem.Name = "BitacoraComprasToolStripMenuItem"
        Me.BitacoraComprasToolStripMenuItem.Text = "Bitacora Compras"
        '
        'BitacoraVentasBalanceToolStripMenuItem
        '
        Me.BitacoraVentasBalanceToolStripMenuItem.Name = "BitacoraVentasBalanceToolStripMenuItem"
        Me.BitacoraVentasBalanceToolStripMenuItem.Text = "Bitacora Ventas Balance"
        '
        'BitacoraCierreVentasToolStripMenuItem
        '
        Me.BitacoraCierreVentasToolStripMenuItem.Name = "BitacoraCierreVentasToolStripMenuItem"
        Me.BitacoraCierreVentasToolStripMenuItem.Text = "Bitacora Cierre Ventas"
        '
        'BitacoraFacturaciónListoToolStripMenuItem
        '
        Me.BitacoraFacturaciónListoToolStripMenuItem.Name = "BitacoraFacturaciónListoToolStripMenuItem"
        Me.BitacoraFacturaciónListoToolStripMenuItem.Text = "Bitacora Facturación Listo"
        '
        'BitacoraFinanzasToolStripMenuItem
        '
        Me.BitacoraFinanzasToolStripMenuItem.Name = "BitacoraFinanzasToolStripMenuItem"
        Me.BitacoraFinanzasToolStripMenuItem.Text = "Bitacora Finanzas"
        '
        'BitacoraCTToolStripMenuItem
        '
        Me.BitacoraCTToolStripMenuItem.Name = "BitacoraCTToolStripMenuItem"
        Me.BitacoraCTToolStripMenuItem.Text = "Bitacora CTI"
        '
        'TrazabilidadInventarioToolStripMenuItem
        '
        Me.TrazabilidadInventarioToolStripMenuItem.Name = "TrazabilidadInventarioToolStripMenuItem"
        Me.TrazabilidadInventarioToolStripMenuItem.Text = "Trazabilidad Inventario"
        '
        'BitacoraTrazabilidadToolStripMenuItem
        '
        Me.BitacoraTrazabilidadToolStripMenuItem.Name = "BitacoraTrazabilidadToolStripMenuItem"
        Me.BitacoraTrazabilidadToolStripMenuItem.Text = "Bitacora Trazabilidad"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LogDetalleToolStripMenuItem, Me.LogResumenToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Text = "Log"
        '
        'LogDetalleToolStripMenuItem
        '
        Me.LogDetalleToolStripMenuItem.Name = "LogDetalleToolStripMenuItem"
        Me.LogDetalleToolStripMenuItem.Text = "Log Detalle"
        '
        'LogResumenToolStripMenuItem
        '
        Me.LogResumenToolStripMenuItem.Name = "LogResumenToolStripMenuItem"
        Me.LogResumenToolStripMenuItem.Text = "Log Resumen"
        '
        'AdminToolStripMenuItem
        '
        Me.AdminToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CatalogosToolStripMenuItem, Me.UsuariosToolStripMenuItem, Me.CronjobsToolStripMenuItem, Me.VersionToolStripMenuItem})
        Me.AdminToolStripMenuItem.Name = "AdminToolStripMenuItem"
        Me.AdminToolStripMenuItem.Text = "Admin"
        '
        'CatalogosToolStripMenuItem
        '
        Me.CatalogosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EmpresasToolStripMenuItem, Me.ProveedoresToolStripMenuItem, Me.TipoDeProductoToolStripMenuItem, Me.VentasToolStripMenuItem1, Me.ComprasToolStripMenuItem1, Me.AlmacenToolStripMenuItem1})
        Me.CatalogosToolStripMenuItem.Name = "CatalogosToolStripMenuItem"
        Me.CatalogosToolStripMenuItem.Text = "Catalogos"
        '
        'EmpresasToolStripMenuItem
        '
        Me.EmpresasToolStripMenuItem.Name = "EmpresasToolStripMenuItem"
        Me.EmpresasToolStripMenuItem.Text = "Empresas"
        '
        'ProveedoresToolStripMenuItem
        '
        Me.ProveedoresToolStripMenuItem.Name = "ProveedoresToolStripMenuItem"
        Me.ProveedoresToolStripMenuItem.Text = "Proveedores"
        '
        'TipoDeProductoToolStripMenuItem
        '
        Me.TipoDeProductoToolStripMenuItem.Name = "TipoDeProductoToolStripMenuItem"
        Me.TipoDeProductoToolStripMenuItem.Text = "Tipo de Producto"
        '
        'VentasToolStripMenuItem1
        '
        Me.VentasToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TipoDeSOToolStripMenuItem, Me.ClientesToolStripMenuItem, Me.CanalesDeVentaToolStripMenuItem, Me.FormasDePagoToolStripMenuItem, Me.TipoDeEnvioToolStripMenuItem, Me.EstatusSOToolStripMenuItem, Me.TiposDeImpuestoToolStripMenuItem})
        Me.VentasToolStripMenuItem1.Name = "VentasToolStripMenuItem1"
        Me.VentasToolStripMenuItem1.Text = "Ventas"
        '
        'TipoDeSOToolStripMenuItem
        '
        Me.TipoDeSOToolStripMenuItem.Name = "TipoDeSOToolStripMenuItem"
        Me.TipoDeSOToolStripMenuItem.Text = "Tipo de SO"
        '
        'ClientesToolStripMenuItem
        '
        Me.ClientesToolStripMenuItem.Name = "ClientesToolStripMenuItem"
        Me.ClientesToolStripMenuItem.Text = "Clientes"
        '
        'CanalesDeVentaToolStripMenuItem
        '
        Me.CanalesDeVentaToolStripMenuItem.Name = "CanalesDeVentaToolStripMenuItem"
        Me.CanalesDeVentaToolStripMenuItem.Text = "Canales de Venta"
        '
        'FormasDePagoToolStripMenuItem
        '
        Me.FormasDePagoToolStripMenuItem.Name = "FormasDePagoToolStripMenuItem"
        Me.FormasDePagoToolStripMenuItem.Text = "Formas de Pago"
        '
        'TipoDeEnvioToolStripMenuItem
        '
        Me.TipoDeEnvioToolStripMenuItem.Name = "TipoDeEnvioToolStripMenuItem"
        Me.TipoDeEnvioToolStripMenuItem.Text = "Tipo de Envio"
        '
        'EstatusSOToolStripMenuItem
        '
        Me.EstatusSOToolStripMenuItem.Name = "EstatusSOToolStripMenuItem"
        Me.EstatusSOToolStripMenuItem.Text = "Estatus SO"
        '
        'TiposDeImpuestoToolStripMenuItem
        '
        Me.TiposDeImpuestoToolStripMenuItem.Name = "TiposDeImpuestoToolStripMenuItem"
        Me.TiposDeImpuestoToolStripMenuItem.Text = "Tipos de Impuesto"
        '
        'ComprasToolStripMenuItem1
        '
        Me.ComprasToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TiposPOToolStripMenuItem, Me.ProveedoresToolStripMenuItem1, Me.CompañiasToolStripMenuItem, Me.EstatusPOToolStripMenuItem, Me.TiposDeImpuestoToolStripMenuItem1})
        Me.ComprasToolStripMenuItem1.Name = "ComprasToolStripMenuItem1"
        Me.ComprasToolStripMenuItem1.Text = "Compras"
        '
        'TiposPOToolStripMenuItem
        '
        Me.TiposPOToolStripMenuItem.Name = "TiposPOToolStripMenuItem"
        Me.TiposPOToolStripMenuItem.Text = "Tipos PO"
        '
        'ProveedoresToolStripMenuItem1
        '
        Me.ProveedoresToolStripMenuItem1.Name = "ProveedoresToolStripMenuItem1"
        Me.ProveedoresToolStripMenuItem1.Text = "Proveedores"
        '
        'CompañiasToolStripMenuItem
        '
        Me.CompañiasToolStripMenuItem.Name = "CompañiasToolStripMenuItem"
        Me.CompañiasToolStripMenuItem.Text = "Compañias"
        '
        'EstatusPOToolStripMenuItem
        '
        Me.EstatusPOToolStripMenuItem.Name = "EstatusPOToolStripMenuItem"
        Me.EstatusPOToolStripMenuItem.Text = "Estatus PO"
        '
        'TiposDeImpuestoToolStripMenuItem1
        '
        Me.TiposDeImpuestoToolStripMenuItem1.Name = "TiposDeImpuestoToolStripMenuItem1"
        Me.TiposDeImpuestoToolStripMenuItem1.Text = "Tipos de Impuesto"
        '
        'AlmacenToolStripMenuItem1
        '
        Me.AlmacenToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AlmacenesToolStripMenuItem, Me.UbicacionesToolStripMenuItem, Me.TipoDeUbicacionToolStripMenuItem, Me.TipoDeMovimientoStockToolStripMenuItem, Me.EstatusDeMovimientosStockToolStripMenuItem})
        Me.AlmacenToolStripMenuItem1.Name = "AlmacenToolStripMenuItem1"
        Me.AlmacenToolStripMenuItem1.Text = "Almacen"
        '
        'AlmacenesToolStripMenuItem
        '
        Me.AlmacenesToolStripMenuItem.Name = "AlmacenesToolStripMenuItem"
        Me.AlmacenesToolStripMenuItem.Text = "Almacenes"
        '
        'UbicacionesToolStripMenuItem
        '
        Me.UbicacionesToolStripMenuItem.Name = "UbicacionesToolStripMenuItem"
        Me.UbicacionesToolStripMenuItem.Text = "Ubicaciones"
        '
        'TipoDeUbicacionToolStripMenuItem
        '
        Me.TipoDeUbicacionToolStripMenuItem.Name = "TipoDeUbicacionToolStripMenuItem"
        Me.TipoDeUbicacionToolStripMenuItem.Text = "Tipo de Ubicacion"
        '
        'TipoDeMovimientoStockToolStripMenuItem
        '
        Me.TipoDeMovimientoStockToolStripMenuItem.Name = "TipoDeMovimientoStockToolStripMenuItem"
        Me.TipoDeMovimientoStockToolStripMenuItem.Text = "Tipo de Movimiento Stock"
        '
        'EstatusDeMovimientosStockToolStripMenuItem
        '
        Me.EstatusDeMovimientosStockToolStripMenuItem.Name = "EstatusDeMovimientosStockToolStripMenuItem"
        Me.EstatusDeMovimientosStockToolStripMenuItem.Text = "Estatus de Movimientos Stock"
        '
        'UsuariosToolStripMenuItem
        '
        Me.UsuariosToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ListadoToolStripMenuItem})
        Me.UsuariosToolStripMenuItem.Name = "UsuariosToolStripMenuItem"
        Me.UsuariosToolStripMenuItem.Text = "Usuarios"
        '
        'ListadoToolStripMenuItem
        '
        Me.ListadoToolStripMenuItem.Name = "ListadoToolStripMenuItem"
        Me.ListadoToolStripMenuItem.Text = "Listado"
        '
        'CronjobsToolStripMenuItem
        '
        Me.CronjobsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AsignadorCTIToolStripMenuItem})
        Me.CronjobsToolStripMenuItem.Name = "CronjobsToolStripMenuItem"
        Me.CronjobsToolStripMenuItem.Text = "Cronjobs"
        '
        'AsignadorCTIToolStripMenuItem
        '
        Me.AsignadorCTIToolStripMenuItem.Name = "AsignadorCTIToolStripMenuItem"
        Me.AsignadorCTIToolStripMenuItem.Text = "Asignador CTI"
        '
        'VersionToolStripMenuItem
        '
        Me.VersionToolStripMenuItem.Name = "VersionToolStripMenuItem"
        Me.VersionToolStripMenuItem.Text = "Version"
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MDIStatus_lbl, Me.UserEmail_lbl, Me.UserID_lbl, Me.ToolStripStatusLabel1, Me.MDIMessage_lbl, Me.AlphaLevelLBL, Me.Pais, Me.MDIVersion_lbl})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 707)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(1008, 22)
        Me.StatusStrip.TabIndex = 7
        Me.StatusStrip.Text = "StatusStrip"
        '
        'MDIStatus_lbl
        '
        Me.MDIStatus_lbl.Name = "MDIStatus_lbl"
        Me.MDIStatus_lbl.Text = "Estado"
        '
        'UserEmail_lbl
        '
        Me.UserEmail_lbl.Name = "UserEmail_lbl"
        Me.UserEmail_lbl.Text = "..."
        '
        'UserID_lbl
        '
        Me.UserID_lbl.Name = "UserID_lbl"
        Me.UserID_lbl.Text = "0"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Text = "|"
        '
        'MDIMessage_lbl
        '
        Me.MDIMessage_lbl.Name = "MDIMessage_lbl"
        Me.MDIMessage_lbl.Spring = True
        Me.MDIMessage_lbl.Text = "..."
        '
        'AlphaLevelLBL
        '
        Me.AlphaLevelLBL.Name = "AlphaLevelLBL"
        Me.AlphaLevelLBL.Text = "0"
        '
        'Pais
        '
        Me.Pais.Name = "Pais"
        Me.Pais.Text = "MX"
        '
        'MDIVersion_lbl
        '
        Me.MDIVersion_lbl.Name = "MDIVersion_lbl"
        Me.MDIVersion_lbl.Text = "Versión"
        '
        'MDIParent1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1008, 729)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.StatusStrip)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip
        Me.Name = "MDIParent1"
        Me.Text = "Merchant U. MX"
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
