' Connects the order system to a parcel carrier's REST API for rate quotes, shipment creation,
' label download and tracking, and writes the results to MySQL. Credentials, active service ids
' and an error-message map come from the constructor arguments or, with the parameterless
' constructor, from stored procedures and tables keyed by provider 47. Callers set Order and
' Sender first. QuoteList and QuoteListAsync check eligibility and size, build _requestRates and
' post it. CreateLabel splits the "id,name" service string those quotes produce, posts
' _requestShipment, downloads the ZPL label, turns each page into a base64 PDF and registers one
' guide per tracking number. Most failures are caught and become Nothing or False, sometimes after
' a message box.
Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports System.Text.RegularExpressions
Imports BinaryKits.Zpl.Viewer
Imports BinaryKits.Zpl.Viewer.ElementDrawers
Imports BinaryKits.Zpl.Viewer.Models
Imports iTextSharp.text
Imports iTextSharp.text.pdf
Imports MerchantBLLWPF.Modelos
Imports MerchantUltimate.MerchantUltimate.Models.AMPM
Imports MerchantUltimate.MerchantUltimate.Models.AMPM.Quotes
Imports MerchantUltimate.MerchantUltimate.Models.AMPM.Shipment
Imports MerchantUltimate.MerchantUltimate.Models.AMPM.Tracking
Imports MerchantUltimate.MerchantUltimate.Models.DB
Imports MerchantUltimate.MerchantUltimate.Models.Interfaces
Imports MySqlConnector
Imports Newtonsoft.Json.Linq
Imports RestSharp

Partial Public Class AMPM
    Inherits GeneralCarrier
    Implements IGeneralCarrier

    ''' <summary>
    ''' Scratch table that Login reuses for each query; it holds only the most recent result set.
    ''' </summary>
    Dim _transientDt As DataTable
    ''' <summary>
    ''' Set by GenerateRequestRates and read by SendRequestRates and SendRequestRatesAsync, so the
    ''' generator must run first; Nothing means building failed.
    ''' </summary>
    Private _requestRates As RequestRates
    Private _requestTracking As List(Of RequestTracking)
    Private _requestShipment As RequestNewShipment
    Private _requestLabel As Label.RequestDownloadLabel

    ''' <summary>
    ''' Service ids as strings; quote responses are kept only when their tipoServicioId, turned into
    ''' a string, appears here.
    ''' </summary>
    Public ActiveServices As New List(Of String)

    ''' <summary>
    ''' Filled only by Login, so an instance built with the two-argument constructor keeps this
    ''' empty dictionary when ResponseContainsError checks shipment replies.
    ''' </summary>
    Private _errors As _
        New Dictionary(Of String, (description As String, consultantDescription As String))

    Public Property ApiCredentials As Dictionary(Of String, String) Implements IGeneralCarrier.ApiCredentials
    Public Property Order As RequiredCarriersProps Implements IGeneralCarrier.Order
    Public Property Sender As TableWarehouse Implements IGeneralCarrier.Sender

    ''' <summary>
    ''' Takes credentials and services as given and skips all database loading, including the error
    ''' map.
    ''' </summary>
    Public Sub New(apiCredential As Dictionary(Of String, String), activeServ As List(Of String))
        ApiCredentials = apiCredential
        ActiveServices = activeServ
    End Sub

    ''' <summary>
    ''' Loads credentials, active services and error texts from the database; if any step throws,
    ''' ApiCredentials and ActiveServices end up Nothing.
    ''' </summary>
    Public Sub New()
        Login()
    End Sub

    Private Sub Login()
        Try
            ApiCredentials = New Dictionary(Of String, String)
            ' Each returned row is a title/value pair; titles such as ApiAccount, ApiToken and the
            ' Url* keys are the lookups used by the request methods below, and a repeated title
            ' makes Add throw.
            _transientDt =
                _GetDataTable(New MySqlCommand("CALL SP_Creator_GetCarrierCredentials('AMPM')"))
            For Each dtr As DataRow In _transientDt.Rows
                ApiCredentials.Add(dtr("title").ToString, dtr("value").ToString)
            Next

            ' Only services with status 1 for provider 47 are loaded; this list later filters the
            ' quote responses.
            _transientDt =
                _GetDataTable(
                    New MySqlCommand(
                        "SELECT service_type FROM delivery_type WHERE serviceType_status=1 AND id_provider = 47"))

            For Each dtr As DataRow In _transientDt.Rows
                ActiveServices.Add(dtr("service_type").ToString)
            Next

            ' Error map used by SendRequestShipment to detect failed shipment replies.
            _errors = GetErrorsDic("47")
        Catch ex As Exception
            ' On failure both collections are cleared to Nothing, so later calls that index
            ' ApiCredentials or filter by ActiveServices throw and fall into their own Catch
            ' blocks.
            ApiCredentials = Nothing
            ActiveServices = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Accepts a parcel only if weight is under 30 and either all three sides are at most 40, or
    ''' exactly one side is over 40 and at most 150 while the other two are at most 40.
    ''' </summary>
    Private Function ValidateSize() As Boolean
        Try
            Dim dims As Double() = {Double.Parse(_Order.width), Double.Parse(_Order.height), Double.Parse(_Order.length)}
            ' For 35 x 20 x 60 at weight 10, upto40 = 2 and morethan = 1, so the second branch
            ' returns True; for 50 x 60 x 10 two sides exceed 40 and the result is False.
            Dim morethan = dims.Count(Function(d) d > 40 AndAlso d <= 150)
            Dim upto40 = dims.Count(Function(d) d <= 40)

            If upto40 = 3 AndAlso Double.Parse(_Order.weight) < 30.0 Then
                Return True
            ElseIf morethan = 1 AndAlso upto40 = 2 AndAlso Double.Parse(_Order.weight) < 30.0 Then
                Return True
            End If

            Return False
        Catch ex As Exception
            ' Any dimension or weight that Double.Parse cannot read rejects the parcel instead of
            ' raising.
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Synchronous quote path: every guard returns Nothing instead of an empty list, so callers
    ''' must test for Nothing.
    ''' </summary>
    Public Function QuoteList() As List(Of String()) Implements IGeneralCarrier.QuoteList

        Dim lstRates As New List(Of String())

        Try
            ' VB And evaluates both sides, so CarrierIsActive always runs; the quote is blocked
            ' only when the customer is not enabled and the quote is not by zip code.
            If Not CarrierIsActive("ACTIVE_CUSTOMERS_AMPM_MERCH", Order.customer_id) And Not Order.QuoteByZip Then
                Order.QuoteBlock = True
                Return Nothing
            End If

            ' Product eligibility uses provider id 47, the same id used by the service and error
            ' lookups.
            If Not ProductIsActive(47, Order.product_id) Then
                Return Nothing
            End If

            If Not ValidateSize() Then
                Return Nothing
            End If

            GenerateRequestRates()

            If _requestRates Is Nothing Then
                Return Nothing
            End If

            Dim rs As List(Of ResponseRates) = SendRequestRates()

            If rs Is Nothing Then
                Return Nothing
            End If

            ' Drops rates for services not enabled in ActiveServices; if none remain the method
            ' returns Nothing.
            Dim responses = rs.Where(Function(service) ActiveServices.Contains(service.tipoServicioId.ToString)).ToList

            If responses Is Nothing Or responses.Count <= 0 Then
                Return Nothing
            End If

            For Each rate As ResponseRates In responses
                ' Row layout is selected flag, carrier name, "serviceId,serviceName", committed
                ' days, total, provider id; the third element is the string CreateLabel later
                ' splits on the comma. The total passes through Double, so "150.50" comes back as
                ' "150.5" under a culture that uses a point for decimals.
                lstRates.Add(New String() {False, "AMPM", $"{rate.tipoServicioId},{rate.tipoServicio}", rate.diasCompromiso, CStr(Double.Parse(rate.total)), "47"})
            Next

            Return lstRates

        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Builds the rate request body from Order and Sender; any parse failure leaves _requestRates
    ''' as Nothing, which the quote methods check.
    ''' </summary>
    Public Sub GenerateRequestRates()
        Try
            Dim dims As New List(Of Quotes.Detalle)

            ' Multipack orders send one piece per item per unit, so quantity 2 with 3 items gives
            ' 6 pieces, each with that item's own measures.
            If Order.multipack_items.Count > 0 Then

                For q = 1 To Integer.Parse(Order.quantity)
                    For Each prod In Order.multipack_items
                        dims.Add(New Quotes.Detalle With {
                                 .Dimensiones = New Quotes.Dimensiones With {
                                    .Largo = Double.Parse(prod.length),
                                    .Alto = Double.Parse(prod.height),
                                    .Ancho = Double.Parse(prod.width),
                                    .Peso = Double.Parse(prod.weight)
                                 }
                                    })
                    Next
                Next


            Else

                ' Without multipack items, Order.Guides identical pieces are sent, all with the
                ' order's own dimensions and weight.
                For x As Double = 1 To Order.Guides
                    dims.Add(New Quotes.Detalle With {
                             .Dimensiones = New Quotes.Dimensiones With {
                                .Largo = Double.Parse(Order.length),
                                .Alto = Double.Parse(Order.height),
                                .Ancho = Double.Parse(Order.width),
                                .Peso = Double.Parse(Order.weight)
                }
                    })
                Next

            End If


            ' LabelType 1 or 3 quotes from the Sender warehouse zip to the customer zip; any other
            ' type reverses the direction, so the customer becomes the origin.
            _requestRates = New RequestRates With {
                .Cuenta = Integer.Parse(ApiCredentials("ApiAccount")),
                .Opciones = New Quotes.Opciones With {.TipoEnvio = "P", .TipoEntrega = "D", .TipoServicio = "", .TipoCobro = "P"},
                .Origen = New Quotes.Origen With {
                    .Domicilio = New Quotes.Domicilio With {
                        .CodigoPostal = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Sender.zipcode, Order.shipping_zipcode)
                        }
                    },
                .Destino = New Quotes.Destino With {
                    .Domicilio = New Quotes.Domicilio With {
                        .CodigoPostal = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Order.shipping_zipcode, Sender.zipcode)
                        }
                    },
                .Detalle = dims
                }

        Catch ex As Exception
            ' Clearing the field stops a stale request from an earlier order being posted.
            _requestRates = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Posts _requestRates as JSON and returns the parsed list; a non-JSON body or any exception
    ''' gives Nothing.
    ''' </summary>
    Public Function SendRequestRates() As List(Of ResponseRates)
        Try

            ' The stored ApiToken is sent as given after "Basic ", so it must already be in
            ' encoded form.
            Dim _headersRates As New Dictionary(Of String, String) From {
                {"Authorization", $"Basic {ApiCredentials("ApiToken")}"},
                {"Content-Type", "application/json"}
            }
            Dim resp As RestSharp.IRestResponse = _ApiHandler(ApiCredentials("UrlQuotes"), Method.POST, _headersRates, Nothing,
                               Newtonsoft.Json.JsonConvert.SerializeObject(_requestRates))
            ' Request and response bodies are logged under the order's sale id whether or not the
            ' call succeeded.
            _addRequestTrack(Newtonsoft.Json.JsonConvert.SerializeObject(_requestRates), resp.Content, "0", Order.sale_order_id,
                         "Merch - Cotiza AMPM")

            Return Newtonsoft.Json.JsonConvert.DeserializeObject(Of List(Of ResponseRates))(resp.Content)

        Catch ex As Exception
            Return Nothing
        End Try
    End Function


#Region "SHIPMENT"
    ''' <summary>
    ''' Needs Order.ServiceType in the "id,name" form from the quote rows; returns True only after
    ''' the guides are registered and the UI field is filled.
    ''' </summary>
    Public Function CreateLabel() As Boolean Implements IGeneralCarrier.CreateLabel
        Try
            ' The id goes to ServiceId, which GenerateRequestShipment sends as TipoServicio, and
            ' ServiceType keeps only the name; a value without a comma throws here and ends in the
            ' error message.
            Dim serviceParts As String() = Order.ServiceType.Split(",")
            Order.ServiceId = serviceParts(0)
            Order.ServiceType = serviceParts(1)

            'GENERAR PETICION DE CREAR LA GUIA
            GenerateRequestShipment()
            If _requestShipment Is Nothing Then
                Return False
            End If

            '     ENVIAR PETICION DE CREAR LA GUIA
            Dim rNewShipment As ResponseNewShipment = SendRequestShipment()
            If rNewShipment Is Nothing Then
                Return False
            End If

            '     VERIFICAR LA RESPUESTA
            '     SI OK
            Dim rGetLabel As String = SendRequestLabel(rNewShipment.guia)
            ' SendRequestLabel returns Nothing for any non-200 reply, and this check also rejects
            ' an empty body.
            If String.IsNullOrWhiteSpace(rGetLabel) Then
                Return False
            End If

            ' A fixed leading ZPL block is removed so the remaining text starts with the label
            ' pages that the splitter handles.
            rGetLabel = rGetLabel.Replace(
                "^XA~TA000~JSN^LT0^MNW^MTD^PON^PMN^LH0,0^JMA^PR6,6~SD15^JUS^LRN^CI27^XZ~DG000.GRF,03072,032,", "")

            ' Returns a dictionary from tracking number to base64 PDF at 102 x 153; Nothing or
            ' empty means no guide is registered.
            Dim listReturnLabels = _SplitZplNConvertBase64(rGetLabel, 102, 153)

            If listReturnLabels Is Nothing OrElse listReturnLabels.Count <= 0 Then
                Return False
            End If

            'Registrar Guia
            Dim cAmount As Double = Order.AmountQuote /
                                    If(Order.multipack_items.Count > 0,
                                       Integer.Parse(Order.quantity) * Order.multipack_items.Count,
                                       Order.Guides)

            ' Each label is registered with the quoted amount divided evenly by the piece count,
            ' so AmountQuote 300 for quantity 2 with 3 items gives 50 per guide; without multipack
            ' items Order.Guides is the divisor.
            For cont As Integer = 1 To listReturnLabels.Count
                Dim registerCmd As New MySqlCommand(
                    "CALL SP_Creator_RegisterGuides(@saleOrderId, @trackingNumber,'AMPM','47',@serviceType,@amount, @labelType, @userId,@label, @updateHeader)")
                registerCmd.Parameters.AddWithValue("@saleOrderId", Order.sale_order_id)
                ' Entries are read by position with ElementAt, pairing each tracking number with
                ' its own PDF.
                registerCmd.Parameters.AddWithValue("@trackingNumber", listReturnLabels.ElementAt(cont - 1).Key)
                registerCmd.Parameters.AddWithValue("@serviceType", Order.ServiceType)
                registerCmd.Parameters.AddWithValue("@amount", cAmount)
                registerCmd.Parameters.AddWithValue("@labelType", Order.LabelType)
                registerCmd.Parameters.AddWithValue("@userId", MDIParent1.UserID_lbl.Text)
                registerCmd.Parameters.AddWithValue("@label", listReturnLabels.ElementAt(cont - 1).Value)
                registerCmd.Parameters.AddWithValue("@updateHeader", Order.UpdateHeader)
                _InsertUpdateData(registerCmd)

                ' For multipack orders each guide row is labelled "CAJA n", where n is its
                ' position in the label list.
                If Order.multipack_items.Count > 0 Then
                    Dim commentCmd As New MySqlCommand("UPDATE shipping_label_info SET comments = @comments WHERE sale_order_id = @saleOrderId AND tracking_number = @trackingNumber")
                    commentCmd.Parameters.AddWithValue("@comments", $"CAJA {cont}")
                    commentCmd.Parameters.AddWithValue("@saleOrderId", Order.sale_order_id)
                    commentCmd.Parameters.AddWithValue("@trackingNumber", listReturnLabels.ElementAt(cont - 1).Key)
                    _InsertUpdateData(commentCmd)
                End If
            Next

            ' When two or more pieces were shipped and the header may be updated, multiguia_flag
            ' stores the piece count rather than a boolean, for example 6 for quantity 2 with 3
            ' items.
            If If(Order.multipack_items.Count > 0,
                                   Integer.Parse(Order.quantity) * Order.multipack_items.Count,
                                   Order.Guides) >= 2 And Order.UpdateHeader = 1 Then
                Dim multiguiaCmd As New MySqlCommand("UPDATE sale_order_header SET multiguia_flag = @multiguia WHERE sale_order_id= @saleOrderId")
                multiguiaCmd.Parameters.AddWithValue("@multiguia", If(Order.multipack_items.Count > 0, Integer.Parse(Order.quantity) * Order.multipack_items.Count, Order.Guides))
                multiguiaCmd.Parameters.AddWithValue("@saleOrderId", Order.sale_order_id)
                _InsertUpdateData(multiguiaCmd)
            End If


            'GUIA DE DEVOLUCION
            Select Case Order.LabelType
                ' Type 2 registers a return using the first tracking number and the product id
                ' taken from the open sale order form.
                Case 2
                    CreaDevolucion(Order.sale_order_id, 1, 8, 47, SaleOrderDetailForm.ProductIdTXT.Text,
                                   listReturnLabels.ElementAt(0).Key, "", CInt(Order.quantity))
                ' Type 3 writes the first tracking number onto the order's warranty record.
                Case 3
                    Dim warrantyCmd As New MySqlConnector.MySqlCommand(
                        "UPDATE sale_order_warranty SET tracking_number = @trackingNumber WHERE sale_order_id = @saleOrderId")
                    warrantyCmd.Parameters.AddWithValue("@trackingNumber", listReturnLabels.ElementAt(0).Key)
                    warrantyCmd.Parameters.AddWithValue("@saleOrderId", Order.sale_order_id)
                    _InsertUpdateData(warrantyCmd)

            End Select

            ' Only the first tracking number is shown on the form, even for multi-piece shipments.
            SaleOrderDetailForm.TrackingNumberTxt.Text = listReturnLabels.ElementAt(0).Key

            Return True
        Catch ex As Exception
            ' Any exception, including database or form access, is shown to the user and reported
            ' as False.
            MsgBox("Error al generar la guia: " & ex.Message, vbExclamation + vbOKOnly, "Aviso")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Builds the shipment body with the same piece rules as GenerateRequestRates, plus full
    ''' addresses, phones and emails; a failure shows a message and leaves _requestShipment as
    ''' Nothing.
    ''' </summary>
    Public Sub GenerateRequestShipment()
        Try
            ''''''''''''''''multiguia '''''''''''''''''''''''''

            Dim dims As New List(Of Shipment.Detalle)

            ' One piece per multipack item per unit, each with an empty Identificador.
            If Order.multipack_items.Count > 0 Then

                For q = 1 To Integer.Parse(Order.quantity)
                    For Each prod In Order.multipack_items
                        dims.Add(New Shipment.Detalle With {
                                .Identificador = "",
                                 .Dimensiones = New Shipment.Dimensiones With {
                                    .Largo = Double.Parse(prod.length),
                                    .Alto = Double.Parse(prod.height),
                                    .Ancho = Double.Parse(prod.width),
                                    .Peso = Double.Parse(prod.weight)
                                 }
                                    })
                    Next
                Next


            Else

                ' Order.Guides identical pieces when the order has no multipack items.
                For x As Double = 1 To Order.Guides
                    dims.Add(New Shipment.Detalle With {
                             .Identificador = "",
                             .Dimensiones = New Shipment.Dimensiones With {
                                .Largo = Double.Parse(Order.length),
                                .Alto = Double.Parse(Order.height),
                                .Ancho = Double.Parse(Order.width),
                                .Peso = Double.Parse(Order.weight)
                }
                    })
                Next

            End If


            ' For LabelType 1 or 3 the warehouse is the origin and the customer the destination,
            ' with the sale order id as Referencia1 and the order comments as the destination
            ' reference. Other types swap the parties and leave both references empty. The
            ' warehouse side always uses "Nave 3" as exterior number and its city as Colonia.
            _requestShipment = New RequestNewShipment With {
                .Cuenta = ApiCredentials("ApiAccount"),
                .Opciones = New Shipment.Opciones With {
                    .TipoEnvio = "P",
                    .TipoEntrega = "D",
                    .TipoServicio = Order.ServiceId,
                    .TipoCobro = "P"
                },
                .Referencia1 = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Order.sale_order_id, ""),
                .Contiene = "ND",
                .Origen = New Shipment.Origen With {
                    .Remitente = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Sender.company, Order.shipping_recipient),
                    .Domicilio = New Shipment.Domicilio With {
                        .Pais = "Mexico",
                        .Estado = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Sender.state, Order.shipping_state),
                        .Ciudad = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Sender.city, Order.shipping_city),
                        .Colonia = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Sender.city, Order.shipping_neighborhood),
                        .CodigoPostal = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Sender.zipcode, Order.shipping_zipcode),
                        .Calle = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Sender.address_1, Order.shipping_address1),
                        .NumeroExt = If(Order.LabelType = 1 OrElse Order.LabelType = 3, "Nave 3", Order.shipping_address2)
                    },
                     .Telefonos = New List(Of Shipment.Telefono) From {New Shipment.Telefono With {
                      .numeroTelefono = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Sender.contact_phone, Order.shipping_phone)
                     }},
                    .Email = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Sender.contact_email, "xxx@email.com")
                },
                .Destino = New Shipment.Destino With {
                    .Destinatario = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Order.shipping_recipient, Sender.company),
                    .Domicilio = New Shipment.Domicilio With {
                        .Pais = "Mexico",
                        .Estado = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Order.shipping_state, Sender.state),
                        .Ciudad = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Order.shipping_city, Sender.city),
                        .Colonia = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Order.shipping_neighborhood, Sender.city),
                        .CodigoPostal = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Order.shipping_zipcode, Sender.zipcode),
                        .Calle = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Order.shipping_address1, Sender.address_1),
                        .NumeroExt = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Order.shipping_address2, "Nave 3")
                    },
                    .Telefonos = New List(Of Shipment.Telefono) From {New Shipment.Telefono With {
                      .numeroTelefono = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Order.shipping_phone, Sender.contact_phone)
                     }},
                    .Email = If(Order.LabelType = 1 OrElse Order.LabelType = 3, "xxx@email.com", Sender.contact_email),
                    .Referencia = If(Order.LabelType = 1 OrElse Order.LabelType = 3, Order.comments, "")
                },
                .Detalle = dims
            }


        Catch ex As Exception
            ' The message box runs before the field is cleared, so CreateLabel stops at its
            ' Nothing check after the user closes it.
            MsgBox("Error al generar la petición:  " & ex.Message, vbExclamation + vbOKOnly, "Aviso")
            _requestShipment = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Posts _requestShipment and returns the parsed reply, whose guia field CreateLabel uses to
    ''' download the label.
    ''' </summary>
    Public Function SendRequestShipment() As ResponseNewShipment
        Try
            Dim rNewShipment As RestSharp.IRestResponse = _ApiHandler(ApiCredentials("UrlShipments"), Method.POST, New Dictionary(Of String, String) From {
                {"Authorization", $"Basic {ApiCredentials("ApiToken")}"},
                {"Content-Type", "application/json"}
            }, Nothing, Newtonsoft.Json.JsonConvert.SerializeObject(_requestShipment))
            ' The body is logged first, then checked against _errors; a match returns Nothing
            ' without deserializing.
            _addRequestTrack(Newtonsoft.Json.JsonConvert.SerializeObject(_requestShipment), rNewShipment.Content, "0", Order.sale_order_id, "Merch - Guia AMPM")

            '     ERROR
            If ResponseContainsError(rNewShipment.Content, _errors) Then
                Return Nothing
            End If

            '     OK
            Return Newtonsoft.Json.JsonConvert.DeserializeObject(Of ResponseNewShipment)(rNewShipment.Content)
        Catch ex As Exception
            MsgBox("Error al mandar la petición: " & ex.Message, vbExclamation + vbOKOnly, "Aviso")
            Return Nothing
        End Try

    End Function
    ''' <summary>
    ''' Requests the printable label for a guide number and returns the raw response body, which
    ''' CreateLabel treats as ZPL text.
    ''' </summary>
    Public Function SendRequestLabel(trackingNumber As String) As String
        Try
            ' Stored in a field so the same object is serialized for both the call and the log.
            _requestLabel = New Label.RequestDownloadLabel With {.Guia = trackingNumber, .TipoImpresion = "3"}
            Dim rLabel As RestSharp.IRestResponse = _ApiHandler(ApiCredentials("UrlLabels"), Method.POST, New Dictionary(Of String, String) From {
                {"Authorization", $"Basic {ApiCredentials("ApiToken")}"},
                {"Content-Type", "application/json"}
            }, Nothing, Newtonsoft.Json.JsonConvert.SerializeObject(_requestLabel))
            _addRequestTrack(Newtonsoft.Json.JsonConvert.SerializeObject(_requestLabel), rLabel.Content, "0", Order.sale_order_id, "Merch - Etiqueta AMPM")


            ' Only HTTP 200 returns content; any other status gives Nothing even though the body
            ' was logged.
            If rLabel.StatusCode = HttpStatusCode.OK Then
                Return rLabel.Content
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Error al mandar la petición: " & ex.Message, vbExclamation + vbOKOnly, "Aviso")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Splits multi-page ZPL into single labels, renders each to a PDF sized width by height, and
    ''' maps the 12-digit tracking number found in each page to its base64 PDF; any failure returns
    ''' Nothing for the whole batch.
    ''' </summary>
    Public Function SplitZplNConvertBase64(labelZpl As String, Optional width As Single = 102,
                                           Optional ByVal height As Single = 153) As Dictionary(Of String, String)

        Try

            Dim toReturnLabels As New List(Of String)
            Dim zplShipmentLabels As New Dictionary(Of String, String)

            'Separar las hojas Zpl
            Dim regexTrackingNumber As String = "\^FD(\d{12})\^FS"

            ' Pages are split where "^XZ" is followed by a space; the split removes that
            ' terminator, so it is added back after trimming each piece.
            Dim zplShipmentLabelsSplit = System.Text.RegularExpressions.Regex.Split(labelZpl, "\^XZ ")
            Dim tol As Integer = zplShipmentLabelsSplit.Length
            For cont As Integer = 1 To tol
                toReturnLabels.Add($"{ zplShipmentLabelsSplit(cont - 1).Trim() }^XZ")
            Next

            If toReturnLabels.Count <= 0 Then
                toReturnLabels.Add(labelZpl)
            End If

            Dim label As String = ""
            For Each label2 In toReturnLabels

                Dim cleanLabel As String = RemoveAccents(label2)
                ' Tracking numbers are taken from fields holding exactly 12 digits between ^FD and
                ' ^FS; the first match becomes the dictionary key.
                Dim matches As MatchCollection = Regex.Matches(cleanLabel, regexTrackingNumber)

                Dim printerStorage As IPrinterStorage = New PrinterStorage()
                Dim zplElementDrawer As ZplElementDrawer =
                        New ZplElementDrawer(printerStorage, New DrawerOptions() With {
                                .PdfOutput = True,
                                .RenderQuality = 100
                            })


                ' Only the first analyzed label of each page is drawn, so each split piece is
                ' expected to hold one label.
                Dim zplAnalyzer As ZplAnalyzer = New ZplAnalyzer(printerStorage, Nothing)
                Dim analyzeInfo As AnalyzeInfo = zplAnalyzer.Analyze(cleanLabel)

                ' The drawer returns PDF bytes for that label, which iTextSharp then re-lays onto
                ' a page of the requested size.
                Dim pdfBytes As Byte() = zplElementDrawer.DrawPdf(analyzeInfo.LabelInfos(0).ZplElements, width, height, 8) 'default: widht = 102, height =153

                Using pdfStream As MemoryStream = New MemoryStream(pdfBytes)
                    Using pdfReader As PdfReader = New PdfReader(pdfStream)

                        ' The new page is width x 2.833 by height x 2.833, so 102 x 153 gives
                        ' 288.966 x 433.449; the original page is stretched separately on each
                        ' axis to fill it.
                        Using outputStream As MemoryStream = New MemoryStream()

                            ' Ajustar el tamaño de la página PDF al tamaño requerido
                            Dim pageSize As New Rectangle(0, 0, width * 2.833, height * 2.833)

                            ' Crear un documento PDF con tamaño de página ajustado
                            Using document As New Document(pageSize)
                                ' Crear el escritor PDF en el nuevo documento
                                Using writer As PdfWriter = PdfWriter.GetInstance(document, outputStream)
                                    ' Abrir el documento
                                    document.Open()

                                    ' Obtener el contenido directo de la página
                                    Dim cb As PdfContentByte = writer.DirectContent

                                    ' Copiar la página original al nuevo documento
                                    Dim page As PdfImportedPage = writer.GetImportedPage(pdfReader, 1)

                                    ' Obtener las dimensiones originales de la página
                                    Dim originalPageSize As Rectangle = pdfReader.GetPageSizeWithRotation(1)

                                    ' Calcular el factor de escala
                                    Dim scaleFactorX As Single = (width * 2.833) / originalPageSize.Width
                                    ' The scale factors are target size divided by original size,
                                    ' for example 288.966 / 288 gives about 1.0034 horizontally.
                                    Dim scaleFactorY As Single = (height * 2.833) / originalPageSize.Height

                                    ' Agregar la página al documento
                                    cb.AddTemplate(page, scaleFactorX, 0, 0, scaleFactorY, 0, 0)

                                    ' Cerrar el documento
                                    document.Close()
                                End Using

                                ' Read after the writer's Using block ends, so the document has
                                ' been closed and the stream holds the finished PDF.
                                label = Convert.ToBase64String(outputStream.ToArray())
                            End Using

                        End Using
                    End Using
                End Using

                ' A repeated tracking number makes Add throw, and the Catch turns the whole result
                ' into Nothing.
                If Not String.IsNullOrEmpty(label) Then
                    zplShipmentLabels.Add(matches(0).Groups(1).Value, label)
                Else
                    ' An empty render drops every label found so far and returns Nothing.
                    Return Nothing
                End If
            Next

            Return zplShipmentLabels
        Catch ex As Exception
            MsgBox("Error al separar el ZPL: " & ex.Message, vbExclamation + vbOKOnly, "Aviso")
            Return Nothing
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Fetches tracking for one guide and stores the latest movement text as the order's carrier
    ''' status. It reads endpoint, token and account from m_configuration, not from ApiCredentials,
    ''' so it works without Login. Returns "OK", or Nothing on no movements, non-200 replies or any
    ''' exception.
    ''' </summary>
    Public Function StatusAMPM(tracking, sale_order_id)

        Try

            Dim oConection As New clsConexion
            Dim cmmCommandSQL As New MySqlCommand

            ' One command object is reused for the three scalar reads, and then for the update,
            ' which adds its parameters only after the reads.
            cmmCommandSQL.CommandText = "SELECT `value` FROM m_configuration WHERE `name`='ENDPOINT_AMPM_TRACKING';"
            Dim url_endpoint As String
            url_endpoint = _execScalar(cmmCommandSQL)

            cmmCommandSQL.CommandText = "SELECT `value` FROM m_configuration WHERE `name`='TOKEN_AMPM';"
            Dim token_ampm As String
            token_ampm = _execScalar(cmmCommandSQL)

            cmmCommandSQL.CommandText = "SELECT `value` FROM m_configuration WHERE `name`='ACCOUNT_AMPM';"
            Dim account As String
            account = _execScalar(cmmCommandSQL)
            ' The account must parse as an integer; otherwise the Catch returns Nothing.
            Dim cuenta As Integer = Integer.Parse(account)


            Dim client As New RestClient(url_endpoint)
            Dim request As New RestRequest(Method.POST)
            request.AddHeader("Authorization", "Basic " & token_ampm)
            request.AddHeader("Content-Type", "application/json")

            ' The endpoint expects an array, so a single-element list with the guide and account
            ' is sent.
            Dim r As New List(Of requestAMPM.requestAMPM) From {
                New requestAMPM.requestAMPM() With {
                    .Guia = tracking,
                    .Referencia = New requestAMPM.Referencia() With {
                        .Cuenta = cuenta,
                        .Referencia1 = Nothing,
                        .Referenicia2 = Nothing
                        }
                    }
                }

            request.AddJsonBody(Newtonsoft.Json.JsonConvert.SerializeObject(r))


            Dim response As IRestResponse
            response = client.Execute(request)
            If response.StatusCode = HttpStatusCode.OK Then
                ' Null JSON values are ignored, so missing fields keep their default values.
                Dim responseJson As List(Of responseAMPM.responseAMPM) = Newtonsoft.Json.JsonConvert.DeserializeObject(Of List(Of responseAMPM.responseAMPM))(response.Content, New Newtonsoft.Json.JsonSerializerSettings() With {.NullValueHandling = Newtonsoft.Json.NullValueHandling.Ignore})
                ' Only the last entry of the response array is read.
                Dim lastItem As responseAMPM.responseAMPM = responseJson.LastOrDefault()

                ' An entry with no movements leaves the stored status unchanged.
                If lastItem.movimientos.Count = "0" Then
                    Return Nothing
                Else
                    ' The last movement in the list is taken as the current status.
                    Dim lastMovimiento As responseAMPM.Movimiento = lastItem.movimientos.Last()
                    Dim info As String = lastMovimiento.movimiento

                    ' Written to carrier_shipping_status of the sale order header, overwriting any
                    ' earlier value.
                    cmmCommandSQL.CommandText = "UPDATE sale_order_header SET carrier_shipping_status = @status WHERE sale_order_id = @saleOrderId"
                    cmmCommandSQL.Parameters.AddWithValue("@status", info)
                    cmmCommandSQL.Parameters.AddWithValue("@saleOrderId", sale_order_id)
                    _InsertUpdateData(cmmCommandSQL)
                    Return "OK"
                End If
            Else
                Return Nothing
            End If

        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Same checks and filtering as QuoteList, but the request is awaited and each row has two
    ''' extra elements.
    ''' </summary>
    Public Async Function QuoteListAsync() As Task(Of List(Of String())) Implements IGeneralCarrier.QuoteListAsync

        Dim lstRates As New List(Of String())

        Try
            ' Both conditions are evaluated; blocking sets QuoteBlock, which callers can read to
            ' tell a blocked carrier from an empty quote.
            If Not CarrierIsActive("ACTIVE_CUSTOMERS_AMPM_MERCH", Order.customer_id) And Not Order.QuoteByZip Then
                Order.QuoteBlock = True
                Return Nothing
            End If

            If Not ProductIsActive(47, Order.product_id) Then
                Return Nothing
            End If

            If Not ValidateSize() Then
                Return Nothing
            End If

            GenerateRequestRates()

            If _requestRates Is Nothing Then
                Return Nothing
            End If

            Dim rs As List(Of ResponseRates) = Await SendRequestRatesAsync()

            If rs Is Nothing Then
                Return Nothing
            End If

            Dim responses = rs.Where(Function(service) ActiveServices.Contains(service.tipoServicioId.ToString)).ToList

            If responses Is Nothing Or responses.Count <= 0 Then
                Return Nothing
            End If

            For Each rate As ResponseRates In responses
                ' Adds the current multipack item and, for zip-code quotes only, the zip used, so
                ' callers can match each rate to the item and destination it was priced for.
                lstRates.Add(New String() {False, "AMPM", $"{rate.tipoServicioId},{rate.tipoServicio}", rate.diasCompromiso, CStr(Double.Parse(rate.total)), "47", Order.multipack_current_item, If(Order.QuoteByZip, Order.shipping_zipcode, Nothing)})
            Next

            Return lstRates

        Catch ex As Exception
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Async twin of SendRequestRates; it logs only when a sale order id exists, since zip-code
    ''' quotes may run without one.
    ''' </summary>
    Public Async Function SendRequestRatesAsync() As Task(Of List(Of ResponseRates))
        Try

            Dim _headersRates As New Dictionary(Of String, String) From {
                {"Authorization", $"Basic {ApiCredentials("ApiToken")}"},
                {"Content-Type", "application/json"}
            }
            Dim resp As RestSharp.IRestResponse = Await _ApiHandlerAsync(ApiCredentials("UrlQuotes"), Method.POST, _headersRates, Nothing,
                               Newtonsoft.Json.JsonConvert.SerializeObject(_requestRates))
            ' Logging happens before deserialization, so failed parses are still recorded.
            If Not String.IsNullOrEmpty(Order.sale_order_id) Then _addRequestTrack(Newtonsoft.Json.JsonConvert.SerializeObject(_requestRates), resp.Content, "0", Order.sale_order_id,
                         "Merch - Cotiza AMPM")

            Return Newtonsoft.Json.JsonConvert.DeserializeObject(Of List(Of ResponseRates))(resp.Content)

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

#Region "GetTrackingStatus"
    ''' <summary>
    ''' Queries tracking for Order.tracking_number and returns the first element of the JSON array
    ''' reply as a JToken; any failure, including a non-array body, gives Nothing.
    ''' </summary>
    Public Async Function GetTrackingStatus() As Task(Of Object) Implements IGeneralCarrier.GetTrackingStatus
        Try

            ' Rebuilt on every call so earlier queries do not add extra guides to the request.
            _requestTracking = New List(Of RequestTracking)

            _requestTracking.Add(New RequestTracking With {.Guia = Order.tracking_number, .Referencia = New Tracking.Referencia With {
                                                                 .Cuenta = ApiCredentials("ApiAccount")}})

            Dim _responseTracking As RestSharp.IRestResponse = Await _ApiHandlerAsync(ApiCredentials("UrlTracking"), Method.POST, New Dictionary(Of String, String) From {
                {"Authorization", $"Basic {ApiCredentials("ApiToken")}"},
                {"Content-Type", "application/json"}
            }, Nothing, Newtonsoft.Json.JsonConvert.SerializeObject(_requestTracking))

            If Not String.IsNullOrEmpty(Order.sale_order_id) Then _addRequestTrack(Newtonsoft.Json.JsonConvert.SerializeObject(_requestTracking), _responseTracking.Content, "0", Order.sale_order_id, "Merch - Rastreo AMPM")

            ' The body must be a JSON array; an object or error text makes Parse throw.
            Dim jsonArray As JArray = JArray.Parse(_responseTracking.Content)

            ' Only the first element is returned, matching the single guide sent.
            Return jsonArray(0)


        Catch ex As Exception
            Return Nothing
        End Try
    End Function
#End Region
End Class
