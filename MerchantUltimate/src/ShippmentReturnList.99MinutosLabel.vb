' Creates a return shipping label for one sale order through the 99Minutos HTTP API and records
' the result. The function reads three rows from MySQL: a fixed warehouse, the product shown on
' the form and the order header joined with its details. It checks those rows field by field and
' shows a message on the first gap. It then posts a hand-built JSON order and, on a "Creado"
' reply, fetches the label, stores it in two tables and chains the return and transport-document
' calls. Every path ends with a message box and a False or True result.
Imports System.IO
Imports System.Net
Imports System.Text
Imports MerchantBLLWPF.Modelos
Imports MySqlConnector
Imports Newtonsoft.Json
Imports Telerik.WinControls
Imports Telerik.WinControls.UI

Partial Public Class ShippmentReturnList
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' Returns True only when the whole chain has run: label created, label text at least 100
    ''' characters long, both inserts done, and the return and transport document requested. Any
    ''' validation gap exits early with False and is not written to the request log. An exception
    ''' from the request, the parsing or a later call is caught, shown and logged, and also returns
    ''' False.
    ''' </summary>
    Private Function _99Minutos_CreateLabel(sale_order_id, id_rate, carrier_name, service_type, amount) As Boolean
        Dim mysqlcomm1 As New MySqlConnector.MySqlCommand
        Dim mysqlcomm2 As New MySqlConnector.MySqlCommand
        Dim mysqlcomm3 As New MySqlConnector.MySqlCommand
        ' Assigning the function name sets the default result, so every Exit Function below
        ' returns False unless the success branch has set True.
        _99Minutos_CreateLabel = False
        ' The warehouse row is picked by this constant id, and that row supplies the destination
        ' block of the request.
        Dim warehouseId As String = CStr(34)
        ' The product id comes from the form's label, while the return call further down reads
        ' SaleOrderDetailForm.ProductIdTXT instead.
        Dim idprod = ProductIdLbl.Text

        mysqlcomm1.CommandText = "select * from warehouse where warehouse_id = " & warehouseId & ";"
        mysqlcomm2.CommandText = "select product_id, product_name, weight, height, width, length, seller_sku,category_id, product_real_cost from product where product_id = @product_id;"
        mysqlcomm2.Parameters.AddWithValue("@product_id", idprod)

        ' The detail join can give several rows per order, but only row 0 is read. Quantity
        ' therefore comes from the first joined detail row, and zs.zipcode and zs.state are
        ' selected but not used below.
        mysqlcomm3.CommandText = "SELECT
            a.sale_order_id,
            a.shipping_recipient,
            a.shipping_address1,
            a.shipping_address2,
            a.shipping_city,
            a.shipping_state,
            a.shippinig_statecode,
            a.shipping_zipcode,
            a.shipping_neighborhood,
            a.shipping_municipality,
            a.shipping_phone,
            a.shipping_cost,
            a.comments,
            a.total_cost_tax_inc,
            zs.zipcode,
            zs.state, 
            sod.quantity    
            FROM
            sale_order_header AS a
            left outer join zipcode_state zs on a.shipping_zipcode = zs.zipcode
            left outer join sale_order_detail as sod on a.sale_order_id=sod.sale_order_id 
            WHERE
            a.sale_order_id = @sale_order_id;"
        mysqlcomm3.Parameters.AddWithValue("@sale_order_id", sale_order_id)

        ' The three queries run before the Try. Their first rows are only read inside it, so a
        ' query with no rows fails with an indexing exception there and goes to the catch.
        Dim ds1 As DataSet = _GetDataSet(mysqlcomm1, "info_from")
        Dim ds2 As DataSet = _GetDataSet(mysqlcomm2, "info_product")
        Dim ds3 As DataSet = _GetDataSet(mysqlcomm3, "info_to")
        Dim content2 As String
        Dim respstring2 As String

        '----Creamos Conexion
        Dim mysqlcomm4 As New MySqlConnector.MySqlCommand
        ' The same command object runs two configuration lookups here and later carries both
        ' inserts. Its text is replaced each time, and its parameters are cleared before each
        ' insert.
        mysqlcomm4.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_99MINUTOS';"
        Dim url = _execScalar(mysqlcomm4)
        mysqlcomm4.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_99MINUTOS_APIKEY';"
        Dim apikey = _execScalar(mysqlcomm4)
        Dim dataprod = ""
        Dim datavol = ""

        Try

            Dim peso, Alto, Ancho, Largo As Double

            ' Notes are cut to 2000 characters first and line breaks are stripped afterwards, so
            ' the text sent can end up shorter than 2000.
            Dim comentarios = ds3.Tables(0).Rows(0)("comments")
            If Len(comentarios) > 2000 Then
                comentarios = comentarios.ToString.Substring(0, 2000)
            End If
            comentarios = comentarios.ToString.Replace(vbCr, String.Empty)
            comentarios = comentarios.ToString.Replace(vbLf, String.Empty)

            ' Dimensions are checked in the order weight, height, width, length. A NULL or a value
            ' of zero or less stops at the first failing field with its own message, before any
            ' HTTP call.
            If IsDBNull(ds2.Tables(0).Rows(0)("weight")) Then
                MsgBox("Complete campo Peso para el producto")
                Exit Function
            ElseIf ds2.Tables(0).Rows(0)("weight") <= 0 Then
                MsgBox("Complete campo Peso para el producto")
                Exit Function
            Else
                ' Weight is converted from kilograms to grams here. peso goes to the transport
                ' document; peso_fisico repeats the same value for the band check.
                peso = ds2.Tables(0).Rows(0)("weight") * 1000
            End If

            If IsDBNull(ds2.Tables(0).Rows(0)("height")) Then
                MsgBox("Complete campo Altura para el producto")
                Exit Function
            ElseIf ds2.Tables(0).Rows(0)("height") <= 0 Then
                MsgBox("Complete campo Altura para el producto")
                Exit Function
            Else
                Alto = ds2.Tables(0).Rows(0)("height")
            End If

            If IsDBNull(ds2.Tables(0).Rows(0)("width")) Then
                MsgBox("Complete campo Ancho para el producto")
                Exit Function
            ElseIf ds2.Tables(0).Rows(0)("width") <= 0 Then
                MsgBox("Complete campo Ancho para el producto")
                Exit Function
            Else
                Ancho = ds2.Tables(0).Rows(0)("width")
            End If

            If IsDBNull(ds2.Tables(0).Rows(0)("length")) Then
                MsgBox("Complete campo Largo para el producto")
                Exit Function
            ElseIf ds2.Tables(0).Rows(0)("length") <= 0 Then
                MsgBox("Complete campo Largo para el producto")
                Exit Function
            Else
                Largo = ds2.Tables(0).Rows(0)("length")
            End If

            Dim peso_fisico As Double = ds2.Tables(0).Rows(0)("weight") * 1000

            ' Volume over 5000 is treated as kilograms, then scaled to grams and rounded up, to
            ' match peso_fisico. Example: 40 x 30 x 20 = 24000, / 5000 = 4.8, which gives 4800 and
            ' band "xs".
            Dim peso_volumetrico As Double = (ds2.Tables(0).Rows(0)("length") * ds2.Tables(0).Rows(0)("width") * ds2.Tables(0).Rows(0)("height")) / 5000
            peso_volumetrico = peso_volumetrico * 1000
            peso_volumetrico = Math.Ceiling(peso_volumetrico)

            ' Volumetric bands in grams: up to 10000 is xs, up to 15000 is s, up to 20000 is m and
            ' up to 25000 is l. Anything heavier leaves datavol empty.
            If peso_volumetrico <= 10000 Then
                datavol = "xs"
            ElseIf peso_volumetrico <= 15000 Then
                datavol = "s"
            ElseIf peso_volumetrico <= 20000 Then
                datavol = "m"
            ElseIf peso_volumetrico <= 25000 Then
                datavol = "l"
            End If

            ' The same thresholds apply to the physical weight. For example, 12.5 kg becomes 12500
            ' and gives "s", and 26 kg becomes 26000 and leaves dataprod empty.
            If peso_fisico <= 10000 Then
                dataprod = "xs"
            ElseIf peso_fisico <= 15000 Then
                dataprod = "s"
            ElseIf peso_fisico <= 20000 Then
                dataprod = "m"
            ElseIf peso_fisico <= 25000 Then
                dataprod = "l"
            End If

            ' Both bands must be found for the label to go ahead, yet only the volumetric band is
            ' sent as packageSize. dataprod works only as a limit check.
            If dataprod = "" Or datavol = "" Then
                RadMessageBox.Show("El tamaño del paquete excede los 25 Kilogramos Fisicos o Volumetricos : " & peso_volumetrico.ToString & "/" & peso_fisico.ToString, "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Exit Function
            End If

            Dim contact_name, toname, fromname As Object
            ' When the warehouse has no contact name, fixed placeholder values fill all three
            ' names. Otherwise contact_name is capped at 200 characters and toname and fromname at
            ' 50. Only contact_name is placed in the request.
            If IsDBNull(ds1.Tables(0).Rows(0)("contact_name")) Then
                contact_name = "Juan Perez"
                toname = "Juan Perez"
                fromname = "Juan Perez"
            Else
                contact_name = ds1.Tables(0).Rows(0)("contact_name")
                toname = ds1.Tables(0).Rows(0)("contact_name")
                fromname = ds1.Tables(0).Rows(0)("contact_name")
                If Len(contact_name) > 200 Then
                    contact_name = contact_name.ToString.Substring(0, 200)
                End If
                If Len(toname) > 50 Then
                    toname = toname.ToString.Substring(0, 50)
                End If
                If Len(fromname) > 50 Then
                    fromname = fromname.ToString.Substring(0, 50)
                End If
            End If

            Dim contact_email As Object
            ' The email and phone fall back to fixed placeholders on NULL and are capped at 50
            ' characters otherwise.
            If IsDBNull(ds1.Tables(0).Rows(0)("contact_email")) Then
                contact_email = "contacto@tienda.example"
            Else
                contact_email = ds1.Tables(0).Rows(0)("contact_email")
                If Len(contact_email) > 50 Then
                    contact_email = contact_email.ToString.Substring(0, 50)
                End If
            End If

            Dim contact_phone As Object
            If IsDBNull(ds1.Tables(0).Rows(0)("contact_phone")) Then
                contact_phone = "5500000000"
            Else
                contact_phone = ds1.Tables(0).Rows(0)("contact_phone")
                If Len(contact_phone) > 50 Then
                    contact_phone = contact_phone.ToString.Substring(0, 50)
                End If
            End If


            ' The destination address is address_1, address_2, city, state and zipcode joined with
            ' ", ". Any NULL part aborts with "Direccion Incompleta". The result is capped at 1000
            ' characters and then has its line breaks removed.
            Dim direccionOrigen As Object
            If IsDBNull(ds1.Tables(0).Rows(0)("address_1")) Then
                RadMessageBox.Show("Direccion Incompleta", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Exit Function
            End If
            direccionOrigen = ds1.Tables(0).Rows(0)("address_1")

            If IsDBNull(ds1.Tables(0).Rows(0)("address_2")) Then
                RadMessageBox.Show("Direccion Incompleta", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Exit Function
            Else
                direccionOrigen = direccionOrigen & ", " & ds1.Tables(0).Rows(0)("address_2")
            End If


            If IsDBNull(ds1.Tables(0).Rows(0)("City")) Then
                RadMessageBox.Show("Direccion Incompleta", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Exit Function
            End If
            direccionOrigen = direccionOrigen & ", " & ds1.Tables(0).Rows(0)("city")


            If IsDBNull(ds1.Tables(0).Rows(0)("state")) Then
                RadMessageBox.Show("Direccion Incompleta", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Exit Function
            End If
            direccionOrigen = direccionOrigen & ", " & ds1.Tables(0).Rows(0)("state")

            If IsDBNull(ds1.Tables(0).Rows(0)("zipcode")) Then
                RadMessageBox.Show("Direccion Incompleta", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Exit Function
            End If
            direccionOrigen = direccionOrigen & ", " & ds1.Tables(0).Rows(0)("zipcode")
            If Len(direccionOrigen) > 1000 Then
                direccionOrigen = direccionOrigen.ToString.Substring(0, 1000)
            End If
            direccionOrigen = direccionOrigen.ToString.Replace(vbCr, String.Empty)
            direccionOrigen = direccionOrigen.ToString.Replace(vbLf, String.Empty)

            ' numberDestination repeats address_1 and address_2 but keeps 20 characters. "Av.
            ' Reforma 123" plus ", Int 4" is 22 characters and becomes "Av. Reforma 123, Int".
            Dim numberDestinationOrigen As Object
            If IsDBNull(ds1.Tables(0).Rows(0)("address_1")) Then
                RadMessageBox.Show("Direccion Incompleta", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Exit Function
            End If
            numberDestinationOrigen = ds1.Tables(0).Rows(0)("address_1")

            If IsDBNull(ds1.Tables(0).Rows(0)("address_2")) Then
                RadMessageBox.Show("Direccion Incompleta", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Exit Function
            Else
                numberDestinationOrigen = numberDestinationOrigen & ", " & ds1.Tables(0).Rows(0)("address_2")
            End If
            If Len(numberDestinationOrigen) > 20 Then
                numberDestinationOrigen = numberDestinationOrigen.ToString.Substring(0, 20)
            End If

            Dim zipCode As Object
            If IsDBNull(ds1.Tables(0).Rows(0)("zipcode")) Then
                RadMessageBox.Show("Sin Codigo Postal", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Exit Function
            End If
            zipCode = ds1.Tables(0).Rows(0)("zipcode")

            ' All three sender fields take the order's shipping_recipient. The first is capped at
            ' 200 characters and the other two at 50, so the request carries the full recipient
            ' text as both the name and the last name.
            Dim sender, nameSender, lastNameSender As Object
            If IsDBNull(ds3.Tables(0).Rows(0)("shipping_recipient")) Then
                RadMessageBox.Show("Sin informacion de quien recibe", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Exit Function
            End If
            sender = ds3.Tables(0).Rows(0)("shipping_recipient")
            nameSender = ds3.Tables(0).Rows(0)("shipping_recipient")
            lastNameSender = ds3.Tables(0).Rows(0)("shipping_recipient")
            If Len(sender) > 200 Then
                sender = sender.ToString.Substring(0, 200)
            End If
            If Len(nameSender) > 50 Then
                nameSender = nameSender.ToString.Substring(0, 50)
            End If
            If Len(lastNameSender) > 50 Then
                lastNameSender = lastNameSender.ToString.Substring(0, 50)
            End If
            ' The sender email is always the literal "-". A NULL shipping phone is sent as an
            ' empty string rather than aborting.
            Dim emailSender As Object = "-"
            Dim phoneSender As Object
            If IsDBNull(ds3.Tables(0).Rows(0)("shipping_phone")) Then
                phoneSender = ""
            Else
                phoneSender = ds3.Tables(0).Rows(0)("shipping_phone")
                If Len(phoneSender) > 50 Then
                    phoneSender = phoneSender.ToString.Substring(0, 50)
                End If
            End If

            ' The origin address is built from the order in the order address1, address2, city,
            ' state, neighborhood, zipcode. Unlike the destination, it includes the neighborhood.
            ' It is capped at 1000 characters and then has line breaks removed.
            Dim addressOrigin As Object

            If IsDBNull(ds3.Tables(0).Rows(0)("shipping_address1")) Then
                RadMessageBox.Show("Direccion Incompleta", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Exit Function
            End If
            addressOrigin = ds3.Tables(0).Rows(0)("shipping_address1")

            If IsDBNull(ds3.Tables(0).Rows(0)("shipping_address1")) Then
                RadMessageBox.Show("Direccion Incompleta", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Exit Function
            Else
                addressOrigin = addressOrigin & ", " & ds3.Tables(0).Rows(0)("shipping_address2")
            End If

            If IsDBNull(ds3.Tables(0).Rows(0)("shipping_city")) Then
                RadMessageBox.Show("Direccion Incompleta", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Exit Function
            End If
            addressOrigin = addressOrigin & ", " & ds3.Tables(0).Rows(0)("shipping_city")

            If IsDBNull(ds3.Tables(0).Rows(0)("shipping_state")) Then
                RadMessageBox.Show("Direccion Incompleta", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Exit Function
            End If
            addressOrigin = addressOrigin & ", " & ds3.Tables(0).Rows(0)("shipping_state")

            If IsDBNull(ds3.Tables(0).Rows(0)("shipping_neighborhood")) Then
                RadMessageBox.Show("Direccion Incompleta", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Exit Function
            End If
            addressOrigin = addressOrigin & ", " & ds3.Tables(0).Rows(0)("shipping_neighborhood")

            If IsDBNull(ds3.Tables(0).Rows(0)("shipping_zipcode")) Then
                RadMessageBox.Show("Direccion Incompleta", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Exit Function
            End If
            addressOrigin = addressOrigin & ", " & ds3.Tables(0).Rows(0)("shipping_zipcode")
            If Len(addressOrigin) > 1000 Then
                addressOrigin = addressOrigin.ToString.Substring(0, 1000)
            End If
            addressOrigin = addressOrigin.ToString.Replace(vbCr, String.Empty)
            addressOrigin = addressOrigin.ToString.Replace(vbLf, String.Empty)

            ' numberOrigin follows the destination pattern: address1 and address2 joined, then cut
            ' to 20 characters.
            Dim numberOrigin As Object
            If IsDBNull(ds3.Tables(0).Rows(0)("shipping_address1")) Then
                RadMessageBox.Show("Direccion Incompleta", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Exit Function
            End If
            numberOrigin = ds3.Tables(0).Rows(0)("shipping_address1")

            If IsDBNull(ds3.Tables(0).Rows(0)("shipping_address2")) Then
                RadMessageBox.Show("Direccion Incompleta", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Exit Function
            Else
                numberOrigin = numberOrigin & ", " & ds3.Tables(0).Rows(0)("shipping_address2")
            End If
            If Len(numberOrigin) > 20 Then
                numberOrigin = numberOrigin.ToString.Substring(0, 20)
            End If

            Dim zipOrigin As Object
            If IsDBNull(ds3.Tables(0).Rows(0)("shipping_zipcode")) Then
                RadMessageBox.Show("Sin Codigo Postal", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Exit Function
            End If
            zipOrigin = ds3.Tables(0).Rows(0)("shipping_zipcode")

            ' Price, quantity and category are not part of the label request. They are checked
            ' here so that the return and the transport document, called after a successful label,
            ' get non-NULL values.
            Dim price As Object
            If IsDBNull(ds3.Tables(0).Rows(0)("total_cost_tax_inc")) Then
                RadMessageBox.Show("Sin precio de producto", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Exit Function
            End If
            price = ds3.Tables(0).Rows(0)("total_cost_tax_inc")

            Dim quantity As Object
            If IsDBNull(ds3.Tables(0).Rows(0)("quantity")) Then
                RadMessageBox.Show("Sin cantidad", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Exit Function
            End If
            quantity = ds3.Tables(0).Rows(0)("quantity")


            Dim category As Object
            If IsDBNull(ds2.Tables(0).Rows(0)("category_id")) Then
                RadMessageBox.Show("Sin cantidad", "Error", MessageBoxButtons.OK, RadMessageIcon.Error)
                Exit Function
            End If
            category = ds2.Tables(0).Rows(0)("category_id")


            ' The path is appended by plain concatenation, so the configured endpoint must already
            ' end with a slash for the route to form.
            url = url & "autorization/order"

            Dim request2 As HttpWebRequest = WebRequest.Create(url)
            request2.Headers("cache-control") = "no-cache"

            request2.Method = "POST"
            request2.ContentType = "application/json"

            Dim reader2 As StreamReader

            ' The body is assembled as text. Each variable value goes through JsonText, while the
            ' cash and insurance flags are fixed literals sent as strings. The warehouse fills
            ' "destination" and the customer's order fills "origin", as a return requires.
            content2 = "{""apikey"": " & JsonText(apikey) & ",
                        ""deliveryType"": " & JsonText(id_rate) & ",
                        ""packageSize"": " & JsonText(datavol) & ",  
                        ""notes"": " & JsonText(comentarios) & ",
                        ""cahsOnDelivery"": ""False"",
                        ""amountCash"": ""0"",
                        ""SecurePackage"": ""false"",
                        ""amountSecure"": ""0"",
                        ""receivedId"": """",
                        ""origin"": {
                             ""sender"": " & JsonText(sender) & ",
                             ""nameSender"": " & JsonText(nameSender) & ",
                             ""lastNameSender"": " & JsonText(lastNameSender) & ",
                             ""emailSender"":" & JsonText(emailSender) & ",
                             ""phoneSender"": " & JsonText(phoneSender) & ",
                             ""addressOrigin"": " & JsonText(addressOrigin) & ",
                             ""numberOrigin"": " & JsonText(numberOrigin) & ",
                             ""codePostalOrigin"": " & JsonText(zipOrigin) & ",
                             ""country"": ""MEX""},
                        ""destination"": {
                             ""receiver"": " & JsonText(contact_name) & ",
                             ""nameReceiver"": " & JsonText(contact_name) & ",
                             ""lastNameReceiver"": " & JsonText(contact_name) & ",
                             ""emailReceiver"": " & JsonText(contact_email) & ",
                             ""phoneReceiver"": " & JsonText(contact_phone) & ",
                             ""addressDestination"": " & JsonText(direccionOrigen) & ",
                             ""numberDestination"": " & JsonText(numberDestinationOrigen) & ",
                             ""codePostalDestination"": " & JsonText(zipCode) & ",
                             ""country"": ""MEX""}
                     }"

            Dim contentAsByteArray = Encoding.UTF8.GetBytes(content2)

            Using requestStream2 As Stream = request2.GetRequestStream()
                ' The byte count is taken from a second UTF-8 encoding of the same text, so it
                ' equals the array length. Accented characters make that count larger than the
                ' character count.
                requestStream2.Write(contentAsByteArray, 0, Encoding.UTF8.GetBytes(content2).Count())
            End Using
            ' HttpWebRequest raises a WebException for error status codes. In that case the body
            ' is not read here, and the catch logs the exception message instead.
            Using response2 As HttpWebResponse = request2.GetResponse()
                reader2 = New StreamReader(response2.GetResponseStream)
                respstring2 = reader2.ReadToEnd
                reader2.Close()
            End Using

            ' Success is judged by the first entry of Message reading "Creado". An empty Message
            ' list makes First throw, which the catch reports like any other failure.
            Dim oPackageResponse2 As AttributesRespuestaEtiqueta99Minutos = JsonConvert.DeserializeObject(Of AttributesRespuestaEtiqueta99Minutos)(respstring2)

            Dim msg = oPackageResponse2.Message.First().MessageMessage.ToString()

            If msg = "Creado" Then

                ' The tracking number is taken from Reason.Counter of that same first entry and is
                ' used as the key for the label fetch, both inserts and the follow-up calls.
                Dim trackingNumber = oPackageResponse2.Message.First().Reason.Counter


                Dim label_Base64 = _99Minutos_getLabel_Base64(trackingNumber)

                ' A label shorter than 100 characters is treated as an empty document. The jump
                ' skips both inserts and the request log, so nothing is stored and the result
                ' stays False.
                If Len(label_Base64) < 100 Then
                    MsgBox("No se pudo generar guia: Documento Vacio", vbCritical, "Error")
                    _99Minutos_CreateLabel = False
                    GoTo xit
                End If

                ' label_type 2 is stored with the base64 label. The second insert below uses
                ' shipment_type 2 together with the carrier, service, cost and the current user's
                ' id from the MDI parent.
                mysqlcomm4.CommandText = "INSERT INTO sale_order_tracking_number (sale_order_id,tracking_number,tracking_base64,date_created, label_type) 
                    VALUES(@sale_order_id,@tracking_number,@tracking_base64,NOW(),2);"
                ' The parameters are cleared before each insert, because adding the same names
                ' again to the reused command would duplicate them.
                mysqlcomm4.Parameters.Clear()
                mysqlcomm4.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                mysqlcomm4.Parameters.AddWithValue("@tracking_number", trackingNumber)
                mysqlcomm4.Parameters.AddWithValue("@tracking_base64", label_Base64)
                _InsertUpdateData(mysqlcomm4)

                mysqlcomm4.CommandText = "INSERT INTO shipping_label_info (sale_order_id,tracking_number,carrier_name,service_type,shipment_cost,shipment_type,user_id,date_created) 
                    VALUES(@sale_order_id,@tracking_number,@carrier_name,@service_type,@shipment_cost,2,@user_id, NOW());"
                mysqlcomm4.Parameters.Clear()
                mysqlcomm4.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                mysqlcomm4.Parameters.AddWithValue("@tracking_number", trackingNumber)
                mysqlcomm4.Parameters.AddWithValue("@carrier_name", CStr(carrier_name))
                mysqlcomm4.Parameters.AddWithValue("@service_type", CStr(service_type))
                mysqlcomm4.Parameters.AddWithValue("@shipment_cost", CStr(amount))
                mysqlcomm4.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
                _InsertUpdateData(mysqlcomm4)

                ' The new tracking number is shown on the order detail form before the return is
                ' created, and the return call also reads that form's product id.
                SaleOrderDetailForm.TrackingNumberTxt.Text = trackingNumber

                '### CREAMOS UNA DEVOLUCION TAMBIEN
                _99Minutos.CreaDevolucion(sale_order_id, 1, 8, 19, SaleOrderDetailForm.ProductIdTXT.Text, trackingNumber, "", quantity)

                ' The transport document receives the validated dimensions, with peso already in
                ' grams, the origin address text, the order price, the first-row quantity and the
                ' product category.
                _99Minutos_Create_CartaPorte_Return(ds2, ds3, peso, Alto, Ancho, Largo, addressOrigin, sale_order_id, price, trackingNumber, quantity, category)

                MsgBox("Se creo correctamente la guia para este pedido: " & sale_order_id & ".", vbInformation, "Aviso")

                ' The request and the raw response are logged only after the success message. The
                ' catch logs the same pair with the exception text in place of the response.
                _addRequestTrack(content2, respstring2, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch 99Min")
                _99Minutos_CreateLabel = True
            Else
                Throw New Exception(respstring2)
            End If

        Catch ex As Exception
            ' respstring2 is replaced by the exception message before logging. If the failure came
            ' before the body was built, content2 is still Nothing when it is logged.
            respstring2 = ex.Message
            MsgBox("Ocurrio un error al crear guia: " & Environment.NewLine & ex.Message, vbCritical, "Error")
            _addRequestTrack(content2, respstring2, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch 99Min")
            _99Minutos_CreateLabel = False
        End Try
' The label is reached only from the short-label check, and the function returns the False already
' assigned there.
xit:
    End Function

End Class
