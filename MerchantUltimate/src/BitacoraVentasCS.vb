Imports Telerik.WinControls
Imports Telerik.WinControls.UI
Imports MerchantBLL.Functions.Utility


Imports MySqlConnector



Imports RestSharp
Imports Newtonsoft.Json
Imports System.Security.Cryptography
Imports System.Text.RegularExpressions
Imports System.Web


Partial Public Class BitacoraVentasCS
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Each lookup binds DisplayMember to the name column and ValueMember to the id column, so
    ''' choosing a placeholder gives a value of 0.
    ''' </summary>
    Private Sub CSSaleOrderList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim _cmd As New MySqlCommand

        Dim _sql As String
        Dim _ds_supplier_list As DataSet
        Dim _ds_channel_list As DataSet
        Dim _ds_status_list As DataSet
        Dim _ds_sale_order_type_list As DataSet
        Dim _ds_sale_order_mediation_list As DataSet

        ' ORDER BY 2 sorts the whole union by name, placeholder included, so SelectedIndex 0 picks
        ' whichever row sorts first.
        _sql = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        _cmd.CommandText = _sql
        _ds_supplier_list = _GetDataSet(_cmd, "ds_supplier_list")

        With SupplierIdLB
            .DataSource = _ds_supplier_list.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            .SelectedIndex = 0
        End With


        ' A fresh command is created here and reused for every later query; only CommandText
        ' changes between them.
        _cmd = New MySqlCommand
        ' Customers come from the order header view, limited to order types 1, 3 and 5 and to rows
        ' added in the last 12 months. GROUP BY makes each name appear once, and unlike the other
        ' lists no initial selection is set.
        _sql = "SELECT 0 AS 'customer_id', '--Todos--' AS 'customer_name' UNION SELECT customer_id,customer_name FROM v_getSaleOrderHeaderList WHERE 1=1 AND (sale_order_type_id in(1,3,5)) AND (date_add>=CURDATE() + INTERVAL '-12' MONTH) GROUP BY customer_name ORDER BY 2;"
        _cmd.CommandText = _sql
        _ds_channel_list = _GetDataSet(_cmd, "ds_channel_list")
        With CustomerIdLB
            .DataSource = _ds_channel_list.Tables(0)
            .DisplayMember = "customer_name"
            .ValueMember = "customer_id"

        End With

        _sql = "SELECT 0 AS 'sale_order_status_id', '--Todos--' AS 'status_name' UNION SELECT sale_order_status_id,status_name FROM sale_order_status ORDER BY 2;"
        _cmd.CommandText = _sql
        _ds_status_list = _GetDataSet(_cmd, "ds_status_list")
        With StatusIdLB
            .DataSource = _ds_status_list.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "sale_order_status_id"
            .SelectedIndex = 0
        End With

        _sql = "SELECT '--Todos--' AS 'status_name' UNION SELECT status_name FROM sale_mkp_status ORDER BY 1;"
        _cmd.CommandText = _sql
        ' Reassigning _ds_status_list leaves StatusIdLB bound to the earlier table, since the
        ' control already holds that table.
        _ds_status_list = _GetDataSet(_cmd, "ds_status_list")
        With ChannelStatusLB
            .DataSource = _ds_status_list.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "status_name"
            .SelectedIndex = 0
        End With

        _sql = "SELECT 0 AS 'sale_order_type_id', '--Todos--' AS 'order_sale_name' UNION SELECT sale_order_type_id,order_sale_name FROM sale_order_type ORDER BY 2;"
        _cmd.CommandText = _sql
        _ds_sale_order_type_list = _GetDataSet(_cmd, "ds_sale_order_type_list")
        With OrderTypeCB
            .DataSource = _ds_sale_order_type_list.Tables(0)
            .DisplayMember = "order_sale_name"
            .ValueMember = "sale_order_type_id"
            .SelectedIndex = 0
        End With

        _sql = "SELECT '--Todos--' AS 'mediaton_status' UNION SELECT mediaton_status FROM sale_mediation_status ORDER BY 1;"
        _cmd.CommandText = _sql
        _ds_sale_order_mediation_list = _GetDataSet(_cmd, "ds_sale_order_mediation_list")
        With MediationStatusLB
            .DataSource = _ds_sale_order_mediation_list.Tables(0)
            .DisplayMember = "mediaton_status"
            .ValueMember = "mediaton_status"
            ' This list is selected by value rather than by position.
            .SelectedValue = "--Todos--"
        End With

        ' ReputationCB gets no items in this method, so this selection depends on the items it
        ' already holds.
        ReputationCB.SelectedValue = "--Todos--"
        Dim _lstEnviadosAF As List(Of String) = New List(Of String)
        _lstEnviadosAF.Add("--Todos--")
        _lstEnviadosAF.Add("OK")
        _lstEnviadosAF.Add("ERROR")
        Me.cmbEnviadoAF.DataSource = _lstEnviadosAF
        Me.cmbEnviadoAF.SelectedIndex = 0

        ' Both pickers keep the current time of day, so the default range spans 24 hours, for
        ' example 10:30 today to 10:30 tomorrow.
        DateTimePicker1.Value = DateTime.Now.AddDays(0)
        DateTimePicker2.Value = DateTime.Now.AddDays(1)


    End Sub
    ''' <summary>
    ''' The click passes no arguments to _SearchWarehouseDeliveryOrderList.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        _SearchWarehouseDeliveryOrderList()
    End Sub
End Class
