''' <summary>
''' Sales close log: per day and channel, the orders, lines and pieces sold, what was sold, what
''' was cancelled (line status 5) and the net sale of the day.
''' </summary>
Public Class BitacoraCierreVentas

    Private Sub BitacoraCierreVentas_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim _sqlCmd As New MySqlConnector.MySqlCommand
        ' Customer id 0 is the "all" row.
        _sqlCmd.CommandText = "SELECT 0 AS 'customer_id', '--Todos--' AS 'customer_name' UNION SELECT customer_id, customer_name FROM customer ORDER BY 2;"
        Dim ds As DataSet = _GetDataSet(_sqlCmd, "ds_channel_list")

        With CustomerIdCB
            .DataSource = ds.Tables(0)
            .DisplayMember = "customer_name"
            .ValueMember = "customer_id"
            .SelectedIndex = 0
        End With

        ' Both pickers start on today, so the first search covers today alone.
        DateTimePicker1.Value = DateTime.Now.AddDays(0)
        DateTimePicker2.Value = DateTime.Now.AddDays(0)

    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        _Search()
    End Sub

    Public Sub _Search()

        ' Equal dates are allowed and give a single day. Only an end date before the start is
        ' refused.
        If DateTimePicker1.Value.Date > DateTimePicker2.Value.Date Then
            MsgBox("La fecha final debe ser posterior a la inicial.")
            Exit Sub
        End If

        Dim _sqlCmd As New MySqlConnector.MySqlCommand
        ' total_venta counts every line, cancelled or not, and venta_neta leaves out lines with
        ' status 5. For example, lines of 2 × 100.00 and 1 × 50.00, where the second is cancelled,
        ' give total_venta 250.00, total_cancelado 50.00 and venta_neta 200.00. pedidos counts
        ' distinct orders because one order spans several lines.
        _sqlCmd.CommandText = "SELECT DATE(soh.date_add) AS fecha, c.customer_name, COUNT(DISTINCT soh.sale_order_id) AS pedidos, COUNT(sod.sale_order_detail_id) AS partidas, SUM(sod.quantity) AS piezas, " &
            "SUM(sod.quantity * sod.unit_price_tax_inc) AS total_venta, " &
            "SUM(IF(sod.sale_order_status_id = 5, sod.quantity * sod.unit_price_tax_inc, 0)) AS total_cancelado, " &
            "SUM(IF(sod.sale_order_status_id = 5, 0, sod.quantity * sod.unit_price_tax_inc)) AS venta_neta " &
            "FROM sale_order_header soh JOIN sale_order_detail sod ON sod.sale_order_id = soh.sale_order_id " &
            "LEFT JOIN customer c ON c.customer_id = soh.customer_id " &
            "WHERE soh.date_add >= @fecha1 AND soh.date_add < @fecha2 + INTERVAL 1 DAY"
        ' .Date drops the time of day, and the query adds one day to the end, so the whole end
        ' date is included.
        _sqlCmd.Parameters.AddWithValue("@fecha1", DateTimePicker1.Value.Date)
        _sqlCmd.Parameters.AddWithValue("@fecha2", DateTimePicker2.Value.Date)

        If CustomerIdCB.SelectedValue.ToString <> "0" Then
            _sqlCmd.CommandText = _sqlCmd.CommandText & " AND soh.customer_id = @customer_id"
            _sqlCmd.Parameters.AddWithValue("@customer_id", CustomerIdCB.SelectedValue)
        End If

        ' This gives one row per day and customer, with the newest day first and customers in name
        ' order within a day.
        _sqlCmd.CommandText = _sqlCmd.CommandText & " GROUP BY DATE(soh.date_add), soh.customer_id ORDER BY 1 DESC, 2"

        TXTTotalAmount.Text = ""
        Dim dt As DataTable = _ShowCheckList(DataGridView1, GroupBox2, _sqlCmd, "ds_cierreventas")
        If dt Is Nothing Then Exit Sub

        ' The total is the net sale over every listed row, ticked or not, formatted with group
        ' separators: 1234.5 shows as 1,234.50.
        TXTTotalAmount.Text = CDec(dt.Compute("SUM(venta_neta)", "")).ToString("0,0.00")

    End Sub

    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        _ExportCheckedRows(DataGridView1, "cierre_ventas")
    End Sub

    Private Sub LinkSelectAll_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(i).Cells("chk").Value = True
        Next
    End Sub

    Private Sub LinkUnselectAll_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkUnselectAll.LinkClicked
        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            DataGridView1.Rows(i).Cells("chk").Value = False
        Next
    End Sub

End Class
