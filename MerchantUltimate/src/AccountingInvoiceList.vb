''' <summary>
''' Supplier invoices: the purchase order lines with the supplier's invoice number and invoiced
''' amount (purchase_order_detail.invoice_nbr / invoice_amount). Ticked lines take the invoice
''' number typed in and the amount in their invoice_amount cell.
''' </summary>
Public Class AccountingInvoiceList

    Private Sub AccountingInvoiceList_Load(sender As Object, e As EventArgs) Handles MyBase.Load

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

        DateTimePicker1.Value = DateTime.Now.AddDays(0)
        DateTimePicker2.Value = DateTime.Now.AddDays(1)

    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        _Search()
    End Sub

    ''' <summary>
    ''' Lists the lines of the purchase orders that are not cancelled, with what was received and
    ''' what the supplier invoiced.
    ''' </summary>
    Public Sub _Search()

        Dim _sqlCmd As New MySqlConnector.MySqlCommand
        _sqlCmd.CommandText = "SELECT d.purchase_order_detail_id, d.purchase_order_id, h.reference, s.supplier_name, p.seller_sku, p.product_name, d.quantity, d.quantity_received, d.unit_cost_tax_inc, d.quantity_received * d.unit_cost_tax_inc AS received_cost_tax_inc, d.invoice_nbr, d.invoice_amount, d.reception_date, h.date_add " &
            "FROM purchase_order_detail d JOIN purchase_order_header h ON h.purchase_order_id = d.purchase_order_id " &
            "LEFT JOIN supplier s ON s.supplier_id = h.supplier_id " &
            "LEFT JOIN product p ON p.product_id = d.product_id " &
            "WHERE h.purchase_order_status_id <> 4"

        If CBSupplier_id.SelectedValue.ToString <> "0" Then
            _sqlCmd.CommandText = _sqlCmd.CommandText & " AND h.supplier_id = @supplier_id"
            _sqlCmd.Parameters.AddWithValue("@supplier_id", CBSupplier_id.SelectedValue)
        End If

        ' The text is an order number, an invoice number or an order reference.
        If SearchTxt.Text <> "" Then
            _sqlCmd.CommandText = _sqlCmd.CommandText & " AND (d.purchase_order_id = @search OR d.invoice_nbr = @search OR h.reference = @search)"
            _sqlCmd.Parameters.AddWithValue("@search", SearchTxt.Text)
        End If

        If chkPendientes.Checked = True Then
            _sqlCmd.CommandText = _sqlCmd.CommandText & " AND IFNULL(d.invoice_nbr, '') = ''"
        End If

        If chb_FilterByDate.Checked = True Then
            _sqlCmd.CommandText = _sqlCmd.CommandText & " AND h.date_add >= @fecha1 AND h.date_add < @fecha2 + INTERVAL 1 DAY"
            _sqlCmd.Parameters.AddWithValue("@fecha1", DateTimePicker1.Value.Date)
            _sqlCmd.Parameters.AddWithValue("@fecha2", DateTimePicker2.Value.Date)
        End If

        _sqlCmd.CommandText = _sqlCmd.CommandText & " ORDER BY d.purchase_order_id DESC, d.purchase_order_detail_id"

        ' Only the tick and the invoiced amount are typed in the grid.
        _ShowCheckList(DataGridView1, GroupBox2, _sqlCmd, "ds_invoicelist", "invoice_amount")

    End Sub

    ''' <summary>
    ''' Gives the ticked lines the invoice number. A line whose invoiced amount was left empty is
    ''' invoiced at its received cost.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click

        If InvoiceNbrTxt.Text = "" Then
            MsgBox("Capture el numero de factura del proveedor", vbCritical, "Error")
            Exit Sub
        End If

        For i As Integer = 0 To DataGridView1.Rows.Count - 1
            If DataGridView1.Rows(i).Cells("chk").Value Then
                Dim _amount As Object = DataGridView1.Rows(i).Cells("invoice_amount").Value
                If _amount Is Nothing OrElse IsDBNull(_amount) Then
                    _amount = DataGridView1.Rows(i).Cells("received_cost_tax_inc").Value
                End If
                _cost_Avg_Update_Int(DataGridView1.Rows(i).Cells("purchase_order_detail_id").Value, InvoiceNbrTxt.Text, _amount)
            End If
        Next

        _Search()
        MsgBox("Se aplicaron los cambios correctamente", vbInformation, "Aviso")

    End Sub

    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        _ExportCheckedRows(DataGridView1, "supplierinvoices")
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
        If e.RowIndex < 0 Then Exit Sub
        PurchaseOrderForm.SourceLBL.Text = 0
        PurchaseOrderForm.PurchaseOrderIdTXT.Text = DataGridView1.CurrentRow.Cells("purchase_order_id").Value
        PurchaseOrderForm.Show()
    End Sub

End Class
