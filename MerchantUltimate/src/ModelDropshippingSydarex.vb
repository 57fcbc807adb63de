''' <summary>
''' Sends one sale order as a SOAP outbound-order request to the endpoint stored under
''' ENDPOINT_SYDAREX in m_configuration, and reports the outcome as a Boolean. Each public function
''' first checks the tracking number, then builds the envelope by string concatenation: a fixed
''' delivery address, one partidaList per product or per kit component, and then carrier and label
''' data. It then posts the envelope and records the raw request with the reply or exception text
''' through _addRequestTrack. No failure is thrown to the caller; each one adds a row of order id,
''' "ERROR" and a message to WarehouseDeliveryOrderListLog's grid. Both public functions follow this
''' same flow and install the private certificate callback before connecting.
''' </summary>
Module ModelDropshippingSydarex
    ''' <summary>
    ''' Returns True only when the first "return" element of the reply is exactly "OK". A missing
    ''' tracking number, any other reply text, or any exception returns False after adding a grid
    ''' row. The parameters are untyped, so late binding applies: quantity is multiplied as a number
    ''' and tracking_number is compared to the string "0". The caller's base64_tracking_number is
    ''' cleared at entry, so its value is never sent.
    ''' </summary>
    Public Function _sendSydarex(ByVal sale_order_id, ByVal seller_sku, ByVal quantity, ByVal tracking_number, ByVal base64_tracking_number, ByVal carrier_name, ByVal is_kit, ByVal KitItems, zpl_code) As Boolean
        Dim mySOAP As New Xml.XmlDocument()
        Dim bytes As Byte()
        Dim soapEnv As String
        Dim mySqlCommand As MySqlConnector.MySqlCommand


        Dim msg(0 To 2) As String
        Dim accepted As Boolean = True

        'XML WITHOUT PDF
        base64_tracking_number = ""

        ' An empty, Nothing (Len gives 0) or "0" tracking number stops the call before anything is
        ' built or posted. Only the grid row records it; no request track is written. Or does not
        ' short-circuit, so both tests are always evaluated.
        If Len(tracking_number) <= 0 Or tracking_number = "0" Then
            msg(0) = sale_order_id
            msg(1) = "ERROR"
            msg(2) = "No se puede enviar, falta numero de guia"
            Call WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(msg)
            accepted = False
            Return accepted
        End If

        ' zpl_code is inserted into atributo1 without _xmlText, so '&' is turned into '-' here
        ' before concatenation.
        zpl_code = Replace(zpl_code, "&", "-")
        ' Only the top-level seller_sku gets the ñ to n replacement; kit component SKUs are only
        ' lowercased.
        seller_sku = Replace(seller_sku, "ñ", "n")

        soapEnv = "<soapenv:Envelope xmlns:soapenv=""http://schemas.xmlsoap.org/soap/envelope/"" xmlns:ws=""http://ws.engine.ck.com/"">"
        soapEnv += "<soapenv:Header>"
        soapEnv += "<Usuario>YOUR_USERNAME</Usuario>"
        soapEnv += "<Password>YOUR_PASSWORD</Password>"
        soapEnv += "</soapenv:Header>"
        soapEnv += "<soapenv:Body>"
        soapEnv += "<ws:requestOutputBean>"
        soapEnv += "<output>"
        soapEnv += "<direccion>"
        soapEnv += "<calle>Avenida Ejemplo</calle>"
        soapEnv += "<colonia>Colonia Modelo</colonia>"
        soapEnv += "<cp>00000</cp>"
        soapEnv += "<del_mun>Municipio Modelo</del_mun>"
        soapEnv += "<entreCalles>Calle Primera y Calle Segunda</entreCalles>"
        soapEnv += "<estado>Ciudad de Mexico</estado>"
        soapEnv += "<nombreRecibe>Tienda Ejemplo</nombreRecibe>"
        soapEnv += "<numeroExt>100</numeroExt>"
        soapEnv += "<numeroInt>A</numeroInt>"
        soapEnv += "<referencias>Porton Gris</referencias>"
        soapEnv += "<telefonoContacto1>55555555</telefonoContacto1>"
        soapEnv += "<telefonoContacto2>555555555</telefonoContacto2>"
        soapEnv += "</direccion>"
        ' The order id, SKUs, tracking number and carrier all go through _xmlText before
        ' insertion; the ZPL label and the base64 field do not.
        soapEnv += "<idPedido>" & _xmlText(sale_order_id) & "</idPedido>"


        If is_kit Then

            ' Each row of the first table becomes one partidaList. Its cantidad is the component's
            ' P_quantity times the ordered quantity; for example, 2 kits of a component with
            ' P_quantity 3 gives 6. idPartida numbers the lines from 1, and a kit with no rows
            ' sends no partidaList at all.
            For i As Integer = 0 To KitItems.Tables(0).Rows.Count - 1
                soapEnv += "<partidaList>"
                soapEnv += "<cantidad>" & (KitItems.Tables(0).Rows(i)("P_quantity") * quantity) & "</cantidad>"
                soapEnv += "<idPartida>" & (i + 1) & "</idPartida>"
                soapEnv += "<skuId>" & _xmlText(LCase(KitItems.Tables(0).Rows(i)("seller_sku"))) & "</skuId>"
                soapEnv += "</partidaList>"
            Next

        Else

            ' A non-kit order always sends exactly one line with idPartida 1 and the lowercased
            ' SKU.
            soapEnv += "<partidaList>"
            soapEnv += "<cantidad>" & quantity & "</cantidad>"
            soapEnv += "<idPartida>1</idPartida>"
            soapEnv += "<skuId>" & _xmlText(LCase(seller_sku)) & "</skuId>"
            soapEnv += "</partidaList>"

        End If

        soapEnv += "<idTipoSalida>5</idTipoSalida>"
        ' fechaEntrega is the local machine's current date at send time, formatted as yyyy-MM-dd.
        soapEnv += "<fechaEntrega>" & DateTime.Now.ToString("yyyy-MM-dd") & "</fechaEntrega>"
        soapEnv += "<cuenta>2638</cuenta>"

        ' Any label other than "0" goes in atributo1, and guiaPdf is left empty. For "0", guiaPdf
        ' receives base64_tracking_number, which was cleared at entry, so both elements end up
        ' empty.
        If (zpl_code <> "0") Then
            soapEnv += "<atributo1>" & zpl_code & "</atributo1>"
            soapEnv += "<guiaPdf></guiaPdf>"
        Else
            soapEnv += "<atributo1></atributo1>"
            soapEnv += "<guiaPdf>" & base64_tracking_number & "</guiaPdf>"
        End If

        soapEnv += "<guia>" & _xmlText(tracking_number) & "</guia>"
        soapEnv += "<claveTransporte>" & _xmlText(carrier_name) & "</claveTransporte>"
        soapEnv += "<referenciaSalidaCliente></referenciaSalidaCliente>"
        soapEnv += "<salidaPrioridad>1</salidaPrioridad>"
        soapEnv += "</output>"
        soapEnv += "</ws:requestOutputBean>"
        soapEnv += "</soapenv:Body>"
        soapEnv += "</soapenv:Envelope>"

        Try

            ' ContentLength below uses the UTF-8 byte count, not the string length. The two differ
            ' whenever the text holds non-ASCII characters; for example, "é" takes two bytes.
            bytes = System.Text.Encoding.UTF8.GetBytes(soapEnv)

            ' This callback is assigned on every call and is process-wide, so it governs
            ' certificate checks for every later ServicePointManager-based request in the
            ' application, not just this one.
            System.Net.ServicePointManager.ServerCertificateValidationCallback = AddressOf ValidateServerCertificate

            Dim endpoint As String

            mySqlCommand = New MySqlConnector.MySqlCommand
            ' The endpoint is read from configuration on each call, so a changed row takes effect
            ' on the next send without a restart. If reading it or creating the request fails, the
            ' general Exception handler takes over.
            mySqlCommand.CommandText = "SELECT `value` from m_configuration where `name` = 'ENDPOINT_SYDAREX';"
            endpoint = _execScalar(mySqlCommand)

            Dim Request As System.Net.WebRequest = System.Net.WebRequest.Create(endpoint)

            ' The SOAPAction header is sent with an empty value rather than left out.
            Request.Headers.Add("SOAPAction", "")
            Request.ContentType = "text/xml; charset=utf-8"
            Request.ContentLength = bytes.Length
            Request.Method = "POST"

            ' The body must be fully written and its stream closed before GetResponse is called. A
            ' non-success HTTP status makes GetResponse raise a WebException, which the first
            ' handler below catches.
            Dim stream As System.IO.Stream = Request.GetRequestStream()
            stream.Write(bytes, 0, bytes.Length)
            stream.Close()
            Using webResponse As System.Net.WebResponse = Request.GetResponse()

                stream = webResponse.GetResponseStream()
                Dim sr As System.IO.StreamReader = New System.IO.StreamReader(stream)

                Dim strResult As String

                strResult = sr.ReadToEnd()

                ' The track is written before LoadXml parses the reply, so a reply that cannot be
                ' parsed is still recorded. The later exception then writes a second track for the
                ' same order.
                Call _addRequestTrack(soapEnv, strResult, "0", sale_order_id, "Sydarex")

                mySOAP.LoadXml(strResult)

                ' This takes the first element named exactly "return". If the reply has none,
                ' Item(0) is Nothing and the InnerXml access throws, so the general handler
                ' reports it.
                Dim responseString As String = mySOAP.GetElementsByTagName("return").Item(0).InnerXml


                ' The comparison is exact and case-sensitive on InnerXml, so "ok" or "OK" padded
                ' with whitespace counts as a rejection. In that case the service's text becomes
                ' the grid message.
                If responseString <> "OK" Then
                    msg(0) = sale_order_id
                    msg(1) = "ERROR"
                    msg(2) = responseString
                    Call WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(msg)
                    accepted = False
                Else
                    accepted = True
                End If

                ' The Using block would dispose webResponse anyway; these calls close the reader
                ' and stream before the early Return.
                stream.Close()
                sr.Close()
                webResponse.Close()

                Return accepted
            End Using

        Catch ex As System.Net.WebException

            ' This handler covers connection failures, timeouts and non-success HTTP statuses. The
            ' full exception text, including the stack trace, is stored as the track's response
            ' and shown in the grid.
            Call _addRequestTrack(soapEnv, ex.ToString(), "0", sale_order_id, "Sydarex")
            msg(0) = sale_order_id
            msg(1) = "ERROR"
            msg(2) = ex.ToString()
            Call WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(msg)
            accepted = False
            Return accepted

        Catch ex As Exception

            ' This catches every other failure, such as a configuration lookup error, malformed
            ' XML in the reply, or a missing "return" element. Each is logged the same way as a
            ' WebException.
            Call _addRequestTrack(soapEnv, ex.ToString(), "0", sale_order_id, "Sydarex")
            msg(0) = sale_order_id
            msg(1) = "ERROR"
            msg(2) = ex.ToString()
            Call WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(msg)
            accepted = False
            Return accepted

        End Try

    End Function

    ''' <summary>
    ''' Same request and flow as _sendSydarex. The only differences are the cuenta value and the
    ''' "SYDAREX2" tag used in the request track. Both use the ENDPOINT_SYDAREX endpoint.
    ''' </summary>
    Public Function _sendSydarex2(ByVal sale_order_id, ByVal seller_sku, ByVal quantity, ByVal tracking_number, ByVal base64_tracking_number, ByVal carrier_name, ByVal is_kit, ByVal KitItems, zpl_code) As Boolean
        Dim mySOAP As New Xml.XmlDocument()
        Dim bytes As Byte()
        Dim soapEnv As String
        Dim mySqlCommand As MySqlConnector.MySqlCommand

        Dim msg(0 To 2) As String
        Dim accepted As Boolean = True

        'XML WITHOUT PDF
        base64_tracking_number = ""

        ' This check and the text clean-up work exactly as in _sendSydarex. A missing tracking
        ' number never reaches the SYDAREX2 track.
        If Len(tracking_number) <= 0 Or tracking_number = "0" Then
            msg(0) = sale_order_id
            msg(1) = "ERROR"
            msg(2) = "No se puede enviar, falta numero de guia"
            Call WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(msg)
            accepted = False
            Return accepted
        End If

        zpl_code = Replace(zpl_code, "&", "-")
        seller_sku = Replace(seller_sku, "ñ", "n")

        soapEnv = "<soapenv:Envelope xmlns:soapenv=""http://schemas.xmlsoap.org/soap/envelope/"" xmlns:ws=""http://ws.engine.ck.com/"">"
        soapEnv += "<soapenv:Header>"
        soapEnv += "<Usuario>YOUR_USERNAME</Usuario>"
        soapEnv += "<Password>YOUR_PASSWORD</Password>"
        soapEnv += "</soapenv:Header>"
        soapEnv += "<soapenv:Body>"
        soapEnv += "<ws:requestOutputBean>"
        soapEnv += "<output>"
        soapEnv += "<direccion>"
        soapEnv += "<calle>Avenida Ejemplo</calle>"
        soapEnv += "<colonia>Colonia Modelo</colonia>"
        soapEnv += "<cp>00000</cp>"
        soapEnv += "<del_mun>Municipio Modelo</del_mun>"
        soapEnv += "<entreCalles>Calle Primera y Calle Segunda</entreCalles>"
        soapEnv += "<estado>Ciudad de Mexico</estado>"
        soapEnv += "<nombreRecibe>Tienda Ejemplo</nombreRecibe>"
        soapEnv += "<numeroExt>100</numeroExt>"
        soapEnv += "<numeroInt>A</numeroInt>"
        soapEnv += "<referencias>Porton Gris</referencias>"
        soapEnv += "<telefonoContacto1>55555555</telefonoContacto1>"
        soapEnv += "<telefonoContacto2>555555555</telefonoContacto2>"
        soapEnv += "</direccion>"
        soapEnv += "<idPedido>" & _xmlText(sale_order_id) & "</idPedido>"


        If is_kit Then

            ' Kit lines are expanded the same way as in _sendSydarex. cantidad is P_quantity times
            ' quantity, numbered from 1.
            For i As Integer = 0 To KitItems.Tables(0).Rows.Count - 1
                soapEnv += "<partidaList>"
                soapEnv += "<cantidad>" & (KitItems.Tables(0).Rows(i)("P_quantity") * quantity) & "</cantidad>"
                soapEnv += "<idPartida>" & (i + 1) & "</idPartida>"
                soapEnv += "<skuId>" & _xmlText(LCase(KitItems.Tables(0).Rows(i)("seller_sku"))) & "</skuId>"
                soapEnv += "</partidaList>"
            Next

        Else

            soapEnv += "<partidaList>"
            soapEnv += "<cantidad>" & quantity & "</cantidad>"
            soapEnv += "<idPartida>1</idPartida>"
            soapEnv += "<skuId>" & _xmlText(LCase(seller_sku)) & "</skuId>"
            soapEnv += "</partidaList>"

        End If

        soapEnv += "<idTipoSalida>5</idTipoSalida>"
        soapEnv += "<fechaEntrega>" & DateTime.Now.ToString("yyyy-MM-dd") & "</fechaEntrega>"
        ' Account number for this variant. _sendSydarex uses 2638.
        soapEnv += "<cuenta>304</cuenta>"

        If (zpl_code <> "0") Then
            soapEnv += "<atributo1>" & zpl_code & "</atributo1>"
            soapEnv += "<guiaPdf></guiaPdf>"
        Else
            soapEnv += "<atributo1></atributo1>"
            soapEnv += "<guiaPdf>" & base64_tracking_number & "</guiaPdf>"
        End If

        soapEnv += "<guia>" & _xmlText(tracking_number) & "</guia>"
        soapEnv += "<claveTransporte>" & _xmlText(carrier_name) & "</claveTransporte>"
        soapEnv += "<referenciaSalidaCliente></referenciaSalidaCliente>"
        soapEnv += "<salidaPrioridad>1</salidaPrioridad>"
        soapEnv += "</output>"
        soapEnv += "</ws:requestOutputBean>"
        soapEnv += "</soapenv:Body>"
        soapEnv += "</soapenv:Envelope>"

        Try

            bytes = System.Text.Encoding.UTF8.GetBytes(soapEnv)

            ' This installs the same process-wide callback as _sendSydarex; whichever call runs
            ' last leaves it in place.
            System.Net.ServicePointManager.ServerCertificateValidationCallback = AddressOf ValidateServerCertificate

            Dim endpoint As String

            mySqlCommand = New MySqlConnector.MySqlCommand
            ' Because this reads the same configuration row as _sendSydarex, changing
            ' ENDPOINT_SYDAREX redirects both account variants together.
            mySqlCommand.CommandText = "SELECT `value` from m_configuration where `name` = 'ENDPOINT_SYDAREX';"
            endpoint = _execScalar(mySqlCommand)

            Dim Request As System.Net.WebRequest = System.Net.WebRequest.Create(endpoint)

            Request.Headers.Add("SOAPAction", "")
            Request.ContentType = "text/xml; charset=utf-8"
            Request.ContentLength = bytes.Length
            Request.Method = "POST"

            Dim stream As System.IO.Stream = Request.GetRequestStream()
            stream.Write(bytes, 0, bytes.Length)
            stream.Close()
            Using webResponse As System.Net.WebResponse = Request.GetResponse()

                stream = webResponse.GetResponseStream()
                Dim sr As System.IO.StreamReader = New System.IO.StreamReader(stream)

                Dim strResult As String

                strResult = sr.ReadToEnd()

                ' The "SYDAREX2" tag keeps these tracks apart from those written by _sendSydarex.
                Call _addRequestTrack(soapEnv, strResult, "0", sale_order_id, "SYDAREX2")

                mySOAP.LoadXml(strResult)

                ' The reply is judged by the same exact "OK" rule as _sendSydarex.
                Dim responseString As String = mySOAP.GetElementsByTagName("return").Item(0).InnerXml


                If responseString <> "OK" Then
                    msg(0) = sale_order_id
                    msg(1) = "ERROR"
                    msg(2) = responseString
                    Call WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(msg)
                    accepted = False
                Else
                    accepted = True
                End If

                stream.Close()
                sr.Close()
                webResponse.Close()

                Return accepted
            End Using

        Catch ex As System.Net.WebException

            ' Failure tracks also carry the SYDAREX2 tag, so every track for this variant,
            ' including error ones, stays apart from those written by _sendSydarex.
            Call _addRequestTrack(soapEnv, ex.ToString(), "0", sale_order_id, "SYDAREX2")
            msg(0) = sale_order_id
            msg(1) = "ERROR"
            msg(2) = ex.ToString()
            Call WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(msg)
            accepted = False
            Return accepted

        Catch ex As Exception

            Call _addRequestTrack(soapEnv, ex.ToString(), "0", sale_order_id, "SYDAREX2")
            msg(0) = sale_order_id
            msg(1) = "ERROR"
            msg(2) = ex.ToString()
            Call WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(msg)
            accepted = False
            Return accepted

        End Try

    End Function

    ''' <summary>
    ''' Accepts the server certificate only when the platform reports no SSL policy errors. Any
    ''' chain, name or availability error makes the request fail, and the resulting WebException is
    ''' logged by the send functions.
    ''' </summary>
    Private Function ValidateServerCertificate(ByVal sender As Object, ByVal certification As System.Security.Cryptography.X509Certificates.X509Certificate, ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain, ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
    End Function

End Module
