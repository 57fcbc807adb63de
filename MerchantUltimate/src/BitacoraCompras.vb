''' <summary>
''' Purchases log, beside BitacoraVentas: one row per purchase order line with its order,
''' supplier, product, quantities ordered and received, cost, status and supplier invoice.
''' </summary>
Public Class BitacoraCompras

    Private Sub BitacoraCompras_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' ORDER BY 2 sorts the placeholder with the real names, so SelectedIndex = 0 picks it only
        ' while its hyphens sort before every supplier name.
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

        Dim _sqlCmdST As New MySqlConnector.MySqlCommand
        _sqlCmdST.CommandText = "SELECT 0 AS 'purchase_order_status_id', '--Todos--' AS 'status_name' UNION SELECT purchase_order_status_id,status_name FROM purchase_order_status ORDER BY 2;"
        Dim ds_ST As DataSet = _GetDataSet(_sqlCmdST, "ds_status_list")

        With StatusIdCB
            .DataSource = ds_ST.Tables(0)
            .DisplayMember = "status_name"
            .ValueMember = "purchase_order_status_id"
            .SelectedIndex = 0
        End With

        DateTimePicker1.Value = DateTime.Now.AddDays(0)
        ' The pickers matter only when chb_FilterByDate is ticked. Because _Search adds a day to
        ' the end, this default covers today and tomorrow in full.
        DateTimePicker2.Value = DateTime.Now.AddDays(1)

    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        _Search()
    End Sub

    Public Sub _Search()

        Dim _sqlCmd As New MySqlConnector.MySqlCommand
        ' Status joins on the line's own purchase_order_status_id, not the header's, so lines of
        ' one order can show different statuses. user_name comes from the header's user_id.
        ' total_cost_tax_inc uses the quantity ordered, so 10 units at 25.50 with only 4 received
        ' still give 255.00. WHERE 1=1 lets each filter below begin with AND.
        _sqlCmd.CommandText = "SELECT d.purchase_order_id, d.purchase_order_detail_id, h.reference, s.supplier_name, d.product_id, p.seller_sku, p.product_name, d.quantity, d.quantity_received, d.unit_cost_tax_inc, d.quantity * d.unit_cost_tax_inc AS total_cost_tax_inc, st.status_name, pt.purchase_type_name, d.invoice_nbr, d.invoice_amount, u.user_name, h.date_add, d.reception_date " &
            "FROM purchase_order_detail d JOIN purchase_order_header h ON h.purchase_order_id = d.purchase_order_id " &
            "LEFT JOIN supplier s ON s.supplier_id = h.supplier_id " &
            "LEFT JOIN product p ON p.product_id = d.product_id " &
            "LEFT JOIN purchase_order_status st ON st.purchase_order_status_id = d.purchase_order_status_id " &
            "LEFT JOIN purchase_type pt ON pt.id_purchase_type = h.purchase_type_id " &
            "LEFT JOIN `user` u ON u.user_id = h.user_id " &
            "WHERE 1=1"

        If CBSupplier_id.SelectedValue.ToString <> "0" Then
            _sqlCmd.CommandText = _sqlCmd.CommandText & " AND h.supplier_id = @supplier_id"
            _sqlCmd.Parameters.AddWithValue("@supplier_id", CBSupplier_id.SelectedValue)
        End If

        If StatusIdCB.SelectedValue.ToString <> "0" Then
            ' This filters on the line status, the same status the grid shows.
            _sqlCmd.CommandText = _sqlCmd.CommandText & " AND d.purchase_order_status_id = @status_id"
            _sqlCmd.Parameters.AddWithValue("@status_id", StatusIdCB.SelectedValue)
        End If

        ' The text is an order number, an order reference or a SKU.
        If SearchTxt.Text <> "" Then
            ' The SKU comes through a LEFT JOIN, so a line whose product row is missing can be
            ' found only by order number or reference.
            _sqlCmd.CommandText = _sqlCmd.CommandText & " AND (d.purchase_order_id = @search OR h.reference = @search OR p.seller_sku = @search)"
            _sqlCmd.Parameters.AddWithValue("@search", SearchTxt.Text)
        End If

        If chb_FilterByDate.Checked = True Then
            ' With the 3rd to the 5th picked, orders created from the 3rd at 00:00 up to, but not
            ' including, the 6th at 00:00 are kept.
            _sqlCmd.CommandText = _sqlCmd.CommandText & " AND h.date_add >= @fecha1 AND h.date_add < @fecha2 + INTERVAL 1 DAY"
            _sqlCmd.Parameters.AddWithValue("@fecha1", DateTimePicker1.Value.Date)
            _sqlCmd.Parameters.AddWithValue("@fecha2", DateTimePicker2.Value.Date)
        End If

        ' Newest orders come first. Lines of one order share h.date_add, so they follow their
        ' detail id.
        _sqlCmd.CommandText = _sqlCmd.CommandText & " ORDER BY h.date_add DESC, d.purchase_order_detail_id"

        TXTTotalAmount.Text = ""
        Dim dt As DataTable = _ShowCheckList(DataGridView1, GroupBox2, _sqlCmd, "ds_bitacoracompras")
        If dt Is Nothing Then Exit Sub

        ' The total is the ordered cost of every listed line, ticked or not, and not only the part
        ' that was received.
        TXTTotalAmount.Text = CDec(dt.Compute("SUM(total_cost_tax_inc)", "")).ToString("0,0.00")

    End Sub

    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        _ExportCheckedRows(DataGridView1, "bitacora_compras")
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
