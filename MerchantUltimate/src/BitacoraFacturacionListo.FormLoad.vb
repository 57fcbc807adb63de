Imports MerchantBLLWinForm
Imports MerchantBLLWPF
Imports Telerik.WinControls.UI

Imports MySqlConnector

Partial Public Class BitacoraFacturacionListo
    Inherits Telerik.WinControls.UI.RadForm

    Private Sub CSSaleOrderList_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'llenando supplier list
        Dim command As New MySqlCommand
        Dim dt_suppliers As DataSet
        ' The placeholder has id 0 and sits at index 0 only if "--Elija una opcion--" sorts ahead
        ' of every supplier name under ORDER BY 2. UNION also drops any table row that exactly
        ' matches the placeholder.
        command.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"

        dt_suppliers = ModelMain._GetDataSet(command, "ds_supplier_list")


        With SupplierIdLB
            ' The value of the selected item is a supplier_id, so 0 means no supplier was chosen.
            .DataSource = dt_suppliers.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            .SelectedIndex = 0
        End With


        Dim dt_customers As DataSet
        command = New MySqlCommand
        ' Only customers listed in merchant_filter_customer_id appear. GROUP BY customer_id and
        ' customer_name keeps customers that share a name as separate rows, each with its own id.
        command.CommandText = "SELECT 0 AS 'customer_id', '--Todos--' AS 'customer_name' 
                                UNION SELECT
	                                c.customer_id,
	                                c.customer_name 
                                FROM merchant_filter_customer_id as a
                                INNER JOIN customer as c on (c.customer_id = a.customer_id)
                                GROUP BY c.customer_id, c.customer_name 
                                ORDER BY 2;"

        dt_customers = ModelMain._GetDataSet(command, "ds_channel_list")

        ' No SelectedIndex is set here, unlike the other lists, so the control keeps whatever
        ' position binding gives it.
        With CustomerIdLB
            .DataSource = dt_customers.Tables(0)
            .DisplayMember = "customer_name"
            .ValueMember = "customer_id"
        End With

        'llenando status de SALE ORDER
        Dim dt_status As DataSet
        ' The same command object from the customer query is reused, and only its text changes.
        command.CommandText = "SELECT 0 AS 'sale_order_status_id', '--Todos--' AS 'status_name' UNION SELECT sale_order_status_id,status_name FROM sale_order_status ORDER BY 2;"
        dt_status = ModelMain._GetDataSet(command, "ds_status_list")


        With StatusIdLB
            .DataSource = dt_status.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "sale_order_status_id"
            .SelectedIndex = 0
        End With

        'llenando status de sale_mkp_status
        Dim dt_status_mkp As DataSet
        ' This query has one column, so ORDER BY 1 sorts by status_name. Display and value are the
        ' same text, with no numeric id.
        command.CommandText = "SELECT '--Todos--' AS 'status_name' UNION SELECT status_name FROM sale_mkp_status ORDER BY 1;"
        dt_status_mkp = ModelMain._GetDataSet(command, "ds_status_list")


        With ChannelStatusLB
            .DataSource = dt_status_mkp.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "status_name"
            .SelectedIndex = 0
        End With

        'llenando la lista de order type
        Dim dt_sale_order_type As DataSet
        command.CommandText = "SELECT 0 AS 'sale_order_type_id', '--Todos--' AS 'order_sale_name' UNION SELECT sale_order_type_id,order_sale_name FROM sale_order_type ORDER BY 2;"
        dt_sale_order_type = ModelMain._GetDataSet(command, "ds_sale_order_type_list")


        With OrderTypeCB
            .DataSource = dt_sale_order_type.Tables(0)
            .DisplayMember = "order_sale_name"
            .ValueMember = "sale_order_type_id"
            .SelectedIndex = 0
        End With

        'llenando sale_mediation_status
        Dim dt_status_med As DataSet
        ' The column name mediaton_status must match the DisplayMember and ValueMember strings
        ' below character for character.
        command.CommandText = "SELECT '--Todos--' AS 'mediaton_status' UNION SELECT mediaton_status FROM sale_mediation_status ORDER BY 1;"
        dt_status_med = ModelMain._GetDataSet(command, "ds_sale_order_mediation_list")

        With MediationStatusLB
            .DataSource = dt_status_med.Tables(0)
            .DisplayMember = "mediaton_status"
            .ValueMember = "mediaton_status"
            ' The item is picked by value, not by index, so the placeholder is selected wherever
            ' ORDER BY 1 puts it.
            .SelectedValue = "--Todos--"
        End With


        Dim ds_estatus As New List(Of String)
        ds_estatus.Add("--Todos--")
        ds_estatus.Add("VIGENTE")
        ds_estatus.Add("CANCELADO")
        ds_estatus.Add("PRE_CANCELADA")

        ' A List(Of String) binds each string as both display text and value.
        CmbEstatusSAT.DataSource = ds_estatus
        CmbEstatusSAT.SelectedIndex = 0

        Dim ds_afac As New List(Of String)
        ds_afac.Add("--Todos--")
        ds_afac.Add("FACTURADO")
        ds_afac.Add("POR FACTURAR")

        cmbEnviadoAF.DataSource = ds_afac
        cmbEnviadoAF.SelectedIndex = 0

        ' The range covers today to tomorrow. AddDays(0) leaves the current date and time
        ' unchanged.
        DateTimePicker1.Value = Date.Now.AddDays(0)
        DateTimePicker2.Value = Date.Now.AddDays(1)

        ' CARGA LAS OPCIONES DE LA LISTA DE LAS ACCIONES DISPONIBLES PARA EL FORM ACTUAL
        Dim dt_action_list As DataTable

        ' Only active actions tagged with this form's name are loaded, in action_order order. The
        ' first one becomes the default.
        command.CommandText = "select action_name from merchant_action where action_active = 1 and action_form = 'BitacoraFacturacionListo' order by action_order;"

        dt_action_list = ModelMain._GetDataTable(command)

        With ActionMerchantCB
            .DataSource = dt_action_list
            .DisplayMember = "action_name"
            .ValueMember = "action_name"
            .SelectedIndex = 0
        End With


    End Sub

    ''' <summary>
    ''' The click delegates to _SearchWarehouseDeliveryOrderList and adds no logic of its own.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        _SearchWarehouseDeliveryOrderList()
    End Sub


End Class
