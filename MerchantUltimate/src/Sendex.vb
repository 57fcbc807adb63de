' Gets shipping quotes, books shipments and fetches labels through one carrier's REST API, then
' records the results in the MySQL database and the UI. A quote goes through ValidateSize, which
' checks the parcel limits and fills the size fields. GenerateRequestRates then builds a request
' object held in a field, and SendRequestRates posts it. CreateLabel runs GenerateRequestShipment,
' SendRequestShipment and SendRequestLabel once per label and writes each guide to the database.
' Every call reads the bearer token from ApiCredentials("ApiToken"); RefreshToken replaces it
' after an Unauthorized reply, so the next retry sends the new token. The size fields and request
' fields are shared instance state, so each Generate step must run before its Send step on the
' same instance.
Imports MerchantBLLWinForm.Model
Imports MerchantBLLWPF.WPF.Other
Imports MerchantUltimate.MerchantUltimate.Models.DB
Imports MerchantUltimate.MerchantUltimate.Models.Interfaces
Imports MerchantUltimate.MerchantUltimate.Models.Sendex.Tracking
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

''' <summary>
''' Implements IGeneralCarrier for a single order at a time: Order, Sender and the private fields
''' below all describe the shipment being quoted or labelled.
''' </summary>
Public Class Sendex
    Inherits GeneralCarrier
    Implements IGeneralCarrier

    ''' <summary>
    ''' Holds the endpoint keys UrlToken, UrlQuotes, UrlShipments, UrlLabels and UrlTracking plus
    ''' ApiToken; a missing key throws inside each Try and turns that call into a Nothing or False
    ''' result.
    ''' </summary>
    Public Property ApiCredentials As Dictionary(Of String, String) Implements IGeneralCarrier.ApiCredentials

    Public Property Order As RequiredCarriersProps Implements IGeneralCarrier.Order

    Public Property Sender As TableWarehouse Implements IGeneralCarrier.Sender

    Private _transientDt As DataTable

    ''' <summary>
    ''' Hold the last request built; the Send methods serialize these same objects, so a Send call
    ''' posts whatever its Generate step left, including Nothing after a failed build.
    ''' </summary>
    Private _requestRates As MerchantUltimate.Models.Sendex.Quotes.RequestRates
    Private _requestShipment As MerchantUltimate.Models.Sendex.Shipment.RequestShipment
    Private _requestTracking As MerchantUltimate.Models.Sendex.Tracking.RequestTracking
    Private _requestLabel As MerchantUltimate.Models.Sendex.Label.RequestLabel

    Public ActiveServices As New List(Of String)

    ''' <summary>
    ''' Known error replies loaded by Login for carrier id "10"; SendRequestShipment passes them to
    ''' ResponseContainsError, and with the parameterized constructor the dictionary stays empty.
    ''' </summary>
    Private _errors As New Dictionary(Of String, (message As String, status As String))

    ''' <summary>
    ''' Parcel sizes as strings, written only by ValidateSize; until then they are empty and
    ''' Double.Parse in the Generate methods throws, which the Generate methods catch by clearing
    ''' their request.
    ''' </summary>
    Private _width As String = ""
    Private _height As String = ""
    Private _length As String = ""
    Private _weight As String = ""

    ''' <summary>
    ''' Maps lowercased state names to two-letter codes for the shipment Target; lookups must match
    ''' exactly, accents included, so "queretaro" without the accent falls through to the "DF"
    ''' default.
    ''' </summary>
    Private _provinceCode As New Dictionary(Of String, String) From {
        {"aguascalientes", "AG"},
        {"baja california", "BC"},
        {"baja california sur", "BS"},
        {"campeche", "CM"},
        {"chiapas", "CS"},
        {"chihuahua", "CH"},
        {"ciudad de mexico", "DF"},
        {"coahuila", "CO"},
        {"colima", "CL"},
        {"durango", "DG"},
        {"estado de mexico", "EM"},
        {"guanajuato", "GT"},
        {"guerrero", "GR"},
        {"hidalgo", "HG"},
        {"jalisco", "JA"},
        {"michoacan", "MI"},
        {"morelos", "MO"},
        {"nayarit", "NA"},
        {"nuevo leon", "NL"},
        {"oaxaca", "OA"},
        {"puebla", "PU"},
        {"querétaro", "QE"},
        {"quintana roo", "QR"},
        {"san luis potosí", "SL"},
        {"sinaloa", "SI"},
        {"sonora", "SO"},
        {"tabasco", "TB"},
        {"tamaulipas", "TM"},
        {"tlaxcala", "TL"},
        {"veracruz", "VE"},
        {"yucatan", "YU"},
        {"zacatecas", "ZA"}
    }

    ''' <summary>
    ''' Takes credentials and services from the caller and skips Login, so no error dictionary is
    ''' loaded.
    ''' </summary>
    Public Sub New(apiCredential As Dictionary(Of String, String), activeServ As List(Of String))
        Me.ApiCredentials = apiCredential
        Me.ActiveServices = activeServ
    End Sub

    ''' <summary>
    ''' Loads credentials and known errors from storage; if that fails, ApiCredentials and
    ''' ActiveServices end up Nothing.
    ''' </summary>
    Public Sub New()
        Login()
    End Sub

    ''' <summary>
    ''' A failure in either lookup clears both credentials and services, so later calls throw on
    ''' ApiCredentials and return their failure values.
    ''' </summary>
    Public Sub Login()
        Try
            Me.ApiCredentials = New Dictionary(Of String, String)
            Me.ApiCredentials = Me.GetCredentialsDic("SENDEX")
            _errors = Me.GetErrorsDic("10")
        Catch ex As Exception
            Me.ApiCredentials = Nothing
            Me.ActiveServices = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Posts a form login to UrlToken and, on 200, saves the access token both in the TOKEN_SENDEX
    ''' configuration row and in ApiCredentials("ApiToken"). Any error is swallowed and the old
    ''' token stays in place.
    ''' </summary>
    Public Sub RefreshToken()
        Dim tokenResponse As MerchantUltimate.Models.Sendex.Token.ResponseToken = Nothing

        Try
            Dim _header = New Dictionary(Of String, String) From {
                {"Content-Type", "application/x-www-form-urlencoded"},
                {"Accept", "application/json"}
                }

            Dim _formParams = New Dictionary(Of String, String) From {
                {"username", "<SENDEX_USERNAME>"},
                {"password", "<SENDEX_PASSWORD>"}
            }

            Dim responseApi As RestSharp.IRestResponse = ModelMain._ApiHandler(Me.ApiCredentials("UrlToken"), RestSharp.Method.POST, _header, _formParams, Nothing)
            If responseApi.StatusCode = Net.HttpStatusCode.OK Then
                tokenResponse = JsonConvert.DeserializeObject(Of MerchantUltimate.Models.Sendex.Token.ResponseToken)(responseApi.Content)
                Dim tokenCommand = New MySqlConnector.MySqlCommand("UPDATE m_configuration SET value = @value, date_upd = NOW() where name= 'TOKEN_SENDEX';")
                tokenCommand.Parameters.AddWithValue("@value", tokenResponse.access_token)
                ModelMain._InsertUpdateData(tokenCommand)
                ' The retry loops rebuild their headers from this entry on each pass, so the new
                ' token is sent on the second attempt.
                Me.ApiCredentials("ApiToken") = $"{tokenResponse.access_token}"
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Rejects parcels over 60 in weight, over 200 in any dimension, or over 150 in volume weight,
    ''' and returns False on any parse failure; on success it stores the sizes used by both Generate
    ''' methods.
    ''' </summary>
    Private Function ValidateSize() As Boolean
        Try
            'Peso maximo
            If Double.Parse(Me.Order.weight) > 60 Then
                Return False
            End If
            Dim [dim]() = {Double.Parse(Me.Order.width), Double.Parse(Me.Order.height), Double.Parse(Me.Order.length)}
            'Largo maximo
            If [dim].Where(Function(d) d > 200).Count() >= 1 Then
                Return False
            End If
            'Volumen 
            Dim volume = ((([dim](0) / 100) * ([dim](1) / 100) * ([dim](2) / 100))) * 500
            If volume > 150 Then
                Return False
            End If

            'Asignacion de dimensiones minimas en caso de no haber ninguna configuracion registrada
            _width = If(Double.Parse(Me.Order.width) <= 10, "11", Me.Order.width)
            _height = If(Double.Parse(Me.Order.height) <= 10, "11", Me.Order.height)
            _length = If(Double.Parse(Me.Order.length) <= 10, "11", Me.Order.length)
            _weight = If(Double.Parse(Me.Order.weight) <= 10, "11", Me.Order.weight)

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns a single-row quote list, or Nothing when the customer is blocked, the parcel fails
    ''' the limits, the request cannot be built or the API gives no usable answer.
    ''' </summary>
    Public Function QuoteList() As List(Of String()) Implements IGeneralCarrier.QuoteList
        Dim Quotes = New List(Of String())
        Try
            ' And evaluates both sides; the block applies only when the carrier is inactive for
            ' this customer and the quote is not by zip, and QuoteBlock tells the caller why
            ' Nothing came back.
            If Not Me.CarrierIsActive("ACTIVE_CUSTOMERS_SENDEX_MERCH", Me.Order.customer_id) And Not Me.Order.QuoteByZip Then
                Me.Order.QuoteBlock = True
                Return Nothing
            End If


            If Not Me.ValidateSize() Then
                Return Nothing
            End If

            Me.GenerateRequestRates() ' 1
            If Me._requestRates Is Nothing Then
                Return Nothing
            End If

            Dim responseObject = Me.SendRequestRates() ' 2
            If responseObject Is Nothing Then
                Return Nothing
            End If

            Dim prices = responseObject.Data
            ' Takes the first rate under the "Sendex" key of the first data entry; an empty Data
            ' list yields a zero rate.
            Dim price = prices.Select(Function(x) x("Sendex")(0).rate).FirstOrDefault()
            ' The total covers every guide; for example, a rate of 120 with 3 guides gives 360.
            Dim amountReal = price * Me.Order.Guides
            ' Row layout: selected flag, carrier name, service name, "1", total amount and carrier
            ' id "10", the same id that CreateLabel writes to sale_order_header.
            Quotes.Add({False, "SENDEX", $"{responseObject.Data.Select(Function(x) x("Sendex")(0).service_name).FirstOrDefault()}", "1", amountReal, "10"})

            Return Quotes
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Copies origin and destination zip codes and the floored sizes set by ValidateSize; for
    ''' example, "25.7" is sent as 25.
    ''' </summary>
    Public Sub GenerateRequestRates()
        Try
            _requestRates = New MerchantUltimate.Models.Sendex.Quotes.RequestRates With {
                .Origin = New MerchantUltimate.Models.Sendex.Quotes.Origin With {
                    .zipCodeOrigin = Me.Sender.zipcode
                    },
                .Destination = New MerchantUltimate.Models.Sendex.Quotes.Destination With {
                    .zipCodeDestination = Me.Order.shipping_zipcode
                },
                .parcel = New MerchantUltimate.Models.Sendex.Quotes.Parcel With {
                    .high = Math.Floor(Double.Parse(Me._height)),
                    .length = Math.Floor(Double.Parse(Me._length)),
                    .weigth = Math.Floor(Double.Parse(Me._weight)),
                    .width = Math.Floor(Double.Parse(Me._width))
                }
            }
        Catch ex As Exception
            _requestRates = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Makes at most two attempts; only an Unauthorized reply refreshes the token before the second
    ''' pass, while any other non-200 status simply repeats the same request.
    ''' </summary>
    Public Function SendRequestRates() As MerchantUltimate.Models.Sendex.Quotes.ResponseRates
        Try
            For transactionTry As Integer = 1 To 2
                Dim _headerParams = New Dictionary(Of String, String)()
                _headerParams.Add("Authorization", String.Format("Bearer {0}", ApiCredentials("ApiToken")))
                _headerParams.Add("Content-Type", "application/json")
                _headerParams.Add("Accept", "application/json")

                ' Send petition for get charges
                Dim responseApi As RestSharp.IRestResponse = ModelMain._ApiHandler(ApiCredentials("UrlQuotes"), RestSharp.Method.POST, _headerParams, Nothing, JsonConvert.SerializeObject(Me._requestRates))
                ' Request and response are logged only for a saved order, because quotes by zip
                ' have no sale order id.
                If Not String.IsNullOrEmpty(Me.Order.sale_order_id) Then
                    ModelMain._addRequestTrack(JsonConvert.SerializeObject(Me._requestRates), responseApi.Content, "0", Me.Order.sale_order_id, "Merch - Cotiza Sendex")
                End If
                Select Case responseApi.StatusCode
                    Case Net.HttpStatusCode.OK
                        ' A 200 body containing this text means no service for the route and is
                        ' treated as no quote.
                        If responseApi.Content.Contains("Sendex sin servicio") Then
                            Return Nothing
                        End If
                        Return JsonConvert.DeserializeObject(Of MerchantUltimate.Models.Sendex.Quotes.ResponseRates)(responseApi.Content)
                    Case Net.HttpStatusCode.Unauthorized
                        RefreshToken()
                End Select
            Next

            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Creates one label per loop pass and registers each in the database; a failure mid-way
    ''' returns False, but rows written in earlier passes remain.
    ''' </summary>
    Public Function CreateLabel() As Boolean Implements IGeneralCarrier.CreateLabel
        Try
            ' With multipack items the loop runs quantity times, otherwise once per guide.
            Dim loops As Double = If(Me.Order.multipack_items.Count > 0, Integer.Parse(Me.Order.quantity), Me.Order.Guides)

            For index As Double = 1 To loops
                ' Waits one second before each shipment request, so labels are requested at least
                ' a second apart.
                Threading.Thread.Sleep(1000)

                Me.GenerateRequestShipment() ' 1
                If Me._requestShipment Is Nothing Then Return False

                Dim responseObject = Me.SendRequestShipment() ' 2
                If responseObject Is Nothing Then Return False

                Dim amount As Double = Me.Order.AmountQuote
                ' Splits the quoted total evenly over all labels; for example, 300 over 3 guides
                ' gives 100 each, and with quantity 2 and 3 multipack items the divisor is 6,
                ' giving 50.
                Dim amountReal As Double = amount / If(Me.Order.multipack_items.Count > 0, Integer.Parse(Me.Order.quantity) * Me.Order.multipack_items.Count, Me.Order.Guides)
                ' Uses the first non-null tracking number in the reply; the label request and
                ' every database write below key on it.
                Dim trackingNumber = responseObject.Data.Where(Function(item) item.trackingNumber IsNot Nothing).Select(Function(item) item.trackingNumber).FirstOrDefault()
                Dim base64String = Me.SendRequestLabel(trackingNumber) ' 3
                If String.IsNullOrWhiteSpace(base64String) Then Return False

                ' The stored procedure receives the label bytes as base64 along with the per-label
                ' amount and the user id read from the main form.
                Dim registerCommand = New MySqlConnector.MySqlCommand("CALL SP_Creator_RegisterGuides(@saleOrderId, @trackingNumber,'SENDEX','10',@serviceType,@amount, @labelType, @userId,@label, @updateHeader)")
                registerCommand.Parameters.AddWithValue("@saleOrderId", Me.Order.sale_order_id)
                registerCommand.Parameters.AddWithValue("@trackingNumber", trackingNumber)
                registerCommand.Parameters.AddWithValue("@serviceType", Me.Order.ServiceType)
                registerCommand.Parameters.AddWithValue("@amount", amountReal)
                registerCommand.Parameters.AddWithValue("@labelType", Me.Order.LabelType)
                registerCommand.Parameters.AddWithValue("@userId", MDIParent1.UserID_lbl.Text)
                registerCommand.Parameters.AddWithValue("@label", base64String)
                registerCommand.Parameters.AddWithValue("@updateHeader", Me.Order.UpdateHeader)
                ModelMain._InsertUpdateData(registerCommand)

                ' count_label records progress as index over Guides, for example CM(2/3) on the
                ' second of three guides; the tracking number on the header is overwritten with
                ' each new label.
                Dim headerCommand = New MySqlConnector.MySqlCommand($"UPDATE sale_order_header SET count_label = 'CM({index}/{Me.Order.Guides})', tracking_number = @trackingNumber, shipment_provider = 'SENDEX', carrier_id = '10' WHERE sale_order_id = @saleOrderId")
                headerCommand.Parameters.AddWithValue("@trackingNumber", trackingNumber)
                headerCommand.Parameters.AddWithValue("@saleOrderId", Me.Order.sale_order_id)
                ModelMain._InsertUpdateData(headerCommand)

                ' Multipack labels get a box comment so the rows for one order can be told apart.
                If Me.Order.multipack_items.Count > 0 Then
                    Dim labelInfoCommand = New MySqlConnector.MySqlCommand("UPDATE shipping_label_info SET comments = @comments WHERE sale_order_id = @saleOrderId AND tracking_number = @trackingNumber")
                    labelInfoCommand.Parameters.AddWithValue("@comments", $"CAJA {Me.Order.multipack_current_item}")
                    labelInfoCommand.Parameters.AddWithValue("@saleOrderId", Me.Order.sale_order_id)
                    labelInfoCommand.Parameters.AddWithValue("@trackingNumber", trackingNumber)
                    ModelMain._InsertUpdateData(labelInfoCommand)
                End If

                ' Shows the latest tracking number in the open order form.
                SaleOrderDetailForm.TrackingNumberTxt.Text = trackingNumber

            Next

            ' Marks the order as multi-guide with the total label count, only when there are at
            ' least two labels and the header is meant to be updated.
            If (If(Me.Order.multipack_items.Count > 0, Integer.Parse(Me.Order.quantity) * Me.Order.multipack_items.Count, Me.Order.Guides) >= 2) And Me.Order.UpdateHeader = 1 Then
                Dim multiguideCommand = New MySqlConnector.MySqlCommand($"UPDATE sale_order_header SET multiguia_flag = {If(Me.Order.multipack_items.Count > 0, Integer.Parse(Me.Order.quantity) * Me.Order.multipack_items.Count, Me.Order.Guides)} WHERE sale_order_id= @saleOrderId")
                multiguideCommand.Parameters.AddWithValue("@saleOrderId", Me.Order.sale_order_id)
                ModelMain._InsertUpdateData(multiguideCommand)
            End If

            Return True
        Catch ex As Exception
            MsgBox("Error al generar la guia: " + ex.Message, MsgBoxStyle.Exclamation, "Aviso")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds the shipment request from Sender, Order and the ValidateSize fields, and changes
    ''' Order.shipping_state and Order.comments in place. On error it shows a message and leaves the
    ''' request Nothing.
    ''' </summary>
    Public Sub GenerateRequestShipment()

        Try
            ' Turns a bare "mexico" into "estado de mexico" so the province lookup below finds EM
            ' and not the DF default.
            Me.Order.shipping_state = If(Me.Order.shipping_state.ToLower() = "mexico", "estado de mexico", Me.Order.shipping_state)
            ' An empty or one-character reference is replaced with "Referencia:".
            Me.Order.comments = If(String.IsNullOrEmpty(Me.Order.comments) OrElse Me.Order.comments.Length = 1, "Referencia:", Me.Order.comments)
            ' Origin city, suburb, number, tax id and province code are fixed values, while
            ' company, contact and street come from Sender; parcel_id 6 is the same value the
            ' label and tracking requests send.
            _requestShipment = New MerchantUltimate.Models.Sendex.Shipment.RequestShipment() With {
            .Origin = New MerchantUltimate.Models.Sendex.Shipment.Origin With {
                    .city = "Ciudad Ejemplo",
                    .company = Sender.company,
                    .country = "Mexico",
                    .name = Sender.contact_name,
                    .email = Sender.contact_email,
                    .rfc = "AAA010101AAA",
                    .phone = Sender.contact_phone,
                    .reference = Order.sale_order_id,
                    .state = Sender.state,
                    .street = Sender.address_1,
                    .externalNumber = "Bodega 7",
                    .suburb = "Colonia Ejemplo",
                    .CP = Sender.zipcode,
                    .stateOrProvinceCode = "EM"
                },
            .Parcel = New MerchantUltimate.Models.Sendex.Shipment.Parcel With {
                    .high = Math.Floor(Double.Parse(Me._height)),
                    .length = Math.Floor(Double.Parse(Me._length)),
                    .weigth = Math.Floor(Double.Parse(Me._weight)),
                    .width = Math.Floor(Double.Parse(Me._width))
                },
            .reference = Me.Order.sale_order_id,
            .desciptionContent = Me.Order.product_name,
            .value = "0",
            .Target = New MerchantUltimate.Models.Sendex.Shipment.Target() With {
                    .city = Me.Order.shipping_city,
                    .suburb = Me.Order.shipping_neighborhood,
                    .company = Me.Order.shipping_recipient,
                    .country = "Mexico",
                    .name = Me.Order.shipping_recipient,
                    .email = "email@mail.com",
                    .rfc = "XAXX010101000",
                    .phone = Me.Order.shipping_phone,
                    .reference = Me.Order.comments,
                    .state = Me.Order.shipping_state,
                    .street = Me.Order.shipping_address1,
                    .externalNumber = Me.Order.shipping_address2,
                    .internalNumber = Me.Order.shipping_address2,
                    .CP = Me.Order.shipping_zipcode
                },
            .Service = New MerchantUltimate.Models.Sendex.Shipment.Service With {
                    .parcel_id = "6",
                    .service_code = "3"
                }
            }
            ' Looks up the lowercased state name; any name not in the map is sent as "DF".
            Dim calcProvince As String = ""
            If Me._provinceCode.TryGetValue(Me.Order.shipping_state.ToLower(), calcProvince) Then
                Me._requestShipment.Target.stateOrProvinceCode = calcProvince
            Else
                Me._requestShipment.Target.stateOrProvinceCode = "DF"
            End If
        Catch ex As Exception
            MsgBox("Error al generar la petición:  " + ex.Message, MsgBoxStyle.Exclamation, "Aviso")
            _requestShipment = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Posts the shipment with up to two attempts and always logs it against the sale order.
    ''' </summary>
    Public Function SendRequestShipment() As MerchantUltimate.Models.Sendex.Shipment.Response.ResponseShipment
        Try
            For transactionTry As Integer = 1 To 2
                Dim _headerParams = New Dictionary(Of String, String)()
                _headerParams.Add("Authorization", String.Format("Bearer {0}", ApiCredentials("ApiToken")))
                _headerParams.Add("Content-Type", "application/json")
                _headerParams.Add("Accept", "application/json")

                Dim responseApi As RestSharp.IRestResponse = ModelMain._ApiHandler(ApiCredentials("UrlShipments"), RestSharp.Method.POST, _headerParams, Nothing, JsonConvert.SerializeObject(Me._requestShipment))
                ModelMain._addRequestTrack(JsonConvert.SerializeObject(Me._requestShipment), responseApi.Content, "0", Order.sale_order_id, "Merch - Guia Sendex")
                'Valida error del response
                If ResponseContainsError(responseApi.Content, Me._errors) Then
                    Return Nothing
                End If
                Select Case responseApi.StatusCode
                    Case Net.HttpStatusCode.OK
                        ' An expired token can arrive with status 200, so the body is checked as
                        ' well and the token refreshed before the second pass.
                        If responseApi.Content.Contains("Access token expired") Then
                            Me.RefreshToken()
                        Else
                            Return JsonConvert.DeserializeObject(Of MerchantUltimate.Models.Sendex.Shipment.Response.ResponseShipment)(responseApi.Content)
                        End If

                    Case Net.HttpStatusCode.Unauthorized
                        Me.RefreshToken()
                End Select
            Next

            Return Nothing
        Catch ex As Exception
            MsgBox("Error al mandar la petición: " + ex.Message, MsgBoxStyle.Exclamation, "Aviso")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Requests the label for one tracking number in a single attempt with no token refresh, and
    ''' returns the raw reply bytes as base64, or Nothing on any non-200 reply.
    ''' </summary>
    Public Function SendRequestLabel(trackingNumber As String) As String
        Try
            Dim responseApi As RestSharp.IRestResponse
            Dim _headerParams = New Dictionary(Of String, String)()
            _headerParams.Add("Authorization", String.Format("Bearer {0}", ApiCredentials("ApiToken")))
            _headerParams.Add("Content-Type", "application/json")

            Me._requestLabel = New MerchantUltimate.Models.Sendex.Label.RequestLabel() With {
                .parcel_id = 6,
                .trackingNumer = trackingNumber
            }
            responseApi = ModelMain._ApiHandler(ApiCredentials("UrlLabels"), RestSharp.Method.POST, _headerParams, Nothing, JsonConvert.SerializeObject(Me._requestLabel))

            ModelMain._addRequestTrack(JsonConvert.SerializeObject(Me._requestLabel), responseApi.Content, "0", Order.sale_order_id, "Merch - Etiqueta Sendex")
            If responseApi.StatusCode = Net.HttpStatusCode.OK Then
                Return Convert.ToBase64String(responseApi.RawBytes)
            End If

            Return Nothing
        Catch ex As Exception
            MsgBox("Error al mandar la petición: " + ex.Message, MsgBoxStyle.Exclamation, "Aviso")
            Return Nothing
        End Try
    End Function

#Region "ASYNC METHODS"
    ''' <summary>
    ''' Same steps as RefreshToken, but as an Async Sub it returns to its caller at the first Await;
    ''' the token is stored only when the request completes, and errors are swallowed.
    ''' </summary>
    Public Async Sub RefreshTokenAsync()
        Dim tokenResponse As MerchantUltimate.Models.Sendex.Token.ResponseToken = Nothing

        Try
            Dim _header = New Dictionary(Of String, String) From {
                {"Content-Type", "application/x-www-form-urlencoded"},
                {"Accept", "application/json"}
                }

            Dim _formParams = New Dictionary(Of String, String) From {
                {"username", "<SENDEX_USERNAME>"},
                {"password", "<SENDEX_PASSWORD>"}
            }

            Dim responseApi = Await ModelMain._ApiHandlerAsync(Me.ApiCredentials("UrlToken"), RestSharp.Method.POST, _header, _formParams, Nothing)
            If responseApi.StatusCode = Net.HttpStatusCode.OK Then
                tokenResponse = JsonConvert.DeserializeObject(Of MerchantUltimate.Models.Sendex.Token.ResponseToken)(responseApi.Content)
                Dim tokenCommand = New MySqlConnector.MySqlCommand("UPDATE m_configuration SET value = @value, date_upd = NOW() where name= 'TOKEN_SENDEX';")
                tokenCommand.Parameters.AddWithValue("@value", tokenResponse.access_token)
                ModelMain._InsertUpdateData(tokenCommand)
                Me.ApiCredentials("ApiToken") = $"{tokenResponse.access_token}"
            End If
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Same flow as QuoteList, plus a product activation check for carrier 10, and each row carries
    ''' two more values: the current multipack item and, for zip quotes, the destination zip code.
    ''' </summary>
    Public Async Function QuoteListAsync() As Task(Of List(Of String())) Implements IGeneralCarrier.QuoteListAsync
        Dim Quotes = New List(Of String())
        Try
            If Not Me.CarrierIsActive("ACTIVE_CUSTOMERS_SENDEX_MERCH", Me.Order.customer_id) And Not Me.Order.QuoteByZip Then
                Me.Order.QuoteBlock = True
                Return Nothing
            End If
            ' A product not enabled for this carrier gets no quote, and QuoteBlock is left
            ' unchanged.
            If Not Me.ProductIsActive(10, Me.Order.product_id) Then
                Return Nothing
            End If

            If Not Me.ValidateSize() Then
                Return Nothing
            End If

            Me.GenerateRequestRates() ' 1
            If Me._requestRates Is Nothing Then
                Return Nothing
            End If

            Dim responseObject = Await Me.SendRequestRatesAsync() ' 2
            If responseObject Is Nothing Then
                Return Nothing
            End If

            Dim prices = responseObject.Data
            Dim price = prices.Select(Function(x) x("Sendex")(0).rate).FirstOrDefault()
            Dim amountReal = price * Me.Order.Guides

            Quotes.Add({False, "SENDEX", $"{responseObject.Data.Select(Function(x) x("Sendex")(0).service_name).FirstOrDefault()}", "1", amountReal, "10", Me.Order.multipack_current_item, If(Me.Order.QuoteByZip, Me.Order.shipping_zipcode, Nothing)})

            Return Quotes
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Async form of SendRequestRates with the same two-attempt rule; on Unauthorized it calls the
    ''' synchronous RefreshToken, so the token is in place before the second pass.
    ''' </summary>
    Public Async Function SendRequestRatesAsync() As Task(Of MerchantUltimate.Models.Sendex.Quotes.ResponseRates)
        Try
            For transactionTry As Integer = 1 To 2
                Dim _headerParams = New Dictionary(Of String, String)()
                _headerParams.Add("Authorization", String.Format("Bearer {0}", ApiCredentials("ApiToken")))
                _headerParams.Add("Content-Type", "application/json")
                _headerParams.Add("Accept", "application/json")

                ' Send petition for get charges
                Dim responseApi = Await ModelMain._ApiHandlerAsync(ApiCredentials("UrlQuotes"), RestSharp.Method.POST, _headerParams, Nothing, JsonConvert.SerializeObject(Me._requestRates))
                If Not String.IsNullOrEmpty(Me.Order.sale_order_id) Then
                    ModelMain._addRequestTrack(JsonConvert.SerializeObject(Me._requestRates), responseApi.Content, "0", Me.Order.sale_order_id, "Merch - Cotiza Sendex")
                End If
                Select Case responseApi.StatusCode
                    Case Net.HttpStatusCode.OK
                        If responseApi.Content.Contains("Sendex sin servicio") Then
                            Return Nothing
                        End If
                        Return JsonConvert.DeserializeObject(Of MerchantUltimate.Models.Sendex.Quotes.ResponseRates)(responseApi.Content)
                    Case Net.HttpStatusCode.Unauthorized
                        RefreshToken()
                End Select
            Next

            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Posts one tracking request for Order.tracking_number with no retry or token refresh and
    ''' returns the reply parsed as a JObject. A body that is not JSON, or any other failure, yields
    ''' Nothing.
    ''' </summary>
    Public Async Function GetTrackingStatus() As Task(Of Object) Implements IGeneralCarrier.GetTrackingStatus
        Try
            Me._requestTracking = New MerchantUltimate.Models.Sendex.Tracking.RequestTracking() With {
                .parcel_id = 6,
                .trackingNumer = Me.Order.tracking_number
            }

            Dim _headerParams = New Dictionary(Of String, String)()
            _headerParams.Add("Authorization", String.Format("Bearer {0}", ApiCredentials("ApiToken")))
            _headerParams.Add("Content-Type", "application/json")
            _headerParams.Add("Accept", "application/json")


            ' The log entry is written only when a sale order id exists, and uses its own label
            ' text to tell tracking calls apart from quote and label calls.
            Dim responseApi = Await ModelMain._ApiHandlerAsync(ApiCredentials("UrlTracking"), RestSharp.Method.POST, _headerParams, Nothing, JsonConvert.SerializeObject(Me._requestTracking))
            If Not String.IsNullOrEmpty(Me.Order.sale_order_id) Then
                ModelMain._addRequestTrack(JsonConvert.SerializeObject(Me._requestTracking), responseApi.Content, "0", Me.Order.sale_order_id, "Merch - Rastreo AMPM")
            End If


            'Procesa la informacion de la respuesta para el tracking
            Return Newtonsoft.Json.Linq.JObject.Parse(responseApi.Content)

        Catch ex As Exception
            Return Nothing
        End Try

    End Function
#End Region

End Class
