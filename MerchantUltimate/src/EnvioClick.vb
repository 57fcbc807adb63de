Imports MerchantUltimate.MerchantUltimate.Models.DB
Imports MerchantUltimate.MerchantUltimate.Models.Interfaces
Imports MerchantUltimate.MerchantUltimate.Models.EnvioClick

''' <summary>
''' EnvioClick (carrier 61): cotiza con varias paqueterias, genera la guia de la tarifa elegida y
''' rastrea; tambien rastrea las guias de DHL. Credenciales ENVIOCLICK: ApiToken (encabezado
''' AuthorizationKey), UrlQuotes, UrlShipments, UrlTracking, UrlTrackingDHL.
''' </summary>
Public Class EnvioClick
    Inherits GeneralCarrier
    Implements IGeneralCarrier

    ''' <summary>
    ''' Quotes, creates shipping labels and tracks parcels through one JSON API whose token is sent
    ''' in the AuthorizationKey header. Order and Sender must be set before any call, because every
    ''' request builder reads them. QuoteList and QuoteListAsync build a rate request from the two
    ''' addresses, the zip codes and the package measures, post it, and turn each returned rate into
    ''' a row whose "EC-" id later comes back as Order.FinalCarrierId. CreateLabel posts one
    ''' shipment per guide with that id and downloads each label PDF. It registers the guides
    ''' together only when every guide succeeded. The tracking methods post the tracking number and
    ''' return the parsed JSON reply.
    ''' </summary>
    Public Property ApiCredentials As Dictionary(Of String, String) Implements IGeneralCarrier.ApiCredentials
    Public Property Order As RequiredCarriersProps Implements IGeneralCarrier.Order
    Public Property Sender As TableWarehouse Implements IGeneralCarrier.Sender

    ''' <summary>
    ''' Holds the rate request built by GenerateRequestRates. It is Nothing when building failed,
    ''' and the quote methods check that before posting.
    ''' </summary>
    Private _requestRates As Quotes.RequestRates
    ''' <summary>
    ''' CreateLabel rebuilds this field on every pass of its loop, so it only ever holds the request
    ''' for the guide being sent.
    ''' </summary>
    Private _requestShipment As Shipment.RequestNewShipment

    ''' <summary>
    ''' Holds the carrier-61 error table loaded by Login. ResponseContainsError reads it after each
    ''' shipment post. If loading fails, it stays as this empty dictionary.
    ''' </summary>
    Private _errors As New Dictionary(Of String, (String, String))

    Public Sub New()
        Login()
    End Sub

    ''' <summary>
    ''' If any step throws, ApiCredentials is left as Nothing. Later code that indexes it then
    ''' throws, and the Try blocks in the public methods turn that into Nothing or False.
    ''' </summary>
    Private Sub Login()
        Try
            ApiCredentials = GetCredentialsDic("ENVIOCLICK")
            _errors = GetErrorsDic("61")
        Catch ex As Exception
            ApiCredentials = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Builds a new dictionary for each request.
    ''' </summary>
    Private Function Headers() As Dictionary(Of String, String)
        Return New Dictionary(Of String, String) From {
            {"AuthorizationKey", ApiCredentials("ApiToken")},
            {"Content-Type", "application/json"}
        }
    End Function

#Region "Quotes"
    Public Sub GenerateRequestRates()
        Try
            ' Uses the same direction rule as GenerateRequestShipment. Label types 1 and 3 send
            ' from Sender to the customer. Any other type swaps the origin and destination fields.
            Dim isForward As Boolean = Order.LabelType = 1 OrElse Order.LabelType = 3
            ' Weight and measures are strings parsed with Double.Parse under the current culture.
            ' A blank or non-numeric value throws and ends in the Catch below. The declared
            ' content value is always 0.
            _requestRates = New Quotes.RequestRates With {
                .origin_address = If(isForward, Sender.address_1, Order.shipping_address1),
                .origin_number = If(isForward, "Nave 3", Order.shipping_address2),
                .origin_zip_code = If(isForward, Sender.zipcode, Order.shipping_zipcode),
                .destination_address = If(isForward, Order.shipping_address1, Sender.address_1),
                .destination_number = If(isForward, Order.shipping_address2, "Nave 3"),
                .destination_zip_code = If(isForward, Order.shipping_zipcode, Sender.zipcode),
                .package = New Quotes.Package With {
                    .description = Order.product_name, .contentValue = 0, .weight = Double.Parse(Order.weight),
                    .length = Double.Parse(Order.length), .height = Double.Parse(Order.height), .width = Double.Parse(Order.width)}
            }
        Catch ex As Exception
            ' Nothing makes both quote methods return Nothing without posting anything.
            _requestRates = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Una fila por tarifa: {False, paqueteria, producto, dias, total × guias, "EC-" idRate, caja,
    ''' codigo postal de la cotizacion por CP}; CreateLabel toma el idRate de FinalCarrierId.
    ''' </summary>
    Private Function ReadRates(response As RestSharp.IRestResponse) As List(Of String())
        ' A missing reply, any status other than 200, or an empty rate list all give Nothing.
        If response Is Nothing OrElse response.StatusCode <> Net.HttpStatusCode.OK Then Return Nothing
        Dim result = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Quotes.Response.ResponseRates)(response.Content)
        If result?.data?.rates Is Nothing OrElse result.data.rates.Count <= 0 Then Return Nothing

        Dim rates As New List(Of String())
        For Each tarifa In result.data.rates
            ' The total is multiplied by Order.Guides because CreateLabel sends a separate
            ' shipment per guide. For example, a total of 150.5 with 3 guides gives "451.5", and
            ' idRate 8123 becomes "EC-8123". The first element False is stored as the string
            ' "False".
            rates.Add(New String() {False, tarifa.carrier, tarifa.product, CStr(tarifa.deliveryDays), CStr(tarifa.total * Order.Guides), $"EC-{tarifa.idRate}",
                                    Order.multipack_current_item, If(Order.QuoteByZip, Order.shipping_zipcode, Nothing)})
        Next
        Return rates
    End Function

    Public Function QuoteList() As List(Of String()) Implements IGeneralCarrier.QuoteList
        Try
            ' The CanQuote check uses the configuration key and carrier id 61. It runs before any
            ' request is built, so a refused order costs no HTTP call.
            If Not CanQuote(Order, "ACTIVE_CUSTOMERS_ENVIOCLICK_MERCH", 61) Then Return Nothing
            GenerateRequestRates()
            If _requestRates Is Nothing Then Return Nothing
            ' A failed build already returned above. ReadRates decides whether the reply yields
            ' any rows.
            Return ReadRates(PostRequest(Order, ApiCredentials("UrlQuotes"), Headers(), _requestRates, "Merch - Cotiza EnvioClick"))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Mirrors QuoteList step for step but awaits PostRequestAsync. Any change here needs the same
    ''' change there.
    ''' </summary>
    Public Async Function QuoteListAsync() As Task(Of List(Of String())) Implements IGeneralCarrier.QuoteListAsync
        Try
            If Not CanQuote(Order, "ACTIVE_CUSTOMERS_ENVIOCLICK_MERCH", 61) Then Return Nothing
            GenerateRequestRates()
            If _requestRates Is Nothing Then Return Nothing
            Return ReadRates(Await PostRequestAsync(Order, ApiCredentials("UrlQuotes"), Headers(), _requestRates, "Merch - Cotiza EnvioClick"))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
#End Region

#Region "Shipment"
    ''' <summary>
    ''' Builds an origin or a destination record from the same field set. T must derive from
    ''' Shipment.Origin, which lets Destination use this method too. With warehouse set, the fields
    ''' come from Sender with a fixed RFC string. Otherwise they come from the order, with a
    ''' placeholder email and the order comments as the reference.
    ''' </summary>
    Private Function Party(Of T As {Shipment.Origin, New})(warehouse As Boolean) As T
        If warehouse Then
            Return New T With {
                .company = Sender.company, .rfc = "EEJ010101AB1", .firstName = Sender.contact_name, .lastName = "",
                .email = Sender.contact_email, .phone = Sender.contact_phone, .street = Sender.address_1, .number = "Nave 3",
                .intNumber = "", .suburb = Sender.address_2, .crossStreet = "", .reference = "", .zipCode = Sender.zipcode
            }
        End If
        Return New T With {
            .company = Order.shipping_recipient, .rfc = "XAXX010101000", .firstName = Order.shipping_recipient, .lastName = "",
            .email = "xxx@email.com", .phone = Order.shipping_phone, .street = Order.shipping_address1, .number = Order.shipping_address2,
            .intNumber = "", .suburb = Order.shipping_neighborhood, .crossStreet = "", .reference = Order.comments, .zipCode = Order.shipping_zipcode
        }
    End Function

    Public Sub GenerateRequestShipment()
        Try
            ' Tipo 1 y 3: del almacen al cliente; tipo 2 (devolucion): del cliente al almacen.
            Dim isForward As Boolean = Order.LabelType = 1 OrElse Order.LabelType = 3
            ' FinalCarrierId must be "EC-" followed by an integer, as ReadRates produced it. For
            ' example, "EC-8123" becomes 8123, and any other text fails in CInt and ends in the
            ' Catch. A forward label gets the warehouse as origin and the customer as destination.
            ' A return label gets the opposite.
            _requestShipment = New Shipment.RequestNewShipment With {
                .idRate = CInt(Order.FinalCarrierId.Replace("EC-", "")),
                .myShipmentReference = Order.sale_order_id,
                .requestPickup = False,
                .pickupDate = Date.Now.ToString("yyyy-MM-dd"),
                .insurance = False,
                .package = New Shipment.Package With {
                    .description = Order.product_name, .contentValue = 0, .weight = Double.Parse(Order.weight),
                    .length = Double.Parse(Order.length), .height = Double.Parse(Order.height), .width = Double.Parse(Order.width),
                    .items = New List(Of Shipment.Item) From {
                        New Shipment.Item With {.c_ClaveUnidadPeso = "XBX", .c_ClaveProdServCP = Order.category_id,
                                                .contentValue = 0, .units = 1}}},
                .origin = Party(Of Shipment.Origin)(isForward),
                .destination = Party(Of Shipment.Destination)(Not isForward)
            }
        Catch ex As Exception
            ' Shows the error to the user. The Nothing that follows makes CreateLabel stop and
            ' return False.
            MsgBox("Error al generar la petición:  " & ex.Message, vbExclamation + vbOKOnly, "Aviso")
            _requestShipment = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Una orden por guia (Guides) con la tarifa elegida; la etiqueta es el PDF de data.url.
    ''' </summary>
    Public Function CreateLabel() As Boolean Implements IGeneralCarrier.CreateLabel
        Try
            ' Maps each guide number to its base64 label PDF. A duplicate guide number makes Add
            ' throw, and the outer Catch handles it.
            Dim labels As New Dictionary(Of String, String)
            ' Runs once per guide. A Guides value of 0 or less skips the loop, so labels stays
            ' empty and the method returns False below.
            For x As Integer = 1 To CInt(Order.Guides)
                GenerateRequestShipment()
                If _requestShipment Is Nothing Then Return False

                Dim body As String = Newtonsoft.Json.JsonConvert.SerializeObject(_requestShipment)
                Dim response As RestSharp.IRestResponse = _ApiHandler(ApiCredentials("UrlShipments"), RestSharp.Method.POST, Headers(), Nothing, body)
                ' The request body and the raw reply are logged before the error check, so failed
                ' replies are recorded too.
                _addRequestTrack(body, response.Content, "0", Order.sale_order_id, "Merch - Guia EnvioClick")
                If ResponseContainsError(response.Content, _errors) Then Return False

                Dim rNewShipment = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Shipment.Response.ResponseNewShipment)(response.Content)
                ' A reply with no data.guide counts as a failure, and its raw content is shown to
                ' the user.
                If rNewShipment?.data?.guide Is Nothing Then
                    MsgBox("Error al mandar la petición: " & response.Content, vbExclamation + vbOKOnly, "Aviso")
                    Return False
                End If
                ' The label PDF is fetched from data.url with the same headers. A non-200 reply
                ' stops the whole run before anything is registered.
                Dim pdf As RestSharp.IRestResponse = _ApiHandler(rNewShipment.data.url, RestSharp.Method.GET, Headers())
                If pdf.StatusCode <> Net.HttpStatusCode.OK Then Return False
                labels.Add(rNewShipment.data.guide, Convert.ToBase64String(pdf.RawBytes))
            Next
            If labels.Count <= 0 Then Return False

            ' Runs only after every guide produced a label. For example, 3 guides means 3
            ' shipments and 3 PDFs registered in one call.
            RegisterGuides(Order, "ENVIOCLICK", "61", labels)
            Return True
        Catch ex As Exception
            MsgBox("Error al generar la guia: " & ex.Message, vbExclamation + vbOKOnly, "Aviso")
            Return False
        End Try
    End Function
#End Region

    ''' <summary>
    ''' El ultimo evento de la guia (EventInfo, _Date); sin eventos EventId dice "no history".
    ''' Nothing si no contesta JSON.
    ''' </summary>
    Public Async Function GetTrackingStatus() As Task(Of Object) Implements IGeneralCarrier.GetTrackingStatus
        Try
            ' The body is a single trackingCode pair, and the whole reply is returned for the
            ' caller to read the events.
            Dim response As RestSharp.IRestResponse = Await PostRequestAsync(Order, ApiCredentials("UrlTracking"), Headers(),
                                                                             New Dictionary(Of String, String) From {{"trackingCode", Order.tracking_number}}, "Merch - Rastreo EnvioClick")
            ' JObject.Parse throws on a non-JSON or non-object reply, and the Catch turns that
            ' into Nothing.
            Return Newtonsoft.Json.Linq.JObject.Parse(response.Content)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Rastreo de guias de DHL por EnvioClick: data.events trae los eventos de cada guia.
    ''' </summary>
    Public Async Function GetTrackingStatusDHL() As Task(Of Object)
        Try
            ' Asks for the events of one tracking number with country code MX. The same token
            ' headers are used.
            Dim request As New MerchantUltimate.Models.DHL.Tracking.RequestTracking With {
                .idCarrier = 5,
                .trackingCodes = New List(Of String) From {Order.tracking_number},
                .showEvent = True,
                .countryCode = "MX"
            }
            Dim response As RestSharp.IRestResponse = Await PostRequestAsync(Order, ApiCredentials("UrlTrackingDHL"), Headers(), request, "Merch - Rastreo DHL")
            ' Parsing errors and failed calls both end as Nothing.
            Return Newtonsoft.Json.Linq.JObject.Parse(response.Content)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
End Class
