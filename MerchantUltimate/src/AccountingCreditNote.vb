''' <summary>
''' A supplier's credit note on a purchase order, kept with the order's other accounting
''' documents (purchase_order_payment, payment_type_id 3). Opened modally from the menu; closes
''' with DialogResult OK once the note is saved.
''' </summary>
Public Class AccountingCreditNote

    Private Sub BtnGuardar_Click(sender As Object, e As EventArgs) Handles BtnGuardar.Click

        Dim _amount As Decimal
        If Not Decimal.TryParse(AmountTxt.Text, _amount) OrElse _amount <= 0 Then
            MsgBox("El importe debe ser mayor a cero", vbCritical, "Error")
            Exit Sub
        End If
        If FolioTxt.Text = "" Then
            MsgBox("Capture el folio de la nota de credito", vbCritical, "Error")
            Exit Sub
        End If

        Dim _sqlCmd As New MySqlConnector.MySqlCommand
        _sqlCmd.CommandText = "SELECT total_tax_inc FROM purchase_order_header WHERE purchase_order_id = @purchase_order_id"
        _sqlCmd.Parameters.AddWithValue("@purchase_order_id", PurchaseOrderIdTxt.Text)
        Dim dt As DataTable = _GetDataTable(_sqlCmd)

        If dt Is Nothing Then
            MsgBox("No existe la orden de compra: " & PurchaseOrderIdTxt.Text, vbCritical, "Error")
            Exit Sub
        End If
        ' A credit note cannot be worth more than the order it credits.
        If _amount > dt.Rows(0)("total_tax_inc") Then
            MsgBox("El importe no puede ser mayor al total de la OC", vbCritical, "Error")
            Exit Sub
        End If

        AccountingPaynoteList._addPurchaseOrderPayment(PurchaseOrderIdTxt.Text, 3, FolioTxt.Text, _amount, CommentsTxt.Text)
        MsgBox("Se registro la nota de credito", vbInformation, "Aviso")

        PurchaseOrderIdTxt.Text = ""
        FolioTxt.Text = ""
        AmountTxt.Text = ""
        CommentsTxt.Text = ""
        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    Private Sub BtnCancelar_Click(sender As Object, e As EventArgs) Handles BtnCancelar.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
