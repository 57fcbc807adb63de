' Sends warehouse orders and purchase-order receipts to an external logistics service over HTTP
' POST and returns True when the service accepts them. _sendCti builds a SOAP XML envelope by
' string concatenation. _sendCtiCargowise and _sendCtiCargowiseOC fill typed request objects and
' serialize them to JSON. Each function reads its endpoint from the m_configuration table through
' _execScalar, records the request and the response (or the exception text) with _addRequestTrack,
' and on failure adds a row to the grid on WarehouseDeliveryOrderListLog. Because _sendCti assigns
' the certificate callback on the static ServicePointManager, that callback also applies to every
' later HTTPS request in the process.
Imports MerchantBLLWinForm

Module ModelDropshippingCtiGroup

    ''' <summary>
    ''' Returns True on success or on the tolerated mail error, and False after logging otherwise.
    ''' Parameters are untyped, so the Rows lookups, the multiplication and the string concatenation
    ''' all rely on late binding.
    ''' </summary>
    Public Function _sendCti(sale_order_id, seller_sku, quantity, tracking_number, base64_tracking_number, carrier_name, is_kit, KitItems, zpl_code, product_id) As Boolean
        Dim oXmlResponse As New Xml.XmlDocument
        Dim url_endPoint As String
        Dim resultado_1, soapRequest, result_0 As String
        Dim response As System.Net.WebResponse = Nothing
        Dim estadoWbGuardado As Boolean = True
        Dim logRow() As String
        Dim command As New MySqlConnector.MySqlCommand
        ' The endpoint is read before the Try, so a database failure here goes to the caller
        ' instead of to the log grid.
        command.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_CTIGROUP';"
        url_endPoint = _execScalar(command)

        soapRequest = "<soapenv:Envelope xmlns:soapenv=""http://schemas.xmlsoap.org/soap/envelope/"" xmlns:tem=""http://tempuri.org/"">
                   <soapenv:Header/>
                   <soapenv:Body>
                      <tem:InsertarPedidos>
                         <tem:pedido>
                            <tem:sale_order_id>" & sale_order_id & "</tem:sale_order_id>
                            <tem:items>"

        ' Kit orders send one item per component row, and non-kit orders send a single item built
        ' from product_id.
        If is_kit = 1 Then

            ' Component quantity is scaled by the ordered quantity. For example, a kit row with
            ' P_quantity 2 on an order of 3 sends 6. Component SKUs are lower-cased first. With
            ' zero kit rows, the items element goes out empty.
            For v_i As Integer = 0 To KitItems.Tables(0).Rows.Count - 1
                soapRequest += "<tem:Items>
                                    <tem:sku>" & _xmlText(LCase(KitItems.Tables(0).Rows(v_i)("P_kit_product_id"))) & "</tem:sku>
                                    <tem:quantity>" & KitItems.Tables(0).Rows(v_i)("P_quantity") * quantity & "</tem:quantity>
                                </tem:Items>"
            Next
        Else

            soapRequest += "<tem:Items>
                                    <tem:sku>" & _xmlText(product_id) & "</tem:sku>
                                    <tem:quantity>" & quantity & "</tem:quantity>
                                </tem:Items>"

        End If

        ' tracking_number and carrier_name go through _xmlText, but base64_tracking_number is
        ' inserted into the XML as it is.
        soapRequest += "</tem:items>
                        <tem:tracking_number>" & _xmlText(tracking_number) & "</tem:tracking_number>
                        <tem:tracking>" & base64_tracking_number & "</tem:tracking>
                        <tem:carrier>" & _xmlText(carrier_name) & "</tem:carrier>
                        </tem:pedido>
                    </tem:InsertarPedidos>
                </soapenv:Body>
            </soapenv:Envelope>"

        Try
            Dim bytes() As Byte
            bytes = System.Text.Encoding.UTF8.GetBytes(soapRequest)

            ' Accepts a certificate only when there are no SSL policy errors. Assigning it here
            ' replaces any callback already set process-wide.
            System.Net.ServicePointManager.ServerCertificateValidationCallback = AddressOf ValidateServerCertificate
            ' A null or malformed endpoint value throws here, inside the Try, so it ends in the
            ' general Catch and returns False.
            Dim oPostRequest As System.Net.WebRequest = System.Net.WebRequest.Create(url_endPoint)

            oPostRequest.Headers.Add("SOAPAction", "http://tempuri.org/InsertarPedidos")

            ' Indicar que se va a enviar un XML
            oPostRequest.ContentType = "text/xml; charset=utf-8"

            ' Tamaño buffer
            oPostRequest.ContentLength = bytes.Length

            ' Establecer método de envío
            oPostRequest.Method = "POST"

            ' Indicar tipo request de tipo Stream
            Dim oPostStream As System.IO.Stream = oPostRequest.GetRequestStream()

            ' Escribir para enviar
            oPostStream.Write(bytes, 0, bytes.Length)
            ' The request stream must be closed before GetResponse so the body is complete and its
            ' length matches ContentLength.
            oPostStream.Close()

            ' Enviar y obtener respuesta
            response = oPostRequest.GetResponse()
            ' Preparar lector para respuesta
            Dim stream As System.IO.Stream = response.GetResponseStream()
            Dim resXML As System.IO.StreamReader = New System.IO.StreamReader(stream)
            result_0 = resXML.ReadToEnd

            ' The exchange is recorded before parsing, so a response that is not valid XML is
            ' still kept in the track log.
            _addRequestTrack(soapRequest, result_0, "0", sale_order_id, "CTI")
            oXmlResponse.LoadXml(result_0)
            ' Success is the text of the first "id" element. If the response has no such element,
            ' Item(0) yields Nothing, the InnerXml access throws, and the general Catch returns
            ' False.
            resultado_1 = oXmlResponse.GetElementsByTagName("id").Item(0).InnerXml

            ' Only the exact text "1" counts as accepted.
            If resultado_1 = "1" Then                   'Si el pedido actualizo ok 

                estadoWbGuardado = True
            Else

                resultado_1 = oXmlResponse.GetElementsByTagName("description").Item(0).InnerXml

                ' A description containing the mail-sending error text is treated as success, so
                ' the order is not reported as failed.
                If InStr(1, resultado_1, "ERROR AL ENVIAR MAIL") > 0 Or InStr(1, resultado_1, "ERROR AL ENVIAR MAIL") Then
                    estadoWbGuardado = True
                Else
                    ' The grid row holds the order id, the literal ERROR and the service's
                    ' description text.
                    logRow = {sale_order_id, "ERROR", oXmlResponse.GetElementsByTagName("description").Item(0).InnerXml}
                    My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(logRow)
                    estadoWbGuardado = False
                End If

            End If

            ' The streams are closed only on this normal path. The general Catch closes just the
            ' response, and the WebException Catch closes nothing.
            stream.Close()
            resXML.Close()
            response.Close()

            Return estadoWbGuardado


        Catch webEx As System.Net.WebException
            'Gestionar error de conexión o de Web Service
            _addRequestTrack(soapRequest, webEx.ToString, "0", sale_order_id, "CTI")
            ' The full exception text, including any HTTP error status, goes both to the track log
            ' and to the grid row.
            logRow = {sale_order_id, "ERROR", webEx.ToString}
            My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(logRow)
            estadoWbGuardado = False
            Return estadoWbGuardado
        Catch ex As Exception
            ' response is Nothing when the failure came before GetResponse, hence the check.
            If response IsNot Nothing Then response.Close()
            _addRequestTrack(soapRequest, ex.ToString, "0", sale_order_id, "CTI")
            logRow = {sale_order_id, "ERROR", ex.ToString}
            My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(logRow)
            estadoWbGuardado = False
            Return estadoWbGuardado
        End Try

    End Function

    ''' <summary>
    ''' Sends the same order data as _sendCti, but as a JSON OrderRequest to the configured base
    ''' address with "Order" appended. It also records send and receive times in a second track log.
    ''' </summary>
    Public Function _sendCtiCargowise(sale_order_id, seller_sku, quantity, tracking_number, base64_tracking_number, carrier_name, is_kit, KitItems, zpl_code, product_id) As Boolean

        Dim estadoWbGuardado As Boolean = True
        Dim st_json As String = ""
        Dim url_endPoint As String
        Dim logRow() As String
        ' String.Contains is case-sensitive, so "Fedex Ground" maps to FEDEX but "FedEx Ground"
        ' keeps its text. These checks run before the Try, so a Nothing carrier_name throws
        ' straight to the caller.
        If carrier_name.ToString.Contains("99") Then
            carrier_name = "99 MINUTOS"
        End If

        If carrier_name.ToString.Contains("Fedex") Or carrier_name.ToString.Contains("FedEx Express Saver") Then
            carrier_name = "FEDEX"
        End If

        Dim date_send As DateTime
        Dim date_recive As DateTime
        Dim result_0 As String

        Try
            'cti cargowise service
            Dim oReq As wsCTIService.OrderRequest
            Dim oItemsReq() As wsCTIService.ItemsRequest

            ' Kit component rows become items with quantities multiplied by the order quantity, as
            ' in _sendCti. ReDim to Count - 1 gives an empty array when there are no rows.
            If is_kit = 1 Then

                ReDim oItemsReq(KitItems.Tables(0).Rows.Count - 1)
                For v_i As Integer = 0 To KitItems.Tables(0).Rows.Count - 1

                    Dim oItemReq As New wsCTIService.ItemsRequest
                    oItemReq.SKU = LCase(KitItems.Tables(0).Rows(v_i)("P_kit_product_id"))
                    oItemReq.Cantidad = KitItems.Tables(0).Rows(v_i)("P_quantity") * quantity
                    oItemsReq(v_i) = oItemReq

                Next

            Else

                ' Non-kit orders send one item whose SKU is the lower-cased product_id.
                ReDim oItemsReq(0)
                Dim oItemReq As New wsCTIService.ItemsRequest
                oItemReq.SKU = LCase(product_id)
                oItemReq.Cantidad = quantity
                oItemsReq(0) = oItemReq

            End If


            oReq = New wsCTIService.OrderRequest
            oReq.cliente_id = "CLIENT_ID"
            oReq.sale_order_id = sale_order_id
            oReq.num_guia = tracking_number
            oReq.carrier = carrier_name
            oReq.items = oItemsReq

            ' DataContractJsonSerializer writes the request using its data-contract member names.
            ' The bytes are decoded back to text so the same string can be logged and then
            ' re-encoded as the body.
            Dim jsonSerializer = New System.Runtime.Serialization.Json.DataContractJsonSerializer(GetType(wsCTIService.OrderRequest))

            Dim thestreem = New System.IO.MemoryStream()

            jsonSerializer.WriteObject(thestreem, oReq)
            Dim jsonBytes As Byte() = thestreem.ToArray()
            st_json = System.Text.Encoding.UTF8.GetString(jsonBytes, 0, thestreem.Length)

            Dim bytes() As Byte
            ' The suffix is appended with no separator, so the stored base value must already end
            ' with whatever the service path needs before "Order".
            url_endPoint = _execScalar(New MySqlConnector.MySqlCommand("SELECT value FROM m_configuration WHERE name = 'ENDPOINT_CTIGROUP_CARGOWISE';")) & "Order"
            bytes = System.Text.Encoding.UTF8.GetBytes(st_json)

            Dim oPostRequest As System.Net.WebRequest = System.Net.WebRequest.Create(url_endPoint)

            ' A SOAPAction header is still sent even though the body is JSON.
            oPostRequest.Headers.Add("SOAPAction", "http://tempuri.org/ICTIService/Order")

            ' Indicar que se va a enviar un JSON
            oPostRequest.ContentType = "application/json"

            ' Tamaño buffer
            oPostRequest.ContentLength = bytes.Length

            ' Establecer método de envío
            oPostRequest.Method = "POST"

            ' Indicar tipo request de tipo Stream
            Dim oPostStream As System.IO.Stream = oPostRequest.GetRequestStream()

            ' Escribir para enviar
            oPostStream.Write(bytes, 0, bytes.Length)
            oPostStream.Close()

            ' Enviar y obtener respuesta
            date_send = Now
            ' date_send and date_recive bracket only GetResponse, so the logged interval covers
            ' the wait for the reply and not the upload.
            Dim response As System.Net.WebResponse = oPostRequest.GetResponse()
            date_recive = Now
            ' Preparar lector para respuesta
            Dim stream As System.IO.Stream = response.GetResponseStream()
            Dim resXML As System.IO.StreamReader = New System.IO.StreamReader(stream)
            result_0 = resXML.ReadToEnd

            ' The exchange is logged twice, once with timings and once in the common track log
            ' used by the other functions.
            _addRequestTrackwscticw(st_json, result_0, "0", sale_order_id, "CTI-CargoWise", date_send, date_recive)
            _addRequestTrack(st_json, result_0, "0", sale_order_id, "CTI-CargoWise")
            ' Any response containing "Error" (case-sensitive) is a failure, and every other
            ' response counts as accepted.
            If result_0.Contains("Error") Then                  'Si el pedido no se actualizo

                logRow = {sale_order_id, "ERROR", result_0}
                My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(logRow)
                estadoWbGuardado = False

            Else                                                                        'Si el pedido actualizo ok

                estadoWbGuardado = True
            End If

            ' Streams are closed only on this path. Neither Catch closes them.
            stream.Close()
            resXML.Close()
            response.Close()
            Return estadoWbGuardado

        Catch webEx As System.Net.WebException
            'Gestionar error de conexión o de Web Service
            date_recive = Now

            ' If the failure happened before the upload finished, date_send keeps its default
            ' DateTime value in this log entry.
            _addRequestTrackwscticw(st_json, webEx.ToString, "0", sale_order_id, "CTI-CargoWise", date_send, date_recive)
            _addRequestTrack(st_json, webEx.ToString, "0", sale_order_id, "CTI-CargoWise")
            logRow = {sale_order_id, "ERROR", webEx.ToString}
            My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(logRow)
            estadoWbGuardado = False
            Return estadoWbGuardado
        Catch ex As Exception

            date_recive = Now
            _addRequestTrackwscticw(st_json, ex.ToString, "0", sale_order_id, "CTI-CargoWise", date_send, date_recive)
            _addRequestTrack(st_json, ex.ToString, "0", sale_order_id, "CTI-CargoWise")
            logRow = {sale_order_id, "ERROR", ex.ToString}
            My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(logRow)
            estadoWbGuardado = False
            Return estadoWbGuardado

        End Try

    End Function

    ''' <summary>
    ''' Certificate callback used by _sendCti. It returns True only when validation found no SSL
    ''' policy errors, so it accepts exactly what default validation would.
    ''' </summary>
    Function ValidateServerCertificate(sender As Object, certification As System.Security.Cryptography.X509Certificates.X509Certificate,
                                       chain As System.Security.Cryptography.X509Certificates.X509Chain,
                                       sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
    End Function

    ''' <summary>
    ''' Announces an inbound receipt for a purchase order. It turns the product rows into items,
    ''' attaches one container and posts JSON to the configured base address with "Receipt"
    ''' appended.
    ''' </summary>
    Public Function _sendCtiCargowiseOC(ds_productos, container, carrier_name, purcharse_order_id) As Boolean
        Dim ds As DataSet
        Dim estadoWbGuardado As Boolean = True
        Dim st_json As String = ""
        Dim url_endPoint As String
        Dim logRow() As String

        st_json = ""
        Try

            ds = ds_productos

            'cti cargowise service
            Dim oReq As wsCTIService.ReceiptRequest
            Dim oItemsReq() As wsCTIService.ItemsRequest

            ' Both branches produce one item per row. The single-row branch reads Rows(0)
            ' directly, so an empty table throws and the general Catch returns False.
            If ds.Tables(0).Rows.Count > 1 Then
                ReDim oItemsReq(ds.Tables(0).Rows.Count - 1)
                For v_i As Integer = 0 To ds.Tables(0).Rows.Count - 1

                    Dim oItemReq As New wsCTIService.ItemsRequest
                    ' Each row must provide product_id and quantity columns. The SKU is
                    ' lower-cased, as in the order functions.
                    oItemReq.SKU = LCase(ds.Tables(0).Rows(v_i)("product_id"))
                    oItemReq.Cantidad = ds.Tables(0).Rows(v_i)("quantity")
                    oItemsReq(v_i) = oItemReq

                Next

            Else

                ReDim oItemsReq(0)
                Dim oItemReq As New wsCTIService.ItemsRequest
                oItemReq.SKU = LCase(ds.Tables(0).Rows(0)("product_id"))
                oItemReq.Cantidad = ds.Tables(0).Rows(0)("quantity")
                oItemsReq(0) = oItemReq

            End If

            ' Exactly one container is sent. Its number comes from the container argument, and the
            ' seal and type are empty strings.
            Dim oReqContainers(0) As wsCTIService.ContainersReceiptRequest

            oReqContainers(0) = New wsCTIService.ContainersReceiptRequest
            oReqContainers(0).num_contenedor = container
            oReqContainers(0).num_sello = ""
            oReqContainers(0).tipo_contenedor = ""

            ' Only carrier, container, items and purchase_order_id come from the arguments. The
            ' container number is also used as pedimento, and every other field gets a fixed
            ' value.
            oReq = New wsCTIService.ReceiptRequest
            oReq.cliente_id = "CLIENT_ID"
            oReq.bl = "-"
            oReq.carrier = carrier_name
            oReq.contenedores = oReqContainers
            ' eta is the local time at the moment the request is built.
            oReq.eta = System.DateTime.Now
            oReq.factura = "XXX"
            oReq.items = oItemsReq ' Array Items Object
            oReq.master = "-"
            oReq.pedimento = container
            oReq.po = "po" 'alfanumerico
            oReq.purchase_order_id = purcharse_order_id 'alfanumerico
            oReq.supplier = "SUPPLIER_CODE"
            ' The totals are fixed at 1 whatever the number of items or their quantities.
            oReq.total_packages = 1
            oReq.total_pallets = 1
            oReq.total_units = 1 'Int32
            oReq.vehicle_number = "-"

            Dim jsonSerializer = New System.Runtime.Serialization.Json.DataContractJsonSerializer(GetType(wsCTIService.ReceiptRequest))

            Dim thestreem = New System.IO.MemoryStream()

            jsonSerializer.WriteObject(thestreem, oReq)
            Dim jsonBytes As Byte() = thestreem.ToArray()
            st_json = System.Text.Encoding.UTF8.GetString(jsonBytes, 0, thestreem.Length)

            Dim bytes() As Byte
            ' As in _sendCtiCargowise, the suffix is appended directly to the stored base value.
            url_endPoint = _execScalar(New MySqlConnector.MySqlCommand("SELECT value FROM m_configuration WHERE name = 'ENDPOINT_CTIGROUP_CARGOWISE';")) & "Receipt"
            bytes = System.Text.Encoding.UTF8.GetBytes(st_json)

            Dim oPostRequest As System.Net.WebRequest = System.Net.WebRequest.Create(url_endPoint)

            oPostRequest.Headers.Add("SOAPAction", "http://tempuri.org/ICTIService/Receipt")

            ' Indicar que se va a enviar un JSON
            oPostRequest.ContentType = "application/json"

            ' Tamaño buffer
            oPostRequest.ContentLength = bytes.Length

            ' Establecer método de envío
            oPostRequest.Method = "POST"

            ' Indicar tipo request de tipo Stream
            Dim oPostStream As System.IO.Stream = oPostRequest.GetRequestStream()

            ' Escribir para enviar
            oPostStream.Write(bytes, 0, bytes.Length)
            oPostStream.Close()

            ' Enviar y obtener respuesta
            Dim response As System.Net.WebResponse = oPostRequest.GetResponse()
            ' Preparar lector para respuesta
            Dim stream As System.IO.Stream = response.GetResponseStream()
            Dim resXML As System.IO.StreamReader = New System.IO.StreamReader(stream)
            Dim result_0 As String = resXML.ReadToEnd

            ' Only the common track log is written here, under the key CTI-CargoWiseOC and the
            ' purchase order id, with no timing entry.
            _addRequestTrack(st_json, result_0, "0", purcharse_order_id, "CTI-CargoWiseOC")
            ' The same rule as for orders applies: any "Error" substring in the response marks the
            ' receipt as failed.
            If result_0.Contains("Error") Then                  'Si el pedido no se actualizo

                logRow = {purcharse_order_id, "ERROR", result_0}
                My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(logRow)
                estadoWbGuardado = False

            Else                                                                        'Si el pedido actualizo ok

                estadoWbGuardado = True
            End If

            stream.Close()
            resXML.Close()
            response.Close()
            Return estadoWbGuardado

        Catch webEx As System.Net.WebException
            'Gestionar error de conexión o de Web Service
            _addRequestTrack(st_json, webEx.ToString, "0", purcharse_order_id, "CTI-CargoWiseOC")
            ' Grid rows for receipts carry the purchase order id in the column where the order
            ' functions put the sale order id.
            logRow = {purcharse_order_id, "ERROR", webEx.ToString}
            My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(logRow)
            estadoWbGuardado = False
            Return estadoWbGuardado
        Catch ex As Exception

            _addRequestTrack(st_json, ex.ToString, "0", purcharse_order_id, "CTI-CargoWiseOC")
            logRow = {purcharse_order_id, "ERROR", ex.ToString}
            My.Forms.WarehouseDeliveryOrderListLog.DataGridView1.Rows.Add(logRow)
            estadoWbGuardado = False
            Return estadoWbGuardado

        End Try

    End Function

End Module
