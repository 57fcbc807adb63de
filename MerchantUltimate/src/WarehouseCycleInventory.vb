' Runs a warehouse cycle count. The user picks a warehouse, then types or picks a location, then
' scans products; each scan adds a row to DataGridView1 holding location, product, quantity,
' pallet number, stock, user and warehouse. Product lookups go to MySQL when online, or to
' ProductDB.csv loaded into dssample when offline. Scanning "000" saves the location: every grid
' row is written as INSERT statements to a .sql file, inserted into cycle_inventory when online,
' and the form is reset with a new batch code. LoadFlag labels keep the selection-changed handlers
' idle until their lists are bound.
Imports MySqlConnector
Imports MerchantBLLWPF.ModelMain
Imports MerchantBLLWPF.ModelUser
Imports MerchantBLLWPF.ModelProduct
Imports MerchantBLLWPF.ModelInvoice

Imports System.IO
Imports System.Data.OleDb

Public Class WarehouseCycleInventory
    ''' <summary>
    ''' Holds the offline product table, loaded from ProductDB.csv when offline mode is switched on.
    ''' The scan handler matches columns 0, 1 and 3 of it against the scanned text and reads column
    ''' 2 as the name.
    ''' </summary>
    Public dssample As New DataSet
    Public dslocationsample As New DataSet
    ''' <summary>
    ''' Focuses the location box, creates the first batch code, binds the warehouse and cycle-type
    ''' lists, and sets the delayed-order layout to match the checkbox.
    ''' </summary>
    Private Sub WarehouseInventorySearch_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LocationTXT.[Select]()
        _newBatchCode()

        Dim ds As DataSet
        Dim MySqlComm As New MySqlCommand
        ' A user with warehouse_id 0 gets every active warehouse of type 1. Any other user gets
        ' only their own warehouse. Both lists start with a placeholder row of id 0, and the
        ' handlers below treat 0 as "no warehouse chosen".
        If ds_userinfo.Tables(0).Rows(0).Item("warehouse_id") = 0 Then
            MySqlComm.CommandText = "SELECT 0 AS 'warehouse_id', '--Seleccione--' AS 'reference'
                                UNION
                                select warehouse_id, reference from warehouse where warehouse_type_id = 1 and active = 1 ORDER BY 2;"
        Else
            MySqlComm.CommandText = "SELECT 0 AS 'warehouse_id', '--Seleccione--' AS 'reference' UNION SELECT warehouse_id, reference FROM warehouse WHERE warehouse_id = " & ds_userinfo.Tables(0).Rows(0).Item("warehouse_id") & ";"
        End If
        ds = _GetDataSet(MySqlComm, "ds_warehouse_list")
        With LocationIdCB
            .DataSource = ds.Tables(0)
            .DisplayMember = "reference"
            .ValueMember = "warehouse_id"
            ' Index 0 is the placeholder, so no warehouse is selected until the user picks one.
            .SelectedIndex = 0
        End With
        ds.Tables.Clear()
        Dim MySqlComm1 As New MySqlCommand
        MySqlComm1.CommandText = "SELECT cycle_inventory_type_id, type_name FROM cycle_inventory_type ORDER BY 1;"
        ds = _GetDataSet(MySqlComm1, "ds_list")
        With CycleTypeIDCB
            .DataSource = (ds.Tables(0))
            .DisplayMember = "type_name"
            .ValueMember = "cycle_inventory_type_id"
            .SelectedIndex = 0
        End With
        ds.Tables.Clear()
        ' Same layout switch as ChkOrdersDelayed_CheckedChanged. The pending-order columns and
        ' panels show only while that box is checked.
        Dim status As Boolean
        If ChkOrdersDelayed.Checked = True Then
            status = True
        Else
            status = False
        End If
        If status = False Then
            GroupBox3.Visible = False
            GroupBox2.Dock = DockStyle.Fill
            GroupBox4.Visible = False
            DataGridView1.Columns("pending_so_list").Visible = False
            DataGridView1.Columns("pending_quantity_list").Visible = False
        Else
            GroupBox3.Visible = True
            GroupBox2.Dock = DockStyle.Fill
            GroupBox4.Visible = True
            DataGridView1.Columns("pending_so_list").Visible = True
            DataGridView1.Columns("pending_quantity_list").Visible = True
        End If

        ' Set last, so the SelectedValueChanged events that CycleTypeIDCB raises while it is being
        ' bound above return without acting.
        LoadFlagLbl.Text = 1

    End Sub
    ''' <summary>
    ''' Runs only on Enter. Three inputs are special: "000" saves and closes the location, "00000"
    ''' moves to the next pallet, and "x" records an empty position. Any other text is looked up as
    ''' a product.
    ''' </summary>
    Private Sub SearchCodeBarTxt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles SearchCodeBarTxt.KeyPress
        Try
            If e.KeyChar = Convert.ToChar(Keys.Enter) Then
                Dim SQLCommand2 As New MySqlCommand
                Dim location_name As String = LocationTXT.Text
                Dim input_sku As String = SearchCodeBarTxt.Text
                ' The combo value comes back as text and is converted to Integer. The placeholder
                ' row gives 0, which is then rejected.
                Dim warehouse_id As Integer = LocationIdCB.SelectedValue.ToString
                Dim batch As String = BatchCycleInventoryTxt.Text
                If warehouse_id = "0" Then
                    MsgBox("Antes de escanear, debe seleccionar el almacen")
                    Exit Sub
                End If
                Dim location_id As Integer

                ' The control codes are checked before any lookup, so "000" and "00000" are never
                ' searched as products.
                If input_sku = "000" Then
                    _CloseSaveLocation(batch)
                ElseIf input_sku = "00000" Then
                    _AddPalletCount()
                Else
                    ' Maps the warehouse to the single location whose stock is summed in the
                    ' lookup query. Any other warehouse leaves location_id at 0.
                    If warehouse_id = 34 Then
                        location_id = 398
                    ElseIf warehouse_id = 11 Then
                        location_id = 4
                    ElseIf warehouse_id = 51 Then
                        location_id = 430
                    End If
                    If ChkOffline.Checked Then
                        ' An "x" scan adds a row with product id 0, name "vacio", codebar "x" and
                        ' quantity "0", so an empty slot is still recorded for the location.
                        If input_sku = "x" Then
                            Dim p_id As Integer = "0"
                            Dim sd As String = "0"
                            Dim pn As String = "vacio"
                            Dim c As String = "x"
                            Dim pallet_number As Integer = PalletNumberTxt.Text
                            Dim in_stock As Integer

                            ' The array order must match the grid's column order: location,
                            ' product id, seller sku, name, quantity, codebar, pallet, in_stock,
                            ' user id, warehouse id. in_stock is left at its default of 0.
                            Dim Myfile() As String = {location_name, p_id, sd, pn, "0", c, pallet_number, in_stock, Int32.Parse(MDIParent1.UserID_lbl.Text).ToString, warehouse_id}
                            DataGridView1.Rows.Add(Myfile)
                            DataGridView1.ClearSelection()
                            DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.RowCount() - 1
                            DataGridView1.Rows(DataGridView1.RowCount() - 1).Selected = True

                            _GetCounter()
                        Else
                            ' Takes the first CSV row whose codebar, id or sku equals the scan,
                            ' then stops. If nothing matches, no row is added and no sound plays.
                            For Each row As DataRow In dssample.Tables(0).Rows
                                If row(3).ToString = input_sku Or row(0).ToString = input_sku Or row(1).ToString = input_sku Then
                                    Dim p_id As Integer = row(0).ToString
                                    Dim sd As String = row(1).ToString
                                    Dim pn As String = row(2).ToString
                                    Dim c As String = row(3).ToString
                                    Dim in_stock As Integer = 0
                                    Dim pallet_number As Integer = PalletNumberTxt.Text

                                    ' Each scan counts as quantity 1, so scanning the same item
                                    ' three times adds three rows. _GetCounter then totals them as
                                    ' quantity 3 and one distinct SKU.
                                    Dim Myfile() As String = {location_name, p_id, sd, pn, "1", c, pallet_number, in_stock, Int32.Parse(MDIParent1.UserID_lbl.Text).ToString, warehouse_id}
                                    DataGridView1.Rows.Add(Myfile)
                                    DataGridView1.ClearSelection()
                                    DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.RowCount() - 1
                                    DataGridView1.Rows(DataGridView1.RowCount() - 1).Selected = True

                                    _GetCounter()

                                    Exit For
                                End If
                            Next
                        End If
                    Else
                        If input_sku = "x" Then
                            Dim p_id As Integer = "0"
                            Dim sd As String = "0"
                            Dim pn As String = "vacio"
                            Dim c As String = "x"
                            Dim pallet_number As Integer = PalletNumberTxt.Text
                            Dim in_stock As Integer

                            Dim Myfile() As String = {location_name, p_id, sd, pn, "0", c, pallet_number, in_stock, Int32.Parse(MDIParent1.UserID_lbl.Text).ToString, warehouse_id}
                            DataGridView1.Rows.Add(Myfile)
                            DataGridView1.ClearSelection()
                            DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.RowCount() - 1
                            DataGridView1.Rows(DataGridView1.RowCount() - 1).Selected = True

                            _GetCounter()
                        Else
                            ' Matches the scan against codebar, product id as text, or seller sku.
                            ' The LEFT JOIN sums stock only at the mapped location, so a product
                            ' with no stock there still matches, with NULL in_stock.
                            SQLCommand2.CommandText = "SELECT
	                                            p.product_id,
	                                            p.seller_sku,
	                                            p.product_name,
	                                            p.codebar,
	                                            c.in_stock 
                                            FROM
	                                            product AS p
                                            LEFT JOIN ( 
	                                            SELECT 
		                                            product_id, 
		                                            sum( pl.quantity ) AS 'in_stock' 
	                                            FROM product_location AS pl 
	                                            WHERE pl.location_id = " & location_id & " 
	                                            GROUP BY pl.product_id ) AS c ON (c.product_id = p.product_id)
                                            WHERE (p.codebar = @input_sku) OR (CAST(p.product_id AS CHAR) = @input_sku) OR (p.seller_sku = @input_sku)"
                            SQLCommand2.Parameters.AddWithValue("@input_sku", input_sku)
                            Dim dt = _GetDataSet(SQLCommand2, "ds1")
                            Dim rowcount As Integer = dt.Tables(0).Rows.Count
                            ' When nothing matches, an error sound plays and no row is added. The
                            ' box is still cleared below, ready for the next scan.
                            If rowcount <= 0 Then
                                My.Computer.Audio.Play(My.Resources.ComputerError, AudioPlayMode.Background)
                                SearchCodeBarTxt.Focus()
                            Else
                                ' When several products match, only the first returned row is
                                ' used.
                                Dim p_id As Integer = dt.Tables(0).Rows(0)("product_id")
                                Dim sd As String = dt.Tables(0).Rows(0)("seller_sku")
                                Dim pn As String = dt.Tables(0).Rows(0)("product_name")
                                Dim c As String = dt.Tables(0).Rows(0)("codebar")
                                Dim in_stock As Integer
                                ' NULL comes from the LEFT JOIN when the product has no stock at
                                ' the mapped location.
                                If IsDBNull(dt.Tables(0).Rows(0)("in_stock")) Then
                                    in_stock = 0
                                Else
                                    in_stock = dt.Tables(0).Rows(0)("in_stock")
                                End If

                                Dim pallet_number As Integer = PalletNumberTxt.Text

                                Dim Myfile() As String = {location_name, p_id, sd, pn, "1", c, pallet_number, in_stock, Int32.Parse(MDIParent1.UserID_lbl.Text).ToString, warehouse_id}
                                DataGridView1.Rows.Add(Myfile)

                                dt.Tables.Clear()

                                ' Called after the row is added, so _searchDelayedOrders can see
                                ' this row's codebar when it marks orders already attached.
                                If ChkOrdersDelayed.Checked = True Then
                                    _searchDelayedOrders(c, warehouse_id)
                                End If

                                DataGridView1.ClearSelection()
                                DataGridView1.FirstDisplayedScrollingRowIndex = DataGridView1.RowCount() - 1
                                DataGridView1.Rows(DataGridView1.RowCount() - 1).Selected = True

                                _GetCounter()
                            End If
                        End If
                    End If
                    SearchCodeBarTxt.Text = ""
                    SearchCodeBarTxt.Focus()
                End If
            End If
        Catch ex As Exception
            ' Any failure in the block is shown as a message, for example pallet text that is not
            ' a number or a user id that cannot be parsed.
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Sub
    ''' <summary>
    ''' Later scans carry the new number. For example, pallet "2" becomes "3". Text that is not a
    ''' number throws, and the scan handler's Try catches it.
    ''' </summary>
    Private Sub _AddPalletCount()
        Dim pallet_number As Integer = PalletNumberTxt.Text
        pallet_number = pallet_number + 1
        PalletNumberTxt.Text = pallet_number
        SearchCodeBarTxt.Text = ""
        SearchCodeBarTxt.Select()
    End Sub
    ''' <summary>
    ''' Saves the current location in this order: write the script file, then insert into the
    ''' database if online, then reset the screen. The file is written in both modes, so offline
    ''' counts end up in the .sql file. An empty grid still writes a file containing only a line
    ''' break.
    ''' </summary>
    Private Sub _CloseSaveLocation(ByVal batch)
        ' Read once from the combo and used for every row, not from each row's warehouse_id cell.
        Dim warehouse_id As String = LocationIdCB.SelectedValue.ToString

        _exportGrid(batch)

        Dim ciQuery As String = ""
        Dim ciRows As New System.Collections.Generic.List(Of String())
        For Each row As DataGridViewRow In DataGridView1.Rows
            Dim location_name_t As String = row.Cells("location_code").Value.ToString
            Dim product_id As String = row.Cells("product_id").Value.ToString
            Dim quantity As String = row.Cells("quantity").Value.ToString
            Dim user_id As String = MDIParent1.UserID_lbl.Text
            Dim batch_i As String = batch
            Dim pending_so_list As String
            Dim pending_quantity_list As String
            ' Pending lists are saved only in delayed-order mode. Otherwise, and for rows Button1
            ' never filled, "0" is stored.
            If ChkOrdersDelayed.Checked Then
                If IsNothing(row.Cells("pending_so_list").Value) Then
                    pending_so_list = "0"
                Else
                    pending_so_list = row.Cells("pending_so_list").Value.ToString
                End If

                If IsNothing(row.Cells("pending_quantity_list").Value) Then
                    pending_quantity_list = "0"
                Else
                    pending_quantity_list = row.Cells("pending_quantity_list").Value.ToString
                End If
            Else
                pending_so_list = "0"
                pending_quantity_list = "0"
            End If
            Dim pallet_number As String = row.Cells("pallet_number").Value.ToString

            ' One script line per row, with each value escaped by _sqlLiteral. The column order
            ' matches the parameterised insert in _addRowCiclyeInventory.
            ciQuery +=
            "INSERT INTO cycle_inventory VALUES(NULL,'" & _sqlLiteral(location_name_t) & "','" & _sqlLiteral(product_id) & "','" & _sqlLiteral(quantity) & "','" & _sqlLiteral(user_id) & "','" & _sqlLiteral(warehouse_id) & "','" & _sqlLiteral(batch_i) & "',NOW(),'" & _sqlLiteral(pending_so_list) & "','" & _sqlLiteral(pending_quantity_list) & "','" & _sqlLiteral(pallet_number) & "');"
            ' Keeps the same values so the database insert matches the script file exactly.
            ciRows.Add(New String() {location_name_t, product_id, quantity, warehouse_id, batch_i, pending_so_list, pending_quantity_list, pallet_number})
        Next

        _exportSQLTxt(batch, ciQuery)

        If ChkOffline.Checked Then

        Else
            ' One INSERT per grid row. If one fails, the rows before it are already stored and the
            ' exception reaches the caller.
            For Each r As String() In ciRows
                _addRowCiclyeInventory(r(0), r(1), r(2), r(3), r(4), r(5), r(6), r(7))
            Next
        End If

        LocationTXT.Text = ""
        SearchCodeBarTxt.Text = ""

        ' Scanning is locked until a new location is entered. LocationIdCB stays disabled, so the
        ' warehouse cannot change mid-session.
        SearchCodeBarTxt.ReadOnly = True
        LocationTXT.ReadOnly = False
        LocationTXT.[Select]()
        DataGridView2.Rows.Clear()
        DataGridView1.Rows.Clear()

        GroupBox3.Text = ""
        ' A fresh batch code means the next location's rows get their own batch value and their
        ' own .sql file name.
        _newBatchCode()
        PalletNumberTxt.Text = "1"
        RowsCounterTxt.Text = "000,000"
        QuantityCounterTxt.Text = "000,000"
        SkusCounterTxt.Text = "000,000"
    End Sub
    ''' <summary>
    ''' Escapes text for a single-quoted MySQL literal by doubling backslashes and quotes. For
    ''' example, A'B\C becomes A''B\\C. Nothing becomes an empty string.
    ''' </summary>
    Private Function _sqlLiteral(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("\", "\\").Replace("'", "''")
    End Function
    ''' <summary>
    ''' Inserts one cycle_inventory row with parameters. The NULL first value and NOW() fill the id
    ''' and timestamp positions.
    ''' </summary>
    Private Sub _addRowCiclyeInventory(ByVal location_name, ByVal product_id, quantity, warehouse_id, batch, pending_so_list, pending_quantity, pallet_number)
        Dim MySqlComm As New MySqlCommand

        MySqlComm.CommandText = "INSERT INTO cycle_inventory VALUES(NULL,@location_name,@product_id,@quantity,@user_id,@warehouse_id,@batch,NOW(),@pending_so_list,@pending_quantity,@pallet_number);"
        MySqlComm.Parameters.AddWithValue("@location_name", location_name)
        MySqlComm.Parameters.AddWithValue("@product_id", product_id)
        MySqlComm.Parameters.AddWithValue("@quantity", quantity)
        ' The user id is re-read from the main window label and parsed as an integer. Non-numeric
        ' text throws here.
        MySqlComm.Parameters.AddWithValue("@user_id", Int32.Parse(MDIParent1.UserID_lbl.Text).ToString)
        MySqlComm.Parameters.AddWithValue("@warehouse_id", warehouse_id)
        MySqlComm.Parameters.AddWithValue("@batch", batch)
        MySqlComm.Parameters.AddWithValue("@pending_so_list", pending_so_list)
        MySqlComm.Parameters.AddWithValue("@pending_quantity", pending_quantity)
        MySqlComm.Parameters.AddWithValue("@pallet_number", pallet_number)
        _InsertUpdateData(MySqlComm)
    End Sub
    ''' <summary>
    ''' Accepts a typed location on Enter, but only if it is longer than 3 characters: "A-1" is
    ''' ignored and "A-01" accepted. It then locks the location and warehouse and opens the scan
    ''' box. Errors are swallowed silently.
    ''' </summary>
    Private Sub LocationTXT_KeyPress(sender As Object, e As KeyPressEventArgs) Handles LocationTXT.KeyPress
        Try
            If e.KeyChar = Convert.ToChar(Keys.Enter) Then
                Dim warehouse_id As Integer = LocationIdCB.SelectedValue.ToString
                If warehouse_id = "0" Then
                    MsgBox("Antes de escanear, debe seleccionar el almacen")
                    Exit Sub
                End If
                Dim location_name As String = LocationTXT.Text
                Dim len = location_name.Length
                If len > 3 Then
                    LocationTXT.ReadOnly = True
                    SearchCodeBarTxt.ReadOnly = False
                    SearchCodeBarTxt.[Select]()
                    LocationIdCB.Enabled = False
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Fills DataGridView2 with orders in the chosen warehouse whose picking list is from the last
    ''' month, whose detail status is 7, and whose product has this codebar. The grid is cleared
    ''' first, so it shows only the latest codebar.
    ''' </summary>
    Private Sub _searchDelayedOrders(ByVal codebar, warehouse_id)
        DataGridView2.Rows.Clear()
        Dim MySqlComm As New MySqlCommand
        Dim location_id As Integer
        ' Same warehouse-to-location mapping as the scan handler. It chooses where in_stock is
        ' summed.
        If warehouse_id = 34 Then
            location_id = 398
        ElseIf warehouse_id = 11 Then
            location_id = 4
        ElseIf warehouse_id = 51 Then
            location_id = 430
        End If
        MySqlComm.CommandText =
            "SELECT
                                pl.batch,
                                pl.adittional_batch,
                                pl.sale_order_id,
                                soh.reference_order_number,
                                sos.status_name,
                                sod.sale_order_status_id,
                                soh.shipping_status,
                                soh.carrier_shipping_status,
                                soh.carrier_date_tracking,
                                sod.product_id,
                                p.seller_sku,
                                s.supplier_name,
                                sod.quantity,
                                (SELECT
		                                SUM(a.quantity) as 'in_stock'
	                                FROM
		                                product_location AS a
		                                INNER JOIN product AS b ON a.product_id = b.product_id
		                                INNER JOIN mu_v_locationinfo as c on c.location_id = a.location_id
                                WHERE  a.product_id = sod.product_id
                                and a.location_id in (" & location_id & ")) as 'in_stock',
                                IFNULL((SELECT
										
					                                SUM(pd.cantidad) 'in_piras'
				                                FROM
					                                pallet_header AS ph
					                                INNER JOIN pallet_detail as pd on (pd.id_pallet_header = ph.id)
					                                INNER JOIN pallet_type AS pt ON ph.id_Pallet_type = pt.id
					                                INNER JOIN pallet_status AS ps ON ph.pallet_status_id = ps.pallet_status_id
				                                WHERE ph.id_Pallet_type = 2 
				                                and ph.pallet_status_id in (1,2)
				                                AND ph.warehouse_id = " & warehouse_id & "
				                                AND pd.sku = sod.product_id
				                                GROUP BY pd.sku),0) as 'in_piras',
                                p.codebar,
                                c.customer_name,
                                soh.shipping_type,
                                soh.tracking_number,
                                soh.shipment_provider,
                                sod.date_add,
                                (SELECT xt.date_created FROM sale_order_tracking as xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id = 6 ORDER BY xt.date_created DESC LIMIT 1) as date_assigned,
                                (SELECT xt.date_created FROM sale_order_tracking as xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id = 7 ORDER BY xt.date_created DESC LIMIT 1) as date_printed,
                                (SELECT xt.date_created FROM m_order_shipping as xt WHERE xt.sale_order_id = soh.sale_order_id ORDER BY xt.date_created asc LIMIT 1) as date_packed,
                                (SELECT xt.date_created FROM sale_order_tracking as xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id = 11 ORDER BY xt.date_created DESC LIMIT 1) as date_shipped,
                                DATEDIFF(sod.date_add,NOW()) as 'days_delayed',
                                (SELECT pv.sale_order_id FROM packing_validator as pv WHERE pv.sale_order_id = pl.sale_order_id LIMIT 1) as 'packing_validador'
                                FROM
                                picking_list as pl

                                INNER JOIN sale_order_detail as sod on (sod.sale_order_id = pl.sale_order_id)
                                INNER JOIN sale_order_header as soh on (soh.sale_order_id = pl.sale_order_id)
                                INNER JOIN sale_order_status as sos on (sod.sale_order_status_id = sos.sale_order_status_id)
                                INNER JOIN customer as c on (c.customer_id = soh.customer_id)
                                INNER JOIN product as p on (p.product_id = sod.product_id)
                                INNER JOIN supplier as s on (s.supplier_id = p.supplier_id)
                                WHERE 
                                pl.date_created>=(DATE_SUB(CURDATE(), INTERVAL 1 MONTH))
                                AND pl.warehouse_id = " & warehouse_id & "
                                AND sod.sale_order_status_id in (7)
                                AND p.codebar = @codebar
                                ORDER BY p.seller_sku"
        MySqlComm.Parameters.AddWithValue("@codebar", CStr(codebar))
        Dim dt = _GetDataSet(MySqlComm, "ds1")
        Dim rowcount As Integer = dt.Tables(0).Rows.Count
        ' With no matching orders, the grid stays empty and the GroupBox3 caption keeps its old
        ' text.
        If rowcount <= 0 Then

        Else
            ' The alarm sound and caption count, for example "Total Demorados: 2", flag that the
            ' scanned product has orders waiting.
            My.Computer.Audio.Play(My.Resources.SmokeAlarm, AudioPlayMode.Background)
            GroupBox3.Text = "Total Demorados: " & rowcount

            Dim batch As String
            Dim adittional_batch As String
            Dim SOID As Integer
            Dim reference_order_number As String
            Dim status_name As String
            Dim shipping_status As String
            Dim carrier_shipping_status As String
            Dim product_id As Integer
            Dim seller_sku As String
            Dim quantity As Integer
            Dim in_stock As Integer

            Dim customer_name As String

            For Each row As DataRow In dt.Tables(0).Rows
                batch = row("batch")
                ' Nullable columns get a fallback ("NA" or empty) before being put into the string
                ' row.
                If IsDBNull(row("adittional_batch")) Then
                    adittional_batch = "NA"
                Else
                    adittional_batch = row("adittional_batch")
                End If
                SOID = row("sale_order_id")
                reference_order_number = row("reference_order_number")
                status_name = row("status_name")

                If IsDBNull(row("shipping_status")) Then
                    shipping_status = ""
                Else
                    shipping_status = row("shipping_status")
                End If


                If IsDBNull(row("carrier_shipping_status")) Then
                    carrier_shipping_status = ""
                Else
                    carrier_shipping_status = row("carrier_shipping_status")
                End If

                product_id = row("product_id")
                seller_sku = row("seller_sku")
                quantity = row("quantity")
                If IsDBNull(row("in_stock")) Then
                    in_stock = 0
                Else
                    in_stock = row("in_stock")
                End If
                customer_name = row("customer_name")

                ' The leading False fills the unchecked "chk" column. date_printed goes through
                ' ToString, so a NULL date shows as empty text.
                Dim Myfile() As String = {False, batch, adittional_batch, SOID, reference_order_number, product_id, seller_sku, quantity, in_stock, status_name, shipping_status, row("date_printed").ToString, customer_name}
                DataGridView2.Rows.Add(Myfile)
            Next row

            dt.Tables.Clear()

            ' Collects the pending_so_list values of grid rows with the same codebar. Values of 2
            ' characters or fewer, such as "0", or unset values are skipped. The result starts
            ' with a comma, for example ",101,105".
            Dim SOIDList As String = ""
            For i As Integer = 0 To DataGridView1.Rows.Count - 1 Step +1
                If DataGridView1.Rows(i).Cells("codebar").Value = codebar Then
                    If Len(DataGridView1.Rows(i).Cells("pending_so_list").Value) > 2 Then
                        SOIDList += "," & DataGridView1.Rows(i).Cells("pending_so_list").Value.ToString
                    End If
                End If
            Next

            ' The leading comma yields an empty first element. Each order id found in the list
            ' marks its DataGridView2 row read-only and green, showing it is already attached to a
            ' count row.
            Dim arrSoidList() As String = SOIDList.Split(",")
            For Each SOIDSplit As String In arrSoidList
                For i As Integer = 0 To DataGridView2.Rows.Count - 1 Step +1
                    If DataGridView2.Rows(i).Cells("g4_sale_order_id").Value = SOIDSplit Then
                        DataGridView2.Rows(i).Cells("chk").ReadOnly = True
                        DataGridView2.Rows(i).DefaultCellStyle.BackColor = Color.LightGreen
                    End If
                Next
            Next
        End If
    End Sub
    ''' <summary>
    ''' Shows or hides the pending-order panels and columns. The same switch runs at load.
    ''' </summary>
    Private Sub ChkOrdersDelayed_CheckedChanged(sender As Object, e As EventArgs) Handles ChkOrdersDelayed.CheckedChanged
        Dim status As Boolean
        If ChkOrdersDelayed.Checked = True Then
            status = True
        Else
            status = False
        End If
        If status = False Then
            GroupBox3.Visible = False
            GroupBox2.Dock = DockStyle.Fill
            GroupBox4.Visible = False

            DataGridView1.Columns("pending_so_list").Visible = False
            DataGridView1.Columns("pending_quantity_list").Visible = False
        Else
            GroupBox3.Visible = True
            GroupBox2.Dock = DockStyle.Fill
            GroupBox4.Visible = True

            DataGridView1.Columns("pending_so_list").Visible = True
            DataGridView1.Columns("pending_quantity_list").Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Builds a CSV header line from DataGridView1's column headers plus "batch" and
    ''' "date_created", each followed by a comma, in a local string.
    ''' </summary>
    Private Sub _exportGrid(ByVal batch)
        Dim cvsGrid = String.Empty
        For Each colHeader As DataGridViewColumn In DataGridView1.Columns
            cvsGrid &= colHeader.HeaderText & ","
        Next

        cvsGrid &= "batch" & ","
        cvsGrid &= "date_created" & ","
        cvsGrid &= vbCrLf

    End Sub
    ''' <summary>
    ''' Writes the whole INSERT script to C:\MerchantExport\inventarios\&lt;batch&gt;.sql, creating
    ''' the folder if needed. File.CreateText replaces any file with the same name.
    ''' </summary>
    Private Sub _exportSQLTxt(ByVal batch, ByVal nlines)

        Dim ficheroCSV As String = "C:\MerchantExport\inventarios"

        If Not Directory.Exists(ficheroCSV) Then
            Directory.CreateDirectory(ficheroCSV)
        End If

        Dim DelimitedFile As StreamWriter = File.CreateText(ficheroCSV & "\" & batch & ".sql")

        DelimitedFile.WriteLine(nlines)
        DelimitedFile.Close()
    End Sub
    ''' <summary>
    ''' Builds "CI", then a random number from 1 to 9999 (not padded), then the time as
    ''' yyMMddHHmmss. For example, random 42 gives "CI42" followed by 12 digits. Two codes can only
    ''' collide within the same second.
    ''' </summary>
    Private Sub _newBatchCode()
        Randomize()
        Dim numrandom As Integer = Int(9999 * Rnd() + 1)
        BatchCycleInventoryTxt.Text = "CI" & numrandom & String.Format("{0:yyMMddHHmmss}",
                                                     DateTime.Now.AddDays(0))
    End Sub
    ''' <summary>
    ''' Reloads the order list for the double-clicked row's codebar, whether or not ChkOrdersDelayed
    ''' is checked.
    ''' </summary>
    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' Column 1 is the Sku column. This lookup uses the selected warehouse.
        If e.ColumnIndex = 1 Then
            Dim codebar As String = DataGridView1.CurrentRow.Cells("codebar").Value
            Dim warehouse_id As String = LocationIdCB.SelectedValue.ToString
            _searchDelayedOrders(codebar, warehouse_id)
        End If
    End Sub
    ''' <summary>
    ''' "AsociarSOPendientes" attaches the checked orders in DataGridView2 to one row of
    ''' DataGridView1.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim item As String = ActionCB.SelectedItem
        If item = "ImprimirEtiqueta" Then
            MsgBox("Coming Soon!!!!")
        ElseIf item = "AsociarSOPendientes" Then
            ' Ends up as the row of the last entry in SelectedCells. With no selection it stays 0,
            ' the first row.
            Dim index As String = 0
            For i As Integer = 0 To DataGridView1.SelectedCells.Count - 1 Step +1
                index = DataGridView1.SelectedCells(i).RowIndex.ToString
            Next
            Dim SOString As String
            SOString = ""
            Dim qty As Integer
            qty = 0
            ' Joins the checked order ids and sums their quantities. For example, orders 101 (qty
            ' 2) and 105 (qty 1) give "101,105" and 3.
            For i As Integer = 0 To DataGridView2.Rows.Count - 1 Step +1
                If CBool(DataGridView2.Rows(i).Cells("chk").Value) = True Then
                    SOString += DataGridView2.Rows(i).Cells("g4_sale_order_id").Value & ","
                    qty += DataGridView2.Rows(i).Cells("g4_quantity").Value
                End If
            Next
            ' Drops the trailing comma. The check avoids Substring(0, -1) when no order is
            ' checked.
            If SOString.Length > 0 Then
                SOString = SOString.Substring(0, SOString.Length - 1)
            End If

            ' Guards the row index below when the count grid is empty.
            If DataGridView1.Rows.Count = 0 Then Exit Sub
            DataGridView1.Rows(index).Cells("pending_so_list").Value = SOString
            DataGridView1.Rows(index).Cells("pending_quantity_list").Value = qty.ToString
        End If
    End Sub
    ''' <summary>
    ''' Recomputes three values from the grid: row count, total of the quantity cells, and number of
    ''' distinct product ids. For example, ids 5, 5, 7 with quantity 1 each give 3 rows, quantity 3
    ''' and 2 SKUs. All "x" rows share id 0 and count as one SKU.
    ''' </summary>
    Private Sub _GetCounter()
        Dim TotalQty As Integer
        For i As Integer = 0 To DataGridView1.Rows.Count - 1 Step +1
            TotalQty += DataGridView1.Rows(i).Cells("quantity").Value
        Next
        RowsCounterTxt.Text = DataGridView1.Rows.Count
        QuantityCounterTxt.Text = TotalQty
        SkusCounterTxt.Text = (From row As DataGridViewRow In DataGridView1.Rows Select CStr(row.Cells("product_id").Value)).Distinct().Count()

    End Sub

    ''' <summary>
    ''' Keeps the totals right after a quantity is edited by hand.
    ''' </summary>
    Private Sub DataGridView1_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit
        _GetCounter()
    End Sub
    ''' <summary>
    ''' Reads ProductDB.csv from C:\MerchantExport\ (not the dbtmp folder) as a headerless text
    ''' table with the Jet provider. Returns Nothing if the fill produced no table.
    ''' </summary>
    Private Function _getOfflineDataSet() As DataSet

        Dim ProvideName = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=C:\MerchantExport\;Extended Properties=""text;HDR=No;FMT=Delimited"";"
        Dim ds As New DataSet

        Using da = New OleDbDataAdapter("select * from [ProductDB.csv]", ProvideName)
            da.Fill(ds)
        End Using

        If ds.Tables.Count > 0 Then
            Return ds

        Else
            Return Nothing
        End If

    End Function

    ''' <summary>
    ''' Offline mode needs a chosen warehouse and both ProductDB.csv and LocationDB.csv in the dbtmp
    ''' folder. Otherwise the box is unchecked again with a message.
    ''' </summary>
    Private Sub ChkOffline_CheckStateChanged(sender As Object, e As EventArgs) Handles ChkOffline.CheckStateChanged
        Dim status As Boolean
        If ChkOffline.Checked = True Then
            status = True
        Else
            status = False
        End If
        Dim warehouse_id As Integer = LocationIdCB.SelectedValue.ToString
        If warehouse_id = "0" Then
            MsgBox("Antes de escanear, debe seleccionar el almacen")
            ChkOffline.Checked = False
            Exit Sub
        End If

        If status = True Then
            Dim pFile As String = "C:\MerchantExport\dbtmp\ProductDB.csv"
            Dim pFileExist As Boolean = System.IO.File.Exists(pFile)
            Dim lFile As String = "C:\MerchantExport\dbtmp\LocationDB.csv"
            Dim lFileExist As Boolean = System.IO.File.Exists(lFile)

            If Not pFileExist Then
                MsgBox("No se puede habilitar modo Offline, ProductDB no encontrado", MsgBoxStyle.Exclamation)
                ' Unchecking here raises this event again. With a warehouse chosen, that pass
                ' takes the unchecked branch and re-enables ChkOrdersDelayed.
                ChkOffline.Checked = False
                Exit Sub
            End If
            If Not lFileExist Then
                MsgBox("No se puede habilitar modo Offline, LocationsDB no encontrado", MsgBoxStyle.Exclamation)
                ChkOffline.Checked = False
                Exit Sub
            End If
            ' The delayed-order lookup needs the server, so it is switched off and locked. Its
            ' CheckedChanged handler hides the pending panels.
            ChkOrdersDelayed.Checked = False
            ChkOrdersDelayed.Enabled = False

            Dim ProvideName = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=C:\MerchantExport\dbtmp\;Extended Properties=""text;HDR=No;FMT=Delimited"";"
            ' Clearing before Fill means each time offline mode is switched on, the previous
            ' product data is replaced instead of added to.
            dssample.Tables.Clear()
            Using da = New OleDbDataAdapter("select * from [ProductDB.csv]", ProvideName)
                da.Fill(dssample)
            End Using

        Else
            ChkOrdersDelayed.Enabled = True

        End If

    End Sub
    ''' <summary>
    ''' Ignored until the load has finished, then requires a warehouse. ciClass picks the layout: 2
    ''' shows and fills the aisle, level and location pickers, and any other value hides them.
    ''' </summary>
    Private Sub ComboBox1_SelectedValueChanged(sender As Object, e As EventArgs) Handles CycleTypeIDCB.SelectedValueChanged

        If LoadFlagLbl.Text = 1 Then
            Dim warehouse_id As Integer = LocationIdCB.SelectedValue.ToString
            If warehouse_id = "0" Then
                MsgBox("Antes de comenzar, debe seleccionar el almacen")
                Exit Sub
            End If
            Dim ciClass As Integer = 1

            If ciClass = 2 Then
                Button2.Visible = True
                Label10.Visible = True
                AisleCB.Visible = True
                Label12.Visible = True
                Label11.Visible = True
                LevelCB.Visible = True
                LocationNameCB.Visible = True

                ' Offline aisles come from AisleDB.csv rows whose column 0 equals the warehouse
                ' id, with column 1 as the aisle name.
                If ChkOffline.Checked = True Then
                    Dim ProvideName = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=C:\MerchantExport\dbtmp\;Extended Properties=""text;HDR=No;FMT=Delimited"";"
                    Dim ds As New DataSet
                    Using da = New OleDbDataAdapter("SELECT * FROM [AisleDB.csv]", ProvideName)
                        da.Fill(ds)

                    End Using
                    For Each row As DataRow In ds.Tables(0).Rows
                        If row(0).ToString = warehouse_id.ToString Then
                            AisleCB.Items.Add(row(1).ToString)
                        End If
                    Next row
                    ds.Tables.Clear()
                Else
                    Dim SQLCommand As New MySqlCommand
                    Dim ds As New DataSet
                    ' Warehouse 34 lists aisles that start with a letter first. Other warehouses
                    ' sort by length and then text, so "2" comes before "10".
                    If warehouse_id = 34 Then
                        SQLCommand.CommandText = "SELECT
	                                                a.pasillo
                                                FROM
	                                                warehouse_location AS a
                                                WHERE
	                                                a.warehouse_id = 34
                                                GROUP BY a.pasillo
                                                ORDER BY IF(a.pasillo RLIKE '^[a-z]', 1, 2) ASC;"
                    Else
                        SQLCommand.CommandText = "SELECT a.pasillo
                                                FROM warehouse_location AS a
                                                WHERE a.warehouse_id = " & warehouse_id & " GROUP BY a.pasillo ORDER BY LENGTH(a.pasillo), a.pasillo;"

                    End If
                    ds = _GetDataSet(SQLCommand, "ds_list")
                    With AisleCB
                        .DataSource = (ds.Tables(0))
                        .DisplayMember = "pasillo"
                        .ValueMember = "pasillo"
                        .SelectedIndex = 0
                    End With
                    ds.Tables.Clear()
                End If

                ' Levels are "---" followed by 1 to 6. The level and aisle together filter the
                ' location list.
                LevelCB.Items.Clear()
                Dim i As Integer
                i = 0
                LevelCB.Items.Add("---")
                For i = 1 To 6
                    LevelCB.Items.Add(i)
                Next
                ' Turns on the aisle and level handlers only after both lists are filled, so
                ' binding events raised above are ignored the first time.
                LoadFlag_2Lbl.Text = 1
            Else
                Button2.Visible = False
                Label10.Visible = False
                AisleCB.Visible = False
                Label12.Visible = False
                Label11.Visible = False
                LevelCB.Visible = False
                LocationNameCB.Visible = False
            End If
        End If

    End Sub
    ''' <summary>
    ''' Reloads locations when the aisle changes, but only once a level is chosen. Offline, nothing
    ''' is loaded here; the level handler covers it.
    ''' </summary>
    Private Sub AisleCB_SelectedValueChanged(sender As Object, e As EventArgs) Handles AisleCB.SelectedValueChanged
        If LoadFlag_2Lbl.Text = 1 Then
            Dim warehouse_id As Integer = LocationIdCB.SelectedValue.ToString
            If Not IsNothing(LevelCB.SelectedItem) Then
                Dim pasillo As String = AisleCB.SelectedItem.ToString
                Dim nivel As String = LevelCB.SelectedItem.ToString

                If ChkOffline.Checked = True Then

                Else
                    Dim SQLCommand1 As New MySqlCommand
                    ' Names are aisle-x-y-z, with a "---" row first so index 0 selects nothing.
                    SQLCommand1.CommandText = "SELECT '---' as location_name UNION SELECT 
	                                            CONCAT(a.pasillo,'-',a.x,'-',a.y,'-',a.z) as 'location_name'
                                            FROM
	                                            warehouse_location AS a
                                            WHERE
	                                            a.warehouse_id = " & warehouse_id & " AND
	                                            a.pasillo = @pasillo AND
	                                            a.y = @nivel "
                    SQLCommand1.Parameters.AddWithValue("@pasillo", pasillo)
                    SQLCommand1.Parameters.AddWithValue("@nivel", nivel)
                    Dim ds = _GetDataSet(SQLCommand1, "ds_1")
                    With LocationNameCB
                        .DataSource = (ds.Tables(0))
                        .DisplayMember = "location_name"
                        .ValueMember = "location_name"
                        .SelectedIndex = 0
                    End With
                    ds.Tables.Clear()
                    LocationNameCB.Enabled = True
                    LoadFlag_3Lbl.Text = 1
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Loads the locations for the chosen aisle and level. Offline reads them from LocationDB.csv;
    ''' online reads them from warehouse_location. Either way the location picker is enabled.
    ''' </summary>
    Private Sub LevelCB_SelectedValueChanged(sender As Object, e As EventArgs) Handles LevelCB.SelectedValueChanged
        If LoadFlag_2Lbl.Text = 1 Then
            Dim warehouse_id As Integer = LocationIdCB.SelectedValue.ToString
            If ChkOffline.Checked = True Then

                Dim pasillo As String = AisleCB.SelectedItem.ToString
                Dim nivel As String = LevelCB.SelectedItem.ToString
                Dim ProvideName = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=C:\MerchantExport\dbtmp\;Extended Properties=""text;HDR=No;FMT=Delimited"";"
                Dim ds As New DataSet
                Dim loc As String = ""
                Using da = New OleDbDataAdapter("SELECT * FROM [LocationDB.csv]", ProvideName)
                    da.Fill(ds)
                End Using
                ' Matches CSV rows on warehouse (column 0), aisle (column 1) and level (column 3).
                ' Warehouse 34 joins columns 1 to 4; other warehouses put column 5 first and use a
                ' different column order, in step with the online formats below.
                For Each row As DataRow In ds.Tables(0).Rows
                    If row(0).ToString = warehouse_id.ToString And
                        row(1).ToString = pasillo And
                        row(3).ToString = nivel Then
                        If warehouse_id = 34 Then
                            loc = row(1).ToString & "-" & row(2).ToString & "-" & row(3).ToString & "-" & row(4).ToString
                        Else
                            loc = row(5).ToString & "-" & row(1).ToString & "-" & row(2).ToString & "-" & row(4).ToString & "-" & row(3).ToString
                        End If
                        LocationNameCB.Items.Add(loc)
                    End If
                Next row

                ' If nothing matched, the picker stays disabled and LoadFlag_3Lbl is not set.
                If LocationNameCB.Items.Count <= 0 Then
                    MsgBox("No hay ubicaciones disponibles en este pasillo+nivel", MsgBoxStyle.Critical, "Aviso")
                    Exit Sub
                Else
                    LocationNameCB.Enabled = True
                    LoadFlag_3Lbl.Text = 1
                    ds.Tables.Clear()
                End If
            Else
                ' Online, the aisle list is data-bound, so its value is read through
                ' SelectedValue.
                Dim pasillo As String = AisleCB.SelectedValue
                Dim nivel As String = LevelCB.SelectedItem.ToString

                Dim SQLCommand1 As New MySqlCommand
                ' Warehouse 34 names are aisle-x-y-z. Other warehouses use zone-aisle-x-z-y. These
                ' names become location_code in saved rows.
                If warehouse_id = 34 Then
                    SQLCommand1.CommandText = "SELECT '---' as location_name UNION SELECT
	                                        CONCAT(a.pasillo,'-',a.x,'-',a.y,'-',a.z) as 'location_name'
                                        FROM
	                                        warehouse_location AS a
                                        WHERE
	                                        a.warehouse_id = " & warehouse_id & " AND
	                                        a.pasillo = @pasillo AND
	                                        a.y = @nivel "
                Else
                    SQLCommand1.CommandText = "SELECT '---' as location_name UNION SELECT
	                                        CONCAT( a.zone_id,'-',a.pasillo, '-', a.x, '-', a.z, '-', a.y ) AS 'location_name' 
                                        FROM
	                                        warehouse_location AS a
                                        WHERE
	                                        a.warehouse_id = " & warehouse_id & " AND
	                                        a.pasillo = @pasillo AND
	                                        a.y = @nivel "

                End If
                SQLCommand1.Parameters.AddWithValue("@pasillo", pasillo)
                SQLCommand1.Parameters.AddWithValue("@nivel", nivel)

                Dim ds = _GetDataSet(SQLCommand1, "ds_1")
                With LocationNameCB
                    .DataSource = (ds.Tables(0))
                    .DisplayMember = "location_name"
                    .ValueMember = "location_name"
                    .SelectedIndex = 0
                End With
                ds.Tables.Clear()
                LocationNameCB.Enabled = True
                LoadFlag_3Lbl.Text = 1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Reopens the location box for editing. The scan box and the warehouse lock are left as they
    ''' are.
    ''' </summary>
    Private Sub LocationTXT_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles LocationTXT.MouseDoubleClick
        If LocationTXT.ReadOnly = True Then
            LocationTXT.ReadOnly = False
        End If
    End Sub

    ''' <summary>
    ''' Picking a location from the list stands in for typing one. "---" is ignored. If rows are
    ''' pending, they are saved first under the current batch; _CloseSaveLocation then resets the
    ''' screen, and the lines below set up the new location.
    ''' </summary>
    Private Sub LocationNameCB_SelectedValueChanged(sender As Object, e As EventArgs) Handles LocationNameCB.SelectedValueChanged
        If LoadFlag_3Lbl.Text = 1 Then
            Dim location_name As String
            If ChkOffline.Checked = True Then
                location_name = LocationNameCB.SelectedItem.ToString
            Else
                location_name = LocationNameCB.SelectedValue.ToString

            End If
            Dim b As String = BatchCycleInventoryTxt.Text
            Dim cnt As Integer = DataGridView1.RowCount
            If location_name = "---" Then
                Exit Sub
            End If
            If cnt > 0 Then
                _CloseSaveLocation(b)
            End If

            ' Runs after _CloseSaveLocation, which blanks the location and locks the scan box, so
            ' these settings win.
            LocationTXT.Text = location_name
            LocationTXT.ReadOnly = True
            SearchCodeBarTxt.ReadOnly = False
            SearchCodeBarTxt.[Select]()
            LocationIdCB.Enabled = False

            ' A new batch code is generated here even though _CloseSaveLocation has already made
            ' one when rows were saved.
            _newBatchCode()
            PalletNumberTxt.Text = "1"
            RowsCounterTxt.Text = "000,000"
            QuantityCounterTxt.Text = "000,000"
            SkusCounterTxt.Text = "000,000"
        End If
    End Sub

    Private Sub LocationIdCB_SelectedValueChanged(sender As Object, e As EventArgs) Handles LocationIdCB.SelectedValueChanged


    End Sub
End Class
