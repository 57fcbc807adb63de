' Shows the lines of one cycle-count batch and the sale orders tied to a chosen product. On load,
' the form reads the batch from BatchCycleInventoryTxt and the warehouse from WarehouseIdLbl. It
' queries the counted products with their stock at one location picked from the warehouse, then
' fills the main grid, the header fields and the totals. Pressing Enter in the search box
' highlights the first grid row that matches by SKU, product id or barcode. Double-clicking a
' product id cell lists last month's picking-list orders at status 7 for that barcode in the
' second grid. A button exports the main grid to CSV, and a checkbox shows or hides the second
' grid.
Imports System.IO
Imports MySqlConnector

Public Class WarehouseCycleInventoryDetail

    ''' <summary>
    ''' The batch number and warehouse id must already be in BatchCycleInventoryTxt and
    ''' WarehouseIdLbl before the form loads, because the load reads both.
    ''' </summary>
    Private Sub WarehouseCycleInventoryDetail_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'AQUI TIENE QUE CARGAR LA INFO DEL LISTADO
        _LoadCicleInventoryDetail(Me.BatchCycleInventoryTxt.Text)
    End Sub

    Private Sub _LoadCicleInventoryDetail(ci_batch As Object)
        ' The grid is cleared first, so an empty result leaves it empty while GroupBox2's caption
        ' and the counters keep whatever they showed before.
        Me.DataGridView1.Rows.Clear()
        Dim cmd As New MySqlCommand

        Dim RowCounter As Integer
        Dim location_name As String
        Dim seller_sku As String
        Dim product_name As String
        Dim codebar As String
        Dim user_id As String
        Dim warehouse_name As String
        Dim supplier_name As String
        Dim product_id As Integer
        Dim warehouse_id As Integer
        Dim supplier_id As Integer

        Dim total_qty As Integer
        Dim in_stock As Integer
        Dim pending_so_list As String
        Dim pending_quantity As Integer
        'Evaluar warehouse para condicionar stock
        Dim warehouse_id_filter As Integer = WarehouseIdLbl.Text
        Dim location_filter As Integer

        ' Maps the warehouse to the single location whose stock is summed: warehouse 34 gives
        ' location 398, 11 gives 4 and 51 gives 430. Any other warehouse leaves location_filter at
        ' the Integer default of 0. The same mapping is repeated in _searchDelayedOrders.
        If warehouse_id_filter = 34 Then
            location_filter = 398
        ElseIf warehouse_id_filter = 11 Then
            location_filter = 4
        ElseIf warehouse_id_filter = 51 Then
            location_filter = 430
        End If

        ' The stock subquery groups product_location by product for the chosen location. It is
        ' LEFT JOINed, so products with no stock there still appear, with in_stock turned into 0
        ' by IFNULL. The pending columns are wrapped the same way, so those three reads below
        ' never see DBNull.
        cmd.CommandText = "SELECT
	                                ci.batch,
                                    w.warehouse_id,
	                                w.warehouse_name,
	                                ci.location_name,
	                                ci.product_id,
	                                p.seller_sku,
	                                p.product_name,
	                                ci.quantity,
	                                p.codebar,
                                    IFNULL(ci.pending_so_list,0) as 'pending_so_list',
                                    IFNULL(ci.pending_quantity,0) as 'pending_quantity',
	                                IFNULL(c.in_stock,0) as 'in_stock',
	                                s.supplier_id,
	                                s.supplier_name,
	                                u.user_id,
                                    u.user_name,
	                                ci.date_created,
                                    ci.pallet_number
                                FROM
	                                cycle_inventory as ci
                                INNER JOIN product as p on (p.product_id = ci.product_id)
                                INNER JOIN supplier as s on (s.supplier_id = p.supplier_id)
                                INNER JOIN `user` as u on (u.user_id = ci.user_id)
                                INNER JOIN warehouse as w on (w.warehouse_id = ci.warehouse_id)
                                LEFT JOIN ( 
	                                            SELECT 
		                                            product_id, 
		                                            sum( pl.quantity ) AS 'in_stock' 
	                                            FROM product_location AS pl 
	                                            WHERE pl.location_id = " & location_filter & " 
	                                            GROUP BY pl.product_id ) AS c ON (c.product_id = p.product_id)
                                WHERE 1=1
                                AND ci.batch = @ci_batch"
        ' Only the batch is bound as a parameter; the location id is built into the SQL text.
        cmd.Parameters.AddWithValue("@ci_batch", ci_batch)

        Dim ds As DataSet = ModelMain._GetDataSet(cmd, "ds1")
        RowCounter = ds.Tables(0).Rows.Count
        If RowCounter <= 0 Then

        Else
            Me.GroupBox2.Text = "Registros: " & RowCounter
            ' All rows share the requested batch, so reassigning ci_batch from each row does not
            ' change its value.
            For Each dr1 As DataRow In ds.Tables(0).Rows
                ci_batch = dr1("batch")
                location_name = dr1("location_name")
                product_id = dr1("product_id")
                seller_sku = dr1("seller_sku")
                product_name = dr1("product_name")
                total_qty = dr1("quantity")
                codebar = dr1("codebar")
                user_id = dr1("user_id")
                warehouse_name = dr1("warehouse_name")
                supplier_name = dr1("supplier_name")
                supplier_id = dr1("supplier_id")
                warehouse_id = dr1("warehouse_id")
                ' in_stock, pending_so_list and pending_quantity are non-null because of the
                ' IFNULL wrappers in the query.
                in_stock = dr1("in_stock")
                pending_so_list = dr1("pending_so_list")
                pending_quantity = dr1("pending_quantity")
                Dim pallet_number As Integer
                ' pallet_number has no IFNULL in the query, so a null pallet is mapped to 0 here
                ' to avoid an invalid cast.
                If IsDBNull(dr1("pallet_number")) Then
                    pallet_number = 0
                Else
                    pallet_number = dr1("pallet_number")
                End If

                ' These header fields are rewritten on every row, so they end up showing the
                ' values of the last row read.
                Me.BatchCycleInventoryTxt.Text = ci_batch
                Me.LocationTXT.Text = location_name
                Me.DateCreatedTxt.Text = dr1("date_created").ToString
                Me.UserNameTxt.Text = dr1("user_name").ToString


                ' The array order must match the grid's column order. Index 1 is product_id, which
                ' the double-click handler tests by index, and the columns named seller_sku,
                ' product_id, codebar and quantity are read by name elsewhere. The numbers become
                ' strings in this String array.
                Dim row() As String = {location_name, product_id, seller_sku, product_name, total_qty, codebar, pallet_number, in_stock, user_id, warehouse_id, warehouse_name, supplier_name, pending_so_list, pending_quantity}
                Me.DataGridView1.Rows.Add(row)
            Next
            ' Totals are computed from the grid after it is filled, not from the dataset.
            Call _GetCounter()

            ' The grid already holds the values, so the dataset tables are cleared once they have
            ' been read.
            ds.Tables.Clear()
        End If


    End Sub

    Private Sub SearchCodeBarTxt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles SearchCodeBarTxt.KeyPress
        Try

            ' Only Enter runs the search. Any exception from the search is caught and ignored, and
            ' then the box is not cleared.
            If (e.KeyChar = Convert.ToChar(Keys.Enter)) Then
                Call _SearchInGrid(Me.SearchCodeBarTxt.Text)

                ' Clearing and refocusing the box gets it ready for the next code.
                Me.SearchCodeBarTxt.Text = ""
                Me.SearchCodeBarTxt.Select()

            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The search text is compared as a string with each cell's ToString, so product id 42 matches
    ''' the input "42".
    ''' </summary>
    Private Sub _SearchInGrid(search As Object)

        ' All rows are reset to white first, so only the latest match stays highlighted.
        For r As Integer = 0 To Me.DataGridView1.RowCount - 1
            Me.DataGridView1.Rows(r).DefaultCellStyle.BackColor = Color.White
        Next

        For m As Integer = 0 To Me.DataGridView1.RowCount - 1
            ' A row matches if any one of the three columns equals the input.
            If Me.DataGridView1.Rows(m).Cells("seller_sku").Value.ToString = search Or Me.DataGridView1.Rows(m).Cells("product_id").Value.ToString = search Or Me.DataGridView1.Rows(m).Cells("codebar").Value.ToString = search Then
                Me.DataGridView1.Rows(m).DefaultCellStyle.BackColor = Color.LightGreen
                Me.DataGridView1.FirstDisplayedScrollingRowIndex = m
                Me.DataGridView1.CurrentCell = Me.DataGridView1.Rows(m).Cells("product_id")
                ' The search stops at the first match from the top, so later rows with the same
                ' code are not highlighted.
                Exit For
            End If
        Next

    End Sub

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' Only a double-click on column index 1 (product_id) starts the search, and the barcode is
        ' taken from the current row.
        If e.ColumnIndex = 1 Then
            Dim codebar As String = Me.DataGridView1.CurrentRow.Cells("codebar").Value
            Dim warehouse_id = Me.WarehouseIdLbl.Text
            Call _searchDelayedOrders(codebar, warehouse_id)
        End If

    End Sub

    ''' <summary>
    ''' warehouse_id arrives as the label's text and is compared with the numbers below through
    ''' late-bound Object comparison.
    ''' </summary>
    Private Sub _searchDelayedOrders(codebar As Object, warehouse_id As Object)
        Me.DataGridView2.Rows.Clear()
        Dim cmd As New MySqlCommand
        Dim RowCounter As Integer
        Dim batch As String
        Dim adittional_batch As String
        Dim sale_order_id As Integer
        Dim reference_order_number As String
        Dim shipping_status As String
        Dim carrier_shipping_status As String
        Dim product_id As Integer
        Dim seller_sku As String
        Dim quantity As Integer
        Dim in_stock As Integer
        Dim customer_name As String
        Dim status_name As String

        'Evaluar warehouse para condicionar stock
        Dim location_filter As Integer
        If warehouse_id = 34 Then
            location_filter = 398
        ElseIf warehouse_id = 11 Then
            location_filter = 4
        ElseIf warehouse_id = 51 Then
            location_filter = 430
        End If

        ' The query selects picking-list rows created within the last month for this warehouse,
        ' whose detail status is 7 and whose product barcode matches, sorted by seller_sku.
        ' in_stock is a correlated subquery that sums product_location for the location chosen
        ' above. The date subqueries each take a single tracking or shipping date per order.
        cmd.CommandText = "SELECT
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
		                                SUM(a.quantity) as 'total_inv'
	                                FROM
		                                product_location AS a
		                                INNER JOIN product AS b ON a.product_id = b.product_id
		                                INNER JOIN mu_v_locationinfo as c on c.location_id = a.location_id
                                WHERE  a.product_id = sod.product_id
                                and a.location_id in (" & location_filter & ")) as 'in_stock',
                               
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
                                AND pl.warehouse_id = @warehouse_id
                                AND sod.sale_order_status_id in (7)
                                AND p.codebar = @codebar
                                ORDER BY p.seller_sku"
        cmd.Parameters.AddWithValue("@warehouse_id", warehouse_id)
        cmd.Parameters.AddWithValue("@codebar", codebar)

        Dim ds As DataSet = ModelMain._GetDataSet(cmd, "ds1")
        RowCounter = ds.Tables(0).Rows.Count
        If RowCounter <= 0 Then

        Else
            ' The alert sound plays in the background only when at least one order is found.
            My.Computer.Audio.Play(My.Resources.SmokeAlarm, AudioPlayMode.Background)
            ' With no rows, GroupBox3's caption keeps the previous count while DataGridView2 stays
            ' cleared.
            Me.GroupBox3.Text = "Total Demorados: " & RowCounter
            For Each dr1 As DataRow In ds.Tables(0).Rows
                batch = dr1("batch")
                adittional_batch = dr1("adittional_batch")
                sale_order_id = dr1("sale_order_id")
                reference_order_number = dr1("reference_order_number")
                status_name = dr1("status_name")
                shipping_status = dr1("shipping_status")
                ' carrier_shipping_status may be null, so null is turned into an empty string
                ' before the String assignment.
                If IsDBNull(dr1("carrier_shipping_status")) Then
                    carrier_shipping_status = ""
                Else
                    carrier_shipping_status = dr1("carrier_shipping_status")
                End If

                product_id = dr1("product_id")
                seller_sku = dr1("seller_sku")
                quantity = dr1("quantity")
                in_stock = dr1("in_stock")
                customer_name = dr1("customer_name")

                ' The leading False becomes the string "False" in the first column. date_assigned
                ' goes through ToString, so a null date shows as empty. Many of the selected
                ' columns are not placed in the grid.
                Dim row() As String = {False, batch, adittional_batch, sale_order_id, reference_order_number, product_id, seller_sku, quantity, in_stock, status_name, shipping_status, dr1("date_assigned").ToString, customer_name}
                Me.DataGridView2.Rows.Add(row)

            Next
            ds.Tables.Clear()
        End If
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        _exportGrid(Me.BatchCycleInventoryTxt.Text)
    End Sub

    ''' <summary>
    ''' Builds the whole CSV in memory: first a header line, then one line per grid row. Every
    ''' field, the last included, is followed by a comma.
    ''' </summary>
    Private Sub _exportGrid(batch As Object)
        Dim stOutput As String = String.Empty
        Dim value As String
        Dim folderExport As String
        'Export Headers


        For Each column As DataGridViewColumn In Me.DataGridView1.Columns
            stOutput &= column.HeaderText & ","
        Next
        stOutput &= vbNewLine
        For Each row As DataGridViewRow In Me.DataGridView1.Rows

            For Each cell As DataGridViewCell In row.Cells
                Try
                    ' A cell whose Value is Nothing throws on ToString and is written as "0".
                    value = cell.Value.ToString
                Catch ex As Exception
                    value = "0"
                End Try

                ' Commas inside values become semicolons so the fields stay aligned; for example
                ' "Box, large" is written as "Box; large,".
                stOutput &= value.Replace(",", ";") & ","

            Next
            stOutput &= vbNewLine
        Next
        ' CreateDirectory does nothing if the folder already exists. For batch ABC the file is
        ' C:\MerchantExport\CI_ABC.csv, and an existing file with that name is overwritten.
        folderExport = "C:\MerchantExport\"
        Directory.CreateDirectory(folderExport)
        File.WriteAllText(folderExport & "CI_" & batch & ".csv", stOutput)
        MsgBox("Se exporto correctamente")
        ' Starting a folder path opens it in the Windows shell so the user can see the exported
        ' file.
        Process.Start("C:\MerchantExport")
    End Sub

    ''' <summary>
    ''' Computes the row count, the summed quantity column and the number of distinct product ids.
    ''' For example, rows with product ids 5, 5 and 9 and quantities 2, 3 and 4 give 3 rows, a
    ''' quantity of 9 and 2 SKUs.
    ''' </summary>
    Private Sub _GetCounter()
        Dim totalQuantity As Integer
        For row As Integer = 0 To Me.DataGridView1.Rows.Count - 1
            ' The cells hold strings from the fill step, and each is converted to a number as it
            ' is added.
            totalQuantity += Me.DataGridView1.Rows(row).Cells("quantity").Value
        Next
        Me.RowsCounterTxt.Text = Me.DataGridView1.Rows.Count
        Me.QuantityCounterTxt.Text = totalQuantity
        ' Product ids are compared as strings to count the distinct ones.
        Me.SkusCounterTxt.Text = Me.DataGridView1.Rows.Cast(Of DataGridViewRow)().Select(Function(row) CStr(row.Cells("product_id").Value)).Distinct().Count()
    End Sub

    Private Sub ChkOrdersDelayed_CheckedChanged(sender As Object, e As EventArgs) Handles ChkOrdersDelayed.CheckedChanged
        Dim stateMerch As Boolean
        If Me.ChkOrdersDelayed.Checked = True Then
            stateMerch = True
        Else
            stateMerch = False
        End If

        ' GroupBox2 is docked to Fill in both branches; only GroupBox3's visibility changes with
        ' the checkbox.
        If stateMerch = False Then
            Me.GroupBox3.Visible = False
            Me.GroupBox2.Dock = DockStyle.Fill
        Else
            Me.GroupBox3.Visible = True
            Me.GroupBox2.Dock = DockStyle.Fill
        End If
    End Sub
End Class
