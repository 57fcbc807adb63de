' Stores and updates product return records in MySQL. _addReturn writes the `return` row and its
' linked header, detail and tracking rows through one clsConexionTransaccion, reading the sale
' order's forward tracking number and a carrier name along the way. _updReturn rewrites an
' existing `return` row and then calls _updReturnStatus and _addReturnTrack, each through its own
' _InsertUpdateData call, so every _updReturn call leaves a new return_track row.
' _CountTrackingNumber lets callers check whether a tracking number is already on a return. The
' user id is taken from MDIParent1.UserID_lbl.Text, so that label must be filled before any write.
Imports MySqlConnector

Module ModelReturns

    ''' <summary>
    ''' Writes the return row, its first track entry and the header, detail and tracking rows in
    ''' one transaction. Returns the id of the `return` row, not the header id.
    ''' </summary>
    Public Function _addReturn(ByVal product_id As Integer, ByVal seller_sku As String, ByVal reference_order_number As String, ByVal channel_id As Integer,
                               ByVal tracking_number As String, ByVal carrier_id As Integer, ByVal current_status As String,
                               ByVal reason_id As Integer, ByVal merchandise_state_id As Integer, ByVal quantity As Integer, ByVal comments As String, ByVal sale_order_id As String) As Object

        Dim oSQLCmd As New MySqlCommand

        ' Numeric arguments are joined into the text and strings are passed as parameters. The
        ' trailing SELECT LAST_INSERT_ID() makes the same command return the new `return` id.
        oSQLCmd.CommandText = "INSERT INTO `return` (`product_id`, `seller_sku`, `reference_order_number`, `channel_id`, `tracking_number`, `carrier_id`, `current_status`, `reason_id`, `merchandise_state_id`, `date_created`, `user_id`, `quantity`, `comments`) VALUES (" & product_id & ", @seller_sku, @reference_order_number, " & channel_id & ", @tracking_number, " & carrier_id & ", @current_status, " & reason_id & ", " & merchandise_state_id & ", NOW(), @user_id, " & quantity & ", @comments);SELECT LAST_INSERT_ID()"
        ' A Nothing string is stored as an empty string. current_status below gets no such
        ' default.
        oSQLCmd.Parameters.AddWithValue("@seller_sku", If(seller_sku, ""))
        oSQLCmd.Parameters.AddWithValue("@reference_order_number", If(reference_order_number, ""))
        oSQLCmd.Parameters.AddWithValue("@tracking_number", If(tracking_number, ""))
        oSQLCmd.Parameters.AddWithValue("@current_status", current_status)
        oSQLCmd.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
        oSQLCmd.Parameters.AddWithValue("@comments", If(comments, ""))

        Dim id_return As Integer
        Dim cn As New MerchantBLLWPF.Modelos.clsConexionTransaccion

        Try
            cn.Inicia()
            ' The first column of the first row is the id from LAST_INSERT_ID(). It is converted
            ' with CInt, and the track row below is keyed by this value.
            id_return = CInt(cn.TraeDataTable(oSQLCmd.CommandText, oSQLCmd.Parameters.ToArray, CommandType.Text).Rows(0)(0))

            ' This track row is written inside the transaction, so cancelling the transaction
            ' removes it with the return row.
            cn.EjecutaConsulta("INSERT INTO `return_track` (`return_id`, `status_id`, `date_created`, `user_id`, `query_text`) VALUES (@return_id, @status_id, NOW(), @user_id, @query_text);",
                New MySqlParameter() {
                    New MySqlParameter("@return_id", id_return),
                    New MySqlParameter("@status_id", current_status),
                    New MySqlParameter("@user_id", MDIParent1.UserID_lbl.Text),
                    New MySqlParameter("@query_text", "")
                },
                CommandType.Text
            )
            ' The header takes current_status as its status_id and reason_id as return_reason_id.
            ' Its id must be read right after this insert.
            cn.EjecutaConsulta("INSERT INTO return_header (sale_order_id, date_created, date_return, status_id, user_id, return_reason_id) VALUES (@sale_order_id, Now(), NOW(), @current_status, @user_id, " & reason_id & ")",
                New MySqlParameter() {
                    New MySqlParameter("@sale_order_id", sale_order_id),
                    New MySqlParameter("@current_status", current_status),
                    New MySqlParameter("@user_id", MDIParent1.UserID_lbl.Text)
                },
                CommandType.Text
            )

            Dim header_id = cn.TraeDataTable("SELECT LAST_INSERT_ID()",
                New MySqlParameter() {},
                CommandType.Text
                ).Rows(0)(0)
            ' The newest shipping label for the sale order comes first, because the rows are
            ' ordered by date_created descending. Only row 0's tracking_number is used later.
            Dim shipping_info = cn.TraeDataTable("SELECT E.tracking_number, E.carrier_name, U.user_name, E.user_id FROM shipping_label_info E JOIN user U on E.user_id = U.user_id WHERE E.sale_order_id = @sale_order_id ORDER BY date_created DESC",
                New MySqlParameter() {New MySqlParameter("@sale_order_id", sale_order_id)},
                CommandType.Text
                )
            ' If there is no shipping label, the sale order header is used instead. Its columns
            ' are aliased to the same names, so row 0 is read the same way either way.
            If shipping_info.Rows.Count = 0 Then
                shipping_info = cn.TraeDataTable("SELECT H.tracking_number, H.shipment_provider AS carrier_name, H.user_id, U.user_name FROM sale_order_header H JOIN user U on H.user_id = U.user_id WHERE H.sale_order_id =@sale_order_id ORDER BY H.date_add DESC",
                New MySqlParameter() {New MySqlParameter("@sale_order_id", sale_order_id)},
                CommandType.Text
                )
            End If
            ' The carrier chosen for the return supplies the carrier_name that is stored as
            ' carrierName_return.
            Dim carrier_forward = cn.TraeDataTable("SELECT * FROM carrier WHERE carrier_id=" & carrier_id,
                New MySqlParameter() {},
                CommandType.Text
                )
            ' Here id_return holds the header id, not the `return` id. If either lookup above
            ' returned no rows, Rows(0) throws and control goes to the Catch.
            cn.EjecutaConsulta("INSERT INTO return_detail (id_return, product_id, quantity, trackingNumber_forward, carrierName_return, trackingNumber_return, comments, date_created, date_processing, location_id, carrier_id, cancelled_comments) VALUES (" &
                                header_id & ", " & product_id & ", " & quantity & ", @tracking_forward, @carrier_name, @tracking_number, @comments, NOW(), NULL, NULL, NULL, NULL)",
                New MySqlParameter() {
                    New MySqlParameter("@tracking_forward", shipping_info.Rows(0)("tracking_number").ToString()),
                    New MySqlParameter("@carrier_name", carrier_forward.Rows(0)("carrier_name").ToString()),
                    New MySqlParameter("@tracking_number", If(tracking_number, "")),
                    New MySqlParameter("@comments", If(comments, ""))
                },
                CommandType.Text
            )

            ' The return_tracking row is keyed by the header id and always gets status 2, whatever
            ' current_status was passed in.
            cn.EjecutaConsulta("INSERT INTO return_tracking (id_return, status_id, date_created, user_id) VALUES (" & header_id & ", 2, NOW(), @user_id)",
                New MySqlParameter() {New MySqlParameter("@user_id", MDIParent1.UserID_lbl.Text)},
                CommandType.Text
            )
            ' Termina is reached only after every insert has succeeded.
            cn.Termina()
        Catch ex As Exception
            ' On any exception, Cancela runs and Throw rethrows the original exception. For
            ' example, a sale order with no label and no header row ends here with nothing kept.
            cn.Cancela()
            Throw
        End Try


        ' The caller gets the `return` id. The header id stays local.
        Return id_return

    End Function

    ''' <summary>
    ''' Updates a return by id_return. The parameters are untyped, so their values go to
    ''' AddWithValue exactly as passed, apart from the defaults set below.
    ''' </summary>
    Public Sub _updReturn(ByVal id_return, ByVal product_id, ByVal seller_sku, ByVal reference_order_number, ByVal channel_id,
                               ByVal tracking_number, ByVal carrier_id, ByVal current_status,
                               ByVal reason_id, ByVal merchandise_state_id, ByVal quantity, ByVal comments, ByVal selected_location_id)

        Dim oSQLCmd As New MySqlCommand

        oSQLCmd.CommandText = "UPDATE merchantu.return SET " &
            "`reference_order_number` = @reference_order_number, " &
             "`channel_id` = @channel_id, " &
             "`tracking_number` = @tracking_number, " &
             "`carrier_id` = @carrier_id, " &
             "`current_status` = @current_status, " &
             "`reason_id` = @reason_id, " &
             "`merchandise_state_id` = @merchandise_state_id, " &
             "`product_id` = @product_id, " &
             "`seller_sku` = @seller_sku, " &
             "`quantity` = @quantity, " &
             "`comments` = @comments " &
             " WHERE id_return = @id_return"
        oSQLCmd.Parameters.AddWithValue("@reference_order_number", If(reference_order_number, ""))
        oSQLCmd.Parameters.AddWithValue("@channel_id", channel_id)
        oSQLCmd.Parameters.AddWithValue("@tracking_number", If(tracking_number, ""))
        oSQLCmd.Parameters.AddWithValue("@carrier_id", carrier_id)
        oSQLCmd.Parameters.AddWithValue("@current_status", current_status)
        oSQLCmd.Parameters.AddWithValue("@reason_id", reason_id)
        oSQLCmd.Parameters.AddWithValue("@merchandise_state_id", merchandise_state_id)
        ' A Nothing product_id or quantity is sent as an empty string.
        oSQLCmd.Parameters.AddWithValue("@product_id", If(product_id, ""))
        oSQLCmd.Parameters.AddWithValue("@seller_sku", If(seller_sku, ""))
        oSQLCmd.Parameters.AddWithValue("@quantity", If(quantity, ""))
        ' A space is always put in front of the comments. For example, "damaged" is stored as "
        ' damaged", and Nothing is stored as " ".
        oSQLCmd.Parameters.AddWithValue("@comments", " " & comments)
        oSQLCmd.Parameters.AddWithValue("@id_return", id_return)

        ' The main field update runs first. The status update and the track insert follow as
        ' separate calls.
        _InsertUpdateData(oSQLCmd)

        ' This rewrites current_status. With status 2 it also sets date_received if it is not yet
        ' set.
        Call _updReturnStatus(current_status, id_return)

        ' The track row records the same status with an empty query_text.
        Call _addReturnTrack(id_return, current_status, MDIParent1.UserID_lbl.Text, "")
    End Sub

    ''' <summary>
    ''' Sets current_status on one return. For status 2 it also stamps date_received.
    ''' </summary>
    Public Sub _updReturnStatus(ByVal current_status, ByVal id_return)
        Dim oSQLCmd As New MySqlCommand
        ' date_received is set only for status 2. It is set to NOW() only while it is still
        ' empty.
        If current_status = 2 Then
            ' IFNULL keeps an existing date. A return set to 2 twice keeps the time of the first
            ' receipt.
            oSQLCmd.CommandText = "UPDATE merchantu.return SET" &
                                  "`date_received` = IFNULL(`date_received`, NOW()), " &
                                  "`current_status` = @current_status" &
                                  " WHERE id_return = @id_return"
        Else
            oSQLCmd.CommandText = "UPDATE merchantu.return SET" &
            "`current_status` = @current_status" &
             " WHERE id_return = @id_return"

        End If
        ' Both branches use the same two parameters, so they are added after the If.
        oSQLCmd.Parameters.AddWithValue("@current_status", current_status)
        oSQLCmd.Parameters.AddWithValue("@id_return", id_return)

        _InsertUpdateData(oSQLCmd)
    End Sub

    Public Sub _addReturnTrack(ByVal id_return, ByVal status_id, ByVal user_id, ByVal query_text)
        Dim oSQLCmd As New MySqlCommand
        ' Adds one audit row keyed by the `return` id. This is the same row shape that _addReturn
        ' writes inside its transaction.
        oSQLCmd.CommandText = "INSERT INTO `return_track` " &
            "(`return_id`, `status_id`, `date_created`, `user_id`, `query_text`) " &
            "VALUES (@return_id, @status_id, NOW(), @user_id, @query_text);"
        oSQLCmd.Parameters.AddWithValue("@return_id", id_return)
        oSQLCmd.Parameters.AddWithValue("@status_id", status_id)
        oSQLCmd.Parameters.AddWithValue("@user_id", user_id)
        ' A Nothing query_text is stored as an empty string.
        oSQLCmd.Parameters.AddWithValue("@query_text", If(query_text, ""))

        _InsertUpdateData(oSQLCmd)
    End Sub

    ''' <summary>
    ''' Returns True when at least one `return` row has this tracking number. A Nothing argument is
    ''' matched against the empty string.
    ''' </summary>
    Public Function _CountTrackingNumber(ByVal trackingnumber) As Boolean


        Dim oSQLCmd As New MySqlCommand
        oSQLCmd.CommandText = "SELECT * FROM `return` WHERE `tracking_number` = @tracking_number"
        oSQLCmd.Parameters.AddWithValue("@tracking_number", If(trackingnumber, ""))

        ' Only the first table's row count is used. The selected columns are never read.
        Dim ds As DataSet = _GetDataSet(oSQLCmd, "ds")

        Dim count As Integer
        count = ds.Tables(0).Rows.Count

        If count > 0 Then
            Return True
        Else
            Return False
        End If


    End Function

End Module
