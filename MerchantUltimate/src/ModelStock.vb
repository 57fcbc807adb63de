''' <summary>
''' Keeps per-location product balances in product_location and product-level totals in product in
''' step with each other, and writes a stock_move trace row for each movement. The adjust and update
''' functions first read the product's row at a location, then choose between an INSERT when no row
''' exists and an UPDATE that adds to, subtracts from or overwrites the stored quantity, depending
''' on the move type. Each path then calls _AddStockMove. That function sums the product's quantity
''' over a fixed set of warehouses and location types as the running balance, inserts the move, and
''' calls a stored procedure with the new move id. Smaller helpers hold and clear sale-order
''' reservations in product_ohold, recompute qty_onhand, reset inv_new and store invoice data on
''' purchase order lines.
''' </summary>
Module ModelStock
    ''' <summary>
    ''' Use when you need fast changes in balances locations
    ''' </summary>
    ''' <param name="product_id"></param>
    ''' <param name="source_location_id"></param>
    ''' <param name="destination_location_id"></param>
    ''' <param name="move_type_id"></param>
    ''' <param name="qty_onhand"></param>
    ''' <param name="source"></param>
    ''' <param name="comments"></param>
    ''' <returns></returns>
    Public Function _ProductStockAdjust(product_id, source_location_id, destination_location_id, move_type_id, qty_onhand, source, comments) As Boolean
        ' Each step uses its own command so that parameters never mix: queryDataset1 reads the
        ' location row, queryDataset2 writes it, queryDataset4 changes product.inventory_qty and
        ' queryDataset3 recomputes product.qty_onhand. Errors from the two Try blocks are shown in
        ' a message box and turn into False. Writes that already ran are not undone.
        Dim queryDataset1 As New MySqlConnector.MySqlCommand
        Dim queryDataset2 As New MySqlConnector.MySqlCommand
        Dim queryDataset3 As New MySqlConnector.MySqlCommand
        Dim queryDataset4 As New MySqlConnector.MySqlCommand

        ' Holds the location's quantity before this change, and stays 0 when no product_location
        ' row exists. It is later used to turn an overwrite into a signed amount for the trace.
        Dim previousQuantity As Integer

        ' GET LAST BALANCE on location
        queryDataset1.CommandText = "SELECT * FROM product_location WHERE product_id = @product_id AND location_id = @location_id"
        ' Only the destination location is read and written. source_location_id reaches nothing
        ' but the stock_move trace.
        queryDataset1.Parameters.AddWithValue("@product_id", product_id)
        queryDataset1.Parameters.AddWithValue("@location_id", destination_location_id)
        Dim ds1 As DataSet = _GetDataSet(queryDataset1, "ds1")
        ' Verificamos si hay datos de existencias
        Dim dsrecCountds3 As Integer
        ' A count of 0 means the product has no row at this location. When several rows match,
        ' only the first one is read further down.
        dsrecCountds3 = ds1.Tables(0).Rows.Count

        ' INSERT OR UPDATE PRODUCT LOCATION
        Try
            ' A missing row is always created with qty_onhand, whatever the move type. The move
            ' type then only decides how product.inventory_qty changes alongside it.
            If dsrecCountds3 <= 0 Then
                previousQuantity = 0

                ' if is a new existence
                queryDataset2.CommandText = "INSERT INTO `product_location` (`location_id`, `product_id`, `quantity`, `date_creation`) VALUES (@location_id, @product_id, @quantity, NOW());"
                queryDataset2.Parameters.AddWithValue("@location_id", destination_location_id)
                queryDataset2.Parameters.AddWithValue("@product_id", product_id)
                queryDataset2.Parameters.AddWithValue("@quantity", qty_onhand)

                ' Types 1 and 2 add qty_onhand to inventory_qty, type 3 subtracts it, and types 4
                ' and 5 add it only when the destination is location 1. Example: type 3 with
                ' qty_onhand 5 and inventory_qty 40 leaves 35. Any other type value leaves
                ' queryDataset4 without text.
                Select Case move_type_id
                    Case 1 ' Aumento Stock
                        queryDataset4.CommandText = "UPDATE product SET inventory_qty = (inventory_qty + @quantity) WHERE product_id = @product_id"
                        queryDataset4.Parameters.AddWithValue("@quantity", qty_onhand)
                        queryDataset4.Parameters.AddWithValue("@product_id", product_id)
                    Case 2 ' Aumentar Stock por Devolucion de Cliente
                        queryDataset4.CommandText = "UPDATE product SET inventory_qty = (inventory_qty + @quantity) WHERE product_id = @product_id"
                        queryDataset4.Parameters.AddWithValue("@quantity", qty_onhand)
                        queryDataset4.Parameters.AddWithValue("@product_id", product_id)
                    Case 3 ' Disminuir Stock
                        queryDataset4.CommandText = "UPDATE product SET inventory_qty = (inventory_qty - @quantity) WHERE product_id = @product_id"
                        queryDataset4.Parameters.AddWithValue("@quantity", qty_onhand)
                        queryDataset4.Parameters.AddWithValue("@product_id", product_id)
                    Case 4 ' Ajustar Stock
                        ' Validamos si entra o sale de stock a balance
                        If destination_location_id = 1 Then
                            queryDataset4.CommandText = "UPDATE product SET inventory_qty = (inventory_qty + @quantity) WHERE product_id = @product_id"
                            queryDataset4.Parameters.AddWithValue("@quantity", qty_onhand)
                            queryDataset4.Parameters.AddWithValue("@product_id", product_id)
                        End If

                    Case 5 ' Entrada de nuevas existencias
                        If destination_location_id = 1 Then
                            queryDataset4.CommandText = "UPDATE product SET inventory_qty = (inventory_qty + @quantity) WHERE product_id = @product_id"
                            queryDataset4.Parameters.AddWithValue("@quantity", qty_onhand)
                            queryDataset4.Parameters.AddWithValue("@product_id", product_id)
                        End If
                End Select
            Else
                'data was returned
                previousQuantity = CInt(ds1.Tables(0).Rows(0).Item("quantity"))

                ' On an existing row, only types 4 and 5 give queryDataset2 a statement, and this
                ' branch never changes inventory_qty. Type 4 replaces the quantity, while type 5
                ' adds to it.
                Select Case move_type_id
                    Case 1 ' Aumento Stock
                        ' this is for other products, so do nothing
                    Case 2 ' Aumentar Stock por Devolucion de Cliente
                        ' this is for other products, so do nothing
                    Case 3 ' Disminuir Stock
                        ' this is for other products, so do nothing
                    Case 4 ' Ajustar Stock
                        ' Overwrite example: a stored quantity of 8 with qty_onhand 12 becomes 12,
                        ' and movedQuantity later works out to 12 - 8 = 4.
                        queryDataset2.CommandText = "UPDATE `product_location` SET `quantity` = @quantity, `date_updated` = NOW() WHERE location_id = @location_id AND product_id = @product_id;"
                    Case 5 ' Entrada de nuevas existencias
                        ' Increment example: a stored quantity of 8 with qty_onhand 12 becomes 20,
                        ' and the trace later records 12.
                        queryDataset2.CommandText = "UPDATE `product_location` SET `quantity` = (quantity + @quantity), `date_updated` = NOW() WHERE location_id = @location_id AND product_id = @product_id;"
                End Select

                ' The same three parameters are bound once, after the Select, so both UPDATE forms
                ' above find @location_id, @product_id and @quantity.
                queryDataset2.Parameters.AddWithValue("@location_id", destination_location_id)
                queryDataset2.Parameters.AddWithValue("@product_id", product_id)
                queryDataset2.Parameters.AddWithValue("@quantity", qty_onhand)

            End If

            ' Hacemos la modificacion de existencias
            _InsertUpdateData(queryDataset2)
            ' An existing row (or types 4 and 5 outside location 1) sets no product update: skip it.
            If queryDataset4.CommandText <> "" Then _InsertUpdateData(queryDataset4)

        Catch ex As Exception
            ' Reached when the lookup conversion or either write throws. The product total and the
            ' trace are then skipped, but a location write that already finished stays in place.
            MsgBox(ex.Message & vbNewLine &
                ex.StackTrace, MsgBoxStyle.Critical, "Error")
            Return False
        End Try

        ' Actualizamos existencias totales del producto en su ficha
        Try
            ' OBTENEMOS CANTIDAD DE INCREMENTO O DECREMENTO DE STOCK A MOSTRAR EN TRAZABILIDAD
            ' Ajustar Stock (4) sets the location to qty_onhand, so the move is the new balance less
            ' the old one; an entry (5) adds qty_onhand, which is the move itself.
            Dim movedQuantity As Integer
            ' For a new row, previousQuantity is 0, so the trace amount equals qty_onhand for
            ' every move type. Example for type 4 on an existing row of 8 set to 3: 3 - 8 = -5.
            movedQuantity = CInt(qty_onhand - If(move_type_id = 5, 0, previousQuantity))

            ' qty_onhand is rebuilt from scratch as the sum of the view's quantities for
            ' location_type_id 1 rather than adjusted by the delta, so earlier drift is corrected.
            ' With no matching rows, the SQL SUM yields NULL.
            queryDataset3.CommandText = "UPDATE `product` SET `qty_onhand` = (SELECT SUM(`quantity`) as quantity FROM `mu_v_product_to_location` WHERE `product_id` = @product_id AND location_type_id = 1) WHERE `product_id` = @product_id;"
            queryDataset3.Parameters.AddWithValue("@product_id", product_id)
            _InsertUpdateData(queryDataset3)

            ' The trace is written with status 2, the user id taken from the main form's label
            ' text, and the signed movedQuantity. It runs only after the location and product
            ' writes have finished.
            _AddStockMove(MDIParent1.UserID_lbl.Text, product_id, source_location_id, destination_location_id, 2, move_type_id, source, movedQuantity, comments)

            Return True
        Catch ex As Exception
            ' A failure here happens after the location row has already changed, so the balances
            ' and the trace can disagree when False is returned.
            MsgBox(ex.Message & vbNewLine &
                ex.StackTrace, MsgBoxStyle.Critical, "Error")
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Recalculate stock
    ''' </summary>
    ''' <param name="product_id"></param>
    ''' <remarks></remarks>
    Public Sub _ProductStockRecalcByID(product_id)
        ' Runs the same total rebuild as _ProductStockAdjust, for callers that have changed
        ' location quantities some other way. There is no Try here, so any exception thrown by the
        ' call reaches the caller.
        Dim queryDataset1 As New MySqlConnector.MySqlCommand

        queryDataset1.CommandText = "UPDATE `product` SET `qty_onhand` = (SELECT SUM(`quantity`) as quantity FROM `mu_v_product_to_location` WHERE `product_id` = @product_id AND location_type_id = 1) WHERE `product_id` = @product_id;"
        queryDataset1.Parameters.AddWithValue("@product_id", product_id)
        _InsertUpdateData(queryDataset1)

    End Sub
    ''' <summary>
    ''' Dispatches on move_type. Each branch changes one or two product_location rows and writes one
    ''' trace per side it touches, while product totals are left alone. Any exception is swallowed
    ''' and returned as False with no message. A move_type outside 1 to 9, or one of the unlisted
    ''' values such as 0, changes nothing and still returns True.
    ''' </summary>
    Public Function _ProductStockUpdate(product_id, quantity, move_type, source_id, comments, source_location_id, destination_location_id) As Boolean
        Dim queryDataset1 As New MySqlConnector.MySqlCommand
        Dim queryDataset4 As New MySqlConnector.MySqlCommand

        ' This constant is passed to _AddStockMove in the status_id position. The user recorded on
        ' each move comes from the main form's label instead.
        Dim user_id As Integer = 2

        Try
            ' Type 1 adds quantity to the destination, creating the row when it is missing, and
            ' writes a single trace with the positive quantity.
            If move_type = 1 Then

                ' GET LAST BALANCE on location
                queryDataset1.CommandText = "SELECT * FROM product_location WHERE product_id = @product_id AND location_id = @location_id"
                queryDataset1.Parameters.AddWithValue("@product_id", product_id)
                queryDataset1.Parameters.AddWithValue("@location_id", destination_location_id)
                Dim ds1 As DataSet = _GetDataSet(queryDataset1, "ds1")
                ' Verificamos si hay datos de existencias
                Dim dsrecCountds3 As Integer
                dsrecCountds3 = ds1.Tables(0).Rows.Count

                ' The existence check decides between INSERT and UPDATE. It avoids a second
                ' product_location row for the same product and location, which later reads would
                ' otherwise find first.
                If dsrecCountds3 <= 0 Then
                    queryDataset4.CommandText = "INSERT INTO `product_location` (`location_id`, `product_id`, `quantity`, `date_creation`) VALUES (@location_id, @product_id, @quantity, NOW());"
                    queryDataset4.Parameters.AddWithValue("@location_id", destination_location_id)
                    queryDataset4.Parameters.AddWithValue("@product_id", product_id)
                    queryDataset4.Parameters.AddWithValue("@quantity", quantity)
                Else
                    queryDataset4.CommandText = "UPDATE `product_location` SET `quantity` = (quantity + @quantity), `date_updated` = NOW() WHERE location_id = @location_id AND product_id = @product_id;"
                    queryDataset4.Parameters.AddWithValue("@location_id", destination_location_id)
                    queryDataset4.Parameters.AddWithValue("@product_id", product_id)
                    queryDataset4.Parameters.AddWithValue("@quantity", quantity)
                End If

                _InsertUpdateData(queryDataset4)
                Dim sumQuantity As Integer
                sumQuantity = CInt(quantity)
                _AddStockMove(MDIParent1.UserID_lbl.Text, product_id, source_location_id, destination_location_id, user_id, move_type, source_id, sumQuantity, comments)

            ElseIf move_type = 2 Then

                ' Primero vamos a hacer un update para restar existencias a la ubicacion del balance de origen
                queryDataset4.CommandText = "UPDATE product_location SET quantity = (quantity - @quantity) WHERE product_id = @product_id AND location_id = @location_id"
                ' Types 2, 6 and 7 subtract from the source without checking for a row first. When
                ' the source has no row, the UPDATE matches nothing, yet the source trace is still
                ' written.
                queryDataset4.Parameters.AddWithValue("@quantity", quantity)
                queryDataset4.Parameters.AddWithValue("@product_id", product_id)
                queryDataset4.Parameters.AddWithValue("@location_id", source_location_id)
                _InsertUpdateData(queryDataset4)

                Dim sumQuantity As Integer
                ' The source trace is negative: moving 5 units records -5 against the source.
                sumQuantity = CInt(quantity * -1)
                ' Guardamos el movimiento de Stock para Origen
                _AddStockMove(MDIParent1.UserID_lbl.Text, product_id, source_location_id, destination_location_id, user_id, move_type, source_id, sumQuantity, comments)

                ' El balance de destino
                ' GET LAST BALANCE on location
                queryDataset1.CommandText = "SELECT * FROM product_location WHERE product_id = @product_id AND location_id = @location_id"
                queryDataset1.Parameters.AddWithValue("@product_id", product_id)
                queryDataset1.Parameters.AddWithValue("@location_id", destination_location_id)
                Dim ds1 As DataSet = _GetDataSet(queryDataset1, "ds1")
                ' Verificamos si hay datos de existencias
                Dim dsrecCountds3 As Integer
                dsrecCountds3 = ds1.Tables(0).Rows.Count

                ' queryDataset4 is reused for the destination step. Clearing it keeps the source
                ' step's parameter values from remaining bound alongside the new ones.
                queryDataset4.Parameters.Clear()
                If dsrecCountds3 <= 0 Then
                    queryDataset4.CommandText = "INSERT INTO `product_location` (`location_id`, `product_id`, `quantity`, `date_creation`) VALUES (@location_id, @product_id, @quantity, NOW());"
                    queryDataset4.Parameters.AddWithValue("@location_id", destination_location_id)
                    queryDataset4.Parameters.AddWithValue("@product_id", product_id)
                    queryDataset4.Parameters.AddWithValue("@quantity", quantity)
                Else
                    queryDataset4.CommandText = "UPDATE product_location SET quantity = (quantity + @quantity) WHERE product_id = @product_id AND location_id = @location_id"
                    queryDataset4.Parameters.AddWithValue("@quantity", quantity)
                    queryDataset4.Parameters.AddWithValue("@product_id", product_id)
                    queryDataset4.Parameters.AddWithValue("@location_id", destination_location_id)
                End If
                _InsertUpdateData(queryDataset4)

                ' Guardamos el movimiento de Stock para Destino
                sumQuantity = CInt(quantity)
                ' The destination trace swaps the location arguments. Moving 5 units from A to B
                ' therefore records -5 with (A, B) and +5 with (B, A).
                _AddStockMove(MDIParent1.UserID_lbl.Text, product_id, destination_location_id, source_location_id, user_id, move_type, source_id, sumQuantity, comments)

            ElseIf move_type = 3 Then

                ' Primero vamos a hacer un update para restar existencias a la ubicacion del balance de origen

                ' GET LAST BALANCE on location
                queryDataset1.CommandText = "SELECT * FROM product_location WHERE product_id = @product_id AND location_id = @location_id"
                ' Types 3 and 8 take stock only from the source and look that row up first.
                queryDataset1.Parameters.AddWithValue("@product_id", product_id)
                queryDataset1.Parameters.AddWithValue("@location_id", source_location_id)
                Dim ds1 As DataSet = _GetDataSet(queryDataset1, "ds1")
                ' Verificamos si hay datos de existencias
                Dim dsrecCountds3 As Integer
                dsrecCountds3 = ds1.Tables(0).Rows.Count

                If dsrecCountds3 <= 0 Then
                    queryDataset4.CommandText = "INSERT INTO `product_location` (`location_id`, `product_id`, `quantity`, `date_creation`) VALUES (@location_id, @product_id, @quantity, NOW());"
                    queryDataset4.Parameters.AddWithValue("@location_id", source_location_id)
                    queryDataset4.Parameters.AddWithValue("@product_id", product_id)
                    ' A missing source row is created at 0 rather than going negative. The trace
                    ' below still records -quantity in that case.
                    queryDataset4.Parameters.AddWithValue("@quantity", 0)
                Else
                    queryDataset4.CommandText = "UPDATE product_location SET quantity = (quantity - @quantity) WHERE product_id = @product_id AND location_id = @location_id;"
                    queryDataset4.Parameters.AddWithValue("@quantity", quantity)
                    queryDataset4.Parameters.AddWithValue("@product_id", product_id)
                    queryDataset4.Parameters.AddWithValue("@location_id", source_location_id)
                End If

                _InsertUpdateData(queryDataset4)

                ' Guardamos el movimiento de Stock para Origen
                Dim sumQuantity As Integer
                ' Example: quantity 4 gives a source trace of -4, and no destination row is
                ' touched.
                sumQuantity = CInt(quantity * -1)
                _AddStockMove(MDIParent1.UserID_lbl.Text, product_id, source_location_id, destination_location_id, user_id, move_type, source_id, sumQuantity, comments)


            ElseIf move_type = 4 Or move_type = 9 Then ' Ajustar Stock

                ' GET LAST BALANCE on location
                queryDataset1.CommandText = "SELECT * FROM product_location WHERE product_id = @product_id AND location_id = @location_id"
                ' Types 4 and 9 replace the destination quantity with quantity instead of adding
                ' to it.
                queryDataset1.Parameters.AddWithValue("@product_id", product_id)
                queryDataset1.Parameters.AddWithValue("@location_id", destination_location_id)
                Dim ds1 As DataSet = _GetDataSet(queryDataset1, "ds1")
                ' Verificamos si hay datos de existencias
                Dim dsrecCountds3 As Integer
                dsrecCountds3 = ds1.Tables(0).Rows.Count

                ' Exist stays 0 when the row is missing, so the trace then equals the full new
                ' quantity.
                Dim Exist As Integer = 0 ' Cantidad en cuenta anterior

                If dsrecCountds3 <= 0 Then
                    queryDataset4.CommandText = "INSERT INTO `product_location` (`location_id`, `product_id`, `quantity`, `date_creation`) VALUES (@location_id, @product_id, @quantity, NOW());"
                    queryDataset4.Parameters.AddWithValue("@location_id", destination_location_id)
                    queryDataset4.Parameters.AddWithValue("@product_id", product_id)
                    queryDataset4.Parameters.AddWithValue("@quantity", quantity)
                Else
                    ' The previous quantity is kept so the trace can record the change. A DBNull
                    ' value makes CInt throw, and the function returns False before writing.
                    Exist = CInt(ds1.Tables(0).Rows(0).Item("quantity"))

                    queryDataset4.CommandText = "UPDATE `product_location` SET `quantity` = @quantity, `date_updated` = NOW() WHERE location_id = @location_id AND product_id = @product_id;"
                    queryDataset4.Parameters.AddWithValue("@location_id", destination_location_id)
                    queryDataset4.Parameters.AddWithValue("@product_id", product_id)
                    queryDataset4.Parameters.AddWithValue("@quantity", quantity)
                End If
                _InsertUpdateData(queryDataset4)
                ' Guardamos el movimiento de Stock para Destino
                Dim sumQuantity As Integer
                ' Example: a stored 8 set to 5 records -3, and a stored 2 set to 5 records +3.
                sumQuantity = CInt(quantity - Exist)

                ' Omitimos guardar alguna traza si es 3 a 3
                If source_location_id = 3 And destination_location_id = 3 Then
                Else
                    ' This call is skipped only when both the source and the destination are
                    ' location 3. The overwrite above still happens in that case.
                    _AddStockMove(MDIParent1.UserID_lbl.Text, product_id, source_location_id, destination_location_id, user_id, move_type, source_id, sumQuantity, comments)
                End If

            ElseIf move_type = 5 Then ' Entrada de new existencias al stock

                ' GET LAST BALANCE on location
                queryDataset1.CommandText = "SELECT * FROM product_location WHERE product_id = @product_id AND location_id = @location_id"
                ' Type 5 follows the same insert-or-add path as type 1 on the destination.
                queryDataset1.Parameters.AddWithValue("@product_id", product_id)
                queryDataset1.Parameters.AddWithValue("@location_id", destination_location_id)
                Dim ds1 As DataSet = _GetDataSet(queryDataset1, "ds1")
                ' Verificamos si hay datos de existencias
                Dim dsrecCountds3 As Integer
                dsrecCountds3 = ds1.Tables(0).Rows.Count

                If dsrecCountds3 <= 0 Then
                    queryDataset4.CommandText = "INSERT INTO `product_location` (`location_id`, `product_id`, `quantity`, `date_creation`) VALUES (@location_id, @product_id, @quantity, NOW());"
                    queryDataset4.Parameters.AddWithValue("@location_id", destination_location_id)
                    queryDataset4.Parameters.AddWithValue("@product_id", product_id)
                    queryDataset4.Parameters.AddWithValue("@quantity", quantity)
                Else
                    queryDataset4.CommandText = "UPDATE `product_location` SET `quantity` = (quantity + @quantity), `date_updated` = NOW() WHERE location_id = @location_id AND product_id = @product_id;"
                    queryDataset4.Parameters.AddWithValue("@location_id", destination_location_id)
                    queryDataset4.Parameters.AddWithValue("@product_id", product_id)
                    queryDataset4.Parameters.AddWithValue("@quantity", quantity)
                End If
                _InsertUpdateData(queryDataset4)
                ' Guardamos el movimiento de Stock para Destino
                Dim sumQuantity As Integer
                ' The trace records the added amount, not the resulting balance.
                sumQuantity = CInt(quantity)
                _AddStockMove(MDIParent1.UserID_lbl.Text, product_id, source_location_id, destination_location_id, user_id, move_type, source_id, sumQuantity, comments)


            ElseIf move_type = 6 Then ' Transferencia entre ubicaciones

                ' Primero vamos a hacer un update para restar existencias a la ubicacion del balance de origen
                queryDataset4.CommandText = "UPDATE product_location SET quantity = (quantity - @quantity) WHERE product_id = @product_id AND location_id = @location_id"
                ' Type 6 runs the same subtract-then-add sequence as type 2: source first, then
                ' the destination lookup.
                queryDataset4.Parameters.AddWithValue("@quantity", quantity)
                queryDataset4.Parameters.AddWithValue("@product_id", product_id)
                queryDataset4.Parameters.AddWithValue("@location_id", source_location_id)
                _InsertUpdateData(queryDataset4)
                ' Guardamos el movimiento de Stock para Origen
                Dim sumQuantity As Integer
                sumQuantity = CInt(quantity * -1)
                ' The source trace is written before the destination lookup. If the destination
                ' write fails, the source change and its trace therefore remain.
                _AddStockMove(MDIParent1.UserID_lbl.Text, product_id, source_location_id, destination_location_id, user_id, move_type, source_id, sumQuantity, comments)

                ' El balance de destino

                ' GET LAST BALANCE on location
                queryDataset1.CommandText = "SELECT * FROM product_location WHERE product_id = @product_id AND location_id = @location_id"
                queryDataset1.Parameters.AddWithValue("@product_id", product_id)
                queryDataset1.Parameters.AddWithValue("@location_id", destination_location_id)
                Dim ds1 As DataSet = _GetDataSet(queryDataset1, "ds1")
                ' Verificamos si hay datos de existencias
                Dim dsrecCountds3 As Integer
                dsrecCountds3 = ds1.Tables(0).Rows.Count

                ' The cleared parameters are re-added below so the destination INSERT or UPDATE
                ' binds its own location.
                queryDataset4.Parameters.Clear()
                If dsrecCountds3 <= 0 Then
                    queryDataset4.CommandText = "INSERT INTO `product_location` (`location_id`, `product_id`, `quantity`, `date_creation`) VALUES (@location_id, @product_id, @quantity, NOW());"
                    queryDataset4.Parameters.AddWithValue("@location_id", destination_location_id)
                    queryDataset4.Parameters.AddWithValue("@product_id", product_id)
                    queryDataset4.Parameters.AddWithValue("@quantity", quantity)
                Else
                    queryDataset4.CommandText = "UPDATE product_location SET quantity = (quantity + @quantity) WHERE product_id = @product_id AND location_id = @location_id"
                    queryDataset4.Parameters.AddWithValue("@quantity", quantity)
                    queryDataset4.Parameters.AddWithValue("@product_id", product_id)
                    queryDataset4.Parameters.AddWithValue("@location_id", destination_location_id)
                End If
                _InsertUpdateData(queryDataset4)

                ' Guardamos el movimiento de Stock para Destino
                sumQuantity = CInt(quantity)
                ' As in type 2, the destination trace lists the destination first and carries the
                ' positive quantity.
                _AddStockMove(MDIParent1.UserID_lbl.Text, product_id, destination_location_id, source_location_id, user_id, move_type, source_id, sumQuantity, comments)

            ElseIf move_type = 7 Then ' Entrada de nuevas existencias al stock por regreso de compra

                ' Primero vamos a hacer un update para restar existencias a la ubicacion del balance de origen
                queryDataset4.CommandText = "UPDATE product_location SET quantity = (quantity - @quantity) WHERE product_id = @product_id AND location_id = @location_id"
                ' Type 7 repeats the type 6 sequence unchanged, differing only in the move_type
                ' stored in the traces.
                queryDataset4.Parameters.AddWithValue("@quantity", quantity)
                queryDataset4.Parameters.AddWithValue("@product_id", product_id)
                queryDataset4.Parameters.AddWithValue("@location_id", source_location_id)
                _InsertUpdateData(queryDataset4)
                ' Guardamos el movimiento de Stock para Origen
                Dim sumQuantity As Integer
                sumQuantity = CInt(quantity * -1)
                _AddStockMove(MDIParent1.UserID_lbl.Text, product_id, source_location_id, destination_location_id, user_id, move_type, source_id, sumQuantity, comments)

                ' El balance de destino

                ' GET LAST BALANCE on location
                queryDataset1.CommandText = "SELECT * FROM product_location WHERE product_id = @product_id AND location_id = @location_id"
                queryDataset1.Parameters.AddWithValue("@product_id", product_id)
                queryDataset1.Parameters.AddWithValue("@location_id", destination_location_id)
                Dim ds1 As DataSet = _GetDataSet(queryDataset1, "ds1")
                ' Verificamos si hay datos de existencias
                Dim dsrecCountds3 As Integer
                dsrecCountds3 = ds1.Tables(0).Rows.Count

                ' Same reuse of queryDataset4 as in the earlier transfers, so the parameters must
                ' be cleared here as well.
                queryDataset4.Parameters.Clear()
                If dsrecCountds3 <= 0 Then
                    queryDataset4.CommandText = "INSERT INTO `product_location` (`location_id`, `product_id`, `quantity`, `date_creation`) VALUES (@location_id, @product_id, @quantity, NOW());"
                    queryDataset4.Parameters.AddWithValue("@location_id", destination_location_id)
                    queryDataset4.Parameters.AddWithValue("@product_id", product_id)
                    queryDataset4.Parameters.AddWithValue("@quantity", quantity)
                Else
                    queryDataset4.CommandText = "UPDATE product_location SET quantity = (quantity + @quantity) WHERE product_id = @product_id AND location_id = @location_id"
                    queryDataset4.Parameters.AddWithValue("@quantity", quantity)
                    queryDataset4.Parameters.AddWithValue("@product_id", product_id)
                    queryDataset4.Parameters.AddWithValue("@location_id", destination_location_id)
                End If
                _InsertUpdateData(queryDataset4)

                ' Guardamos el movimiento de Stock para Destino
                sumQuantity = CInt(quantity)
                ' Example: returning 3 units from source S to destination D records -3 for (S, D)
                ' and +3 for (D, S).
                _AddStockMove(MDIParent1.UserID_lbl.Text, product_id, destination_location_id, source_location_id, user_id, move_type, source_id, sumQuantity, comments)
            ElseIf move_type = 8 Then ' Regresar al baance

                ' GET LAST BALANCE on location
                queryDataset1.CommandText = "SELECT * FROM product_location WHERE product_id = @product_id AND location_id = @location_id"
                ' Type 8 mirrors type 3: it looks up the source, creates the row at 0 when it is
                ' missing, and otherwise subtracts.
                queryDataset1.Parameters.AddWithValue("@product_id", product_id)
                queryDataset1.Parameters.AddWithValue("@location_id", source_location_id)
                Dim ds1 As DataSet = _GetDataSet(queryDataset1, "ds1")
                ' Verificamos si hay datos de existencias
                Dim dsrecCountds3 As Integer
                dsrecCountds3 = ds1.Tables(0).Rows.Count

                If dsrecCountds3 <= 0 Then
                    queryDataset4.CommandText = "INSERT INTO `product_location` (`location_id`, `product_id`, `quantity`, `date_creation`) VALUES (@location_id, @product_id, @quantity, NOW());"
                    queryDataset4.Parameters.AddWithValue("@location_id", source_location_id)
                    queryDataset4.Parameters.AddWithValue("@product_id", product_id)
                    queryDataset4.Parameters.AddWithValue("@quantity", 0)
                Else
                    queryDataset4.CommandText = "UPDATE product_location SET quantity = (quantity - @quantity) WHERE product_id = @product_id AND location_id = @location_id;"
                    queryDataset4.Parameters.AddWithValue("@quantity", quantity)
                    queryDataset4.Parameters.AddWithValue("@product_id", product_id)
                    queryDataset4.Parameters.AddWithValue("@location_id", source_location_id)
                End If

                _InsertUpdateData(queryDataset4)

                ' Guardamos el movimiento de Stock para Origen
                Dim sumQuantity As Integer
                sumQuantity = CInt(quantity * -1)
                ' Only the source side is traced, with the negative quantity.
                _AddStockMove(MDIParent1.UserID_lbl.Text, product_id, source_location_id, destination_location_id, user_id, move_type, source_id, sumQuantity, comments)
            End If

            ' Success
            Return True

        Catch ex As Exception
            ' Error
            Return False
        End Try
    End Function
    ' INSERT THE INVENTORY MOVE
    Public Function _AddStockMove(user_id, product_id, source_location_id, destination_location_id, status_id, move_type_id, source, quantity, comments) As Boolean
        ' queryDataset3 reads the running balance, and queryDataset first inserts the move and is
        ' then reused to call the stored procedure.
        Dim queryDataset As New MySqlConnector.MySqlCommand
        Dim queryDataset3 As New MySqlConnector.MySqlCommand

        ' The balance sums the product's quantity in the view, limited to warehouse type 1,
        ' location types 1 and 6, and the listed warehouse ids. Callers change location rows
        ' before calling here, so the recorded balance includes the change being traced.
        queryDataset3.CommandText = "SELECT	sum( `pi_x6`.`quantity` ) FROM	
                                    `mu_v_product_to_location` `pi_x6` 
                                    WHERE `pi_x6`.`warehouse_type_id` = 1 
                                    AND `pi_x6`.`location_type_id` IN ( 1, 6 ) 
                                    AND `pi_x6`.`warehouse_id` IN ( 1, 28, 11, 34 ) 
                                    AND `pi_x6`.`product_id` = @product_id"
        queryDataset3.Parameters.AddWithValue("@product_id", product_id)

        ' This query runs outside the Try. An exception from it therefore reaches the caller
        ' rather than the message box below.
        Dim balance As String = _execScalar(queryDataset3)

        Try
            ' The INSERT and SELECT LAST_INSERT_ID() are sent as one batch on one command, so the
            ' scalar result is the id of the row just inserted.
            queryDataset.CommandText = "INSERT INTO `stock_move` (`user_id`, `product_id`, `source_location_id`, `destination_location_id`, `status_id`, `move_type_id`, `source`, `quantity`, `balance`, `date_created`, `comments`) VALUES (@user_id, @product_id, @source_location_id, @destination_location_id, @status_id, @move_type_id, @source, @quantity, @balance, NOW(), @comments);SELECT LAST_INSERT_ID()"
            queryDataset.Parameters.AddWithValue("@user_id", user_id)
            queryDataset.Parameters.AddWithValue("@product_id", product_id)
            queryDataset.Parameters.AddWithValue("@source_location_id", source_location_id)
            queryDataset.Parameters.AddWithValue("@destination_location_id", destination_location_id)
            queryDataset.Parameters.AddWithValue("@status_id", status_id)
            queryDataset.Parameters.AddWithValue("@move_type_id", move_type_id)
            queryDataset.Parameters.AddWithValue("@source", source)
            queryDataset.Parameters.AddWithValue("@quantity", quantity)
            queryDataset.Parameters.AddWithValue("@balance", balance) ' balance
            queryDataset.Parameters.AddWithValue("@comments", comments)
            Dim stockMoveId As Integer
            ' The new id is needed as the argument to the stored procedure call.
            stockMoveId = CInt(_execScalar(queryDataset))

            ' EXECUTE STORED PROCEDURE `ver4_0_SP_TrazabilidadExtendida_Live`;
            queryDataset.CommandText = "CALL ver4_0_SP_TrazabilidadExtendida_Live(" & stockMoveId & ")"

            ' The procedure runs only after the insert has succeeded and has produced an id. The
            ' id is placed into the text directly, and the insert's parameters remain attached to
            ' the command.
            _InsertUpdateData(queryDataset)

            Return True
        Catch ex As Exception
            ' Failures here show a message and return False. The calls in this module ignore that
            ' result.
            MsgBox(ex.Message & vbNewLine & ex.StackTrace, MsgBoxStyle.Critical, "Error")
            Return False
        End Try
    End Function
    ' ADD ITEM ON HOLD
    Public Function _AddItemOnHold(product_id, sale_order_id, sale_order_detail_id, quantity) As Boolean

        ' Records a reservation for one sale order line, stamped with the user from the main
        ' form's label. No stock quantity changes here.
        Dim queryDataset As New MySqlConnector.MySqlCommand

        queryDataset.CommandText = "INSERT INTO `product_ohold` (`sale_order_detail_id`, `sale_order_id`, `product_id`, `qty_onhold`, `user_id`, `date_created`) VALUES ( @sale_order_detail_id, @sale_order_id, @product_id, @quantity, @user_id, NOW());"
        queryDataset.Parameters.AddWithValue("@sale_order_detail_id", sale_order_detail_id)
        queryDataset.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        queryDataset.Parameters.AddWithValue("@product_id", product_id)
        queryDataset.Parameters.AddWithValue("@quantity", quantity)
        queryDataset.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)


        ' The result of _InsertUpdateData is passed through unchanged as this function's result.
        Return _InsertUpdateData(queryDataset)

    End Function
    ''' <summary>
    ''' Removes reservations by sale order line, sale order and product. Every matching row goes in
    ''' one statement, no matter how many were added.
    ''' </summary>
    Public Function _ClearItemOnHold(product_id, sale_order_id, sale_order_detail_id, quantity) As Boolean

        Dim queryDataset As New MySqlConnector.MySqlCommand
        queryDataset.CommandText = "DELETE FROM  `product_ohold` WHERE `sale_order_detail_id` = @sale_order_detail_id  AND `sale_order_id` = @sale_order_id AND `product_id` = @product_id"
        queryDataset.Parameters.AddWithValue("@sale_order_detail_id", sale_order_detail_id)
        queryDataset.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        queryDataset.Parameters.AddWithValue("@product_id", product_id)

        Return _InsertUpdateData(queryDataset)

    End Function
    ''' <summary>
    ''' Updates product.qty_onhand incrementally, then one product_location row, then writes a trace
    ''' with status 2. Every listed move type reassigns both location ids, so the caller's
    ''' source_location_id is always replaced for types 1 to 5.
    ''' </summary>
    Public Sub _NewProductStockUpdate(product_id, quantity, move_type, sale_order_id, comments, source_location_id)
        Dim queryDataset3 As New MySqlConnector.MySqlCommand
        Dim queryDataset4 As New MySqlConnector.MySqlCommand

        ' This default survives only when move_type is not 1 to 5. In that case both commands keep
        ' empty text and the trace is still written with this destination.
        Dim destination_location_id As Integer = 18
        Dim status_id As Integer = 2

        If move_type = 1 Then
            'INSERT STOCK
            queryDataset3.CommandText = "UPDATE product SET qty_onhand = (qty_onhand + @quantity) WHERE product_id = @product_id"
            ' Type 1 adds quantity to both the product total and location 1, tracing the move from
            ' 19 to 1. A missing location 1 row is not created.
            source_location_id = 19
            destination_location_id = 1
            queryDataset4.CommandText = "UPDATE product_location SET quantity = (quantity + @quantity) WHERE product_id = @product_id AND location_id = @location_id"
            queryDataset4.Parameters.AddWithValue("@quantity", quantity)
            queryDataset4.Parameters.AddWithValue("@product_id", product_id)
            queryDataset4.Parameters.AddWithValue("@location_id", destination_location_id)
        ElseIf move_type = 2 Then
            'INSERT REMOVE STOCK
            queryDataset3.CommandText = "UPDATE product SET qty_onhand = (qty_onhand + @quantity) WHERE product_id = @product_id"
            ' Type 2 records the same 19 to 1 move as type 1 in the trace.
            source_location_id = 19
            destination_location_id = 1
            queryDataset4.CommandText = "UPDATE product_location SET quantity = (quantity - @quantity) WHERE product_id = @product_id AND location_id = @location_id"
            queryDataset4.CommandText = "UPDATE product_location SET quantity = (quantity + @quantity) WHERE product_id = @product_id AND location_id = @location_id"
            queryDataset4.Parameters.AddWithValue("@quantity", quantity)
            queryDataset4.Parameters.AddWithValue("@product_id", product_id)
            queryDataset4.Parameters.AddWithValue("@location_id", destination_location_id)
        ElseIf move_type = 3 Then
            'INSERT MINUS STOCK ON DEBIT
            queryDataset3.CommandText = "UPDATE product SET qty_onhand = (qty_onhand - @quantity) WHERE product_id = @product_id"
            ' Type 3 subtracts quantity from the product total and from location 1, and traces the
            ' move from 1 to 18.
            source_location_id = 1
            destination_location_id = 18
            queryDataset4.CommandText = "UPDATE product_location SET quantity = (quantity - @quantity) WHERE product_id = @product_id AND location_id = @location_id"
            queryDataset4.Parameters.AddWithValue("@quantity", quantity)
            queryDataset4.Parameters.AddWithValue("@product_id", product_id)
            queryDataset4.Parameters.AddWithValue("@location_id", source_location_id)
        ElseIf move_type = 4 Then
            'ADJUST EXISTENCES
            queryDataset3.CommandText = "UPDATE product SET qty_onhand = @qty_onhand WHERE product_id = @product_id"
            ' Type 4 overwrites the product total with quantity. The @quantity bound later for all
            ' types is extra for this statement.
            queryDataset3.Parameters.AddWithValue("@qty_onhand", quantity)
            source_location_id = 1
            destination_location_id = 1
            ' Location 1 is also set to exactly quantity. The trace receives quantity as given
            ' rather than the difference from the old value.
            queryDataset4.CommandText = "UPDATE product_location SET quantity =  " & quantity & " WHERE product_id = " & product_id & " AND location_id = " & source_location_id
        ElseIf move_type = 5 Then
            'INSERT STOCK
            queryDataset3.CommandText = "UPDATE product SET qty_onhand = (qty_onhand + @quantity) WHERE product_id = @product_id"
            ' Type 5 raises the product total by quantity but sets location 1 to quantity.
            ' Example: a total of 10 and location 1 at 7, with quantity 3, end at 13 and 3.
            source_location_id = 1
            destination_location_id = 1
            queryDataset4.CommandText = "UPDATE product_location SET quantity =  " & quantity & " WHERE product_id = " & product_id & " AND location_id = " & source_location_id
        End If

        ' These two parameters are bound after the branch so that every queryDataset3 statement
        ' above can use them.
        queryDataset3.Parameters.AddWithValue("@quantity", quantity)
        queryDataset3.Parameters.AddWithValue("@product_id", product_id)
        _InsertUpdateData(queryDataset3)

        ' The product total is written before the location row, and neither runs in a transaction.
        ' A failure here leaves the product total already changed.
        _InsertUpdateData(queryDataset4)

        ' The trace stores the raw quantity and the sale order id as its source, with status 2.
        _AddStockMove(MDIParent1.UserID_lbl.Text, product_id, source_location_id, destination_location_id, status_id, move_type, sale_order_id, quantity, comments)

    End Sub
    ''' <summary>
    ''' With no WHERE clause, this sets inv_new to 0 on every product row at once.
    ''' </summary>
    Public Sub _CleanFreeColumn()
        Dim queryDataset As New MySqlConnector.MySqlCommand
        queryDataset.CommandText = "UPDATE product SET inv_new = 0;"
        _InsertUpdateData(queryDataset)
    End Sub
    ''' <summary>
    ''' Stores the invoice number and amount on one purchase order line selected by its id. The
    ''' shown code computes no average cost.
    ''' </summary>
    Public Sub _cost_Avg_Update_Int(purchase_order_detail_id, invoice_nbr, invoice_amount)
        Dim queryDataset2 As New MySqlConnector.MySqlCommand
        queryDataset2.CommandText = "UPDATE purchase_order_detail SET invoice_amount = @invoice_amount, invoice_nbr = @invoice_nbr WHERE purchase_order_detail_id = @purchase_order_detail_id"
        queryDataset2.Parameters.AddWithValue("@invoice_amount", invoice_amount)
        queryDataset2.Parameters.AddWithValue("@invoice_nbr", invoice_nbr)
        queryDataset2.Parameters.AddWithValue("@purchase_order_detail_id", purchase_order_detail_id)
        _InsertUpdateData(queryDataset2)
    End Sub
End Module
