''' <summary>
''' Drop-shipping purchase orders for accounting: the orders bought for a sale (purchase types 3
''' Venta and 10 Dropshipping) with the sale they serve, what was paid on them
''' (purchase_order_payment) and what is still owed.
''' </summary>
Public Class AccountingPurchaseOrderList

    Private Sub AccountingPurchaseOrderList_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' The placeholder row sorts with the real names under ORDER BY 2, so SelectedIndex = 0
        ' picks it only while its leading hyphens sort before every supplier name.
        Dim _sqlCmd As New MySqlConnector.MySqlCommand
        ' Supplier id 0 is the placeholder row and adds no supplier condition.
        _sqlCmd.CommandText = "SELECT 0 as 'supplier_id', '--Elija una opcion--' as 'supplier_name' UNION SELECT supplier_id, supplier_name FROM supplier WHERE active = 1 ORDER BY 2"
        Dim ds As DataSet = _GetDataSet(_sqlCmd, "ds_supplier_list")

        With CBSupplier_id
            .DataSource = ds.Tables(0)
            .DisplayMember = "supplier_name"
            .ValueMember = "supplier_id"
            .SelectedIndex = 0
        End With

        Dim _sqlCmdPS As New MySqlConnector.MySqlCommand
        _sqlCmdPS.CommandText = "SELECT 0 AS 'purchase_payment_status_id', '--Todos--' AS 'purchase_payment_status_name' UNION SELECT purchase_payment_status_id, purchase_payment_status_name FROM purchase_payment_status ORDER BY 1"
        Dim ds_PS As DataSet = _GetDataSet(_sqlCmdPS, "ds_payment_status_list")

        With PaymentStatusCB
            .DataSource = ds_PS.Tables(0)
            .DisplayMember = "purchase_payment_status_name"
            .ValueMember = "purchase_payment_status_id"
            .SelectedIndex = 0
        End With

        ' The pickers are read only when chb_FilterByDate is ticked. _Search drops their time and
        ' adds a day to the end, so this default covers all of today and all of tomorrow.
        DateTimePicker1.Value = DateTime.Now.AddDays(0)
        DateTimePicker2.Value = DateTime.Now.AddDays(1)

    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        _Search()
    End Sub

    Public Sub _Search()

        Dim _sqlCmd As New MySqlConnector.MySqlCommand
        ' pay sums every purchase_order_payment row of the order, whatever its payment_type_id, so
        ' advances, pay notes and credit notes all count as paid. For example, a 1,000.00 order
        ' with rows of 400.00 and 250.00 shows paid_amount 650.00 and balance_due 350.00. An order
        ' with no rows gets paid 0 through IFNULL, so its balance_due equals its total. The so
        ' subquery maps each purchase order id found in sale_order_detail.flag to the lowest sale
        ' order carrying it, one row per flag, so the join does not repeat purchase orders.
        _sqlCmd.CommandText = "SELECT h.purchase_order_id, s.supplier_name, pt.purchase_type_name, st.status_name, so.sale_order_id, soh.reference_order_number, h.total_tax_inc, IFNULL(pay.paid, 0) AS paid_amount, h.total_tax_inc - IFNULL(pay.paid, 0) AS balance_due, pps.purchase_payment_status_name, h.date_add " &
            "FROM purchase_order_header h " &
            "LEFT JOIN supplier s ON s.supplier_id = h.supplier_id " &
            "LEFT JOIN purchase_type pt ON pt.id_purchase_type = h.purchase_type_id " &
            "LEFT JOIN purchase_order_status st ON st.purchase_order_status_id = h.purchase_order_status_id " &
            "LEFT JOIN purchase_payment_status pps ON pps.purchase_payment_status_id = h.payment_status_id " &
            "LEFT JOIN (SELECT purchase_order_id, SUM(amount) AS paid FROM purchase_order_payment GROUP BY purchase_order_id) pay ON pay.purchase_order_id = h.purchase_order_id " &
            "LEFT JOIN (SELECT flag, MIN(sale_order_id) AS sale_order_id FROM sale_order_detail WHERE flag IS NOT NULL GROUP BY flag) so ON so.flag = h.purchase_order_id " &
            "LEFT JOIN sale_order_header soh ON soh.sale_order_id = so.sale_order_id " &
            "WHERE h.purchase_type_id IN (3, 10)"

        If CBSupplier_id.SelectedValue.ToString <> "0" Then
            _sqlCmd.CommandText = _sqlCmd.CommandText & " AND h.supplier_id = @supplier_id"
            _sqlCmd.Parameters.AddWithValue("@supplier_id", CBSupplier_id.SelectedValue)
        End If

        ' An order without a payment status is still pending (1).
        If PaymentStatusCB.SelectedValue.ToString <> "0" Then
            _sqlCmd.CommandText = _sqlCmd.CommandText & " AND IFNULL(h.payment_status_id, 1) = @payment_status_id"
            _sqlCmd.Parameters.AddWithValue("@payment_status_id", PaymentStatusCB.SelectedValue)
        End If

        ' The text is a purchase order, a sale order or the marketplace's order number.
        If SearchTxt.Text <> "" Then
            ' The sale order and the marketplace number come from the LEFT JOINs, so an order with
            ' no linked sale can be found only by its own purchase order id.
            _sqlCmd.CommandText = _sqlCmd.CommandText & " AND (h.purchase_order_id = @search OR so.sale_order_id = @search OR soh.reference_order_number = @search)"
            _sqlCmd.Parameters.AddWithValue("@search", SearchTxt.Text)
        End If

        If chb_FilterByDate.Checked = True Then
            ' The end date counts as a whole day. With the 3rd to the 5th picked, orders from the
            ' 3rd at 00:00 up to, but not including, the 6th at 00:00 are kept.
            _sqlCmd.CommandText = _sqlCmd.CommandText & " AND h.date_add >= @fecha1 AND h.date_add < @fecha2 + INTERVAL 1 DAY"
            _sqlCmd.Parameters.AddWithValue("@fecha1", DateTimePicker1.Value.Date)
            _sqlCmd.Parameters.AddWithValue("@fecha2", DateTimePicker2.Value.Date)
        End If

        _sqlCmd.CommandText = _sqlCmd.CommandText & " ORDER BY h.date_add DESC"

        ' The total is cleared first so that, when _ShowCheckList returns Nothing, the previous
        ' search's total does not stay on screen.
        TXTTotalAmount.Text = ""
        ' _ShowCheckList fills the grid and returns its table. The total below sums balance_due
        ' over every listed row, ticked or not.
        Dim dt As DataTable = _ShowCheckList(DataGridView1, GroupBox2, _sqlCmd, "ds_droplist")
        If dt Is Nothing Then Exit Sub

        ' The total still owed on the listed orders.
        TXTTotalAmount.Text = CDec(dt.Compute("SUM(balance_due)", "")).ToString("0,0.00")

    End Sub

    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        _ExportCheckedRows(DataGridView1, "droppurchaselist")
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

    Private Sub DataGridView1_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles DataGridView1.CellDoubleClick
        ' A negative row index is the header row, which has no order to open.
        If e.RowIndex < 0 Then Exit Sub
        PurchaseOrderForm.SourceLBL.Text = 0
        PurchaseOrderForm.PurchaseOrderIdTXT.Text = DataGridView1.CurrentRow.Cells("purchase_order_id").Value
        PurchaseOrderForm.Show()
    End Sub

End Class
