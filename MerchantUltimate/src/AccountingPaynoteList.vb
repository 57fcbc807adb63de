''' <summary>
''' Pay notes (notas de pago) to suppliers: the payments recorded against a purchase order in
''' purchase_order_payment (payment_type_id 2). AccountingAdvanceSupplierList is this same list
''' over the advances (payment_type_id 1).
''' </summary>
Public Class AccountingPaynoteList

    ''' <summary>
    ''' Kind of document listed and registered: 1 advance, 2 pay note (3 is the credit note of
    ''' AccountingCreditNote).
    ''' </summary>
    Protected payment_type_id As Integer = 2

    Private Sub AccountingPaynoteList_Load(sender As Object, e As EventArgs) Handles MyBase.Load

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
    ''' Lists the documents of this kind with their purchase order, supplier and the order's
    ''' payment status.
    ''' </summary>
    Public Sub _Search()

        Dim _sqlCmd As New MySqlConnector.MySqlCommand
        _sqlCmd.CommandText = "SELECT p.id, p.purchase_order_id, s.supplier_name, p.folio, p.amount, p.comments, h.total_tax_inc, st.status_name, pps.purchase_payment_status_name, u.user_name, p.date_created " &
            "FROM purchase_order_payment p JOIN purchase_order_header h ON h.purchase_order_id = p.purchase_order_id " &
            "LEFT JOIN supplier s ON s.supplier_id = h.supplier_id " &
            "LEFT JOIN purchase_order_status st ON st.purchase_order_status_id = h.purchase_order_status_id " &
            "LEFT JOIN purchase_payment_status pps ON pps.purchase_payment_status_id = h.payment_status_id " &
            "LEFT JOIN `user` u ON u.user_id = p.user_id " &
            "WHERE p.payment_type_id = @payment_type_id"
        _sqlCmd.Parameters.AddWithValue("@payment_type_id", payment_type_id)

        If CBSupplier_id.SelectedValue.ToString <> "0" Then
            _sqlCmd.CommandText = _sqlCmd.CommandText & " AND h.supplier_id = @supplier_id"
            _sqlCmd.Parameters.AddWithValue("@supplier_id", CBSupplier_id.SelectedValue)
        End If

        ' The text is an order number or a document folio.
        If SearchTxt.Text <> "" Then
            _sqlCmd.CommandText = _sqlCmd.CommandText & " AND (p.purchase_order_id = @search OR p.folio = @search)"
            _sqlCmd.Parameters.AddWithValue("@search", SearchTxt.Text)
        End If

        If chb_FilterByDate.Checked = True Then
            _sqlCmd.CommandText = _sqlCmd.CommandText & " AND p.date_created >= @fecha1 AND p.date_created < @fecha2 + INTERVAL 1 DAY"
            _sqlCmd.Parameters.AddWithValue("@fecha1", DateTimePicker1.Value.Date)
            _sqlCmd.Parameters.AddWithValue("@fecha2", DateTimePicker2.Value.Date)
        End If

        _sqlCmd.CommandText = _sqlCmd.CommandText & " ORDER BY p.date_created DESC"

        _ShowCheckList(DataGridView1, GroupBox2, _sqlCmd, "ds_payments")

    End Sub

    ''' <summary>
    ''' Registers one document of this kind against the purchase order typed in.
    ''' </summary>
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click

        Dim _amount As Decimal
        If Not Decimal.TryParse(AmountTxt.Text, _amount) OrElse _amount <= 0 Then
            MsgBox("El importe debe ser mayor a cero", vbCritical, "Error")
            Exit Sub
        End If

        Dim _sqlCmd As New MySqlConnector.MySqlCommand
        _sqlCmd.CommandText = "SELECT purchase_order_status_id FROM purchase_order_header WHERE purchase_order_id = @purchase_order_id"
        _sqlCmd.Parameters.AddWithValue("@purchase_order_id", PurchaseOrderIdTxt.Text)
        Dim dt As DataTable = _GetDataTable(_sqlCmd)

        If dt Is Nothing Then
            MsgBox("No existe la orden de compra: " & PurchaseOrderIdTxt.Text, vbCritical, "Error")
            Exit Sub
        End If

        ' An advance is paid before the goods arrive, so a completed (2) or cancelled (4) order
        ' takes none.
        If payment_type_id = 1 AndAlso (dt.Rows(0)("purchase_order_status_id") = 2 Or dt.Rows(0)("purchase_order_status_id") = 4) Then
            MsgBox("La OC ya esta completa o cancelada, no se le puede dar anticipo: " & PurchaseOrderIdTxt.Text, vbCritical, "Error")
            Exit Sub
        End If

        _addPurchaseOrderPayment(PurchaseOrderIdTxt.Text, payment_type_id, FolioTxt.Text, _amount, "")

        PurchaseOrderIdTxt.Text = ""
        FolioTxt.Text = ""
        AmountTxt.Text = ""
        _Search()
        MsgBox("Se aplicaron los cambios correctamente", vbInformation, "Aviso")

    End Sub

    ''' <summary>
    ''' Saves an advance, pay note or credit note against a purchase order. Once the order's
    ''' documents add up to its total, the order's payment status becomes 2 (paid).
    ''' </summary>
    Public Shared Sub _addPurchaseOrderPayment(purchase_order_id, payment_type_id, folio, amount, comments)
        Dim _sqlCmd As New MySqlConnector.MySqlCommand
        _sqlCmd.CommandText = "INSERT INTO purchase_order_payment (purchase_order_id, payment_type_id, folio, amount, comments, user_id, date_created) VALUES (@purchase_order_id, @payment_type_id, @folio, @amount, @comments, @user_id, NOW())"
        _sqlCmd.Parameters.AddWithValue("@purchase_order_id", purchase_order_id)
        _sqlCmd.Parameters.AddWithValue("@payment_type_id", payment_type_id)
        _sqlCmd.Parameters.AddWithValue("@folio", folio)
        _sqlCmd.Parameters.AddWithValue("@amount", amount)
        _sqlCmd.Parameters.AddWithValue("@comments", comments)
        _sqlCmd.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
        _InsertUpdateData(_sqlCmd)

        Dim _sqlCmdPaid As New MySqlConnector.MySqlCommand
        _sqlCmdPaid.CommandText = "UPDATE purchase_order_header SET payment_status_id = 2 WHERE purchase_order_id = @purchase_order_id AND total_tax_inc <= (SELECT SUM(amount) FROM purchase_order_payment WHERE purchase_order_id = @purchase_order_id)"
        _sqlCmdPaid.Parameters.AddWithValue("@purchase_order_id", purchase_order_id)
        _InsertUpdateData(_sqlCmdPaid)
    End Sub

    ''' <summary>
    ''' Writes the ticked rows to a ';'-separated text file in C:\MerchantExport and opens the
    ''' folder.
    ''' </summary>
    Private Sub Button5_Click(sender As System.Object, e As System.EventArgs) Handles Button5.Click
        _ExportCheckedRows(DataGridView1, Me.Name)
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
