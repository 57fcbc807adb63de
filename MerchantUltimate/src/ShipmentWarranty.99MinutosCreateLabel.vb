' Creates a courier shipping label for a warranty shipment of a sale order and records it locally.
' It loads the selected warehouse as sender, the product shown on the form, and the order's
' shipping data as receiver. It then checks and truncates each field, sizes the package from
' weight and dimensions, and posts one JSON order to an endpoint and API key read from
' m_configuration. When the reply says "Creado", it fetches the label, stores the tracking number
' and label, updates the warranty row, records the cost per label and attempts a transport
' document. Failed checks exit with only a message box; each later outcome logs the exchange with
' the API key masked.
Imports MerchantBLLWPF
Imports MerchantBLLWPF.Modelos
Imports MerchantBLLWinForm
Imports System.Text
Imports Telerik.WinControls.UI
Imports System.Net
Imports MySqlConnector
Imports System.Drawing.Printing
Imports RestSharp
Imports Newtonsoft.Json

Partial Public Class ShipmentWarranty
    Inherits RadForm


    ''' <summary>
    ''' The arguments are untyped, so they bind late. sale_order_id keys the order query and every
    ''' write, id_rate is sent as deliveryType, carrier_name and service_type are only stored, and
    ''' amount divided by numguias gives the cost recorded per label. The function returns True only
    ''' after the label is fetched and the three writes are issued. Every other outcome yields
    ''' False, through an explicit Return or through Exit Function, which returns the Boolean
    ''' default.
    ''' </summary>
    Private Function _99Minutos_CreateLabel(sale_order_id, id_rate, carrier_name, service_type, amount, numguias) As Boolean

        ' Set only after the order request succeeds, and closed explicitly once its body has been
        ' read.
        Dim response As System.Net.HttpWebResponse
        Dim responseText As String

        ' Holds the JSON body. It stays Nothing if an exception happens before it is built, which
        ' the masking steps in the logging paths check for.
        Dim data As String

        '01 Busco informacion de almacen seleccionado
        Dim warehouse_cmd As New MySqlCommand

        Dim product_cmd As New MySqlCommand

        Dim shippingTo_cmd As New MySqlCommand

        ' Read outside the Try block, so an empty combo selection throws a NullReferenceException
        ' straight to the caller instead of reaching the catch handler below.
        Dim warehouse_id As String = ShipmentFormCB.SelectedValue.ToString

        ' The product id comes from a form label, not from the order, so the weight and dimensions
        ' used describe whatever product the form currently shows.
        Dim product_id As String = ProductIdLbl.Text

        ' All three queries are parameterised, and they are only prepared here; they run together
        ' below.
        warehouse_cmd.CommandText = "select * from warehouse where warehouse_id = @warehouse_id;"
        warehouse_cmd.Parameters.AddWithValue("@warehouse_id", warehouse_id)

        product_cmd.CommandText = "select product_id, product_name, weight, height, width, length, seller_sku,category_id, product_real_cost from product where product_id = @product_id;"
        product_cmd.Parameters.AddWithValue("@product_id", product_id)

        ' The left join to sale_order_detail yields one row per detail line. Everything below
        ' reads only row 0, so for a multi-line order the quantity comes from the first returned
        ' line. The zipcode_state join is also left outer, so a missing zipcode match does not
        ' drop the order row.
        shippingTo_cmd.CommandText = "SELECT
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
        shippingTo_cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)

        ' These lookups run outside the Try block, so database errors here reach the caller. An
        ' empty result fails later, at Rows(0) inside the Try, where it is caught, shown and
        ' logged.
        Dim info_from As DataSet = _GetDataSet(warehouse_cmd, "info_from") 'Info de quien envia
        Dim info_product As DataSet = _GetDataSet(product_cmd, "info_product") 'Info del producto
        Dim info_to As DataSet = _GetDataSet(shippingTo_cmd, "info_to") 'Info de quien recibe
        Dim ShipmentName As Object
        Dim ShipmentLast As Object
        Dim ShipmentLast2 As Object
        Dim ShipmentEmail As Object
        Dim ShipmentPhone As Object
        Dim ShipmentAddres As Object
        Dim ShipmentAddres2 As Object
        Dim ShipmentZipCode As Object

        Dim ShipmentNameReceiv As Object
        Dim ShipmentLastReceiv As Object
        Dim ShipmentLast2Receiv As Object
        Dim ShipmentEmailReceiv As Object
        Dim ShipmentPhoneReceiv As Object
        Dim ShipmentAddresReceiv As Object
        Dim ShipmentAddres2Receiv As Object
        Dim ShipmentZipCodeReceiv As Object
        Dim ShipmentPrice As Object
        Dim ShipmentQuantity As Object
        Dim ShipmentCategory As Object
        Dim ShipmentNotes As Object

        Dim ProductWeight, ProductHeight, ProductWidth, ProductLength As Double


        ' One command object serves both configuration reads and, later, all three writes. Its
        ' parameter collection carries over between them, so the order of Clear and AddWithValue
        ' calls below matters.
        Dim wrc_get_endpont As New MySqlCommand

        wrc_get_endpont.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_99MINUTOS';"

        ' The route is later appended directly to this value, so the stored endpoint must already
        ' end with the path separator.
        Dim Endpoint As String = _execScalar(wrc_get_endpont)

        wrc_get_endpont.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_99MINUTOS_APIKEY';"

        ' The key goes into the JSON body and is replaced by asterisks in every logged copy of
        ' that body.
        Dim ApiKey As String = _execScalar(wrc_get_endpont)
        Dim Size As String = ""
        ' Size gets a tier from the physical weight and CalculatePhysical gets one from the
        ' volumetric weight. Both must be set for the request to proceed, but only the volumetric
        ' tier is sent as packageSize.
        Dim CalculatePhysical As String = ""

        Try

            ' Comments are capped at 2000 characters and stripped of CR and LF, so the note stays
            ' on a single line in the request.
            ShipmentNotes = info_to.Tables(0).Rows(0)("comments")

            If Len(ShipmentNotes) > 2000 Then
                ShipmentNotes = ShipmentNotes.ToString.Substring(0, 2000)

            End If

            ShipmentNotes = ShipmentNotes.ToString.Replace(vbCr, String.Empty)
            ShipmentNotes = ShipmentNotes.ToString.Replace(vbLf, String.Empty)

            '03 Buscamo si existe el peso en cada producto
            If IsDBNull(info_product.Tables(0).Rows(0)("weight")) Then

                ' Each dimension is checked the same way: a null or non-positive value shows a
                ' message and exits with False before anything is sent.
                MsgBox("Complete campo Peso para el producto")

                Exit Function

            ElseIf info_product.Tables(0).Rows(0)("weight") <= 0 Then

                MsgBox("Complete campo Peso para el producto")

                Exit Function

            Else

                ' Scaled by 1000, so a stored weight of 2.5 becomes 2500. This scaled value is
                ' what the transport document receives.
                ProductWeight = info_product.Tables(0).Rows(0)("weight") * 1000 'Se debe de definir las unidades

            End If

            '04 Buscamos si existe el alto en cada producto y calculamos el volumen
            If IsDBNull(info_product.Tables(0).Rows(0)("height")) Then

                MsgBox("Complete campo Altura para el producto")

                Exit Function

            ElseIf info_product.Tables(0).Rows(0)("height") <= 0 Then

                MsgBox("Complete campo Altura para el producto")

                Exit Function

            Else

                ' Stored unscaled. Height, width and length are passed to the transport document
                ' as they are.
                ProductHeight = info_product.Tables(0).Rows(0)("height") 'se debe de definir las unidades

            End If

            If IsDBNull(info_product.Tables(0).Rows(0)("width")) Then

                MsgBox("Complete campo Ancho para el producto")

                Exit Function

            ElseIf info_product.Tables(0).Rows(0)("width") <= 0 Then

                MsgBox("Complete campo Ancho para el producto")

                Exit Function

            Else

                ProductWidth = info_product.Tables(0).Rows(0)("width") 'se debe de definir las unidades

            End If

            If IsDBNull(info_product.Tables(0).Rows(0)("length")) Then

                MsgBox("Complete campo Largo para el producto")

                Exit Function

            ElseIf info_product.Tables(0).Rows(0)("length") <= 0 Then

                MsgBox("Complete campo Largo para el producto")

                Exit Function

            Else

                ProductLength = info_product.Tables(0).Rows(0)("length") 'se debe de definir las unidades

            End If

            'Calculamos el volumen
            Dim PesoVolumetrico As Double
            ' The same scaled weight as ProductWeight, recomputed here for the tier check.
            Dim PesoFisico As Double = info_product.Tables(0).Rows(0)("weight") * 1000


            ' For 40 × 30 × 20 the product is 24000. Divided by 5000 that gives 4.8, times 1000
            ' gives 4800, and Ceiling keeps 4800, which falls in the "xs" tier. Ceiling only
            ' changes the value when a fraction remains after scaling.
            PesoVolumetrico = ((info_product.Tables(0).Rows(0)("length") * info_product.Tables(0).Rows(0)("width") * info_product.Tables(0).Rows(0)("height")) / 5000)
            PesoVolumetrico = PesoVolumetrico * 1000 ' grams
            PesoVolumetrico = Math.Ceiling(PesoVolumetrico)


            ' Each bound is an inclusive upper limit: up to 10000 is "xs", up to 15000 "s", up to
            ' 20000 "m" and up to 25000 "l". Anything above 25000 leaves the variable empty.
            If PesoVolumetrico <= 10000 Then


                CalculatePhysical = "xs"

            ElseIf PesoVolumetrico <= 15000 Then


                CalculatePhysical = "s"

            ElseIf PesoVolumetrico <= 20000 Then


                CalculatePhysical = "m"

            ElseIf PesoVolumetrico <= 25000 Then


                CalculatePhysical = "l"

            End If


            ' The same bounds apply to the physical weight, so 2500 gives "xs" and 18000 gives
            ' "m".
            If PesoFisico <= 10000 Then


                Size = "xs"

            ElseIf PesoFisico <= 15000 Then


                Size = "s"

            ElseIf PesoFisico <= 20000 Then


                Size = "m"

            ElseIf PesoFisico <= 25000 Then



                Size = "l"

            End If

            ' Either empty tier aborts. The message shows the volumetric and physical values
            ' separated by a slash, such as "26400/3000" when only the volumetric weight is over
            ' the limit.
            If Size = "" Or CalculatePhysical = "" Then

                Telerik.WinControls.RadMessageBox.Show("El tamaño del paquete excede los 25 Kilogramos Fisicos o Volumetricos : " & PesoVolumetrico.ToString & "/" & PesoFisico.ToString, "Error", System.Windows.Forms.MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)

                Exit Function

            End If



            'NOMBRE
            If IsDBNull(info_from.Tables(0).Rows(0)("contact_name")) Then
                ' A missing contact name falls back to a fixed placeholder in all three name
                ' fields, so the request still goes out.
                ShipmentName = "Mario Lopez"
                ShipmentLast = "Mario Lopez"
                ShipmentLast2 = "Mario Lopez"
            Else
                ' The same contact name fills the sender, first-name and last-name fields. Only
                ' the caps differ: 200 characters for the first and 50 for the other two.
                ShipmentName = info_from.Tables(0).Rows(0)("contact_name")
                ShipmentLast = info_from.Tables(0).Rows(0)("contact_name")
                ShipmentLast2 = info_from.Tables(0).Rows(0)("contact_name")
                If Len(ShipmentName) > 200 Then
                    ShipmentName = ShipmentName.ToString.Substring(0, 200)
                End If
                If Len(ShipmentLast) > 50 Then
                    ShipmentLast = ShipmentLast.ToString.Substring(0, 50)
                End If
                If Len(ShipmentLast2) > 50 Then
                    ShipmentLast2 = ShipmentLast2.ToString.Substring(0, 50)
                End If

            End If

            'EMAIL
            If IsDBNull(info_from.Tables(0).Rows(0)("contact_email")) Then
                ' A missing sender email or phone is replaced by a fixed placeholder instead of
                ' aborting, unlike the address fields.
                ShipmentEmail = "contacto@tienda.example"
            Else
                ShipmentEmail = info_from.Tables(0).Rows(0)("contact_email")
                If Len(ShipmentEmail) > 50 Then
                    ShipmentEmail = ShipmentEmail.ToString.Substring(0, 50)
                End If
            End If


            'TELEFONO
            If IsDBNull(info_from.Tables(0).Rows(0)("contact_phone")) Then
                ShipmentPhone = "5550000000"
            Else
                ShipmentPhone = info_from.Tables(0).Rows(0)("contact_phone")
                If Len(ShipmentPhone) > 50 Then
                    ShipmentPhone = ShipmentPhone.ToString.Substring(0, 50)
                End If
            End If


            'DIRECCION
            If IsDBNull(info_from.Tables(0).Rows(0)("address_1")) Then
                ' Every sender address part is mandatory. The first null part shows "Direccion
                ' Incompleta" and exits with False.
                Telerik.WinControls.RadMessageBox.Show("Direccion Incompleta", "Error", System.Windows.Forms.MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)

                Exit Function
            Else
                ShipmentAddres = info_from.Tables(0).Rows(0)("address_1")
            End If

            'COLONIA
            If IsDBNull(info_from.Tables(0).Rows(0)("address_2")) Then
                Telerik.WinControls.RadMessageBox.Show("Direccion Incompleta", "Error", System.Windows.Forms.MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)

                Exit Function
            Else
                ' The origin address is built as address_1, address_2, city, state and zipcode
                ' joined with ", ", giving the shape "A, B, C, D, E".
                ShipmentAddres = ShipmentAddres & ", " & info_from.Tables(0).Rows(0)("address_2")

            End If

            'CIUDAD
            If IsDBNull(info_from.Tables(0).Rows(0)("City")) Then
                Telerik.WinControls.RadMessageBox.Show("Direccion Incompleta", "Error", System.Windows.Forms.MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)

                Exit Function
            Else
                ShipmentAddres = ShipmentAddres & ", " & info_from.Tables(0).Rows(0)("city")

            End If

            'ESTADO
            If IsDBNull(info_from.Tables(0).Rows(0)("state")) Then

                Telerik.WinControls.RadMessageBox.Show("Direccion Incompleta", "Error", System.Windows.Forms.MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)

                Exit Function
            Else
                ShipmentAddres = ShipmentAddres & ", " & info_from.Tables(0).Rows(0)("state")

            End If


            'CODIGO POSTAL
            If IsDBNull(info_from.Tables(0).Rows(0)("zipcode")) Then
                Telerik.WinControls.RadMessageBox.Show("Direccion Incompleta", "Error", System.Windows.Forms.MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)

                Exit Function
            Else
                ShipmentAddres = ShipmentAddres & ", " & info_from.Tables(0).Rows(0)("zipcode")
                ' The joined address is capped at 1000 characters before CR and LF are removed, so
                ' the final string can be shorter than 1000 but never longer.
                If Len(ShipmentAddres) > 1000 Then
                    ShipmentAddres = ShipmentAddres.ToString.Substring(0, 1000)
                End If

                ShipmentAddres = ShipmentAddres.ToString.Replace(vbCr, String.Empty)
                ShipmentAddres = ShipmentAddres.ToString.Replace(vbLf, String.Empty)

            End If

            'NUMERO EXTERIOR
            If IsDBNull(info_from.Tables(0).Rows(0)("address_1")) Then
                Telerik.WinControls.RadMessageBox.Show("Direccion Incompleta", "Error", System.Windows.Forms.MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)

                Exit Function
            Else
                ' numberOrigin reuses address_1 and address_2 joined with ", " and cuts the result
                ' to 20 characters. A 14-character street plus ", " plus a 10-character second
                ' line makes 26 characters, of which only the first 20 are kept.
                ShipmentAddres2 = info_from.Tables(0).Rows(0)("address_1")
                If IsDBNull(info_from.Tables(0).Rows(0)("address_2")) Then
                    Telerik.WinControls.RadMessageBox.Show("Direccion Incompleta", "Error", System.Windows.Forms.MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)

                    Exit Function
                Else

                    ShipmentAddres2 = ShipmentAddres2 & ", " & info_from.Tables(0).Rows(0)("address_2")
                    If Len(ShipmentAddres2) > 20 Then
                        ShipmentAddres2 = ShipmentAddres2.ToString.Substring(0, 20)
                    End If

                End If
            End If

            'CODIGO POSTAL
            If IsDBNull(info_from.Tables(0).Rows(0)("zipcode")) Then
                Telerik.WinControls.RadMessageBox.Show("Sin Codigo Postal", "Error", System.Windows.Forms.MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)

                Exit Function
            Else
                ' Sent separately as codePostalOrigin, in addition to being part of the joined
                ' address.
                ShipmentZipCode = info_from.Tables(0).Rows(0)("zipcode")

            End If


            'NOMBRE
            If IsDBNull(info_to.Tables(0).Rows(0)("shipping_recipient")) Then
                Telerik.WinControls.RadMessageBox.Show("Sin informacion de quien recibe", "Error", System.Windows.Forms.MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)

                Exit Function
            Else
                ' The receiver name follows the sender pattern, but a missing recipient aborts
                ' instead of using a placeholder.
                ShipmentNameReceiv = info_to.Tables(0).Rows(0)("shipping_recipient")
                ShipmentLastReceiv = info_to.Tables(0).Rows(0)("shipping_recipient")
                ShipmentLast2Receiv = info_to.Tables(0).Rows(0)("shipping_recipient")
                If Len(ShipmentNameReceiv) > 200 Then
                    ShipmentNameReceiv = ShipmentNameReceiv.ToString.Substring(0, 200)
                End If
                If Len(ShipmentLastReceiv) > 50 Then
                    ShipmentLastReceiv = ShipmentLastReceiv.ToString.Substring(0, 50)
                End If
                If Len(ShipmentLast2Receiv) > 50 Then
                    ShipmentLast2Receiv = ShipmentLast2Receiv.ToString.Substring(0, 50)
                End If

            End If

            ' The receiver email is always the fixed "-" string; no email column is read from the
            ' order.
            ShipmentEmailReceiv = "-"

            'TELEFONO
            If IsDBNull(info_to.Tables(0).Rows(0)("shipping_phone")) Then
                ' A missing receiver phone is sent as an empty string instead of aborting.
                ShipmentPhoneReceiv = ""
            Else
                ShipmentPhoneReceiv = info_to.Tables(0).Rows(0)("shipping_phone")
                If Len(ShipmentPhoneReceiv) > 50 Then
                    ShipmentPhoneReceiv = ShipmentPhoneReceiv.ToString.Substring(0, 50)
                End If

            End If

            'DIRECCION

            If IsDBNull(info_to.Tables(0).Rows(0)("shipping_address1")) Then
                Telerik.WinControls.RadMessageBox.Show("Direccion Incompleta", "Error", System.Windows.Forms.MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)

                Exit Function
            Else
                ShipmentAddresReceiv = info_to.Tables(0).Rows(0)("shipping_address1")
            End If

            If IsDBNull(info_to.Tables(0).Rows(0)("shipping_address1")) Then
                Telerik.WinControls.RadMessageBox.Show("Direccion Incompleta", "Error", System.Windows.Forms.MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)

                Exit Function
            Else
                ' The later numberDestination step exits when shipping_address2 is null, so no
                ' request goes out without it.
                ShipmentAddresReceiv = ShipmentAddresReceiv & ", " & info_to.Tables(0).Rows(0)("shipping_address2")
            End If


            'CIUDAD
            If IsDBNull(info_to.Tables(0).Rows(0)("shipping_city")) Then
                Telerik.WinControls.RadMessageBox.Show("Direccion Incompleta", "Error", System.Windows.Forms.MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)

                Exit Function
            Else
                ShipmentAddresReceiv = ShipmentAddresReceiv & ", " & info_to.Tables(0).Rows(0)("shipping_city")
            End If


            'ESTADO
            If IsDBNull(info_to.Tables(0).Rows(0)("shipping_state")) Then
                Telerik.WinControls.RadMessageBox.Show("Direccion Incompleta", "Error", System.Windows.Forms.MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)

                Exit Function
            Else
                ShipmentAddresReceiv = ShipmentAddresReceiv & ", " & info_to.Tables(0).Rows(0)("shipping_state")
            End If


            'COLONIA
            If IsDBNull(info_to.Tables(0).Rows(0)("shipping_neighborhood")) Then
                Telerik.WinControls.RadMessageBox.Show("Direccion Incompleta", "Error", System.Windows.Forms.MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)

                Exit Function
            Else
                ' The destination parts come in a different order from the origin: address1,
                ' address2, city, state, neighborhood, zipcode.
                ShipmentAddresReceiv = ShipmentAddresReceiv & ", " & info_to.Tables(0).Rows(0)("shipping_neighborhood")
            End If

            'CODIGO POSTAL
            If IsDBNull(info_to.Tables(0).Rows(0)("shipping_zipcode")) Then
                Telerik.WinControls.RadMessageBox.Show("Direccion Incompleta", "Error", System.Windows.Forms.MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)

                Exit Function
            Else
                ShipmentAddresReceiv = ShipmentAddresReceiv & ", " & info_to.Tables(0).Rows(0)("shipping_zipcode")
            End If

            ' Capped at 1000 characters and stripped of CR and LF. This final string is also
            ' passed to the transport document.
            If Len(ShipmentAddresReceiv) > 1000 Then
                ShipmentAddresReceiv = ShipmentAddresReceiv.ToString.Substring(0, 1000)
            End If

            ShipmentAddresReceiv = ShipmentAddresReceiv.ToString.Replace(vbCr, String.Empty)
            ShipmentAddresReceiv = ShipmentAddresReceiv.ToString.Replace(vbLf, String.Empty)


            'NUMERO EXTERIOR

            If IsDBNull(info_to.Tables(0).Rows(0)("shipping_address1")) Then
                Telerik.WinControls.RadMessageBox.Show("Direccion Incompleta", "Error", System.Windows.Forms.MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)

                Exit Function
            Else
                ' numberDestination follows the origin rule: address1 and address2 joined with ",
                ' " and cut to 20 characters.
                ShipmentAddres2Receiv = info_to.Tables(0).Rows(0)("shipping_address1")
                If IsDBNull(info_to.Tables(0).Rows(0)("shipping_address2")) Then
                    Telerik.WinControls.RadMessageBox.Show("Direccion Incompleta", "Error", System.Windows.Forms.MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)

                    Exit Function
                Else
                    ShipmentAddres2Receiv = ShipmentAddres2Receiv & ", " & info_to.Tables(0).Rows(0)("shipping_address2")
                    If Len(ShipmentAddres2Receiv) > 20 Then
                        ShipmentAddres2Receiv = ShipmentAddres2Receiv.ToString.Substring(0, 20)
                    End If
                End If
            End If

            'CODIGO POSTAL
            If IsDBNull(info_to.Tables(0).Rows(0)("shipping_zipcode")) Then
                Telerik.WinControls.RadMessageBox.Show("Sin Codigo Postal", "Error", System.Windows.Forms.MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)

                Exit Function
            Else
                ShipmentZipCodeReceiv = info_to.Tables(0).Rows(0)("shipping_zipcode")

            End If

            If IsDBNull(info_to.Tables(0).Rows(0)("total_cost_tax_inc")) Then
                Telerik.WinControls.RadMessageBox.Show("Sin precio de producto", "Error", System.Windows.Forms.MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)

                Exit Function
            Else
                ' The order total, tax included, goes to the transport document, not to the label
                ' request.
                ShipmentPrice = info_to.Tables(0).Rows(0)("total_cost_tax_inc")

            End If

            If IsDBNull(info_to.Tables(0).Rows(0)("quantity")) Then
                Telerik.WinControls.RadMessageBox.Show("Sin cantidad", "Error", System.Windows.Forms.MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)

                Exit Function
            Else
                ' Taken from the first detail row returned by the join.
                ShipmentQuantity = info_to.Tables(0).Rows(0)("quantity")

            End If

            If IsDBNull(info_product.Tables(0).Rows(0)("category_id")) Then
                Telerik.WinControls.RadMessageBox.Show("Sin cantidad", "Error", System.Windows.Forms.MessageBoxButtons.OK, Telerik.WinControls.RadMessageIcon.Error)

                Exit Function
            Else
                ' The category is used only by the transport document.
                ShipmentCategory = info_product.Tables(0).Rows(0)("category_id")

            End If

            ' A configured base ending in "/api/" yields ".../api/autorization/order". Without the
            ' trailing separator, the route would be joined onto the last path segment.
            Endpoint = Endpoint & "autorization/order"
            Dim labelRequest As HttpWebRequest = WebRequest.Create(Endpoint)

            labelRequest.Headers("cache-control") = "no-cache"
            labelRequest.Method = "POST"
            labelRequest.ContentType = "application/json"

            ' Variable values pass through JsonText. The cash-on-delivery and secure-package
            ' flags, their amounts, receivedId and both country codes are fixed literals. The line
            ' breaks inside the literal are only JSON whitespace.
            data = "{""apikey"": " & JsonText(ApiKey) & ",
                        ""deliveryType"": " & JsonText(id_rate) & ",
                        ""packageSize"": " & JsonText(CalculatePhysical) & ",  
                        ""notes"": " & JsonText(ShipmentNotes) & ",
                        ""cahsOnDelivery"": ""False"",
                        ""amountCash"": ""0"",
                        ""SecurePackage"": ""false"",
                        ""amountSecure"": ""0"",
                        ""receivedId"": """",
                        ""origin"": {
                             ""sender"": " & JsonText(ShipmentName) & ",
                             ""nameSender"": " & JsonText(ShipmentLast) & ",
                             ""lastNameSender"": " & JsonText(ShipmentLast2) & ",
                             ""emailSender"":" & JsonText(ShipmentEmail) & ",
                             ""phoneSender"": " & JsonText(ShipmentPhone) & ",
                             ""addressOrigin"": " & JsonText(ShipmentAddres) & ",
                             ""numberOrigin"": " & JsonText(ShipmentAddres2) & ",
                             ""codePostalOrigin"": " & JsonText(ShipmentZipCode) & ",
                             ""country"": ""MEX""},
                        ""destination"": {
                             ""receiver"": " & JsonText(ShipmentNameReceiv) & ",
                             ""nameReceiver"": " & JsonText(ShipmentLastReceiv) & ",
                             ""lastNameReceiver"": " & JsonText(ShipmentLast2Receiv) & ",
                             ""emailReceiver"": " & JsonText(ShipmentEmailReceiv) & ",
                             ""phoneReceiver"": " & JsonText(ShipmentPhoneReceiv) & ",
                             ""addressDestination"": " & JsonText(ShipmentAddresReceiv) & ",
                             ""numberDestination"": " & JsonText(ShipmentAddres2Receiv) & ",
                             ""codePostalDestination"": " & JsonText(ShipmentZipCodeReceiv) & ",
                             ""country"": ""MEX""}
                     }"

            Using request_stream As IO.Stream = labelRequest.GetRequestStream()
                ' The body is sent as UTF-8 bytes. GetResponse throws a WebException for an error
                ' status, which reaches the catch handler carrying the exception message, not the
                ' response body.
                request_stream.Write(Encoding.UTF8.GetBytes(data), 0, Encoding.UTF8.GetBytes(data).Count)
            End Using
            response = CType(labelRequest.GetResponse(), HttpWebResponse)
            Using sr As New IO.StreamReader(response.GetResponseStream)
                responseText = sr.ReadToEnd()
            End Using
            response.Close()

            ' Only the first Message entry is read. An empty list makes First() throw, which the
            ' catch handler also handles.
            Dim oClasss As MerchantBLLWPF.Modelos.AttributesRespuestaEtiqueta99Minutos = JsonConvert.DeserializeObject(Of AttributesRespuestaEtiqueta99Minutos)(responseText)


            Dim response_label_code99Minutos As String

            response_label_code99Minutos = oClasss.Message.First().MessageMessage.ToString()

            ' Any text other than "Creado" is turned into an exception carrying the raw response,
            ' so the user sees it and it is logged.
            If response_label_code99Minutos = "Creado" Then

                ' The numeric Counter from the reply becomes the tracking number, used for the
                ' label fetch and for every row written below.
                Dim response_guia_99min As Long = oClasss.Message.First().Reason.Counter
                Dim response_rs_label As String

                ' Fetches the label document as a string, keyed by the tracking number just
                ' received.
                response_rs_label = _99Minutos_getLabel_Base64(response_guia_99min)

                ' A label under 100 characters is treated as empty. The courier order already
                ' exists at this point, so the request track is logged before returning.
                If Len(response_rs_label) < 100 Then
                    MsgBox("No se pudo generar guia: Documento Vacio", MsgBoxStyle.Critical, "Error")
                    Dim logged_label_data As String = data
                    If Not String.IsNullOrEmpty(ApiKey) AndAlso data IsNot Nothing Then logged_label_data = data.Replace(ApiKey, "********")
                    _addRequestTrack(logged_label_data, responseText, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch 99Min")
                    Return False
                End If

                wrc_get_endpont.CommandText = "INSERT INTO sale_order_tracking_number (sale_order_id, tracking_number, tracking_base64, date_created, label_type) VALUES(@sale_order_id, @tracking_number, @tracking_base64, NOW(), 3);"
                ' The configuration reads added no parameters. Clear makes the set explicit, and
                ' the three parameters added here stay attached for the next two statements.
                wrc_get_endpont.Parameters.Clear()
                wrc_get_endpont.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                wrc_get_endpont.Parameters.AddWithValue("@tracking_number", CStr(response_guia_99min))
                wrc_get_endpont.Parameters.AddWithValue("@tracking_base64", response_rs_label)

                _InsertUpdateData(wrc_get_endpont)

                Dim shipment_cost_unitario As Double

                ' An amount of 100 over 3 labels gives 33.333… Formatting with "##0.00" and
                ' converting back to Double stores 33.33.
                shipment_cost_unitario = amount / numguias

                shipment_cost_unitario = Format(shipment_cost_unitario, "##0.00")

                ' Reuses @tracking_number and @sale_order_id from the insert above. The leftover
                ' @tracking_base64 is not referenced by this statement.
                wrc_get_endpont.CommandText = "UPDATE sale_order_warranty SET tracking_number = @tracking_number WHERE sale_order_id = @sale_order_id"

                _InsertUpdateData(wrc_get_endpont)

                wrc_get_endpont.CommandText = "INSERT INTO shipping_label_info (sale_order_id, tracking_number, carrier_name, service_type, shipment_cost, shipment_type, user_id, date_created) VALUES(@sale_order_id, @tracking_number, @carrier_name, @service_type, @shipment_cost, 3, @user_id, NOW());"
                ' Four parameters are appended to the three still present, so this insert sees all
                ' seven. It must therefore run after the two statements above.
                wrc_get_endpont.Parameters.AddWithValue("@carrier_name", carrier_name)
                wrc_get_endpont.Parameters.AddWithValue("@service_type", service_type)
                wrc_get_endpont.Parameters.AddWithValue("@shipment_cost", shipment_cost_unitario)
                ' The user id is taken from the main window's label text.
                wrc_get_endpont.Parameters.AddWithValue("@user_id", MDIParent1.UserID_lbl.Text)
                _InsertUpdateData(wrc_get_endpont)
                ' Shows the new tracking number on the order detail form.
                SaleOrderDetailForm.TrackingNumberTxt.Text = response_guia_99min

                'CREAMOS CARTA PORTE

                If _99Minutos_Create_CartaPorte(info_product, info_to, ProductWeight, ProductHeight, ProductWidth, ProductLength, ShipmentAddresReceiv, sale_order_id, ShipmentPrice, response_guia_99min, ShipmentQuantity, ShipmentCategory) Then

                    ' The label counts as created either way; the transport document result only
                    ' changes which message is shown.
                    MsgBox("Se creo correctamente la guia para este pedido: " & sale_order_id & ", con su CARTA PORTE", MsgBoxStyle.Information, "Aviso")
                Else

                    MsgBox("Se creo correctamente la guia para este pedido: " & sale_order_id & ", pero sin CARTA PORTE", MsgBoxStyle.Exclamation, "Aviso")

                End If

                Dim logged_data As String = data
                ' Success-path logging matches the other paths: the API key is masked, then the
                ' request body and raw reply are recorded against the order id shown on the detail
                ' form.
                If Not String.IsNullOrEmpty(ApiKey) AndAlso data IsNot Nothing Then logged_data = data.Replace(ApiKey, "********")

                _addRequestTrack(logged_data, responseText, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch 99Min")

                Return True

            Else

                ' Routes the non-"Creado" reply into the catch handler.
                Throw New Exception(responseText)

            End If

        Catch ex As Exception
            ' For a thrown rejection, this message is the raw response text. For transport or
            ' parsing errors, it is the exception's own message.
            responseText = ex.Message

            MsgBox("Ocurrio un error al crear guia: " & Environment.NewLine & ex.Message, MsgBoxStyle.Critical, "Error")

            Dim logged_error_data As String = data
            ' data is Nothing when the failure came before the body was built; the masking is then
            ' skipped and Nothing is logged.
            If Not String.IsNullOrEmpty(ApiKey) AndAlso data IsNot Nothing Then logged_error_data = data.Replace(ApiKey, "********")

            _addRequestTrack(logged_error_data, responseText, "0", SaleOrderDetailForm.SaleOrderIdTxt.Text, "Merch 99Min")

            ' Unlike the validation exits, every caught failure is logged before returning False.
            Return False

        End Try

    End Function


End Class
