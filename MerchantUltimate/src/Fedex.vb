Imports MerchantUltimate.MerchantUltimate.Models.DB
Imports MerchantUltimate.MerchantUltimate.Models.Interfaces

''' <summary>
''' FedEx (carrier 1) por su API REST: tarifas, envio con etiqueta PDF y rastreo. Credenciales
''' FEDEX: ApiAccount, UrlQuotes, UrlShipments, UrlTracking. El token es el de ModelFedex
''' (m_configuration TOKEN-REFRESH-FEDEX); con 401 se renueva con ModelFedex.RefreshToken y se
''' intenta una vez mas.
''' </summary>
Public Class Fedex
    Inherits GeneralCarrier
    Implements IGeneralCarrier

    ''' <summary>
    ''' Rates, ships and tracks through a REST API that authenticates with a bearer token read from
    ''' m_configuration on every request. Order and Sender must be set before any call. Every post
    ''' goes through Send or SendAsync, which repeat a request once after a 401 reply, calling
    ''' ModelFedex.RefreshToken in between. Quotes describe the Guides packages as one grouped line
    ''' item. CreateLabel sends a single shipment with one package per guide, then registers each
    ''' returned piece's tracking number and label. GenerateRequestRates and GenerateRequestShipment
    ''' set the two request fields, which are Nothing when building fails.
    ''' </summary>
    Public Property ApiCredentials As Dictionary(Of String, String) Implements IGeneralCarrier.ApiCredentials
    Public Property Order As RequiredCarriersProps Implements IGeneralCarrier.Order
    Public Property Sender As TableWarehouse Implements IGeneralCarrier.Sender

    ''' <summary>
    ''' Holds the rate request built by GenerateRequestRates. The quote methods check it for Nothing
    ''' before posting.
    ''' </summary>
    Private _requestRates As MerchantUltimate.Models.Fedex.Quotes.RequestRates
    ''' <summary>
    ''' Holds the single shipment request that covers every guide of the order.
    ''' </summary>
    Private _requestShipment As MerchantUltimate.Models.Fedex.Shipment.RequestShipment

    ''' <summary>
    ''' Holds the carrier-1 error table. CreateLabel checks each shipment reply against it.
    ''' </summary>
    Private _errors As New Dictionary(Of String, (String, String))

    Public Sub New()
        Login()
    End Sub

    ''' <summary>
    ''' If anything throws, ApiCredentials is Nothing. Later lookups such as ApiAccount then throw
    ''' inside the callers' Try blocks, which return Nothing or False.
    ''' </summary>
    Private Sub Login()
        Try
            ApiCredentials = GetCredentialsDic("FEDEX")
            _errors = GetErrorsDic("1")
        Catch ex As Exception
            ApiCredentials = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The token is queried again every time headers are built. Send and SendAsync call this inside
    ''' their loop, so a token renewed after a 401 is read for the second attempt.
    ''' </summary>
    Private Function Headers() As Dictionary(Of String, String)
        Return New Dictionary(Of String, String) From {
            {"Authorization", $"Bearer {_execScalar(New MySqlConnector.MySqlCommand("SELECT value FROM m_configuration WHERE name = 'TOKEN-REFRESH-FEDEX'"))}"},
            {"Content-Type", "application/json"},
            {"x-locale", "es_MX"}
        }
    End Function

    ''' <summary>
    ''' Makes at most two attempts and stops at the first reply that is not 401. For example, 401
    ''' then 200 means two posts and one refresh, and the 200 reply is returned. If both replies are
    ''' 401, the second 401 is returned.
    ''' </summary>
    Private Function Send(url As String, request As Object, source As String) As RestSharp.IRestResponse
        Dim response As RestSharp.IRestResponse = Nothing
        For i As Integer = 1 To 2
            response = PostRequest(Order, url, Headers(), request, source)
            If response.StatusCode <> Net.HttpStatusCode.Unauthorized Then Exit For
            ' Also runs after the second 401, just before the loop ends.
            ModelFedex.RefreshToken()
        Next
        Return response
    End Function

    ''' <summary>
    ''' Async twin of Send with the same retry rule. Keep the two identical.
    ''' </summary>
    Private Async Function SendAsync(url As String, request As Object, source As String) As Task(Of RestSharp.IRestResponse)
        Dim response As RestSharp.IRestResponse = Nothing
        For i As Integer = 1 To 2
            response = Await PostRequestAsync(Order, url, Headers(), request, source)
            If response.StatusCode <> Net.HttpStatusCode.Unauthorized Then Exit For
            ModelFedex.RefreshToken()
        Next
        Return response
    End Function

    ''' <summary>
    ''' The warehouse side uses Sender, and the customer side uses the order. Each side gets two
    ''' street lines, and residential is True only for the customer side. The country is always MX.
    ''' </summary>
    Private Function Address(warehouse As Boolean) As MerchantUltimate.Models.Fedex.Shipment.Address
        Return New MerchantUltimate.Models.Fedex.Shipment.Address With {
            .streetLines = If(warehouse, New List(Of String) From {Sender.address_1, Sender.address_2}, New List(Of String) From {Order.shipping_address1, Order.shipping_address2}),
            .city = If(warehouse, Sender.city, Order.shipping_city),
            .stateOrProvinceCode = If(warehouse, Sender.statecode, Order.shipping_state),
            .postalCode = If(warehouse, Sender.zipcode, Order.shipping_zipcode),
            .countryCode = "MX",
            .residential = Not warehouse
        }
    End Function

    ''' <summary>
    ''' On the customer side the recipient name fills both the person and company fields, and the
    ''' email is a placeholder.
    ''' </summary>
    Private Function Contact(warehouse As Boolean) As MerchantUltimate.Models.Fedex.Shipment.Contact
        Return New MerchantUltimate.Models.Fedex.Shipment.Contact With {
            .personName = If(warehouse, Sender.contact_name, Order.shipping_recipient),
            .companyName = If(warehouse, Sender.company, Order.shipping_recipient),
            .phoneNumber = If(warehouse, Sender.contact_phone, Order.shipping_phone),
            .emailAddress = If(warehouse, Sender.contact_email, "xxx@email.com")
        }
    End Function

#Region "Quotes"
    Public Sub GenerateRequestRates()
        Try
            ' Same direction rule as GenerateRequestShipment. Types 1 and 3 rate from the
            ' warehouse zip to the customer zip, and the rest rate in reverse.
            Dim isForward As Boolean = Order.LabelType = 1 OrElse Order.LabelType = 3
            ' Only postal codes and country are sent. All guides are described as one line item
            ' with groupPackageCount equal to Guides and each package's own weight and dimensions.
            ' For example, weight "2.5" with 4 guides gives totalPackageCount 4 and totalWeight
            ' 10. Non-numeric measures throw in Double.Parse and end in the Catch.
            _requestRates = New MerchantUltimate.Models.Fedex.Quotes.RequestRates With {
                .accountNumber = New MerchantUltimate.Models.Fedex.Quotes.AccountNumber With {.value = ApiCredentials("ApiAccount")},
                .requestedShipment = New MerchantUltimate.Models.Fedex.Quotes.RequestedShipment With {
                    .shipper = New MerchantUltimate.Models.Fedex.Quotes.Shipper With {
                        .address = New MerchantUltimate.Models.Fedex.Quotes.Address With {
                            .postalCode = If(isForward, Sender.zipcode, Order.shipping_zipcode), .countryCode = "MX"}},
                    .recipient = New MerchantUltimate.Models.Fedex.Quotes.Recipient With {
                        .address = New MerchantUltimate.Models.Fedex.Quotes.Address With {
                            .postalCode = If(isForward, Order.shipping_zipcode, Sender.zipcode), .countryCode = "MX"}},
                    .rateRequestType = New List(Of String) From {"ACCOUNT"},
                    .pickupType = "USE_SCHEDULED_PICKUP",
                    .packagingType = "YOUR_PACKAGING",
                    .totalPackageCount = CInt(Order.Guides),
                    .totalWeight = Double.Parse(Order.weight) * Order.Guides,
                    .requestedPackageLineItems = New List(Of MerchantUltimate.Models.Fedex.Quotes.RequestedPackageLineItem) From {
                        New MerchantUltimate.Models.Fedex.Quotes.RequestedPackageLineItem With {
                            .groupPackageCount = CInt(Order.Guides),
                            .weight = New MerchantUltimate.Models.Fedex.Quotes.Weight With {.units = "KG", .value = Double.Parse(Order.weight)},
                            .dimensions = New MerchantUltimate.Models.Fedex.Quotes.Dimensions With {
                                .length = Double.Parse(Order.length), .width = Double.Parse(Order.width),
                                .height = Double.Parse(Order.height), .units = "CM"}
                        }
                    }
                }
            }
        Catch ex As Exception
            ' Nothing makes both quote methods return Nothing without posting.
            _requestRates = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Una fila por servicio: {False, "Fedex", serviceType, "5", totalNetCharge, "1", caja, codigo
    ''' postal de la cotizacion por CP}; "1" es el id_rate con el que ShippmentReturnList elige
    ''' esta paqueteria. Sin tarifas (error, medidas fuera de servicio) es Nothing.
    ''' </summary>
    Private Function ReadRates(response As RestSharp.IRestResponse) As List(Of String())
        ' A missing reply or any status other than 200 gives Nothing, just like a reply with no
        ' services.
        If response Is Nothing OrElse response.StatusCode <> Net.HttpStatusCode.OK Then Return Nothing
        Dim result = Newtonsoft.Json.JsonConvert.DeserializeObject(Of MerchantUltimate.Models.Fedex.Quotes.ResponseRates)(response.Content)
        If result?.output?.rateReplyDetails Is Nothing OrElse result.output.rateReplyDetails.Count <= 0 Then Return Nothing

        Dim rates As New List(Of String())
        For Each detail In result.output.rateReplyDetails
            ' Each service uses the totalNetCharge of its first ratedShipmentDetails entry. That
            ' charge is not multiplied by Guides, because the request already counted every
            ' package. The delivery-days column is the fixed "5" rather than a value from the
            ' reply.
            rates.Add(New String() {False, "Fedex", detail.serviceType, "5", CStr(detail.ratedShipmentDetails(0).totalNetCharge), "1",
                                    Order.multipack_current_item, If(Order.QuoteByZip, Order.shipping_zipcode, Nothing)})
        Next
        Return rates
    End Function

    Public Function QuoteList() As List(Of String()) Implements IGeneralCarrier.QuoteList
        Try
            ' The CanQuote check uses the configuration key and carrier id 1. It runs before the
            ' request is built.
            If Not CanQuote(Order, "ACTIVE_CUSTOMERS_FEDEX_MERCH", 1) Then Return Nothing
            GenerateRequestRates()
            If _requestRates Is Nothing Then Return Nothing
            ' Posting through Send means an expired token is refreshed and the quote is tried once
            ' more.
            Return ReadRates(Send(ApiCredentials("UrlQuotes"), _requestRates, "Merch - Cotiza Fedex"))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Mirrors QuoteList with SendAsync. Any change here needs the same change there.
    ''' </summary>
    Public Async Function QuoteListAsync() As Task(Of List(Of String())) Implements IGeneralCarrier.QuoteListAsync
        Try
            If Not CanQuote(Order, "ACTIVE_CUSTOMERS_FEDEX_MERCH", 1) Then Return Nothing
            GenerateRequestRates()
            If _requestRates Is Nothing Then Return Nothing
            Return ReadRates(Await SendAsync(ApiCredentials("UrlQuotes"), _requestRates, "Merch - Cotiza Fedex"))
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
            ' Builds one line item per guide with sequence numbers "1", "2" and so on. Each item
            ' has groupPackageCount 1 and the sale order id as its customer reference. Length goes
            ' through CInt, so 30.6 is sent as 31, while width and height keep their decimals.
            Dim packages As New List(Of MerchantUltimate.Models.Fedex.Shipment.RequestedPackageLineItem)
            For x As Integer = 1 To CInt(Order.Guides)
                packages.Add(New MerchantUltimate.Models.Fedex.Shipment.RequestedPackageLineItem With {
                    .sequenceNumber = CStr(x),
                    .customerReferences = New List(Of MerchantUltimate.Models.Fedex.Shipment.CustomerReference) From {
                        New MerchantUltimate.Models.Fedex.Shipment.CustomerReference With {.customerReferenceType = "CUSTOMER_REFERENCE", .value = Order.sale_order_id}},
                    .weight = New MerchantUltimate.Models.Fedex.Shipment.Weight With {.units = "KG", .value = Double.Parse(Order.weight)},
                    .dimensions = New MerchantUltimate.Models.Fedex.Shipment.Dimensions With {
                        .length = CInt(Double.Parse(Order.length)), .width = Double.Parse(Order.width),
                        .height = Double.Parse(Order.height), .units = "CM"},
                    .groupPackageCount = 1,
                    .itemDescription = Order.product_name
                })
            Next

            ' The shipper is the Address and Contact built from isForward, and the recipient is
            ' built from the opposite side. Delivery instructions carry the order comments only on
            ' forward labels. The service type comes from Order.ServiceType, charges go to the
            ' sender's ApiAccount, and labels come back as 4x6 PDF images.
            _requestShipment = New MerchantUltimate.Models.Fedex.Shipment.RequestShipment With {
                .mergeLabelDocOption = "LABELS_ONLY",
                .labelResponseOptions = "LABEL",
                .oneLabelAtATime = False,
                .accountNumber = New MerchantUltimate.Models.Fedex.Shipment.AccountNumber With {.value = ApiCredentials("ApiAccount")},
                .requestedShipment = New MerchantUltimate.Models.Fedex.Shipment.RequestedShipment With {
                    .shipDatestamp = Date.Now.ToString("yyyy-MM-dd"),
                    .shipper = New MerchantUltimate.Models.Fedex.Shipment.Shipper With {.address = Address(isForward), .contact = Contact(isForward)},
                    .recipients = New List(Of MerchantUltimate.Models.Fedex.Shipment.Recipient) From {
                        New MerchantUltimate.Models.Fedex.Shipment.Recipient With {.address = Address(Not isForward), .contact = Contact(Not isForward),
                                                                                 .deliveryInstructions = If(isForward, Order.comments, "")}},
                    .pickupType = "USE_SCHEDULED_PICKUP",
                    .serviceType = Order.ServiceType,
                    .packagingType = "YOUR_PACKAGING",
                    .totalWeight = Double.Parse(Order.weight) * Order.Guides,
                    .shippingChargesPayment = New MerchantUltimate.Models.Fedex.Shipment.ShippingChargesPayment With {
                        .paymentType = "SENDER",
                        .payor = New MerchantUltimate.Models.Fedex.Shipment.Payor With {
                            .responsibleParty = New MerchantUltimate.Models.Fedex.Shipment.ResponsibleParty With {
                                .accountNumber = New MerchantUltimate.Models.Fedex.Shipment.AccountNumber With {.value = ApiCredentials("ApiAccount")}}}},
                    .labelSpecification = New MerchantUltimate.Models.Fedex.Shipment.LabelSpecification With {
                        .labelFormatType = "COMMON2D", .labelOrder = "SHIPPING_LABEL_FIRST", .labelStockType = "PAPER_4X6", .imageType = "PDF"},
                    .preferredCurrency = "MXN",
                    .requestedPackageLineItems = packages
                }
            }
        Catch ex As Exception
            ' Shows the error to the user. Nothing makes CreateLabel return False before posting.
            MsgBox("Error al generar la petición:  " & ex.Message, vbExclamation + vbOKOnly, "Aviso")
            _requestShipment = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Un envio con un paquete por guia (Guides); cada pieza trae su numero de guia y su etiqueta
    ''' PDF en base64.
    ''' </summary>
    Public Function CreateLabel() As Boolean Implements IGeneralCarrier.CreateLabel
        Try
            ' A single request covers every guide, unlike a loop of one shipment per guide.
            GenerateRequestShipment()
            If _requestShipment Is Nothing Then Return False

            Dim response As RestSharp.IRestResponse = Send(ApiCredentials("UrlShipments"), _requestShipment, "Merch - Guia Fedex")
            ' Runs before the status check, so a reply matching the carrier-1 error table stops
            ' here and skips the generic message below.
            If ResponseContainsError(response.Content, _errors) Then Return False
            If response.StatusCode <> Net.HttpStatusCode.OK Then
                MsgBox("Error al mandar la petición: " & response.Content, vbExclamation + vbOKOnly, "Aviso")
                Return False
            End If

            ' Reads only the first transactionShipments entry. Each piece gives its tracking
            ' number and the already base64-encoded label of its first package document. A missing
            ' path throws, and the Catch below handles it.
            Dim rShipment = Newtonsoft.Json.JsonConvert.DeserializeObject(Of MerchantUltimate.Models.Fedex.Shipment.ResponseShipment)(response.Content)
            Dim labels As New Dictionary(Of String, String)
            For Each piece In rShipment.output.transactionShipments(0).pieceResponses
                ' A repeated tracking number makes Add throw, which ends in the Catch below.
                labels.Add(piece.trackingNumber, piece.packageDocuments(0).encodedLabel)
            Next
            If labels.Count <= 0 Then Return False

            ' Runs only when at least one piece came back. For example, 3 guides normally yield 3
            ' tracking numbers and 3 labels.
            RegisterGuides(Order, "Fedex", "1", labels)
            Return True
        Catch ex As Exception
            MsgBox("Error al generar la guia: " & ex.Message, vbExclamation + vbOKOnly, "Aviso")
            Return False
        End Try
    End Function
#End Region

    ''' <summary>
    ''' El rastreo de la API (output.completeTrackResults) tal cual; Nothing si no contesta JSON.
    ''' </summary>
    Public Async Function GetTrackingStatus() As Task(Of Object) Implements IGeneralCarrier.GetTrackingStatus
        Try
            ' Asks for one tracking number with detailed scans included.
            Dim request As New MerchantUltimate.Models.Fedex.Tracking.RequestTracking With {
                .includeDetailedScans = True,
                .trackingInfo = New List(Of MerchantUltimate.Models.Fedex.Tracking.TrackingInfo) From {
                    New MerchantUltimate.Models.Fedex.Tracking.TrackingInfo With {
                        .trackingNumberInfo = New MerchantUltimate.Models.Fedex.Tracking.TrackingNumberInfo With {.trackingNumber = Order.tracking_number}}}
            }
            ' Goes through SendAsync, so a 401 reply is retried once with a refreshed token.
            Dim response As RestSharp.IRestResponse = Await SendAsync(ApiCredentials("UrlTracking"), request, "Merch - Rastreo Fedex")
            ' JObject.Parse throws on a reply that is not a JSON object, and the Catch turns that
            ' into Nothing.
            Return Newtonsoft.Json.Linq.JObject.Parse(response.Content)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
End Class
