' Fills the warehouse delivery order list form's filter combo boxes from database lookups when the
' form loads, and runs a search when Button3 is clicked. Most lists join a placeholder row ahead
' of the real rows with a UNION, so the first entry can mean "no filter". The load also sets a
' default date range and fills _errorDic, which maps API error codes to normalized messages. All
' queries go through _GetDataTable, and each list's display and value columns match the aliases
' its query returns.
Imports System.Web.Script.Serialization
Imports BinaryKits.Zpl.Label
Imports MerchantBLL.Functions
Imports MerchantBLL.Functions.DataBase
Imports MySqlConnector
Imports Telerik.WinControls.UI
Imports MerchantUltimate.ModelMain
Imports BinaryKits.Zpl
Imports BinaryKits.Zpl.Label.Elements
Imports System.IO.Compression
Imports System.Drawing.Printing
Imports MerchantUltimate.ModelPickTicket
Imports PdfPrintingNet
Imports MerchantBLL.Functions.Api
Imports MerchantUltimate.Functions1Api
Imports Newtonsoft.Json
Imports MerchantBLL
Imports MerchantBLLWPF

Partial Public Class WarehouseDeliveryOrderList
    Inherits Telerik.WinControls.UI.RadForm

    Private Sub WarehouseDeliveryOrderList_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' This is a shared Control property, so it turns off the cross-thread check for every
        ' control in the process, not just this form, and lets code on worker threads touch
        ' controls without an InvalidOperationException.
        CheckForIllegalCrossThreadCalls = False

        ''-------------- Inicio DATATABLE supplier
        Dim coms As New MySqlCommand
        Dim tbl As New DataTable
        ' UNION without ALL also removes duplicate rows. SelectedIndex 0 then picks whichever row
        ' sorts first by name, so the placeholder is chosen only when '--Elija una opcion--' sorts
        ' ahead of every supplier name.
        coms.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' " &
                                "UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        tbl = _GetDataTable(coms)
        With SupplierIdLB
            .DataSource = tbl
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            .SelectedIndex = 0
        End With
        '' ------------ Fin DATATABLE


        Dim cSuppliercustomerlist As New MySqlCommand
        Dim tbl1lcustomerlist As New DataTable
        ' Grouping by name gives one row per customer name, even when the filter table lists a
        ' customer several times. This command object is reused below for the status, type, action
        ' and carrier queries by replacing only its CommandText.
        cSuppliercustomerlist.CommandText = "SELECT 0 AS 'customer_id', '--Todos--' AS 'customer_name' 
                                UNION SELECT
	                                c.customer_id,
	                                c.customer_name 
                                FROM merchant_filter_customer_id as a
                                INNER JOIN customer as c on (c.customer_id = a.customer_id)
                                GROUP BY c.customer_name 
                                ORDER BY 2;"
        tbl1lcustomerlist = _GetDataTable(cSuppliercustomerlist)
        With CustomerIdLB
            .DataSource = tbl1lcustomerlist
            .DisplayMember = "customer_name"
            .ValueMember = "customer_id"
            .SelectedIndex = 0
        End With

        '' ------------ Inicio DATATABLE STATUS
        Dim tbl1s As New DataTable
        cSuppliercustomerlist.CommandText = "SELECT 0 AS 'sale_order_status_id', '--Todos--' AS 'status_name' " &
                                "UNION SELECT sale_order_status_id,status_name FROM sale_order_status ORDER BY 2;"
        tbl1s = _GetDataTable(cSuppliercustomerlist)
        With StatusIdLB
            .DataSource = tbl1s
            .DisplayMember = "status_name"
            .ValueMember = "sale_order_status_id"
            .SelectedIndex = 0
        End With
        '' ------------ Fin DATATABLE STATUS

        '' ------------ Inicio DATATABLE MKP STATUS
        Dim tblsku1status As New DataTable
        cSuppliercustomerlist.CommandText = "SELECT '--Todos--' AS 'status_name' " &
                                "UNION SELECT status_name FROM sale_mkp_status ORDER BY 1;"
        tblsku1status = _GetDataTable(cSuppliercustomerlist)
        With ChannelStatusLB
            .DataSource = tblsku1status
            .DisplayMember = "status_name"
            .ValueMember = "status_name"
            .SelectedIndex = 0
        End With
        '' ------------ Fin DATATABLE MKP STATUS

        '' ------------ Inicio DATATABLE ORDER TYPE
        Dim tbl2 As New DataTable
        cSuppliercustomerlist.CommandText = "SELECT 0 AS 'sale_order_type_id', '--Todos--' AS 'order_sale_name' " &
                                "UNION SELECT sale_order_type_id,order_sale_name FROM sale_order_type ORDER BY 2;"
        tbl2 = _GetDataTable(cSuppliercustomerlist)
        With OrderTypeCB
            .DataSource = tbl2
            .DisplayMember = "order_sale_name"
            .ValueMember = "sale_order_type_id"
            .SelectedIndex = 0
        End With
        '' ------------ Fin DATATABLE ORDER TYPE

        ''Acciones
        Dim tbl3 As New DataTable
        ' This list has no placeholder row. If no action is active for this form, the table is
        ' empty and no row is selected.
        cSuppliercustomerlist.CommandText = "select action_name from merchant_action where action_active = 1 and action_form = 'WarehouseDeliveryOrderList' order by action_order;"
        tbl3 = _GetDataTable(cSuppliercustomerlist)
        With ActionMerchantCB
            .DataSource = tbl3
            .DisplayMember = "action_name"
            .ValueMember = "action_name"
            If tbl3 IsNot Nothing Then .SelectedIndex = 0
        End With

        '' ------------ Inicio DATATABLE Carrier
        Dim tblcarrier As New DataTable
        cSuppliercustomerlist.CommandText = "SELECT '--Todos--' AS 'carrier_name' " &
                                "UNION SELECT carrier_name FROM carrier WHERE active = 1 ORDER BY 1;"
        tblcarrier = _GetDataTable(cSuppliercustomerlist)
        With CarrierListLB
            .DataSource = tblcarrier
            .DisplayMember = "carrier_name"
            .ValueMember = "carrier_name"
            .SelectedIndex = 0
        End With
        '' ------------ Fin DATATABLE CARRIER

        '' ------------ Inicio DATATABLE Tipo de Envio
        Dim cc_shippingtype As New MySqlCommand
        Dim tablecc_shippingtype As New DataTable
        ' Only shipping types listed in merchant_filter_shipping_type are offered, not all types
        ' found on orders.
        cc_shippingtype.CommandText = "SELECT '--Todos--' AS 'shipping_type' 
                                UNION SELECT 
	                                a.shipping_type 
                                FROM merchant_filter_shipping_type a 
                                ORDER BY 1;"
        tablecc_shippingtype = _GetDataTable(cc_shippingtype)
        With cbshippingtype
            .DataSource = tablecc_shippingtype
            .DisplayMember = "shipping_type"
            .ValueMember = "shipping_type"
            .SelectedIndex = 0
        End With
        ''-------------- Inicio DATE PICKER
        DateTimePicker1.Value = DateTime.Now.AddDays(-0)
        DateTimePicker2.Value = DateTime.Now.AddDays(+1)
        ''-------------- Fin DATE PICKER

        Dim errorTbl As DataTable = _GetDataTable(New MySqlCommand("SELECT error_code, normalized_error FROM normalized_api_errors GROUP BY error_code;"))
        For Each row As DataRow In errorTbl.Rows
            _errorDic.Add(row("error_code").ToString(), row("normalized_error").ToString())
        Next

    End Sub


    ''' <summary>
    ''' Hands off entirely to _SearchWarehouseDeliveryOrderList with no arguments, so anything the
    ''' search needs must come from the form's own state, such as the filters filled in Load.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click
        _SearchWarehouseDeliveryOrderList()
    End Sub

End Class
