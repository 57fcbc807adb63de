Imports MerchantUltimate.MerchantUltimate.Models.DB
Imports MerchantUltimate.MerchantUltimate.Models.Interfaces

''' <summary>
''' SrEnvios (Skydropx, carrier 13): cotiza con las paqueterias de sr_envios_providers, crea el
''' envio, compra la etiqueta de la tarifa elegida y rastrea. Credenciales SRENVIOS: ApiToken,
''' UrlQuotes, UrlShipments, UrlLabels, UrlTracking (con "#trackingNumber").
''' </summary>
Public Class SrEnvios
    Inherits GeneralCarrier
    Implements IGeneralCarrier

    ''' <summary>
    ''' Filled from the SRENVIOS credentials by Login. Every request reads ApiToken and one Url key
    ''' from it, so a failed Login leaves Nothing and later calls end in their own Catch blocks.
    ''' </summary>
    Public Property ApiCredentials As Dictionary(Of String, String) Implements IGeneralCarrier.ApiCredentials
    ''' <summary>
    ''' Order and Sender must be set before quoting or labeling; the direction of each shipment is
    ''' derived from Order.LabelType.
    ''' </summary>
    Public Property Order As RequiredCarriersProps Implements IGeneralCarrier.Order
    Public Property Sender As TableWarehouse Implements IGeneralCarrier.Sender

    Private _requestRates As MerchantUltimate.Models.SrEnvios.Quotes.RequestRates
    Private _requestShipment As MerchantUltimate.Models.SrEnvios.Shipment.RequestShipment

    ''' <summary>
    ''' Error definitions for carrier "13", loaded by Login and passed to ResponseContainsError. It
    ''' stays empty if loading the credentials throws first.
    ''' </summary>
    Private _errors As New Dictionary(Of String, (String, String))

    Public Sub New()
        ' Credentials and error definitions are loaded once per instance, at construction.
        Login()
    End Sub

    Private Sub Login()
        Try
            ApiCredentials = GetCredentialsDic("SRENVIOS")
            _errors = GetErrorsDic("13")
        Catch ex As Exception
            ApiCredentials = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Built anew for each call, so the next request picks up the current ApiToken.
    ''' </summary>
    Private Function Headers() As Dictionary(Of String, String)
        Return New Dictionary(Of String, String) From {
            {"Authorization", $"Bearer {ApiCredentials("ApiToken")}"},
            {"Content-Type", "application/json"}
        }
    End Function

#Region "Quotes"
    Public Sub GenerateRequestRates()
        Try
            ' Label types 1 and 3 ship from the warehouse to the customer. Any other type swaps
            ' the zip codes, so a return is quoted from the customer's zip to the warehouse.
            Dim isForward As Boolean = Order.LabelType = 1 OrElse Order.LabelType = 3
            _requestRates = New MerchantUltimate.Models.SrEnvios.Quotes.RequestRates With {
                .zip_from = If(isForward, Sender.zipcode, Order.shipping_zipcode),
                .zip_to = If(isForward, Order.shipping_zipcode, Sender.zipcode),
                .parcel = New MerchantUltimate.Models.SrEnvios.Quotes.Parcel With {
                    .weight = Order.weight, .height = Order.height, .width = Order.width, .length = Order.length}
            }
        Catch ex As Exception
            ' A failed build leaves Nothing, which QuoteList and QuoteListAsync treat as no quote.
            _requestRates = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Una fila por tarifa de una paqueteria de sr_envios_providers: {False, paqueteria, servicio,
    ''' dias, total × guias, "13", caja, codigo postal de la cotizacion por CP}.
    ''' </summary>
    Private Function ReadRates(response As RestSharp.IRestResponse) As List(Of String())
        ' Nothing means no quote: a missing or non-200 response, or no rate left after the
        ' provider filter.
        If response Is Nothing OrElse response.StatusCode <> Net.HttpStatusCode.OK Then Return Nothing
        Dim responseRates = Newtonsoft.Json.JsonConvert.DeserializeObject(Of List(Of MerchantUltimate.Models.SrEnvios.Quotes.ResponseRates))(response.Content)

        Dim rates As New List(Of String())
        For Each tarifa In responseRates
            ' Each returned provider is looked up in sr_envios_providers, and a rate is skipped
            ' when the lookup returns Nothing.
            Dim providerCmd As New MySqlConnector.MySqlCommand("SELECT * FROM sr_envios_providers WHERE provider=@provider")
            providerCmd.Parameters.AddWithValue("@provider", tarifa.provider)
            If _GetDataTable(providerCmd) Is Nothing Then Continue For
            ' The price is multiplied by the guide count, so "120.5" with 2 guides gives "241".
            ' Box and zip travel along for the caller, while fillDataGridView keeps only as many
            ' values as the grid has columns; "13" lands in the id_rate column.
            rates.Add(New String() {False, tarifa.provider, tarifa.service_level_name, CStr(tarifa.days), CStr(Double.Parse(tarifa.total_pricing) * Order.Guides), "13",
                                    Order.multipack_current_item, If(Order.QuoteByZip, Order.shipping_zipcode, Nothing)})
        Next
        If rates.Count <= 0 Then Return Nothing
        Return rates
    End Function

    Public Function QuoteList() As List(Of String()) Implements IGeneralCarrier.QuoteList
        Try
            ' CanQuote gates quoting with this customers key and carrier 13. Any exception,
            ' including missing credentials, yields Nothing.
            If Not CanQuote(Order, "ACTIVE_CUSTOMERS_SRENVIOS_MERCH", 13) Then Return Nothing
            GenerateRequestRates()
            If _requestRates Is Nothing Then Return Nothing
            Return ReadRates(PostRequest(Order, ApiCredentials("UrlQuotes"), Headers(), _requestRates, "Merch - Cotiza SrEnvios"))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Async Function QuoteListAsync() As Task(Of List(Of String())) Implements IGeneralCarrier.QuoteListAsync
        Try
            If Not CanQuote(Order, "ACTIVE_CUSTOMERS_SRENVIOS_MERCH", 13) Then Return Nothing
            GenerateRequestRates()
            If _requestRates Is Nothing Then Return Nothing
            ' Same steps as QuoteList, with only the HTTP post awaited.
            Return ReadRates(Await PostRequestAsync(Order, ApiCredentials("UrlQuotes"), Headers(), _requestRates, "Merch - Cotiza SrEnvios"))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
#End Region

#Region "Shipment"
    ''' <summary>
    ''' With warehouse True the address is the Sender; otherwise it is the order's recipient, whose
    ''' name also fills company and whose email is fixed. The AddressFrom constraint lets one
    ''' builder also produce AddressTo. address2 joins address2 and the neighborhood and is trimmed,
    ''' so an empty address2 with "Centro" gives "Centro".
    ''' </summary>
    Private Function Address(Of T As {MerchantUltimate.Models.SrEnvios.Shipment.AddressFrom, New})(warehouse As Boolean) As T
        If warehouse Then
            Return New T With {
                .name = Sender.contact_name, .company = Sender.company, .phone = Sender.contact_phone, .email = Sender.contact_email,
                .address1 = Sender.address_1, .address2 = Sender.address_2, .city = Sender.city, .province = Sender.state,
                .zip = Sender.zipcode, .country = "MX"
            }
        End If
        Return New T With {
            .name = Order.shipping_recipient, .company = Order.shipping_recipient, .phone = Order.shipping_phone, .email = "xxx@email.com",
            .address1 = Order.shipping_address1, .address2 = $"{Order.shipping_address2} {Order.shipping_neighborhood}".Trim(),
            .city = Order.shipping_city, .province = Order.shipping_state, .zip = Order.shipping_zipcode, .country = "MX"
        }
    End Function

    Public Sub GenerateRequestShipment()
        Try
            ' Tipo 1 y 3: del almacen al cliente; tipo 2 (devolucion): del cliente al almacen.
            Dim isForward As Boolean = Order.LabelType = 1 OrElse Order.LabelType = 3
            ' In a forward shipment the destination is the customer, with the order comments as
            ' reference. In a return the destination is the warehouse, with an empty reference,
            ' and the origin is the customer.
            Dim addressTo = Address(Of MerchantUltimate.Models.SrEnvios.Shipment.AddressTo)(Not isForward)
            addressTo.reference = If(isForward, Order.comments, "")
            addressTo.contents = Order.product_name
            ' Sizes and weight are rounded up to whole centimetres and kilograms, so "2.3" becomes
            ' 3. A non-numeric value throws, shows the message and leaves Nothing.
            _requestShipment = New MerchantUltimate.Models.SrEnvios.Shipment.RequestShipment With {
                .address_from = Address(Of MerchantUltimate.Models.SrEnvios.Shipment.AddressFrom)(isForward),
                .address_to = addressTo,
                .parcels = New List(Of MerchantUltimate.Models.SrEnvios.Shipment.Parcel) From {
                    New MerchantUltimate.Models.SrEnvios.Shipment.Parcel With {
                        .weight = Math.Ceiling(Double.Parse(Order.weight)), .distance_unit = "CM", .mass_unit = "KG",
                        .height = Math.Ceiling(Double.Parse(Order.height)), .width = Math.Ceiling(Double.Parse(Order.width)),
                        .length = Math.Ceiling(Double.Parse(Order.length))}},
                .consignment_note_class_code = Order.category_id,
                .consignment_note_packaging_code = "4G"
            }
        Catch ex As Exception
            MsgBox("Error al generar la petición:  " & ex.Message, vbExclamation + vbOKOnly, "Aviso")
            _requestShipment = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Por cada guia (Guides): crea el envio, toma de sus tarifas (included) la de la paqueteria y
    ''' servicio elegidos en la cotizacion (FinalCarrier, ServiceType), compra su etiqueta y baja el
    ''' PDF de label_url.
    ''' </summary>
    Public Function CreateLabel() As Boolean Implements IGeneralCarrier.CreateLabel
        Try
            Dim labels As New Dictionary(Of String, String)
            ' Each guide repeats the full cycle with the same request: create the shipment, pick
            ' the rate, buy the label and download the PDF. RegisterGuides runs only when every
            ' iteration succeeds; any early Return False skips it.
            For x As Integer = 1 To CInt(Order.Guides)
                GenerateRequestShipment()
                If _requestShipment Is Nothing Then Return False

                Dim body As String = Newtonsoft.Json.JsonConvert.SerializeObject(_requestShipment)
                Dim rShipment As RestSharp.IRestResponse = _ApiHandler(ApiCredentials("UrlShipments"), RestSharp.Method.POST, Headers(), Nothing, body)
                _addRequestTrack(body, rShipment.Content, "0", Order.sale_order_id, "Merch - Guia SrEnvios")
                ' ResponseContainsError, with the carrier's error table, decides failure from the
                ' response body.
                If ResponseContainsError(rShipment.Content, _errors) Then Return False

                Dim shipment = Newtonsoft.Json.JsonConvert.DeserializeObject(Of MerchantUltimate.Models.SrEnvios.Shipment.ResponseShipment)(rShipment.Content)
                ' The rate must match both the provider and the service name chosen from the quote
                ' grid, and the first match is used.
                Dim rate = shipment.included.FirstOrDefault(Function(i) i.attributes IsNot Nothing AndAlso
                                                                   i.attributes.provider = Order.FinalCarrier AndAlso
                                                                   i.attributes.service_level_name = Order.ServiceType)
                If rate Is Nothing Then
                    MsgBox($"Error al generar la guia: sin tarifa {Order.FinalCarrier} {Order.ServiceType}", vbExclamation + vbOKOnly, "Aviso")
                    Return False
                End If

                Dim requestLabel As New MerchantUltimate.Models.SrEnvios.Label.RequestLabel With {.rate_id = CInt(rate.id), .label_format = "pdf"}
                body = Newtonsoft.Json.JsonConvert.SerializeObject(requestLabel)
                Dim rLabel As RestSharp.IRestResponse = _ApiHandler(ApiCredentials("UrlLabels"), RestSharp.Method.POST, Headers(), Nothing, body)
                _addRequestTrack(body, rLabel.Content, "0", Order.sale_order_id, "Merch - Etiqueta SrEnvios")
                If ResponseContainsError(rLabel.Content, _errors) Then Return False

                Dim label = Newtonsoft.Json.JsonConvert.DeserializeObject(Of MerchantUltimate.Models.SrEnvios.Label.ResponseLabel)(rLabel.Content).data.attributes
                ' The PDF is fetched from label_url with the same bearer headers. Its bytes are
                ' stored as Base64 under the tracking number, so a repeated tracking number makes
                ' Add throw into the Catch.
                Dim pdf As RestSharp.IRestResponse = _ApiHandler(label.label_url, RestSharp.Method.GET, Headers())
                If pdf.StatusCode <> Net.HttpStatusCode.OK Then Return False
                labels.Add(label.tracking_number, Convert.ToBase64String(pdf.RawBytes))
            Next
            If labels.Count <= 0 Then Return False

            RegisterGuides(Order, Order.FinalCarrier, "13", labels)
            Return True
        Catch ex As Exception
            MsgBox("Error al generar la guia: " & ex.Message, vbExclamation + vbOKOnly, "Aviso")
            Return False
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Los eventos de la guia como arreglo JSON ({fecha, hora, status}); Nothing si no contesta un
    ''' arreglo.
    ''' </summary>
    Public Async Function GetTrackingStatus() As Task(Of Object) Implements IGeneralCarrier.GetTrackingStatus
        Try
            ' The configured tracking URL contains "#trackingNumber", which is replaced with the
            ' order's tracking number.
            Dim response As RestSharp.IRestResponse = Await _ApiHandlerAsync(ApiCredentials("UrlTracking").Replace("#trackingNumber", Order.tracking_number),
                                                                             RestSharp.Method.GET, Headers())
            ' The exchange is logged only when a sale order id is known, so lookups without an
            ' order leave no track.
            If Not String.IsNullOrEmpty(Order.sale_order_id) Then _addRequestTrack(Order.tracking_number, response.Content, "0", Order.sale_order_id, "Merch - Rastreo SrEnvios")
            ' JArray.Parse throws when the body is not a JSON array, and the Catch turns that into
            ' Nothing.
            Return Newtonsoft.Json.Linq.JArray.Parse(response.Content)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
End Class
