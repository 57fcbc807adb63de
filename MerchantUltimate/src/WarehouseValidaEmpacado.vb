' Validates packed orders at a scanning station. Each scan is turned into a tracking key and a
' carrier name, based on the scan's length and content. The order lines from the last 30 days are
' then looked up, either by that key or, when the key belongs to a second label of the order,
' through shipping_label_info. The lines, or their kit components, are shown in DataGridView1 with
' the order header boxes. After that, an active sale_order_alert for the order is consumed, and
' the merchant and marketplace statuses decide whether the scan ends with an alarm and a message.
' DataGridView4 lists orders with active alerts, filtered by date range and carrier; it can also
' hold cancelled picked lines, have rows marked, and be exported to a semicolon-separated file.
' All state lives in the form's controls, and DataGridView1 keeps growing across scans until the
' clear button resets the form.
Imports MySqlConnector
Imports MerchantBLLWPF
Public Class WarehouseValidaEmpacado
    ''' <summary>
    ''' Fills the carrier filter and selects its first entry. The values are plain names, because
    ''' DisplayMember and ValueMember both point to carrier_name, so SelectedValue later yields the
    ''' text itself.
    ''' </summary>
    Private Sub WarehouseValidaEmpacado_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim sqlCmb As New MySqlCommand
        Dim dt4 As DataTable = New DataTable

        sqlCmb.CommandText = "SELECT '--Todos--' AS 'carrier_name' UNION SELECT 'me2' as 'carrier_name' UNION SELECT carrier_name FROM carrier WHERE active = 1 ORDER BY 1;"
        dt4 = ModelMain._GetDataTable(sqlCmb)
        With CarrierIdCB
            .DataSource = dt4
            .DisplayMember = "carrier_name"
            .ValueMember = "carrier_name"
            .SelectedIndex = 0
        End With

        _newBatchCode()
    End Sub

    ''' <summary>
    ''' Processes a scan that ends with Enter, in this order: strip spaces, drop text holding label
    ''' captions, derive tracking_key and carrier, look up order lines (falling back to
    ''' shipping_label_info), fill DataGridView1 and the header boxes, consume any alert, then check
    ''' statuses. Status problems either exit with the SmokeAlarm sound or throw. Every exception
    ''' lands in the Catch at the end, which plays IndustrialAlarm and shows the message.
    ''' </summary>
    Private Sub TrackingNumberTXT_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TrackingNumberTXT.KeyPress
        Dim sale_order_id_var As String
        Dim tracking_key As String
        Dim qty_tot_items As Integer
        Dim carrier_name_var As String
        Dim reference_order_number_var As String
        Dim tracking_number_exception_var As String
        Dim multiguia_flag_var As Integer
        Dim avoid_packing_count As Integer
        Dim shipping_status As String
        Dim carrier_shipping_status As String
        Dim carrier_date_tracking As String
        Dim customer_name_var As String
        Dim customer_id_var As Integer
        Dim var_prod_is_kit As Integer
        Dim status_sod_id As Integer
        Dim qty_int_items As Integer
        ' One clsConexion serves every query in this handler. Each query passes its parameters as
        ' a fresh MySqlParameter array, so sqlCmd here only carries CommandText.
        Dim sale2 As New MerchantBLLWPF.Modelos.clsConexion
        Dim sqlCmd As New MySqlCommand
        Dim dt As DataTable

        Try
            ' Only Enter triggers processing. Other keys fall through and type into the box
            ' normally, since e.Handled is never set.
            If e.KeyChar = Convert.ToChar(Keys.Enter) Then
                sqlCmd = New MySqlCommand
                ' Spaces are removed before any test, so the lengths used below count only
                ' non-space characters; e.g. 'ABC 123' becomes 'ABC123', length 6.
                TrackingNumberTXT.Text = TrackingNumberTXT.Text.Replace(" ", String.Empty)
                ' A scan containing any of these captions (case-insensitive, culture-aware) is
                ' cleared silently: no sound, no message and no lookup.
                If TrackingNumberTXT.Text.IndexOf("Peso", StringComparison.CurrentCultureIgnoreCase) >= 0 Or TrackingNumberTXT.Text.IndexOf("Zona", StringComparison.CurrentCultureIgnoreCase) >= 0 Or TrackingNumberTXT.Text.IndexOf("Servicio", StringComparison.CurrentCultureIgnoreCase) >= 0 Or TrackingNumberTXT.Text.IndexOf("Municipio", StringComparison.CurrentCultureIgnoreCase) >= 0 Or TrackingNumberTXT.Text.IndexOf("Estado", StringComparison.CurrentCultureIgnoreCase) >= 0 Or TrackingNumberTXT.Text.IndexOf("Entrega", StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                    TrackingNumberTXT.Text = String.Empty
                Else
                    Dim len_TrackingNumberTXT As Integer = TrackingNumberTXT.Text.Length


                    ' An empty box after space removal, e.g. Enter on a box holding only spaces,
                    ' skips everything and reaches the 'Guia invalida' exception at the end.
                    If len_TrackingNumberTXT <> 0 Then
                        ' The BTMKZ test runs before the length rules, so any scan containing it
                        ' keeps its full text as the key whatever its length.
                        If TrackingNumberTXT.Text.Contains("BTMKZ") Then
                            carrier_name_var = "BigTicket"
                            tracking_key = TrackingNumberTXT.Text
                        Else
                            ' Case Is >= 34 is tested first, so every scan of 34 or more
                            ' characters goes through that branch. The other cases are exact
                            ' lengths. Lengths not listed, e.g. 9, 13 or 33, fall to Case Else.
                            Select Case len_TrackingNumberTXT
                                Case Is >= 34
                                    ' In a long scan, 'orden' anywhere in the text marks iENVIOS,
                                    ' and the key becomes the trailing run of digits taken by
                                    ' IgnoraTextoiEnvios.
                                    If TrackingNumberTXT.Text.IndexOf("orden", StringComparison.CurrentCultureIgnoreCase) >= 0 Then 'iENVIOS'
                                        carrier_name_var = "iENVIOS"
                                        tracking_key = IgnoraTextoiEnvios(TrackingNumberTXT.Text)
                                    Else
                                        ' Length 36 keeps the whole scan with every apostrophe
                                        ' replaced by a hyphen, so the key still has 36
                                        ' characters.
                                        If len_TrackingNumberTXT = 36 Then 'MOOVA'
                                            tracking_key = TrackingNumberTXT.Text.Replace("'", "-")
                                            carrier_name_var = "moova"
                                        Else
                                            ' Other lengths of 34 or more take 12 characters
                                            ' starting at index 22. For a 34-character scan these
                                            ' are indices 22 to 33, the last 12 characters. For a
                                            ' 40-character scan they are the same indices, leaving
                                            ' the final 6 characters out.
                                            tracking_key = TrackingNumberTXT.Text.Substring(22, 12)
                                            carrier_name_var = "Fedex"
                                        End If
                                    End If

                                ' For 10 or 21 characters the full scan is the key, unless it
                                ' starts with 'Orden'. In that case the box itself is rewritten to
                                ' its trailing digits, which then become the key.
                                Case 10, 21
                                    If Not TrackingNumberTXT.Text.StartsWith("Orden", StringComparison.CurrentCultureIgnoreCase) Then
                                        tracking_key = TrackingNumberTXT.Text
                                        carrier_name_var = "99Min"
                                    Else
                                        carrier_name_var = "iENVIOS"
                                        TrackingNumberTXT.Text = IgnoraTextoiEnvios(TrackingNumberTXT.Text)
                                        tracking_key = TrackingNumberTXT.Text
                                    End If

                                ' Both 11-character branches keep the whole scan as the key; only
                                ' the carrier name differs. InStr is 1-based and returns 0 when
                                ' 'MXF' is absent, so > 0 means it was found.
                                Case 11
                                    If InStr(TrackingNumberTXT.Text, "MXF") > 0 Then
                                        tracking_key = TrackingNumberTXT.Text
                                        carrier_name_var = "Walmart"
                                    Else
                                        tracking_key = TrackingNumberTXT.Text
                                        carrier_name_var = "MELI"
                                    End If
                                Case 22
                                    tracking_key = TrackingNumberTXT.Text
                                    carrier_name_var = "ESTAFETA"
                                Case 30
                                    ' A 30-character scan skips its first character and keeps the
                                    ' next eight, indices 1 to 8; e.g. 'X12345678…' gives
                                    ' '12345678'.
                                    tracking_key = TrackingNumberTXT.Text.Substring(1, 8)
                                    carrier_name_var = "REDPACK"
                                Case 31
                                    ' A 31-character scan skips two characters and keeps indices 2
                                    ' to 9.
                                    tracking_key = TrackingNumberTXT.Text.Substring(2, 8)
                                    carrier_name_var = "REDPACK"
                                Case 8
                                    ' An 8-character scan is taken whole, because Substring(0, 8)
                                    ' returns the same text.
                                    tracking_key = TrackingNumberTXT.Text.Substring(0, 8)
                                    carrier_name_var = "REDPACK"

                                ' Lengths 12 and 14 pass through unchanged; only a 20-character
                                ' scan is cut, to its first 14 characters.
                                Case 12, 14, 20
                                    tracking_key = TrackingNumberTXT.Text
                                    If tracking_key.Length > 14 Then
                                        tracking_key = tracking_key.Substring(0, 14)
                                    End If
                                    carrier_name_var = "PAQUETEXPRESS"
                                Case 32
                                    tracking_key = TrackingNumberTXT.Text

                                    ' The 32 characters are regrouped as 8-4-4-4-12 with hyphens,
                                    ' giving the same 36-character layout as the length-36 branch.
                                    ' For example, '0123456789abcdef0123456789abcdef' becomes
                                    ' '01234567-89ab-cdef-0123-456789abcdef'.
                                    tracking_key = tracking_key.Substring(0, 8) & "-" & tracking_key.Substring(8, 4) & "-" & tracking_key.Substring(12, 4) & "-" & tracking_key.Substring(16, 4) & "-" & tracking_key.Substring(20, 12)

                                    carrier_name_var = "moova"
                                Case Else
                                    ' Unlisted lengths that mention 'orden' are handled as
                                    ' iENVIOS, as in the other branches. Anything else keeps the
                                    ' full scan under carrier 'Otro'.
                                    If TrackingNumberTXT.Text.IndexOf("orden", StringComparison.CurrentCultureIgnoreCase) >= 0 Then 'iENVIOS'
                                        carrier_name_var = "iENVIOS"
                                        TrackingNumberTXT.Text = IgnoraTextoiEnvios(TrackingNumberTXT.Text)
                                        tracking_key = TrackingNumberTXT.Text
                                    Else
                                        tracking_key = TrackingNumberTXT.Text
                                        carrier_name_var = "Otro"
                                    End If
                            End Select
                        End If

                        ' Returns one row per order line whose line date is within the last 30
                        ' days and whose header tracking_number or shipping_id_number equals the
                        ' key. shipping_status is replaced by the header substatus when that is
                        ' 'buffered' or 'manufacturing'. The inner joins to user and
                        ' sale_order_type drop lines whose header lacks either match.
                        ' picking_batch and adittional_batch come from one picking_list row of the
                        ' order, chosen by LIMIT 1 without ORDER BY.
                        sqlCmd.CommandText = "select 
                    	    `a`.`sale_order_detail_id` AS `sale_order_detail_id`,
	                        `a`.`sale_order_id` AS `sale_order_id`,
	                        `a`.`product_id` AS `product_id`,
	                        `c`.`supplier_id` AS `supplier_id`,
	                        `d`.`supplier_name` AS `supplier_name`,
	                        `c`.`product_name` AS `product_name`,
	                        `c`.`codebar` AS `codebar`,
	                        `c`.`reference` AS `reference`,
	                        `c`.`partnumber` AS `partnumber`,
	                        `c`.`cost_tax_inc` AS `product_unit_cost_tax_inc`,
	                        `c`.`cost_tax_exc` AS `product_cost_tax_exc`,
	                        `a`.`sale_order_status_id` AS `sale_order_detail_status_id`,
	                        `b`.`status_name` AS `sale_order_detail_status_name`,
	                        `a`.`quantity` AS `quantity`,
	                        `a`.`unit_price_tax_inc` AS `sale_unit_price_tax_inc`,
	                        `a`.`unit_price_tax_exc` AS `sale_unit_price_tax_exc`,
	                        `a`.`unit_cost_tax_inc` AS `sale_unit_cost_tax_inc`,
	                        `a`.`unit_cost_tax_exc` AS `sale_unit_cost_tax_exc`,
	                        `a`.`date_add` AS `date_add`,
	                        `a`.`flag` AS `flag`,
	                        `e`.`customer_id` AS `customer_id`,
	                        `f`.`customer_name` AS `customer_name`,
	                        `e`.`user_id` AS `user_id`,
	                        `g`.`user_name` AS `user_name`,
	                        `e`.`sale_order_type_id` AS `sale_order_type_id`,
	                        `h`.`order_sale_name` AS `sale_order_type_name`,
	                        `e`.`date_add` AS `sale_order_header_date_add`,
	                        `e`.`linio_order_number` AS `linio_order_number`,
	                        `e`.`ml_order_number` AS `ml_order_number`,
	                        `c`.`seller_sku` AS `seller_sku`,
	                        `e`.`tracking_number_exception` AS `tracking_number_exception`,
	                        `e`.`reference_order_number` AS `reference_order_number`,
	                        `e`.`channel_id` AS `channel_id`,
	                        `a`.`combination` AS `combination`,
	                        `e`.`tracking_number` AS `tracking_number`,
	                        `e`.`comments` AS `comments`,
	                        `c`.`weight` AS `weight`,
	                        `c`.`v_weight` AS `v_weight`,
	                        `c`.`height` AS `height`,
	                        `c`.`width` AS `width`,
	                        `c`.`length` AS `length`,
	                        ( CASE WHEN ( `e`.`shipping_substatus` = 'buffered' ) THEN 'buffered' WHEN ( `e`.`shipping_substatus` = 'manufacturing' ) THEN 'manufacturing' ELSE `e`.`shipping_status` END ) AS `shipping_status`,
	                        `c`.`category_id` AS `category_id`,
	                        `e`.`shipment_provider` AS `shipment_provider`,
	                        `e`.`mediation_status` AS `mediation_status`,
	                        `e`.`count_items` AS `count_items`,
	                        `e`.`location_id` AS `location_id`,
	                        `e`.`multiguia_flag` AS `multiguia_flag`,
	                        `c`.`avoid_packing_count` AS `avoid_packing_count`,
	                        `e`.`canceled_comments` AS `canceled_comments`,
	                        `c`.`product_real_cost` AS `product_real_cost`,
	                        `e`.`carrier_shipping_status` AS `carrier_shipping_status`,
                            e.carrier_date_tracking,
	                        `e`.`warehouse_id` AS `warehouse_id`,
	                        `c`.`package_quantity` AS `package_quantity`,
	                        `c`.`is_kit` AS `is_kit`,
                            (SELECT pl.batch FROM picking_list as pl WHERE pl.sale_order_id = a.sale_order_id limit 1) as 'picking_batch',
                             (SELECT pl.adittional_batch FROM picking_list as pl WHERE pl.sale_order_id = a.sale_order_id limit 1) as 'adittional_batch'
                        from `sale_order_detail` `a` 
                        left join `sale_order_status` `b` on `a`.`sale_order_status_id` = `b`.`sale_order_status_id` 
                        left join `product` `c` on `a`.`product_id` = `c`.`product_id` 
                        left join `supplier` `d` on `c`.`supplier_id` = `d`.`supplier_id` 
                        left join `sale_order_header` `e` on `a`.`sale_order_id` = `e`.`sale_order_id` 
                        left join `customer` `f` on `e`.`customer_id` = `f`.`customer_id` 
                        join `user` `g` on `e`.`user_id` = `g`.`user_id` 
                        join `sale_order_type` `h` on `h`.`sale_order_type_id` = `e`.`sale_order_type_id` WHERE a.date_add>=DATE_SUB(CURDATE(), INTERVAL 30 DAY) and (e.tracking_number = @tracking_number OR e.shipping_id_number = @tracking_number)"
                        dt = sale2.TraeDataTable(sqlCmd.CommandText, New MySqlParameter() {New MySqlParameter("@tracking_number", tracking_key)}, CommandType.Text)
                        ' Zero rows do not end the scan yet. The branch below retries through
                        ' shipping_label_info before reporting 'Guia No Existe'.
                        Dim rowCountDT As Integer = dt.Rows.Count



                        '----------------IF TRACKING NUMBER IS NOT FOUND BUT EXIST IN THE SYSTEM----------------'
                        '-Este escenario ocurre cuando un pedido tiene mas de una guia y se escanea la segunda guia
                        If rowCountDT <= 0 Then

                            ' Looks up the key among labels created in the last 30 days; only the
                            ' first returned row's sale_order_id is used.
                            sqlCmd.CommandText = "SELECT * FROM shipping_label_info WHERE tracking_number = @tracking_number and date_created>=DATE_SUB(CURDATE(), INTERVAL 30 DAY)  "

                            Dim DT1 As DataTable = sale2.TraeDataTable(sqlCmd.CommandText, New MySqlParameter() {New MySqlParameter("@tracking_number", tracking_key)}, CommandType.Text)
                            Dim rowCountDT1 As Integer

                            ' A Nothing result is treated as zero rows, which leads to the 'Guia
                            ' No Existe' exception.
                            If DT1 Is Nothing Then
                                rowCountDT1 = 0
                            Else
                                rowCountDT1 = DT1.Rows.Count
                            End If


                            If rowCountDT1 > 0 Then


                                sale_order_id_var = DT1.Rows(0).Item("sale_order_id")

                                ' Same columns as the first query, but keyed by the order id from
                                ' the label. Every line of that order from the last 30 days is
                                ' returned, whatever tracking number its header holds.
                                sqlCmd.CommandText = "select 
	                                `a`.`sale_order_detail_id` AS `sale_order_detail_id`,
	                                `a`.`sale_order_id` AS `sale_order_id`,
	                                `a`.`product_id` AS `product_id`,
	                                `c`.`supplier_id` AS `supplier_id`,
	                                `d`.`supplier_name` AS `supplier_name`,
	                                `c`.`product_name` AS `product_name`,
	                                `c`.`codebar` AS `codebar`,
	                                `c`.`reference` AS `reference`,
	                                `c`.`partnumber` AS `partnumber`,
	                                `c`.`cost_tax_inc` AS `product_unit_cost_tax_inc`,
	                                `c`.`cost_tax_exc` AS `product_cost_tax_exc`,
	                                `a`.`sale_order_status_id` AS `sale_order_detail_status_id`,
	                                `b`.`status_name` AS `sale_order_detail_status_name`,
	                                `a`.`quantity` AS `quantity`,
	                                `a`.`unit_price_tax_inc` AS `sale_unit_price_tax_inc`,
	                                `a`.`unit_price_tax_exc` AS `sale_unit_price_tax_exc`,
	                                `a`.`unit_cost_tax_inc` AS `sale_unit_cost_tax_inc`,
	                                `a`.`unit_cost_tax_exc` AS `sale_unit_cost_tax_exc`,
	                                `a`.`date_add` AS `date_add`,
	                                `a`.`flag` AS `flag`,
	                                `e`.`customer_id` AS `customer_id`,
	                                `f`.`customer_name` AS `customer_name`,
	                                `e`.`user_id` AS `user_id`,
	                                `g`.`user_name` AS `user_name`,
	                                `e`.`sale_order_type_id` AS `sale_order_type_id`,
	                                `h`.`order_sale_name` AS `sale_order_type_name`,
	                                `e`.`date_add` AS `sale_order_header_date_add`,
	                                `e`.`linio_order_number` AS `linio_order_number`,
	                                `e`.`ml_order_number` AS `ml_order_number`,
	                                `c`.`seller_sku` AS `seller_sku`,
	                                `e`.`tracking_number_exception` AS `tracking_number_exception`,
	                                `e`.`reference_order_number` AS `reference_order_number`,
	                                `e`.`channel_id` AS `channel_id`,
	                                `a`.`combination` AS `combination`,
	                                `e`.`tracking_number` AS `tracking_number`,
	                                `e`.`comments` AS `comments`,
	                                `c`.`weight` AS `weight`,
	                                `c`.`v_weight` AS `v_weight`,
	                                `c`.`height` AS `height`,
	                                `c`.`width` AS `width`,
	                                `c`.`length` AS `length`,
	                                ( CASE WHEN ( `e`.`shipping_substatus` = 'buffered' ) THEN 'buffered' WHEN ( `e`.`shipping_substatus` = 'manufacturing' ) THEN 'manufacturing' ELSE `e`.`shipping_status` END ) AS `shipping_status`,
	                                `c`.`category_id` AS `category_id`,
	                                `e`.`shipment_provider` AS `shipment_provider`,
	                                `e`.`mediation_status` AS `mediation_status`,
	                                `e`.`count_items` AS `count_items`,
	                                `e`.`location_id` AS `location_id`,
	                                `e`.`multiguia_flag` AS `multiguia_flag`,
	                                `c`.`avoid_packing_count` AS `avoid_packing_count`,
	                                `e`.`canceled_comments` AS `canceled_comments`,
	                                `c`.`product_real_cost` AS `product_real_cost`,
	                                `e`.`carrier_shipping_status` AS `carrier_shipping_status`,
                                    e.carrier_date_tracking,
	                                `e`.`warehouse_id` AS `warehouse_id`,
	                                `c`.`package_quantity` AS `package_quantity`,
	                                `c`.`is_kit` AS `is_kit`,
                                    (SELECT pl.batch FROM picking_list as pl WHERE pl.sale_order_id = a.sale_order_id limit 1) as 'picking_batch',
                                    (SELECT pl.adittional_batch FROM picking_list as pl WHERE pl.sale_order_id = a.sale_order_id limit 1) as 'adittional_batch'
                                from `sale_order_detail` `a` 
                                left join `sale_order_status` `b` on `a`.`sale_order_status_id` = `b`.`sale_order_status_id` 
                                left join `product` `c` on `a`.`product_id` = `c`.`product_id` 
                                left join `supplier` `d` on `c`.`supplier_id` = `d`.`supplier_id` 
                                left join `sale_order_header` `e` on `a`.`sale_order_id` = `e`.`sale_order_id` 
                                left join `customer` `f` on `e`.`customer_id` = `f`.`customer_id` 
                                join `user` `g` on `e`.`user_id` = `g`.`user_id` 
                                join `sale_order_type` `h` on `h`.`sale_order_type_id` = `e`.`sale_order_type_id` WHERE a.sale_order_id = @sale_order_id and a.date_add>=DATE_SUB(CURDATE(), INTERVAL 30 DAY) ;"

                                dt = sale2.TraeDataTable(sqlCmd.CommandText, New MySqlParameter() {New MySqlParameter("@sale_order_id", sale_order_id_var)}, CommandType.Text)
                                ' Header fields come from the first row, since all rows of one
                                ' order share one header. If the reload returns no rows, Rows(0)
                                ' throws and the Catch shows that message. Assigning a DBNull
                                ' column directly, e.g. a null customer_name, throws
                                ' InvalidCastException, which the Catch also reports. Only the
                                ' three status fields below are null-checked.
                                reference_order_number_var = dt.Rows(0).Item("reference_order_number")
                                tracking_number_exception_var = dt.Rows(0).Item("tracking_number_exception")
                                multiguia_flag_var = dt.Rows(0).Item("multiguia_flag")
                                avoid_packing_count = dt.Rows(0).Item("avoid_packing_count")
                                customer_name_var = dt.Rows(0).Item("customer_name")
                                customer_id_var = dt.Rows(0).Item("customer_id")
                                var_prod_is_kit = dt.Rows(0).Item("is_kit")
                                status_sod_id = dt.Rows(0).Item("sale_order_detail_status_id")
                                If IsDBNull(dt.Rows(0).Item("shipping_status")) Then
                                    shipping_status = ""
                                Else
                                    shipping_status = dt.Rows(0).Item("shipping_status")
                                End If
                                If IsDBNull(dt.Rows(0).Item("carrier_shipping_status")) Then
                                    carrier_shipping_status = ""
                                Else
                                    carrier_shipping_status = dt.Rows(0).Item("carrier_shipping_status")
                                End If
                                If IsDBNull(dt.Rows(0).Item("carrier_date_tracking")) Then
                                    carrier_date_tracking = ""
                                Else
                                    carrier_date_tracking = dt.Rows(0).Item("carrier_date_tracking").ToString
                                End If

                                ' The boxes are filled before any status check, so a scan that is
                                ' later rejected still leaves its order on screen. qty_tot_items
                                ' is still 0 here; the caption is set again after the grid loop.
                                ErrorLbl.Text = ""
                                GroupBox2.Text = "Total Items: " & qty_tot_items
                                CarrierNameTxt.Text = dt.Rows(0).Item("shipment_provider")
                                CustomerNameTxt.Text = customer_name_var
                                ReferenceOrderNumberTxt.Text = reference_order_number_var
                                SaleOrderIdTxt.Text = sale_order_id_var
                                ValidTrackingNumberTxt.Text = tracking_key
                                TrackingNumberTXT.Text = ""
                                TrackingNumberTXT.Focus()
                                StatusMKPLbl.Text = shipping_status
                                StatusMerchLbl.Text = dt.Rows(0).Item("sale_order_detail_status_name")
                                ' Shows the picking batch, plus '/' and the additional batch when
                                ' that is not null; e.g. batch 'B7' with additional batch 'A2'
                                ' shows 'B7/A2'.
                                PickingBatchTxt.Text = dt.Rows(0).Item("picking_batch") & If(IsDBNull(dt.Rows(0).Item("adittional_batch")) = True, "", "/" & dt.Rows(0).Item("adittional_batch"))
                                StatusCarrierLbl.Text = carrier_shipping_status

                                ' Kit handling reads only the first detail row: its product_id
                                ' selects the components and its quantity scales them. Each
                                ' component's quantity is P_quantity times that line quantity,
                                ' e.g. 2 per kit × 3 kits = 6. qty_int_items adds that product,
                                ' while qty_tot_items counts grid rows.
                                If var_prod_is_kit = 1 Then
                                    Dim dsKit As DataSet = ModelWarehouse._getKitItems(dt.Rows(0).Item("product_id"))

                                    For Each row1 As DataRow In dsKit.Tables(0).Rows
                                        ' On this path components come from _getKitItems, and only
                                        ' table 0 of the returned DataSet is read. Numbers are
                                        ' converted to text to fit the String array of the grid
                                        ' row.
                                        Dim row As String() = {row1.Item("P_kit_product_id"), row1.Item("seller_sku"), row1.Item("product_name"), row1.Item("P_quantity") * dt.Rows(0).Item("quantity"), row1.Item("codebar"), sale_order_id_var, tracking_key, dt.Rows(0).Item("sale_order_detail_status_name"), shipping_status, carrier_shipping_status, carrier_date_tracking}
                                        DataGridView1.Rows.Add(row)

                                        qty_tot_items = qty_tot_items + 1
                                        qty_int_items = qty_int_items + (row1.Item("P_quantity") * dt.Rows(0).Item("quantity"))
                                    Next
                                Else
                                    ' Without a kit, every detail row becomes one grid row. The
                                    ' status-name column still comes from the first row for all of
                                    ' them.
                                    For Each row As DataRow In dt.Rows
                                        Dim row_kitfalse As String() = {row.Item("product_id"), row.Item("seller_sku"), row.Item("product_name"), row.Item("quantity"), row.Item("codebar"), sale_order_id_var, tracking_key, dt.Rows(0).Item("sale_order_detail_status_name"), shipping_status, carrier_shipping_status, carrier_date_tracking}
                                        DataGridView1.Rows.Add(row_kitfalse)

                                        qty_tot_items = qty_tot_items + 1
                                        qty_int_items = qty_int_items + row.Item("quantity")
                                    Next
                                End If

                                ModelWarehouse._loadSaleStatusTrack(sale_order_id_var)
                                GroupBox2.Text = "Total Items: " & qty_tot_items

                                Dim strAlert As String
                                ' _searchAlert returns the string '0' when no active alert exists
                                ' for this order and key. Otherwise it has already cleared the
                                ' alert in the database and returns its reason, which is shown
                                ' before DataGridView4 is reloaded. Processing continues, so a
                                ' later status message or exception replaces this text in
                                ' ErrorLbl.
                                strAlert = _searchAlert(sale_order_id_var, tracking_key)
                                If strAlert <> "0" Then
                                    ErrorLbl.Text = strAlert
                                    TrackingNumberTXT.Text = ""
                                    TrackingNumberTXT.Focus()
                                    _SearEmpacados()
                                End If

                                ' The checks run in a fixed order: detail status 5 throws, Printed
                                ' and status 11 exit with SmokeAlarm, and only then is the
                                ' marketplace status tested. An order failing several checks
                                ' reports only the first. A throw goes through the Catch, which
                                ' plays IndustrialAlarm and reloads DataGridView4; Exit Sub leaves
                                ' DataGridView4 as it is.
                                If status_sod_id = 5 Then
                                    Throw New System.Exception("Pedido Cancelado Merch")
                                End If

                                If status_sod_id = SaleOrderDetailStatus.Printed Then
                                    My.Computer.Audio.Play(My.Resources.SmokeAlarm, AudioPlayMode.Background)
                                    ErrorLbl.Text = "Pedido sin Empacar"
                                    TrackingNumberTXT.Text = ""
                                    TrackingNumberTXT.Focus()
                                    Exit Sub
                                End If

                                If status_sod_id = 11 Then
                                    My.Computer.Audio.Play(My.Resources.SmokeAlarm, AudioPlayMode.Background)
                                    ErrorLbl.Text = "Pedido previamente Embarcado"
                                    TrackingNumberTXT.Text = ""
                                    TrackingNumberTXT.Focus()
                                    Exit Sub
                                End If

                                ' The match is exact, so only these five spellings stop the scan
                                ' on this path, the same ones as the main path below.
                                If shipping_status = "CANCELED" Or shipping_status = "canceled" Or shipping_status = "cancelled" Or shipping_status = "CLOSED" Or shipping_status = "REFUNDED" Then
                                    Throw New Exception("Pedido Cancelado MKP")
                                End If

                            Else
                                ' Reached when neither the order query nor the label table knows
                                ' the key within 30 days.
                                Throw New Exception("Guia No Existe")
                            End If

                        Else 'ROWS ARE FOUND 
                            ' Same field extraction as the label path, from the first row of the
                            ' tracking-number query. Here the grid is filled before the header
                            ' boxes, and kits are expanded with _getKitItemsWoStock instead of
                            ' _getKitItems.
                            sale_order_id_var = dt.Rows(0).Item("sale_order_id")
                            reference_order_number_var = dt.Rows(0).Item("reference_order_number")
                            tracking_number_exception_var = dt.Rows(0).Item("tracking_number_exception")
                            avoid_packing_count = dt.Rows(0).Item("avoid_packing_count")
                            multiguia_flag_var = dt.Rows(0).Item("multiguia_flag")
                            customer_name_var = dt.Rows(0).Item("customer_name")
                            customer_id_var = dt.Rows(0).Item("customer_id")
                            var_prod_is_kit = dt.Rows(0).Item("is_kit")
                            status_sod_id = dt.Rows(0).Item("sale_order_detail_status_id")
                            If IsDBNull(dt.Rows(0).Item("shipping_status")) Then
                                shipping_status = ""
                            Else
                                shipping_status = dt.Rows(0).Item("shipping_status")
                            End If
                            If IsDBNull(dt.Rows(0).Item("carrier_shipping_status")) Then
                                carrier_shipping_status = ""
                            Else
                                carrier_shipping_status = dt.Rows(0).Item("carrier_shipping_status")
                            End If
                            If IsDBNull(dt.Rows(0).Item("carrier_date_tracking")) Then
                                carrier_date_tracking = ""
                            Else
                                carrier_date_tracking = dt.Rows(0).Item("carrier_date_tracking").ToString
                            End If

                            If var_prod_is_kit = 1 Then
                                ' Component quantities are scaled by the first line's quantity,
                                ' exactly as on the label path.
                                Dim dsKit As DataSet = ModelWarehouse._getKitItemsWoStock(dt.Rows(0).Item("product_id"))

                                For Each row1 As DataRow In dsKit.Tables(0).Rows
                                    Dim row As String() = {row1.Item("P_kit_product_id"), row1.Item("seller_sku"), row1.Item("product_name"), row1.Item("P_quantity") * dt.Rows(0).Item("quantity"), row1.Item("codebar"), sale_order_id_var, tracking_key, dt.Rows(0).Item("sale_order_detail_status_name"), shipping_status, carrier_shipping_status, carrier_date_tracking}
                                    DataGridView1.Rows.Add(row)

                                    qty_tot_items = qty_tot_items + 1
                                    qty_int_items = qty_int_items + (row1.Item("P_quantity") * dt.Rows(0).Item("quantity"))
                                Next
                            Else
                                For Each row As DataRow In dt.Rows
                                    Dim row_nokit As String() = {row.Item("product_id"), row.Item("seller_sku"), row.Item("product_name"), row.Item("quantity"), row.Item("codebar"), sale_order_id_var, tracking_key, dt.Rows(0).Item("sale_order_detail_status_name"), shipping_status, carrier_shipping_status, carrier_date_tracking}
                                    DataGridView1.Rows.Add(row_nokit)

                                    qty_tot_items = qty_tot_items + 1
                                    qty_int_items = qty_int_items + row.Item("quantity")
                                Next
                            End If

                            ErrorLbl.Text = ""
                            GroupBox2.Text = "Total Items: " & qty_tot_items
                            CarrierNameTxt.Text = dt.Rows(0).Item("shipment_provider")
                            CustomerNameTxt.Text = customer_name_var
                            ReferenceOrderNumberTxt.Text = reference_order_number_var
                            SaleOrderIdTxt.Text = sale_order_id_var
                            ValidTrackingNumberTxt.Text = tracking_key
                            TrackingNumberTXT.Text = ""
                            TrackingNumberTXT.Focus()
                            StatusMKPLbl.Text = shipping_status
                            StatusMerchLbl.Text = dt.Rows(0).Item("sale_order_detail_status_name")
                            PickingBatchTxt.Text = dt.Rows(0).Item("picking_batch") & If(IsDBNull(dt.Rows(0).Item("adittional_batch")) = True, "", "/" & dt.Rows(0).Item("adittional_batch"))
                            StatusCarrierLbl.Text = carrier_shipping_status

                            ModelWarehouse._loadSaleStatusTrack(sale_order_id_var)

                            Dim strAlert As String
                            strAlert = _searchAlert(sale_order_id_var, tracking_key)
                            If strAlert <> "0" Then
                                ErrorLbl.Text = strAlert
                                TrackingNumberTXT.Text = ""
                                TrackingNumberTXT.Focus()
                                _SearEmpacados()
                            End If

                            ' The message omits the 'Merch' suffix used on the label path, so the
                            ' text shows which lookup found the order.
                            If status_sod_id = 5 Then
                                Throw New System.Exception("Pedido Cancelado")
                            End If

                            If status_sod_id = SaleOrderDetailStatus.Printed Then
                                My.Computer.Audio.Play(My.Resources.SmokeAlarm, AudioPlayMode.Background)
                                ErrorLbl.Text = "Pedido sin Empacar"
                                TrackingNumberTXT.Text = ""
                                TrackingNumberTXT.Focus()
                                Exit Sub
                            End If

                            If status_sod_id = 11 Then
                                My.Computer.Audio.Play(My.Resources.SmokeAlarm, AudioPlayMode.Background)
                                ErrorLbl.Text = "Pedido previamente Embarcado"
                                TrackingNumberTXT.Text = ""
                                TrackingNumberTXT.Focus()
                                Exit Sub
                            End If

                            If shipping_status = "CANCELED" Or shipping_status = "canceled" Or shipping_status = "cancelled" Or shipping_status = "CLOSED" Or shipping_status = "REFUNDED" Then
                                Throw New Exception("Pedido Cancelado")
                            End If
                        End If

                    Else
                        ' Only an input that is empty after space removal reaches this exception.
                        Throw New Exception("Guia invalida")
                    End If

                End If




            End If
        Catch ex As Exception
            ' Every exception from the branches above ends here. The message becomes the visible
            ' error, the box is cleared for the next scan, and DataGridView4 is rebuilt from the
            ' alert query. If _SearEmpacados itself throws, that exception is not caught and
            ' leaves the event handler.
            My.Computer.Audio.Play(My.Resources.IndustrialAlarm, AudioPlayMode.Background)
            ErrorLbl.Text = ex.Message
            TrackingNumberTXT.Text = ""
            TrackingNumberTXT.Focus()
            _SearEmpacados()
            Exit Sub

        End Try
    End Sub

    ''' <summary>
    ''' Records one packed product per (sale_order_id, product_id, batch) triple. It counts existing
    ''' packing_validator rows for that triple and inserts only when there are none, so repeated
    ''' calls with the same triple add nothing. Parameters are untyped Objects passed straight into
    ''' the query values.
    ''' </summary>
    Private Sub _addPackingValidator(batch, sale_order_id, product_id, seller_sku, quantity, tracking_number, pickinglist_batch, merch_status, mkp_status)
        Dim sqlCmd As New MySqlCommand
        Dim sqlCmd2 As New MySqlCommand

        Dim sale As New MerchantBLLWPF.Modelos.clsConexion
        sqlCmd.CommandText = "SELECT COUNT(*) FROM packing_validator WHERE sale_order_id = @sale_order_id AND product_id = @product_id and batch = @batch;"
        Dim count_dt As DataTable = sale.TraeDataTable(sqlCmd.CommandText, New MySqlParameter() {New MySqlParameter("@sale_order_id", sale_order_id), New MySqlParameter("@product_id", product_id), New MySqlParameter("@batch", batch)}, CommandType.Text)
        ' A Nothing or empty count result is taken as 0 existing rows.
        Dim exist As Integer = If(count_dt Is Nothing OrElse count_dt.Rows.Count = 0, 0, Convert.ToInt32(count_dt.Rows(0).Item(0)))

        ' The empty Then branch leaves an existing row untouched; only a count of 0 reaches the
        ' insert.
        If exist > "0" Then
        Else
            ' `key` is written as NULL and date_created as the server's NOW(); every other value
            ' is a parameter. Integer.Parse on UserID_lbl throws FormatException for non-numeric
            ' text, before anything is inserted.
            sqlCmd2.CommandText = "INSERT INTO packing_validator(`key`,batch,sale_order_id,product_id,seller_sku,quantity,tracking_number,pickinglist_batch,merch_status,mkp_status,date_created,user_id) 
                                    VALUES(NULL,@batch,@sale_order_id,@product_id,@seller_sku,@quantity,@tracking_number,@pickinglist_batch,@merch_status,@mkp_status,NOW(),@user_id)"
            sqlCmd2.Parameters.AddWithValue("@batch", batch)
            sqlCmd2.Parameters.AddWithValue("@sale_order_id", sale_order_id)
            sqlCmd2.Parameters.AddWithValue("@product_id", product_id)
            sqlCmd2.Parameters.AddWithValue("@seller_sku", seller_sku)
            sqlCmd2.Parameters.AddWithValue("@quantity", quantity)
            sqlCmd2.Parameters.AddWithValue("@tracking_number", tracking_number)
            sqlCmd2.Parameters.AddWithValue("@pickinglist_batch", pickinglist_batch)
            sqlCmd2.Parameters.AddWithValue("@merch_status", merch_status)
            sqlCmd2.Parameters.AddWithValue("@mkp_status", mkp_status)
            sqlCmd2.Parameters.AddWithValue("@user_id", Integer.Parse(MDIParent1.UserID_lbl.Text))
            ModelMain._InsertUpdateData(sqlCmd2)
        End If
    End Sub

    ''' <summary>
    ''' Consumes the active alert for an order and tracking number, returning '0' when none exists.
    ''' When at least one row with alert = 1 exists, the UPDATE sets alert = 0 and stamps date_found
    ''' and user_id_found on every row for that order and tracking number. It then returns the first
    ''' row's alert_reason as read.
    ''' </summary>
    Private Function _searchAlert(sale_order_id, tracking_number)
        Dim sale As New MerchantBLLWPF.Modelos.clsConexion
        Dim sqlCmd As New MySqlCommand
        Dim alert_dt As DataTable = sale.TraeDataTable("SELECT alert_reason FROM sale_order_alert WHERE sale_order_id = @sale_order_id and tracking_number = @tracking_number and alert = 1;", New MySqlParameter() {New MySqlParameter("@sale_order_id", sale_order_id), New MySqlParameter("@tracking_number", tracking_number)}, CommandType.Text)
        If alert_dt.Rows.Count = 0 Then
            Return "0"
        Else
            ' Integer.Parse runs before the SQL text is built. A non-numeric UserID_lbl throws
            ' FormatException, and the alert stays active; otherwise the number goes in as a
            ' quoted literal.
            sqlCmd.CommandText = "UPDATE sale_order_alert SET alert = 0, date_found = NOW(), user_id_found = '" & Integer.Parse(MDIParent1.UserID_lbl.Text) & "' WHERE sale_order_id = @sale_order_id and tracking_number = @tracking_number;"
            sqlCmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
            sqlCmd.Parameters.AddWithValue("@tracking_number", tracking_number)
            ModelMain._InsertUpdateData(sqlCmd)
            Return (alert_dt.Rows.Item(0).Item("alert_reason"))
        End If
    End Function

    ''' <summary>
    ''' Returns False when a shipping record already exists for the label, and True otherwise. A row
    ''' in m_order_shipping for the number within the last 30 days gives False at once. Otherwise
    ''' only PAQUETEXPRESS gets further checks; every other carrier returns True.
    ''' </summary>
    Private Function _validTrackingNumber(tracking_number As String, carrier As String)
        Dim sqlCmd As New MySqlCommand
        Dim sqlCmd2 As New MySqlCommand
        'Analizamos si la guia ya se imprimio'
        sqlCmd.CommandText = "SELECT COUNT(id) FROM m_order_shipping WHERE tracking_number = @tracking_number and date_created>=DATE_SUB(CURDATE(), INTERVAL 30 DAY) "
        Dim count_dt As DataTable = New MerchantBLLWPF.Modelos.clsConexion().TraeDataTable(sqlCmd.CommandText, New MySqlParameter() {New MySqlParameter("@tracking_number", tracking_number)}, CommandType.Text)
        Dim exist As Integer = If(count_dt Is Nothing OrElse count_dt.Rows.Count = 0, 0, Convert.ToInt32(count_dt.Rows(0).Item(0)))

        If exist > "0" Then
            'SE IMPRIMIO LA GENERAMOS NEVAMENTE'
            Return (False)
        Else
            'SI NO SE IMPRIMIO ANALIZAMOS EL ESCENARIO DE PAQUETEXPRESS'
            If carrier = "PAQUETEXPRESS" Then
                ' For PAQUETEXPRESS, the label's order is found in shipping_label_info; no label
                ' gives True. Otherwise the first other tracking number of that order is checked
                ' in m_order_shipping, with no date limit. Example: order 10 has labels T1
                ' (scanned) and T2. If T2 has a shipping record the result is False; if not, or if
                ' there is no T2, it is True.
                Dim sale As New MerchantBLLWPF.Modelos.clsConexion
                Dim label_dt As DataTable = sale.TraeDataTable("SELECT sale_order_id FROM shipping_label_info WHERE tracking_number = @tracking_number", New MySqlParameter() {New MySqlParameter("@tracking_number", tracking_number)}, CommandType.Text)
                If label_dt.Rows.Count = 0 Then
                    Return (True)
                Else
                    label_dt = sale.TraeDataTable("SELECT tracking_number FROM shipping_label_info WHERE sale_order_id = @sale_order_id AND tracking_number <> @tracking_number", New MySqlParameter() {New MySqlParameter("@sale_order_id", label_dt.Rows(0).Item("sale_order_id")), New MySqlParameter("@tracking_number", tracking_number)}, CommandType.Text)
                    If label_dt.Rows.Count = 0 Then
                        Return (True)
                    Else
                        label_dt = sale.TraeDataTable("SELECT COUNT(id) FROM m_order_shipping WHERE tracking_number = @tracking_number", New MySqlParameter() {New MySqlParameter("@tracking_number", label_dt.Rows(0).Item("tracking_number"))}, CommandType.Text)
                        If label_dt.Rows.Count = 0 Then
                            Return (True)
                        Else
                            If label_dt.Rows(0).Item(0) > 0 Then
                                Return (False)
                            Else
                                Return (True)
                            End If
                        End If
                    End If
                End If
            Else
                'PARA EL RESTO DE LAS PAQUETERIAS SI NO ENCUENTRO LA GUIAS ES PORQUE NO SE HA GENERADO SE GENERA NVAMENTE'
                Return (True)
            End If

        End If

    End Function
    ''' <summary>
    ''' Keeps the trailing digits of a scan: it walks back from the end to the last non-digit
    ''' character and returns everything after it. For example, 'Orden:98765' finds ':' at index 5
    ''' and returns '98765'.
    ''' </summary>
    Private Function IgnoraTextoiEnvios(ByVal codigo As String) As String
        Dim posicion As Byte
        Dim longitud As Integer = (codigo.Length) - 1

        For i As Integer = longitud To 0 Step -1
            If Not IsNumeric(codigo.Chars(i)) Then
                posicion = i
                Exit For
            End If
        Next
        Return codigo.Substring(posicion + 1)
    End Function

    ''' <summary>
    ''' True when shipping_label_info links this tracking number to this order at least once. A
    ''' Nothing or empty result counts as zero and gives False. Unlike the scan lookups, this query
    ''' has no 30-day limit.
    ''' </summary>
    Private Function _validMultiguia(var_trackig_number, sale_order_id)
        Dim sqlcmd As New MySqlCommand

        sqlcmd.CommandText = "SELECT count(sale_order_id) FROM shipping_label_info WHERE tracking_number = @tracking_number and sale_order_id = @sale_order_id;"
        Dim count_dt As DataTable = New MerchantBLLWPF.Modelos.clsConexion().TraeDataTable(sqlcmd.CommandText, New MySqlParameter() {New MySqlParameter("@tracking_number", var_trackig_number), New MySqlParameter("@sale_order_id", sale_order_id)}, CommandType.Text)
        Dim exist As Integer = If(count_dt Is Nothing OrElse count_dt.Rows.Count = 0, 0, Convert.ToInt32(count_dt.Rows(0).Item(0)))
        If exist > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Starts a fresh session: both grids and the order header boxes are cleared, and the scan box
    ''' is made editable again.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        _clearAlerts()

    End Sub


    ''' <summary>
    ''' Randomize seeds Rnd from the system timer, and Rnd returns a value in [0, 1). So Int(max *
    ''' Rnd() + 1) lies between 1 and 100000 inclusive; e.g. Rnd = 0.5 gives 50001. The number is
    ''' kept in the local keyGeneric.
    ''' </summary>
    Private Sub _newBatchCode()
        Randomize()

        Dim max As Integer
        max = 100000
        Dim keyGeneric As Integer = Int((max * Rnd()) + 1)

    End Sub

    ''' <summary>
    ''' Adds to DataGridView4 the picked lines of cancelled orders. These are picking_list rows from
    ''' the last month in warehouse 34, with detail status 7 or 2, whose header shipping_status is
    ''' one of the five cancel spellings the scan handler checks. The grid is not cleared first, so
    ''' a second call adds the same rows again.
    ''' </summary>
    Private Sub _loadCancelOrders()
        Dim sqlCmd5 As New MySqlCommand
        Dim dt5 As DataTable
        Dim rowCount As Integer

        Dim pickingListID As String
        Dim adittionalBatch As String
        Dim sale_order_id As Integer 'Se agrego 
        Dim reference_orden_number As String
        Dim soh_shippingstatus As String 'Se agrego
        Dim sod_statusname As String
        Dim soh_carriershippingstatus As String 'Se agrego 
        Dim product_id As Integer 'Se agrego 
        Dim seller_sku As String
        Dim quantity As Integer
        Dim customer_name As String

        ' Besides the columns copied to the grid, the subqueries compute stock at location 398,
        ' the newest tracking dates for statuses 6, 7 and 11, the first m_order_shipping date, and
        ' whether a packing_validator row exists. DATEDIFF(sod.date_add, NOW()) is negative for
        ' past lines; a line added 3 days ago gives -3.
        sqlCmd5.CommandText = "SELECT
                                    pl.batch,
                                    pl.adittional_batch,
                                    pl.sale_order_id,
                                    soh.reference_order_number,
                                    sos.status_name,
                                    sod.sale_order_status_id,
                                    soh.shipping_status,
                                    soh.carrier_shipping_status,
                                    soh.carrier_date_tracking,
                                    sod.product_id,
                                    p.seller_sku,
                                    s.supplier_name,
                                    sod.quantity,
                                    (SELECT
		                                    SUM(a.quantity) as 'total_inv'
	                                    FROM
		                                    product_location AS a
		                                    INNER JOIN product AS b ON a.product_id = b.product_id
		                                    INNER JOIN mu_v_locationinfo as c on c.location_id = a.location_id
                                    WHERE  a.product_id = sod.product_id
                                    and a.location_id in (398)) as 'tot_inv',
                                    p.codebar,
                                    c.customer_name,
                                    soh.shipping_type,
                                    soh.tracking_number,
                                    soh.shipment_provider,
                                    sod.date_add,
                                    (SELECT xt.date_created FROM sale_order_tracking as xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id = 6 ORDER BY xt.date_created DESC LIMIT 1) as date_assigned,
                                    (SELECT xt.date_created FROM sale_order_tracking as xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id = 7 ORDER BY xt.date_created DESC LIMIT 1) as date_printed,
                                    (SELECT xt.date_created FROM m_order_shipping as xt WHERE xt.sale_order_id = soh.sale_order_id ORDER BY xt.date_created asc LIMIT 1) as date_packed,
                                    (SELECT xt.date_created FROM sale_order_tracking as xt WHERE xt.sale_order_id = soh.sale_order_id AND xt.sale_order_status_id = 11 ORDER BY xt.date_created DESC LIMIT 1) as date_shipped,
                                    DATEDIFF(sod.date_add,NOW()) as 'days_delayed',
                                    (SELECT pv.sale_order_id FROM packing_validator as pv WHERE pv.sale_order_id = pl.sale_order_id LIMIT 1) as 'packing_validador'
                                    FROM
                                    picking_list as pl

                                    INNER JOIN sale_order_detail as sod on (sod.sale_order_id = pl.sale_order_id)
                                    INNER JOIN sale_order_header as soh on (soh.sale_order_id = pl.sale_order_id)
                                    INNER JOIN sale_order_status as sos on (sod.sale_order_status_id = sos.sale_order_status_id)
                                    INNER JOIN customer as c on (c.customer_id = soh.customer_id)
                                    INNER JOIN product as p on (p.product_id = sod.product_id)
                                    INNER JOIN supplier as s on (s.supplier_id = p.supplier_id)
                                    WHERE 
                                    pl.date_created>=(DATE_SUB(CURDATE(), INTERVAL 1 MONTH)) -- and pl.date_created<=NOW()
                                    AND pl.warehouse_id = 34
                                    AND sod.sale_order_status_id in (7,2)
                                    AND soh.shipping_status in ('CANCELED', 'canceled','cancelled','CLOSED','REFUNDED')
                                    ORDER BY p.seller_sku"
        dt5 = ModelMain._GetDataTable(sqlCmd5)
        rowCount = dt5.Rows.Count

        If dt5 Is Nothing Then
            rowCount = 0
        Else
            rowCount = dt5.Rows.Count
        End If

        ' With no rows nothing is added, and GroupBox7 keeps its previous caption.
        If rowCount > 0 Then
            GroupBox7.Text = "Total Cancelados: " & rowCount

            For Each row As DataRow In dt5.Rows
                pickingListID = row.Item("batch")
                ' Only carrier_shipping_status defaults to an empty string when null. A DBNull in
                ' any other copied column, such as adittional_batch or reference_order_number,
                ' throws InvalidCastException here.
                adittionalBatch = row.Item("adittional_batch") 'Se agrego 
                sale_order_id = row.Item("sale_order_id") 'Se agrego 
                reference_orden_number = row.Item("reference_order_number")
                sod_statusname = row.Item("status_name")
                soh_shippingstatus = row.Item("shipping_status") 'Se agrego 
                If IsDBNull(row.Item("carrier_shipping_status")) Then
                    soh_carriershippingstatus = ""
                Else
                    soh_carriershippingstatus = row.Item("carrier_shipping_status") 'Se agrego 
                End If

                product_id = row.Item("product_id") 'Se agrego 
                seller_sku = row.Item("seller_sku")
                quantity = row.Item("quantity")
                customer_name = row.Item("customer_name")

                ' The first value fills the check column read by _searchgridCancel and the export.
                ' Because the array is String(), that cell and the numeric ids are stored as text,
                ' e.g. 'False'.
                Dim row1 As String() = {False, pickingListID, adittionalBatch, sale_order_id, reference_orden_number, sod_statusname, soh_shippingstatus, soh_carriershippingstatus, product_id, seller_sku, quantity, customer_name}
                DataGridView4.Rows.Add(row1)
            Next

        Else
        End If
    End Sub

    ''' <summary>
    ''' Marks the first DataGridView4 row whose g4_sale_order_id text equals sale_order_id. The row
    ''' turns light green, its chk cell is set True, and the grid scrolls to and selects it. All
    ''' rows are then recounted, so the caption shows the total and the checked count, e.g. 'Total
    ''' Cancelados: 12 / Encontrados: 3'. An id with no matching row changes only the caption.
    ''' </summary>
    Private Sub _searchgridCancel(sale_order_id)
        Dim RowNumCanc As Integer
        Dim cantCanc As Integer

        For RowNumCanc = 0 To DataGridView4.RowCount - 1
            If DataGridView4.Rows(RowNumCanc).Cells("g4_sale_order_id").Value.ToString = sale_order_id Then
                DataGridView4.Rows(RowNumCanc).DefaultCellStyle.BackColor = Color.LightGreen
                DataGridView4.Rows(RowNumCanc).Cells("chk").Value = True
                DataGridView4.FirstDisplayedScrollingRowIndex = RowNumCanc
                DataGridView4.CurrentCell = DataGridView4.Rows(RowNumCanc).Cells("g4_sale_order_id")
                Exit For
            End If
        Next

        cantCanc = 0
        For x = 0 To (DataGridView4.RowCount - 1)
            If DataGridView4.Rows(x).Cells("chk").Value = True Then
                cantCanc = cantCanc + 1
            End If

        Next
        GroupBox7.Text = "Total Cancelados: " & DataGridView4.Rows.Count & " / Encontrados: " & cantCanc

    End Sub

    ''' <summary>
    ''' Clears the scan box, makes it editable and focuses it, and clears the error label and both
    ''' grids. The header boxes go back to '...' or empty; the carrier and date filters keep their
    ''' values.
    ''' </summary>
    Private Sub _clearAlerts()
        TrackingNumberTXT.Text = ""
        TrackingNumberTXT.ReadOnly = False
        TrackingNumberTXT.Focus()
        ErrorLbl.Text = ""

        DataGridView1.Rows.Clear()
        DataGridView4.Rows.Clear()
        CustomerNameTxt.Text = "..."
        CarrierNameTxt.Text = "..."
        ReferenceOrderNumberTxt.Text = "..."
        SaleOrderIdTxt.Text = ""
        ValidTrackingNumberTxt.Text = ""
        PickingBatchTxt.Text = ""

    End Sub

    Private Sub ChkPalletBatch_CheckedChanged(sender As Object, e As EventArgs)
        Dim ChkPalletBatch As Boolean
        If ChkPalletBatch Then
            GroupBox1.Dock = DockStyle.Fill
        Else
            GroupBox1.Dock = DockStyle.Fill
        End If
    End Sub

    ''' <summary>
    ''' Writes the checked rows of DataGridView4 to a semicolon-separated text file under
    ''' C:\MerchantExport, creating the folder if it is missing, then opens the folder. The first
    ''' line holds the column names. Each later line is one row whose first cell evaluates to True.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim today_ As DateTime = DateTime.Now
        Dim path As String = "C:\MerchantExport"

        If System.IO.Directory.Exists(path) = False Then System.IO.Directory.CreateDirectory(path)

        ' The file name joins the date and time down to the second, padded, e.g.
        ' "20240115100309", and CreateText overwrites an existing file of that name.
        Dim objWriter As System.IO.StreamWriter = System.IO.File.CreateText(path & "\pedidos_Escaneados_" & today_.ToString("yyyyMMddHHmmss") & ".txt")
        Dim divider As String = ";"
        Dim cellValue As String
        Dim i, colCont As Integer
        Dim var_txtoutput As String = ""
        Dim header As Boolean = True
        Dim lastCol As Integer = DataGridView4.Columns.Count - 1

        If header Then
            ' Separators are removed rather than quoted, so 'A;B' is written as 'AB' and every
            ' line keeps exactly lastCol + 1 fields. No separator follows the last field.
            For i = 0 To lastCol
                var_txtoutput += Replace(DataGridView4.Columns(i).Name, divider, "") & IIf(i < lastCol, divider, "")
            Next

            objWriter.WriteLine(var_txtoutput)
        End If

        For rows = 0 To DataGridView4.Rows.Count - 1
            If DataGridView4.Rows(rows).Cells(0).Value Then
                var_txtoutput = ""
                For colCont = 0 To lastCol
                    ' DBNull or Nothing cells are written as 'NA'. CR and LF are stripped so that
                    ' each grid row stays on one line of the file.
                    If IsDBNull(DataGridView4.Rows(rows).Cells(colCont).Value) = True Or IsNothing(DataGridView4.Rows(rows).Cells(colCont).Value) Then
                        var_txtoutput += Replace("NA", divider, "") & IIf(colCont < lastCol, divider, "")
                    Else
                        cellValue = DataGridView4.Rows(rows).Cells(colCont).Value.ToString
                        cellValue = cellValue.Replace(vbCr, "") 'para quitar el caracter
                        cellValue = cellValue.Replace(vbLf, "") 'para quitar el salto de línea
                        var_txtoutput += Replace(cellValue, divider, "") & IIf(colCont < lastCol, divider, "")
                    End If
                Next

                objWriter.WriteLine(var_txtoutput)
            End If

        Next
        ' Closing the writer flushes the file before the message box and before the folder opens.
        objWriter.Close()
        MsgBox("Se exporto correctamente")
        Process.Start("C:\MerchantExport")

    End Sub

    ''' <summary>
    ''' Reloads the alert list with the current date and carrier filters.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        _SearEmpacados()
    End Sub

    ''' <summary>
    ''' Rebuilds DataGridView4 from active order alerts: one grid row per order line for each active
    ''' alert of that order, filtered by the form's date and carrier settings. The scan handler
    ''' calls it after consuming an alert and from its Catch, so the list drops alerts that
    ''' _searchAlert has just cleared.
    ''' </summary>
    Sub _SearEmpacados()
        Dim SOiD, EstatusMerch, Estatus, Sku, customer_name, shipment_provider, alert_tracking_number As String
        Dim SkuEtiqueta, quantity, SkuItem As String

        Dim dt As DataTable
        Dim sqlCmd As New MySqlCommand

        ' The grid is cleared and unbound before refilling, because Rows.Add works only on an
        ' unbound grid.
        DataGridView4.Rows.Clear()
        DataGridView4.DataSource = Nothing

        MDIParent1.MDIMessage_lbl.Text = "Ejecutando query..."

        ' Convert.ToDateTime parses the pickers' displayed text with the current culture. Both
        ' dates are reformatted as zero-padded yyyy-MM-dd, so comparing them as strings orders
        ' them like dates; e.g. day '09' sorts before '10'.
        Dim paqueteriaSel As String = CarrierIdCB.SelectedValue.ToString
        Dim FechaIni As Date = Convert.ToDateTime(DateTimePicker1.Text)
        Dim vFechaIni As String = String.Format("{0:yyyy-MM-dd}", FechaIni)
        Dim FechaFin As Date = Convert.ToDateTime(DateTimePicker2.Text)
        Dim vFechaFin As String = String.Format("{0:yyyy-MM-dd}", FechaFin)


        ' sale_order_header is joined twice, as soh and e, on the same key, so both
        ' shipping_status columns hold the same value. The 'me2' filter uses soh.shipping_type,
        ' while the other carrier filter uses e.shipment_provider. The inner join to
        ' sale_order_alert keeps only orders with an alert, and the filters below are appended to
        ' the WHERE.
        sqlCmd.CommandText = "SELECT	`a`.`sale_order_detail_id` AS `sale_order_detail_id`,
	                            `a`.`sale_order_id` AS `sale_order_id`,
	                            b.status_name,
	                            ( CASE WHEN ( `soh`.`shipping_substatus` = 'buffered' ) THEN 'buffered' WHEN ( `soh`.`shipping_substatus` = 'manufacturing' ) THEN 'manufacturing' ELSE `soh`.`shipping_status` END ) AS `shipping_status`,
	                            `a`.`product_id` AS `product_id`,
	                            `c`.`supplier_id` AS `supplier_id`,
	                            `d`.`supplier_name` AS `supplier_name`,
	                            `c`.`product_name` AS `product_name`,
	                            `c`.`codebar` AS `codebar`,
	                            `c`.`reference` AS `reference`,
	                            `c`.`partnumber` AS `partnumber`,
	                            `c`.`cost_tax_inc` AS `product_unit_cost_tax_inc`,
	                            `c`.`cost_tax_exc` AS `product_cost_tax_exc`,
	                            `a`.`sale_order_status_id` AS `sale_order_detail_status_id`,
	                            `b`.`status_name` AS `sale_order_detail_status_name`,
	                            `a`.`quantity` AS `quantity`,
	                            `a`.`unit_price_tax_inc` AS `sale_unit_price_tax_inc`,
	                            `a`.`unit_price_tax_exc` AS `sale_unit_price_tax_exc`,
	                            `a`.`unit_cost_tax_inc` AS `sale_unit_cost_tax_inc`,
	                            `a`.`unit_cost_tax_exc` AS `sale_unit_cost_tax_exc`,
	                            `a`.`date_add` AS `date_add`,
	                            `a`.`flag` AS `flag`,
	                            `e`.`customer_id` AS `customer_id`,
	                            `f`.`customer_name` AS `customer_name`,
	                            `e`.`user_id` AS `user_id`,
	                            `g`.`user_name` AS `user_name`,
	                            `e`.`sale_order_type_id` AS `sale_order_type_id`,
	                            `h`.`order_sale_name` AS `sale_order_type_name`,
	                            `e`.`date_add` AS `sale_order_header_date_add`,
	                            `e`.`linio_order_number` AS `linio_order_number`,
	                            `e`.`ml_order_number` AS `ml_order_number`,
	                            `c`.`seller_sku` AS `seller_sku`,
	                            `e`.`tracking_number_exception` AS `tracking_number_exception`,
	                            `e`.`reference_order_number` AS `reference_order_number`,
	                            `e`.`channel_id` AS `channel_id`,
	                            `a`.`combination` AS `combination`,
	                            `e`.`tracking_number` AS `tracking_number`,
                                i.tracking_number AS tracking_number_alert,
	                            `e`.`comments` AS `comments`,
	                            `c`.`weight` AS `weight`,
	                            `c`.`v_weight` AS `v_weight`,
	                            `c`.`height` AS `height`,
	                            `c`.`width` AS `width`,
	                            `c`.`length` AS `length`,
	                            ( CASE WHEN ( `e`.`shipping_substatus` = 'buffered' ) THEN 'buffered' WHEN ( `e`.`shipping_substatus` = 'manufacturing' ) THEN 'manufacturing' ELSE `e`.`shipping_status` END ) AS `shipping_status`,
	                            `c`.`category_id` AS `category_id`,
	                            `e`.`shipment_provider` AS `shipment_provider`,
	                            `e`.`mediation_status` AS `mediation_status`,
	                            `e`.`count_items` AS `count_items`,
	                            `e`.`location_id` AS `location_id`,
	                            `e`.`multiguia_flag` AS `multiguia_flag`,
	                            `c`.`avoid_packing_count` AS `avoid_packing_count`,
	                            `e`.`canceled_comments` AS `canceled_comments`,
	                            `c`.`product_real_cost` AS `product_real_cost`,
	                            `e`.`carrier_shipping_status` AS `carrier_shipping_status`,
	                            e.carrier_date_tracking,
	                            i.date_created,
	                            `e`.`warehouse_id` AS `warehouse_id`,
	                            `c`.`package_quantity` AS `package_quantity`,
	                            `c`.`is_kit` AS `is_kit`,
	                            ( SELECT pl.batch FROM picking_list AS pl WHERE pl.sale_order_id = a.sale_order_id LIMIT 1 ) AS 'picking_batch',
	                            ( SELECT pl.adittional_batch FROM picking_list AS pl WHERE pl.sale_order_id = a.sale_order_id LIMIT 1 ) AS 'adittional_batch' 
                            FROM
	                            `sale_order_detail` `a`
	                            LEFT JOIN  sale_order_header soh ON  a.sale_order_id = soh.sale_order_id 
	                            LEFT JOIN `sale_order_status` `b` ON `a`.`sale_order_status_id` = `b`.`sale_order_status_id`
	                            LEFT JOIN `product` `c` ON `a`.`product_id` = `c`.`product_id`
	                            LEFT JOIN `supplier` `d` ON `c`.`supplier_id` = `d`.`supplier_id`
	                            LEFT JOIN `sale_order_header` `e` ON `a`.`sale_order_id` = `e`.`sale_order_id`
	                            LEFT JOIN `customer` `f` ON `e`.`customer_id` = `f`.`customer_id`
	                            JOIN `user` `g` ON `e`.`user_id` = `g`.`user_id`
	                            JOIN `sale_order_type` `h` ON `h`.`sale_order_type_id` = `e`.`sale_order_type_id`
	                            JOIN sale_order_alert AS i ON i.sale_order_id = a.sale_order_id 
	                            WHERE i.alert = 1"
        ' With the date filter on, a start later than the end resets both pickers to today and
        ' shows a message. It then stops with the grid already cleared. With the filter off, '0'
        ' in both values marks 'no range'.
        If chb_FilterByDate.Checked = True Then
            If (vFechaIni > vFechaFin) Then
                DateTimePicker1.Value = Today
                DateTimePicker2.Value = Today
                MsgBox("La fecha final debe ser posterior a la inicial.")
                Exit Sub
            End If
        Else
            vFechaIni = "0"
            vFechaFin = "0"
        End If

        Dim searchParams As New List(Of MySqlParameter)

        ' A single day matches when date_created's text contains 'yyyy-MM-dd' through LIKE. A real
        ' range uses an inclusive start and an end widened by one day.
        If vFechaIni <> "0" And vFechaFin <> "0" Then
            If vFechaIni = vFechaFin Then
                sqlCmd.CommandText &= " AND (i.date_created like CONCAT('%', @fecha_ini, '%'))"
                searchParams.Add(New MySqlParameter("@fecha_ini", vFechaIni))
            Else
                ' The end day is included: Desde D and Hasta D+2 cover D through D+2.
                sqlCmd.CommandText &= " AND (i.date_created >= @fecha_ini AND i.date_created < DATE_ADD(@fecha_fin, INTERVAL 1 DAY))"
                searchParams.Add(New MySqlParameter("@fecha_ini", vFechaIni))
                searchParams.Add(New MySqlParameter("@fecha_fin", vFechaFin))
            End If

        Else
            ' Without a range, alerts created from two months before today onward are listed.
            sqlCmd.CommandText &= " AND (i.date_created >= (DATE_SUB(CURDATE(), INTERVAL 2 MONTH)))"
        End If

        If paqueteriaSel = "me2" Then
            sqlCmd.CommandText &= "AND soh.shipping_type = @paqueteria "
            searchParams.Add(New MySqlParameter("@paqueteria", paqueteriaSel))
        ElseIf paqueteriaSel <> "--Todos--" Then
            sqlCmd.CommandText &= " AND e.shipment_provider like CONCAT('%', @paqueteria, '%') "
            searchParams.Add(New MySqlParameter("@paqueteria", paqueteriaSel))
        Else
            'ALL Paqueterias

        End If

        sqlCmd.CommandText &= "ORDER BY date_created asc"

        ' searchParams holds parameters only for the filters actually appended, so the array
        ' matches the placeholders in the final text.
        dt = New MerchantBLLWPF.Modelos.clsConexion().TraeDataTable(sqlCmd.CommandText, searchParams.ToArray(), CommandType.Text)

        Dim rowCount As Integer

        If dt Is Nothing Then
            rowCount = 0
        Else
            rowCount = dt.Rows.Count
        End If

        ' GroupBox7 shows the row count. With no rows the grid stays empty and the caption keeps
        ' its previous text.
        If rowCount > 0 Then

            GroupBox7.Text = "Total Pedidos Empacados: " & rowCount

            For Each row As DataRow In dt.Rows

                ' shipping_status is the only column checked for DBNull. A null in any other
                ' copied column throws InvalidCastException here, and nothing in this method
                ' catches it.
                SOiD = row.Item("sale_order_id")
                EstatusMerch = row.Item("status_name")
                If IsDBNull(row.Item("shipping_status")) Then
                    Estatus = ""
                Else
                    Estatus = row.Item("shipping_status")
                End If

                Sku = row.Item("product_id")
                SkuEtiqueta = row.Item("seller_sku")
                SkuItem = row.Item("product_name")
                quantity = row.Item("quantity")
                customer_name = row.Item("customer_name")
                shipment_provider = row.Item("shipment_provider")
                alert_tracking_number = row.Item("tracking_number_alert")

                ' The array order fixes the grid columns: order id, merchant status, marketplace
                ' status, product id, seller SKU, product name, quantity, customer, provider, and
                ' the alert's tracking number.
                Dim row1 As String() = {SOiD, EstatusMerch, Estatus, Sku, SkuEtiqueta, SkuItem, quantity, customer_name, shipment_provider, alert_tracking_number}
                DataGridView4.Rows.Add(row1)

            Next

        Else

        End If

    End Sub

End Class
