' Quotes, books and tracks shipments with the 99 Minutos courier API for a sale order, and stores
' the resulting guides in the MySQL database. Quoting builds a rates request from the order's
' dimensions and postal codes, posts it, and keeps only the delivery types listed as active.
' CreateLabel runs a fixed sequence for each guide: build the shipment request, post it, download
' the label, register the guide, then send the carta porte request. Request objects, the package
' class and the addresses live in instance fields, so each Generate method must run before its
' Send counterpart. Every call is logged through _addRequestTrack, and most failures end as
' Nothing or False rather than an exception.
Imports System.Text.RegularExpressions
Imports MerchantUltimate.MerchantUltimate.Models.DB
Imports MerchantUltimate.MerchantUltimate.Models.Interfaces
Imports MerchantBLLWPF.Modelos
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports RestSharp
Imports MerchantUltimate.MerchantUltimate.Models._99Minutos
Imports MerchantUltimate.MerchantUltimate.Models._99Minutos.Quotes
Imports MerchantUltimate.MerchantUltimate.Models._99Minutos.Shipments
Imports MerchantUltimate.MerchantUltimate.Models._99Minutos.Labels
Imports MerchantUltimate.MerchantUltimate.Models._99Minutos.CartaPorte

''' <summary>
''' Two construction paths exist: the parameterless one loads credentials, active services and error
''' texts from the database, while the other takes credentials and services as given. Order and
''' Sender must be assigned before any quote or label method runs.
''' </summary>
Public Class _99Minutos
    Inherits GeneralCarrier
    Implements IGeneralCarrier

    ''' <summary>
    ''' Holds the active delivery-type rows read in Login; only the deliverytype_code column is
    ''' used, to fill ActiveServices.
    ''' </summary>
    Dim _transientDt As DataTable

    ''' <summary>
    ''' Each request field holds the last object built by its Generate method and is read by the
    ''' matching Send method, so the build must come first and a Nothing here means the build
    ''' failed.
    ''' </summary>
    Dim _requestRates As RequestRates
    Dim _requestShipment As RequestShipment
    Dim _requestLabel As RequestDownloadLabel
    Dim _requestCartaPorte As RequestCartaPorte

    ''' <summary>
    ''' Codes compared against each quoted DeliveryType.Description; a quote whose description is
    ''' not in this list is dropped.
    ''' </summary>
    Public ActiveServices As New List(Of String)

    ''' <summary>
    ''' Written by GenerateRequestShipment from volumetric weight and overwritten by
    ''' GenerateRequestCartaPorte from real weight in grams, so its value depends on which ran last.
    ''' </summary>
    Dim _packageClass As String


    ''' <summary>
    ''' Address strings built inside GenerateRequestCartaPorte for that request's origin and
    ''' destination fields.
    ''' </summary>
    Dim _addressFrom As String
    Dim _addressTo As String

    ''' <summary>
    ''' Volumetric weight scaled by 1000 and rounded up, compared against _sizeRanges.
    ''' </summary>
    Dim _weight_volume As Double

    ''' <summary>
    ''' Error texts loaded in Login and passed to ResponseContainsError when checking a shipment
    ''' response; the constructor that takes credentials leaves this empty.
    ''' </summary>
    Dim _errors As New Dictionary(Of String, (String, String))

    ' Rangos de clasificación de paquetes según el tamaño (peso volumétrico)
    Private ReadOnly _sizeRanges As List(Of Tuple(Of Double, Double, String)) =
            New List(Of Tuple(Of Double, Double, String))() From {
                Tuple.Create(0.0, 10000.0, "xs"),
                Tuple.Create(10001.0, 15000.0, "s"),
                Tuple.Create(15001.0, 20000.0, "m"),
                Tuple.Create(20001.0, 25000.0, "l"),
                Tuple.Create(25000.0, 900000.0, "xl")
            }

    ''' <summary>
    ''' Keys read by this class: ApiToken, UrlQuotes, UrlShipments, UrlLabels, UrlCartaPorte and
    ''' UrlTracking; a missing key throws and lands in the calling method's catch.
    ''' </summary>
    Public Property ApiCredentials As Dictionary(Of String, String) Implements IGeneralCarrier.ApiCredentials
    Public Property Order As RequiredCarriersProps Implements IGeneralCarrier.Order
    Public Property Sender As TableWarehouse Implements IGeneralCarrier.Sender

    ''' <summary>
    ''' Skips Login, so the caller supplies credentials and active services and no error dictionary
    ''' is loaded.
    ''' </summary>
    Sub New(apiCredential As Dictionary(Of String, String), activeServ As List(Of String))
        ApiCredentials = apiCredential
        ActiveServices = activeServ

    End Sub

    Sub New()
        ' Login swallows its own errors, so construction never fails; check ApiCredentials for
        ' Nothing afterwards.
        Call Login()
    End Sub


    ''' <summary>
    ''' Reads the carrier credentials, the active delivery types and the error texts in that order;
    ''' any exception leaves the object with no credentials and no service list.
    ''' </summary>
    Private Sub Login()
        Try
            'Variables
            ApiCredentials = New Dictionary(Of String, String)

            'Consulta de credenciales
            ApiCredentials = GetCredentialsDic("99MINUTOS")
            ' Only rows with serviceType_status = 1 count as active services.
            _transientDt = _GetDataTable(New MySqlConnector.MySqlCommand("SELECT * FROM 99Minutos_deliveryType WHERE serviceType_status=1"))

            For Each row As DataRow In _transientDt.Rows
                ActiveServices.Add(row.Item("deliverytype_code").ToString())
            Next

            ' The same code "19" is passed to ProductIsActive and written into quote rows and
            ' guide records.
            _errors = GetErrorsDic("19")

        Catch ex As Exception

            ' With both set to Nothing, later quoting throws on ActiveServices or ApiCredentials
            ' and returns Nothing through its catch.
            ApiCredentials = Nothing
            ActiveServices = Nothing

        End Try
    End Sub

    ''' <summary>
    ''' Returns one string row per active delivery type quoted, or Nothing when the customer or
    ''' product is not enabled, the request cannot be built, the API returns nothing usable, or no
    ''' quoted service is active.
    ''' </summary>
    Public Function QuoteList() As List(Of String()) Implements IGeneralCarrier.QuoteList
        Dim quotes = New List(Of String())

        Try

            ' Marks the order as blocked so callers can tell a disabled customer from a plain lack
            ' of quotes.
            If Not CarrierIsActive("ACTIVE_CUSTOMERS_99MINUTOS_MERCH", Order.customer_id) Then
                Order.QuoteBlock = True
                Return Nothing
            End If
            If Not ProductIsActive(19, Order.product_id) Then
                Return Nothing
            End If

            ' Builds _requestRates from Order and Sender; SendRequestRates serializes that field,
            ' so this call must come first.
            GenerateRequestRates()
            If _requestRates Is Nothing Then Return Nothing

            Dim jsonRspQuoted As ResponseRates = SendRequestRates()
            ' Covers both a failed request, which returns Nothing, and a response with an empty
            ' message list.
            If jsonRspQuoted?.Message Is Nothing OrElse jsonRspQuoted.Message.Count <= 0 Then Return Nothing

            'Filtrar solo los que estan en la _transientDt
            Dim filteredServices As List(Of Global.MerchantUltimate.MerchantUltimate.Models._99Minutos.Quotes.Message) = jsonRspQuoted.Message.Where(Function(msg) ActiveServices.Contains(msg.DeliveryType.Description.ToString())).ToList()
            If filteredServices Is Nothing OrElse filteredServices.Count <= 0 Then Return Nothing

            ' Row layout: response flag, carrier label, service description, a constant 10, total
            ' price times Order.Guides, and the carrier code; for example a total of 120 with 2
            ' guides gives "240". Every value is converted to string.
            For Each item In filteredServices
                'Homologar resultados de cotización:
                quotes.Add(New String() {
                              False,  'ResponseIsCorrect
                              "99Min",
                              item.DeliveryType.Description,
                              10,
                              Double.Parse(item.prices.total * Order.Guides),
                              "19"
                              })
            Next
            Return quotes

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Converts order weight from kilograms to grams and floors each dimension; for example weight
    ''' 1.5 and width 30.7 give "1500" and 30. Label types 1 and 3 quote from the sender's zipcode
    ''' to the order's, and any other type quotes the reverse.
    ''' </summary>
    Private Sub GenerateRequestRates()
        Try


            _requestRates = New RequestRates() With {
            .Weight = (Double.Parse(Order.weight) * 1000).ToString(),
            .Width = Math.Floor(Double.Parse(Order.width)),
            .Depth = Math.Floor(Double.Parse(Order.length)),
            .Height = Math.Floor(Double.Parse(Order.height)),
            .Origin = New Global.MerchantUltimate.MerchantUltimate.Models._99Minutos.Quotes.Origin() With {
                .CodePostal = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Sender.zipcode, Order.shipping_zipcode),
                .Country = "MEX"
            },
            .Destination = New Global.MerchantUltimate.MerchantUltimate.Models._99Minutos.Quotes.Destination() With {
                .CodePostal = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Order.shipping_zipcode, Sender.zipcode),
                .Country = "MEX"
            },
            .withTaxes = True
        }
        Catch ex As Exception
            ' A non-numeric weight or dimension makes Double.Parse throw, which leaves Nothing for
            ' QuoteList to detect.
            _requestRates = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Posts _requestRates to the quotes URL and deserializes the reply; the rejection texts for
    ''' package size and missing coverage become Nothing instead of an empty result.
    ''' </summary>
    Private Function SendRequestRates() As ResponseRates
        Dim jsonRsp = New JObject()

        Try
            ' Si las dimensiones o apikey son inválidos, se regresa un mensaje de error

            Dim headers As New Dictionary(Of String, String) From {
    {"Authorization", $"Bearer {ApiCredentials("ApiToken")}"},
    {"Content-Type", "application/json"},
    {"Accept", "application/json"},
    {"cache-control", "no-cache"}
}


            Dim response As RestSharp.IRestResponse = _ApiHandler(ApiCredentials("UrlQuotes"),
                                                                   Method.POST,
                                                                   headers,
                                                                   Nothing,
                                                                   JsonConvert.SerializeObject(_requestRates))

            ' Logged before parsing, so even a reply that later fails to parse is recorded against
            ' the sale order.
            _addRequestTrack(JsonConvert.SerializeObject(_requestRates), response.Content, "0", Order.sale_order_id, "Merch - Cotiza 99 Minutos")
            jsonRsp = JObject.Parse(response.Content)

            Dim message = jsonRsp("message")?.ToString()

            ' When the reply has no "message" key, message is Nothing and this call throws, so the
            ' catch returns Nothing.
            If message.Contains("Package size not allowed") Then
                Return Nothing
            ElseIf message.Contains("Sin cobertura") Then
                Return Nothing
            End If
            Return JsonConvert.DeserializeObject(Of ResponseRates)(response.Content)

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Creates the guides for the order and returns True only when every iteration succeeds; a
    ''' failure partway leaves the guides registered by earlier iterations in the database.
    ''' </summary>
    Public Function CreateLabel() As Boolean Implements IGeneralCarrier.CreateLabel

        Try

            ' Si la orden contiene un multipack, se duplica el numero de etiquetas por la longitud de items
            Dim multiplicador As Double = If(Order.multipack_items.Count > 0,
                                          Integer.Parse(Order.quantity),
                                          Order.Guides)

            ' A multipack order loops Order.quantity times, any other order loops Order.Guides
            ' times; a count of zero skips the loop and still returns True.
            For i As Double = 1 To multiplicador

                'Crear la etiqueta
                GenerateRequestShipment()
                If _requestShipment Is Nothing Then
                    Return False
                End If

                Dim jsonRspShip As ResponseShipment = SendRequestShipment()
                If jsonRspShip Is Nothing Then
                    Return False
                End If

                ' Only the first message entry is checked, and the guide counts as created only
                ' when its text is exactly "Creado".
                If jsonRspShip.Message(0).MessageMessage <> "Creado" Then
                    MsgBox("Error al generar la guia: Respuesta diferente a 'Creado'", vbExclamation, "Aviso")
                    Return False
                End If

                ' The Counter from the shipment reply is the tracking number used to fetch the
                ' label, build the carta porte URL and register the guide.
                Dim jsonRspLabel As ResponseDownloadLabel = SendRequestLabel(jsonRspShip.Message(0).Reason.Counter)
                If jsonRspLabel Is Nothing Then
                    Return False
                End If
                'Descargar la etiqueta
                Dim trackingNumber As String = jsonRspShip.Message(0).Reason.Counter
                ' Strips the b'…' wrapper around the Pdf text so only the base64 label content is
                ' stored.
                Dim base64Label As String = jsonRspLabel.Pdf.Replace("b'", "")
                base64Label = base64Label.Replace("'", "")

                ' Spreads the quoted amount over every guide; for example AmountQuote 300 with 3
                ' guides gives 100.00, and a multipack with quantity 2 and 3 items divides by 6.
                ' The Format call then rounds the result to two decimals.
                Dim unitcost As Double = (Order.AmountQuote /
                                          If(Order.multipack_items.Count > 0,
                                          Integer.Parse(Order.quantity) * Order.multipack_items.Count,
                                          Order.Guides))

                'Guardar referencia en la base de datos
                unitcost = Format(unitcost, "##0.00")
                ' Stores the guide with its label and cost through the stored procedure; the
                ' carrier label and code are fixed literals in the command text.
                Dim registerCmd As New MySqlConnector.MySqlCommand("CALL SP_Creator_RegisterGuides(@saleOrderId, @trackingNumber,'99Min','19',@serviceType,@unitCost, @labelType, @userId,@label, @updateHeader)")
                registerCmd.Parameters.AddWithValue("@saleOrderId", Order.sale_order_id)
                registerCmd.Parameters.AddWithValue("@trackingNumber", trackingNumber)
                registerCmd.Parameters.AddWithValue("@serviceType", Order.ServiceType)
                registerCmd.Parameters.AddWithValue("@unitCost", unitcost)
                registerCmd.Parameters.AddWithValue("@labelType", Order.LabelType)
                registerCmd.Parameters.AddWithValue("@userId", MDIParent1.UserID_lbl.Text)
                registerCmd.Parameters.AddWithValue("@label", base64Label)
                registerCmd.Parameters.AddWithValue("@updateHeader", Order.UpdateHeader)
                _InsertUpdateData(registerCmd)

                ' Tags multipack guides with the current box number so each box can be told apart
                ' in shipping_label_info.
                If Order.multipack_items.Count > 0 Then
                    Dim commentsCmd As New MySqlConnector.MySqlCommand("UPDATE shipping_label_info SET comments = @comments WHERE sale_order_id = @saleOrderId AND tracking_number = @trackingNumber")
                    commentsCmd.Parameters.AddWithValue("@comments", $"CAJA {Order.multipack_current_item}")
                    commentsCmd.Parameters.AddWithValue("@saleOrderId", Order.sale_order_id)
                    commentsCmd.Parameters.AddWithValue("@trackingNumber", trackingNumber)
                    _InsertUpdateData(commentsCmd)
                End If


                ' Runs after the guide is registered; it swallows its own errors, so a failed
                ' carta porte request does not stop label creation.
                GenerateRequestCartaPorte(trackingNumber)

                'Funciones auxliares para identificar el tipo de etiqueta
                Select Case Order.LabelType
                    ' Label type 2 also records a CreaDevolucion entry using the product id shown
                    ' on SaleOrderDetailForm.
                    Case 2
                        CreaDevolucion(Order.sale_order_id, 1, 8, 19, SaleOrderDetailForm.ProductIdTXT.Text, trackingNumber, "", 1)
                    Case 3
                        Dim warrantyCmd As New MySqlConnector.MySqlCommand("UPDATE sale_order_warranty SET tracking_number = @trackingNumber WHERE sale_order_id = @saleOrderId")
                        warrantyCmd.Parameters.AddWithValue("@trackingNumber", trackingNumber)
                        warrantyCmd.Parameters.AddWithValue("@saleOrderId", Order.sale_order_id)
                        _InsertUpdateData(warrantyCmd)
                End Select

                'Mostrar la guia en la pantalla SaleOrderDetailForm
                SaleOrderDetailForm.TrackingNumberTxt.Text = trackingNumber
            Next

            'Multiguia
            Dim validatemulti As Double = If(Order.multipack_items.Count > 0,
                                          Integer.Parse(Order.quantity) * Order.multipack_items.Count,
                                          Order.Guides)

            ' With two or more guides and UpdateHeader set to 1, stores the guide count as the
            ' order's multiguia flag; for example 2 × 3 multipack items writes 6.
            If validatemulti >= 2 And Order.UpdateHeader = 1 Then
                Dim multiguiaCmd As New MySqlConnector.MySqlCommand("UPDATE sale_order_header SET multiguia_flag = @multiguia WHERE sale_order_id= @saleOrderId")
                multiguiaCmd.Parameters.AddWithValue("@multiguia", If(Order.multipack_items.Count > 0, Integer.Parse(Order.quantity) * Order.multipack_items.Count, Order.Guides))
                multiguiaCmd.Parameters.AddWithValue("@saleOrderId", Order.sale_order_id)
                _InsertUpdateData(multiguiaCmd)
            End If

            Return True 'Se creó la etiqueta correctamente

        Catch ex As Exception
            ' Reports any unexpected error to the user and returns False, as the inner failure
            ' paths do.
            MsgBox("Error al generar la guia: " & ex.Message, vbExclamation, "Aviso")
            Return False 'Error al crear la etiqueta
        End Try

    End Function

    ''' <summary>
    ''' Fills _requestShipment from Order and Sender, mapping the contact, address and zipcode
    ''' fields according to label type, and picks the package size from volumetric weight.
    ''' </summary>
    Public Sub GenerateRequestShipment()
        Try
            ' Volumetric weight is length × width × height ÷ 5000, then scaled by 1000 and rounded
            ' up; for example 30×20×10 gives 1.2, then 1200, class "xs", and 50×40×40 gives 16000,
            ' class "m".
            _weight_volume = (Double.Parse(Order.length) * Double.Parse(Order.width) * Double.Parse(Order.height)) / 5000

            ' Redondear hacia arriba para evitar cobros erróneos
            _weight_volume = Math.Ceiling(_weight_volume * 1000)

            ' The default covers values that fall in no range, such as anything above 900000.
            _packageClass = "xl"

            ' Ranges are checked in list order and the first match wins.
            For Each range In _sizeRanges
                If _weight_volume >= range.Item1 AndAlso _weight_volume <= range.Item2 Then
                    _packageClass = range.Item3
                    Exit For
                End If
            Next

            ' Acortar comentarios si es necesario
            If Order.comments.Length > 2000 Then
                ' Truncation happens before line-break removal, so the stored comment may end up
                ' shorter than 2000 characters; a Nothing comment throws here and the catch leaves
                ' _requestShipment as Nothing.
                Order.comments = Order.comments.Substring(0, 2000)
            End If

            ' Eliminar saltos de linea
            Order.comments = Regex.Replace(_Order.comments, "\r\n?", "")

            ' Label types 1 and 3 ship from the sender warehouse to the order's recipient and send
            ' the order comments as notes; other types swap origin and destination and send empty
            ' notes.
            _requestShipment = New RequestShipment() With {
            .DeliveryType = Order.ServiceType,
            .PackageSize = _packageClass,
            .Notes = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Order.comments, ""),
            .CahsOnDelivery = "False",
            .AmountCash = 0,
            .SecurePackage = False,
            .AmountSecure = 0,
            .ReceivedId = "",
            .EnviaOrigin = New EnviaOrigin() With {
                .Sender = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Sender.contact_name, Order.shipping_recipient),
                .NameSender = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Sender.contact_name, Order.shipping_recipient),
                .LastNameSender = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Sender.contact_name, Order.shipping_recipient),
                .EmailSender = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Sender.contact_email, "xxx@email.com"),
                .PhoneSender = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Sender.contact_phone, Order.shipping_phone),
                .AddressOrigin = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Sender.address_1, Order.shipping_address1),
                .NumberOrigin = If(Order.LabelType = 1 OrElse Order.LabelType = 3, "Nave 3", Order.shipping_address2),
                .CodePostalOrigin = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Sender.zipcode, Order.shipping_zipcode),
                .EnviaCountry = "MEX"
            },
            .EnviaDestination = New EnviaDestination() With {
                .Receiver = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Order.shipping_recipient, Sender.contact_name),
                .NameReceiver = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Order.shipping_recipient, Sender.contact_name),
                .LastNameReceiver = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Order.shipping_recipient, Sender.contact_name),
                .EmailReceiver = If(Order.LabelType = 1 OrElse Order.LabelType = 3, "xxx@email.com", Sender.contact_email),
                .PhoneReceiver = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Order.shipping_phone, Sender.contact_phone),
                .AddressDestination = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Order.shipping_address1, Sender.address_1),
                .NumberDestination = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Order.shipping_address2, "Nave 3"),
                .CodePostalDestination = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Order.shipping_zipcode, Sender.zipcode),
                .EnviaCountry = "MEX"
            },
            .Apikey = ApiCredentials("ApiToken")
        }
        Catch ex As Exception
            ' The user sees the message and CreateLabel sees Nothing and returns False.
            MsgBox("Error al generar la petición:  " & ex.Message, vbExclamation, "Aviso")
            _requestShipment = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Posts _requestShipment with no bearer header, since the API key travels inside the body,
    ''' then returns Nothing when the reply matches a known error text.
    ''' </summary>
    Public Function SendRequestShipment() As ResponseShipment
        Try

            Dim headers = New Dictionary(Of String, String) From {
            {"Content-Type", "application/json"},
            {"cache-control", "no-cache"}
        }

            Dim response As IRestResponse = _ApiHandler(ApiCredentials("UrlShipments"),
                                                            Method.POST,
                                                            headers,
                                                            Nothing,
                                                            JsonConvert.SerializeObject(_requestShipment))

            _addRequestTrack(JsonConvert.SerializeObject(_requestShipment), response.Content, "0", Order.sale_order_id, "Merch - Guia 99 Minutos")

            ' Uses _errors from Login to decide whether the reply is an error.
            If ResponseContainsError(response.Content, _errors) Then
                Return Nothing
            End If

            Return JsonConvert.DeserializeObject(Of ResponseShipment)(response.Content)


        Catch ex As Exception
            MsgBox("Error al mandar la petición: " & ex.Message, vbExclamation, "Aviso")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Requests the label for a single tracking number as base64 and returns the parsed reply only
    ''' on HTTP 200; any other status gives Nothing.
    ''' </summary>
    Public Function SendRequestLabel(ByVal trackingNumber As String) As ResponseDownloadLabel
        Try

            ' Se agrega el base 64 para copiar y pegar la etiqueta y poder descargarla

            Dim headers As New Dictionary(Of String, String) From {
            {"Authorization", $"Bearer {ApiCredentials("ApiToken")}"},
    {"Content-Type", "application/json"}
}

            ' One tracking number per request, in the zebra vertical format, so CreateLabel calls
            ' this once per guide.
            _requestLabel = New RequestDownloadLabel() With {
            .Counter = New List(Of String)() From {trackingNumber},
            .Base64 = True,
            .Size = "zebra",
            .Orientation = "vertical"
        }

            Dim response As IRestResponse = _ApiHandler(ApiCredentials("UrlLabels"),
                                                        Method.POST,
                                                        headers,
                                                        Nothing,
                                                        JsonConvert.SerializeObject(_requestLabel))

            _addRequestTrack(JsonConvert.SerializeObject(_requestLabel), response.Content, "0", Order.sale_order_id, "Merch - Etiqueta 99Minutos")

            ' Only the status code is checked here; the Pdf field is read later by CreateLabel.
            If response.StatusCode = Net.HttpStatusCode.OK Then

                Return JsonConvert.DeserializeObject(Of ResponseDownloadLabel)(response.Content)

            Else
                'Algo salio mal
                Return Nothing
            End If

        Catch ex As Exception
            MsgBox("Error al mandar la petición: " & ex.Message, vbExclamation, "Aviso")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Builds and posts the carta porte for one tracking number and records the request and reply;
    ''' every exception is swallowed, so callers get no result or error back.
    ''' </summary>
    Public Sub GenerateRequestCartaPorte(ByVal trackingNumber As String)
        Try
            ' Real weight in grams chooses the size class here, unlike GenerateRequestShipment,
            ' which uses volumetric weight; for example 2.5 kg gives 2500 and "xs".
            Dim _weightGrams As Double = (Double.Parse(Order.weight) * 1000)
            _packageClass = "xl"

            ' The origin string always comes from the order's shipping address, and for label
            ' types 1 and 3 the destination string is that same text.
            _addressFrom = $"{Order.shipping_address1} {Order.shipping_address2}, CP.{Order.shipping_zipcode}"
            _addressTo = If(Order.LabelType = 1 OrElse Order.LabelType = 3, _addressFrom, $"{Sender.address_1}, CP.{Sender.zipcode}")

            ' Same first-match rule and "xl" default as the shipment size check.
            For Each range In _sizeRanges
                If _weightGrams >= range.Item1 AndAlso _weightGrams <= range.Item2 Then
                    _packageClass = range.Item3
                    Exit For
                End If
            Next

            ' Asignación de valores al objeto RequestCartaPorte
            _requestCartaPorte = New RequestCartaPorte() With {
            .recipient = New Recipient() With {
                .rfc = If(Order.LabelType = 1 OrElse Order.LabelType = 3, "XAXX010101000", "EEJ010101AB1"),
                .name = If(Order.LabelType = 1 OrElse Order.LabelType = 3, "Público en General", Sender.contact_name)
            },
            .origin = New Origin99Minutos() With {
                .fiscalData = New FiscalData() With {
                    .rfc = If(Order.LabelType = 1 OrElse Order.LabelType = 3, "EEJ010101AB1", "XAXX010101000"),
                    .fiscalResidence = If(Order.LabelType = 1 OrElse Order.LabelType = 3, "CALLE EJEMPLO 123, COL. MUESTRA, CP.00000, CIUDAD EJEMPLO", _addressFrom),
                    .name = If(Order.LabelType = 1 OrElse Order.LabelType = 3, "COMERCIALIZADORA EJEMPLO", Order.shipping_recipient)
                },
                .address = If(Order.LabelType = 1 OrElse Order.LabelType = 3, "CALLE EJEMPLO 123, COL. MUESTRA, CP.00000, CIUDAD EJEMPLO", _addressFrom),
                .country = "MEX"
            },
            .destination = New Destination99Minutos() With {
                .fiscalData = New FiscalData() With {
                    .rfc = If(Order.LabelType = 1 OrElse Order.LabelType = 3, "XAXX010101000", "EEJ010101AB1"),
                    .fiscalResidence = _addressTo,
                    .name = If(Order.LabelType = 1 OrElse Order.LabelType = 3, "Público en General", Sender.contact_name)
                },
                .address = _addressTo,
                .country = "MEX"
            },
            .items = New List(Of Item) From {
                    New Item() With {
                        .quantity = "1",
                        .size = _packageClass,
                        .description = "PAQUETE",
                        .dimensions = New Dimensions99Minutos() With {
                            .weight = Order.weight,
                            .length = Order.length,
                            .width = Order.width,
                            .height = Order.height
                        },
                        .amount = New Amount() With {
                            .value = Order.quantity,
                            .currency = "MXN"
                        },
                        .unitCode = "E48",
                        .productCode = _Order.category_id,
                        .materialType = New MaterialType() With {
                            .isDangerousMaterial = False,
                            .cveDangerousMaterial = "NA"
                        }
                    }
                }
        }

            ' Creación de headers y petición
            Dim headers As New Dictionary(Of String, String) From {
            {"Authorization", $"Bearer {ApiCredentials("ApiToken")}"},
            {"Content-Type", "application/json"},
            {"cache-control", "no-cache"}
        }

            ' Construcción de URL
            Dim url As String = $"{ApiCredentials("UrlCartaPorte")}shipments/{trackingNumber}/carta-porte"

            ' Ejecución de petición
            Dim response As IRestResponse = _ApiHandler(url,
                                                    Method.POST,
                                                    headers,
                                                    Nothing,
                                                    JsonConvert.SerializeObject(_requestCartaPorte))

            ' Guardar track y otros logs
            _addRequestTrack(JsonConvert.SerializeObject(_requestCartaPorte), response.Content, "0", Order.sale_order_id, "Merch - Carta Porte 99Minutos")

            ' Manejo de la respuesta
            Dim json As New JObject()

            ' A reply that is not JSON throws here, so the carta porte record below is only
            ' written for a parseable reply.
            json = JObject.Parse(response.Content)

            Dim _statusCode As String
            ' Stores the enum name of the status, such as "OK", rather than the numeric code.
            _statusCode = response.StatusCode.ToString

            ' Guardar la información sobre la petición realizada
            _addRequestCartaPorte99Min(JsonConvert.SerializeObject(_requestCartaPorte),
                                             response.Content,
                                             "Este parametro no se usa???",
                                             Order.sale_order_id,
                                             "Merch - Carta Porte 99Minutos",
                                             trackingNumber,
                                             Order.customer_id,
                                             _statusCode)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Maps a plain dictionary into a zip-code rate request, converting kilograms to grams and
    ''' sending Length as depth; a missing key or non-numeric weight returns Nothing.
    ''' </summary>
    Public Function GenerateRatesRequest(quoteData As Dictionary(Of String, String)) As Quote99MinByZipRequest
        Try

            Return New Quote99MinByZipRequest With {
            .weight = (Double.Parse(quoteData("Weight")) * 1000).ToString(),
            .width = quoteData("Width"),
            .depth = quoteData("Length"),
            .height = quoteData("Height"),
            .origin = New Origin With {
                .codePostal = quoteData("FromPostalcode"),
                .country = "MEX"
            },
            .destination = New Destination With {
                .codePostal = quoteData("ToPostalcode"),
                .country = "MEX"
            },
            .withTaxes = True
        }

        Catch ex As Exception
            ' Returns Nothing so the caller can skip the quote.
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Quotes without ApiCredentials, reading the endpoint and API key from m_configuration, and
    ''' returns only the first quoted service as carrier name, description, added days and total
    ''' price.
    ''' </summary>
    Public Function QuoteByZip(requestObj As Quote99MinByZipRequest) As String()
        Try
            Dim conector As New MySqlConnector.MySqlCommand

            ' The same command object is reused for both lookups by changing only its text.
            conector.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_99MINUTOS';"
            Dim url As String = _execScalar(conector)
            conector.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_99MINUTOS_APIKEY';"

            Dim credencial As String = _execScalar(conector)
            ' The configured endpoint must end with a separator, since "shipping/rates" is
            ' appended directly.
            Dim client As New RestClient(url & "shipping/rates")
            Dim request As New RestRequest("", Method.POST, DataFormat.Json)
            Dim Token As String = "Bearer " & credencial
            request.AddHeader("Authorization", Token)
            request.AddHeader("Content-Type", "application/json")
            request.AddHeader("Accept", "application/json")
            request.AddHeader("cache-control", "no-cache")

            request.AddJsonBody(Newtonsoft.Json.JsonConvert.SerializeObject(requestObj))
            Dim response As IRestResponse = client.Execute(request)

            If response.StatusCode = Net.HttpStatusCode.OK Then
                ' The maximum-size error arrives with HTTP 200, so it is detected in the body
                ' text.
                If response.Content.Contains("Error de dimensión máxima para el paquete") Then
                    Return Nothing

                End If

                Dim jsonRsp As Quote99MinByZipResponse = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Quote99MinByZipResponse)(response.Content)

                ' Only message(0) is read; an empty message list throws and the catch shows the
                ' error and returns Nothing.
                Return {"99 Minutos",
                    jsonRsp.message(0).deliveryType.description,
                    jsonRsp.message(0).eta.addedDays.ToString,
                    jsonRsp.message(0).prices.total}

            Else
                'Algo salio mal
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Ocurrio un error al consultar API 99 Minutos: " + vbCrLf + ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Fetches full tracking for one guide and writes its status description into
    ''' sale_order_header, returning "OK" on success and Nothing on any non-200 reply or error.
    ''' </summary>
    Function Rest_99Min(tracking, sale_order_id)

        Try
            Dim conector As New MySqlConnector.MySqlCommand
            Dim url As String
            conector.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_99MINUTOS';"

            Dim endpoint As String = _execScalar(conector)

            conector.CommandText = "SELECT value FROM m_configuration where name = 'ENDPOINT_99MINUTOS_APIKEY';"
            Dim apiKey As String = _execScalar(conector)
            ' The tracking value is appended to the query string as given, with no encoding.
            url = endpoint + "tracking/full/order?tracking=" + tracking
            Dim Token As String = "Bearer " & apiKey
            Dim client As New RestClient(url)
            Dim request As New RestRequest(Method.GET)
            request.AddHeader("Authorization", Token)
            Dim response As IRestResponse = client.Execute(request)
            'Evaluar respuesta del API

            If response.StatusCode = Net.HttpStatusCode.OK Then
                Dim content As String = response.Content
                ' Drops the first and last characters so the remaining text parses as a single
                ' JSON object.
                content = content.Substring(1, content.Length - 2)
                Dim obj_99Minutos_rest As JObject = JObject.Parse(content)
                Dim jsonadulteado As Response_99Min.Response_99Min = JsonConvert.DeserializeObject(Of Response_99Min.Response_99Min)(obj_99Minutos_rest.ToString(), New JsonSerializerSettings With {.NullValueHandling = NullValueHandling.Ignore})

                'Acontinuaciona validar los response
                Dim current_status As String = jsonadulteado.status
                ' An unknown status code yields Nothing, which is stored as an empty string below.
                Dim carrier_status As String = Status(current_status)
                'Verificar que sátisfactorio
                conector.CommandText = "UPDATE sale_order_header SET carrier_shipping_status = @status WHERE sale_order_id = @saleOrderId"
                ' The command object used for the configuration lookups is reused here, now with
                ' parameters.
                conector.Parameters.AddWithValue("@status", If(carrier_status, ""))
                conector.Parameters.AddWithValue("@saleOrderId", sale_order_id)
                _InsertUpdateData(conector)
                Return "OK"

            Else
                'Algo salio mal
                Return Nothing
            End If

        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Maps a courier status code, compared as a string, to its Spanish description; for example
    ''' "4.05" gives "En Almacén" and "14.11" gives "Devolución sin éxito".
    ''' </summary>
    Function Status(status_description)
        Try
            Select Case (status_description)
                Case "1"
                    status_description = "Orden Creada"
                Case "2"
                    status_description = "Orden Recolectada"
                Case "3"
                    status_description = "Orden Asignada"
                Case "4"
                    status_description = "Orden En Estacion"
                Case "4.1"
                    status_description = "Orden a la Estacion"
                Case "4.2"
                    status_description = "Orden  Estacion destino"
                Case "4.05"
                    status_description = "En Almacén"
                Case "6"
                    status_description = "Orden Entregada"
                Case "7"
                    status_description = "Orden Cancelada"
                Case "8"
                    status_description = "Orden Primer Intento"
                Case "9"
                    status_description = "Orden Disponible para Segundo Intento"
                Case "10"
                    status_description = "Orden Asignada para Segundo Intento"
                Case "12"
                    status_description = "Orden Entregada Segundo Intento"
                Case "13"
                    status_description = "Orden Cancelada Segundo Intento"
                Case "14"
                    status_description = "Orden en Devolución"
                Case "14.1"
                    status_description = "Devolución asignada"
                Case "14.2"
                    status_description = "Devolución finalizada"
                Case "14.11"
                    status_description = "Devolución sin éxito"
                Case "14.4"
                    status_description = "Devolución entre estaciones"
                Case "15"
                    status_description = "Orden Extraviada o Robada"
                Case "16"
                    status_description = "Orden sin éxito Segundo Intento"
                Case "17"
                    status_description = "Orden Tercer Intento"
                Case "18"
                    status_description = "Orden Cancelada Tercer Intento"
                Case "19"
                    status_description = "Orden Terminada en Tercer Intento"
                Case "20"
                    status_description = "Cancelada sin Tercer Intento"
                Case "21"
                    status_description = "Orden en Estación por Segunda Vez"
                Case "22"
                    status_description = "Orden En Estación Tercer Intento"
                Case "40"
                    status_description = "Retenido"
                Case "40.1"
                    status_description = "Correcciones del usuario"
                Case "40.2"
                    status_description = "Correcciones listas"
                Case "100"
                    status_description = "Creada(En proceso de recolección)"
                Case "102"
                    status_description = "Creada(En proceso de recolección por Segunda Vez)"
                Case "110"
                    status_description = "Creada(Proceso de recolección sin éxito)"

                ' Unlisted codes return Nothing instead of echoing the input.
                Case Else
                    Return Nothing
            End Select
            Return status_description

        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Async variant of QuoteList that also validates package size first and adds the multipack
    ''' item and, for zip-code quotes, the zipcode to each row.
    ''' </summary>
    Public Async Function QuoteListAsync() As Task(Of List(Of String())) Implements IGeneralCarrier.QuoteListAsync

        Dim quoteList = New List(Of String())

        Try
            ' The customer check only blocks when the quote is not by zip code; And evaluates both
            ' sides, so CarrierIsActive always runs.
            If Not CarrierIsActive("ACTIVE_CUSTOMERS_99MINUTOS_MERCH", Order.customer_id) And Not Order.QuoteByZip Then
                Order.QuoteBlock = True
                Return Nothing
            End If
            If Not ProductIsActive(19, Order.product_id) Then
                Return Nothing
            End If

            ' An oversized package is rejected locally before any request is sent.
            If Not ValidateSize99Min(Order.width, Order.height, Order.length) Then
                Return Nothing
            End If

            GenerateRequestRates()
            If _requestRates Is Nothing Then Return Nothing

            Dim jsonRspQuoted As ResponseRates = Await SendRequestRatesAsync()
            If jsonRspQuoted?.Message Is Nothing OrElse jsonRspQuoted.Message.Count <= 0 Then Return Nothing

            'Filtrar solo los que estan en la _transientDt
            Dim filteredServices As List(Of Global.MerchantUltimate.MerchantUltimate.Models._99Minutos.Quotes.Message) = jsonRspQuoted.Message.Where(Function(msg) ActiveServices.Contains(msg.DeliveryType.Description.ToString())).ToList()
            If filteredServices Is Nothing OrElse filteredServices.Count <= 0 Then Return Nothing

            ' Rows carry eight values: the six QuoteList values, then the current multipack item
            ' and either the shipping zipcode or Nothing.
            For Each item In filteredServices
                'Homologar resultados de cotización:
                quoteList.Add(New String() {
                              False,  'ResponseIsCorrect
                              "99Min",
                              item.DeliveryType.Description,
                              10,
                              Double.Parse(item.prices.total * Order.Guides),
                              "19", Order.multipack_current_item,
                              If(Order.QuoteByZip, Order.shipping_zipcode, Nothing)
                              })
            Next
            Return quoteList

        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Same request and rejection handling as SendRequestRates, but awaited through
    ''' _ApiHandlerAsync.
    ''' </summary>
    Private Async Function SendRequestRatesAsync() As Task(Of ResponseRates)
        Dim jsonRsp = New JObject()

        Try
            ' Si las dimensiones o apikey son inválidos, se regresa un mensaje de error

            Dim headers As New Dictionary(Of String, String) From {
    {"Authorization", $"Bearer {ApiCredentials("ApiToken")}"},
    {"Content-Type", "application/json"},
    {"Accept", "application/json"},
    {"cache-control", "no-cache"}
}


            Dim response As RestSharp.IRestResponse = Await _ApiHandlerAsync(ApiCredentials("UrlQuotes"),
                                                                   Method.POST,
                                                                   headers,
                                                                   Nothing,
                                                                   JsonConvert.SerializeObject(_requestRates))

            ' Zip-code quotes may have no sale order id, so logging is skipped when it is empty.
            If Not String.IsNullOrEmpty(Order.sale_order_id) Then _addRequestTrack(JsonConvert.SerializeObject(_requestRates), response.Content, "0", Order.sale_order_id, "Merch - Cotiza 99 Minutos")
            jsonRsp = JObject.Parse(response.Content)

            Dim message = jsonRsp("message")?.ToString()

            If message.Contains("Package size not allowed") Then
                Return Nothing
            ElseIf message.Contains("Sin cobertura") Then
                Return Nothing
            End If
            Return JsonConvert.DeserializeObject(Of ResponseRates)(response.Content)

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Gets the tracking history for Order.tracking_number and returns the first element of the
    ''' JSON array reply, or Nothing on any error or empty array.
    ''' </summary>
    Public Async Function GetTrackingStatus() As Task(Of Object) Implements IGeneralCarrier.GetTrackingStatus
        Try
            ' Diccionario para los encabezados de la solicitud HTTP
            Dim headers As Dictionary(Of String, String) = New Dictionary(Of String, String)
            ' This header carries the raw token with no "Bearer " prefix, unlike the other
            ' requests.
            headers.Add("Authorization", $"{ApiCredentials("ApiToken")}")
            headers.Add("Content-Type", "application/json")
            headers.Add("Accept", "application/json")

            ' Realizar la solicitud HTTP de forma asíncrona
            Dim response As RestSharp.IRestResponse = Await _ApiHandlerAsync(ApiCredentials("UrlTracking").Replace("#trackingNumber", Order.tracking_number),
                                                                Method.GET,
                                                                headers,
                                                                Nothing,
                                                                Nothing)

            If Not String.IsNullOrEmpty(Order.sale_order_id) Then _addRequestTrack("", response.Content, "0", Order.sale_order_id, "Merch - Rastreo 99 Minutos")

            ' The reply must be a JSON array; an object or error text throws and returns Nothing.
            Dim resJarray = JArray.Parse(response.Content)

            Return resJarray(0)

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

End Class
