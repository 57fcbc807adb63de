' Confirms shipment of Walmart Mexico marketplace orders by posting a shipment payload to a
' purchase order's "/ship" endpoint. Each confirm method looks up the stored order line by Walmart
' order number and order id, and reads the ship endpoint base from m_configuration. It then
' fetches an access token through its matching token function and posts a single-line shipment of
' quantity one. Request and response pairs are written to pcg_request through clsConexion, and
' results come back as Boolean. The standard path uses RestSharp and the stored tracking number;
' the self-shipping path uses HttpWebRequest with a carrier and tracking number supplied by the
' caller.
Imports System.IO
Imports Newtonsoft.Json.Linq
Imports System.Net
Imports RestSharp
Module ModelWalmart

#Region "WALMART"
    ''' <summary>
    ''' Obtains an access token with a client-credentials POST to the URL stored under
    ''' ENDPOINT_WM_PANGEA_TOKEN. Every failure ends as the string "0", so callers never see an
    ''' exception: configuration lookup, network, a non-success HTTP status (GetResponse throws for
    ''' those), JSON parsing, or a short or missing access_token.
    ''' </summary>
    Function _getWMToken() As String
        Dim httpWebRequest As HttpWebRequest
        Dim httpResponse As HttpWebResponse
        Dim cmd As New MySqlConnector.MySqlCommand
        cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_WM_PANGEA_TOKEN';"
        Try
            Dim authURL As String = ModelMain._execScalar(cmd)
            Dim json As String
            ' The configured value is used as the complete URL; nothing is appended to it.
            httpWebRequest = WebRequest.Create(authURL)
            httpWebRequest.Accept = "application/json"
            httpWebRequest.Headers("Authorization") = "Basic <WALMART_BASIC_AUTH>"
            httpWebRequest.ContentType = "application/x-www-form-urlencoded"
            httpWebRequest.Headers("WM_QOS.CORRELATION_ID") = "1234hfvgtr"
            httpWebRequest.Headers("WM_SVC.NAME") = "Walmart Marketplace"
            httpWebRequest.Headers("WM_MARKET") = "MX"
            httpWebRequest.Method = "POST"
            Dim postData = "grant_type=client_credentials"
            With httpWebRequest
                ' The form body must be fully written and the stream closed before GetResponse,
                ' which is what actually sends the request.
                Using requestStream = .GetRequestStream()
                    requestStream.Write(System.Text.Encoding.UTF8.GetBytes(postData), 0, System.Text.Encoding.UTF8.GetByteCount(postData))
                End Using
                httpResponse = httpWebRequest.GetResponse()
                Using httpResponse
                    Using streamReader = New StreamReader(httpResponse.GetResponseStream())
                        json = streamReader.ReadToEnd()
                    End Using
                End Using
                Dim jsonObject As JObject = JObject.Parse(json)
                ' The token is accepted only when Len of the selected token exceeds 5. A response
                ' without access_token gives Nothing, Len returns 0, and the function returns "0".
                If Len(jsonObject.SelectToken("access_token")) > 5 Then
                    Return CStr(jsonObject.SelectToken("access_token"))
                Else
                    Return "0"
                End If
            End With
        Catch ex As Exception
            Return "0"
        End Try
    End Function

    ''' <summary>
    ''' Same request and same token URL as _getWMToken, differing only in the Authorization
    ''' credential; _confirmShippingWMSelfShipping relies on this variant.
    ''' </summary>
    Function _getWMTokenSelfShipping() As String
        Dim httpWebRequest As HttpWebRequest
        Dim httpResponse As HttpWebResponse
        Dim cmd As New MySqlConnector.MySqlCommand
        cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_WM_PANGEA_TOKEN';"
        Try
            Dim authURL As String = ModelMain._execScalar(cmd)
            Dim json As String
            httpWebRequest = WebRequest.Create(authURL)
            httpWebRequest.Accept = "application/json"
            httpWebRequest.Headers("Authorization") = "Basic <WALMART_SELFSHIPPING_BASIC_AUTH>"
            httpWebRequest.ContentType = "application/x-www-form-urlencoded"
            httpWebRequest.Headers("WM_QOS.CORRELATION_ID") = "1234hfvgtr"
            httpWebRequest.Headers("WM_SVC.NAME") = "Walmart Marketplace"
            httpWebRequest.Headers("WM_MARKET") = "MX"
            httpWebRequest.Method = "POST"
            Dim postData = "grant_type=client_credentials"
            With httpWebRequest
                Using requestStream = .GetRequestStream()
                    requestStream.Write(System.Text.Encoding.UTF8.GetBytes(postData), 0, System.Text.Encoding.UTF8.GetByteCount(postData))
                End Using
                httpResponse = httpWebRequest.GetResponse()
                Using httpResponse
                    Using streamReader = New StreamReader(httpResponse.GetResponseStream())
                        json = streamReader.ReadToEnd()
                    End Using
                End Using
                Dim jsonObject As JObject = JObject.Parse(json)
                If Len(jsonObject.SelectToken("access_token")) > 5 Then
                    Return CStr(jsonObject.SelectToken("access_token"))
                Else
                    Return "0"
                End If
            End With
        Catch ex As Exception
            Return "0"
        End Try
    End Function

    ''' <summary>
    ''' Confirms shipment for an order line stored in m_walmartorderitem, using that line's stored
    ''' tracking number. Returns True only when Walmart answers with the status description
    ''' "Accepted". A missing line, any other status or any exception returns False.
    ''' </summary>
    Function _confirmShippingWM(reference_order_number As String, shipping_id_number As String, sale_order_id As String) As Boolean
        Dim responseStr As String
        Try
            Dim cmd As New MySqlConnector.MySqlCommand()
            cmd.CommandText = "select * from m_walmartorderitem where walmart_order_number = @reference_order_number and order_id = @shipping_id_number;"
            cmd.Parameters.AddWithValue("@reference_order_number", reference_order_number)
            cmd.Parameters.AddWithValue("@shipping_id_number", shipping_id_number)
            Dim dtOrderItem As DataTable = ModelMain._GetDataTable(cmd)
            Dim rows As Integer = dtOrderItem.Rows.Count
            If rows > 0 Then
                ' Only the first matching row is shipped; further rows for the same order number
                ' and id are ignored.
                Dim po As String = dtOrderItem.Rows(0)("purchase_order").ToString()
                Dim line_number As String = dtOrderItem.Rows(0)("line_number").ToString()
                Dim shipment_line_no As String = dtOrderItem.Rows(0)("shipment_line_no").ToString()
                Dim tracking_number As String = dtOrderItem.Rows(0)("tracking_number").ToString()
                Dim strConsult As String
                Dim endPoint As String
                Dim AccessToken As String
                ' Reuses cmd; the two parameters added above stay attached, but this query
                ' references none of them.
                cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_WM_PANGEA_CONFIRMSHIPPING';"
                endPoint = ModelMain._execScalar(cmd)
                ' A token is fetched on every confirmation; nothing is cached between calls.
                AccessToken = _getWMToken()
                ' No separator is inserted, so the configured base must end where the purchase
                ' order goes: base ".../orders/" plus po "123" gives ".../orders/123/ship".
                endPoint += po & "/ship"
                Dim client = New RestClient(endPoint)
                ' An empty resource keeps the request URL exactly as built for the client.
                Dim peticion = New RestRequest("", Method.POST, DataFormat.None)
                peticion.AddHeader("Accept", "application/json")
                peticion.AddHeader("Authorization", "Basic <WALMART_BASIC_AUTH>")
                peticion.AddHeader("WM_SEC.ACCESS_TOKEN", AccessToken)
                peticion.AddHeader("WM_SVC.NAME", "Walmart Marketplace")
                peticion.AddHeader("Content-Type", "application/json")
                peticion.AddHeader("WM_QOS.CORRELATION_ID", "1234hfvgtr")
                peticion.AddHeader("WM_MARKET", "mx")
                peticion.AddHeader("WM_CONSUMER.CHANNEL.TYPE", "<WALMART_CONSUMER_CHANNEL_TYPE>")
                ' The JSON is hand-built and every value is embedded as a quoted string, so
                ' primeLineNo, shipmentLineNo and amount travel as text; for example, line_number
                ' 1 becomes "1". Quantity is always one EACH, and trackingURL and carrier are
                ' fixed FedEx values whatever the stored order holds.
                strConsult = "{
                      """ & "shipments" & """: [
                             {
                               """ & "shipmentLines" & """: [
                                 {
                                    """ & "primeLineNo" & """: """ & line_number & """,
                                    """ & "shipmentLineNo" & """: """ & shipment_line_no & """,
                                    """ & "quantity" & """: {
                                    """ & "unitOfMeasurement" & """: """ & "EACH" & """,
                                    """ & "amount" & """: """ & "1" & """
                                   }
                                 }
                               ],
                               """ & "trackingNumber" & """: """ & tracking_number & """,
                               """ & "trackingURL" & """: """ & "http://www.fedex.com" & """,
                               """ & "carrier" & """: """ & "MX-FEDX" & """
                             }
                           ]
                    }"
                Dim mConexion As New MerchantBLLWPF.Modelos.clsConexion

                Try
                    ' With ParameterType.RequestBody, RestSharp uses the parameter name as the
                    ' body's content type, so the name here must stay "application/json".
                    peticion.AddParameter("application/json", strConsult, ParameterType.RequestBody)
                    Dim Response As IRestResponse = client.Execute(peticion)
                    ' This is an exact text match on the status description, which HTTP 202
                    ' reports as "Accepted". A 200 "OK" or any error status returns False, and
                    ' those responses are not logged.
                    If Response.StatusDescription = "Accepted" Then
                        responseStr = Response.Content
                        'Guardar request response PAQ
                        mConexion.EjecutaConsulta("INSERT INTO pcg_request (request_str, response_str, purchase_order_id, sale_order_id, date_created, source) VALUES (@request_str, @response_str, @purchase_order_id, @sale_order_id, NOW(), 'WalMart')", {New MySqlConnector.MySqlParameter("@request_str", strConsult), New MySqlConnector.MySqlParameter("@response_str", If(responseStr, "")), New MySqlConnector.MySqlParameter("@purchase_order_id", reference_order_number), New MySqlConnector.MySqlParameter("@sale_order_id", sale_order_id)}, CommandType.Text)
                        Return True
                    Else
                        Return False
                    End If
                Catch ex As Exception
                    'Guardar error en request PAQ
                    mConexion.EjecutaConsulta("INSERT INTO pcg_request (request_str, response_str, purchase_order_id, sale_order_id, date_created, source) VALUES (@request_str, @response_str, @purchase_order_id, @sale_order_id, NOW(), 'WalMart')", {New MySqlConnector.MySqlParameter("@request_str", strConsult), New MySqlConnector.MySqlParameter("@response_str", ex.Message), New MySqlConnector.MySqlParameter("@purchase_order_id", reference_order_number), New MySqlConnector.MySqlParameter("@sale_order_id", sale_order_id)}, CommandType.Text)
                    ' A thrown call is logged with the exception message in place of a response
                    ' body, keyed by the same order ids as a success.
                    Return False
                End Try
            Else
                Return False
            End If
        Catch ex As Exception
            ' Failures before the request is built, such as the order lookup or the configuration
            ' read, return False without writing a pcg_request row.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Self-shipping variant: it looks up m_walmartorderselfshipping but takes the carrier and
    ''' tracking number from the caller, and sends through HttpWebRequest with the self-shipping
    ''' token. Any 2xx response counts as success, because GetResponse throws on error statuses and
    ''' those land in the inner catch.
    ''' </summary>
    Function _confirmShippingWMSelfShipping(reference_order_number As String, shipping_id_number As String, sale_order_id As String, carrier As String, tracking_number As String) As Boolean
        Try
            Dim cmd As New MySqlConnector.MySqlCommand
            cmd.CommandText = "select * from m_walmartorderselfshipping where walmart_order_number = @reference_order_number and order_id = @shipping_id_number;"
            cmd.Parameters.AddWithValue("@reference_order_number", reference_order_number)
            cmd.Parameters.AddWithValue("@shipping_id_number", shipping_id_number)
            Dim dtOrderItem As DataTable = ModelMain._GetDataTable(cmd)
            Dim rows As Integer = dtOrderItem.Rows.Count

            If rows > 0 Then
                Dim httpWebRequest As HttpWebRequest
                Dim httpResponse As HttpWebResponse
                Dim endPoint As String
                Dim json As String
                Dim AccessToken As String

                cmd.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_WM_PANGEA_CONFIRMSHIPPING';"
                endPoint = ModelMain._execScalar(cmd)
                AccessToken = _getWMTokenSelfShipping()

                ' Same concatenation rule as the standard path: base, then purchase_order, then
                ' "/ship", with no separator added.
                endPoint = endPoint & dtOrderItem.Rows(0)("purchase_order") & "/ship"
                httpWebRequest = WebRequest.Create(endPoint)
                httpWebRequest.Accept = "application/json"
                httpWebRequest.Headers("Authorization") = "Basic <WALMART_SELFSHIPPING_BASIC_AUTH>"
                httpWebRequest.ContentType = "application/json"
                httpWebRequest.Headers("WM_SEC.ACCESS_TOKEN") = AccessToken
                httpWebRequest.Headers("WM_CONSUMER.CHANNEL.TYPE") = "<WALMART_CONSUMER_CHANNEL_TYPE>"
                httpWebRequest.Headers("WM_SVC.NAME") = "Walmart Marketplace"
                httpWebRequest.Headers("WM_MARKET") = "mx"
                httpWebRequest.Headers("WM_QOS.CORRELATION_ID") = "1234hfvgtr"
                httpWebRequest.Method = "POST"

                Dim urlCarrier = ""

                If UCase(carrier) = "FEDEX" Or UCase(carrier) = "DHL" Or UCase(carrier) = "ESTAFETA" Then
                    carrier = carrier
                    urlCarrier = "https://www." & LCase(carrier) & ".com"
                Else
                    urlCarrier = "https://www." & LCase(carrier) & ".com"
                    carrier = "OTHER"
                End If

                ' Strips the literal, case-sensitive marker "Selfshipping" and then trims, so
                ' "Selfshipping 7781" becomes "7781".
                tracking_number = tracking_number.Replace("Selfshipping", "")
                tracking_number = tracking_number.Trim

                ' Same single-line, quantity-one payload as the standard path, with line numbers
                ' taken straight from the stored row and carrier data from the caller.
                Dim postData = "{
                    """ & "shipments" & """: [
                        {
                        """ & "shipmentLines" & """: [
                        {
                            """ & "primeLineNo" & """: """ & dtOrderItem.Rows(0)("line_number") & """,
                            """ & "shipmentLineNo" & """: """ & dtOrderItem.Rows(0)("shipment_line_no") & """,
                            """ & "quantity" & """: {
                            """ & "unitOfMeasurement" & """: """ & "EACH" & """,
                            """ & "amount" & """: """ & "1" & """
                              }
                        }
                       ],
                        """ & "trackingNumber" & """: """ & tracking_number & """,
                        """ & "trackingURL" & """: """ & urlCarrier & """,
                        """ & "carrier" & """: """ & carrier & """
                        }   
                        ]
                        }"

                Dim mConexion As New MerchantBLLWPF.Modelos.clsConexion

                Try
                    ' Writing the body sits inside the inner try, so a connection failure at this
                    ' point is logged to pcg_request just like an HTTP error.
                    Using requestStream = httpWebRequest.GetRequestStream()
                        requestStream.Write(System.Text.Encoding.UTF8.GetBytes(postData), 0, System.Text.Encoding.UTF8.GetByteCount(postData))
                    End Using

                    httpResponse = httpWebRequest.GetResponse()
                    Using httpResponse
                        Using streamReader = New StreamReader(httpResponse.GetResponseStream())
                            json = streamReader.ReadToEnd()
                        End Using
                    End Using
                    'Guardar request response PAQ
                    mConexion.EjecutaConsulta("INSERT INTO pcg_request (request_str, response_str, purchase_order_id, sale_order_id, date_created, source) VALUES (@request_str, @response_str, @purchase_order_id, @sale_order_id, NOW(), 'WalMart')", {New MySqlConnector.MySqlParameter("@request_str", postData), New MySqlConnector.MySqlParameter("@response_str", json), New MySqlConnector.MySqlParameter("@purchase_order_id", reference_order_number), New MySqlConnector.MySqlParameter("@sale_order_id", sale_order_id)}, CommandType.Text)
                    ' Success logs the request and the raw response body before returning True.
                    Return True
                Catch ex As Exception
                    'Guardar error en request PAQ
                    mConexion.EjecutaConsulta("INSERT INTO pcg_request (request_str, response_str, purchase_order_id, sale_order_id, date_created, source) VALUES (@request_str, @response_str, @purchase_order_id, @sale_order_id, NOW(), 'WalMart')", {New MySqlConnector.MySqlParameter("@request_str", postData), New MySqlConnector.MySqlParameter("@response_str", ex.Message), New MySqlConnector.MySqlParameter("@purchase_order_id", reference_order_number), New MySqlConnector.MySqlParameter("@sale_order_id", sale_order_id)}, CommandType.Text)
                    ' ex.Message replaces the response body in the log; for an HTTP error status
                    ' this is the WebException message, not Walmart's reply.
                    Return False
                End Try
            Else
                Return False
            End If
        Catch ex As Exception
            ' Lookup or configuration failures return False without logging anything to
            ' pcg_request.
            Return False
        End Try
    End Function

#End Region

End Module
