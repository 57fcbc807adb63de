' Loads three parts of a sale-order detail form from MySQL. Kit components and their per-location
' stock go into DataGridViewKit. Every order line sharing a cart number is bound into
' DataGridViewCart. The newest warranty record for an order fills the warranty fields. Each loader
' builds a parameterized MySqlCommand, runs it through ModelMain._GetDataTable and writes the
' result straight into form controls; the loaders share no state with each other beyond those
' controls, so they can be called in any order.
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports MerchantBLLWinForm.Classes
Imports MerchantBLLWinForm.ModelNoBroker
Imports MySqlConnector

Partial Public Class SaleOrderDetailForm
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Adds one DataGridViewKit row per component of the kit whose product_id equals
    ''' main_product_id. The grid is never cleared here, so a second call appends a duplicate set of
    ''' rows unless the caller clears it first. Required quantities are computed from QuantityTxt as
    ''' it reads at call time, so that box must hold the order quantity before this runs.
    ''' </summary>
    Public Sub _loadKitItems(main_product_id)

        ' The two qty_available totals sum the location view, filtered to warehouse type 1 and
        ' location types 1 and 6. Each named per-location column instead sums product_location for
        ' a single location_id, with no warehouse filter. A product stocked only at location 398
        ' therefore shows a value in the vallejo column and NULL in both totals.
        Dim sql As New MySqlConnector.MySqlCommand
        ' Inner joins to supplier and user drop any component whose product has no matching
        ' supplier or user row. Warehouse 28 is counted in both qty_available and
        ' qty_available_fenvevia, so those two totals overlap and are not meant to be added together.
        ' SUM over no matching stock rows gives NULL, not 0.
        sql.CommandText = "SELECT a.kit_id, a.product_id, a.kit_product_id, a.quantity, a.date_created, a.user_id,
             pi_a.seller_sku, pi_a.product_name, (select sum(`pi_x6`.`quantity`)
        from `merchantu`.`mu_v_product_to_location` `pi_x6`
        where `pi_x6`.`warehouse_type_id` = 1 and `pi_x6`.`location_type_id` in (1, 6) and `pi_x6`.`warehouse_id` in (28, 11, 34, 51) and
               `pi_x6`.`product_id` = `pi_a`.`product_id`) AS qty_available, (select sum(`pi_x2`.`quantity`)
        from `merchantu`.`mu_v_product_to_location` `pi_x2`
        where `pi_x2`.`warehouse_type_id` = 1 and `pi_x2`.`location_type_id` in (1, 6) and `pi_x2`.`warehouse_id` in (1, 28) and
               `pi_x2`.`product_id` = `pi_a`.`product_id`) AS qty_available_fenvevia, (select sum(`pi_x5`.`quantity`)
        from `merchantu`.`product_location` `pi_x5`
        where `pi_x5`.`product_id` = `pi_a`.`product_id` and `pi_x5`.`location_id` = 4) AS qty_available_sydarex,(select sum(`pi_x5`.`quantity`)
        from `merchantu`.`product_location` `pi_x5`
        where `pi_x5`.`product_id` = `pi_a`.`product_id` and `pi_x5`.`location_id` = 398) AS qty_available_vallejo,(select sum(`pi_x5`.`quantity`)
        from `merchantu`.`product_location` `pi_x5`
        where `pi_x5`.`product_id` = `pi_a`.`product_id` and `pi_x5`.`location_id` = 405) AS qty_available_amazoncti,(select sum(`pi_x5`.`quantity`)
        from `merchantu`.`product_location` `pi_x5`
        where `pi_x5`.`product_id` = `pi_a`.`product_id` and `pi_x5`.`location_id` = 430) AS qty_available_Sydarex2, pi_b.supplier_name
             FROM product_kit AS a
JOIN `merchantu`.`product` `pi_a` ON a.kit_product_id = pi_a.product_id join `merchantu`.`supplier` `pi_b` on `pi_a`.`supplier_id` = `pi_b`.`supplier_id` join `merchantu`.`user` `pi_d` on `pi_a`.`user_id` = `pi_d`.`user_id`
        left join `merchantu`.`category` `pi_e` on `pi_a`.`category_id` = pi_e.c_ClaveProdServ
             WHERE a.product_id = @main_product_id"
        ' The id travels as a parameter rather than being pasted into the SQL text; AddWithValue
        ' picks the MySQL type from the runtime type of main_product_id.
        sql.Parameters.AddWithValue("@main_product_id", main_product_id)
        ' Rows.Count is read straight away, so this method relies on _GetDataTable returning a
        ' table rather than Nothing.
        Dim DTKit As DataTable = ModelMain._GetDataTable(sql)
        Dim DTKitCount As Integer = DTKit.Rows.Count
        ' These six counters are declared once, outside the loop, but every pass assigns all six
        ' before building the row. As a result, no component ever shows a value left over from the
        ' previous component.
        Dim qty_onhand_fenvevia As Integer
        Dim qty_onhand_sydarex As Integer
        Dim qty_onhand_Sydarex2 As Integer
        Dim qty_onhand_Vallejo As Integer
        Dim qty_onhand_amazoncti As Integer
        Dim qty_onhand As Integer
        ' A product with no kit rows adds nothing, and the grid keeps whatever it already showed.
        If DTKitCount > 0 Then
            For Each row As DataRow In DTKit.Rows
                ' Each SUM subquery returns NULL when the component has no matching stock rows,
                ' and that NULL becomes 0 here. For example, no rows gives 0 and rows of 5 and 7
                ' give 12. CInt rounds a fractional sum to the nearest even integer and throws if
                ' the sum exceeds the Int32 range.
                If IsDBNull(row("qty_available_fenvevia")) Then
                    qty_onhand_fenvevia = 0
                Else
                    qty_onhand_fenvevia = CInt(row("qty_available_fenvevia"))
                End If
                If IsDBNull(row("qty_available_sydarex")) Then
                    qty_onhand_sydarex = 0
                Else
                    qty_onhand_sydarex = CInt(row("qty_available_sydarex"))
                End If
                ' The SELECT alias is qty_available_Sydarex2 with a capital S; the lookup still
                ' finds it because DataTable column names fall back to a case-insensitive match
                ' when no exact-case column exists.
                If IsDBNull(row("qty_available_sydarex2")) Then
                    qty_onhand_Sydarex2 = 0
                Else
                    qty_onhand_Sydarex2 = CInt(row("qty_available_sydarex2"))
                End If
                If IsDBNull(row("qty_available_vallejo")) Then
                    qty_onhand_Vallejo = 0
                Else
                    qty_onhand_Vallejo = CInt(row("qty_available_vallejo"))
                End If
                If IsDBNull(row("qty_available_amazoncti")) Then
                    qty_onhand_amazoncti = 0
                Else
                    qty_onhand_amazoncti = CInt(row("qty_available_amazoncti"))
                End If

                ' This total spans warehouses 28, 11, 34 and 51. It is not the sum of the
                ' per-location columns above, so it can differ from adding those together.
                If IsDBNull(row("qty_available")) Then
                    qty_onhand = 0
                Else
                    qty_onhand = CInt(row("qty_available"))
                End If

                ' The array order must match the designer column order of DataGridViewKit. That
                ' order is the check box, ids and names, the required quantity, then the stock
                ' columns: total, fenvevia, sydarex, vallejo, amazoncti, Sydarex2, and last kit_id. This is
                ' not the order of the SELECT. Everything becomes a String, so False is stored as
                ' "False". The required quantity is the per-kit quantity times QuantityTxt, for
                ' example 2 per kit and "3" gives "6". QuantityTxt must hold a number. CStr throws
                ' on DBNull, so seller_sku, product_name, supplier_name and kit_id must be
                ' non-null.
                Dim rowView As String() = New String() {False, CStr(row("kit_product_id")), CStr(row("seller_sku")), CStr(row("product_name")), CStr(row("supplier_name")), CStr(row("quantity") * QuantityTxt.Text), qty_onhand, qty_onhand_fenvevia, qty_onhand_sydarex, qty_onhand_Vallejo, qty_onhand_amazoncti, qty_onhand_Sydarex2, CStr(row("kit_id"))}
                ' A String() widens to the Object() parameter array of Rows.Add, so element n
                ' fills grid column n. An array longer than the grid's column count makes Add
                ' throw.
                DataGridViewKit.Rows.Add(rowView)
            Next
        Else

        End If
    End Sub

    ''' <summary>
    ''' Shows every order line whose header carries shipping_id as its cart number
    ''' (shipping_id_number). The lines are bound into DataGridViewCart through a column layout
    ''' rebuilt on each call. If the id is too short or no lines match, the method returns without
    ''' touching the grid, and the previous cart stays on screen.
    ''' </summary>
    Public Sub _loadCartItems(shipping_id)


        Dim SQL As New MySqlConnector.MySqlCommand
        ' Len(Nothing) is 0, so a missing id skips the query. With a string id, "CART1234" (8
        ' characters) is looked up, while "123" (3 characters) is not.
        If Len(shipping_id) > 3 Then
            ' Most joins are left joins, so a line still appears when its product, supplier or
            ' customer row is missing. The joins to user and sale_order_type are inner, though, so
            ' a line whose header has no matching user or order type is dropped. The filter on
            ' e.shipping_id_number also drops lines with no header at all.
            SQL.CommandText = "select `a`.`sale_order_detail_id`      AS `sale_order_detail_id`,
       `a`.`sale_order_id`             AS `sale_order_id`,
       `a`.`product_id`                AS `product_id`,
       `c`.`supplier_id`               AS `supplier_id`,
       `d`.`supplier_name`             AS `supplier_name`,
       `c`.`product_name`              AS `product_name`,
       `c`.`codebar`                   AS `codebar`,
       `c`.`reference`                 AS `reference`,
       `c`.`partnumber`                AS `partnumber`,
       `c`.`cost_tax_inc`              AS `product_unit_cost_tax_inc`,
       `c`.`cost_tax_exc`              AS `product_cost_tax_exc`,
       `a`.`sale_order_status_id`      AS `sale_order_detail_status_id`,
       `b`.`status_name`               AS `sale_order_detail_status_name`,
       `a`.`quantity`                  AS `quantity`,
       `a`.`unit_price_tax_inc`        AS `sale_unit_price_tax_inc`,
       `a`.`unit_price_tax_exc`        AS `sale_unit_price_tax_exc`,
       `a`.`unit_cost_tax_inc`         AS `sale_unit_cost_tax_inc`,
       `a`.`unit_cost_tax_exc`         AS `sale_unit_cost_tax_exc`,
       `a`.`date_add`                  AS `date_add`,
       `a`.`flag`                      AS `flag`,
       `e`.`customer_id`               AS `customer_id`,
       `f`.`customer_name`             AS `customer_name`,
       `e`.`user_id`                   AS `user_id`,
       `g`.`user_name`                 AS `user_name`,
       `e`.`sale_order_type_id`        AS `sale_order_type_id`,
       `h`.`order_sale_name`           AS `sale_order_type_name`,
       `e`.`date_add`                  AS `sale_order_header_date_add`,
       `e`.`linio_order_number`        AS `linio_order_number`,
       `e`.`ml_order_number`           AS `ml_order_number`,
       `c`.`seller_sku`                AS `seller_sku`,
       `e`.`tracking_number_exception` AS `tracking_number_exception`,
       `e`.`reference_order_number`    AS `reference_order_number`,
       `e`.`channel_id`                AS `channel_id`,
       `a`.`combination`               AS `combination`,
       `e`.`tracking_number`           AS `tracking_number`,
       `e`.`shipping_recipient`        AS `shipping_recipient`,
       `e`.`shipping_id_number`        AS `shipping_id_number`,
       `e`.`shipping_address1`         AS `shipping_address1`,
       `e`.`shipping_address2`         AS `shipping_address2`,
       `e`.`shipping_city`             AS `shipping_city`,
       `e`.`shipping_state`            AS `shipping_state`,
       `e`.`shippinig_statecode`       AS `shippinig_statecode`,
       `e`.`shipping_zipcode`          AS `shipping_zipcode`,
       `e`.`shipping_neighborhood`     AS `shipping_neighborhood`,
       `e`.`shipping_municipality`     AS `shipping_municipality`,
       `e`.`shipping_phone`            AS `shipping_phone`,
       `e`.`comments`                  AS `comments`,
       `c`.`weight`                    AS `weight`,
       `c`.`v_weight`                  AS `v_weight`,
       `c`.`height`                    AS `height`,
       `c`.`width`                     AS `width`,
       `c`.`length`                    AS `length`,
       `e`.`shipping_status`           AS `shipping_status`,
       `c`.`category_id`               AS `category_id`,
       `e`.`shipment_provider`         AS `shipment_provider`,
       `e`.`mediation_status`          AS `mediation_status`,
       `e`.`count_items`               AS `count_items`,
       `e`.`location_id`               AS `location_id`,
       `e`.`multiguia_flag`            AS `multiguia_flag`,
       `c`.`avoid_packing_count`       AS `avoid_packing_count`,
       `e`.`canceled_comments`         AS `canceled_comments`,
       `c`.`product_real_cost`         AS `product_real_cost`,
       `e`.`carrier_shipping_status`   AS `carrier_shipping_status`,
       `e`.`warehouse_id`              AS `warehouse_id`,
       `c`.`package_quantity`          AS `package_quantity`,
       `c`.`is_kit`                    AS `is_kit`
from `merchantu`.`sale_order_detail` `a` left join `merchantu`.`sale_order_status` `b` on `a`.`sale_order_status_id` = `b`.`sale_order_status_id` left join `merchantu`.`product` `c` on `a`.`product_id` = `c`.`product_id` left join `merchantu`.`supplier` `d` on `c`.`supplier_id` = `d`.`supplier_id` left join `merchantu`.`sale_order_header` `e` on `a`.`sale_order_id` = `e`.`sale_order_id` left join `merchantu`.`customer` `f` on `e`.`customer_id` = `f`.`customer_id` join `merchantu`.`user` `g` on `e`.`user_id` = `g`.`user_id`
        join `merchantu`.`sale_order_type` `h` on `h`.`sale_order_type_id` = `e`.`sale_order_type_id`
WHERE 1=1 AND e.shipping_id_number = @shipping_id;
"
            ' The cart number is passed as a parameter, so it is matched as a value and never
            ' becomes part of the SQL text.
            SQL.Parameters.AddWithValue("@shipping_id", shipping_id)

            Dim DTItems As DataTable = ModelMain._GetDataTable(SQL)
            Dim DTItemsCount As Integer = DTItems.Rows.Count
            ' When no lines match, the grid keeps its previous columns and rows untouched.
            If DTItemsCount > 0 Then
                ' The order matters here: a data-bound DataGridView throws if Rows.Clear is called
                ' on it, so the binding is dropped first. The columns are then removed so that
                ' repeated calls rebuild the layout instead of stacking new columns onto old ones.
                DataGridViewCart.DataSource = Nothing
                DataGridViewCart.Rows.Clear()
                DataGridViewCart.Columns.Clear()
                ' With auto-generation off, only the columns defined below appear, and each one is
                ' filled from the DataTable column named in its DataPropertyName. Any other
                ' selected field stays in DTItems but is not shown.
                DataGridViewCart.AutoGenerateColumns = False

                ' Setting ColumnCount creates 33 text columns at indexes 0 to 32. Inserting the
                ' check box column at index 0 shifts them to 1 to 33, which is why the settings
                ' below run up to Columns(33), for 34 columns in total.
                DataGridViewCart.ColumnCount = 33

                ' The check box column has no DataPropertyName, so it is unbound. Any ticks made
                ' by the user are lost the next time this method rebuilds the grid.
                Dim col As New DataGridViewCheckBoxColumn
                col.HeaderText = ""
                col.Width = 25
                col.Name = "chk"

                DataGridViewCart.Columns.Insert(0, col)

                ' From here on, each Columns(n) index refers to a column's position after the
                ' check box insert, not its position in the SELECT list.
                DataGridViewCart.Columns(1).Name = "count_items"
                DataGridViewCart.Columns(1).HeaderText = "#Items"
                DataGridViewCart.Columns(1).DataPropertyName = "count_items"
                DataGridViewCart.Columns(1).Width = 10
                DataGridViewCart.Columns(1).ReadOnly = True
                DataGridViewCart.Columns(1).Visible = True

                DataGridViewCart.Columns(2).Name = "sale_order_id"
                DataGridViewCart.Columns(2).HeaderText = "#SO_iD"
                DataGridViewCart.Columns(2).DataPropertyName = "sale_order_id"
                DataGridViewCart.Columns(2).Width = 60
                DataGridViewCart.Columns(2).ReadOnly = True

                DataGridViewCart.Columns(3).Name = "status_name"
                DataGridViewCart.Columns(3).HeaderText = "EstatusMerchant"
                ' The Name of this column differs from its DataPropertyName. Code that reads the
                ' cell by name must use "status_name", while the value itself comes from
                ' sale_order_detail_status_name.
                DataGridViewCart.Columns(3).DataPropertyName = "sale_order_detail_status_name"
                DataGridViewCart.Columns(3).ReadOnly = True
                DataGridViewCart.Columns(3).Width = 50

                DataGridViewCart.Columns(4).Name = "ml_shipping_status"
                DataGridViewCart.Columns(4).HeaderText = "EstatusCanal"
                DataGridViewCart.Columns(4).DataPropertyName = "shipping_status"
                DataGridViewCart.Columns(4).ReadOnly = True
                DataGridViewCart.Columns(4).Width = 50

                DataGridViewCart.Columns(5).Name = "reference_order_number"
                DataGridViewCart.Columns(5).HeaderText = "OrdenCanal"
                DataGridViewCart.Columns(5).DataPropertyName = "reference_order_number"
                DataGridViewCart.Columns(5).Width = 70
                DataGridViewCart.Columns(5).ReadOnly = True

                DataGridViewCart.Columns(6).Name = "product_id"
                DataGridViewCart.Columns(6).HeaderText = "SKU"
                DataGridViewCart.Columns(6).DataPropertyName = "product_id"
                DataGridViewCart.Columns(6).Width = 50
                DataGridViewCart.Columns(6).ReadOnly = True

                DataGridViewCart.Columns(7).Name = "seller_sku"
                DataGridViewCart.Columns(7).HeaderText = "SellerSku"
                DataGridViewCart.Columns(7).DataPropertyName = "seller_sku"
                DataGridViewCart.Columns(7).Width = 70
                DataGridViewCart.Columns(7).ReadOnly = True

                DataGridViewCart.Columns(8).Name = "product_name"
                DataGridViewCart.Columns(8).HeaderText = "Item"
                DataGridViewCart.Columns(8).DataPropertyName = "product_name"
                DataGridViewCart.Columns(8).ReadOnly = True
                DataGridViewCart.Columns(8).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                DataGridViewCart.Columns(8).Resizable = DataGridViewTriState.[True]

                DataGridViewCart.Columns(9).Name = "supplier_name"
                DataGridViewCart.Columns(9).HeaderText = "Proveedor"
                DataGridViewCart.Columns(9).DataPropertyName = "supplier_name"
                DataGridViewCart.Columns(9).ReadOnly = True
                DataGridViewCart.Columns(9).AutoSizeMode = DataGridViewAutoSizeColumnMode.None
                DataGridViewCart.Columns(9).Resizable = DataGridViewTriState.[True]

                DataGridViewCart.Columns(10).Name = "quantity"
                DataGridViewCart.Columns(10).HeaderText = "Cant"
                DataGridViewCart.Columns(10).DataPropertyName = "quantity"
                DataGridViewCart.Columns(10).Width = 30
                DataGridViewCart.Columns(10).ReadOnly = True

                DataGridViewCart.Columns(11).Name = "inventory_qty"
                DataGridViewCart.Columns(11).HeaderText = "InvFENVEVIA"
                DataGridViewCart.Columns(11).DataPropertyName = "inventory_qty"
                DataGridViewCart.Columns(11).Width = 30
                DataGridViewCart.Columns(11).ReadOnly = True

                DataGridViewCart.Columns(12).Name = "inventory_qty"
                DataGridViewCart.Columns(12).HeaderText = "InvSydarex"
                DataGridViewCart.Columns(12).DataPropertyName = "qty_onhand_sydarex"
                DataGridViewCart.Columns(12).Width = 30
                DataGridViewCart.Columns(12).ReadOnly = True

                DataGridViewCart.Columns(13).Name = "purchase_order_id"
                DataGridViewCart.Columns(13).HeaderText = "#PO_iD"
                DataGridViewCart.Columns(13).DataPropertyName = "purchase_order_id"
                DataGridViewCart.Columns(13).Width = 70
                DataGridViewCart.Columns(13).ReadOnly = True

                DataGridViewCart.Columns(14).Name = "purchase_line_status_id"
                DataGridViewCart.Columns(14).HeaderText = "#PO_Estatus"
                DataGridViewCart.Columns(14).DataPropertyName = "purchase_line_status_id"
                DataGridViewCart.Columns(14).Width = 70
                DataGridViewCart.Columns(14).ReadOnly = True

                DataGridViewCart.Columns(15).Name = "user_name"
                DataGridViewCart.Columns(15).HeaderText = "Usuario"
                DataGridViewCart.Columns(15).DataPropertyName = "user_name"
                DataGridViewCart.Columns(15).Width = 70
                DataGridViewCart.Columns(15).ReadOnly = True

                DataGridViewCart.Columns(16).Name = "date_add"
                DataGridViewCart.Columns(16).HeaderText = "FechaCreacion"
                DataGridViewCart.Columns(16).DataPropertyName = "date_add"
                DataGridViewCart.Columns(16).Width = 70
                DataGridViewCart.Columns(16).ReadOnly = True

                DataGridViewCart.Columns(17).Name = "DaysDiff"
                DataGridViewCart.Columns(17).HeaderText = "DaysDiff"
                DataGridViewCart.Columns(17).DataPropertyName = "DaysDiff"
                DataGridViewCart.Columns(17).Width = 70
                DataGridViewCart.Columns(17).ReadOnly = True

                DataGridViewCart.Columns(18).Name = "customer_name"
                DataGridViewCart.Columns(18).HeaderText = "Cliente"
                DataGridViewCart.Columns(18).DataPropertyName = "customer_name"
                DataGridViewCart.Columns(18).Width = 70
                DataGridViewCart.Columns(18).ReadOnly = True

                DataGridViewCart.Columns(19).Name = "carrier_name"
                DataGridViewCart.Columns(19).HeaderText = "Paqueteria"
                DataGridViewCart.Columns(19).DataPropertyName = "carrier_name"
                DataGridViewCart.Columns(19).Width = 70
                DataGridViewCart.Columns(19).ReadOnly = True

                DataGridViewCart.Columns(20).Name = "tracking_number"
                DataGridViewCart.Columns(20).HeaderText = "TrackingNumber"
                DataGridViewCart.Columns(20).DataPropertyName = "tracking_number"
                DataGridViewCart.Columns(20).Width = 70
                DataGridViewCart.Columns(20).ReadOnly = True

                DataGridViewCart.Columns(21).Name = "sale_order_detail_id"
                DataGridViewCart.Columns(21).HeaderText = "Linea"
                DataGridViewCart.Columns(21).DataPropertyName = "sale_order_detail_id"
                DataGridViewCart.Columns(21).Width = 70
                DataGridViewCart.Columns(21).ReadOnly = True

                DataGridViewCart.Columns(22).Name = "warehouse_name"
                DataGridViewCart.Columns(22).HeaderText = "Almacen"
                DataGridViewCart.Columns(22).DataPropertyName = "warehouse_name"
                DataGridViewCart.Columns(22).Width = 70
                ' Columns from here on are mostly hidden, but hidden bound columns still hold
                ' their values in each row's cells. That lets them be read by column Name without
                ' being displayed.
                DataGridViewCart.Columns(22).ReadOnly = True

                DataGridViewCart.Columns(23).Name = "timing"
                DataGridViewCart.Columns(23).HeaderText = "Timing"
                DataGridViewCart.Columns(23).DataPropertyName = "timing"
                DataGridViewCart.Columns(23).Width = 70
                DataGridViewCart.Columns(23).ReadOnly = True

                DataGridViewCart.Columns(24).Name = "customer_id"
                DataGridViewCart.Columns(24).HeaderText = "CustomerId"
                DataGridViewCart.Columns(24).DataPropertyName = "customer_id"
                DataGridViewCart.Columns(24).Width = 10
                DataGridViewCart.Columns(24).ReadOnly = True
                DataGridViewCart.Columns(24).Visible = False

                DataGridViewCart.Columns(25).Name = "shipping_recipient"
                DataGridViewCart.Columns(25).HeaderText = "ShippingRecipient"
                DataGridViewCart.Columns(25).DataPropertyName = "shipping_recipient"
                DataGridViewCart.Columns(25).Width = 10
                DataGridViewCart.Columns(25).ReadOnly = True
                DataGridViewCart.Columns(25).Visible = False

                DataGridViewCart.Columns(26).Name = "url"
                DataGridViewCart.Columns(26).HeaderText = "URL"
                DataGridViewCart.Columns(26).DataPropertyName = "url"
                DataGridViewCart.Columns(26).Width = 10
                DataGridViewCart.Columns(26).ReadOnly = True
                DataGridViewCart.Columns(26).Visible = False

                ' Every row shows the same value in this column, because the query filters on this
                ' very field.
                DataGridViewCart.Columns(27).Name = "shipping_id_number"
                DataGridViewCart.Columns(27).HeaderText = "CartNo."
                DataGridViewCart.Columns(27).DataPropertyName = "shipping_id_number"
                DataGridViewCart.Columns(27).Width = 10
                DataGridViewCart.Columns(27).ReadOnly = True
                DataGridViewCart.Columns(27).Visible = True

                DataGridViewCart.Columns(28).Name = "codebar"
                DataGridViewCart.Columns(28).HeaderText = "Barcode"
                DataGridViewCart.Columns(28).DataPropertyName = "codebar"
                DataGridViewCart.Columns(28).Width = 10
                DataGridViewCart.Columns(28).ReadOnly = True
                DataGridViewCart.Columns(28).Visible = False

                DataGridViewCart.Columns(29).Name = "cost_tax_inc"
                DataGridViewCart.Columns(29).HeaderText = "cost_tax_inc"
                ' Here, too, Name and DataPropertyName differ: the cell is reached as
                ' "cost_tax_inc", but its value comes from the query alias
                ' product_unit_cost_tax_inc.
                DataGridViewCart.Columns(29).DataPropertyName = "product_unit_cost_tax_inc"
                DataGridViewCart.Columns(29).Width = 10
                DataGridViewCart.Columns(29).ReadOnly = True
                DataGridViewCart.Columns(29).Visible = False

                DataGridViewCart.Columns(30).Name = "cost_tax_exc"
                DataGridViewCart.Columns(30).HeaderText = "cost_tax_exc"
                DataGridViewCart.Columns(30).DataPropertyName = "product_cost_tax_exc"
                DataGridViewCart.Columns(30).Width = 10
                DataGridViewCart.Columns(30).ReadOnly = True
                DataGridViewCart.Columns(30).Visible = False

                DataGridViewCart.Columns(31).Name = "is_kit"
                DataGridViewCart.Columns(31).HeaderText = "is_kit"
                DataGridViewCart.Columns(31).DataPropertyName = "is_kit"
                DataGridViewCart.Columns(31).Width = 10
                DataGridViewCart.Columns(31).ReadOnly = True
                DataGridViewCart.Columns(31).Visible = False

                DataGridViewCart.Columns(32).Name = "sale_order_status_id"
                DataGridViewCart.Columns(32).HeaderText = "sale_order_status_id"
                ' Cell lookups by name use "sale_order_status_id", while the bound value comes
                ' from the query alias sale_order_detail_status_id.
                DataGridViewCart.Columns(32).DataPropertyName = "sale_order_detail_status_id"
                DataGridViewCart.Columns(32).Width = 10
                DataGridViewCart.Columns(32).ReadOnly = True
                DataGridViewCart.Columns(32).Visible = False


                DataGridViewCart.Columns(33).Name = "supplier_id"
                DataGridViewCart.Columns(33).HeaderText = "supplier_id"
                DataGridViewCart.Columns(33).DataPropertyName = "supplier_id"
                DataGridViewCart.Columns(33).Width = 10
                DataGridViewCart.Columns(33).ReadOnly = True
                DataGridViewCart.Columns(33).Visible = False


                ' Binding comes last, after every column is defined. Each DataTable row becomes
                ' one grid row, with its values routed to columns by DataPropertyName.
                DataGridViewCart.DataSource = DTItems

            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills the warranty fields for sale_order_id from its newest warranty record, ordered by
    ''' date_created with only the top row kept. The joins to warranty type, user and order header
    ''' are all inner, so a warranty missing any of those counts as no warranty. In that case the
    ''' warranty tab is removed.
    ''' </summary>
    Public Sub _loadWarrantyInfo(sale_order_id)

        Dim sql As New MySqlConnector.MySqlCommand

        sql.CommandText = "SELECT a.id,a.sale_order_id,a.warranty_type_id,a.comments,a.user_id,a.date_created,a.tracking_number,b.warranty_name,c.user_fullname, d.multiguia_warranty_flag,a.sale_order_warranty_id FROM  sale_order_warranty AS a  INNER JOIN warranty_type AS b ON a.warranty_type_id = b.warranty_type_id  INNER JOIN `user` AS c ON a.user_id = c.user_id  INNER JOIN `sale_order_header` AS d ON d.sale_order_id = a.sale_order_id WHERE  a.sale_order_id = @sale_order_id ORDER BY a.date_created DESC LIMIT 1;"
        sql.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        ' Unlike the other loaders, this one accepts a Nothing result from _GetDataTable and
        ' treats it the same as zero rows.
        Dim dtschedule As DataTable = ModelMain._GetDataTable(sql)
        Dim DTScheduleCount As Integer
        If dtschedule Is Nothing Then
            DTScheduleCount = 0
        Else
            DTScheduleCount = dtschedule.Rows.Count

        End If

        ' Row 0 is always the latest record because of ORDER BY date_created DESC LIMIT 1.
        If DTScheduleCount > 0 Then
            ' CStr throws on DBNull, so warranty_name, user_fullname, comments and
            ' warranty_type_id must be non-null. date_created goes through ToString instead, which
            ' turns a NULL into an empty string.
            WarrantyTypeNameTxt.Text = CStr(dtschedule.Rows(0)("warranty_name"))
            WarrantyCreatedByTxt.Text = CStr(dtschedule.Rows(0)("user_fullname"))
            WarrantyDatecreatedTxt.Text = dtschedule.Rows(0)("date_created").ToString
            WarrantyCommentsTxt.Text = CStr(dtschedule.Rows(0)("comments"))
            ' The label holds the warranty type id as text rather than a display name.
            WarrantyTypeLbl.Text = CStr(dtschedule.Rows(0)("warranty_type_id"))
            If IsDBNull(dtschedule.Rows(0)("multiguia_warranty_flag")) Then
                MultiguiaWarrantyChBox.Checked = False
            Else
                ' The stored value is compared with "0" under loose typing, so a flag of 3 ticks
                ' the box and shows "3", while 0 leaves it unticked. MultiguiaWarrantyQty is
                ' written only in this non-zero branch; otherwise it keeps whatever text it
                ' already had.
                If dtschedule.Rows(0)("multiguia_warranty_flag") <> "0" Then
                    MultiguiaWarrantyChBox.Checked = True
                    MultiguiaWarrantyQty.Text = CStr(dtschedule.Rows(0)("multiguia_warranty_flag"))
                Else
                    MultiguiaWarrantyChBox.Checked = False
                End If
            End If
            ' These two loaders run only when a warranty row was found, and only after all of the
            ' fields above have been set.
            _loadWarrantyLabels()
            _loadSalesOrdersWarrantys()
        Else

            ' Removing the tab by key does nothing if "TabPage4" is already gone. Nothing in these
            ' methods adds the tab back, so after one call with no warranty, the tab stays removed
            ' for the life of this form instance.
            MainTab.TabPages.RemoveByKey("TabPage4")
        End If

    End Sub
End Class
