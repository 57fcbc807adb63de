Partial Module ModelWarehouse

#Region "Transferencias"

    ''' <summary>
    ''' True when the location holds at least quantity units of the product (product_location).
    ''' </summary>
    Public Function _inStock(product_id, location_id, quantity) As Boolean
        Dim queryDataset As New MySqlConnector.MySqlCommand
        ' IFNULL turns "no matching rows" into 0. An unknown product or location therefore counts
        ' as in stock only when the requested quantity is 0 or less. SUM adds every row for the
        ' same product and location pair, so rows of 3 and 4 against a request of 5 give 7 >= 5,
        ' which is True.
        queryDataset.CommandText = "SELECT IFNULL(SUM(quantity), 0) FROM product_location WHERE product_id = @product_id AND location_id = @location_id"
        queryDataset.Parameters.AddWithValue("@product_id", product_id)
        queryDataset.Parameters.AddWithValue("@location_id", location_id)
        ' Both sides go through CDec, so a quantity that cannot be converted to a decimal throws
        ' here instead of returning False.
        Return CDec(_execScalar(queryDataset)) >= CDec(quantity)
    End Function
    ''' <summary>
    ''' New transfer in status 1 (editable); returns its id. mu_v_transferheaderinfo reads it.
    ''' </summary>
    Public Function _addTransferHeader(reference, comments, source_location_id, destination_location_id) As Integer
        Dim queryDataset As New MySqlConnector.MySqlCommand
        ' Both statements run in one command, so LAST_INSERT_ID returns the id made by this INSERT
        ' on the same connection. The status is fixed at 1 and the creation date comes from the
        ' database server's clock.
        queryDataset.CommandText = "INSERT INTO `transfer_header` (`reference`, `comments`, `source_location_id`, `destination_location_id`, `current_status`, `user_id`, `date_created`) VALUES (@reference, @comments, @source_location_id, @destination_location_id, 1, @user_id, NOW());SELECT LAST_INSERT_ID()"
        queryDataset.Parameters.AddWithValue("@reference", reference)
        queryDataset.Parameters.AddWithValue("@comments", comments)
        queryDataset.Parameters.AddWithValue("@source_location_id", source_location_id)
        queryDataset.Parameters.AddWithValue("@destination_location_id", destination_location_id)
        ' The user id is read from a label's text on the main form, so that form must be loaded
        ' and showing the user before this is called.
        queryDataset.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
        Return CInt(_execScalar(queryDataset))
    End Function
    ''' <summary>
    ''' Only the reference, comments and locations change; current_status, user_id and date_created
    ''' stay as inserted. An unknown transfer_id matches no rows.
    ''' </summary>
    Public Sub _updTransferHeader(transfer_id, reference, comments, source_location_id, destination_location_id)
        Dim queryDataset As New MySqlConnector.MySqlCommand
        queryDataset.CommandText = "UPDATE `transfer_header` SET `reference` = @reference, `comments` = @comments, `source_location_id` = @source_location_id, `destination_location_id` = @destination_location_id WHERE transfer_id = @transfer_id"
        queryDataset.Parameters.AddWithValue("@reference", reference)
        queryDataset.Parameters.AddWithValue("@comments", comments)
        queryDataset.Parameters.AddWithValue("@source_location_id", source_location_id)
        queryDataset.Parameters.AddWithValue("@destination_location_id", destination_location_id)
        queryDataset.Parameters.AddWithValue("@transfer_id", transfer_id)
        _InsertUpdateData(queryDataset)
    End Sub
    ' REMOVE EVERY LINE OF THE TRANSFER BEFORE THE GRID IS SAVED AGAIN
    Public Sub _cleanTransferDetailRows(transfer_id)
        Dim queryDataset As New MySqlConnector.MySqlCommand
        ' _addTransferDetailRow only appends rows. Deleting every line of the transfer first keeps
        ' a re-save from duplicating lines.
        queryDataset.CommandText = "DELETE FROM `transfer_detail` WHERE transfer_id = @transfer_id"
        queryDataset.Parameters.AddWithValue("@transfer_id", transfer_id)
        _InsertUpdateData(queryDataset)
    End Sub
    ' ONE LINE OF THE TRANSFER (mu_v_transferdetailinfo LISTS THEM, line_id IS ITS KEY)
    Public Sub _addTransferDetailRow(transfer_id, product_id, quantity, source_location_id, destination_location_id)
        Dim queryDataset As New MySqlConnector.MySqlCommand
        ' Each line stores its own copy of the source and destination locations, so
        ' _updTransferHeader does not change lines that were already written.
        queryDataset.CommandText = "INSERT INTO `transfer_detail` (`transfer_id`, `product_id`, `quantity`, `source_location_id`, `destination_location_id`) VALUES (@transfer_id, @product_id, @quantity, @source_location_id, @destination_location_id);"
        queryDataset.Parameters.AddWithValue("@transfer_id", transfer_id)
        queryDataset.Parameters.AddWithValue("@product_id", product_id)
        ' No stock check happens here; _inStock is a separate query.
        queryDataset.Parameters.AddWithValue("@quantity", quantity)
        queryDataset.Parameters.AddWithValue("@source_location_id", source_location_id)
        queryDataset.Parameters.AddWithValue("@destination_location_id", destination_location_id)
        _InsertUpdateData(queryDataset)
    End Sub

#End Region

End Module
