Imports MerchantUltimate.MerchantUltimate.Models.DB
Imports MerchantUltimate.MerchantUltimate.Models.Interfaces
Imports MerchantUltimate.MerchantUltimate.Models.CodigoEnvio

''' <summary>
''' CODIGO ENVIO (API de Moova, carrier 54): presupuesto, envio, etiqueta y rastreo. Credenciales
''' CODIGOENVIO: ApiToken, UrlQuotes, UrlShipments, UrlLabels y UrlTracking (ambas con "#id", el
''' id del envio, que es tambien el numero de guia).
''' </summary>
Public Class CodigoEnvio
    Inherits GeneralCarrier
    Implements IGeneralCarrier

    ''' <summary>
    ''' Connects order and warehouse data to a second carrier API for quoting, label creation and
    ''' tracking. The token from the credentials is sent unchanged in every Authorization header,
    ''' with no refresh or retry. Quotes post one request and read a single price. CreateLabel loops
    ''' once per guide: it creates a shipment, asks for its label descriptor, downloads the PDF it
    ''' points to, and collects id-to-base64 pairs for RegisterGuides. Tracking fetches the shipment
    ''' by id. Order and Sender must be assigned before quoting or creating labels.
    ''' </summary>
    Public Property ApiCredentials As Dictionary(Of String, String) Implements IGeneralCarrier.ApiCredentials
    Public Property Order As RequiredCarriersProps Implements IGeneralCarrier.Order
    Public Property Sender As TableWarehouse Implements IGeneralCarrier.Sender

    Private _requestRates As Quotes.RequestRates
    Private _requestShipment As Shipment.RequestShipment

    ''' <summary>
    ''' Error catalog for carrier code "54", checked against each shipment reply before its status
    ''' code.
    ''' </summary>
    Private _errors As New Dictionary(Of String, (String, String))

    Public Sub New()
        Login()
    End Sub

    Private Sub Login()
        Try
            ApiCredentials = GetCredentialsDic("CODIGOENVIO")
            _errors = GetErrorsDic("54")
        Catch ex As Exception
            ' When credentials cannot be read, Headers and the URL lookups fail inside each
            ' caller's Try and end as Nothing or False.
            ApiCredentials = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The token goes into Authorization exactly as stored, with no scheme prefix, and this class
    ''' never fetches or renews it.
    ''' </summary>
    Private Function Headers() As Dictionary(Of String, String)
        Return New Dictionary(Of String, String) From {
            {"Authorization", ApiCredentials("ApiToken")},
            {"Content-Type", "application/json"}
        }
    End Function

    ''' <summary>
    ''' El almacen (tipo 1 y 3) o el cliente (tipo 2, devolucion) como origen.
    ''' </summary>
    Private Function OriginAddress(warehouse As Boolean) As Quotes.From
        ' Shared by the quote and shipment requests as their from address. The warehouse side
        ' always carries the fixed number "Nave 3"; the customer side uses shipping_address2 as
        ' the number.
        Return New Quotes.From With {
            .street = If(warehouse, Sender.address_1, Order.shipping_address1),
            .number = If(warehouse, "Nave 3", Order.shipping_address2),
            .city = If(warehouse, Sender.city, Order.shipping_city),
            .state = If(warehouse, Sender.state, Order.shipping_state),
            .postalCode = If(warehouse, Sender.zipcode, Order.shipping_zipcode),
            .country = "MEX"
        }
    End Function

#Region "Quotes"
    Public Sub GenerateRequestRates()
        Try
            Dim isForward As Boolean = Order.LabelType = 1 OrElse Order.LabelType = 3
            ' The destination is only a postal code. Dimensions are rounded up to whole units but
            ' weight is not, so a length of 10.2 is sent as 11. Guides becomes the item quantity,
            ' and a parse failure leaves _requestRates as Nothing.
            _requestRates = New Quotes.RequestRates With {
                .from = OriginAddress(isForward),
                .[to] = New Quotes.[To] With {.postalCode = If(isForward, Order.shipping_zipcode, Sender.zipcode), .country = "MEX"},
                .conf = New Quotes.Conf With {.assurance = False, .backAndForth = False},
                .items = New List(Of Quotes.Item_m) From {
                    New Quotes.Item_m With {
                        .description = Order.product_name, .referenceCode = Order.seller_sku, .price = 0, .currency = "MXN",
                        .weight = Double.Parse(Order.weight), .length = Math.Ceiling(Double.Parse(Order.length)),
                        .width = Math.Ceiling(Double.Parse(Order.width)), .height = Math.Ceiling(Double.Parse(Order.height)),
                        .quantity = CInt(Order.Guides)}},
                .shipping_type_id = 1
            }
        Catch ex As Exception
            _requestRates = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Una fila: {False, "CODIGO ENVIO", tamaño, "1", precio, "54", caja, codigo postal de la
    ''' cotizacion por CP}. Sin presupuesto (sin cobertura, fuera de medida) es Nothing.
    ''' </summary>
    Private Function ReadRates(response As RestSharp.IRestResponse) As List(Of String())
        ' Only a 200 reply is read, and it is a single object, so at most one row comes back.
        If response Is Nothing OrElse response.StatusCode <> Net.HttpStatusCode.OK Then Return Nothing
        Dim rate As Quotes.ResponseRates = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Quotes.ResponseRates)(response.Content)
        ' Delivery days are always "1". A reply that deserializes to Nothing throws here, and the
        ' callers' Catch turns that into Nothing.
        Return New List(Of String()) From {
            New String() {False, "CODIGO ENVIO", rate.size_name, "1", CStr(rate.price), "54",
                          Order.multipack_current_item, If(Order.QuoteByZip, Order.shipping_zipcode, Nothing)}
        }
    End Function

    Public Function QuoteList() As List(Of String()) Implements IGeneralCarrier.QuoteList
        Try
            If Not CanQuote(Order, "ACTIVE_CUSTOMERS_CODIGOENVIO_MERCH", 54) Then Return Nothing
            GenerateRequestRates()
            If _requestRates Is Nothing Then Return Nothing
            ' Quotes go through PostRequest with the order and a source label, while shipments
            ' below are posted directly with _ApiHandler.
            Return ReadRates(PostRequest(Order, ApiCredentials("UrlQuotes"), Headers(), _requestRates, "Merch - Cotiza Codigo Envio"))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Async Function QuoteListAsync() As Task(Of List(Of String())) Implements IGeneralCarrier.QuoteListAsync
        Try
            If Not CanQuote(Order, "ACTIVE_CUSTOMERS_CODIGOENVIO_MERCH", 54) Then Return Nothing
            GenerateRequestRates()
            If _requestRates Is Nothing Then Return Nothing
            Return ReadRates(Await PostRequestAsync(Order, ApiCredentials("UrlQuotes"), Headers(), _requestRates, "Merch - Cotiza Codigo Envio"))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
#End Region

#Region "Shipment"
    Public Sub GenerateRequestShipment()
        Try
            ' Tipo 1 y 3: del almacen al cliente; tipo 2 (devolucion): del cliente al almacen.
            Dim isForward As Boolean = Order.LabelType = 1 OrElse Order.LabelType = 3
            ' The destination is one text line: street and number, neighborhood, postal code with
            ' city, then state. For a return it is the warehouse address with the fixed "Nave 3"
            ' and the warehouse contact, and no instructions. Quantity is 1 because CreateLabel
            ' sends one shipment per guide, and the sale order id travels as the message.
            _requestShipment = New Shipment.RequestShipment With {
                .currency = "MXN",
                .type = "regular",
                .flow = "manual",
                .from = OriginAddress(isForward),
                .[to] = New Shipment.To_e With {
                    .address = If(isForward,
                                  $"{Order.shipping_address1} {Order.shipping_address2}, {Order.shipping_neighborhood}, {Order.shipping_zipcode} {Order.shipping_city}, {Order.shipping_state}",
                                  $"{Sender.address_1} Nave 3, {Sender.address_2}, {Sender.zipcode} {Sender.city}, {Sender.state}"),
                    .country = "MEX",
                    .instructions = If(isForward, Order.comments, ""),
                    .contact = New Shipment.Contact_e With {
                        .firstName = If(isForward, Order.shipping_recipient, Sender.contact_name),
                        .lastName = "",
                        .email = If(isForward, "xxx@email.com", Sender.contact_email),
                        .phone = If(isForward, Order.shipping_phone, Sender.contact_phone)},
                    .message = Order.sale_order_id},
                .items = New List(Of Shipment.Item_e) From {
                    New Shipment.Item_e With {
                        .description = Order.product_name, .price = 0, .currency = "MXN", .weight = Double.Parse(Order.weight),
                        .length = Math.Ceiling(Double.Parse(Order.length)), .width = Math.Ceiling(Double.Parse(Order.width)),
                        .height = Math.Ceiling(Double.Parse(Order.height)), .quantity = 1}}
            }
        Catch ex As Exception
            MsgBox("Error al generar la petición:  " & ex.Message, vbExclamation + vbOKOnly, "Aviso")
            _requestShipment = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Un envio por guia (Guides): su id es el numero de guia; la etiqueta es el PDF de la url que
    ''' regresa UrlLabels.
    ''' </summary>
    Public Function CreateLabel() As Boolean Implements IGeneralCarrier.CreateLabel
        Try
            Dim labels As New Dictionary(Of String, String)
            ' Runs once per guide: Guides 3 creates three shipments, three ids and three PDFs.
            ' Guides 0 skips the loop, and the empty dictionary returns False below.
            For x As Integer = 1 To CInt(Order.Guides)
                GenerateRequestShipment()
                ' A failure in any pass returns at once, discarding labels collected in earlier
                ' passes without calling RegisterGuides.
                If _requestShipment Is Nothing Then Return False

                Dim body As String = Newtonsoft.Json.JsonConvert.SerializeObject(_requestShipment)
                ' The body is serialized here so the same text can be handed to _addRequestTrack
                ' along with the reply, before any error or status check.
                Dim response As RestSharp.IRestResponse = _ApiHandler(ApiCredentials("UrlShipments"), RestSharp.Method.POST, Headers(), Nothing, body)
                _addRequestTrack(body, response.Content, "0", Order.sale_order_id, "Merch - Guia Codigo Envio")
                If ResponseContainsError(response.Content, _errors) Then Return False
                If response.StatusCode <> Net.HttpStatusCode.OK AndAlso response.StatusCode <> Net.HttpStatusCode.Created Then
                    MsgBox("Error al mandar la petición: " & response.Content, vbExclamation + vbOKOnly, "Aviso")
                    Return False
                End If
                Dim shipping As Shipment.ResponseShipment = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Shipment.ResponseShipment)(response.Content)

                ' The shipment id replaces "#id" in UrlLabels. The reply holds a URL in
                ' label.label rather than the PDF itself.
                Dim rLabel As RestSharp.IRestResponse = _ApiHandler(ApiCredentials("UrlLabels").Replace("#id", shipping.id), RestSharp.Method.GET, Headers())
                _addRequestTrack(shipping.id, rLabel.Content, "0", Order.sale_order_id, "Merch - Etiqueta Codigo Envio")
                Dim label As Shipment.Label_moova = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Shipment.Label_moova)(rLabel.Content)
                ' The PDF URL is fetched without the API headers. Only a 200 download continues,
                ' and its raw bytes are stored as base64 under the shipment id.
                Dim pdf As RestSharp.IRestResponse = _ApiHandler(label.label, RestSharp.Method.GET)
                If pdf.StatusCode <> Net.HttpStatusCode.OK Then Return False
                ' A repeated shipment id makes Add throw, which the Catch reports as a generic
                ' error.
                labels.Add(shipping.id, Convert.ToBase64String(pdf.RawBytes))
            Next
            If labels.Count <= 0 Then Return False

            RegisterGuides(Order, "CODIGO ENVIO", "54", labels)
            Return True
        Catch ex As Exception
            MsgBox("Error al generar la guia: " & ex.Message, vbExclamation + vbOKOnly, "Aviso")
            Return False
        End Try
    End Function
#End Region

    ''' <summary>
    ''' El envio como lo regresa la API (status, statusHistory); Nothing si no contesta JSON.
    ''' </summary>
    Public Async Function GetTrackingStatus() As Task(Of Object) Implements IGeneralCarrier.GetTrackingStatus
        Try
            ' The tracking number is used as the shipment id in UrlTracking.
            Dim response As RestSharp.IRestResponse = Await _ApiHandlerAsync(ApiCredentials("UrlTracking").Replace("#id", Order.tracking_number),
                                                                             RestSharp.Method.GET, Headers())
            ' The request is recorded only when the order carries a sale order id.
            If Not String.IsNullOrEmpty(Order.sale_order_id) Then _addRequestTrack(Order.tracking_number, response.Content, "0", Order.sale_order_id, "Merch - Rastreo Codigo Envio")
            ' The parsed body is returned whatever the status code; content that is not JSON
            ' yields Nothing.
            Return Newtonsoft.Json.Linq.JObject.Parse(response.Content)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
End Class
