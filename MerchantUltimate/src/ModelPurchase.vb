Module ModelPurchase
    ''' <summary>
    ''' Creates a purchase order header in status 1 (new) and returns its id, or 0 when it could not
    ''' be saved (the callers test the id as a Boolean). An empty appointment date is stored as
    ''' NULL. Only the total with tax is kept; the views work the net total out of the lines.
    ''' </summary>
    Public Function _addPurchaseOderHeader(company_id, total_tax_inc, total_tax_exc, supplier_id, reference, comments, purchase_type_id, payment_form, appointment_date, appointment_contact) As Integer
        Dim queryDataset As New MySqlConnector.MySqlCommand
        Try
            queryDataset.CommandText = "INSERT INTO `purchase_order_header` (`company_id`, `purchase_order_status_id`, `user_id`, `supplier_id`, `total_tax_inc`, `reference`, `comments`, `purchase_type_id`, `payment_form`, `appointment_date`, `appointment_contact`, `date_add`) VALUES (@company_id, 1, @user_id, @supplier_id, @total_tax_inc, @reference, @comments, @purchase_type_id, @payment_form, @appointment_date, @appointment_contact, NOW());SELECT LAST_INSERT_ID()"
            queryDataset.Parameters.AddWithValue("@company_id", company_id)
            queryDataset.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
            queryDataset.Parameters.AddWithValue("@supplier_id", supplier_id)
            queryDataset.Parameters.AddWithValue("@total_tax_inc", total_tax_inc)
            queryDataset.Parameters.AddWithValue("@reference", reference)
            queryDataset.Parameters.AddWithValue("@comments", comments)
            queryDataset.Parameters.AddWithValue("@purchase_type_id", purchase_type_id)
            queryDataset.Parameters.AddWithValue("@payment_form", payment_form)
            queryDataset.Parameters.AddWithValue("@appointment_date", If(Len(appointment_date) > 0, appointment_date, DBNull.Value))
            queryDataset.Parameters.AddWithValue("@appointment_contact", appointment_contact)
            Return CInt(_execScalar(queryDataset))
        Catch ex As Exception
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Adds a line to a purchase order in status purchase_order_status_id (1, new). The sale line
    ''' it is bought for keeps the link (_updSaleRowtoPurchase), the order's type is on the header
    ''' and the location is chosen at reception, so reference, comments and location are not kept
    ''' on the line.
    ''' </summary>
    Public Function _addPurchaseOrderRow(quantity, unit_cost_tax_inc, unit_cost_tax_exc, purchase_type_id, purchase_order_id, product_id, discount, reference_order_number, comments, location_id, purchase_order_status_id) As Boolean
        Dim queryDataset As New MySqlConnector.MySqlCommand
        queryDataset.CommandText = "INSERT INTO `purchase_order_detail` (`purchase_order_id`, `product_id`, `quantity`, `unit_cost_tax_inc`, `unit_cost_tax_exc`, `discount`, `purchase_order_status_id`) VALUES (@purchase_order_id, @product_id, @quantity, @unit_cost_tax_inc, @unit_cost_tax_exc, @discount, @purchase_order_status_id);"
        queryDataset.Parameters.AddWithValue("@purchase_order_id", purchase_order_id)
        queryDataset.Parameters.AddWithValue("@product_id", product_id)
        queryDataset.Parameters.AddWithValue("@quantity", quantity)
        queryDataset.Parameters.AddWithValue("@unit_cost_tax_inc", unit_cost_tax_inc)
        queryDataset.Parameters.AddWithValue("@unit_cost_tax_exc", unit_cost_tax_exc)
        queryDataset.Parameters.AddWithValue("@discount", discount)
        queryDataset.Parameters.AddWithValue("@purchase_order_status_id", purchase_order_status_id)
        Return _InsertUpdateData(queryDataset)
    End Function
    ' UPDATE AN EXISTING LINE (purchase_order_detail_id) OF THE PURCHASE ORDER
    Public Function _updPurchaseOrderRow(quantity, unit_cost_tax_inc, unit_cost_tax_exc, purchase_type_id, purchase_order_id, product_id, purchase_order_detail_id, location_id, reference_order_number) As Boolean
        Dim queryDataset As New MySqlConnector.MySqlCommand
        queryDataset.CommandText = "UPDATE `purchase_order_detail` SET `product_id` = @product_id, `quantity` = @quantity, `unit_cost_tax_inc` = @unit_cost_tax_inc, `unit_cost_tax_exc` = @unit_cost_tax_exc WHERE purchase_order_detail_id = @purchase_order_detail_id AND purchase_order_id = @purchase_order_id"
        queryDataset.Parameters.AddWithValue("@product_id", product_id)
        queryDataset.Parameters.AddWithValue("@quantity", quantity)
        queryDataset.Parameters.AddWithValue("@unit_cost_tax_inc", unit_cost_tax_inc)
        queryDataset.Parameters.AddWithValue("@unit_cost_tax_exc", unit_cost_tax_exc)
        queryDataset.Parameters.AddWithValue("@purchase_order_detail_id", purchase_order_detail_id)
        queryDataset.Parameters.AddWithValue("@purchase_order_id", purchase_order_id)
        Return _InsertUpdateData(queryDataset)
    End Function
    ''' <summary>
    ''' Links a sale line to the purchase order that buys it (sale_order_detail.flag holds the
    ''' purchase order id). With onlywithoutstock the purchase order was cancelled: its sale lines
    ''' still in status sale_order_status (1, without stock) are released so they can be bought
    ''' again from the original supplier.
    ''' </summary>
    Public Sub _updSaleRowtoPurchase(purchase_order_id, sale_order_detail_id, onlywithoutstock)
        Dim queryDataset As New MySqlConnector.MySqlCommand
        If onlywithoutstock Then
            queryDataset.CommandText = "UPDATE sale_order_detail SET flag = NULL WHERE flag = @purchase_order_id AND sale_order_status_id = @sale_order_status_id"
            queryDataset.Parameters.AddWithValue("@sale_order_status_id", sale_order_detail_id)
        Else
            queryDataset.CommandText = "UPDATE sale_order_detail SET flag = @purchase_order_id WHERE sale_order_detail_id = @sale_order_detail_id"
            queryDataset.Parameters.AddWithValue("@sale_order_detail_id", sale_order_detail_id)
        End If
        queryDataset.Parameters.AddWithValue("@purchase_order_id", purchase_order_id)
        _InsertUpdateData(queryDataset)
    End Sub
    Public Sub _updPurchaseOrderHeaderStatus(purchase_order_id, purchase_order_status_id)
        Dim queryDataset As New MySqlConnector.MySqlCommand
        queryDataset.CommandText = "UPDATE purchase_order_header SET purchase_order_status_id = @purchase_order_status_id WHERE purchase_order_id = @purchase_order_id"
        queryDataset.Parameters.AddWithValue("@purchase_order_status_id", purchase_order_status_id)
        queryDataset.Parameters.AddWithValue("@purchase_order_id", purchase_order_id)
        _InsertUpdateData(queryDataset)
    End Sub
    Public Sub _updPurchaseOrderRowStatus(purchase_order_id, purchase_order_status_id)
        Dim queryDataset As New MySqlConnector.MySqlCommand
        queryDataset.CommandText = "UPDATE purchase_order_detail SET purchase_order_status_id = @purchase_order_status_id WHERE purchase_order_id = @purchase_order_id"
        queryDataset.Parameters.AddWithValue("@purchase_order_status_id", purchase_order_status_id)
        queryDataset.Parameters.AddWithValue("@purchase_order_id", purchase_order_id)
        _InsertUpdateData(queryDataset)
    End Sub
    ' SAVE WHO CANCELLED THE PURCHASE ORDER, THE TYPE AND THE REASON (PurchaseOrderCancelList)
    Public Sub _cancelPurchaseOrderHeaderStatus(purchase_order_id, cancel_type, canceled_by, cancel_reason)
        Dim queryDataset As New MySqlConnector.MySqlCommand
        queryDataset.CommandText = "UPDATE purchase_order_header SET cancel_type = @cancel_type, canceled_by = @canceled_by, cancel_reason = @cancel_reason WHERE purchase_order_id = @purchase_order_id"
        queryDataset.Parameters.AddWithValue("@cancel_type", cancel_type)
        queryDataset.Parameters.AddWithValue("@canceled_by", canceled_by)
        queryDataset.Parameters.AddWithValue("@cancel_reason", cancel_reason)
        queryDataset.Parameters.AddWithValue("@purchase_order_id", purchase_order_id)
        _InsertUpdateData(queryDataset)
    End Sub
    ''' <summary>
    ''' Sent to the warehouse service (CTI-CW): the substatus, which PurchaseOrderList shows as
    ''' substatus_name and which keeps an order from being sent twice.
    ''' </summary>
    Public Sub _updPurchaseOrderHeaderStatusSendWS(purchase_order_id, purchase_order_substatus_id)
        Dim queryDataset As New MySqlConnector.MySqlCommand
        queryDataset.CommandText = "UPDATE purchase_order_header SET purchase_order_substatus_id = @purchase_order_substatus_id WHERE purchase_order_id = @purchase_order_id"
        queryDataset.Parameters.AddWithValue("@purchase_order_substatus_id", purchase_order_substatus_id)
        queryDataset.Parameters.AddWithValue("@purchase_order_id", purchase_order_id)
        _InsertUpdateData(queryDataset)
    End Sub
    Public Sub _updPurchaseOrderRowStatusSendWS(purchase_order_id, purchase_order_substatus_id)
        Dim queryDataset As New MySqlConnector.MySqlCommand
        queryDataset.CommandText = "UPDATE purchase_order_detail SET purchase_order_substatus_id = @purchase_order_substatus_id WHERE purchase_order_id = @purchase_order_id"
        queryDataset.Parameters.AddWithValue("@purchase_order_substatus_id", purchase_order_substatus_id)
        queryDataset.Parameters.AddWithValue("@purchase_order_id", purchase_order_id)
        _InsertUpdateData(queryDataset)
    End Sub
    ' OPERATOR WHO BRINGS THE ORDER (WarehouseOperadorEnRuta)
    Public Sub _updPurchaseOrderOperator(purchase_order_id, operator_id)
        Dim queryDataset As New MySqlConnector.MySqlCommand
        queryDataset.CommandText = "UPDATE purchase_order_header SET operator_id = @operator_id WHERE purchase_order_id = @purchase_order_id"
        queryDataset.Parameters.AddWithValue("@operator_id", operator_id)
        queryDataset.Parameters.AddWithValue("@purchase_order_id", purchase_order_id)
        _InsertUpdateData(queryDataset)
    End Sub
End Module
