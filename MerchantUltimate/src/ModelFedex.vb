' Connects the application to the FedEx web services and to the MySQL tables that support them.
' Endpoint URLs, the OAuth client id and the current bearer token all live in m_configuration, and
' every call reads them there. The shared state is the TOKEN-REFRESH-FEDEX row: RefreshToken
' writes it, and GetFedexRateByZip and REST_FEDEX read it. The three underscore-prefixed methods
' post a raw JSON string and return the reply text, or "0" on any failure. GetFedexRateByZip
' builds a typed rate request, tries up to three times and refreshes the token when it gets a 401.
' REST_FEDEX stores the latest tracking scan on a sale order.
Imports System.Configuration
Imports System.IO
Imports System.Net
Imports Newtonsoft.Json
Imports RestSharp
Imports MerchantBLLWPF.Modelos

Module ModelFedex

    ''' <summary>
    ''' Looks up the state, municipality and code for one postal code with a parameterized query.
    ''' Callers must check for Nothing, because a missing code and any database error both show a
    ''' message box and return Nothing.
    ''' </summary>
    Public Function _getPostalCodeinfo(zipcode) As DataRow
        Try
            Dim funciones As New MerchantBLLWPF.Modelos.clsConexion
            Dim dt As DataTable = funciones.TraeDataTable("SELECT d_state, d_municipality, d_code FROM m_zip_code WHERE d_code = @zipcode limit 1", {New MySqlConnector.MySqlParameter("@zipcode", zipcode)}, CommandType.Text)
            ' A postal code with no match is turned into an exception, so it shows the same
            ' information box as a failed query.
            If dt.Rows.Count = 0 Then
                Throw New Exception("Ocurrio un error al consultar el codigo postal. Conserve la calma y no se desespere.")

            End If
            Return dt.Rows(0)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Information, "Aviso")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Posts strParams, which must already be a JSON string, to the URL stored under
    ''' ENDPOINT_FEDEXRATESERVICE and returns the response body as text. GetResponse throws on
    ''' non-success HTTP statuses, so those, like a bad URL or a network error, all become the
    ''' string "0" that callers compare against.
    ''' </summary>
    Public Function _getFedexRate(strParams) As String

        Try
            Dim cmdParams As New MySqlConnector.MySqlCommand
            cmdParams.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_FEDEXRATESERVICE';"
            Dim endPointUrl As String = ModelMain._execScalar(cmdParams)

            Dim httpWebRequest As HttpWebRequest = WebRequest.Create(endPointUrl)
            httpWebRequest.Method = "POST"
            httpWebRequest.ContentType = "application/json"

            Using streamWriter As Stream = httpWebRequest.GetRequestStream()
                ' The byte count is taken from the UTF-8 encoding, not the character count, so
                ' multi-byte text is written in full; for example "ñ" is one character but two
                ' bytes.
                streamWriter.Write(Text.Encoding.UTF8.GetBytes(strParams), 0, Text.Encoding.UTF8.GetByteCount(strParams))
            End Using

            Using httpResponse As HttpWebResponse = httpWebRequest.GetResponse()
                Using streamReader As New StreamReader(httpResponse.GetResponseStream())
                    Return streamReader.ReadToEnd()
                End Using
            End Using

        Catch ex As Exception
            Return "0"
        End Try

    End Function

    ''' <summary>
    ''' Works the same way as _getFedexRate but posts to the ENDPOINT_FEDEXCREATELABEL URL, and
    ''' returns "0" on any failure.
    ''' </summary>
    Public Function _createFedexLabel(strParams) As String

        Try
            Dim cmdParams As New MySqlConnector.MySqlCommand
            cmdParams.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_FEDEXCREATELABEL';"
            Dim endPointUrl As String = ModelMain._execScalar(cmdParams)

            Dim httpWebRequest As HttpWebRequest = WebRequest.Create(endPointUrl)
            httpWebRequest.Method = "POST"
            httpWebRequest.ContentType = "application/json"

            Using streamWriter As Stream = httpWebRequest.GetRequestStream()
                streamWriter.Write(Text.Encoding.UTF8.GetBytes(strParams), 0, Text.Encoding.UTF8.GetByteCount(strParams))
            End Using

            Using httpResponse As HttpWebResponse = httpWebRequest.GetResponse()
                Using streamReader As New StreamReader(httpResponse.GetResponseStream())
                    Return streamReader.ReadToEnd()
                End Using
            End Using

        Catch ex As Exception
            Return "0"
        End Try

    End Function

    ''' <summary>
    ''' Posts a one-field JSON body built from the tracking number to the
    ''' ENDPOINT_FEDEXGETSHIPPINGSTATUS URL, and returns the reply text or "0".
    ''' </summary>
    Public Function _getFedexShippingStatus(tracking_number) As String

        Try
            Dim cmdParams As New MySqlConnector.MySqlCommand
            cmdParams.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_FEDEXGETSHIPPINGSTATUS';"
            Dim endPointUrl As String = ModelMain._execScalar(cmdParams)

            ' The value goes between the quotes unchanged; for tracking_number 123 the body is
            ' {"tracking_number":"123"}.
            Dim strParams As String = "{""tracking_number"":""" & tracking_number & """}"

            Dim httpWebRequest As HttpWebRequest = WebRequest.Create(endPointUrl)
            httpWebRequest.Method = "POST"
            httpWebRequest.ContentType = "application/json"

            Using streamWriter As Stream = httpWebRequest.GetRequestStream()
                streamWriter.Write(Text.Encoding.UTF8.GetBytes(strParams), 0, Text.Encoding.UTF8.GetByteCount(strParams))
            End Using

            Using httpResponse As HttpWebResponse = httpWebRequest.GetResponse()
                Using streamReader As New StreamReader(httpResponse.GetResponseStream())
                    Return streamReader.ReadToEnd()
                End Using
            End Using

        Catch ex As Exception
            Return "0"
        End Try

    End Function


    ''' <summary>
    ''' allData must hold FromPostalcode, ToPostalcode, Weight, Length, Width and Height. A missing
    ''' key or a non-numeric measure throws inside the Try, and the method returns Nothing. On
    ''' success it returns four strings: "Fedex", the service type of the first rate detail, "5",
    ''' and the total net charge of the first rated shipment.
    ''' </summary>
    Public Function GetFedexRateByZip(allData As Dictionary(Of String, String), service_type As String) As String()
        Try
            ' The request is built once, outside the retry loop, so every attempt sends the same
            ' body. It describes one Mexican-domestic package in KG and CM, and totalWeight
            ' repeats the package weight.
            Dim request = New Global.MerchantUltimate.MerchantUltimate.Models.Fedex.Quotes.RequestRates With {
                    .accountNumber = New Global.MerchantUltimate.MerchantUltimate.Models.Fedex.Quotes.AccountNumber With {
                        .value = ConfigurationManager.AppSettings("AccountNumber")
                    }, .requestedShipment = New Global.MerchantUltimate.MerchantUltimate.Models.Fedex.Quotes.RequestedShipment With {
                        .shipper = New Global.MerchantUltimate.MerchantUltimate.Models.Fedex.Quotes.Shipper With {
                            .address = New Global.MerchantUltimate.MerchantUltimate.Models.Fedex.Quotes.Address With {
                                .postalCode = allData("FromPostalcode"),
                                .countryCode = "MX"
                            }
                        },
                        .recipient = New Global.MerchantUltimate.MerchantUltimate.Models.Fedex.Quotes.Recipient With {
                            .address = New Global.MerchantUltimate.MerchantUltimate.Models.Fedex.Quotes.Address With {
                                .postalCode = allData("ToPostalcode"),
                                .countryCode = "MX"
                            }
                        },
                        .rateRequestType = New List(Of String) From {
                            "ACCOUNT"
                        },
                        .serviceType = service_type,
                        .pickupType = "USE_SCHEDULED_PICKUP",
                        .packagingType = "YOUR_PACKAGING",
                        .totalWeight = Double.Parse(allData("Weight")),
                        .requestedPackageLineItems = New List(Of Global.MerchantUltimate.MerchantUltimate.Models.Fedex.Quotes.RequestedPackageLineItem)() From {
                            New Global.MerchantUltimate.MerchantUltimate.Models.Fedex.Quotes.RequestedPackageLineItem With {
                                .groupPackageCount = 1,
                                .weight = New Global.MerchantUltimate.MerchantUltimate.Models.Fedex.Quotes.Weight With {
                                    .units = "KG",
                                    .value = Double.Parse(allData("Weight"))
                                },
                                .dimensions = New Global.MerchantUltimate.MerchantUltimate.Models.Fedex.Quotes.Dimensions With {
                                    .length = Double.Parse(allData("Length")),
                                    .width = Double.Parse(allData("Width")),
                                    .height = Double.Parse(allData("Height")),
                                    .units = "CM"
                                }
                            }
                        }
                    }
                }


            ' Allows at most three attempts. The token is read again on each pass, so a token
            ' saved by RefreshToken after a 401 is used on the next pass. For example: attempt 1
            ' gets 401 and refreshes, then attempt 2 gets 200 and returns.
            For i As Integer = 1 To 3

                Dim _cmdParams = New MySqlConnector.MySqlCommand()

                _cmdParams.CommandText = "SELECT value FROM m_configuration WHERE name = 'TOKEN-REFRESH-FEDEX'"

                Dim token As String = ModelMain._execScalar(_cmdParams)

                ' Configuramos la URL y los encabezados
                _cmdParams.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_FEDEX_RATES'"
                Dim client = New RestClient(ModelMain._execScalar(_cmdParams))
                ' An empty resource means the POST goes to the base URL read from
                ' ENDPOINT_FEDEX_RATES.
                Dim request2 = New RestRequest("", Method.POST, DataFormat.Json)
                request2.AddHeader("Authorization", "Bearer " & token)
                request2.AddHeader("Content-Type", "application/json")
                ' The reply is requested in Spanish; the error text matched below is the Spanish
                ' wording.
                request2.AddHeader("x-locale", "es_MX")

                ' Agregamos el cuerpo de la solicitud
                request2.AddJsonBody(JsonConvert.SerializeObject(request))

                Dim response As IRestResponse = client.Execute(request2)
                ' Statuses other than 200 and 401 cause no token refresh; the loop simply tries
                ' again with the same token.
                Select Case response.StatusCode
                    Case HttpStatusCode.OK

                        Dim result = JsonConvert.DeserializeObject(Of Global.MerchantUltimate.MerchantUltimate.Models.Fedex.Quotes.ResponseRates)(response.Content)
                        ' Only the first rate reply detail and its first rated shipment are read;
                        ' any other rates in the reply are ignored.
                        Return {"Fedex", result.output.rateReplyDetails(0).serviceType, "5", result.output.rateReplyDetails(0).ratedShipmentDetails(0).totalNetCharge.ToString()}
                    Case HttpStatusCode.Unauthorized
                        RefreshToken()
                End Select
                ' A reply saying the package exceeds the service's maximum dimensions ends the
                ' method at once, instead of spending the remaining attempts on the same body.
                If response.Content.Contains("Las dimensiones ingresadas superan la dimensión máxima para este servicio. Consulte la Guía de servicios de FedEx.") Then
                    Return Nothing
                End If
            Next
            ' Reached after three attempts without a 200 reply.
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Requests a new access token with the client-credentials grant from the URL under
    ''' TOKEN-URL-FEDEX. The client id comes from m_configuration and the secret from the
    ''' ClientSecret app setting. Only a 200 reply updates TOKEN-REFRESH-FEDEX; any other outcome is
    ''' swallowed and leaves the old token in place.
    ''' </summary>
    Public Sub RefreshToken()

        Try


            Dim functions = New clsConexion()
            Dim _cmdParams = New MySqlConnector.MySqlCommand()

            ' The same command object serves both lookups; only its text changes, and it carries
            ' no parameters.
            _cmdParams.CommandText = "SELECT value FROM m_configuration WHERE name = 'TOKEN-URL-FEDEX'"

            Dim _url As String = ModelMain._execScalar(_cmdParams)
            _cmdParams.CommandText = "SELECT value FROM m_configuration WHERE name = 'client_id_fedex';"

            Dim _client_Id As String = ModelMain._execScalar(_cmdParams)

            Dim client = New RestClient(_url)
            Dim request2 = New RestRequest(Method.POST)
            request2.AddParameter("client_id", _client_Id)
            request2.AddParameter("client_secret", ConfigurationManager.AppSettings("ClientSecret"))
            request2.AddParameter("grant_type", "client_credentials")
            request2.AddHeader("Content-Type", "application/x-www-form-urlencoded")

            Dim response As IRestResponse = client.Execute(request2)

            If response.StatusCode = HttpStatusCode.OK Then
                Dim result_token = JsonConvert.DeserializeObject(Of Global.MerchantUltimate.MerchantUltimate.Models.Fedex.Token.ResponseToken)(response.Content)
                ' date_upd is saved as yyyy-MM-dd text, so it records the day of the refresh but
                ' not the time.
                functions.EjecutaConsulta("UPDATE m_configuration SET value = @value, date_upd = @date_upd where name= 'TOKEN-REFRESH-FEDEX'", {New MySqlConnector.MySqlParameter("@value", result_token.access_token), New MySqlConnector.MySqlParameter("@date_upd", Date.Now.ToString("yyyy-MM-dd"))}, CommandType.Text)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Sends one tracking number with detailed scans, using the stored token as it is; this method
    ''' never calls RefreshToken. On a 200 reply it writes the first scan event's description to
    ''' carrier_shipping_status for sale_order_id and returns "OK". A non-200 reply or any exception
    ''' returns Nothing.
    ''' </summary>
    Public Function REST_FEDEX(tracking, sale_order_id)
        Try
            Dim cmdParamsFEDEX As New MySqlConnector.MySqlCommand
            cmdParamsFEDEX.CommandText = "SELECT value FROM m_configuration WHERE name = 'TOKEN-REFRESH-FEDEX';"
            Dim tokenS As String = ModelMain._execScalar(cmdParamsFEDEX)
            cmdParamsFEDEX.CommandText = "SELECT `value` FROM m_configuration WHERE name='ENDPOINT_FEDEX_TRACKING';"
            Dim url As String = ModelMain._execScalar(cmdParamsFEDEX)

            Dim client = New RestClient(url)
            Dim request2 = New RestRequest(Method.POST)
            request2.AddHeader("Authorization", "Bearer " + tokenS)
            request2.AddHeader("Content-Type", "application/json")

            ' The tracking list holds only this one number, so only result index 0 is read below.
            Dim op As New MerchantBLLWPF.Services.RequestFedex
            op.includeDetailedScans = True
            op.trackingInfo = New List(Of MerchantBLLWPF.Services.TrackingInfo)
            op.trackingInfo.Add(New MerchantBLLWPF.Services.TrackingInfo With {
                                    .trackingNumberInfo = New MerchantBLLWPF.Services.TrackingNumberInfo_ With {
                                        .trackingNumber = CStr(tracking)
                                    }
                                })

            request2.AddJsonBody(Newtonsoft.Json.JsonConvert.SerializeObject(op))

            Dim response As IRestResponse = client.Execute(request2)

            Dim callbackText As String
            Dim statusDelivery As String

            If response.StatusCode = HttpStatusCode.OK Then
                Dim result_token = JsonConvert.DeserializeObject(Of Actualizador_Fedex.Services.responseFDX)(response.Content)
                ' Takes the first scan event of the first track result as the current status.
                ' First throws on an empty list, and the Catch turns that into Nothing.
                Dim actualEvent As Actualizador_Fedex.Services.ScanEvent = result_token.output.completeTrackResults(0).trackResults(0).scanEvents.First

                If actualEvent IsNot Nothing Then
                    statusDelivery = actualEvent.eventDescription

                    ' The command's parameter collection was empty up to here, because both
                    ' earlier lookups used literal text.
                    cmdParamsFEDEX.CommandText = "UPDATE sale_order_header SET carrier_shipping_status = @status WHERE sale_order_id = @sale_order_id"
                    cmdParamsFEDEX.Parameters.AddWithValue("@status", statusDelivery)
                    cmdParamsFEDEX.Parameters.AddWithValue("@sale_order_id", sale_order_id)
                    ModelMain._InsertUpdateData(cmdParamsFEDEX)

                    callbackText = "OK"
                End If
            Else
                Return Nothing
            End If
            ' Is "OK" only when an event was found and the update was issued.
            Return callbackText
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

End Module
