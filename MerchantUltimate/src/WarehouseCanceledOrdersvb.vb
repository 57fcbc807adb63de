Imports System.Data
Imports MySqlConnector
Imports MerchantBLLWPF

Public Class WarehouseCanceledOrdersvb

    ''' <summary>
    ''' The form does no setup on load. The grid starts empty and is filled only by scans handled in
    ''' TrackingNumberTXT_KeyPress.
    ''' </summary>
    Private Sub WarehouseCanceledOrdersvb_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Handles a scanned guide when Enter is pressed. It derives a tracking number from the scan's
    ''' length and content, then refuses guides that are already in shipment_manifest or already in
    ''' the grid. Next it looks the guide up in sale_order_header and, failing that, in
    ''' shipping_label_info. The scan is accepted only if the order counts as canceled or has an
    ''' open alert, and then its lines are added to the grid.
    ''' </summary>
    Private Sub TrackingNumberTXT_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TrackingNumberTXT.KeyPress
        Try

            ' Only Enter starts processing; every other key reaches the textbox unchanged, so the
            ' scanner's characters build up the text first.
            If e.KeyChar = Convert.ToChar(Keys.Enter) Then
                Dim mysqlCmd As New MySqlCommand
                Dim tn_trck As String
                Dim tn_carrier As String

                ' Spaces are removed before any test, so every length below counts compact text;
                ' for example "AB 12 34" becomes "AB1234", length 6.
                TrackingNumberTXT.Text = TrackingNumberTXT.Text.Replace(" ", String.Empty)
                ' A scan of a label's descriptive field holds one of these words. The box is
                ' cleared and Exit Sub leaves without an exception, so no alarm sounds and
                ' ErrorLbl is left unchanged.
                If TrackingNumberTXT.Text.IndexOf("Peso", StringComparison.CurrentCultureIgnoreCase) >= 0 Or TrackingNumberTXT.Text.IndexOf("Zona", StringComparison.CurrentCultureIgnoreCase) >= 0 Or TrackingNumberTXT.Text.IndexOf("Servicio", StringComparison.CurrentCultureIgnoreCase) >= 0 Or TrackingNumberTXT.Text.IndexOf("Municipio", StringComparison.CurrentCultureIgnoreCase) >= 0 Or TrackingNumberTXT.Text.IndexOf("Estado", StringComparison.CurrentCultureIgnoreCase) >= 0 Or TrackingNumberTXT.Text.IndexOf("Entrega", StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                    TrackingNumberTXT.Text = String.Empty
                    Exit Sub
                End If

                ' Length 0 reaches the Throw, which the Catch turns into the alarm and message. A
                ' scan made only of spaces ends here too, because spaces were removed.
                Select Case TrackingNumberTXT.Text.Length
                    Case Is = 0
                        Throw New Exception("Guia invalida")
                    Case Else
                        ' A scan containing "BTMKZ" is taken verbatim at any length; this test
                        ' comes before all the length rules.
                        If TrackingNumberTXT.Text.Contains("BTMKZ") Then
                            tn_carrier = "BigTicket"
                            tn_trck = TrackingNumberTXT.Text
                        Else
                            ' Cases are tested in order and the first match wins, so any scan of
                            ' 34 or more characters is settled in the first branch.
                            Select Case TrackingNumberTXT.Text.Length
                                Case Is >= 34
                                    ' A long scan containing "orden" in any case keeps only the
                                    ' digits after its last non-digit character, through
                                    ' IgnoraTextoiEnvios.
                                    If TrackingNumberTXT.Text.IndexOf("orden", StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                                        tn_carrier = "iENVIOS"
                                        tn_trck = IgnoraTextoiEnvios(Me.TrackingNumberTXT.Text)
                                    Else
                                        ' A 36-character scan has its apostrophes turned into
                                        ' hyphens. This gives the same 8-4-4-4-12 hyphenated shape
                                        ' that the length-32 case builds.
                                        If TrackingNumberTXT.Text.Length = 36 Then
                                            tn_trck = TrackingNumberTXT.Text.Replace("'", "-")
                                            tn_carrier = "moova"
                                        Else
                                            ' Other lengths of 34 or more keep the 12 characters
                                            ' starting at index 22. For a 34-character scan these
                                            ' are indices 22 to 33, the last 12; longer scans also
                                            ' drop their tail.
                                            tn_trck = TrackingNumberTXT.Text.Substring(22, 12)
                                            tn_carrier = "Fedex"
                                        End If
                                    End If

                                ' For 10 or 21 characters the scan is used as is, unless it starts
                                ' with "Orden". In that case the textbox itself is overwritten
                                ' with the trailing digits, which then become the tracking number.
                                Case Is = 10, 21
                                    If TrackingNumberTXT.Text.StartsWith("Orden", StringComparison.CurrentCultureIgnoreCase) = False Then
                                        tn_trck = TrackingNumberTXT.Text
                                        tn_carrier = "99Min"
                                    Else
                                        tn_carrier = "iENVIOS"
                                        TrackingNumberTXT.Text = IgnoraTextoiEnvios(Me.TrackingNumberTXT.Text)
                                        tn_trck = Me.TrackingNumberTXT.Text
                                    End If

                                Case Is = 11
                                    ' InStr is 1-based and returns 0 when the text is absent, so a
                                    ' result above 0 means "MXF" appears anywhere in the 11
                                    ' characters. The match is case-sensitive.
                                    If InStr(1, TrackingNumberTXT.Text, "MXF") > 0 Then
                                        tn_trck = TrackingNumberTXT.Text
                                        tn_carrier = "Walmart"
                                    Else
                                        tn_trck = TrackingNumberTXT.Text
                                        tn_carrier = "MELI"
                                    End If
                                Case Is = 22
                                    tn_trck = TrackingNumberTXT.Text
                                    tn_carrier = "Estafeta"
                                ' A 30-character scan skips its first character and keeps the next
                                ' 8, indices 1 to 8.
                                Case Is = 30
                                    tn_trck = TrackingNumberTXT.Text.Substring(1, 8)
                                    tn_carrier = "REDPACK"
                                ' A 31-character scan skips its first two characters and keeps 8,
                                ' indices 2 to 9.
                                Case Is = 31
                                    tn_trck = TrackingNumberTXT.Text.Substring(2, 8)
                                    tn_carrier = "REDPACK"
                                ' An 8-character scan is kept whole, since Substring(0, 8) covers
                                ' all of it.
                                Case Is = 8
                                    tn_trck = TrackingNumberTXT.Text.Substring(0, 8)
                                    tn_carrier = "REDPACK"
                                ' Only the 20-character scans are cut, to their first 14
                                ' characters; 12- and 14-character scans pass unchanged.
                                Case Is = 12, 14, 20
                                    tn_trck = TrackingNumberTXT.Text
                                    If tn_trck.Length > 14 Then
                                        tn_trck = tn_trck.Substring(0, 14)
                                    End If

                                    tn_carrier = "PAQUETEXPRESS"
                                Case Is = 32
                                    tn_trck = TrackingNumberTXT.Text
                                    ' A 32-character scan is regrouped as 8-4-4-4-12 with hyphens.
                                    ' That adds 4 characters, so the result is 36 long and matches
                                    ' the form the 36-character branch produces.
                                    tn_trck = tn_trck.Substring(0, 8) & "-" & tn_trck.Substring(8, 4) & "-" & tn_trck.Substring(12, 4) & "-" & tn_trck.Substring(16, 4) & "-" & tn_trck.Substring(20, 12)
                                    tn_carrier = "moova"
                                ' This covers all lengths not named above: 1 to 7, 9, 13, 15 to
                                ' 19, 23 to 29 and 33. Here "orden" anywhere again triggers digit
                                ' extraction; otherwise the scan is kept whole.
                                Case Else
                                    If TrackingNumberTXT.Text.IndexOf("orden", StringComparison.CurrentCultureIgnoreCase) >= 0 Then
                                        tn_carrier = "iENVIOS"
                                        TrackingNumberTXT.Text = IgnoraTextoiEnvios(Me.TrackingNumberTXT.Text)
                                        tn_trck = Me.TrackingNumberTXT.Text
                                    Else
                                        tn_trck = Me.TrackingNumberTXT.Text
                                        tn_carrier = "Otro"
                                    End If

                            End Select
                        End If
                        ' The manifest check runs before the grid check and before any order
                        ' lookup, so a guide already in shipment_manifest is refused without
                        ' touching the order tables.
                        If _itsShippped(tn_trck) Then
                            Throw New Exception("Guia Duplicada/Embarcada")
                        End If
                        ' Cell 5 holds the tracking number, because _addOrderLines puts tn_trck
                        ' sixth in each row. String.Equals(Object) is true only when the cell
                        ' holds a string with the same characters.
                        For Each gridRow As DataGridViewRow In Me.DataGridView1.Rows
                            If tn_trck.Equals(gridRow.Cells(5).Value) Then
                                Throw New Exception("Guia Duplicada")
                            End If
                        Next
                        ' The query matches the guide against either tracking_number or
                        ' shipping_id_number. It returns one row per order line and only lines
                        ' whose detail was added in the last 30 days.
                        mysqlCmd.CommandText = "SELECT
	                                        sod.sale_order_id,
	                                        sod.sale_order_status_id,
	                                        sos.status_name,
	                                        soh.shipping_status,
                                            soh.carrier_shipping_status,
	                                        soh.reference_order_number,
	                                        sod.product_id,
	                                        p.seller_sku,
	                                        p.product_name,
	                                        sod.quantity,
	                                        soh.tracking_number,
	                                        soh.shipping_id_number,
	                                        p.is_kit
                                        FROM
	                                        sale_order_detail AS sod
                                        INNER JOIN sale_order_header AS soh ON (soh.sale_order_id = sod.sale_order_id)
                                        INNER JOIN sale_order_status AS sos ON (sos.sale_order_status_id = sod.sale_order_status_id)
                                        INNER JOIN product AS p ON (p.product_id = sod.product_id)
                                        WHERE 1 = 1
                                        AND sod.date_add>=DATE_SUB(CURDATE(), INTERVAL 30 DAY) 
                                        AND (soh.tracking_number = @tracking_number OR soh.shipping_id_number = @tracking_number)"
                        ' The command object is reused by the fallback query with only CommandText
                        ' replaced, so this parameter serves both lookups.
                        mysqlCmd.Parameters.AddWithValue("@tracking_number", tn_trck)

                        '*************Comprobar si Existe Guia en sale Header, sino buscar en shipping_label_info************
                        Dim clsX As New Modelos.clsConexion
                        Dim dt As DataTable = clsX.TraeDataTable(mysqlCmd.CommandText, mysqlCmd.Parameters.ToArray, CommandType.Text)


                        ' The row count decides the branch: zero rows sends the lookup to
                        ' shipping_label_info, and any rows are handled from dt directly.
                        Dim itemscounter As Integer = dt.Rows.Count
                        Dim ds As DataTable

                        Dim SOID As String
                        Dim sale_refererence_number As String
                        Dim sq_sale_order_status_id As Integer
                        Dim sq_shipping_status As String
                        Dim sq_carrier_shipping_status As String
                        Dim is_alert As Boolean
                        If Not (itemscounter > 0) Then
                            ' The fallback finds the order through the label table and is limited
                            ' by the label's creation date rather than the detail date.
                            mysqlCmd.CommandText = "SELECT
	                                            sod.sale_order_id,
	                                            sod.sale_order_status_id,
	                                            sos.status_name,
	                                            soh.shipping_status,
                                                soh.carrier_shipping_status,
	                                            soh.reference_order_number,
	                                            sod.product_id,
	                                            p.seller_sku,
	                                            p.product_name,
	                                            sod.quantity,
	                                            sli.tracking_number,
                                                p.is_kit
                                            FROM
	                                            shipping_label_info AS sli
                                            INNER JOIN sale_order_detail AS sod ON (sod.sale_order_id = sli.sale_order_id)
                                            INNER JOIN sale_order_header AS soh ON (soh.sale_order_id = sod.sale_order_id)
                                            INNER JOIN sale_order_status AS sos ON (sos.sale_order_status_id = sod.sale_order_status_id)
                                            INNER JOIN product AS p ON (p.product_id = sod.product_id)
                                            WHERE sli.tracking_number = @tracking_number and sli.date_created>=DATE_SUB(CURDATE(), INTERVAL 30 DAY);"
                            ds = _GetDataTable(mysqlCmd)

                            ' A Nothing result is treated as zero rows, so the next test rejects
                            ' the guide instead of failing on ds.Rows.
                            If ds Is Nothing Then
                                itemscounter = 0
                            Else
                                itemscounter = ds.Rows.Count
                            End If

                            If itemscounter > 0 Then
                            Else
                                Throw New Exception("Guia No Existe")
                            End If

                            ' The order id, status and shipping fields come from the first row
                            ' only, while every row is later added to the grid.
                            SOID = ds.Rows(0)("sale_order_id")
                            sale_refererence_number = ds.Rows(0)("reference_order_number")
                            sq_sale_order_status_id = ds.Rows(0)("sale_order_status_id")
                            ' NULL shipping statuses become empty strings so that the string
                            ' comparisons below always have a value to compare.
                            If IsDBNull(ds.Rows(0)("shipping_status")) Then
                                sq_shipping_status = ""
                            Else
                                sq_shipping_status = ds.Rows(0)("shipping_status")
                            End If
                            If IsDBNull(ds.Rows(0)("carrier_shipping_status")) Then
                                sq_carrier_shipping_status = ""
                            Else
                                sq_carrier_shipping_status = ds.Rows(0)("carrier_shipping_status")
                            End If

                            is_alert = False
                            ' A guide is accepted when the detail status id is 5, or the header
                            ' shipping status is exactly one of the four listed strings, or an
                            ' open alert exists. The comparisons are case-sensitive, so "Canceled"
                            ' with only a capital C is not matched.
                            If sq_sale_order_status_id = 5 Then
                                is_alert = True
                            ElseIf sq_shipping_status = "CANCELED" Or sq_shipping_status = "canceled" Or sq_shipping_status = "cancelled" Or sq_shipping_status = "CLOSED" Then
                                is_alert = True
                            Else
                                ' _searchAlert is called only when neither status rule matched. It
                                ' also closes the alert it finds, so a later scan of the same
                                ' guide would not find that alert open again.
                                Dim alert As String = _searchAlert(SOID, tn_trck)
                                If alert <> "0" Then
                                    is_alert = True
                                Else
                                    is_alert = False
                                End If
                            End If
                            If is_alert = True Then
                                ' Only after acceptance are the lines added to the grid. The box
                                ' is then cleared and refocused for the next scan.
                                _addOrderLines(ds, SOID, tn_trck)
                                Me.ErrorLbl.Text = ""
                                Me.TrackingNumberTXT.Text = ""
                                Me.TrackingNumberTXT.Focus()

                            Else
                                Throw New Exception("Guia no cancelada")
                            End If
                        Else
                            ' This repeats the fallback branch's status rules, applied to the rows
                            ' from the sale_order_header lookup.
                            SOID = dt.Rows(0)("sale_order_id")
                            sale_refererence_number = dt.Rows(0)("reference_order_number")
                            sq_sale_order_status_id = dt.Rows(0)("sale_order_status_id")
                            If IsDBNull(dt.Rows(0)("shipping_status")) Then
                                sq_shipping_status = ""
                            Else
                                sq_shipping_status = dt.Rows(0)("shipping_status")
                            End If
                            If IsDBNull(dt.Rows(0)("carrier_shipping_status")) Then
                                sq_carrier_shipping_status = ""
                            Else
                                sq_carrier_shipping_status = dt.Rows(0)("carrier_shipping_status")
                            End If

                            is_alert = False
                            If sq_sale_order_status_id = 5 Then
                                is_alert = True
                            ElseIf sq_shipping_status = "CANCELED" Or sq_shipping_status = "canceled" Or sq_shipping_status = "cancelled" Or sq_shipping_status = "CLOSED" Then
                                is_alert = True
                            Else
                                Dim alert As String = _searchAlert(SOID, tn_trck)
                                If alert <> "0" Then
                                    is_alert = True
                                Else
                                    is_alert = False
                                End If
                            End If
                            If is_alert = True Then
                                _addOrderLines(dt, SOID, tn_trck)

                                Me.ErrorLbl.Text = ""
                                Me.TrackingNumberTXT.Text = ""
                                Me.TrackingNumberTXT.Focus()
                            Else
                                Throw New Exception("Guia no cancelada")
                            End If
                        End If
                End Select

            End If
        Catch ex As Exception
            ' Every rejection lands here, including the messages thrown above. The alarm plays in
            ' the background without blocking, the message is shown and the box is cleared for a
            ' rescan.
            My.Computer.Audio.Play(My.Resources.IndustrialAlarm, AudioPlayMode.Background)
            Me.ErrorLbl.Text = ex.Message
            Me.TrackingNumberTXT.Text = ""
            Me.TrackingNumberTXT.Focus()

        End Try
    End Sub

    ''' <summary>
    ''' Inserts a packing_validator row only when none exists for the same sale_order_id, product_id
    ''' and batch, so repeating a call with that key adds nothing.
    ''' </summary>
    Private Sub _addPackingValidator(batch, sale_order_id, product_id, seller_sku, quantity, tracking_number, pickinglist_batch, merch_status, mkp_status)
        Dim sqlselectpallet As New MySqlCommand
        Dim sqlinsertpallet As New MySqlCommand
        sqlselectpallet.CommandText = "SELECT COUNT(*) FROM packing_validator WHERE sale_order_id = @sale_order_id AND product_id = @product_id and batch = @batch;"
        sqlselectpallet.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        sqlselectpallet.Parameters.AddWithValue("@product_id", product_id)
        sqlselectpallet.Parameters.AddWithValue("@batch", batch)
        Dim numero_pallet As Integer = _execScalar(sqlselectpallet)

        ' Visual Basic compares the count with "0" as numbers, so any count above zero skips the
        ' insert.
        If numero_pallet > "0" Then
        Else
            ' The user id is parsed from MDIParent1.UserID_lbl, and Integer.Parse throws if that
            ' label is not an integer. The creation time comes from the server's NOW().
            sqlinsertpallet.CommandText = "INSERT INTO packing_validator(`key`,batch,sale_order_id,product_id,seller_sku,quantity,tracking_number,pickinglist_batch,merch_status,mkp_status,date_created,user_id) 
                                    VALUES(NULL,@batch,@sale_order_id,@product_id,@seller_sku,@quantity,@tracking_number,@pickinglist_batch,@merch_status,@mkp_status,NOW(),'" & Integer.Parse(MDIParent1.UserID_lbl.Text) & "')"
            sqlinsertpallet.Parameters.AddWithValue("@batch", batch)
            sqlinsertpallet.Parameters.AddWithValue("@sale_order_id", sale_order_id)
            sqlinsertpallet.Parameters.AddWithValue("@product_id", product_id)
            sqlinsertpallet.Parameters.AddWithValue("@seller_sku", seller_sku)
            sqlinsertpallet.Parameters.AddWithValue("@quantity", quantity)
            sqlinsertpallet.Parameters.AddWithValue("@tracking_number", tracking_number)
            sqlinsertpallet.Parameters.AddWithValue("@pickinglist_batch", pickinglist_batch)
            sqlinsertpallet.Parameters.AddWithValue("@merch_status", merch_status)
            sqlinsertpallet.Parameters.AddWithValue("@mkp_status", mkp_status)
            _InsertUpdateData(sqlinsertpallet)
        End If
    End Sub

    ''' <summary>
    ''' Returns "0" when the order and tracking number have no row with alert = 1. Otherwise it
    ''' marks the alerts as found and returns the first alert_reason; the caller treats any value
    ''' other than "0" as an alert.
    ''' </summary>
    Private Function _searchAlert(sale_order_id, tracking_number)
        Dim clsX As New MerchantBLLWPF.Modelos.clsConexion
        Dim sqlUpdateAlert As New MySqlCommand
        Dim alertParams As MySqlParameter() = {New MySqlParameter("@sale_order_id", sale_order_id), New MySqlParameter("@tracking_number", tracking_number)}
        Dim ds As DataTable = clsX.TraeDataTable("SELECT alert_reason FROM sale_order_alert WHERE sale_order_id = @sale_order_id and tracking_number = @tracking_number and alert = 1;", alertParams, CommandType.Text)
        If ds.Rows.Count = 0 Then
            Return "0"
        Else
            ' The update has no alert = 1 filter, so it stamps date_found and user_id_found on
            ' every alert row for this order and tracking number.
            sqlUpdateAlert.CommandText = "UPDATE sale_order_alert SET alert = 0, date_found = NOW(), user_id_found = '" & Integer.Parse(MDIParent1.UserID_lbl.Text) & "' WHERE sale_order_id = @sale_order_id and tracking_number = @tracking_number;"
            sqlUpdateAlert.Parameters.AddWithValue("@sale_order_id", sale_order_id)
            sqlUpdateAlert.Parameters.AddWithValue("@tracking_number", tracking_number)
            _InsertUpdateData(sqlUpdateAlert)
            Return ds.Rows(0)("alert_reason")
        End If
    End Function

    ''' <summary>
    ''' Returns True when shipment_manifest holds at least one row with this tracking number; the
    ''' numeric comparison with "0" works as in _addPackingValidator.
    ''' </summary>
    Private Function _itsShippped(tracking_number)
        Dim mysqlCmd As New MySqlCommand
        mysqlCmd.CommandText = "SELECT COUNT(id) FROM shipment_manifest WHERE tracking_number = @tracking_number"
        mysqlCmd.Parameters.AddWithValue("@tracking_number", tracking_number)
        Dim recount As Integer = _execScalar(mysqlCmd)
        If recount > "0" Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Adds an order's lines to the grid; a kit line adds its products, each times the line quantity.
    ''' </summary>
    Private Sub _addOrderLines(lines As DataTable, SOID As String, tn_trck As String)
        ' Each grid row holds, in order, the product id, seller SKU, product name, quantity, order
        ' id and tracking number. Index 5 is the one the duplicate check reads.
        Dim row As String()
        For Each SO_Items As DataRow In lines.Rows
            If SO_Items("is_kit") = 1 Then
                Dim Items As DataSet = _getKitItems(SO_Items("product_id"))
                For Each kit_Items As DataRow In Items.Tables.Item(0).Rows
                    ' A kit component's quantity is its per-kit P_quantity times the ordered line
                    ' quantity; for example 2 per kit times 3 kits gives 6. Only the first table
                    ' that _getKitItems returns is read.
                    row = {kit_Items("P_kit_product_id"), kit_Items("seller_sku"), kit_Items("product_name"), kit_Items("P_quantity") * SO_Items("quantity"), SOID, tn_trck}
                    Me.DataGridView1.Rows.Add(row)
                Next
            Else
                row = {SO_Items("product_id"), SO_Items("seller_sku"), SO_Items("product_name"), SO_Items("quantity"), SOID, tn_trck}
                Me.DataGridView1.Rows.Add(row)
            End If
        Next
    End Sub

    Private Sub _getTotalGridPallet()
        Dim QuantityPieces As Integer = 0
        For i As Integer = 0 To DataGridView1.Rows.Count - 1 Step 1
            QuantityPieces = QuantityPieces + DataGridView1.Rows(i).Cells("g3_quantity").Value
        Next
    End Sub

    ''' <summary>
    ''' Scans from the end for the last character that is not a digit and returns everything after
    ''' it; for example "Orden12345" has 'n' at index 4 and yields "12345". If every character is a
    ''' digit, Caracter stays 0 and the first character is dropped, so "12345" yields "2345".
    ''' </summary>
    Private Function IgnoraTextoiEnvios(ByVal codigo As String) As String
        Dim Caracter As Byte
        For Indice As Integer = codigo.Length - 1 To 0 Step -1
            If IsNumeric(codigo(Indice)) = False Then
                Caracter = Indice
                Exit For
            End If
        Next
        Return codigo.Substring(Caracter + 1)
    End Function

    ''' <summary>
    ''' Writes one pallet_header, then, for each grid row, a pallet_detail row built from the
    ''' product table and a pallet_detail_cancel_orders row linking that detail to its sale order.
    ''' It then clears the grid and reports the header id.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The new-row placeholder is not counted when AllowUserToAddRows is on; with it on and
        ' Rows.Count equal to 1, there are 0 real rows and the message is shown.
        If DataGridView1.Rows.Count - If(DataGridView1.AllowUserToAddRows, 1, 0) <= 0 Then
            Me.ErrorLbl.Text = "Sin articulos escaneados"
            Exit Sub
        End If
        Dim batch As String = ""
        Dim warehouse_id As String

        ' A warehouse_id of 0 in the user info is replaced by 34; the string is compared with 0 as
        ' a number.
        If ds_userinfo.Tables(0).Rows(0)("warehouse_id").ToString = 0 Then
            warehouse_id = 34
        Else
            warehouse_id = ds_userinfo.Tables(0).Rows(0)("warehouse_id").ToString
        End If

        Dim CabeceraPallet As New MySqlCommand
        Dim DetallePallet As New MySqlCommand
        Dim HeaderID As Integer = 0
        Dim PalletDetailID As Integer
        Dim SaleID As String

        ' The header uses an empty batch, fixed values 3, 187 and 1, and the current user. The
        ' trailing SELECT LAST_INSERT_ID() makes the scalar result the new header id.
        CabeceraPallet.CommandText = "INSERT INTO pallet_header (id,id_Pallet_type,batch,fecha_recepcion,user_id_entrega,user_id_recibe,warehouse_id,pallet_status_id) 
                                    VALUES(NULL,3,'" & batch & "',NOW(),'" & Integer.Parse(MDIParent1.UserID_lbl.Text) & "',187,'" & warehouse_id & "',1); SELECT LAST_INSERT_ID();"
        HeaderID = _execScalar(CabeceraPallet)

        For c As Integer = 0 To DataGridView1.Rows.Count - 1

            ' When the header insert returns 0, no detail rows are written, the grid is kept, and
            ' the message still shows 0.
            If HeaderID <> 0 Then
                ' A row without a sale order id is linked with 0.
                If IsDBNull(DataGridView1.Rows(c).Cells("sale_order_id").Value) = True Then
                    SaleID = 0
                Else
                    SaleID = DataGridView1.Rows(c).Cells("sale_order_id").Value
                End If
                ' The INSERT ... SELECT copies codebar, SKU, supplier and name from product for
                ' the row's product_id. It takes the quantity from the grid, writes zero costs and
                ' fixed source and destination location ids, and its LAST_INSERT_ID() returns the
                ' new detail id.
                DetallePallet.CommandText = "INSERT INTO pallet_detail 
                                            SELECT
                                             NULL as 'id',
                                             '" & HeaderID & "' as 'id_pallet_header',
                                             p.codebar,
                                             p.product_id as 'sku',
                                             p.seller_sku,
                                             p.supplier_id,
                                             " & DataGridView1.Rows(c).Cells("quantity").Value & " as 'sum_quantity',
                                             0.00 as 'costo_unitario',
                                             0.00 as 'costo_total', 
                                             p.product_name,
                                            '443' as 'source_location_id',
            			                    '398' as 'destination_location_id',
            			                    '0' as 'transfer_status',
            			                    '0' as 'status_ajuste',
                                            '0',
                                            '0',
                                            '0'
                                            FROM product as p 
                                            WHERE
                                             p.product_id = " & DataGridView1.Rows(c).Cells("product_id").Value & "; SELECT LAST_INSERT_ID();"
                PalletDetailID = _execScalar(DetallePallet)

                ' Links the header, the detail just written and the sale order, so each cancelled
                ' order line can be traced to its pallet entry.
                DetallePallet.CommandText = "INSERT INTO pallet_detail_cancel_orders(id_pallet_header,id_pallet_detail,sale_order_id,date_created) VALUES ('" & HeaderID & "','" & PalletDetailID & "','" & SaleID & "', NOW());"
                _InsertUpdateData(DetallePallet)

            End If

        Next

        Me.ErrorLbl.Text = ""
        Me.TrackingNumberTXT.Text = ""
        Me.TrackingNumberTXT.Focus()
        ' The grid is cleared only when a header was created, so the scans stay in the grid after
        ' a failed header insert.
        If HeaderID <> 0 Then Me.DataGridView1.Rows.Clear()
        MsgBox("Pallet de Cancelacion: " & HeaderID, vbInformation)
    End Sub

End Class
