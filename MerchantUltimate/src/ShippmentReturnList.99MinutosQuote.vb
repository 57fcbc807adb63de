' Gets 99Minutos shipping rate quotes for a return shipment and adds them as rows to
' DataGridViewSrEnvios. The endpoint and API key come from m_configuration. The origin address and
' comments come from row 0 of info_from, the destination zipcode from row 0 of info_to, and the
' dimensions from row 0 of info_product; the first missing or invalid value stops the method with
' a message box. After a JSON POST to shipping/rates, each returned quote is checked against the
' 99Minutos_deliveryType table, and the request with its response or error text is logged through
' _addRequestTrack.
Imports MerchantBLL.Functions
Imports MySqlConnector
Imports System.Net
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Partial Public Class ShippmentReturnList
    Inherits Telerik.WinControls.UI.RadForm

    ''' <summary>
    ''' The parameters are untyped, so row and column access is late-bound. sale_order_id is used
    ''' only when logging the request.
    ''' </summary>
    Private Sub _99Minutos_shipments(sale_order_id, info_to, info_from, info_product)
        Dim lc_Command As MySqlCommand = New MySqlCommand
        lc_Command.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_99MINUTOS';"
        ' The same command object is reused for both configuration reads and, later, for the
        ' delivery type lookup. The stored endpoint has "shipping/rates" appended with no
        ' separator inserted.
        Dim lc_url = _execScalar(lc_Command)
        lc_Command.CommandText = "SELECT value FROM m_configuration WHERE name = 'ENDPOINT_99MINUTOS_APIKEY';"
        Dim lc_apikey = _execScalar(lc_Command)

        Dim lc_request As HttpWebRequest
        Dim lc_response As HttpWebResponse = Nothing
        Dim lc_reader As IO.StreamReader
        Dim byteData() As Byte
        Dim postStream As IO.Stream = Nothing
        Dim lc_result As String
        Dim lc_parameters = ""
        Dim lc_Recipient, lc_Address, lc_Ext_N, lc_zipcode, lc_state, lc_city, lc_colonia, lc_phone, lc_reference As Object
        Dim lc_weight, lc_height, lc_width, lc_length As Double
        Try
            ' Only row 0 is read. An empty table throws here, and the Catch block logs the
            ' exception message as the result.
            If (IsDBNull(info_from.Rows(0)("shipping_recipient"))) Then
                MsgBox("Complete campo Destinatario")
                Exit Sub
            Else
                lc_Recipient = info_from.Rows(0)("shipping_recipient")
            End If
            If (IsDBNull(info_from.Rows(0)("shipping_address1"))) Then
                MsgBox("Complete campo Calle")
                Exit Sub
            Else
                lc_Address = info_from.Rows(0)("shipping_address1")
            End If
            If (IsDBNull(info_from.Rows(0)("shipping_address2"))) Then
                MsgBox("Complete campo Numero Exterior")
                Exit Sub
            Else
                lc_Ext_N = info_from.Rows(0)("shipping_address2")
            End If
            If (IsDBNull(info_from.Rows(0)("shipping_zipcode"))) Then
                MsgBox("Complete campo Codigo Postal")
                Exit Sub
            Else
                lc_zipcode = info_from.Rows(0)("shipping_zipcode")
            End If
            If (IsDBNull(info_from.Rows(0)("shipping_state"))) Then
                MsgBox("Complete campo Estado")
                Exit Sub
            Else
                lc_state = info_from.Rows(0)("shipping_state")
            End If
            If (IsDBNull(info_from.Rows(0)("shipping_city"))) Then
                MsgBox("Complete campo Ciudad")
                Exit Sub
            Else
                lc_city = info_from.Rows(0)("shipping_city")
            End If
            If (IsDBNull(info_from.Rows(0)("shipping_neighborhood"))) Then
                MsgBox("Complete campo Colonia")
                Exit Sub
            Else
                lc_colonia = info_from.Rows(0)("shipping_neighborhood")
            End If
            ' The phone is optional and defaults to "-". Of the address values gathered here, only
            ' lc_zipcode is placed in the rate request.
            If (IsDBNull(info_from.Rows(0)("shipping_phone"))) Then
                lc_phone = "-"
            Else
                lc_phone = info_from.Rows(0)("shipping_phone")
            End If
            ' A comment longer than 2000 characters stops the quote. A shorter one is kept as the
            ' reference.
            If (Len(info_from.Rows(0)("comments")) > 2000) Then
                MsgBox("La referencia debe ser menor a 2000 caracteres")
                Exit Sub
            Else
                lc_reference = info_from.Rows(0)("comments")
            End If
            If (IsDBNull(info_product.Rows(0)("weight"))) Then
                MsgBox("Complete campo Peso para el producto")
                Exit Sub
            Else
                ' Zero and negative values are rejected with the same message as a missing value.
                If (info_product.Rows(0)("weight") <= 0) Then
                    MsgBox("Complete campo Peso para el producto")
                    Exit Sub
                End If
                ' The weight is scaled by 1000 before sending, so a stored 1.5 becomes 1500.
                ' Height, width and length are sent as stored.
                lc_weight = info_product.Rows(0)("weight") * 1000
            End If
            If (IsDBNull(info_product.Rows(0)("height"))) Then
                MsgBox("Complete campo Altura para el producto")
                Exit Sub
            Else
                If (info_product.Rows(0)("height") <= 0) Then
                    MsgBox("Complete campo Altura para el producto")
                    Exit Sub
                End If
                lc_height = info_product.Rows(0)("height")
            End If
            If (IsDBNull(info_product.Rows(0)("width"))) Then
                MsgBox("Complete campo Ancho para el producto")
                Exit Sub
            Else
                If (info_product.Rows(0)("width") <= 0) Then
                    MsgBox("Complete campo Ancho para el producto")
                    Exit Sub
                End If
                lc_width = info_product.Rows(0)("width")
            End If
            If (IsDBNull(info_product.Rows(0)("length"))) Then
                MsgBox("Complete campo Largo para el producto")
                Exit Sub
            Else
                If (info_product.Rows(0)("length") <= 0) Then
                    MsgBox("Complete campo Largo para el producto")
                    Exit Sub
                End If
                lc_length = info_product.Rows(0)("length")
            End If
            ' The URL is built here, after validation, so an invalid record never contacts the
            ' service.
            lc_url = lc_url & "shipping/rates"
            lc_request = WebRequest.Create(lc_url)
            lc_request.Headers("Authorization") = "Bearer " & lc_apikey
            lc_request.Headers("cache-control") = "no-cache"
            lc_request.Method = "POST"
            lc_request.ContentType = "application/json"

            ' The body is assembled by string concatenation. The product length is sent as
            ' "depth", the origin is the sender's zipcode, and the destination is info_to's
            ' zipcode; both countries are fixed to MEX.
            lc_parameters = "{
                              ""weight"": " & CStr(lc_weight) & ",
                              ""width"": " & CStr(lc_width) & ",
                              ""depth"": " & CStr(lc_length) & ",
                              ""height"": " & CStr(lc_height) & ",
                              ""origin"": {
                              ""codePostal"": """ & lc_zipcode & """,
                              ""country"": ""MEX""},
                               ""destination"": {
                              ""codePostal"":""" & info_to.Rows(0)("zipcode") & """,
                              ""country"": ""MEX""}
                            }"

            byteData = System.Text.Encoding.UTF8.GetBytes(lc_parameters)
            Dim byteCount As Integer = byteData.Count
            ' GetRequestStream sends the headers, so the method, content type and authorization
            ' header must already be set.
            postStream = lc_request.GetRequestStream()
            postStream.Write(byteData, 0, byteCount)
            postStream.Close()

            ' A non-success HTTP status raises a WebException, so the Catch block logs the error
            ' message instead of a response body.
            lc_response = lc_request.GetResponse()
            lc_reader = New IO.StreamReader(lc_response.GetResponseStream())
            lc_result = lc_reader.ReadToEnd()
            lc_reader.Close()

            Dim lc_jobject As JObject = JObject.Parse(lc_result)
            ' The JSONPath keeps only the elements of the "message" array that have a "title"
            ' property. Each one must also contain deliveryType.description, or the ToString call
            ' below throws, leaving earlier rows in the grid.
            Dim token = lc_jobject.SelectTokens("$.message[?(@.title)]").ToList()
            For i = 0 To token.Count - 1
                Dim lc_key As String = token(i).SelectToken("deliveryType.description").ToString()
                lc_Command.CommandText = "SELECT * FROM 99Minutos_deliveryType WHERE DeliveryType_code=@code and serviceType_status=1"
                ' Clearing is needed because the command is reused on each pass; otherwise @code
                ' would be added again on every iteration.
                lc_Command.Parameters.Clear()
                lc_Command.Parameters.AddWithValue("@code", lc_key)
                Dim lc_datatable_99min = _GetDataTable(lc_Command)
                If Not IsNothing(lc_datatable_99min) Then
                    ' The columns are an unchecked flag, the carrier label, the quote title, a
                    ' fixed 10, the cost and the delivery type code. Because the array is String,
                    ' False and 10 become "False" and "10".
                    Dim lc_row() As String = {False, "99Min", token(i).SelectToken("title"), 10, token(i).SelectToken("cost"), token(i).SelectToken("deliveryType.description").ToString()}
                    DataGridViewSrEnvios.Rows.Add(lc_row)
                End If
            Next
            ' The raw request and response are logged with a fixed status of "0", both on success
            ' and on failure.
            _addRequestTrack(lc_parameters, lc_result, "0", sale_order_id, "Merch 99Min")
        Catch ex As Exception
            ' The exception text replaces the response, so the log still pairs the sent body with
            ' what went wrong.
            lc_result = ex.Message
            _addRequestTrack(lc_parameters, lc_result, "0", sale_order_id, "Merch 99Min")
        Finally
            ' The request stream may already be closed by this point. The response is released on
            ' every path, including validation exits that happen before any request is made.
            If postStream IsNot Nothing Then postStream.Close()
            If lc_response IsNot Nothing Then lc_response.Close()
        End Try
    End Sub
End Class
