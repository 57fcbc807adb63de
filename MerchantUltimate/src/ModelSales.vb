Module ModelSales
    ''' <summary>
    ''' Sets the status of one order line and records it in sale_order_tracking, where the logs
    ''' read the dates of each step (6 assigned, 7 printed, 2 packed, 11 shipped, ...).
    ''' </summary>
    Public Sub _updSaleOrderStatus(sale_order_id, sale_order_detail_id, sale_order_status_id)
        Dim queryDataset As New MySqlConnector.MySqlCommand
        queryDataset.CommandText = "UPDATE sale_order_detail SET sale_order_status_id = @sale_order_status_id WHERE sale_order_id = @sale_order_id AND sale_order_detail_id = @sale_order_detail_id"
        queryDataset.Parameters.AddWithValue("@sale_order_status_id", sale_order_status_id)
        queryDataset.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        queryDataset.Parameters.AddWithValue("@sale_order_detail_id", sale_order_detail_id)
        _InsertUpdateData(queryDataset)

        _addSaleTracking(sale_order_id, sale_order_detail_id, sale_order_status_id)
    End Sub
    ''' <summary>
    ''' Adds one row to the status history of an order line without changing its status (a label
    ''' printed again keeps status 7 and gets a new date).
    ''' </summary>
    Public Sub _addSaleTracking(sale_order_id, sale_order_detail_id, sale_order_status_id)
        Dim queryDataset As New MySqlConnector.MySqlCommand
        queryDataset.CommandText = "INSERT INTO `sale_order_tracking` (`sale_order_id`, `sale_order_detail_id`, `sale_order_status_id`, `user_id`, `date_created`) VALUES (@sale_order_id, @sale_order_detail_id, @sale_order_status_id, @user_id, NOW());"
        queryDataset.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        queryDataset.Parameters.AddWithValue("@sale_order_detail_id", sale_order_detail_id)
        queryDataset.Parameters.AddWithValue("@sale_order_status_id", sale_order_status_id)
        queryDataset.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
        _InsertUpdateData(queryDataset)
    End Sub
    ''' <summary>
    ''' Sends the order out from another warehouse: the header keeps the location it ships from
    ''' (sale_order_header.warehouse_id holds a location id, see mu_v_locationinfo).
    ''' </summary>
    Public Sub _updSaleOrderDropshipping(sale_order_id, warehouse_id)
        Dim queryDataset As New MySqlConnector.MySqlCommand
        queryDataset.CommandText = "UPDATE sale_order_header SET warehouse_id = @warehouse_id WHERE sale_order_id = @sale_order_id"
        queryDataset.Parameters.AddWithValue("@warehouse_id", warehouse_id)
        queryDataset.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        _InsertUpdateData(queryDataset)
    End Sub
    ' SHIPPING ADDRESS OF THE ORDER, AS SaleOrderDetailForm._loadShippingInfo READS IT
    Public Sub _updSaleOrderHeaderShippingInfo(shipping_recipient, shipping_address1, shipping_address2, shipping_city, shipping_zipcode, shipping_phone, comments, sale_order_id, shipping_state, shipping_neighborhood, shipping_statecode, multiguia_flag)
        Dim queryDataset As New MySqlConnector.MySqlCommand
        queryDataset.CommandText = "UPDATE sale_order_header SET shipping_recipient = @shipping_recipient, shipping_address1 = @shipping_address1, shipping_address2 = @shipping_address2, shipping_city = @shipping_city, shipping_zipcode = @shipping_zipcode, shipping_phone = @shipping_phone, comments = @comments, shipping_state = @shipping_state, shipping_neighborhood = @shipping_neighborhood, shippinig_statecode = @shipping_statecode, multiguia_flag = @multiguia_flag WHERE sale_order_id = @sale_order_id"
        queryDataset.Parameters.AddWithValue("@shipping_recipient", shipping_recipient)
        queryDataset.Parameters.AddWithValue("@shipping_address1", shipping_address1)
        queryDataset.Parameters.AddWithValue("@shipping_address2", shipping_address2)
        queryDataset.Parameters.AddWithValue("@shipping_city", shipping_city)
        queryDataset.Parameters.AddWithValue("@shipping_zipcode", shipping_zipcode)
        queryDataset.Parameters.AddWithValue("@shipping_phone", shipping_phone)
        queryDataset.Parameters.AddWithValue("@comments", comments)
        queryDataset.Parameters.AddWithValue("@shipping_state", shipping_state)
        queryDataset.Parameters.AddWithValue("@shipping_neighborhood", shipping_neighborhood)
        queryDataset.Parameters.AddWithValue("@shipping_statecode", shipping_statecode)
        queryDataset.Parameters.AddWithValue("@multiguia_flag", multiguia_flag)
        queryDataset.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        _InsertUpdateData(queryDataset)
    End Sub
    ''' <summary>
    ''' Log of address and package changes made by hand on the order (who, when and the new
    ''' values), kept apart from the order itself.
    ''' </summary>
    Public Sub _insertPcgModificShippingInfo(shipping_recipient, shipping_address1, shipping_address2, shipping_city, shipping_zipcode, shipping_phone, sale_order_id, shipping_state, shipping_neighborhood, shipping_statecode, product_id, weight, height, length, width)
        Dim queryDataset As New MySqlConnector.MySqlCommand
        queryDataset.CommandText = "INSERT INTO `pcg_modific_shipping_info` (`sale_order_id`, `shipping_recipient`, `shipping_address1`, `shipping_address2`, `shipping_city`, `shipping_zipcode`, `shipping_phone`, `shipping_state`, `shipping_neighborhood`, `shipping_statecode`, `product_id`, `weight`, `height`, `length`, `width`, `user_id`, `date_created`) VALUES (@sale_order_id, @shipping_recipient, @shipping_address1, @shipping_address2, @shipping_city, @shipping_zipcode, @shipping_phone, @shipping_state, @shipping_neighborhood, @shipping_statecode, @product_id, @weight, @height, @length, @width, @user_id, NOW());"
        queryDataset.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        queryDataset.Parameters.AddWithValue("@shipping_recipient", shipping_recipient)
        queryDataset.Parameters.AddWithValue("@shipping_address1", shipping_address1)
        queryDataset.Parameters.AddWithValue("@shipping_address2", shipping_address2)
        queryDataset.Parameters.AddWithValue("@shipping_city", shipping_city)
        queryDataset.Parameters.AddWithValue("@shipping_zipcode", shipping_zipcode)
        queryDataset.Parameters.AddWithValue("@shipping_phone", shipping_phone)
        queryDataset.Parameters.AddWithValue("@shipping_state", shipping_state)
        queryDataset.Parameters.AddWithValue("@shipping_neighborhood", shipping_neighborhood)
        queryDataset.Parameters.AddWithValue("@shipping_statecode", shipping_statecode)
        queryDataset.Parameters.AddWithValue("@product_id", product_id)
        queryDataset.Parameters.AddWithValue("@weight", weight)
        queryDataset.Parameters.AddWithValue("@height", height)
        queryDataset.Parameters.AddWithValue("@length", length)
        queryDataset.Parameters.AddWithValue("@width", width)
        queryDataset.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
        _InsertUpdateData(queryDataset)
    End Sub
    ' ADD A COMMENT TO THE ORDER (SaleOrderDetailForm._loadComments LISTS THEM BY comment_type)
    Public Sub _addSaleOrderComments(sale_order_id, comments, comment_type_id)
        Dim queryDataset As New MySqlConnector.MySqlCommand
        queryDataset.CommandText = "INSERT INTO sale_order_comments (sale_order_id, comment_type_id, comments, user_id, date_created) VALUES (@sale_order_id, @comment_type_id, @comments, @user_id, NOW());"
        queryDataset.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        queryDataset.Parameters.AddWithValue("@comment_type_id", comment_type_id)
        queryDataset.Parameters.AddWithValue("@comments", comments)
        queryDataset.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
        _InsertUpdateData(queryDataset)
    End Sub

#Region "Guias"
    ' OPEN THE STORED LABEL OF A TRACKING NUMBER (FORWARD AND RETURN GRIDS)
    Public Sub _getBase64TrackingLabel(sale_order_id, tracking_number, carrier_name)
        _openTrackingLabel(sale_order_id, tracking_number, carrier_name, 0, -1)
    End Sub
    ' MULTIGUIA: THE LABEL IN THE SAME POSITION AS THE GRID ROW (NEWEST FIRST)
    Public Sub _getBase64TrackingLabelNew(sale_order_id, tracking_number, row, carrier_name)
        _openTrackingLabel(sale_order_id, tracking_number, carrier_name, 1, row)
    End Sub
    Public Sub _getBase64TrackingLabelWarranty(sale_order_id, tracking_number, carrier_name)
        _openTrackingLabel(sale_order_id, tracking_number, carrier_name, 3, -1)
    End Sub
    Public Sub _getBase64TrackingLabelNewWarranty(sale_order_id, tracking_number, row, carrier_name)
        _openTrackingLabel(sale_order_id, tracking_number, carrier_name, 3, row)
    End Sub
    ''' <summary>
    ''' Reads the label from sale_order_tracking_number, writes it to
    ''' C:\MerchantExport\guias\&lt;order&gt;_&lt;tracking&gt;.pdf and opens it. label_type 0 takes any
    ''' type (forward and return labels are looked up by tracking number); 1 forward (rows stored
    ''' without a type count as forward), 3 warranty. With row &gt;= 0 the label is picked by
    ''' position among the order's labels of that type, newest first, as the label grids list
    ''' them.
    ''' </summary>
    Private Sub _openTrackingLabel(sale_order_id, tracking_number, carrier_name, label_type, row)
        Dim queryDataset As New MySqlConnector.MySqlCommand
        Dim type_filter As String = ""
        If label_type = 1 Then
            type_filter = " AND IFNULL(label_type, 1) = 1"
        ElseIf label_type = 3 Then
            type_filter = " AND label_type = 3"
        End If

        If row >= 0 Then
            queryDataset.CommandText = "SELECT tracking_number, tracking_base64 FROM sale_order_tracking_number WHERE sale_order_id = @sale_order_id" & type_filter & " ORDER BY `key` DESC LIMIT @row, 1"
            queryDataset.Parameters.AddWithValue("@row", CInt(row))
        Else
            queryDataset.CommandText = "SELECT tracking_number, tracking_base64 FROM sale_order_tracking_number WHERE sale_order_id = @sale_order_id AND tracking_number = @tracking_number" & type_filter & " ORDER BY `key` DESC LIMIT 1"
            queryDataset.Parameters.AddWithValue("@tracking_number", tracking_number)
        End If
        queryDataset.Parameters.AddWithValue("@sale_order_id", sale_order_id)

        Dim dt As DataTable = _GetDataTable(queryDataset)
        If dt Is Nothing OrElse IsDBNull(dt.Rows(0)("tracking_base64")) Then
            MsgBox("No se encontro la guia " & tracking_number & " (" & carrier_name & ") de este pedido", MsgBoxStyle.Information, "Aviso")
            Exit Sub
        End If

        Dim folder_path As String = "C:\MerchantExport\guias"
        If Not System.IO.Directory.Exists(folder_path) Then
            System.IO.Directory.CreateDirectory(folder_path)
        End If
        Dim label_pdf As String = folder_path & "\" & sale_order_id & "_" & dt.Rows(0)("tracking_number").ToString & ".pdf"
        System.IO.File.WriteAllBytes(label_pdf, Convert.FromBase64String(dt.Rows(0)("tracking_base64").ToString))
        Process.Start(label_pdf)
    End Sub
#End Region
End Module
