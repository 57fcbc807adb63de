Imports MerchantUltimate.MerchantUltimate.Models.DB
Imports MerchantUltimate.MerchantUltimate.Models.Interfaces
Imports MerchantUltimate.MerchantUltimate.Models.TresGuerras

''' <summary>
''' Tres Guerras (carrier 56): cotizacion por clase de bulto, guia con carta porte y rastreo.
''' Credenciales TRESGUERRAS: ApiUser, ApiPassword (van en cada peticion), UrlQuotes,
''' UrlShipments, UrlTracking.
''' </summary>
Public Class TresGuerras
    Inherits GeneralCarrier
    Implements IGeneralCarrier

    Public Property ApiCredentials As Dictionary(Of String, String) Implements IGeneralCarrier.ApiCredentials
    ''' <summary>
    ''' Order and Sender must be set by the caller before any quote, label or tracking call, because
    ''' every request builder reads them directly.
    ''' </summary>
    Public Property Order As RequiredCarriersProps Implements IGeneralCarrier.Order
    Public Property Sender As TableWarehouse Implements IGeneralCarrier.Sender

    Private _requestRates As Quotes.RequestRates
    Private _requestShipment As Shipments.RequestNewShipment

    ''' <summary>
    ''' This table is loaded for carrier "56" in Login. CreateLabel passes it to
    ''' ResponseContainsError to recognise error bodies before deserializing.
    ''' </summary>
    Private _errors As New Dictionary(Of String, (String, String))

    Public Sub New()
        ' Credentials are loaded once, on construction. If loading fails, ApiCredentials is
        ' Nothing and _errors keeps its empty initial dictionary. Any later credential lookup then
        ' throws inside the callers' Try blocks, which return Nothing or False.
        Login()
    End Sub

    Private Sub Login()
        Try
            ApiCredentials = GetCredentialsDic("TRESGUERRAS")
            _errors = GetErrorsDic("56")
        Catch ex As Exception
            ApiCredentials = Nothing
        End Try
    End Sub

    Private ReadOnly Property Headers As Dictionary(Of String, String)
        Get
            ' A new dictionary is built on every read, so no request can change the headers
            ' another request sends.
            Return New Dictionary(Of String, String) From {{"Content-Type", "application/json"}}
        End Get
    End Property

    ''' <summary>
    ''' La clase de bulto la calcula MerchantBLLWPF.Modelos.mdlTresGuerras, la misma que usa la
    ''' cotizacion por codigo postal.
    ''' </summary>
    Private Function ClaseBulto() As String
        ' The order's weight and dimensions are strings, and Double.Parse throws on empty or
        ' non-numeric text. Both request builders catch that exception and leave their request as
        ' Nothing.
        Return MerchantBLLWPF.Modelos.mdlTresGuerras.ClaseBulto(Double.Parse(Order.weight), Double.Parse(Order.length),
                                                               Double.Parse(Order.width), Double.Parse(Order.height))
    End Function

#Region "Quotes"
    Public Sub GenerateRequestRates()
        Try
            ' Label types 1 and 3 ship from the warehouse to the customer, and every other type
            ' ships the other way. Origin and destination zip codes and neighbourhoods swap
            ' accordingly.
            Dim isForward As Boolean = Order.LabelType = 1 OrElse Order.LabelType = 3
            ' The quote prices Guides packages of one class in a single request, while CreateLabel
            ' produces one single-package label per guide.
            _requestRates = New Quotes.RequestRates With {
                .no_bultos_1 = CStr(Order.Guides),
                .contenido_1 = Order.product_name,
                .clase_bultos_1 = ClaseBulto(),
                .cp_origen = If(isForward, Sender.zipcode, Order.shipping_zipcode),
                .cp_destino = If(isForward, Order.shipping_zipcode, Sender.zipcode),
                .bandera_recoleccion = "N",
                .bandera_ead = "S",
                .retencion_iva_cliente = "N",
                .valor_declarado = "0",
                .colonia_rem = If(isForward, Sender.address_2, Order.shipping_neighborhood),
                .colonia_des = If(isForward, Order.shipping_neighborhood, Sender.address_2),
                .Access_Usr = ApiCredentials("ApiUser"),
                .Access_Pass = ApiCredentials("ApiPassword")
            }
        Catch ex As Exception
            ' Leaving the request as Nothing tells QuoteList and QuoteListAsync to stop before any
            ' API call.
            _requestRates = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Una sola fila: {False, "3 GUERRAS", "Terrestre", dias de transito, total, "56", caja, codigo
    ''' postal de la cotizacion por CP}. Con error ("error" distinto de "0") es Nothing.
    ''' </summary>
    Private Function ReadRates(response As RestSharp.IRestResponse) As List(Of String())
        ' A missing response or any status other than 200 means no quote; the body is only parsed
        ' on a 200.
        If response Is Nothing OrElse response.StatusCode <> Net.HttpStatusCode.OK Then Return Nothing
        Dim rate As Quotes.ResponseRates = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Quotes.ResponseRates)(response.Content)
        ' The API can also report failure inside a 200 body through "error". Any value other than
        ' "0" drops the quote.
        If rate.[error] <> "0" Then Return Nothing
        ' The Boolean False is stored in a String array, so the first cell holds the text "False".
        ' The last cell carries the order's zip code only for quotes by zip code and is Nothing
        ' otherwise.
        Return New List(Of String()) From {
            New String() {False, "3 GUERRAS", "Terrestre", rate.dias_transito, rate.total, "56",
                          Order.multipack_current_item, If(Order.QuoteByZip, Order.shipping_zipcode, Nothing)}
        }
    End Function

    Public Function QuoteList() As List(Of String()) Implements IGeneralCarrier.QuoteList
        Try
            ' If CanQuote returns False for this order and carrier 56, no request is built or
            ' sent.
            If Not CanQuote(Order, "ACTIVE_CUSTOMERS_TRESGUERRAS_MERCH", 56) Then Return Nothing
            GenerateRequestRates()
            If _requestRates Is Nothing Then Return Nothing
            ' HTTP failures and API errors both reach ReadRates and come back as Nothing. The
            ' request is sent with the label "Merch - Cotiza 3 Guerras".
            Return ReadRates(PostRequest(Order, ApiCredentials("UrlQuotes"), Headers, _requestRates, "Merch - Cotiza 3 Guerras"))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Follows the same steps as QuoteList but awaits the post. Any exception gives a result of
    ''' Nothing rather than a faulted task.
    ''' </summary>
    Public Async Function QuoteListAsync() As Task(Of List(Of String())) Implements IGeneralCarrier.QuoteListAsync
        Try
            If Not CanQuote(Order, "ACTIVE_CUSTOMERS_TRESGUERRAS_MERCH", 56) Then Return Nothing
            GenerateRequestRates()
            If _requestRates Is Nothing Then Return Nothing
            ' A failing PostRequestAsync is awaited inside the Try, so its exception is caught
            ' here like a synchronous one.
            Return ReadRates(Await PostRequestAsync(Order, ApiCredentials("UrlQuotes"), Headers, _requestRates, "Merch - Cotiza 3 Guerras"))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
#End Region

#Region "Shipment"
    ''' <summary>
    ''' One builder serves both parties. True takes the warehouse data from Sender, and False takes
    ''' the order's recipient. The constraint requires ARemitente as a base type with a
    ''' parameterless constructor, which lets the same code fill both ARemitente and ADestinatario.
    ''' </summary>
    Private Function Party(Of T As {Shipments.ARemitente, New})(warehouse As Boolean) As T
        If warehouse Then
            Return New T With {
                .nombre = Sender.company, .rfc = "EEJ010101AB1", .calle = Sender.address_1, .num_ext = "Nave 3",
                .colonia = Sender.address_2, .ciudad = Sender.city, .estado = Sender.state, .cp = Sender.zipcode,
                .telefono = Sender.contact_phone, .email = Sender.contact_email
            }
        End If
        Return New T With {
            .nombre = Order.shipping_recipient, .rfc = "XAXX010101000", .calle = Order.shipping_address1, .num_ext = Order.shipping_address2,
            .colonia = Order.shipping_neighborhood, .ciudad = Order.shipping_city, .estado = Order.shipping_state, .cp = Order.shipping_zipcode,
            .telefono = Order.shipping_phone, .email = "xxx@email.com"
        }
    End Function

    Public Sub GenerateRequestShipment()
        Try
            ' Tipo 1 y 3: del almacen al cliente; tipo 2 (devolucion): del cliente al almacen.
            Dim isForward As Boolean = Order.LabelType = 1 OrElse Order.LabelType = 3
            ' no_bultos_1 is always "1" because each request covers a single package; CreateLabel
            ' repeats the request Guides times.
            _requestShipment = New Shipments.RequestNewShipment With {
                .no_bultos_1 = "1",
                .contenido_1 = Order.product_name,
                .clase_bultos_1 = ClaseBulto(),
                .detalleCCP = New List(Of Shipments.DetalleCCP) From {
                    New Shipments.DetalleCCP With {
                        .cantidad = "1", .equivalencia = "1", .descripcion = Order.product_name, .sat_claseBulto = "4G",
                        .sat_producto = Order.category_id, .sat_material_peligroso = "0", .sat_embalaje = "4G"}},
                .cp_origen = If(isForward, Sender.zipcode, Order.shipping_zipcode),
                .cp_destino = If(isForward, Order.shipping_zipcode, Sender.zipcode),
                .bandera_recoleccion = "N",
                .bandera_ead = "S",
                .retencion_iva_cliente = "N",
                .referencia = Order.sale_order_id,
                .observacion = If(isForward, Order.comments, ""),
                .valor_declarado = "0",
                .aRemitente = Party(Of Shipments.ARemitente)(isForward),
                .aDestinatario = Party(Of Shipments.ADestinatario)(Not isForward),
                .Access_Usr = ApiCredentials("ApiUser"),
                .Access_Pass = ApiCredentials("ApiPassword")
            }
        Catch ex As Exception
            ' The message is shown to the user and _requestShipment is left as Nothing.
            ' CreateLabel checks for Nothing and returns False.
            MsgBox("Error al generar la petición:  " & ex.Message, vbExclamation + vbOKOnly, "Aviso")
            _requestShipment = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Una guia de un bulto por cada guia pedida (Guides); cada respuesta trae su numero de rastreo
    ''' y su etiqueta PDF en base64.
    ''' </summary>
    Public Function CreateLabel() As Boolean Implements IGeneralCarrier.CreateLabel
        Try
            Dim labels As New Dictionary(Of String, String)
            ' Guides goes through CInt, so a value of 0 or less runs no pass, and the labels.Count
            ' check below returns False. For example, Guides "3" makes three API calls and
            ' collects three tracking numbers.
            For x As Integer = 1 To CInt(Order.Guides)
                ' The request is rebuilt on every pass, but each pass builds the same body.
                GenerateRequestShipment()
                If _requestShipment Is Nothing Then Return False

                Dim body As String = Newtonsoft.Json.JsonConvert.SerializeObject(_requestShipment)
                Dim response As RestSharp.IRestResponse = _ApiHandler(ApiCredentials("UrlShipments"), RestSharp.Method.POST, Headers, Nothing, body)
                ' The password is masked in the logged body, which is stored together with the raw
                ' response under the order.
                _addRequestTrack(body.Replace(ApiCredentials("ApiPassword"), "*****"), response.Content, "0", Order.sale_order_id, "Merch - Guia 3 Guerras")
                ' The raw body is checked against the carrier's error table before deserializing.
                ' A match returns False immediately, and labels created in earlier passes of this
                ' run are not registered.
                If ResponseContainsError(response.Content, _errors) Then Return False

                Dim rNewShipment As Shipments.ResponseNewShipment = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Shipments.ResponseNewShipment)(response.Content)
                If rNewShipment.[error] <> "0" Then
                    MsgBox("Error al generar la guia: " & rNewShipment.descripcion_error, vbExclamation + vbOKOnly, "Aviso")
                    Return False
                End If
                ' labels is keyed by tracking number, so a repeated number makes Add throw, and
                ' the outer Catch returns False. Only the first element of etiqueta, the base64
                ' PDF, is kept.
                labels.Add(rNewShipment.numero_rastreo, rNewShipment.etiqueta(0))
            Next
            If labels.Count <= 0 Then Return False

            ' Guides are registered once, after every pass has succeeded, under carrier name "3
            ' GUERRAS" and id "56".
            RegisterGuides(Order, "3 GUERRAS", "56", labels)
            Return True
        Catch ex As Exception
            MsgBox("Error al generar la guia: " & ex.Message, vbExclamation + vbOKOnly, "Aviso")
            Return False
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Los movimientos de la guia como los contesta la API; Nothing si no contesta JSON.
    ''' </summary>
    Public Async Function GetTrackingStatus() As Task(Of Object) Implements IGeneralCarrier.GetTrackingStatus
        Try
            ' The API expects the credentials inside the JSON body, next to the tracking number,
            ' not in headers.
            Dim body As String = Newtonsoft.Json.JsonConvert.SerializeObject(New Dictionary(Of String, String) From {
                {"numero_rastreo", Order.tracking_number},
                {"Access_Usr", ApiCredentials("ApiUser")},
                {"Access_Pass", ApiCredentials("ApiPassword")}
            })
            Dim response As RestSharp.IRestResponse = Await _ApiHandlerAsync(ApiCredentials("UrlTracking"), RestSharp.Method.POST, Headers, Nothing, body)
            ' A log entry is written only when the order has an id. It stores the tracking number
            ' as the request, so the credential-bearing body is not logged.
            If Not String.IsNullOrEmpty(Order.sale_order_id) Then _addRequestTrack(Order.tracking_number, response.Content, "0", Order.sale_order_id, "Merch - Rastreo 3 Guerras")
            ' A body that is not a JSON object makes Parse throw, and the Catch returns Nothing.
            Return Newtonsoft.Json.Linq.JObject.Parse(response.Content)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
End Class
