Partial Public Class WarehouseDeliveryOrderListByWarehouse
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Fills the filters the way WarehouseDeliveryOrderList does (each list starts on its
    ''' placeholder row, which _SearchWarehouseDeliveryOrderList reads as "no filter"), the actions
    ''' of merchant_action, the warehouses the user may see, and the habilita_* switches
    ''' (m_configuration HABILITA_*, 0 when absent).
    ''' </summary>
    Friend Sub WarehouseDeliveryOrderListByWarehouse_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cmd As New MySqlConnector.MySqlCommand
        If ModelUser.ds_userinfo.Tables(0).Rows(0).Item("warehouse_id") = 0 Then
            cmd.CommandText = "SELECT 0 AS 'warehouse_id', '--Todos--' AS 'reference' UNION SELECT warehouse_id, reference FROM warehouse WHERE warehouse_type_id = 1 AND active = 1;"
        Else
            cmd.CommandText = "SELECT warehouse_id, reference FROM warehouse WHERE warehouse_id = @warehouse_id;"
            cmd.Parameters.AddWithValue("@warehouse_id", ModelUser.ds_userinfo.Tables(0).Rows(0).Item("warehouse_id"))
        End If
        ' Because _Llena selects index 0, a user limited to one warehouse starts with that
        ' warehouse already chosen.
        _Llena(WarehouseIdCB, cmd, "reference", "warehouse_id")

        ' GROUP BY customer_name leaves one row per customer name, even when
        ' merchant_filter_customer_id lists the same customer more than once.
        _Llena(CustomerIdLB, New MySqlConnector.MySqlCommand("SELECT 0 AS 'customer_id', '--Todos--' AS 'customer_name' UNION SELECT c.customer_id, c.customer_name FROM merchant_filter_customer_id AS a INNER JOIN customer AS c ON (c.customer_id = a.customer_id) GROUP BY c.customer_name ORDER BY 2;"), "customer_name", "customer_id")
        _Llena(SupplierIdLB, New MySqlConnector.MySqlCommand("SELECT 0 AS 'supplier_id', '--Todos--' AS 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"), "supplier_name", "supplier_id")
        _Llena(StatusIdLB, New MySqlConnector.MySqlCommand("SELECT 0 AS 'sale_order_status_id', '--Todos--' AS 'status_name' UNION SELECT sale_order_status_id, status_name FROM sale_order_status ORDER BY 2;"), "status_name", "sale_order_status_id")
        _Llena(ChannelStatusLB, New MySqlConnector.MySqlCommand("SELECT '--Todos--' AS 'status_name' UNION SELECT status_name FROM sale_mkp_status ORDER BY 1;"), "status_name", "status_name")
        _Llena(CarrierListLB, New MySqlConnector.MySqlCommand("SELECT '--Todos--' AS 'carrier_name' UNION SELECT carrier_name FROM carrier WHERE active = 1 ORDER BY 1;"), "carrier_name", "carrier_name")
        _Llena(cbshippingtype, New MySqlConnector.MySqlCommand("SELECT '--Todos--' AS 'shipping_type' UNION SELECT a.shipping_type FROM merchant_filter_shipping_type a ORDER BY 1;"), "shipping_type", "shipping_type")
        _Llena(DLTypeOrder, New MySqlConnector.MySqlCommand("SELECT 0 AS 'sale_order_type_id', '--Todos--' AS 'order_sale_name' UNION SELECT sale_order_type_id, order_sale_name FROM sale_order_type ORDER BY 2;"), "order_sale_name", "sale_order_type_id")
        ' This query has no placeholder row, so the first active action by action_order is
        ' preselected after load. Its SelectedIndexChanged handler has an empty body.
        _Llena(ActionMerchantCB, New MySqlConnector.MySqlCommand("SELECT action_name FROM merchant_action WHERE action_active = 1 AND action_form = 'WarehouseDeliveryOrderList' ORDER BY action_order;"), "action_name", "action_name")
        ' The default range runs from the current time to the same time tomorrow. AddDays(-0)
        ' leaves the date unchanged.
        DateTimePicker1.Value = DateTime.Now.AddDays(-0)
        DateTimePicker2.Value = DateTime.Now.AddDays(+1)

        Dim configuracion = Function(name As String)
                                Dim cmdConf As New MySqlConnector.MySqlCommand("SELECT value FROM m_configuration WHERE name = @name;")
                                cmdConf.Parameters.AddWithValue("@name", name)
                                ' Each switch comes from its own query. CInt must be able to
                                ' convert the stored value, or an exception ends the Load handler
                                ' here.
                                Return CInt(_execScalar(cmdConf))
                            End Function
        habilita_nuevo_picking = configuracion("HABILITA_NUEVO_PICKING")
        habilita_impresion_picking_list_cti = configuracion("HABILITA_IMPRESION_PICKING_LIST_CTI")
        habilita_impresion_picking_list_sydarex = configuracion("HABILITA_IMPRESION_PICKING_LIST_SYDAREX")
        habilita_impresion_picking_list_sydarex2 = configuracion("HABILITA_IMPRESION_PICKING_LIST_SYDAREX2")
        habilita_impresion_detalle_kit = configuracion("HABILITA_IMPRESION_DETALLE_KIT")
        habilita_impresion_detalle_carrito = configuracion("HABILITA_IMPRESION_DETALLE_CARRITO")
    End Sub

    ''' <summary>
    ''' lista is typed Object, so the four properties are bound late. Any list control that has
    ''' DataSource, DisplayMember, ValueMember and SelectedIndex can be passed in, and a control
    ''' without them fails only at run time.
    ''' </summary>
    Private Sub _Llena(lista As Object, cmd As MySqlConnector.MySqlCommand, display As String, value As String)
        With lista
            .DataSource = _GetDataSet(cmd, "ds_lista").Tables(0)
            .DisplayMember = display
            .ValueMember = value
            .SelectedIndex = 0
        End With
    End Sub

End Class
