''' <summary>
''' Finance log: per sale order, what was sold and what it cost, the payments received
''' (sale_order_pays), the marketplace's charges (sale_order_statement), the refunds
''' (sale_order_refunds) and what is left. Cancelled lines (status 5) are left out.
''' </summary>
Public Class BitacoraFinanzas

    ''' <summary>
    ''' Load fills the customer filter before _Search can read CustomerIdCB.SelectedValue. It also
    ''' sets the default dates.
    ''' </summary>
    Private Sub BitacoraFinanzas_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim _sqlCmd As New MySqlConnector.MySqlCommand
        ' Customer id 0 is the "all" row.
        _sqlCmd.CommandText = "SELECT 0 AS 'customer_id', '--Todos--' AS 'customer_name' UNION SELECT customer_id, customer_name FROM customer ORDER BY 2;"
        Dim ds As DataSet = _GetDataSet(_sqlCmd, "ds_channel_list")

        ' SelectedIndex 0 picks whichever row sorts first by name under ORDER BY 2.
        With CustomerIdCB
            .DataSource = ds.Tables(0)
            .DisplayMember = "customer_name"
            .ValueMember = "customer_id"
            .SelectedIndex = 0
        End With

        ' The second picker defaults to tomorrow. Because the date filter adds a day to @fecha2,
        ' the default range covers today and tomorrow.
        DateTimePicker1.Value = DateTime.Now.AddDays(0)
        DateTimePicker2.Value = DateTime.Now.AddDays(1)

    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        _Search()
    End Sub

    Public Sub _Search()

        Dim _sqlCmd As New MySqlConnector.MySqlCommand
        ' Payments and refunds are summed per order in subqueries, so each joins as one row and
        ' does not multiply the detail sums. For example, two units at price 100 and cost 60 give
        ' a margin of 80. With commission 15, charges 5, shipping 10 and no refunds, utilidad is
        ' 50. Payments are shown but not subtracted.
        _sqlCmd.CommandText = "SELECT soh.sale_order_id, soh.reference_order_number, c.customer_name, soh.date_add, " &
            "SUM(sod.quantity * sod.unit_price_tax_inc) AS total_venta, SUM(sod.quantity * sod.unit_cost_tax_inc) AS total_costo, " &
            "IFNULL(pays.pagos, 0) AS pagos, IFNULL(st.comission, 0) AS comision, IFNULL(st.charges, 0) AS cargos, IFNULL(st.shipping_charge, 0) AS envio, IFNULL(rf.reembolsos, 0) AS reembolsos, " &
            "SUM(sod.quantity * (sod.unit_price_tax_inc - sod.unit_cost_tax_inc)) - IFNULL(st.comission, 0) - IFNULL(st.charges, 0) - IFNULL(st.shipping_charge, 0) - IFNULL(rf.reembolsos, 0) AS utilidad " &
            "FROM sale_order_header soh JOIN sale_order_detail sod ON sod.sale_order_id = soh.sale_order_id " &
            "LEFT JOIN customer c ON c.customer_id = soh.customer_id " &
            "LEFT JOIN sale_order_statement st ON st.sale_order_id = soh.sale_order_id " &
            "LEFT JOIN (SELECT sale_order_id, SUM(mount) AS pagos FROM sale_order_pays GROUP BY sale_order_id) pays ON pays.sale_order_id = soh.sale_order_id " &
            "LEFT JOIN (SELECT sale_order_id, SUM(Total) AS reembolsos FROM sale_order_refunds GROUP BY sale_order_id) rf ON rf.sale_order_id = soh.sale_order_id " &
            "WHERE sod.sale_order_status_id <> 5"

        ' A value of "0" is the all-customers row, so the filter is added only for a specific
        ' customer.
        If CustomerIdCB.SelectedValue.ToString <> "0" Then
            _sqlCmd.CommandText = _sqlCmd.CommandText & " AND soh.customer_id = @customer_id"
            _sqlCmd.Parameters.AddWithValue("@customer_id", CustomerIdCB.SelectedValue)
        End If

        ' The text is the order number or the marketplace's order number.
        If SearchTxt.Text <> "" Then
            ' One @search value is compared against both the internal id and the reference number.
            _sqlCmd.CommandText = _sqlCmd.CommandText & " AND (soh.sale_order_id = @search OR soh.reference_order_number = @search)"
            _sqlCmd.Parameters.AddWithValue("@search", SearchTxt.Text)
        End If

        If chb_FilterByDate.Checked = True Then
            ' Both parameters are date-only. The added day makes the end date inclusive: 7 to 8
            ' March matches times from 7 March 00:00 up to, but not including, 9 March 00:00.
            _sqlCmd.CommandText = _sqlCmd.CommandText & " AND soh.date_add >= @fecha1 AND soh.date_add < @fecha2 + INTERVAL 1 DAY"
            _sqlCmd.Parameters.AddWithValue("@fecha1", DateTimePicker1.Value.Date)
            _sqlCmd.Parameters.AddWithValue("@fecha2", DateTimePicker2.Value.Date)
        End If

        ' GROUP BY must follow every WHERE condition, so it is appended last.
        _sqlCmd.CommandText = _sqlCmd.CommandText & " GROUP BY soh.sale_order_id ORDER BY soh.date_add DESC"

        ' The total is cleared first, so a search that returns Nothing leaves it blank.
        TXTTotalAmount.Text = ""
        Dim dt As DataTable = _ShowCheckList(DataGridView1, GroupBox2, _sqlCmd, "ds_finanzas")
        If dt Is Nothing Then Exit Sub

        ' Compute sums utilidad over every row in the table, checked or not.
        TXTTotalAmount.Text = CDec(dt.Compute("SUM(utilidad)", "")).ToString("0,0.00")

    End Sub

    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        _ExportCheckedRows(DataGridView1, "bitacora_finanzas")
    End Sub

    Private Sub LinkSelectAll_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked
        ' Each row's "chk" cell is set, which is what the export reads to select rows.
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
