' Sends one warehouse delivery order to the Mikels service, either as a JSON POST to a REST
' endpoint or as a SOAP CREAR_PEDIDO envelope, and reports whether it was accepted. Both senders
' read their endpoint, and the REST sender its API key, from the m_configuration table through
' _execScalar. They then post the request, and on failure add a row holding the sale order id,
' "ERROR" and a detail to WarehouseDeliveryOrderListLog.DataGridView1. _addRequestTrack is the
' shared logging step that stores the request and response text in pcg_request. The REST path logs
' only on failure; the SOAP path logs every response it receives.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Xml
Imports MerchantBLLWPF
Imports MySqlConnector


Imports System.Net
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates
Imports Newtonsoft.Json
Imports RestSharp
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Globalization

''' <summary>
''' The members take untyped parameters, so callers may pass any values; each is concatenated into
''' the request text as its string form.
''' </summary>
Module ModelDropshippingMikels

    ''' <summary>
    ''' Certificate callback for the SOAP request. It accepts a server certificate only when the
    ''' chain and name checks reported no SSL policy errors.
    ''' </summary>
    Private Function ValidateServerCertificate(ByVal sender As Object, ByVal certification As X509Certificate, ByVal chain As X509Chain, ByVal sslPolicyErrors As SslPolicyErrors) As Boolean
        Return sslPolicyErrors = SslPolicyErrors.None
    End Function

    ''' <summary>
    ''' Returns True once the response body has been read and deserialized into clsRespuestaMikels,
    ''' whatever its TransactionCode holds. Any exception, from the configuration lookup on, is
    ''' logged and turns into False.
    ''' </summary>
    Public Function _sendMikelsRest(doctoReferencia, sale_order_id, fecha_creacion, tracking_number, seller_sku, quantity, carrier, codebar)

        Dim fecha_actual As Date = DateTime.Now
        ' Today's date in day/month/year form, with the day and month padded to two digits. The
        ' same string fills all four date fields of the delivery.
        Dim fecha_expiracion As String = fecha_actual.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
        Dim q_mikels_endpoint As New MySqlCommand
        ' The endpoint and the API key are read again on every call, so a change in
        ' m_configuration takes effect on the next send.
        q_mikels_endpoint.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENPOINT_MIKELS_PROD';"
        Dim endpoint = _execScalar(q_mikels_endpoint)
        Dim q_mikels_apikey As New MySqlCommand
        q_mikels_apikey.CommandText = "SELECT value FROM m_configuration WHERE name = 'MIKELS_KEY-PROD';"
        Dim apikey = _execScalar(q_mikels_apikey)
        ' If an exception is thrown before the JSON text is assigned, this is still Nothing, and
        ' _addRequestTrack stores it as an empty string.
        Dim request_str As String
        Try
            ' Label URL built from the tracking number plus ".pdf"; it is sent in Docto_Anexo12.
            Dim pdf_link As String = "https://api.ixvario.example/Guias/" + tracking_number + ".pdf"


            Dim request As HttpWebRequest = DirectCast(WebRequest.Create(endpoint), HttpWebRequest)
            request_str = ""
            ' The key goes in a custom "api-key" header rather than in the body.
            request.Headers("api-key") = apikey
            request.Method = "POST"
            request.ContentType = "application/json"

            ' Arguments are concatenated without JSON escaping, so they must not contain double
            ' quotes or backslashes. Delivery_Id uses "FENVEVIA" with no space, while
            ' Referencia_Destino uses "FENVEVIA " with a space.
            request_str = ("{
                      ""Create_Delivery"": [
                        {
                          ""Delivery_Id"": ""FENVEVIA" & doctoReferencia & """,
                          ""Numero_Referencia"": """ & doctoReferencia & """,
                          ""Fecha_Generacion"": """ & fecha_expiracion & """,
                          ""Fecha_Vencimiento"":  """ & fecha_expiracion & """,
                          ""Fecha_Entrega"":  """ & fecha_expiracion & """,
                          ""Fecha_Cita"": """ & fecha_expiracion & """,
                          ""Cliente_id"": ""C01180"",
                          ""Nombre_Cliente"": ""Ernesto"",
                          ""Destino_id"": ""LORMELIX18"",
                          ""Nombre_Destino"": ""Lormelix"",
                          ""Direccion_Destino"": ""Calle Uno 100"",
                          ""Direccion1_Destino"": ""Centro Norte"",
                          ""Colonia_destino"": ""Centro"",
                          ""Cp_Destino"": ""01000"",
                          ""Estado_Federativo_Destino"": ""Ciudad de México"",
                          ""Pais_Destino"": ""Méxixo"",
                          ""Referencia_Destino"":""FENVEVIA " & doctoReferencia & """,
                          ""Contacto_Destino"": ""Lormelix"",
                          ""Telefono1_Destino"": ""55555555"",
                          ""Telefono2_Destino"": ""55555555"",
                          ""Email_Destino"": ""ernesto.ruiz@lormelix.example"",
                          ""Tipo_documento"": 21,
                          ""Docto_Anexo"":  """",
                          ""Docto_Anexo1"": """",
                          ""Docto_Anexo2"": """",
                          ""Docto_Anexo3"": """ & tracking_number & """,
                          ""Docto_Anexo4"": """",
                          ""Docto_Anexo5"": ""C01180"",
                          ""Docto_Anexo6"": """",
                          ""Docto_Anexo7"": """",
                          ""Docto_Anexo8"": """",
                          ""Docto_Anexo9"": """",
                          ""Docto_Anexo10"": """",
                          ""Docto_Anexo11"": """",
                          ""Docto_Anexo12"": """ & pdf_link & """,
                          ""Detalle_Delivery"": [
                            {
                              ""Partida_Id"": ""1"",
                              ""Item_Id"": """ & codebar & """,
                              ""Cantidad"": """ & quantity & """,
                              ""Estado_Calidad"": ""A"",
                              ""Lote"": """",
                              ""Caducidad"": """",
                              ""Almacen"": """",
                              ""Precio"": """",
                              ""Numero_Serie"": """",
                              ""Det_Docto_Anexo"": """",
                              ""Det_Docto1_Anexo"": """",
                              ""Det_Docto2_Anexo"": """",
                              ""Det_Docto3_Anexo"": """",
                              ""Det_Docto4_Anexo"": """",
                              ""Det_Docto5_Anexo"": """",
                              ""Det_Docto6_Anexo"": """",
                              ""Det_Docto7_Anexo"": """",
                              ""Det_Docto8_Anexo"": """",
                              ""Det_Docto9_Anexo"": """",
                              ""Det_Docto10_Anexo"": """"                                    
                            }
                          ]
                        }
                      ]
                    }")

            Using request_stream As Stream = request.GetRequestStream()
                ' The body is written as UTF-8, so accented text such as in the state name is
                ' multi-byte on the wire. No ContentLength is set, so the request buffers the
                ' stream before sending.
                request_stream.Write(Encoding.UTF8.GetBytes(request_str), 0, Encoding.UTF8.GetBytes(request_str).Count())
            End Using

            Dim jsondata As String
            ' GetResponse throws a WebException for non-success HTTP statuses, which sends those
            ' replies to the catch block.
            Using response As HttpWebResponse = DirectCast(request.GetResponse(), HttpWebResponse)
                Using sr As New IO.StreamReader(response.GetResponseStream())
                    jsondata = sr.ReadToEnd()
                End Using
            End Using
            ' A null or unparsable body makes this step or the next one throw, which also ends in
            ' the catch block.
            Dim json As MerchantBLLWPF.Modelos.clsRespuestaMikels = JsonConvert.DeserializeObject(Of MerchantBLLWPF.Modelos.clsRespuestaMikels)(jsondata)

            Dim Nueva_Guia = json.TransactionCode
            Return True
        Catch ex As Exception
            ' Logs the JSON request and the full exception text against doctoReferencia as the
            ' purchase order id. Then it adds the grid row that shows the failure to the user.
            _addRequestTrack(request_str, ex.ToString, doctoReferencia, sale_order_id, "Mikels")
            Dim row As String() = New String() {sale_order_id, "ERROR", ex.ToString}
            WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns True only when the SOAP reply's first codigoDeError element is "E-0". A non-zero
    ''' code or a WebException returns False. Only WebException is caught, so a parse failure or a
    ''' missing codigoDeError element reaches the caller.
    ''' </summary>
    Public Function _sendMikels1(doctoReferencia, quantity, codebar, tracking_number_base64, sale_order_id, seller_sku, tracking_number)
        Dim xmlDoc As New XmlDocument()
        ' The envelope is opened with its namespaces here and built by plain concatenation, so
        ' arguments are inserted without XML escaping.
        Dim request_str As String = "<env:Envelope xmlns:env=""http://schemas.xmlsoap.org/soap/envelope/"" xmlns:tns=""http://servidor.ws.onestapi.onest.com/"" xmlns:xsd=""http://www.w3.org/2001/XMLSchema"" xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""><env:Header/><env:Body><tns:CREAR_PEDIDO><arg0>"
        request_str &= "<login>YOUR_LOGIN</login>"
        request_str &= "<password>YOUR_PASSWORD</password>"
        request_str &= "<cuentaId>130</cuentaId>"
        request_str &= "<bodegaId>1</bodegaId>"
        request_str &= "<pedidos>"

        request_str &= "<destinoClave>WELVAREL18</destinoClave>"
        request_str &= "<destinoCiudad>Mexico DF</destinoCiudad>"
        request_str &= "<destinoCodigoPostal>01000</destinoCodigoPostal>"
        request_str &= "<destinoColonia>Centro Norte</destinoColonia>"
        request_str &= "<destinoDireccion>Calle Uno 100</destinoDireccion>"
        ' The tracking number goes in anexo2 of the order header.
        request_str &= "<anexo2>" & tracking_number & "</anexo2>"
        ' Issue date and validity date are both today in dd/MM/yyyy, matching the format used by
        ' the REST sender.
        request_str &= "<doctoFecha>" & DateTime.Now.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture) & "</doctoFecha>"
        request_str &= "<doctoFechaVigencia>" & DateTime.Now.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture) & "</doctoFechaVigencia>"
        request_str &= "<doctoReferencia>FENVEVIA" & doctoReferencia & "</doctoReferencia>"
        request_str &= "<destinoNombre>Lormelix</destinoNombre>"
        request_str &= "<destinoContacto>Lormelix</destinoContacto>"
        request_str &= "<destinoEstado>Mexico DF</destinoEstado>"
        request_str &= "<observaciones/>"
        request_str &= "<tipoDocto>21</tipoDocto>"
        request_str &= "<clienteClave>WELVAREL18</clienteClave>"
        request_str &= "<clienteNombre>Ernesto</clienteNombre>"

        ' The label is passed through as the already Base64-encoded text the caller supplies.
        request_str &= "<etiqueta>" & tracking_number_base64 & "</etiqueta>"

        ' A single detail line is sent, so quantity and codebar describe the only product in the
        ' order.
        request_str &= "<detallesPedido>"
        request_str &= "<cantidadSolicitada>" & quantity & "</cantidadSolicitada>"
        request_str &= "<claveLinea>1</claveLinea>"
        request_str &= "<claveProducto>" & codebar & "</claveProducto>"
        ' The detail line repeats the header reference with the same "FENVEVIA" prefix.
        request_str &= "<doctoReferencia>FENVEVIA" & doctoReferencia & "</doctoReferencia>"
        request_str &= "<unidadMedida>2</unidadMedida>"
        ' The seller SKU travels in anexo6 of the detail line.
        request_str &= "<anexo6>" & seller_sku & "</anexo6>"
        request_str &= "<anexo7>1</anexo7>"
        request_str &= "<anexo3></anexo3>"
        request_str &= "<claveCaja>1</claveCaja>"
        request_str &= "<claveEdoCalidad>1</claveEdoCalidad>"
        request_str &= "<tipoDocto>1</tipoDocto>"
        request_str &= "<lote>1</lote>"


        request_str &= "</detallesPedido>"
        ' Carrier, service level and phone are fixed values, not taken from the arguments.
        request_str &= "<anexo1>Fedex</anexo1>"
        request_str &= "<anexo4>standard</anexo4>"
        request_str &= "<anexo5>5550000000</anexo5>"
        request_str &= "</pedidos>"
        request_str &= "</arg0>"
        request_str &= "</tns:CREAR_PEDIDO></env:Body></env:Envelope>"

        ' Copy used only for logging, with the password element's content replaced by asterisks.
        ' The lazy pattern stops at the first closing tag, and the request has exactly one
        ' password element.
        Dim log_request_str As String = Regex.Replace(request_str, "<password>.*?</password>", "<password>****</password>")

        Try
            Dim myData As Byte() = Encoding.UTF8.GetBytes(request_str)
            ' ServicePointManager is process-wide, so this callback also applies to later HTTPS
            ' requests made anywhere in the process.
            ServicePointManager.ServerCertificateValidationCallback = New System.Net.Security.RemoteCertificateValidationCallback(AddressOf ValidateServerCertificate)
            Dim q_mikels_endpoint As New MySqlCommand
            q_mikels_endpoint.CommandText = "SELECT `value` from m_configuration where `name` = 'ENDPOINT_ONESTMIKELS';"
            Dim endpoint = _execScalar(q_mikels_endpoint)

            ' ContentLength is set from the byte count, not the string length, because UTF-8 may
            ' use several bytes per character.
            Dim Request As System.Net.WebRequest = System.Net.WebRequest.Create(endpoint)
            Request.Headers.Add("SOAPAction", "")
            Request.ContentType = "text/xml; charset=utf-8"
            Request.ContentLength = myData.Length
            Request.Method = "POST"
            Dim requestStream As Stream = Request.GetRequestStream()
            requestStream.Write(myData, 0, myData.Length)
            requestStream.Close()
            Dim response As WebResponse
            response = Request.GetResponse
            Dim responseXml As String
            Using response
                ' The requestStream variable is reused to hold the response stream.
                requestStream = response.GetResponseStream()
                Using sr As StreamReader = New StreamReader(requestStream)
                    responseXml = sr.ReadToEnd()
                End Using
            End Using
            ' The raw reply is logged before parsing, so it is kept even if LoadXml or the element
            ' lookup throws.
            _addRequestTrack(log_request_str, responseXml, doctoReferencia, sale_order_id, "Mikels")
            xmlDoc.LoadXml(responseXml)
            ' Reads the inner XML of the first codigoDeError element anywhere in the reply.
            Dim errorCode As String = xmlDoc.GetElementsByTagName("codigoDeError").Item(0).InnerXml

            ' Any code other than "E-0", for example "E-5", is shown in the grid and makes the
            ' function return False. No retry is attempted.
            If errorCode <> "E-0" Then
                Dim row As String() = New String() {sale_order_id, "ERROR", errorCode}
                WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row)
                Return False
            End If
            Return True
        Catch ex As WebException
            ' Transport and HTTP errors are logged with the masked request and the exception text,
            ' shown in the grid, and returned as False.
            _addRequestTrack(log_request_str, ex.ToString, doctoReferencia, sale_order_id, "Mikels")
            Dim row As String() = New String() {sale_order_id, "ERROR", ex.ToString}
            WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(row)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Stores one request/response pair. Convert.ToString turns each untyped argument into text,
    ''' with Nothing becoming an empty string. NOW() lets the database, not the client, stamp
    ''' date_created.
    ''' </summary>
    Private Sub _addRequestTrack(request_str, response_str, purchase_order_id, sale_order_id, source)
        Dim _query As New MySqlCommand
        ' Values are bound as parameters, so quotes in request or response text do not break the
        ' INSERT statement.
        _query.CommandText = "INSERT INTO `pcg_request` (`request_str`, `response_str` , `purchase_order_id`, `sale_order_id`, `date_created`, `source`) VALUES ( @request_str, @response_str, @purchase_order_id, @sale_order_id, NOW(), @source);"
        _query.Parameters.AddWithValue("@request_str", Convert.ToString(request_str))
        _query.Parameters.AddWithValue("@response_str", Convert.ToString(response_str))
        _query.Parameters.AddWithValue("@purchase_order_id", Convert.ToString(purchase_order_id))
        _query.Parameters.AddWithValue("@sale_order_id", Convert.ToString(sale_order_id))
        _query.Parameters.AddWithValue("@source", Convert.ToString(source))
        _InsertUpdateData(_query)
    End Sub

End Module
