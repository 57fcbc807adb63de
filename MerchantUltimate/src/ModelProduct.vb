' Data-access routines that read and write product records, the component lines of kits in
' product_kit, and a change log for products in product_change_log, with lookups going through the
' mu_v_productinfo view. Each routine builds a parameterized MySqlCommand and passes it to
' _GetDataSet, _InsertUpdateData or _execScalar to run, so connections are not opened or closed
' here. The routines share no state of their own. The only outside value read is
' MDIParent1.UserID_lbl.Text, which supplies the current user for inserts. Error handling differs
' from routine to routine: some catch exceptions and return a flag or message, while the rest let
' exceptions reach the caller.
Imports MerchantUltimate.ModelMain
Imports MySqlConnector
Module ModelProduct
    ''' <summary>
    ''' Looks up a product id by seller SKU. The parameter is untyped, so it is passed as Object and
    ''' AddWithValue takes the MySQL type from its runtime value.
    ''' </summary>
    Public Function _ProductSearchBySellerSku(seller_sku) As Integer
        Dim myCommand As New MySqlCommand
        myCommand.CommandText = "SELECT * FROM mu_v_productinfo WHERE	seller_sku = @seller_sku"
        myCommand.Parameters.AddWithValue("@seller_sku", seller_sku)

        ' The whole view row is fetched into a DataSet, although only product_id is read from it
        ' afterwards.
        Dim myDS As DataSet = _GetDataSet(myCommand, "ds_productInfo")
        Dim totRows = myDS.Tables(0).Rows.Count()

        ' If several rows share the SKU, only the first row's product_id is used. With no ORDER
        ' BY, which row comes first is up to MySQL; for example, with rows holding 15 and 22,
        ' either could be returned.
        If (totRows > 0) Then
            Return CInt(myDS.Tables(0).Rows(0)("product_id"))
        End If

        ' When no row matches, the Boolean False is converted to the Integer return type and
        ' becomes 0. Callers can therefore test for 0 to mean "not found".
        Return False
    End Function

    ''' <summary>
    ''' Updates only the tax-inclusive cost and the name, and leaves the other cost columns,
    ''' including cost_tax_exc, unchanged. The result is a status string: "UPDATED" on success, or
    ''' "ERROR: " followed by the exception text.
    ''' </summary>
    Public Function _PrductSimpleUpdate(product_id As Integer, cost_tax_inc As Decimal, product_name As String) As String
        Dim myCommand As New MySqlCommand

        Try

            myCommand.CommandText = "UPDATE product SET cost_tax_inc = @cost_tax_inc, product_name = @product_name WHERE product_id = @product_id"
            myCommand.Parameters.AddWithValue("@cost_tax_inc", cost_tax_inc)
            myCommand.Parameters.AddWithValue("@product_name", product_name)
            myCommand.Parameters.AddWithValue("@product_id", product_id)

            ' Any exception raised while running the update is caught below and turned into the
            ' error string, so this method does not throw for database failures. "UPDATED" is
            ' returned whenever no exception occurs, even if no row has that product_id.
            _InsertUpdateData(myCommand)
            Return "UPDATED"
        Catch ex As Exception
            Return "ERROR: " & ex.Message
        End Try

    End Function

    ''' <summary>
    ''' Overwrites nearly every editable column of one product row and returns True, or False on any
    ''' exception. All parameters are untyped, so each value's MySQL type comes from what the caller
    ''' passes.
    ''' </summary>
    Public Function _ProductFullUpdate(product_name, product_type_id, model, partnumber, seller_sku, marca, codebar, upc, active, category_id, supplier_id, cost_tax_inc, cost_tax_exc, default_price, v_weight, weight, height, lenght, width, user_id, product_id, full_cost_tax_inc, full_cost_tax_exc, discount, is_kit, package_quantity, avoid_packing_count, box_weight, box_height, box_length, box_width, box_quantity) As Boolean
        Dim myCommand As New MySqlCommand
        ' The marca argument is written to brand_id, and user_id records whoever is given by the
        ' caller rather than the logged-in user label. The date column is not touched here, so
        ' date_add keeps its insert time.
        myCommand.CommandText = "UPDATE `product` SET `supplier_id` = @supplier_id, `category_id` = @category_id, `product_type_id` = @product_type_id, `product_name` = @product_name, `seller_sku`= @seller_sku, `partnumber` = @partnumber, `cost_tax_inc` = @cost_tax_inc, `cost_tax_exc` = @cost_tax_exc, `default_price` = @default_price, `active` = @active, `codebar` = @codebar, `user_id` = @user_id,`weight` = @weight,`v_weight` = @v_weight, `height` = @height, `width` = @width, `length` = @length, `upc` = @upc, `discount` = @discount, `full_cost_tax_inc` = @full_cost_tax_inc, `full_cost_tax_exc` = @full_cost_tax_exc, is_kit = @is_kit, package_quantity = @package_quantity, avoid_packing_count = @avoid_packing_count,  box_weight = @box_weight, box_height = @box_height, box_length = @box_length, box_width = @box_width, box_quantity=@box_quantity, brand_id=@marca WHERE product_id = @product_id"
        myCommand.Parameters.AddWithValue("@supplier_id", supplier_id)
        myCommand.Parameters.AddWithValue("@category_id", category_id)
        myCommand.Parameters.AddWithValue("@product_type_id", product_type_id)
        myCommand.Parameters.AddWithValue("@product_name", product_name)
        myCommand.Parameters.AddWithValue("@seller_sku", seller_sku)
        myCommand.Parameters.AddWithValue("@partnumber", partnumber)
        myCommand.Parameters.AddWithValue("@cost_tax_inc", cost_tax_inc)
        myCommand.Parameters.AddWithValue("@cost_tax_exc", cost_tax_exc)
        myCommand.Parameters.AddWithValue("@discount", discount)
        myCommand.Parameters.AddWithValue("@full_cost_tax_inc", full_cost_tax_inc)
        myCommand.Parameters.AddWithValue("@full_cost_tax_exc", full_cost_tax_exc)
        myCommand.Parameters.AddWithValue("@default_price", default_price)
        myCommand.Parameters.AddWithValue("@active", active)

        myCommand.Parameters.AddWithValue("@codebar", codebar)

        myCommand.Parameters.AddWithValue("@user_id", user_id)
        myCommand.Parameters.AddWithValue("@weight", weight)
        myCommand.Parameters.AddWithValue("@v_weight", v_weight)
        myCommand.Parameters.AddWithValue("@height", height)
        myCommand.Parameters.AddWithValue("@width", width)
        ' The parameter is spelled lenght, but it is bound to @length, which fills the length
        ' column.
        myCommand.Parameters.AddWithValue("@length", lenght)
        myCommand.Parameters.AddWithValue("@upc", upc)
        myCommand.Parameters.AddWithValue("@is_kit", is_kit)
        ' Parameters are matched to the SQL by name, so the order of these Add calls does not have
        ' to follow the order of the SET list.
        myCommand.Parameters.AddWithValue("@product_id", product_id)
        myCommand.Parameters.AddWithValue("@package_quantity", package_quantity)
        myCommand.Parameters.AddWithValue("@avoid_packing_count", avoid_packing_count)
        myCommand.Parameters.AddWithValue("@box_weight", box_weight)
        myCommand.Parameters.AddWithValue("@box_height", box_height)
        myCommand.Parameters.AddWithValue("@box_length", box_length)
        myCommand.Parameters.AddWithValue("@box_width", box_width)
        myCommand.Parameters.AddWithValue("@box_quantity", box_quantity)
        myCommand.Parameters.AddWithValue("@marca", marca)

        Try
            ' The exception is discarded, so a failure such as a constraint violation or a lost
            ' connection shows up only as False, with no message.
            _InsertUpdateData(myCommand)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Inserts a new product and returns its generated id. The command holds two statements: the
    ''' INSERT, then SELECT LAST_INSERT_ID(). Because both run in one command on the same
    ''' connection, the id returned belongs to this insert.
    ''' </summary>
    Public Function _addProduct(product_name, product_type_id, model, partnumber, seller_sku, marca, codebar, upc, active, category_id, supplier_id, cost_tax_inc, cost_tax_exc, default_price, v_weight, weight, height, lenght, width, user_id, full_cost_tax_inc, full_cost_tax_exc, discount, is_kit, package_quantity, avoid_packing_count, box_weight, box_height, box_length, box_width, box_quantity) As Integer
        Dim myCommand As New MySqlCommand
        ' Some columns take their values from other inputs. reference is filled from seller_sku,
        ' special_price starts equal to default_price, and date_add is stamped by the server with
        ' NOW().
        myCommand.CommandText = "INSERT INTO `product`(
                            `supplier_id`, 
                            `category_id`, 
                            `product_type_id`, 
                            `product_name`, 
                            `seller_sku`, 
                            `reference`, 
                            `partnumber`, 
                            `cost_tax_inc`, 
                            `cost_tax_exc`, 
                            `discount`, 
                            `full_cost_tax_inc`, 
                            `full_cost_tax_exc`, 
                            `default_price`, 
                            `special_price`, 
                            `active`, 
                            `date_add`, 
                            `codebar`, 
                            `user_id`, 
                            `weight`, 
                            `v_weight`, 
                            `height`, 
                            `width`, 
                            `length`, 
                            `upc`,
                            `is_kit`,
                            `package_quantity`,
                            `avoid_packing_count`,
                            `box_weight`, 
                            `box_height`, 
                            `box_width`, 
                            `box_length`, 
                            `box_quantity`,
                            `brand_id`  
                            ) 
                            VALUES (
                            @supplier_id,
                            @category_id,
                            @product_type_id,
                            @product_name,
                            @seller_sku,
                            @seller_sku,
                            @partnumber,
                            @cost_tax_inc,
                            @cost_tax_exc,
                            @discount,
                            @full_cost_tax_inc,
                            @full_cost_tax_exc,
                            @default_price,
                            @default_price,
                            @active,
                            NOW(),
                            @codebar,
                            @current_user_id,
                            @weight,
                            @v_weight,
                            @height,
                            @width,
                            @length,
                            @upc,
                            @is_kit,
                            @package_quantity,
                            @avoid_packing_count,
                            @box_weight,
                            @box_height,
                            @box_width,
                            @box_length,
                            @box_quantity,
                            @marca
                            ); SELECT LAST_INSERT_ID()"
        myCommand.Parameters.AddWithValue("@supplier_id", supplier_id)
        myCommand.Parameters.AddWithValue("@category_id", category_id)
        myCommand.Parameters.AddWithValue("@product_type_id", product_type_id)
        myCommand.Parameters.AddWithValue("@product_name", product_name)
        myCommand.Parameters.AddWithValue("@seller_sku", seller_sku)
        myCommand.Parameters.AddWithValue("@cost_tax_inc", cost_tax_inc)
        myCommand.Parameters.AddWithValue("@cost_tax_exc", cost_tax_exc)
        myCommand.Parameters.AddWithValue("@discount", discount)
        myCommand.Parameters.AddWithValue("@full_cost_tax_inc", full_cost_tax_inc)
        myCommand.Parameters.AddWithValue("@full_cost_tax_exc", full_cost_tax_exc)
        myCommand.Parameters.AddWithValue("@default_price", default_price)
        myCommand.Parameters.AddWithValue("@active", active)
        myCommand.Parameters.AddWithValue("@codebar", codebar)
        ' The inserted row's user column comes from the logged-in user label on MDIParent1, not
        ' from the user_id argument. That label's text is sent as a string.
        myCommand.Parameters.AddWithValue("@current_user_id", MDIParent1.UserID_lbl.Text)
        myCommand.Parameters.AddWithValue("@weight", weight)
        myCommand.Parameters.AddWithValue("@v_weight", v_weight)
        myCommand.Parameters.AddWithValue("@height", height)
        myCommand.Parameters.AddWithValue("@width", width)
        myCommand.Parameters.AddWithValue("@length", lenght)
        myCommand.Parameters.AddWithValue("@upc", upc)
        myCommand.Parameters.AddWithValue("@is_kit", is_kit)
        myCommand.Parameters.AddWithValue("@partnumber", partnumber)
        myCommand.Parameters.AddWithValue("@package_quantity", package_quantity)
        myCommand.Parameters.AddWithValue("@avoid_packing_count", avoid_packing_count)
        myCommand.Parameters.AddWithValue("@box_weight", box_weight)
        myCommand.Parameters.AddWithValue("@box_height", box_height)
        myCommand.Parameters.AddWithValue("@box_width", box_width)
        myCommand.Parameters.AddWithValue("@box_length", box_length)
        myCommand.Parameters.AddWithValue("@box_quantity", box_quantity)
        myCommand.Parameters.AddWithValue("@marca", marca)

        ' The id from LAST_INSERT_ID() is converted to the Integer return type. No exception is
        ' caught here, so an insert failure reaches the caller.
        Return _execScalar(myCommand)

    End Function

    ''' <summary>
    ''' update product costs
    ''' </summary>

    Public Sub _updProductCost(product_id, cost_tax_inc, cost_tax_exc, full_cost_tax_inc, full_cost_tax_exc, discount)
        ' Only the five cost and discount columns are written. Exceptions from _InsertUpdateData
        ' are not caught, so the caller must handle failures.
        Dim myCommand As New MySqlCommand

        myCommand.CommandText = "UPDATE product SET cost_tax_inc = @cost_tax_inc, cost_tax_exc = @cost_tax_exc, full_cost_tax_inc = @full_cost_tax_inc, full_cost_tax_exc = @full_cost_tax_exc, discount = @discount WHERE product_id = @product_id"
        myCommand.Parameters.AddWithValue("@cost_tax_inc", cost_tax_inc)
        myCommand.Parameters.AddWithValue("@cost_tax_exc", cost_tax_exc)
        myCommand.Parameters.AddWithValue("@full_cost_tax_inc", full_cost_tax_inc)
        myCommand.Parameters.AddWithValue("@full_cost_tax_exc", full_cost_tax_exc)
        myCommand.Parameters.AddWithValue("@discount", discount)
        myCommand.Parameters.AddWithValue("@product_id", product_id)

        _InsertUpdateData(myCommand)


    End Sub
    ''' <summary>
    ''' Sets the physical dimensions of one product. v_weight and the box_* columns are left as they
    ''' are; _ProductFullUpdate is the routine that changes those.
    ''' </summary>
    Sub _updProductDimension(weight, height, lenght, width, product_id)
        Dim myCommand As New MySqlCommand
        myCommand.CommandText = "UPDATE `product` SET `weight` = @weight, " _
            & "`height` = @height, " _
            & "`width` = @width, " _
            & "`length` = @length " _
            & " WHERE product_id = @product_id"
        myCommand.Parameters.AddWithValue("@weight", weight)
        myCommand.Parameters.AddWithValue("@height", height)
        myCommand.Parameters.AddWithValue("@width", width)
        ' The argument named lenght fills the length column through @length.
        myCommand.Parameters.AddWithValue("@length", lenght)
        myCommand.Parameters.AddWithValue("@product_id", product_id)
        _InsertUpdateData(myCommand)
    End Sub
    ''' <summary>
    ''' Adds one component line to a kit: the product kit_product_id, in the given quantity, inside
    ''' product product_id. There is no duplicate check in this insert, so _existKit can be called
    ''' first to avoid adding the same pair twice.
    ''' </summary>
    Sub _addKitProduct(ByVal product_id, ByVal kit_product_id, ByVal quantity)
        Dim myCommand As New MySqlCommand
        myCommand.CommandText = "INSERT INTO `product_kit` (`product_id`, `kit_product_id`, `quantity`, `date_created`, `user_id`) VALUES ( @product_id, @kit_product_id, @quantity, NOW(), @user_id);"
        myCommand.Parameters.AddWithValue("@product_id", product_id)
        myCommand.Parameters.AddWithValue("@kit_product_id", kit_product_id)
        myCommand.Parameters.AddWithValue("@quantity", quantity)
        ' The creating user is taken from the MDIParent1 label, as in _addProduct.
        myCommand.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
        _InsertUpdateData(myCommand)
    End Sub

    ''' <summary>
    ''' Changes a kit line's quantity only when all three of kit_id, product_id and kit_product_id
    ''' match. If any of them differs, no row changes and no error is raised.
    ''' </summary>
    Sub _updKitProduct(ByVal kit_id, product_id, kit_product_id, ByVal quantity)
        Dim myCommand As New MySqlCommand
        myCommand.CommandText = "UPDATE `product_kit` SET quantity = @quantity WHERE kit_id = @kit_id AND product_id = @product_id AND kit_product_id = @kit_product_id"
        myCommand.Parameters.AddWithValue("@quantity", quantity)
        myCommand.Parameters.AddWithValue("@kit_id", kit_id)
        myCommand.Parameters.AddWithValue("@product_id", product_id)
        myCommand.Parameters.AddWithValue("@kit_product_id", kit_product_id)
        _InsertUpdateData(myCommand)
    End Sub
    ''' <summary>
    ''' Removes every product_kit row for this product and component pair. Unlike _updKitProduct, it
    ''' does not narrow the match by kit_id, so duplicate lines for the pair are all deleted.
    ''' </summary>
    Sub _delKitProduct(ByVal product_id, ByVal kit_product_id)
        Dim myCommand As New MySqlCommand
        myCommand.CommandText = "DELETE FROM `product_kit` WHERE product_id = @product_id AND kit_product_id = @kit_product_id"
        myCommand.Parameters.AddWithValue("@product_id", product_id)
        myCommand.Parameters.AddWithValue("@kit_product_id", kit_product_id)
        _InsertUpdateData(myCommand)
    End Sub

    ''' <summary>
    ''' Reports whether the product and component pair already has a kit line. It counts matching
    ''' rows, for example 2 gives True and 0 gives False, so duplicate lines still count as
    ''' existing.
    ''' </summary>
    Function _existKit(ByVal product_id, ByVal kit_product_id) As Boolean
        Dim myCommand As New MySqlCommand
        myCommand.CommandText = "SELECT count(kit_id) FROM `product_kit` WHERE product_id = @product_id AND kit_product_id = @kit_product_id"
        myCommand.Parameters.AddWithValue("@product_id", product_id)
        myCommand.Parameters.AddWithValue("@kit_product_id", kit_product_id)
        ' The COUNT result from _execScalar is converted to Integer before the comparison.
        Dim totRows As Integer = _execScalar(myCommand)

        If totRows > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Checks by row count whether a product with this id is present. A count of 1 gives True and 0
    ''' gives False.
    ''' </summary>
    Public Function _ProductExtist(ByVal product_id) As Boolean

        Dim myCommand As New MySqlCommand
        myCommand.CommandText = "SELECT count(*) FROM product WHERE product_id = @product_id"
        myCommand.Parameters.AddWithValue("@product_id", product_id)
        Dim totRows As Integer = _execScalar(myCommand)

        If totRows > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Appends one audit row for a product, holding the request and response strings exchanged on a
    ''' channel. The server stamps date_created with NOW(). Earlier rows are never changed, so each
    ''' call adds a new entry.
    ''' </summary>
    Sub _ProductChangeLog(ByVal product_id As Integer, ByVal request_str As String, response_str As String, ByVal channel_id As Integer, user_id As Integer)
        Dim myCommand As New MySqlCommand
        myCommand.CommandText = "INSERT INTO `product_change_log` (`product_id`, `request_str`, `response_str` , `channel_id`, `user_id`, `date_created`) VALUES (@product_id, @request_str,  @response_str, @channel_id, @user_id, NOW());"
        myCommand.Parameters.AddWithValue("@product_id", product_id)
        myCommand.Parameters.AddWithValue("@request_str", request_str)
        myCommand.Parameters.AddWithValue("@response_str", response_str)
        myCommand.Parameters.AddWithValue("@channel_id", channel_id)
        myCommand.Parameters.AddWithValue("@user_id", user_id)
        ' Exceptions are not caught here, so a failed log write reaches the caller.
        _InsertUpdateData(myCommand)
    End Sub

End Module
