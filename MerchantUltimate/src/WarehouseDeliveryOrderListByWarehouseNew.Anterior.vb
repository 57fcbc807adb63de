''' <summary>
''' This form is another version of WarehouseDeliveryOrderListByWarehouse: the same filters, grid
''' and actions (its designer even reads that form's resources), with Button2_Click as its own
''' action handler. Everything else it takes from the older version: an instance of it is handed
''' this form's controls on Load, so its Load, search, grid handlers and helpers work on them.
''' </summary>
Partial Public Class WarehouseDeliveryOrderListByWarehouseNew
    Inherits Telerik.WinControls.UI.RadForm

    Private ReadOnly anterior As New WarehouseDeliveryOrderListByWarehouse

    Private Sub WarehouseDeliveryOrderListByWarehouseNew_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        anterior.GroupBox2 = GroupBox2
        anterior.DataGridView1 = DataGridView1
        anterior.Button5 = Button5
        anterior.ActionMerchantCB = ActionMerchantCB
        anterior.LinkSelectAll = LinkSelectAll
        anterior.LinkUnselectAll = LinkUnselectAll
        anterior.chb_FilterByDate = chb_FilterByDate
        anterior.DateTimePicker1 = DateTimePicker1
        anterior.DateTimePicker2 = DateTimePicker2
        anterior.ChannelStatusLB = ChannelStatusLB
        anterior.StatusIdLB = StatusIdLB
        anterior.CustomerIdLB = CustomerIdLB
        anterior.SupplierIdLB = SupplierIdLB
        anterior.isCartCHK = isCartCHK
        anterior.isKitCHK = isKitCHK
        anterior.IsNormalChk = IsNormalChk
        anterior.SearchTxt = SearchTxt
        anterior.Button3 = Button3
        anterior.WarehouseIdCB = WarehouseIdCB
        anterior.CarrierListLB = CarrierListLB
        anterior.cbshippingtype = cbshippingtype
        anterior.chkBatch = chkBatch
        anterior.txtbatch = txtbatch
        anterior.WarehouseDeliveryOrderListByWarehouse_Load(sender, e)
        habilita_nuevo_picking = anterior.habilita_nuevo_picking
        habilita_impresion_picking_list_cti = anterior.habilita_impresion_picking_list_cti
        habilita_impresion_picking_list_sydarex = anterior.habilita_impresion_picking_list_sydarex
        habilita_impresion_picking_list_sydarex2 = anterior.habilita_impresion_picking_list_sydarex2
        habilita_impresion_detalle_kit = anterior.habilita_impresion_detalle_kit
        habilita_impresion_detalle_carrito = anterior.habilita_impresion_detalle_carrito
    End Sub

    Sub _SearchWarehouseDeliveryOrderList()
        anterior._SearchWarehouseDeliveryOrderList()
    End Sub

    Function ContMultiguia(cont As Integer, sale_order_id As String, carrier_name As String) As String
        Return anterior.ContMultiguia(cont, sale_order_id, carrier_name)
    End Function

    Function ObtienePosicionCanal(OrdenCanal As Object) As Integer
        Return anterior.ObtienePosicionCanal(OrdenCanal)
    End Function

    Function ObtienePosicionZPL(ZPL As Object) As Integer
        Return anterior.ObtienePosicionZPL(ZPL)
    End Function

    Function RegistrarAlerta(saleOrderId, tracking_number) As Integer
        Return anterior.RegistrarAlerta(saleOrderId, tracking_number)
    End Function

End Class
