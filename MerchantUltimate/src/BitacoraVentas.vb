Imports MySqlConnector
Partial Public Class BitacoraVentas
    Inherits Telerik.WinControls.UI.RadForm

    Private Sub BitacoraVentas_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim MyCommand As MySqlCommand = New MySqlCommand()
        ' ORDER BY 2 sorts the combined rows by name, and SelectedIndex 0 then picks whichever row
        ' sorts first.
        MyCommand.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        Dim DataSet As DataSet = ModelMain._GetDataSet(MyCommand, "ds_supplier_list")

        With SupplierIdLB
            .DataSource = DataSet.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            .SelectedIndex = 0
        End With

        ' This command object is reused for every later lookup; only its CommandText is replaced.
        MyCommand = New MySqlCommand()
        ' Only customers with sale order types 1, 3 or 5 created in the last 12 months are listed,
        ' and GROUP BY customer_name makes each name appear once even when the view holds many
        ' orders for it.
        MyCommand.CommandText = "SELECT 0 AS 'customer_id', '--Todos--' AS 'customer_name' UNION SELECT customer_id,customer_name FROM v_getSaleOrderHeaderList WHERE 1=1 AND (sale_order_type_id in (1,3,5)) AND (date_add>=CURDATE() + INTERVAL '-12' MONTH) GROUP BY customer_name ORDER BY 2;"

        DataSet = ModelMain._GetDataSet(MyCommand, "ds_channel_list")

        With CustomerIdLB
            .DataSource = DataSet.Tables(0)
            .DisplayMember = "customer_name"
            .ValueMember = "customer_id"
        End With

        '_StatusIdLB
        MyCommand.CommandText = "SELECT 0 AS 'sale_order_status_id', '--Todos--' AS 'status_name' UNION SELECT sale_order_status_id,status_name FROM sale_order_status ORDER BY 2;"

        DataSet = ModelMain._GetDataSet(MyCommand, "ds_status_list")

        With StatusIdLB
            .DataSource = DataSet.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "sale_order_status_id"
            .SelectedIndex = 0
        End With

        '_Channel Status
        MyCommand.CommandText = "SELECT '--Todos--' AS 'status_name' UNION SELECT status_name FROM sale_mkp_status ORDER BY 1;"

        DataSet = ModelMain._GetDataSet(MyCommand, "ds_status_list")

        With ChannelStatusLB
            .DataSource = DataSet.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "status_name"
            .SelectedIndex = 0
        End With
        '_OrderTypeCB
        MyCommand.CommandText = "SELECT 0 AS 'sale_order_type_id', '--Todos--' AS 'order_sale_name' UNION SELECT sale_order_type_id,order_sale_name FROM sale_order_type ORDER BY 2;"

        DataSet = ModelMain._GetDataSet(MyCommand, "ds_sale_order_type_list")

        With OrderTypeCB
            .DataSource = DataSet.Tables(0)
            .DisplayMember = "order_sale_name"
            .ValueMember = "sale_order_type_id"
            .SelectedIndex = 0
        End With


        ' The default range runs from now until the same time tomorrow, because AddDays(0) keeps
        ' the current date and time.
        DateTimePicker1.Value = Date.Now.AddDays(0)
        DateTimePicker2.Value = Date.Now.AddDays(1)

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim Mensaje As String = "Para la consulta por Fecha de asignación deberá de considerar lo siguiente:" & vbCrLf & _
            "Existen pedidos sin Fecha de asignación y se considerá la fecha en la que se registra algún movimiento del pedido, en el siguiente orden:" & vbCrLf & _
            "  a)Fecha de envio a Dropshhiping o Surtido" & vbCrLf & _
            "  b)Fecha de Impresión, Empaque, Embarque o Entrega." & vbCrLf & _
            "Para mayor informacion consulta el tracking de cada pedido."
        Dim Mensaje2 As String = "Para la consulta por Fecha de trazabilidad deberá de considerar lo siguiente:" & vbCrLf & _
            "Se toma la primer fecha que se registra en la bitacora de trazabilidad:" & vbCrLf & _
            "Para mayor informacion consulta la trazabilidad de cada pedido."

        'Aqui tengo que hacer una condicion para que si la consulta es por Venta llame a _SearchWarehouseDeliveryOrderList
        'sino  llame a _SearchWarehouseDeliveryOrderListAsignacion
        If optVenta.Checked = True Then
            _SearchWarehouseDeliveryOrderList()
        ElseIf optAsignacion.Checked = True Then
            _SearchWarehouseDeliveryOrderListAsignacion()
            ' The message is shown only after the search call returns, so it appears once the
            ' results have been requested.
            MessageBox.Show(Mensaje, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            _SearchWarehouseDeliveryOrderListTrazabilidad()
            MessageBox.Show(Mensaje2, "Informacion", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

End Class
