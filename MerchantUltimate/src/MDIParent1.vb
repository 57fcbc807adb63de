' Main MDI window of the application. On load it applies the Office 2010 Blue theme, sets the
' thread culture to Mexican Spanish and shows the product version. It then runs a login dialog and
' closes if no positive user id is present afterwards. Each menu handler shows a child form and
' attaches it to this window as an MDI child. Most handlers reuse the project's default form
' instances, so reopening a menu item brings back the same window; the new-product item creates a
' fresh form each time.
Imports Telerik.WinControls
Imports Telerik.WinControls.Themes

Partial Public Class MDIParent1
    Inherits Telerik.WinControls.UI.RadForm

    Private Sub MDIParent1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim theme1 As New Office2010BlueTheme()

        ' The theme is applied application-wide by name, so forms opened later also use it.
        ThemeResolutionService.ApplicationThemeName = "Office2010Blue"

        ' Both the formatting culture and the UI culture are set on the current thread, so
        ' numbers, dates and currency in forms opened from here follow es-MX conventions.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("es-MX")
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("es-MX")

        Me.IsMdiContainer = True

        Me.Text = "Merchant U. MX" & " - Version: " & Application.ProductVersion
        MDIVersion_lbl.Text = "Versión: " & Application.ProductVersion
        'AGregar login
        Dim login As New Loginfrm()

        ' The label's text is compared numerically. The check runs again after the dialog closes,
        ' and only a value above zero keeps the window open.
        If UserID_lbl.Text <= 0 Then
            login.ShowDialog()
            If UserID_lbl.Text <= 0 Then
                Me.Close()
            End If
        End If


    End Sub

    Private Sub VentasNuevaMenuItem_Click(sender As Object, e As EventArgs) Handles VentasNuevaMenuItem.Click
        ' The order form is a shared default instance, so its id box is reset to 0 before showing.
        ' This keeps an id left over from an earlier use of the form from carrying over.
        SaleOrderFormfrm.TxtSaleOrderId.Text = 0
        SaleOrderFormfrm.Show()
        SaleOrderFormfrm.MdiParent = Me
    End Sub

    Private Sub ListaDeVentasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ComprasListadoVentasMenuItem.Click
        PurchaseSaleOrderList.Show()
        PurchaseSaleOrderList.MdiParent = Me
    End Sub
    Private Sub VentasInventarioenuItem_Click(sender As Object, e As EventArgs) Handles VentasInventarioenuItem.Click
        WarehouseInventoryList.Show()
        WarehouseInventoryList.MdiParent = Me
    End Sub

    Private Sub MercadolibreToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MercadolibreToolStripMenuItem.Click
        CatPublicacionesML.Show()
        CatPublicacionesML.MdiParent = Me
    End Sub

    Private Sub NuevoProductoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NuevoProductoToolStripMenuItem.Click
        ' A new instance is created on each click, unlike the other menu items, so several product
        ' forms can be open at once.
        Dim AddProduct As New ProductFormfrm
        AddProduct.TXTProductID.Text = "0"
        AddProduct.EsNuevo = True
        AddProduct.MdiParent = Me
        AddProduct.Show()
    End Sub

    Private Sub PedidosPendientesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PedidosPendientesToolStripMenuItem.Click
        CatPendingOrders.Show()
        CatPendingOrders.MdiParent = Me
    End Sub

    Private Sub ProveedoresToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProveedoresToolStripMenuItem.Click
        SupplierListfrm.Show()
        SupplierListfrm.MdiParent = Me
    End Sub

    Private Sub AlmacenesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AlmacenesToolStripMenuItem.Click
        WarehouseListfrm.Show()
        WarehouseListfrm.MdiParent = Me
    End Sub

    Private Sub UbicacionesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UbicacionesToolStripMenuItem.Click
        LocationListfrm.Show()
        LocationListfrm.MdiParent = Me
    End Sub

    ' The Ventas menu opens the sale order list as it drops down its items.
    Private Sub ListaOrdenesDeVentaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VentasMenuItem.Click
        SaleOrderListfrm.Show()
        SaleOrderListfrm.MdiParent = Me
    End Sub

    Private Sub AlmacenesToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles AlmacenesToolStripMenuItem1.Click
        WarehouseListfrm.Show()
        WarehouseListfrm.MdiParent = Me
    End Sub

    Private Sub UbicacionesToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles UbicacionesToolStripMenuItem1.Click
        LocationListfrm.Show()
        LocationListfrm.MdiParent = Me
    End Sub

    Private Sub ListaDeOrdenesDeCompraToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ComprasListadoComprasMenuItem.Click
        PurchaseOrderList.Show()
        PurchaseOrderList.MdiParent = Me
    End Sub

    Private Sub OrdenesDeCompraPOToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ComprasNuevaMenuItem.Click
        ' As with new sales, the shared purchase form's id box is reset to 0 before it is shown.
        PurchaseOrderForm.PurchaseOrderIdTXT.Text = 0
        PurchaseOrderForm.Show()
        PurchaseOrderForm.MdiParent = Me
    End Sub

    Private Sub ListadoComprasToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub

    ''' <summary>
    ''' Same body as the Ventas inventory handler, showing the shared inventory list.
    ''' </summary>
    Private Sub WarehouseInventarioMenuItem_Click(sender As Object, e As EventArgs)
        WarehouseInventoryList.Show()
        WarehouseInventoryList.MdiParent = Me
    End Sub


End Class
