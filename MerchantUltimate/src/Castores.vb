Imports MerchantUltimate.MerchantUltimate.Models.DB
Imports MerchantUltimate.MerchantUltimate.Models.Interfaces
Imports MerchantUltimate.MerchantUltimate.Models.Castores

''' <summary>
''' Castores (carrier 55): token, cotizacion, guia y rastreo. Credenciales CASTORES: ApiUser,
''' ApiPassword, UrlToken, UrlQuotes, UrlShipments, UrlTracking; el token se pide con usuario y
''' contraseña y se vuelve a pedir cuando la API contesta 401.
''' </summary>
Public Class Castores
    Inherits GeneralCarrier
    Implements IGeneralCarrier

    ''' <summary>
    ''' Connects order and warehouse data to one carrier's REST API for quoting, label creation and
    ''' tracking. The constructor loads credentials and the error catalog. Quote and label methods
    ''' build a request object from Order and Sender, post it through Send or SendAsync, and turn
    ''' the reply into rate rows or a tracking-number-to-label dictionary for RegisterGuides. Every
    ''' API call shares the bearer token kept in ApiCredentials("ApiToken"): it starts blank, is
    ''' fetched on the first request, and is blanked again on a 401 so the next attempt fetches a
    ''' new one. Order and Sender must be assigned before quoting or creating labels.
    ''' </summary>
    Public Property ApiCredentials As Dictionary(Of String, String) Implements IGeneralCarrier.ApiCredentials
    Public Property Order As RequiredCarriersProps Implements IGeneralCarrier.Order
    Public Property Sender As TableWarehouse Implements IGeneralCarrier.Sender

    Private _requestRates As Quotes.RequestRates
    Private _requestShipment As Shipment.RequestNewShipment

    ''' <summary>
    ''' Error catalog keyed by string, loaded for carrier code "55" in Login and handed to
    ''' ResponseContainsError when a label reply comes back.
    ''' </summary>
    Private _errors As New Dictionary(Of String, (String, String))

    Public Sub New()
        ' Credentials and the error catalog are loaded once per instance. No API call is made
        ' here; the token is fetched only when the first request needs it.
        Login()
    End Sub

    Private Sub Login()
        Try
            ApiCredentials = GetCredentialsDic("CASTORES")
            ' Setting the token to an empty string creates the key, so Headers never hits a
            ' missing entry. It also makes the empty check in Send fetch a token before the first
            ' request.
            ApiCredentials("ApiToken") = ""
            _errors = GetErrorsDic("55")
        Catch ex As Exception
            ' When credentials cannot be read, every later method fails on the Nothing dictionary
            ' inside its own Try and ends as Nothing or False.
            ApiCredentials = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Posts the user and password as JSON without an Authorization header. Only a 200 reply
    ''' replaces the token with token_access. Any other status or exception keeps the previous
    ''' value, which inside Send is the empty string, so the next request goes out as "Bearer " with
    ''' no token.
    ''' </summary>
    Public Sub RefreshToken()
        Try
            Dim body As String = Newtonsoft.Json.JsonConvert.SerializeObject(New Dictionary(Of String, String) From {
                {"user", ApiCredentials("ApiUser")},
                {"password", ApiCredentials("ApiPassword")}
            })
            Dim response As RestSharp.IRestResponse = _ApiHandler(ApiCredentials("UrlToken"), RestSharp.Method.POST,
                New Dictionary(Of String, String) From {{"Content-Type", "application/json"}}, Nothing, body)
            If response.StatusCode = Net.HttpStatusCode.OK Then
                ApiCredentials("ApiToken") = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Token.ResponseToken)(response.Content).token_access
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Built anew on each call so the Authorization header carries whatever token is stored at that
    ''' moment; Send calls it after RefreshToken for that reason.
    ''' </summary>
    Private Function Headers() As Dictionary(Of String, String)
        Return New Dictionary(Of String, String) From {
            {"Authorization", $"Bearer {ApiCredentials("ApiToken")}"},
            {"Content-Type", "application/json"}
        }
    End Function

    ''' <summary>
    ''' POST con el token vigente; con 401 se pide otro token y se intenta una vez mas.
    ''' </summary>
    Private Function Send(url As String, request As Object, source As String) As RestSharp.IRestResponse
        Dim response As RestSharp.IRestResponse = Nothing
        ' Makes at most two attempts. Example: the token is blank, so it is refreshed, the request
        ' is posted and returns 401. The token is blanked, the second pass refreshes and posts
        ' again, and that second response is returned whatever its status. A first reply other
        ' than 401 ends the loop at once.
        For i As Integer = 1 To 2
            If String.IsNullOrEmpty(ApiCredentials("ApiToken")) Then RefreshToken()
            response = PostRequest(Order, url, Headers(), request, source)
            If response.StatusCode <> Net.HttpStatusCode.Unauthorized Then Exit For
            ApiCredentials("ApiToken") = ""
        Next
        ' After two 401 replies the second 401 is returned; ReadRates treats it as no quote and
        ' CreateLabel as a failed request.
        Return response
    End Function

    ''' <summary>
    ''' Same two-attempt token handling as Send, awaiting PostRequestAsync. The token fetch itself
    ''' stays synchronous and blocks the caller while it runs.
    ''' </summary>
    Private Async Function SendAsync(url As String, request As Object, source As String) As Task(Of RestSharp.IRestResponse)
        Dim response As RestSharp.IRestResponse = Nothing
        For i As Integer = 1 To 2
            If String.IsNullOrEmpty(ApiCredentials("ApiToken")) Then RefreshToken()
            response = Await PostRequestAsync(Order, url, Headers(), request, source)
            If response.StatusCode <> Net.HttpStatusCode.Unauthorized Then Exit For
            ApiCredentials("ApiToken") = ""
        Next
        Return response
    End Function

#Region "Quotes"
    ''' <summary>
    ''' Label types 1 and 3 quote from the warehouse postal code to the customer's; any other type
    ''' swaps them, so type 2 quotes from Order.shipping_zipcode to Sender.zipcode. Guides becomes
    ''' the quantity of a single package entry. Weight and dimensions are parsed from text with the
    ''' current culture.
    ''' </summary>
    Public Sub GenerateRequestRates()
        Try
            _requestRates = New Quotes.RequestRates With {
                .origin = New Quotes.From With {
                    .postal_code = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Sender.zipcode, Order.shipping_zipcode),
                    .country = "MEX"
                },
                .destination = New Quotes.[To] With {
                    .postal_code = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Order.shipping_zipcode, Sender.zipcode),
                    .country = "MEX"
                },
                .packages = New Quotes.Packages With {
                    .declared_value = 0,
                    .reference = Order.sale_order_id,
                    .package = New List(Of Quotes.Package) From {
                        New Quotes.Package With {
                            .content = Order.product_name,
                            .weight_unit = "KG",
                            .type = 1,
                            .quantity = CInt(Order.Guides),
                            .weight = Double.Parse(Order.weight),
                            .dimensions = New Quotes.Dimensions With {
                                .length = Double.Parse(Order.length),
                                .width = Double.Parse(Order.width),
                                .height = Double.Parse(Order.height)
                            }
                        }
                    }
                },
                .shipment = New Quotes.Shipment With {.service = "", .saturday = "false", .validateSaturday = "false"},
                .additionalServices = New Quotes.AdditionalServices With {.hazmat = False},
                .settings = New Quotes.Settings With {.label_format = "pdf"}
            }
        Catch ex As Exception
            ' Any parse or conversion failure leaves Nothing, which the quote methods take as no
            ' quote without calling the API.
            _requestRates = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Una fila por servicio de rate_detail: {False, "CASTORES", servicio, dias, total, "55",
    ''' caja, codigo postal de la cotizacion por CP}. Sin data (error, sin cobertura) es Nothing.
    ''' </summary>
    Private Function ReadRates(response As RestSharp.IRestResponse) As List(Of String())
        ' Only a 200 reply is read; a null response also yields Nothing.
        If response Is Nothing OrElse response.StatusCode <> Net.HttpStatusCode.OK Then Return Nothing
        ' The null-conditional yields Nothing when the JSON has no "data" member, and the next
        ' check then rejects it.
        Dim data As Quotes.Data = Newtonsoft.Json.Linq.JObject.Parse(response.Content)("data")?.ToObject(Of Quotes.Data)()
        ' An empty rate_detail also returns Nothing, so callers never receive an empty list from
        ' this method.
        If data?.rate_detail Is Nothing OrElse data.rate_detail.Count <= 0 Then Return Nothing

        Dim rates As New List(Of String())
        For Each rate As Quotes.RateDetail In data.rate_detail
            ' The False element becomes the text "False" through implicit conversion. The delivery
            ' days are always "3" whatever the reply says, and the postal code column is filled
            ' only when QuoteByZip is set.
            rates.Add(New String() {False, "CASTORES", rate.service_name, "3", CStr(rate.total_price), "55",
                                    Order.multipack_current_item, If(Order.QuoteByZip, Order.shipping_zipcode, Nothing)})
        Next
        Return rates
    End Function

    Public Function QuoteList() As List(Of String()) Implements IGeneralCarrier.QuoteList
        Try
            ' When CanQuote refuses, nothing is built and no token is requested.
            If Not CanQuote(Order, "ACTIVE_CUSTOMERS_CASTORES_MERCH", 55) Then Return Nothing
            GenerateRequestRates()
            If _requestRates Is Nothing Then Return Nothing
            ' Any exception here returns Nothing instead of propagating, including a missing
            ' credential key or a reply that is not JSON.
            Return ReadRates(Send(ApiCredentials("UrlQuotes"), _requestRates, "Merch - Cotiza Castores"))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Async Function QuoteListAsync() As Task(Of List(Of String())) Implements IGeneralCarrier.QuoteListAsync
        Try
            If Not CanQuote(Order, "ACTIVE_CUSTOMERS_CASTORES_MERCH", 55) Then Return Nothing
            ' GenerateRequestRates writes the shared _requestRates field, so two quotes running at
            ' once on the same instance overwrite each other's request.
            GenerateRequestRates()
            If _requestRates Is Nothing Then Return Nothing
            Return ReadRates(Await SendAsync(ApiCredentials("UrlQuotes"), _requestRates, "Merch - Cotiza Castores"))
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
            ' Origin and destination are always opposite parties: Party(True) fills the warehouse
            ' and Party(False) the customer. The service comes from Order.ServiceType. Unlike the
            ' quote request, the Saturday flags are Boolean rather than text. A parse failure
            ' shows a message box and leaves _requestShipment as Nothing.
            _requestShipment = New Shipment.RequestNewShipment With {
                .origin = Party(Of Shipment.Origin)(isForward),
                .destination = Party(Of Shipment.Destination)(Not isForward),
                .packages = New Shipment.Packages With {
                    .declared_value = 0,
                    .reference = Order.sale_order_id,
                    .package = New List(Of Shipment.Package) From {
                        New Shipment.Package With {
                            .content = Order.product_name,
                            .weight_unit = "KG",
                            .type = 1,
                            .quantity = CInt(Order.Guides),
                            .weight = Double.Parse(Order.weight),
                            .dimensions = New Quotes.Dimensions With {
                                .length = Double.Parse(Order.length),
                                .width = Double.Parse(Order.width),
                                .height = Double.Parse(Order.height)
                            }
                        }
                    }
                },
                .shipment = New Shipment.Shipment With {.service = Order.ServiceType, .saturday = False, .validateSaturday = False},
                .additionalServices = New Shipment.AdditionalServices With {.hazmat = False},
                .settings = New Shipment.Settings With {.label_format = "pdf"}
            }
        Catch ex As Exception
            MsgBox("Error al generar la petición:  " & ex.Message, vbExclamation + vbOKOnly, "Aviso")
            _requestShipment = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The constraint lets one body fill both Origin and Destination, so Destination must be Origin
    ''' or derive from it and have a parameterless constructor. The warehouse side uses a fixed
    ''' exterior number and address_2 as neighborhood. The customer side uses the recipient as both
    ''' name and company, address2 as exterior number, a fixed email and the order comments as
    ''' reference.
    ''' </summary>
    Private Function Party(Of T As {Shipment.Origin, New})(warehouse As Boolean) As T
        If warehouse Then
            Return New T With {
                .name = Sender.contact_name, .company = Sender.company, .phone = Sender.contact_phone, .email = Sender.contact_email,
                .street = Sender.address_1, .ext_number = "Nave 3", .neighborhood = Sender.address_2, .city = Sender.city,
                .state = Sender.state, .postal_code = Sender.zipcode, .country = "MEX", .reference = ""
            }
        End If
        Return New T With {
            .name = Order.shipping_recipient, .company = Order.shipping_recipient, .phone = Order.shipping_phone, .email = "xxx@email.com",
            .street = Order.shipping_address1, .ext_number = Order.shipping_address2, .neighborhood = Order.shipping_neighborhood,
            .city = Order.shipping_city, .state = Order.shipping_state, .postal_code = Order.shipping_zipcode, .country = "MEX",
            .reference = Order.comments
        }
    End Function

    ''' <summary>
    ''' Una guia por bulto (Guides): cada etiqueta de data.labels trae su numero y su PDF.
    ''' </summary>
    Public Function CreateLabel() As Boolean Implements IGeneralCarrier.CreateLabel
        Try
            ' A single request covers all bundles: the package quantity carries Guides, and the
            ' reply lists one entry per label.
            GenerateRequestShipment()
            If _requestShipment Is Nothing Then Return False

            Dim response As RestSharp.IRestResponse = Send(ApiCredentials("UrlShipments"), _requestShipment, "Merch - Guia Castores")
            ' The catalog check runs before the status check, so a reply matching a catalog entry
            ' returns False without the generic message box below.
            If ResponseContainsError(response.Content, _errors) Then Return False
            ' Both 200 and 201 count as success.
            If response.StatusCode <> Net.HttpStatusCode.OK AndAlso response.StatusCode <> Net.HttpStatusCode.Created Then
                MsgBox("Error al mandar la petición: " & response.Content, vbExclamation + vbOKOnly, "Aviso")
                Return False
            End If

            Dim rNewShipment As Shipment.ResponseNewShipment = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Shipment.ResponseNewShipment)(response.Content)
            Dim labels As New Dictionary(Of String, String)
            ' Only the first element of each label's file list is kept. A repeated tracking number
            ' makes Dictionary.Add throw; the Catch reports it as a generic error and returns
            ' False.
            For Each label As Shipment.Label In rNewShipment.data.labels
                labels.Add(label.tracking_number, label.file(0))
            Next
            ' With no labels in the reply, nothing is registered and the call fails.
            If labels.Count <= 0 Then Return False

            RegisterGuides(Order, "CASTORES", "55", labels)
            Return True
        Catch ex As Exception
            MsgBox("Error al generar la guia: " & ex.Message, vbExclamation + vbOKOnly, "Aviso")
            Return False
        End Try
    End Function
#End Region

    ''' <summary>
    ''' El rastreo de la guia (sin los dos digitos del bulto, que quita ShipmentMonitorService):
    ''' data.shipments(0).shipment_history, el mas reciente primero. Nothing si no contesta JSON.
    ''' </summary>
    Public Async Function GetTrackingStatus() As Task(Of Object) Implements IGeneralCarrier.GetTrackingStatus
        Try
            ' The tracking number is sent as a one-item list through SendAsync, so it shares the
            ' token fetch and the 401 retry.
            Dim request As New Tracking.RequestTracking With {.tracking_numbers = New List(Of String) From {Order.tracking_number}}
            Dim response As RestSharp.IRestResponse = Await SendAsync(ApiCredentials("UrlTracking"), request, "Merch - Rastreo Castores")
            ' The parsed body is returned whatever the status code; only content that is not JSON,
            ' or another exception, yields Nothing.
            Return Newtonsoft.Json.Linq.JObject.Parse(response.Content)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
End Class
