Module ModelMeli
    ''' <summary>
    ''' Mercado Libre API: the base URL is the m_configuration row ENDPOINT_MELI_API and the token
    ''' the one the label download uses (MLM_ACCESS_TOKEN_TOML). Every call is kept in pcg_request.
    ''' The item calls answer "status code + description" (e.g. "200 OK", "429 TooManyRequests"),
    ''' which CatPublicacionesML shows per row and the cancel flow tests for 429.
    ''' </summary>
    Private Function _Meli_Request(resource As String, method As RestSharp.Method, body As String, sale_order_id As String, source As String) As RestSharp.IRestResponse
        Dim cmd As New MySqlConnector.MySqlCommand
        cmd.CommandText = "SELECT `value` FROM m_configuration WHERE `name` = 'ENDPOINT_MELI_API'"
        Dim endpoint_url As String = _execScalar(cmd)
        cmd.CommandText = "SELECT `value` FROM m_configuration WHERE `name` = 'MLM_ACCESS_TOKEN_TOML'"
        Dim access_token As String = _execScalar(cmd)

        Dim url As String = endpoint_url.TrimEnd("/"c) & resource
        Dim headers As New Dictionary(Of String, String) From {
            {"Authorization", "Bearer " & access_token},
            {"Content-Type", "application/json"}
        }
        Dim response As RestSharp.IRestResponse = _ApiHandler(url, method, headers, Nothing, body)

        _addRequestTrack(method.ToString & " " & url & " " & body, If(response Is Nothing, "", response.Content), "0", sale_order_id, source)
        Return response
    End Function
    Private Function _Meli_ResponseStatus(response As RestSharp.IRestResponse) As String
        If response Is Nothing Then Return "0 Sin respuesta"
        Return CInt(response.StatusCode) & " " & response.StatusCode.ToString
    End Function
    ' PAUSE OR ACTIVATE A LISTING; AN ACTIVATED LISTING GETS THE STOCK WE HAVE
    Public Function _Meli_ItemStatusChange(item_id, status, qty_available, product_id, variation_id) As String
        Dim body As New Newtonsoft.Json.Linq.JObject
        body("status") = CStr(status)
        If status = "active" Then
            body.Merge(_Meli_StockBody(qty_available, variation_id))
        End If
        Dim response = _Meli_Request("/items/" & item_id, RestSharp.Method.PUT, body.ToString(Newtonsoft.Json.Formatting.None), "0", "Merch - Meli Estatus " & product_id)
        Return _Meli_ResponseStatus(response)
    End Function
    ' SET THE AVAILABLE QUANTITY OF A LISTING (OR OF ONE OF ITS VARIATIONS)
    Public Function _Meli_ItemStockChange(item_id, qty_available, product_id, variation_id) As String
        Dim body = _Meli_StockBody(qty_available, variation_id)
        Dim response = _Meli_Request("/items/" & item_id, RestSharp.Method.PUT, body.ToString(Newtonsoft.Json.Formatting.None), "0", "Merch - Meli Stock " & product_id)
        Return _Meli_ResponseStatus(response)
    End Function
    Private Function _Meli_StockBody(qty_available, variation_id) As Newtonsoft.Json.Linq.JObject
        Dim quantity As Integer = If(IsDBNull(qty_available) OrElse Not IsNumeric(qty_available), 0, Math.Max(0, CInt(qty_available)))
        Dim body As New Newtonsoft.Json.Linq.JObject
        ' A listing without variations is sent with variation "0".
        If IsDBNull(variation_id) OrElse CStr(variation_id) = "" OrElse CStr(variation_id) = "0" Then
            body("available_quantity") = quantity
        Else
            body("variations") = New Newtonsoft.Json.Linq.JArray(New Newtonsoft.Json.Linq.JObject From {
                {"id", CStr(variation_id)},
                {"available_quantity", quantity}
            })
        End If
        Return body
    End Function
    ''' <summary>
    ''' Feedback for an order we cancel: not fulfilled, with the cancel reason as message.
    ''' </summary>
    Public Sub _Meli_feedback(reference_order_number, cancel_reason)
        Dim body As New Newtonsoft.Json.Linq.JObject From {
            {"fulfilled", False},
            {"rating", "neutral"},
            {"reason", If(cancel_reason = "Falta de Stock", "OUT_OF_STOCK", "SELLER_REGRETS")},
            {"message", CStr(cancel_reason)}
        }
        _Meli_Request("/orders/" & reference_order_number & "/feedback", RestSharp.Method.POST, body.ToString(Newtonsoft.Json.Formatting.None), "0", "Merch - Meli Feedback")
    End Sub
    ''' <summary>
    ''' Replaces the order's tracking number with the one Mercado Libre has for its shipment
    ''' (sale_order_header.shipping_id_number). Returns the tracking number, or "" when there was
    ''' none.
    ''' </summary>
    Public Function _Meli_getForceTrackingNumber(sale_order_id) As String
        Dim cmd As New MySqlConnector.MySqlCommand
        cmd.CommandText = "SELECT shipping_id_number FROM sale_order_header WHERE sale_order_id = @sale_order_id"
        cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        Dim shipping_id_number As String = _execScalar(cmd)

        Dim response = _Meli_Request("/shipments/" & shipping_id_number, RestSharp.Method.GET, Nothing, CStr(sale_order_id), "Merch - Meli Guia")
        Dim tracking_number As String = ""
        Try
            If response IsNot Nothing AndAlso response.StatusCode = Net.HttpStatusCode.OK Then
                tracking_number = CStr(Newtonsoft.Json.Linq.JObject.Parse(response.Content).SelectToken("tracking_number"))
            End If
        Catch ex As Exception
            tracking_number = ""
        End Try

        If String.IsNullOrEmpty(tracking_number) Then
            MsgBox("Mercadolibre no devolvio numero de guia para este pedido: " & _Meli_ResponseStatus(response), MsgBoxStyle.Information, "Aviso")
            Return ""
        End If

        cmd.Parameters.Clear()
        cmd.CommandText = "UPDATE sale_order_header SET tracking_number = @tracking_number WHERE sale_order_id = @sale_order_id"
        cmd.Parameters.AddWithValue("@tracking_number", tracking_number)
        cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        _InsertUpdateData(cmd)
        Return tracking_number
    End Function
End Module
