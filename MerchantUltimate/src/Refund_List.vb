''' <summary>
''' The refund requests that Refund_Invoice saves in sale_order_refunds, with their order,
''' channel, type, amount, payment method and bank.
''' </summary>
Public Class Refund_List

    ''' <summary>
    ''' Index 0 of TipoCB leaves the type filter off in _Search. The pickers start at today and
    ''' tomorrow; since _Search adds a day to the end date, the default range covers both whole
    ''' days.
    ''' </summary>
    Private Sub Refund_List_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TipoCB.SelectedIndex = 0
        DateTimePicker1.Value = DateTime.Now.AddDays(0)
        DateTimePicker2.Value = DateTime.Now.AddDays(1)
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        _Search()
    End Sub

    ''' <summary>
    ''' Each optional filter appends an AND clause to the "WHERE 1=1" base and adds its parameter
    ''' only in the same branch, so clauses and parameters always match and can be added in any
    ''' order.
    ''' </summary>
    Public Sub _Search()

        Dim _sqlCmd As New MySqlConnector.MySqlCommand
        _sqlCmd.CommandText = "SELECT r.id, r.sale_order_id, soh.reference_order_number, c.customer_name, soh.shipping_recipient, r.TipoDevolucion, r.CantidadDevolver, r.Total, r.payment_id, r.CLABE, b.bank_name, r.Factura, r.Observacion, u.user_name, r.FechaSolicitudDevolucion, r.status_refund " &
            "FROM sale_order_refunds r LEFT JOIN sale_order_header soh ON soh.sale_order_id = r.sale_order_id " &
            "LEFT JOIN customer c ON c.customer_id = soh.customer_id " &
            "LEFT JOIN bank_name b ON b.id = r.bank_id " &
            "LEFT JOIN `user` u ON u.user_id = r.user_created " &
            "WHERE 1=1"

        ' The text is the order number or the marketplace's order number.
        If SearchTxt.Text <> "" Then
            _sqlCmd.CommandText = _sqlCmd.CommandText & " AND (r.sale_order_id = @search OR soh.reference_order_number = @search)"
            _sqlCmd.Parameters.AddWithValue("@search", SearchTxt.Text)
        End If

        ' Refund_Invoice keeps the first letter of the type ("T-TOTAL" is saved as "T").
        If TipoCB.SelectedIndex > 0 Then
            _sqlCmd.CommandText = _sqlCmd.CommandText & " AND r.TipoDevolucion = @tipo"
            _sqlCmd.Parameters.AddWithValue("@tipo", TipoCB.Text.Substring(0, 1))
        End If

        If chb_FilterByDate.Checked = True Then
            ' Both dates are cut to midnight and the end gets one extra day, so a request stamped
            ' 15:30 on the end date still falls in range: start day 10 and end day 12 give rows
            ' from day 10 at 00:00 up to, but not including, day 13 at 00:00.
            _sqlCmd.CommandText = _sqlCmd.CommandText & " AND r.FechaSolicitudDevolucion >= @fecha1 AND r.FechaSolicitudDevolucion < @fecha2 + INTERVAL 1 DAY"
            _sqlCmd.Parameters.AddWithValue("@fecha1", DateTimePicker1.Value.Date)
            _sqlCmd.Parameters.AddWithValue("@fecha2", DateTimePicker2.Value.Date)
        End If

        _sqlCmd.CommandText = _sqlCmd.CommandText & " ORDER BY r.FechaSolicitudDevolucion DESC"

        ' The total box is cleared first so that, when no table comes back, it stays empty instead
        ' of showing the previous search's sum.
        TXTTotalAmount.Text = ""
        Dim dt As DataTable = _ShowCheckList(DataGridView1, GroupBox2, _sqlCmd, "ds_refunds")
        If dt Is Nothing Then Exit Sub

        TXTTotalAmount.Text = CDec(dt.Compute("SUM(Total)", "")).ToString("0,0.00")

    End Sub

    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        _ExportCheckedRows(DataGridView1, "reembolsos")
    End Sub

    Private Sub LinkSelectAll_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkSelectAll.LinkClicked
        ' Sets the cell named chk on every row, so the grid must have a column with that name.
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
