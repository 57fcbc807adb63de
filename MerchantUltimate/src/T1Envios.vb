' Talks to the T1 shipping API for one order. It loads endpoints and credentials from
' m_configuration, quotes rates for the order's package, creates labels for a chosen quote and
' records their tracking data, and can fetch a delivery status for an existing tracking number.
' Quoting runs GenerateRequestRates and then SendRequestRates, which rereads the bearer token from
' the database and calls RefreshToken when it has expired; QuoteList turns the reply into string
' rows whose sixth column holds the quote token prefixed with "T1-". CreateLabel later strips that
' prefix from Order.FinalCarrierId, builds the shipment with GenerateRequestShipment and posts it
' with SendRequestShipment, which uses the _token field left on this instance by the last quote or
' refresh. Order and Sender must be assigned before any quote or label call, because every request
' is built from them.
Imports System.Net
Imports System.Text
Imports MerchantBLLWPF
Imports MerchantBLLWPF.Modelos
Imports System.Drawing.Printing
Imports MySqlConnector
Imports RestSharp
Imports iTextSharp
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports System.IO
Imports System.Text.RegularExpressions
Imports Newtonsoft.Json
Imports MerchantUltimate.MerchantUltimate.Models.DB
Imports MerchantUltimate.MerchantUltimate.Models.Interfaces
Imports MerchantUltimate.MerchantUltimate.Models.T1Envios
Imports MerchantUltimate.MerchantUltimate.Models.T1Envios.Quotes
Imports MerchantUltimate.MerchantUltimate.Models.T1Envios.Shipments

''' <summary>
'''     Lógica de login, token, cotizacion y generación de guia T1
''' </summary>
Public Class T1Envios
    Inherits GeneralCarrier
    Implements IGeneralCarrier


    ' Variables fijas y referenciadas por métodos
    Private _transientDt As DataTable

    ''' <summary>
    ''' Built by GenerateRequestRates and serialized unchanged on every attempt by both
    ''' SendRequestRates variants; it is Nothing after a failed build.
    ''' </summary>
    Private _requestRates As RequestRates
    Private _responseRates As ResponseRates

    ''' <summary>
    ''' Set by GenerateRequestShipment and serialized by SendRequestShipment; CreateLabel checks it
    ''' for Nothing to stop on a failed build.
    ''' </summary>
    Private _requestShipment As RequestShipment
    Private _responseShipment As ResponseShipment

    ''' <summary>
    ''' Holds service titles; a quoted carrier is kept only if its key plus " T1" is in this list,
    ''' so key "99MIN" needs the entry "99MIN T1".
    ''' </summary>
    Public ActiveServices As New List(Of String)

    Private _tokens As New List(Of String)
    ''' <summary>
    ''' Bearer token for the API; the quote senders reload it from the database on each attempt, the
    ''' refresh methods overwrite it, and SendRequestShipment reads it as left by those calls.
    ''' </summary>
    Private _token As String = ""

    ''' <summary>
    ''' Filled in Login with GetErrorsDic("48") and handed to ResponseContainsError; with the first
    ''' constructor it stays an empty dictionary.
    ''' </summary>
    Private _errors As New Dictionary(Of String, (code As String, message As String))

    Public Property ApiCredentials As Dictionary(Of String, String) Implements IGeneralCarrier.ApiCredentials
    Public Property Order As RequiredCarriersProps Implements IGeneralCarrier.Order
    Public Property Sender As TableWarehouse Implements IGeneralCarrier.Sender

    ''' <summary>
    '''     Constructor i, llena por separado al instanciar en MainModule
    ''' </summary>
    ''' <param name="apiCredential"></param>
    ''' <param name="activeServ"></param>
    Sub New(apiCredential As Dictionary(Of String, String), activeServ As List(Of String))
        ' Takes the credential dictionary and service list as given and does not run Login, so the
        ' dictionary must already hold the keys the other methods read, such as UrlQuotes and
        ' ApiComercioId.
        ApiCredentials = apiCredential
        ActiveServices = activeServ
    End Sub

    ''' <summary>
    '''     Constructor ii, autollenado
    ''' </summary>
    Sub New()
        ' Loads credentials, active services and error codes from the database; Order and Sender
        ' still have to be assigned separately.
        Login()
    End Sub

    Private Sub Login()
        Try
            ' Carga los datos de la API T1 a utilizar
            ApiCredentials = New Dictionary(Of String, String)
            ' The CASE maps each configuration name to the key the rest of the class uses; a name
            ' absent from the table leaves its key missing, and the later lookup throws inside the
            ' caller's Try.
            _transientDt = _GetDataTable(New MySqlCommand("
            SELECT 
                CASE 
                    WHEN name = 'ENDPOINT_T1ENVIOS_QUOTE' THEN 'UrlQuotes'
                    WHEN name = 'ENDPOINT_T1ENVIOS_NEW_SHIPMENT' THEN 'UrlShipments'
                    WHEN name = 'ENDPOINT_T1ENVIOS_REFRESH_TOKEN' THEN 'UrlToken'
                    WHEN name = 'USERNAME_T1ENVIOS' THEN 'ApiUser'
                    WHEN name = 'PASSWORD_T1ENVIOS' THEN 'ApiPassword'
                    WHEN name = 'CLIENT_SECRET_T1ENVIOS' THEN 'ApiSecret'
                    WHEN name = 'COMERCIO_ID' THEN 'ApiComercioId'
                END AS title,
	            	value
            FROM (
                SELECT value, name
                FROM m_configuration	
	        	WHERE name IN ('ENDPOINT_T1ENVIOS_QUOTE','ENDPOINT_T1ENVIOS_NEW_SHIPMENT','ENDPOINT_T1ENVIOS_REFRESH_TOKEN','USERNAME_T1ENVIOS','PASSWORD_T1ENVIOS', 'CLIENT_SECRET_T1ENVIOS', 'COMERCIO_ID')
            ) AS subquery;"))
            For Each dr As DataRow In _transientDt.Rows
                ' Dictionary.Add throws on a repeated key, so two rows with the same configuration
                ' name end in the Catch below.
                ApiCredentials.Add(dr("title").ToString(), dr("value").ToString())
            Next

            ' Only services of provider 48 whose status is 1 are loaded; their titles are what
            ' QuoteList matches against.
            _transientDt = _GetDataTable(New MySqlCommand("SELECT title FROM delivery_type WHERE serviceType_status=1 AND id_provider = 48"))
            For Each dr As DataRow In _transientDt.Rows
                ActiveServices.Add(dr("title").ToString())
            Next

            'Carga de errores
            _errors = GetErrorsDic("48")
        Catch ex As Exception
            ' On any failure both become Nothing; later calls then throw on them inside their own
            ' Try blocks and return Nothing or False.
            ApiCredentials = Nothing
            ActiveServices = Nothing
        End Try
    End Sub

    ''' <summary>
    '''     Renueva el token de acceso a la API T1
    ''' </summary>
    Public Sub RefreshToken()
        ' Password-grant token request sent as form fields; any exception is swallowed, leaving
        ' _token and the stored token unchanged.
        Try
            'Headers
            Dim headers As New Dictionary(Of String, String)
            headers.Add("Accept", "application/json")
            headers.Add("Content-Type", "application/x-www-form-urlencoded")

            'Body
            Dim body As New Dictionary(Of String, String)
            body.Add("client_id", "t1envios")
            body.Add("grant_type", "password")
            body.Add("client_secret", ApiCredentials("ApiSecret"))
            body.Add("username", ApiCredentials("ApiUser"))
            body.Add("password", ApiCredentials("ApiPassword"))

            'Envia solicitud
            Dim client = New RestClient(ApiCredentials("UrlToken"))
            Dim request = New RestRequest(Method.POST)
            request.AddHeaders(headers)
            For Each item In body
                request.AddParameter(item.Key, item.Value)
            Next
            ' Keeps RestSharp from switching to multipart, so the parameters go out as a
            ' urlencoded body that matches the Content-Type header.
            request.AlwaysMultipartFormData = False
            Dim response As IRestResponse = client.Execute(request)

            'Guarda la respuesta
            _addRequestTrack(ApiCredentials("UrlToken"), If(response.StatusCode = HttpStatusCode.OK, "[token omitido]", response.Content), "0", Order.sale_order_id, "Merch - Token T1Envios")

            'Almacena el token para el siguiente proceso
            If response.StatusCode = HttpStatusCode.OK Then
                ' The token is written to m_configuration so that SendRequestRates, which rereads
                ' the database before each attempt, picks it up; it is also kept in _token for
                ' SendRequestShipment.
                Dim r = JsonConvert.DeserializeObject(Of Token.ResponseToken)(response.Content)
                Dim cmdToken As New MySqlCommand("UPDATE m_configuration SET value = @value WHERE name = 'TOKEN_T1ENVIOS'")
                cmdToken.Parameters.AddWithValue("@value", r.access_token)
                _InsertUpdateData(cmdToken)
                _token = r.access_token
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns one row per quoted service: flag "False", carrier key plus " T1", service key,
    ''' delivery days, total cost, "T1-" plus quote token, and multipack item. It returns Nothing on
    ''' a block or an error, and an empty list when no carrier passes the filter.
    ''' </summary>
    Public Function QuoteList() As List(Of String()) Implements IGeneralCarrier.QuoteList
        Dim data As New List(Of String())

        Try
            'Bloqueo por cliente
            If Not CarrierIsActive("ACTIVE_CUSTOMERS_T1ENVIOS_MERCH", Order.customer_id) And Order.QuoteByZip = False Then
                Order.QuoteBlock = True
                Return Nothing
            End If

            'Bloque por producto
            If Not ProductIsActive(48, Order.product_id) Then Return Nothing

            'Creacion de cliente request
            GenerateRequestRates()
            ' GenerateRequestRates reports failure only by leaving _requestRates as Nothing.
            If _requestRates Is Nothing Then Return Nothing

            'Envío de request
            _responseRates = SendRequestRates()
            ' Nothing here means two attempts failed or an exception was thrown; the token
            ' handling is inside SendRequestRates.
            If _responseRates Is Nothing Then Return Nothing

            'Genera respuesta a Merchant
            Dim filteredDictionary As Dictionary(Of String, Dictionary(Of String, Servicio)) = _responseRates.detail _
                .Where(Function(d) d.cotizacion IsNot Nothing AndAlso d.cotizacion.servicios IsNot Nothing AndAlso d.cotizacion.servicios.Count > 0 AndAlso ActiveServices.Contains(d.clave & " T1")) _
                .ToDictionary(Function(d) d.clave, Function(d) d.cotizacion.servicios)

            ' The ToDictionary above throws if two details share a clave, which ends in the Catch
            ' and a Nothing result.
            Dim cost As Integer = 0
            Dim totalCost As Integer = 0

            For Each detail In filteredDictionary
                For Each it In detail.Value
                    ' The conversion to Integer rounds any fraction, so a cost of 199.6 becomes
                    ' 200; with Order.Guides = 3 the row shows 600.
                    cost = CType(it.Value.costo_total, Integer)
                    totalCost = CType((cost * Order.Guides), Integer)

                    'Create quote data
                    data.Add(New String() {CStr(False), detail.Key & " T1", it.Key,
                                    CStr(it.Value.dias_entrega), CStr(Double.Parse(totalCost)), String.Format("T1-{0}", it.Value.token), Order.multipack_current_item})

                Next
            Next

            Return data
        Catch ex As Exception
            ' Any failure, including a missing credential key or a null Order field, yields
            ' Nothing instead of a partial list.
            Return Nothing
        End Try
    End Function

    ''' <summary>
    '''     Elabora el objeto envío a pasar al API
    ''' </summary>
    Public Sub GenerateRequestRates()
        ' LabelType 1 or 3 ships from Sender's zip to the customer's and any other type reverses
        ' them. Each dimension is parsed as Double and rounded by CInt, so "2.5" becomes 2 and
        ' "3.5" becomes 4, both by banker's rounding.
        Try
            '----Producción-----
            _requestRates = New RequestRates With {
            .codigo_postal_origen = If(Order.LabelType = 1 Or Order.LabelType = 3, Sender.zipcode, Order.shipping_zipcode),
            .codigo_postal_destino = If(Order.LabelType = 1 Or Order.LabelType = 3, Order.shipping_zipcode, Sender.zipcode),
            .peso = CInt(Double.Parse(_Order.weight)),
            .largo = CInt(Double.Parse(_Order.length)),
            .alto = CInt(Double.Parse(_Order.height)),
            .ancho = CInt(Double.Parse(_Order.width)),
            .dias_embarque = 1,  'Pendiente, usar el dia de hoy o 1
            .seguro = False,  'Pendiente
            .tipo_paquete = 2,
            .valor_paquete = 0,
            .comercio_id = ApiCredentials("ApiComercioId")
        }
        Catch ex As Exception
            ' A bad number or missing credential leaves Nothing, which both QuoteList variants
            ' check before sending.
            _requestRates = Nothing
        End Try
    End Sub

    ''' <summary>
    '''     Envío de la solicitud a la API
    ''' </summary>
    ''' <returns></returns>
    Public Function SendRequestRates() As ResponseRates
        ' Makes at most two attempts and reloads the token from the database before each one, so a
        ' refresh during the first attempt is used by the second.
        Try
            For i = 1 To 2
                _token = _execScalar(New MySqlCommand($"SELECT value FROM m_configuration WHERE name = 'TOKEN_T1ENVIOS'"))
                Dim headers As New Dictionary(Of String, String) From {
                    {"Authorization", String.Format("Bearer {0}", _token)},
                    {"Accept", "application/json"}
                }
                ' The request body is sent as JSON; the request log records that body in place of
                ' the URL.
                Dim response As IRestResponse = _ApiHandler(ApiCredentials("UrlQuotes"), Method.POST, headers, Nothing, JsonConvert.SerializeObject(_requestRates))

                _addRequestTrack(JsonConvert.SerializeObject(_requestRates), response.Content, "0", Order.sale_order_id, "Merch - Cotiza T1Envios")

                Select Case response.StatusCode
                    Case HttpStatusCode.OK
                        Return JsonConvert.DeserializeObject(Of ResponseRates)(response.Content)
                    ' On 401, and on 500 whose body mentions an expired token, it refreshes and
                    ' loops; any other status also loops once but keeps the same token.
                    Case HttpStatusCode.Unauthorized
                        RefreshToken()
                    Case HttpStatusCode.InternalServerError
                        If response.Content.Contains("Expired token") Then
                            RefreshToken()
                        End If
                End Select
            Next
            ' Reached when neither attempt returned 200.
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    '''     Controller entre la generación y el llamado a la API
    ''' </summary>
    ''' <returns></returns>
    Public Function CreateLabel() As Boolean Implements IGeneralCarrier.CreateLabel
        ' One label is made per guide, or per unit of quantity for multipack orders; e.g. Guides =
        ' 3 runs the loop three times.
        Try
            Dim itemSize = If(Order.multipack_items.Count > 0, Integer.Parse(Order.quantity), Order.Guides)
            For i = 1 To itemSize

                'obtiene el token seleccionado
                Order.Token = Order.FinalCarrierId.Replace("T1-", "")

                'valida si es la segunda o mas guia obtiene el token correspondiente
                If i > 1 AndAlso If(Order.multipack_items.Count > 0, Integer.Parse(Order.quantity), Order.Guides) > 1 Then
                    'tiempo para generar guia despues de haber sido generada la primer guia
                    Threading.Thread.Sleep(1000)
                    ' Requotes with the current Order to get a new quote token for this guide; the
                    ' pause keeps the call one second after the previous label.
                    Dim data As List(Of String()) = QuoteList()
                    If data Is Nothing OrElse data.Count < 1 Then
                        ' A failed requote skips this guide only; the loop continues and the
                        ' method can still return True.
                        MsgBox($"Error al crear la guia numero {i}. Intentelo de nuevo.", MsgBoxStyle.Exclamation, "Aviso")
                        Continue For
                    Else
                        If Order.multipack_items.Count > 0 Then
                            ' For multipack orders only rows with the same carrier column and
                            ' service column are kept.
                            data = data.Where(Function(b) b(1) = Order.FinalCarrier AndAlso b(2) = Order.ServiceType).ToList()
                        End If
                        ' Array Contains matches any column equal to FinalCarrier, so without the
                        ' multipack filter the first row of that carrier is taken, whatever its
                        ' service.
                        Dim guide As String() = data.FirstOrDefault(Function(d) d.Contains(Order.FinalCarrier))
                        If guide IsNot Nothing AndAlso guide.Length <> 0 Then
                            ' Column 5 holds "T1-" plus the token, so "T1-abc" gives "abc".
                            Order.Token = guide(5).Replace("T1-", "")
                        Else
                            MsgBox($"Error al crear la guia numero {i}. Intentelo de nuevo.", MsgBoxStyle.Exclamation, "Aviso")
                            Continue For
                        End If
                    End If
                End If

                'Creacion de request de generacion
                GenerateRequestShipment()
                ' Returning False here stops the remaining guides, while guides already registered
                ' in earlier passes stay in the database.
                If _requestShipment Is Nothing Then Return False

                'Envío de solicitud
                Dim responseShipment As ResponseShipment = SendRequestShipment()
                If responseShipment Is Nothing Then Return False

                Dim tracking As String = responseShipment.detail.guia
                Dim labelToPrint As String = responseShipment.detail.file

                '---Registro de rastreo y documentos---

                'Se almacena el carrier_id para registrar la etiqueta.
                Dim cmdCarrier As New MySqlCommand("SELECT carrier_id FROM carrier WHERE carrier_name = @carrierName LIMIT 1;")
                ' Looks up the carrier id by carrier name, falling back to 13 when no row matches;
                ' the id is used for registration, the id 52 branch and returns.
                cmdCarrier.Parameters.AddWithValue("@carrierName", Order.FinalCarrier)
                _transientDt = _GetDataTable(cmdCarrier)
                If _transientDt.Rows.Count <= 0 Then
                    Order.FinalCarrierId = 13  'Paquetería
                Else
                    Order.FinalCarrierId = _transientDt.Rows(0)("carrier_id").ToString()
                End If

                'Register data - caja no suma costos
                Dim perItemCost = Order.AmountQuote / If(Order.multipack_items.Count > 0, (Integer.Parse(Order.quantity) * Order.multipack_items.Count), Order.Guides)
                ' Cost per label is AmountQuote split over all labels, e.g. 600 / 3 guides = 200,
                ' or for multipack 600 / (quantity 2 × 3 items) = 100. The stored procedure
                ' receives it with the tracking number and the base64 label.
                Dim cmdRegister As New MySqlCommand("CALL SP_Creator_RegisterGuides(@saleOrderId, @tracking, @carrierName, @carrierId, @serviceType, @cost, @labelType, @userId, @label, @updateHeader)")
                cmdRegister.Parameters.AddWithValue("@saleOrderId", _Order.sale_order_id)
                cmdRegister.Parameters.AddWithValue("@tracking", tracking)
                cmdRegister.Parameters.AddWithValue("@carrierName", Order.FinalCarrier)
                cmdRegister.Parameters.AddWithValue("@carrierId", Order.FinalCarrierId)
                cmdRegister.Parameters.AddWithValue("@serviceType", Order.ServiceType)
                cmdRegister.Parameters.AddWithValue("@cost", perItemCost)
                cmdRegister.Parameters.AddWithValue("@labelType", Order.LabelType)
                ' The user id is read from the text of a label on the main form.
                cmdRegister.Parameters.AddWithValue("@userId", MDIParent1.UserID_lbl.Text)
                cmdRegister.Parameters.AddWithValue("@label", labelToPrint)
                cmdRegister.Parameters.AddWithValue("@updateHeader", Order.UpdateHeader)
                _InsertUpdateData(cmdRegister)

                '---Asignar número de guía físico en mexico---
                Dim postalNumber = ""
                ' Only for carrier id 52, a second shipping_label_info row is written with the
                ' number read from the label PDF and a cost of '0'; "MEX" is stored when no number
                ' is found.
                If Order.FinalCarrierId = 52 Then
                    postalNumber = ExtractMEXNumFromBase64Pdf(labelToPrint)
                    If String.IsNullOrEmpty(postalNumber) Then
                        postalNumber = "MEX"
                    End If
                    Dim cmdLabelInfo As New MySqlCommand("INSERT INTO shipping_label_info (sale_order_id, tracking_number, carrier_name, service_type, shipment_cost, shipment_type, user_id, date_created, comments) VALUES (@saleOrderId, @tracking, 'EXPRESS T1', @serviceType, '0', @labelType, @userId, NOW(), @comments)")
                    cmdLabelInfo.Parameters.AddWithValue("@saleOrderId", _Order.sale_order_id)
                    cmdLabelInfo.Parameters.AddWithValue("@tracking", postalNumber)
                    cmdLabelInfo.Parameters.AddWithValue("@serviceType", Order.ServiceType)
                    cmdLabelInfo.Parameters.AddWithValue("@labelType", Order.LabelType)
                    cmdLabelInfo.Parameters.AddWithValue("@userId", MDIParent1.UserID_lbl.Text)
                    cmdLabelInfo.Parameters.AddWithValue("@comments", If(Order.multipack_items.Count > 0, "CAJA" & Order.multipack_current_item, ""))
                    _InsertUpdateData(cmdLabelInfo)
                End If

                If Order.multipack_items.Count > 0 Then
                    ' Tags rows of this order that have the API tracking number, so the extra row
                    ' inserted above with the PDF number is updated only if the two numbers are
                    ' equal.
                    Dim cmdComments As New MySqlCommand("UPDATE shipping_label_info SET comments = @comments WHERE sale_order_id = @saleOrderId AND tracking_number = @tracking")
                    cmdComments.Parameters.AddWithValue("@comments", "CAJA " & Order.multipack_current_item)
                    cmdComments.Parameters.AddWithValue("@saleOrderId", Order.sale_order_id)
                    cmdComments.Parameters.AddWithValue("@tracking", tracking)
                    _InsertUpdateData(cmdComments)
                End If

                'Cajas no creada devolucion
                Select Case Order.LabelType
                    ' Type 2 registers a return through CreaDevolucion, taking the product id from
                    ' the text of a field on the sale order detail form.
                    Case 2
                        CreaDevolucion(Order.sale_order_id, 1, 8, Integer.Parse(Order.FinalCarrierId), CInt(SaleOrderDetailForm.ProductIdTXT.Text), tracking, "", 1)
                    Case 3
                        ' Type 3 stores the tracking number on the warranty row; with several
                        ' guides each pass overwrites it, so the last one remains.
                        Dim cmdWarranty As New MySqlCommand("UPDATE sale_order_warranty SET tracking_number = @tracking WHERE sale_order_id = @saleOrderId")
                        cmdWarranty.Parameters.AddWithValue("@tracking", tracking)
                        cmdWarranty.Parameters.AddWithValue("@saleOrderId", Order.sale_order_id)
                        _InsertUpdateData(cmdWarranty)
                End Select

            Next

            ' After the loop the header gets the planned label count, e.g. 2 × 3 = 6, when that
            ' count is at least 2 and UpdateHeader is 1; guides skipped in the loop still count.
            If If(Order.multipack_items.Count > 0, (Integer.Parse(Order.quantity) * Order.multipack_items.Count), Order.Guides) >= 2 And Order.UpdateHeader = 1 Then
                Dim cmdHeader As New MySqlCommand("UPDATE sale_order_header SET multiguia_flag = @multiguia WHERE sale_order_id= @saleOrderId")
                cmdHeader.Parameters.AddWithValue("@multiguia", If(Order.multipack_items.Count > 0, (Integer.Parse(Order.quantity) * Order.multipack_items.Count), Order.Guides))
                cmdHeader.Parameters.AddWithValue("@saleOrderId", Order.sale_order_id)
                _InsertUpdateData(cmdHeader)
            End If

            Return True
        Catch ex As Exception
            ' Any unexpected exception shows a message box and returns False, leaving already
            ' registered guides in place.
            MsgBox("Error al generar la guia: " & ex.Message, MsgBoxStyle.Exclamation, "Aviso")
            Return False
        End Try
    End Function

    ''' <summary>
    '''     Elabora el objeto envío a pasar al API
    ''' </summary>
    Public Sub GenerateRequestShipment()
        Try
            ' The first word becomes the first name and the rest the last names; "w1 w2 w3" gives
            ' "w1" and " w2 w3" with a leading space, and a single word gets last names "N".
            Dim words As String() = _Order.shipping_recipient.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries)
            Dim firstName As String = If(words.Length > 0, words(0), "")
            Dim lastNames As String = ""
            For i As Integer = 0 To words.Length - 1
                If i <> 0 Then
                    lastNames &= " " & words(i)
                End If
            Next
            lastNames = If(String.IsNullOrEmpty(lastNames), "N", lastNames)

            'Excepción por caracteres T1
            Order.comments = If(Order.comments.Length > 25, Order.comments.Substring(0, 25), Order.comments)
            Order.comments = If(String.IsNullOrEmpty(Order.comments), "referencia", Order.comments)
            ' The name, capped at 50 characters, becomes the contents. Below, LabelType 1 or 3
            ' makes Sender the origin and the customer the destination; any other type swaps them,
            ' and fixed literal name, email and number values fill the side the data lacks.
            Order.product_name = If(Order.product_name.Length > 50, Order.product_name.Substring(0, 50), Order.product_name)

            '----Producción-----
            _requestShipment = New RequestShipment With {
                .codificacion = "base64",
                .tipo_documento = "pdf",
                .contenido = _Order.product_name, '--Origen
                .nombre_origen = If(Order.LabelType = 1 Or Order.LabelType = 3, "Ana", firstName),
                .apellidos_origen = If(Order.LabelType = 1 Or Order.LabelType = 3, "Torres", lastNames),
                .email_origen = If(Order.LabelType = 1 Or Order.LabelType = 3, Sender.contact_email, "xxx@email.com"),
                .calle_origen = If(Order.LabelType = 1 Or Order.LabelType = 3, Sender.address_1, Order.shipping_address1),
                .numero_origen = If(Order.LabelType = 1 Or Order.LabelType = 3, "Nave 3", Order.shipping_address2),
                .colonia_origen = If(Order.LabelType = 1 Or Order.LabelType = 3, Sender.address_2, Order.shipping_neighborhood),
                .telefono_origen = If(Order.LabelType = 1 Or Order.LabelType = 3, Sender.contact_phone, Order.shipping_phone),
                .estado_origen = If(Order.LabelType = 1 Or Order.LabelType = 3, Sender.state, Order.shipping_state),
                .municipio_origen = If(Order.LabelType = 1 Or Order.LabelType = 3, Sender.city, Order.shipping_city),
                .referencias_origen = If(Order.LabelType = 1 Or Order.LabelType = 3, "N/A", Order.comments), '--Destino
                .nombre_destino = If(Order.LabelType = 1 Or Order.LabelType = 3, firstName, "Ana"),
                .apellidos_destino = If(Order.LabelType = 1 Or Order.LabelType = 3, lastNames, "Torres"),
                .email_destino = If(Order.LabelType = 1 Or Order.LabelType = 3, "xxx@email.com", Sender.contact_email),
                .calle_destino = If(Order.LabelType = 1 Or Order.LabelType = 3, Order.shipping_address1, Sender.address_1),
                .numero_destino = If(Order.LabelType = 1 Or Order.LabelType = 3, Order.shipping_address2, "Nave 3"),
                .colonia_destino = If(Order.LabelType = 1 Or Order.LabelType = 3, Order.shipping_neighborhood, Sender.address_2),
                .telefono_destino = If(Order.LabelType = 1 Or Order.LabelType = 3, Order.shipping_phone, Sender.contact_phone),
                .estado_destino = If(Order.LabelType = 1 Or Order.LabelType = 3, Order.shipping_state, Sender.state),
                .municipio_destino = If(Order.LabelType = 1 Or Order.LabelType = 3, Order.shipping_city, Sender.city),
                .referencias_destino = If(Order.LabelType = 1 Or Order.LabelType = 3, Order.comments, "N/A"),
                .generar_recoleccion = True,  'Los credenciales de prueba de User aun no hacen esta opción.
                .origen_guia = "t1envios",
                .tiene_notificacion = False,
                .comercio_id = ApiCredentials("ApiComercioId"),
                .nombre_comercio_origen = If(Order.LabelType = 1 Or Order.LabelType = 3, _Sender.company, "N/A"),
                .nombre_comercio_destino = If(Order.LabelType = 1 Or Order.LabelType = 3, "N/A", _Sender.company)
        }
        Catch ex As Exception
            ' CreateLabel sees only the Nothing and returns False; the message box is the user's
            ' only detail.
            MsgBox("Error al generar la petición del pedido: " & ex.Message, MsgBoxStyle.Exclamation, "Aviso")
            _requestShipment = Nothing
        End Try
    End Sub

    ''' <summary>
    '''     Envío de la solicitud a la API
    ''' </summary>
    ''' <returns></returns>
    Public Function SendRequestShipment() As ResponseShipment
        ' Unlike the quote senders it does not reload the token from the database or retry on
        ' expiry; it posts with whatever _token currently holds.
        Try
            Dim headers As New Dictionary(Of String, String) From {
                {"Authorization", String.Format("Bearer {0}", _token)},
                {"Content-Type", "application/json"}
            }

            ' The endpoint holds a "#tokenCotizacion" marker, replaced here by the quote token set
            ' in CreateLabel.
            Dim response As IRestResponse = _ApiHandler(ApiCredentials("UrlShipments").Replace("#tokenCotizacion", Order.Token), Method.POST, headers, Nothing, JsonConvert.SerializeObject(_requestShipment))
            _addRequestTrack(JsonConvert.SerializeObject(_requestShipment), response.Content, "0", Order.sale_order_id, "Merch - Guia T1Envios")

            ' Checks run in order: the loaded error table first, then two no-coverage texts, then
            ' the status code; each failing check returns Nothing.
            If ResponseContainsError(response.Content, _errors) Then Return Nothing

            If response.Content.Contains("SHIPMENTSERVICES.ZIPCODE.NOTAVAILABLE") Or response.Content.Contains("Postal Code does not exist.Please update and try again") Then
                MsgBox("ERROR: Sin cobertura para este codigo postal", MsgBoxStyle.Exclamation, "Aviso")
                Return Nothing
            End If

            ' Either 201 or 200 is taken as success, and the body is parsed as a ResponseShipment.
            If response.StatusCode = HttpStatusCode.Created Or response.StatusCode = HttpStatusCode.OK Then
                Return JsonConvert.DeserializeObject(Of ResponseShipment)(response.Content)
            Else
                MsgBox("Error al mandar la petición del pedido: " & response.Content, MsgBoxStyle.Exclamation, "Aviso")
                Return Nothing
            End If

        Catch ex As Exception
            MsgBox("Error al mandar la petición del pedido: " & ex.Message, MsgBoxStyle.Exclamation, "Aviso")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    '''     Extrae el numero de guia de un PDF, para cambiar la guia en recoleccion
    '''     cuando tiene el trackingCode en numero interno y no el real
    ''' </summary>
    ''' <param name="base64Pdf">String base64 PDF</param>
    ''' <returns>Numero de guia oficial del PDF, bajo el patron 3 letras + 11 caracteres alfanumericos</returns>
    Public Shared Function ExtractMEXNumFromBase64Pdf(ByVal base64Pdf As String) As String
        ' Decodes the base64 label, reads text only from page 1 and returns the first regex match;
        ' it returns Nothing when nothing matches, and also on bad base64 or an unreadable PDF
        ' after a message box.
        Try
            Dim bytes As Byte() = Convert.FromBase64String(base64Pdf)
            Using memoryStream As New MemoryStream(bytes)
                Using reader As New iTextSharp.text.pdf.PdfReader(memoryStream)
                    ' Obtén el texto de la primera página del PDF
                    Dim pdfText As New StringBuilder()
                    Dim strategy As iTextSharp.text.pdf.parser.ITextExtractionStrategy = New iTextSharp.text.pdf.parser.SimpleTextExtractionStrategy()
                    Dim pageText As String = iTextSharp.text.pdf.parser.PdfTextExtractor.GetTextFromPage(reader, 1, strategy)
                    pdfText.Append(pageText)
                    Dim text As String = pdfText.ToString()

                    ' Realiza la extracción del patrón de la guia
                    Dim pattern As String = "[A-Za-z]{3}[A-Za-z0-9]{11}"
                    ' With no word boundaries, any run of three letters followed by 11 letters or
                    ' digits matches, including one inside a longer token; "ABC12345678901"
                    ' matches in full.
                    Dim regex As New Regex(pattern)
                    Dim matches As MatchCollection = regex.Matches(text)
                    If matches.Count > 0 Then
                        ' Retorna el primer match encontrado
                        Return matches(0).Value
                    End If
                End Using
            End Using

            Return Nothing
        Catch ex As Exception
            MsgBox("Error al separar paginas del PDF: " & ex.Message, MsgBoxStyle.Exclamation, "Aviso")
            Return Nothing
        End Try
    End Function

    Public Function StatusT1(tracking, sale_order_id)
        ' Creación de objeto clsConexion para obtener el string de conexion de la BD
        Dim oConexion As New clsConexion()
        Dim cmd = New MySqlCommand

        Try
            ' Obtener el endpoint de rastreo en la BD
            cmd.CommandText = "SELECT `value` FROM m_configuration WHERE `name`='RASTREO_T1ENVIOS'"
            ' The endpoint comes from m_configuration on each call rather than from
            ' ApiCredentials.
            Dim endpoint = _execScalar(cmd)

            ' Reemplazar el valor de la guia a rastrear en el URL
            Dim query = endpoint.Replace("@guia", tracking)

            Dim client = New RestClient(query)
            Dim request = New RestRequest(Method.GET)
            request.AddHeader("Accept", "application/json")
            Dim response As IRestResponse = client.Execute(request)

            ' Actualizar el estado de la entrega
            If response.StatusCode = HttpStatusCode.OK Then
                Dim t1 = JsonConvert.DeserializeObject(Of Services.T1.ResponseTI)(response.Content)
                ' An empty details list gives Nothing here, so the next line throws and the Catch
                ' returns Nothing.
                Dim last As Services.T1.Detail = t1.details.LastOrDefault()
                Dim status As String = last.familia_generica
                ' Actualizar el estado en la base de datos
                cmd.CommandText = "UPDATE sale_order_header SET carrier_shipping_status = @status WHERE sale_order_id = @saleOrderId"
                ' The same command object is reused, with its text replaced and parameters added
                ' for the update.
                cmd.Parameters.AddWithValue("@status", status)
                cmd.Parameters.AddWithValue("@saleOrderId", sale_order_id)

                _InsertUpdateData(cmd)
                Return "OK"
            Else            ' Devuelve un null debido a que no se pudo realizar la actualización del de la entrega.
                Return Nothing
            End If
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

#Region "Tasks"
    ''' <summary>
    ''' Same steps as RefreshToken but awaits the HTTP call; as an Async Sub it cannot be awaited,
    ''' so a caller continues before the token is stored and never sees an error.
    ''' </summary>
    Public Async Sub RefreshTokenAsync()
        Try
            'Headers
            Dim headers As New Dictionary(Of String, String)
            headers.Add("Accept", "application/json")
            headers.Add("Content-Type", "application/x-www-form-urlencoded")

            'Body
            Dim body As New Dictionary(Of String, String)
            body.Add("client_id", "t1envios")
            body.Add("grant_type", "password")
            body.Add("client_secret", ApiCredentials("ApiSecret"))
            body.Add("username", ApiCredentials("ApiUser"))
            body.Add("password", ApiCredentials("ApiPassword"))

            'Envia solicitud
            Dim client = New RestClient(ApiCredentials("UrlToken"))
            Dim request = New RestRequest(Method.POST)
            request.AddHeaders(headers)
            For Each item In body
                request.AddParameter(item.Key, item.Value)
            Next
            request.AlwaysMultipartFormData = False
            ' Only the request is awaited; the database update after it still runs synchronously.
            Dim response As IRestResponse = Await client.ExecuteAsync(request)

            'Guarda la respuesta
            _addRequestTrack(ApiCredentials("UrlToken"), If(response.StatusCode = HttpStatusCode.OK, "[token omitido]", response.Content), "0", Order.sale_order_id, "Merch - Token T1Envios")

            'Almacena el token para el siguiente proceso
            If response.StatusCode = HttpStatusCode.OK Then
                Dim r = JsonConvert.DeserializeObject(Of Token.ResponseToken)(response.Content)
                Dim cmdToken As New MySqlCommand("UPDATE m_configuration SET value = @value WHERE name = 'TOKEN_T1ENVIOS'")
                cmdToken.Parameters.AddWithValue("@value", r.access_token)
                _InsertUpdateData(cmdToken)
                _token = r.access_token
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same flow and row layout as QuoteList, with two changes: 99MIN services are skipped when
    ''' ValidateSize99Min rejects the dimensions, and an eighth column holds the zip code when
    ''' quoting by zip.
    ''' </summary>
    Public Async Function QuoteListAsync() As Task(Of List(Of String())) Implements IGeneralCarrier.QuoteListAsync
        Dim data As New List(Of String())

        Try
            'Bloqueo por cliente
            If Not CarrierIsActive("ACTIVE_CUSTOMERS_T1ENVIOS_MERCH", Order.customer_id) And Order.QuoteByZip = False Then
                Order.QuoteBlock = True
                Return Nothing
            End If

            'Bloqueo por producto
            If Not ProductIsActive(48, Order.product_id) Then Return Nothing

            'Creacion de cliente request
            GenerateRequestRates()
            If _requestRates Is Nothing Then Return Nothing

            'Envío de request
            _responseRates = Await SendRequestRatesAsync()
            If _responseRates Is Nothing Then Return Nothing

            'Genera respuesta a Merchant
            Dim filteredDictionary As Dictionary(Of String, Dictionary(Of String, Servicio)) = _responseRates.detail _
                .Where(Function(d) d.cotizacion IsNot Nothing AndAlso d.cotizacion.servicios IsNot Nothing AndAlso d.cotizacion.servicios.Count > 0 AndAlso ActiveServices.Contains(d.clave & " T1")) _
                .ToDictionary(Function(d) d.clave, Function(d) d.cotizacion.servicios)

            Dim cost As Integer = 0
            Dim totalCost As Integer = 0

            For Each detail In filteredDictionary
                For Each it In detail.Value
                    cost = CType(it.Value.costo_total, Integer)
                    totalCost = CType((cost * Order.Guides), Integer)

                    ' The size check runs per service, but it only matters for the 99MIN key; any
                    ' other carrier is kept whatever the dimensions.
                    If Not ValidateSize99Min(Order.width, Order.height, Order.length) Then
                        If detail.Key = "99MIN" Then
                            Continue For
                        End If
                    End If

                    'Create quote data
                    data.Add(New String() {CStr(False), detail.Key & " T1", it.Key,
                                    CStr(it.Value.dias_entrega), CStr(Double.Parse(totalCost)), String.Format("T1-{0}", it.Value.token), Order.multipack_current_item, If(Order.QuoteByZip, Order.shipping_zipcode, Nothing)})

                Next
            Next

            ' The caller gets Nothing for blocks or errors and a possibly empty list otherwise, as
            ' in QuoteList.
            Return data
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same two-attempt token logic as SendRequestRates, awaiting the HTTP call; a refresh still
    ''' uses the synchronous RefreshToken, which blocks until the new token is stored.
    ''' </summary>
    Public Async Function SendRequestRatesAsync() As Task(Of ResponseRates)
        Try
            For i = 1 To 2
                _token = _execScalar(New MySqlCommand($"SELECT value FROM m_configuration WHERE name = 'TOKEN_T1ENVIOS'"))
                Dim headers As New Dictionary(Of String, String) From {
                    {"Authorization", String.Format("Bearer {0}", _token)},
                    {"Accept", "application/json"}
                }
                Dim response As IRestResponse = Await _ApiHandlerAsync(ApiCredentials("UrlQuotes"), Method.POST, headers, Nothing, JsonConvert.SerializeObject(_requestRates))
                _addRequestTrack(JsonConvert.SerializeObject(_requestRates), response.Content, "0", Order.sale_order_id, "Merch - Cotiza T1Envios")

                Select Case response.StatusCode
                    Case HttpStatusCode.OK
                        Return JsonConvert.DeserializeObject(Of ResponseRates)(response.Content)
                    Case HttpStatusCode.Unauthorized
                        RefreshToken()
                    Case HttpStatusCode.InternalServerError
                        If response.Content.Contains("Expired token") Then
                            RefreshToken()
                        End If
                End Select
            Next
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The Try block is empty and there is no Return on the normal path, so the task completes with
    ''' Nothing.
    ''' </summary>
    Public Async Function GetTrackingStatus() As Task(Of Object) Implements IGeneralCarrier.GetTrackingStatus
        Try
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

#End Region
End Class
