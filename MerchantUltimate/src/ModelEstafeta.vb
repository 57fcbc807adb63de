' Talks to a parcel carrier's SOAP web services over HTTPS to create shipping labels, quote rates
' and query shipment status. Each request function builds its SOAP envelope as one string, passing
' most inserted values through _xmlText, and reads its endpoint URL by name from the
' m_configuration table. It then posts the UTF-8 bytes and loads the reply into an XmlDocument.
' Before parsing, each reply is logged through _addRequestTrack, with password fields blanked by
' _maskCredentials. Each call installs ValidateServerCertificate as the process-wide certificate
' check before connecting. Label and tracking calls signal failure by returning the string "0",
' while the rate call returns Nothing.
Imports System.Net
Imports System.IO
Imports System.Text.RegularExpressions
Imports MerchantBLLWPF

Module ModelEstafeta

    ''' <summary>
    ''' Asks the carrier to create one label for a sale order and returns the raw reply text on
    ''' success or "0" on failure. info_to, info_from and info_product are read as DataSets whose
    ''' first table must hold at least one row. Parameters are untyped, so column access and
    ''' arithmetic are late-bound. quantity scales per-component counts for kits.
    ''' </summary>
    Function _createEstafetaLabel(sale_order_id, info_to, info_from, info_product, quantity) As String

        Dim myHttpWebRequest As WebRequest
        Dim myHttpWebResponse As WebResponse
        Dim stream As Stream
        Dim reader As StreamReader
        Dim myXmlDoc As New Xml.XmlDocument
        Dim bytes As Byte()
        Dim xml, respuesta, tracking_number As String
        ' Starting these as Nothing lets the Finally block tell whether they were ever opened.
        myHttpWebResponse = Nothing
        reader = Nothing

        Dim dt_is_kit As Integer

        ' is_kit is reduced to 0 or 1. The DBNull test comes first because a late-bound comparison
        ' of DBNull with "1" would throw instead of returning False.
        If IsDBNull(info_product.Tables(0).Rows(0)("is_kit")) Then
            dt_is_kit = 0
        Else
            ' Any value that doesn't compare equal to "1" counts as a single product.
            If info_product.Tables(0).Rows(0)("is_kit") = "1" Then
                dt_is_kit = 1
            Else
                dt_is_kit = 0
            End If
        End If

        Dim prodcode, prodid As String

        prodcode = ""
        prodid = ""

        ' A kit expands into its component rows from _getKitItems, each adding a "sku:count/" pair
        ' whose count is p_quantity times quantity. For example, a component with seller_sku ABC
        ' and p_quantity 2 in an order of 3 adds "ABC:6/". A single product gives one pair with no
        ' trailing slash.
        If dt_is_kit = 1 Then
            Dim info_items_product As DataSet = _getKitItems(info_product.Tables(0).Rows(0)("product_id"))
            For Each row As DataRow In info_items_product.Tables(0).Rows
                ' prodcode feeds the label's content field and prodid its reference field, both
                ' built in the same row order.
                prodcode += row("seller_sku") & ":" & (row("p_quantity") * quantity) & "/"
                prodid += row("p_kit_product_id") & ":" & (row("p_quantity") * quantity) & "/"
            Next
        Else
            prodcode = info_product.Tables(0).Rows(0)("seller_sku") & ":" & (quantity)
            prodid = info_product.Tables(0).Rows(0)("product_id") & ":" & (quantity)
        End If

        ' Both strings are capped: anything longer than 25 characters is cut to its first 23. A
        ' 26-character list becomes 23 characters, one of exactly 25 is kept whole, and the cut
        ' can fall in the middle of a pair.
        If Len(prodcode) > 25 Then
            prodcode = prodcode.Substring(0, 23)
        End If

        If Len(prodid) > 25 Then
            prodid = prodid.Substring(0, 23)
        End If

        Dim weight As Double

        ' Weight above 70 is sent as 70 and anything else passes through unchanged, so 82.5
        ' becomes 70 and 3.2 stays 3.2.
        If info_product.Tables(0).Rows(0)("weight") > 70 Then
            weight = 70
        Else
            weight = info_product.Tables(0).Rows(0)("weight")
        End If


        ' The recipient is cut to 30 characters for contactName only; corporateName in the
        ' envelope takes the full value.
        Dim contactname As String = info_to.Tables(0).Rows(0)("shipping_recipient").ToString()

        If contactname.Length > 30 Then
            contactname = contactname.Substring(0, 30)
        End If

        ' The label request carries one labelDescriptionList entry asking for one label. _xmlText
        ' escapes each row value so characters like & or < can't break the XML. Weight is
        ' concatenated directly as a Double, so it takes the current culture's number format.
        ' aditionalInfo holds "so:" followed by the sale order id, and the origin zip code is also
        ' sent as the routing zip code.
        xml = "<soapenv:Envelope xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"" xmlns:soapenv=""http://schemas.xmlsoap.org/soap/envelope/"" xmlns:est=""http://estafetalabel.webservices.estafeta.com"">
           <soapenv:Header/>
           <soapenv:Body>
              <est:createLabel soapenv:encodingStyle=""http://schemas.xmlsoap.org/soap/encoding/"">
                 <in0 xsi:type=""dto:EstafetaLabelRequest"" xmlns:dto=""http://dto.estafetalabel.webservices.estafeta.com"">
                    <customerNumber xsi:type=""xsd:string"">YOUR_CUSTOMER_NUMBER</customerNumber>
                    <!--1 or more repetitions:-->
                    <labelDescriptionList xsi:type=""dto:LabelDescriptionList"">
                       <aditionalInfo xsi:type=""xsd:string"">so:" & _xmlText(sale_order_id) & "</aditionalInfo>
                       <content xsi:type=""xsd:string"">" & _xmlText(prodcode) & "</content>
                       <contentDescription xsi:type=""xsd:string"">" & _xmlText(info_product.Tables(0).Rows(0)("product_name")) & "</contentDescription>
                       <costCenter xsi:type=""xsd:string"">12345</costCenter>
                       <deliveryToEstafetaOffice xsi:type=""xsd:boolean"">False</deliveryToEstafetaOffice>
                       <destinationCountryId xsi:type=""xsd:string"">MX</destinationCountryId>
                       <destinationInfo xsi:type=""dto:DestinationInfo"">
                          <address1 xsi:type=""xsd:string"">" & _xmlText(info_to.Tables(0).Rows(0)("shipping_address1")) & "</address1>
                          <address2 xsi:type=""xsd:string"">" & _xmlText(info_to.Tables(0).Rows(0)("shipping_address2")) & "</address2>
                          <cellPhone xsi:type=""xsd:string"">" & _xmlText(info_to.Tables(0).Rows(0)("shipping_phone")) & "</cellPhone>
                          <city xsi:type=""xsd:string"">" & _xmlText(info_to.Tables(0).Rows(0)("shipping_city")) & "</city>
                          <contactName xsi:type=""xsd:string"">" & _xmlText(contactname) & "</contactName>
                          <corporateName xsi:type=""xsd:string"">" & _xmlText(info_to.Tables(0).Rows(0)("shipping_recipient")) & "</corporateName>
                          <customerNumber xsi:type=""xsd:string"">0000000</customerNumber>
                          <neighborhood xsi:type=""xsd:string"">" & _xmlText(info_to.Tables(0).Rows(0)("shipping_neighborhood")) & "</neighborhood>
                          <phoneNumber xsi:type=""xsd:string"">" & _xmlText(info_to.Tables(0).Rows(0)("shipping_phone")) & "</phoneNumber>
                          <state xsi:type=""xsd:string"">" & _xmlText(info_to.Tables(0).Rows(0)("shipping_state")) & "</state>
                          <valid xsi:type=""xsd:boolean"">True</valid>
                          <zipCode xsi:type=""xsd:string"">" & _xmlText(info_to.Tables(0).Rows(0)("shipping_zipcode")) & "</zipCode>
                       </destinationInfo>
                       <numberOfLabels xsi:type=""xsd:int"">1</numberOfLabels>
                       <officeNum xsi:type=""xsd:string"">465</officeNum>
                       <originInfo xsi:type=""dto:OriginInfo"">
                          <address1 xsi:type=""xsd:string"">" & _xmlText(info_from.Tables(0).Rows(0)("address_1")) & "</address1>
                          <address2 xsi:type=""xsd:string"">___</address2>
                          <cellPhone xsi:type=""xsd:string"">" & _xmlText(info_from.Tables(0).Rows(0)("contact_phone")) & "</cellPhone>
                          <city xsi:type=""xsd:string"">" & _xmlText(info_from.Tables(0).Rows(0)("city")) & "</city>
                          <contactName xsi:type=""xsd:string"">" & _xmlText(info_from.Tables(0).Rows(0)("contact_name")) & "</contactName>
                          <corporateName xsi:type=""xsd:string"">" & _xmlText(info_from.Tables(0).Rows(0)("company")) & "</corporateName>
                          <customerNumber xsi:type=""xsd:string"">YOUR_CUSTOMER_NUMBER</customerNumber>
                          <neighborhood xsi:type=""xsd:string"">" & _xmlText(info_from.Tables(0).Rows(0)("address_2")) & "</neighborhood>
                          <phoneNumber xsi:type=""xsd:string"">" & _xmlText(info_from.Tables(0).Rows(0)("contact_phone")) & "</phoneNumber>
                          <state xsi:type=""xsd:string"">" & _xmlText(info_from.Tables(0).Rows(0)("statecode")) & "</state>
                          <valid xsi:type=""xsd:boolean"">True</valid>
                          <zipCode xsi:type=""xsd:string"">" & _xmlText(info_from.Tables(0).Rows(0)("zipcode")) & "</zipCode>
                       </originInfo>
                       <originZipCodeForRouting xsi:type=""xsd:string"">" & _xmlText(info_from.Tables(0).Rows(0)("zipcode")) & "</originZipCodeForRouting>
                       <parcelTypeId xsi:type=""xsd:int"">1</parcelTypeId>
                       <reference xsi:type=""xsd:string"">" & _xmlText(prodid) & "</reference>
                       <returnDocument xsi:type=""xsd:boolean"">False</returnDocument>
                       <serviceTypeId xsi:type=""xsd:string"">70</serviceTypeId>
                       <valid xsi:type=""xsd:boolean"">True</valid>
                       <weight xsi:type=""xsd:float"">" & weight & "</weight>
                    </labelDescriptionList>
                    <labelDescriptionListCount xsi:type=""xsd:int"">1</labelDescriptionListCount>
                    <login xsi:type=""xsd:string"">YOUR_CUSTOMER_NUMBER</login>
                    <paperType xsi:type=""xsd:int"">1</paperType>
                    <password xsi:type=""xsd:string"">YOUR_PASSWORD</password>
                    <quadrant xsi:type=""xsd:int"">0</quadrant>
                    <suscriberId xsi:type=""xsd:string"">YOUR_SUBSCRIBER_ID</suscriberId>
                    <valid xsi:type=""xsd:boolean"">True</valid>
                 </in0>
              </est:createLabel>
           </soapenv:Body>
        </soapenv:Envelope>"


        ' Only WebException is caught here. Any other exception, such as a reply that isn't XML,
        ' reaches the caller after Finally has run.
        Try

            Dim cmd_c As New MySqlConnector.MySqlCommand
            ' The endpoint is read from configuration on every call rather than cached.
            cmd_c.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_ESTAFETACREATELABEL';"
            Dim endpoint As String = _execScalar(cmd_c)
            ' ContentLength below must be the byte count, not the character count: an "ñ" in an
            ' address is one character but two UTF-8 bytes.
            bytes = System.Text.Encoding.UTF8.GetBytes(xml)
            ' ServerCertificateValidationCallback is a shared static setting, so this assignment
            ' applies to every HTTPS request the process makes afterwards, not only this one.
            System.Net.ServicePointManager.ServerCertificateValidationCallback = New System.Net.Security.RemoteCertificateValidationCallback(AddressOf ValidateServerCertificate)
            myHttpWebRequest = WebRequest.Create(endpoint)
            ' The label service gets an empty SOAPAction header, while the rate and tracking calls
            ' name their operation.
            myHttpWebRequest.Headers.Add("SOAPAction", "")
            myHttpWebRequest.ContentType = "text/xml; charset=utf-8"
            myHttpWebRequest.ContentLength = bytes.Length
            myHttpWebRequest.Method = "POST"
            ' The request stream is closed before GetResponse so the whole body has been written
            ' when the reply is requested.
            stream = myHttpWebRequest.GetRequestStream()
            stream.Write(bytes, 0, bytes.Length)
            stream.Close()
            myHttpWebResponse = myHttpWebRequest.GetResponse()
            stream = myHttpWebResponse.GetResponseStream()
            reader = New StreamReader(stream)
            respuesta = reader.ReadToEnd()
            ' Logging comes before LoadXml, so a reply that fails to parse is still recorded; the
            ' stored request has its password text masked.
            _addRequestTrack(_maskCredentials(xml), respuesta, "0", sale_order_id, "Estafeta")
            myXmlDoc.LoadXml(respuesta)

            ' Only the first resultCode element in the reply is read, and "0" is treated as
            ' success.
            Dim errorCode As String = myXmlDoc.GetElementsByTagName("resultCode")(0).InnerXml

            If errorCode <> "0" Then
                MsgBox("Ocurrio un error al enviar WS Estafeta: " & errorCode)
                tracking_number = "0"
            Else
                ' On success the whole reply text is returned as is, and the caller takes what it
                ' needs from it.
                tracking_number = respuesta
            End If

            stream.Close()
            reader.Close()
            myHttpWebResponse.Close()

            Return tracking_number

        Catch ex As WebException
            ' Transport and HTTP errors are logged with the exception text in place of a reply,
            ' shown to the user, and reported as "0".
            _addRequestTrack(_maskCredentials(xml), ex.ToString, "0", sale_order_id, "Estafeta")
            MsgBox("Ocurrio un error al enviar WS Estafeta: " & ex.ToString)
            tracking_number = "0"
            Return tracking_number
        Finally
            ' This runs on every exit, including exceptions, so a reader or response opened before
            ' a failure is released.
            If reader IsNot Nothing Then reader.Close()
            If myHttpWebResponse IsNot Nothing Then myHttpWebResponse.Close()
        End Try

    End Function

    ''' <summary>
    ''' Requests a rate quote for one package between two zip codes and returns the reply's
    ''' TipoServicio elements, or Nothing on any failure. Sizes and weight are inserted as text
    ''' through _xmlText, so they are sent in whatever string form the caller passes. sale_order_id
    ''' is used only for logging.
    ''' </summary>
    Public Function _getEstafetaRate(sale_order_id, length, width, height, weight, from_zipcode, to_zipcode) As Xml.XmlNodeList

        Dim myHttpWebRequest As WebRequest
        Dim myHttpWebResponse As WebResponse
        Dim stream As Stream
        Dim reader As StreamReader
        Dim myXmlDoc As New Xml.XmlDocument
        Dim bytes As Byte()
        Dim xml, respuesta As String
        myHttpWebResponse = Nothing
        reader = Nothing

        ' The package dimensions and weight and a single origin and destination zip code are the
        ' only dynamic parts; everything else in the envelope is fixed.
        xml = "<soapenv:Envelope xmlns:soapenv=""http://schemas.xmlsoap.org/soap/envelope/"" xmlns:est=""http://www.estafeta.com/"">
                   <soapenv:Header/>
                   <soapenv:Body>
                      <est:FrecuenciaCotizador>
                         <est:idusuario>YOUR_USER_ID</est:idusuario>
                         <!--Optional:-->
                         <est:usuario>YOUR_CUSTOMER_NUMBER</est:usuario>
                         <!--Optional:-->
                         <est:contra>YOUR_PASSWORD</est:contra>
                         <est:esFrecuencia>false</est:esFrecuencia>
                         <est:esLista>true</est:esLista>
                         <!--Optional:-->
                         <est:tipoEnvio>
                            <est:EsPaquete>true</est:EsPaquete>
                            <est:Largo>" & _xmlText(length) & "</est:Largo>
                            <est:Peso>" & _xmlText(weight) & "</est:Peso>
                            <est:Alto>" & _xmlText(height) & "</est:Alto>
                            <est:Ancho>" & _xmlText(width) & "</est:Ancho>
                         </est:tipoEnvio>
                         <!--Optional:-->
                         <est:datosOrigen>
                            <!--Zero or more repetitions:-->
                            <est:string>" & _xmlText(from_zipcode) & "</est:string>
                         </est:datosOrigen>
                         <!--Optional:-->
                         <est:datosDestino>
                            <!--Zero or more repetitions:-->
                            <est:string>" & _xmlText(to_zipcode) & "</est:string>
                         </est:datosDestino>
                      </est:FrecuenciaCotizador>
                   </soapenv:Body>
                </soapenv:Envelope>"

        Try

            Dim cmd_c As New MySqlConnector.MySqlCommand
            cmd_c.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_ESTAFETARATESERVICE';"

            Dim endpoint As String = _execScalar(cmd_c)

            bytes = System.Text.Encoding.UTF8.GetBytes(xml)
            System.Net.ServicePointManager.ServerCertificateValidationCallback = New System.Net.Security.RemoteCertificateValidationCallback(AddressOf ValidateServerCertificate)
            myHttpWebRequest = WebRequest.Create(endpoint)
            ' Unlike the label call, this names the FrecuenciaCotizador operation in SOAPAction.
            myHttpWebRequest.Headers.Add("SOAPAction", "http://www.estafeta.com/FrecuenciaCotizador")
            myHttpWebRequest.ContentType = "text/xml; charset=utf-8"
            myHttpWebRequest.ContentLength = bytes.Length
            myHttpWebRequest.Method = "POST"
            stream = myHttpWebRequest.GetRequestStream()
            stream.Write(bytes, 0, bytes.Length)
            stream.Close()
            myHttpWebResponse = myHttpWebRequest.GetResponse()
            stream = myHttpWebResponse.GetResponseStream()
            reader = New StreamReader(stream)
            respuesta = reader.ReadToEnd()
            _addRequestTrack(_maskCredentials(xml), respuesta, "0", sale_order_id, "Estafeta")
            myXmlDoc.LoadXml(respuesta)
            ' The first Error element carries the status. "000" counts as success and any other
            ' code shows a notice.
            Dim errorCode As String = myXmlDoc.GetElementsByTagName("Error").Item(0).InnerXml

            If errorCode = "000" Then
                ' The returned list is tied to myXmlDoc, which stays reachable through it after
                ' the function returns.
                Return myXmlDoc.GetElementsByTagName("TipoServicio")
            Else
                MsgBox("No se pudo consultar informacion de tarifas Estafeta", 64, "Aviso")
                Return Nothing
            End If

        Catch ex As Exception
            ' Every exception ends in the same notice and Nothing, including a missing Error
            ' element or a reply that isn't XML. Transport failures are not passed to
            ' _addRequestTrack here.
            MsgBox("No se pudo consultar informacion de tarifas Estafeta", 64, "Aviso") : Return Nothing
        Finally
            If reader IsNot Nothing Then reader.Close()
            If myHttpWebResponse IsNot Nothing Then myHttpWebResponse.Close()
        End Try

    End Function

    ''' <summary>
    ''' Queries the status of one waybill and returns the raw reply text. It returns "0" when
    ''' errorCode is not "0" or when any exception occurs. sale_order_id is used only for logging.
    ''' </summary>
    Function _getEstafetaTracking(sale_order_id, tracking_number) As String

        Dim myHttpWebRequest As WebRequest
        Dim myHttpWebResponse As WebResponse
        Dim stream As Stream
        Dim reader As StreamReader
        Dim myXmlDoc As New Xml.XmlDocument
        Dim bytes As Byte()
        Dim xml, respuesta, final As String

        ' initialWaybill and finalWaybill both take tracking_number, so the range spans just that
        ' waybill. The waybillList block and the search flags, all set to 0, are fixed text.
        xml = "<soapenv:Envelope xmlns:soapenv=""http://schemas.xmlsoap.org/soap/envelope/"" xmlns:est=""http://www.estafeta.com/"">
            <soapenv:Header/>
            <soapenv:Body>
                <est:ExecuteQuery>
                    <!--Optional:-->
                    <est:suscriberId>YOUR_QUERY_SUBSCRIBER_ID</est:suscriberId>
                    <!--Optional:-->
                    <est:login>YOUR_CUSTOMER_NUMBER</est:login>
                    <!--Optional:-->
                    <est:password>YOUR_PASSWORD</est:password>
                    <!--Optional:-->
                    <est:searchType>
                    <!--Optional:-->
                    <est:waybillRange>
                        <!--Optional:-->
                        <est:initialWaybill>" & _xmlText(tracking_number) & "</est:initialWaybill>
                        <!--Optional:-->
                        <est:finalWaybill>" & _xmlText(tracking_number) & "</est:finalWaybill>
                    </est:waybillRange>
                    <!--Optional:-->
                    <est:waybillList>
                        <!--Optional:-->
                        <est:waybillType>R</est:waybillType>
                        <!--Optional:-->
                        <est:waybills>
                            <!--Zero or more repetitions:-->
                            <est:string>201505906741C604100756</est:string>
                        </est:waybills>
                    </est:waybillList>
                    <!--Optional:-->
                    <est:type>R</est:type>
                    </est:searchType>
                    <!--Optional:-->
                    <est:searchConfiguration>
                    <est:includeDimensions>0</est:includeDimensions>
                    <est:includeWaybillReplaceData>0</est:includeWaybillReplaceData>
                    <est:includeReturnDocumentData>0</est:includeReturnDocumentData>
                    <est:includeMultipleServiceData>0</est:includeMultipleServiceData>
                    <est:includeInternationalData>0</est:includeInternationalData>
                    <est:includeSignature>0</est:includeSignature>
                    <est:includeCustomerInfo>0</est:includeCustomerInfo>
                    <!--Optional:-->
                    <est:historyConfiguration>
                        <est:includeHistory>0</est:includeHistory>
                        <!--Optional:-->
                        <est:historyType>ALL</est:historyType>
                    </est:historyConfiguration>
                    <!--Optional:-->
                    <est:filterType>
                        <est:filterInformation>0</est:filterInformation>
                        <!--Optional:-->
                        <est:filterType>?</est:filterType>
                    </est:filterType>

                    </est:searchConfiguration>
                </est:ExecuteQuery>
            </soapenv:Body>
        </soapenv:Envelope>"

        ' This Try has no Finally, so the streams and response are closed only on the success path
        ' below.
        Try

            Dim cmd_c As New MySqlConnector.MySqlCommand
            cmd_c.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_ESTAFETACONSULTAENVIOS';"
            Dim endpoint As String = _execScalar(cmd_c)
            bytes = System.Text.Encoding.UTF8.GetBytes(xml)
            System.Net.ServicePointManager.ServerCertificateValidationCallback = New System.Net.Security.RemoteCertificateValidationCallback(AddressOf ValidateServerCertificate)
            myHttpWebRequest = WebRequest.Create(endpoint)
            ' SOAPAction names the ExecuteQuery operation.
            myHttpWebRequest.Headers.Add("SOAPAction", "http://www.estafeta.com/ExecuteQuery")
            myHttpWebRequest.ContentType = "text/xml; charset=utf-8"
            myHttpWebRequest.ContentLength = bytes.Length
            myHttpWebRequest.Method = "POST"
            stream = myHttpWebRequest.GetRequestStream()
            stream.Write(bytes, 0, bytes.Length)
            stream.Close()
            myHttpWebResponse = myHttpWebRequest.GetResponse()
            stream = myHttpWebResponse.GetResponseStream()
            reader = New StreamReader(stream)
            respuesta = reader.ReadToEnd()
            _addRequestTrack(_maskCredentials(xml), respuesta, "0", sale_order_id, "Estafeta")
            myXmlDoc.LoadXml(respuesta)
            ' The first errorCode element decides the outcome, and "0" means success.
            Dim errorCode As String = myXmlDoc.GetElementsByTagName("errorCode").Item(0).InnerXml
            If errorCode <> "0" Then
                MsgBox("Ocurrio un error al enviar WS Estafeta: " & errorCode)
                final = "0"
            Else
                final = respuesta
            End If

            stream.Close()
            reader.Close()
            myHttpWebResponse.Close()

            Return final

        Catch ex As Exception
            ' Any exception here, XML parsing errors included, is logged with its text, shown to
            ' the user and mapped to "0".
            _addRequestTrack(_maskCredentials(xml), ex.ToString, "0", sale_order_id, "Estafeta")
            MsgBox("Ocurrio un error al enviar WS Estafeta: " & ex.ToString)
            final = "0"
            Return final
        End Try

    End Function

    ''' <summary>
    ''' The certificate callback installed by all three calls accepts a server certificate only when
    ''' the platform reported no SSL policy errors, so a name mismatch or broken chain rejects the
    ''' connection.
    ''' </summary>
    Private Function ValidateServerCertificate(ByVal sender As Object, ByVal certification As System.Security.Cryptography.X509Certificates.X509Certificate, ByVal chain As System.Security.Cryptography.X509Certificates.X509Chain, ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
    End Function

    ''' <summary>
    ''' Makes a value usable as XML element text. Nothing and DBNull become an empty string.
    ''' Anything else goes through ToString and SecurityElement.Escape, which replaces &lt;, &gt;,
    ''' &amp;, double quote and apostrophe with entities, so "A&amp;B &lt;1&gt;" becomes
    ''' "A&amp;amp;B &amp;lt;1&amp;gt;".
    ''' </summary>
    Private Function _xmlText(value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return System.Security.SecurityElement.Escape(value.ToString())
    End Function

    ''' <summary>
    ''' Blanks the text of any element named password or contra before a request is logged, whether
    ''' or not the element has a namespace prefix or attributes. For example
    ''' "&lt;est:contra&gt;x&lt;/est:contra&gt;" becomes
    ''' "&lt;est:contra&gt;****&lt;/est:contra&gt;". The \b keeps names such as passwordHint from
    ''' matching, and [^&lt;]* stops at the first closing or child tag.
    ''' </summary>
    Private Function _maskCredentials(text As String) As String
        Return Regex.Replace(text, "(<(?:\w+:)?(?:password|contra)\b[^>]*>)[^<]*(</)", "$1****$2")
    End Function

End Module
