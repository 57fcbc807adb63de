''' <summary>
''' 99Minutos label and transport document (carta porte) for the shipments that the warranty and
''' return screens create with the order API (ENDPOINT_99MINUTOS). Both go to the 99MINUTOS carrier
''' credentials (UrlLabels, UrlCartaPorte, ApiToken) with the same requests the _99Minutos carrier
''' sends.
''' </summary>
Module Model99Minutos

    ' Fiscal data of the company, as _99Minutos.GenerateRequestCartaPorte sends it.
    Private Const _companyRfc As String = "EEJ010101AB1"
    Private Const _companyName As String = "COMERCIALIZADORA EJEMPLO"
    Private Const _companyAddress As String = "CALLE EJEMPLO 123, COL. MUESTRA, CP.00000, CIUDAD EJEMPLO"
    ''' <summary>
    ''' The customer side of every carta porte uses this RFC; the return flow replaces only the
    ''' name, with the order's shipping_recipient when it is present.
    ''' </summary>
    Private Const _publicRfc As String = "XAXX010101000"
    Private Const _publicName As String = "Público en General"

    ''' <summary>
    ''' Credentials are read again on each call, and the code indexes ApiToken, UrlLabels and
    ''' UrlCartaPorte, so a missing key throws KeyNotFoundException to the caller's Try.
    ''' </summary>
    Private Function _99Minutos_Credentials() As Dictionary(Of String, String)
        Return New Global.MerchantUltimate.MerchantUltimate.Models.Interfaces.GeneralCarrier().GetCredentialsDic("99MINUTOS")
    End Function

    ''' <summary>
    ''' Downloads the PDF label of a shipment (its counter) and returns it as Base64, or "" when
    ''' 99Minutos gave no label; the callers treat fewer than 100 characters as no document.
    ''' </summary>
    Public Function _99Minutos_getLabel_Base64(counter) As String
        ' Any failure, from a missing credential to unparsable JSON, ends in the Catch and returns
        ' "", the same as a missing label.
        Try
            Dim credentials = _99Minutos_Credentials()
            ' The counter is converted to text and sent as a one-element list, asking for the PDF
            ' as Base64 text.
            Dim request As New Global.MerchantUltimate.MerchantUltimate.Models._99Minutos.Labels.RequestDownloadLabel() With {
                .Counter = New List(Of String) From {CStr(counter)},
                .Base64 = True,
                .Size = "zebra",
                .Orientation = "vertical"
            }
            Dim headers As New Dictionary(Of String, String) From {
                {"Authorization", "Bearer " & credentials("ApiToken")},
                {"Content-Type", "application/json"}
            }
            Dim body As String = Newtonsoft.Json.JsonConvert.SerializeObject(request)
            Dim response As RestSharp.IRestResponse = _ApiHandler(credentials("UrlLabels"), RestSharp.Method.POST, headers, Nothing, body)
            ' The call is logged before its status is checked, so failed requests are kept too; no
            ' order id is known here, so "0" is recorded.
            _addRequestTrack(body, If(response Is Nothing, "", response.Content), "0", "0", "Merch - Etiqueta 99Minutos")

            ' Only exactly 200 counts here; a 201 or other 2xx answer returns "", unlike
            ' _99Minutos_SendCartaPorte, which accepts the whole 2xx range.
            If response Is Nothing OrElse response.StatusCode <> Net.HttpStatusCode.OK Then Return ""
            Dim label = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Global.MerchantUltimate.MerchantUltimate.Models._99Minutos.Labels.ResponseDownloadLabel)(response.Content)
            ' A body that deserializes to nothing or lacks Pdf also yields "".
            If label Is Nothing OrElse label.Pdf Is Nothing Then Return ""
            ' The PDF text may come wrapped as b'...'.
            Return label.Pdf.Replace("b'", "").Replace("'", "")
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Carta porte of a warranty shipment: from the company to the customer's address.
    ''' weight is in grams, as the warranty screen computes it.
    ''' </summary>
    Public Function _99Minutos_Create_CartaPorte(info_product, info_to, weight, height, width, length, address_to, sale_order_id, price, tracking_number, quantity, category) As Boolean
        ' Exceptions from building the request, reading credentials or posting turn into False.
        Try
            Dim request = _99Minutos_CartaPorteRequest(info_product, weight, height, width, length, price, quantity, category)
            ' The recipient and destination use the generic public RFC and name, while the origin
            ' carries the company's fiscal data, so the goods travel from the company to the
            ' customer.
            request.recipient = New Global.MerchantUltimate.MerchantUltimate.Models._99Minutos.CartaPorte.Recipient() With {.rfc = _publicRfc, .name = _publicName}
            request.origin = New Global.MerchantUltimate.MerchantUltimate.Models._99Minutos.CartaPorte.Origin99Minutos() With {
                .fiscalData = New Global.MerchantUltimate.MerchantUltimate.Models._99Minutos.CartaPorte.FiscalData() With {.rfc = _companyRfc, .fiscalResidence = _companyAddress, .name = _companyName},
                .address = _companyAddress,
                .country = "MEX"
            }
            ' address_to serves as both the fiscal residence and the delivery address.
            request.destination = New Global.MerchantUltimate.MerchantUltimate.Models._99Minutos.CartaPorte.Destination99Minutos() With {
                .fiscalData = New Global.MerchantUltimate.MerchantUltimate.Models._99Minutos.CartaPorte.FiscalData() With {.rfc = _publicRfc, .fiscalResidence = CStr(address_to), .name = _publicName},
                .address = CStr(address_to),
                .country = "MEX"
            }
            ' The result is the HTTP acceptance from _99Minutos_SendCartaPorte, not a check of the
            ' carta porte's content.
            Return _99Minutos_SendCartaPorte(request, sale_order_id, tracking_number)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Carta porte of a return shipment: from the customer's address (info_to holds the order's
    ''' shipping data) back to the company.
    ''' </summary>
    Public Sub _99Minutos_Create_CartaPorte_Return(info_product, info_to, weight, height, width, length, address_from, sale_order_id, price, tracking_number, quantity, category)
        ' Errors are swallowed and the carrier's answer is discarded, so the caller cannot tell
        ' whether the carta porte was accepted.
        Try
            Dim customer_name As String = _publicName
            ' info_to must hold a first table with at least one row; a DBNull shipping_recipient
            ' keeps the public name.
            If Not IsDBNull(info_to.Tables(0).Rows(0)("shipping_recipient")) Then customer_name = CStr(info_to.Tables(0).Rows(0)("shipping_recipient"))

            Dim request = _99Minutos_CartaPorteRequest(info_product, weight, height, width, length, price, quantity, category)
            ' The roles reverse the warranty case: the customer is the origin and the company is
            ' both recipient and destination.
            request.recipient = New Global.MerchantUltimate.MerchantUltimate.Models._99Minutos.CartaPorte.Recipient() With {.rfc = _companyRfc, .name = _companyName}
            request.origin = New Global.MerchantUltimate.MerchantUltimate.Models._99Minutos.CartaPorte.Origin99Minutos() With {
                .fiscalData = New Global.MerchantUltimate.MerchantUltimate.Models._99Minutos.CartaPorte.FiscalData() With {.rfc = _publicRfc, .fiscalResidence = CStr(address_from), .name = customer_name},
                .address = CStr(address_from),
                .country = "MEX"
            }
            request.destination = New Global.MerchantUltimate.MerchantUltimate.Models._99Minutos.CartaPorte.Destination99Minutos() With {
                .fiscalData = New Global.MerchantUltimate.MerchantUltimate.Models._99Minutos.CartaPorte.FiscalData() With {.rfc = _companyRfc, .fiscalResidence = _companyAddress, .name = _companyName},
                .address = _companyAddress,
                .country = "MEX"
            }
            _99Minutos_SendCartaPorte(request, sale_order_id, tracking_number)
        Catch ex As Exception
        End Try
    End Sub

    ' The goods: one package of the product, its size class from the weight in grams (same bands
    ' as the _99Minutos carrier), the declared value and the SAT product code (category).
    Private Function _99Minutos_CartaPorteRequest(info_product, weight, height, width, length, price, quantity, category) As Global.MerchantUltimate.MerchantUltimate.Models._99Minutos.CartaPorte.RequestCartaPorte
        ' Weight is in grams and the bands are inclusive upper bounds: 10000 gives xs, 12500 gives
        ' s, 25000 gives l and 25001 falls through to the default xl.
        Dim size As String = "xl"
        If weight <= 10000 Then
            size = "xs"
        ElseIf weight <= 15000 Then
            size = "s"
        ElseIf weight <= 20000 Then
            size = "m"
        ElseIf weight <= 25000 Then
            size = "l"
        End If

        Dim description As String = "PAQUETE"
        ' Only the first row of the first table is read; a DBNull name leaves the description
        ' PAQUETE.
        If Not IsDBNull(info_product.Tables(0).Rows(0)("product_name")) Then description = CStr(info_product.Tables(0).Rows(0)("product_name"))

        ' The weight is divided by 1000 to send kilograms, so 12500 grams becomes 12.5; every
        ' measure and amount is sent as text.
        Return New Global.MerchantUltimate.MerchantUltimate.Models._99Minutos.CartaPorte.RequestCartaPorte() With {
            .items = New List(Of Global.MerchantUltimate.MerchantUltimate.Models._99Minutos.CartaPorte.Item) From {
                New Global.MerchantUltimate.MerchantUltimate.Models._99Minutos.CartaPorte.Item() With {
                    .quantity = CStr(quantity),
                    .size = size,
                    .description = description,
                    .dimensions = New Global.MerchantUltimate.MerchantUltimate.Models._99Minutos.CartaPorte.Dimensions99Minutos() With {
                        .weight = CStr(weight / 1000),
                        .length = CStr(length),
                        .width = CStr(width),
                        .height = CStr(height)
                    },
                    .amount = New Global.MerchantUltimate.MerchantUltimate.Models._99Minutos.CartaPorte.Amount() With {
                        .value = CStr(price),
                        .currency = "MXN"
                    },
                    .unitCode = "E48",
                    .productCode = CStr(category),
                    .materialType = New Global.MerchantUltimate.MerchantUltimate.Models._99Minutos.CartaPorte.MaterialType() With {
                        .isDangerousMaterial = False,
                        .cveDangerousMaterial = "NA"
                    }
                }
            }
        }
    End Function

    ' Posts the carta porte of the shipment and keeps request and answer in pcg_request and
    ' pcg_carta_porte. True when 99Minutos accepted it.
    Private Function _99Minutos_SendCartaPorte(request As Global.MerchantUltimate.MerchantUltimate.Models._99Minutos.CartaPorte.RequestCartaPorte, sale_order_id As Object, tracking_number As Object) As Boolean
        ' This function has no Try, so credential, network or database errors propagate to the
        ' public caller's handler.
        Dim credentials = _99Minutos_Credentials()
        Dim headers As New Dictionary(Of String, String) From {
            {"Authorization", "Bearer " & credentials("ApiToken")},
            {"Content-Type", "application/json"},
            {"cache-control", "no-cache"}
        }
        ' The path is appended directly, so UrlCartaPorte needs its trailing slash; for tracking
        ' number ABC, a base ending in /v1/ gives /v1/shipments/ABC/carta-porte.
        Dim url As String = credentials("UrlCartaPorte") & "shipments/" & tracking_number & "/carta-porte"
        Dim body As String = Newtonsoft.Json.JsonConvert.SerializeObject(request)
        Dim response As RestSharp.IRestResponse = _ApiHandler(url, RestSharp.Method.POST, headers, Nothing, body)
        ' A missing response is logged and stored as empty text rather than failing.
        Dim response_str As String = If(response Is Nothing, "", response.Content)

        _addRequestTrack(body, response_str, "0", sale_order_id, "Merch - Carta Porte 99Minutos")

        ' The customer is looked up after the post, whatever its outcome, so rejected requests are
        ' also stored with the customer id.
        Dim cmd As New MySqlConnector.MySqlCommand
        cmd.CommandText = "SELECT customer_id FROM sale_order_header WHERE sale_order_id = @sale_order_id"
        cmd.Parameters.AddWithValue("@sale_order_id", sale_order_id)
        Dim customer_id As String = _execScalar(cmd)
        ' The status is stored by its enum name, such as OK or BadRequest, or as empty text when
        ' there was no response.
        _addRequestCartaPorte99Min(body, response_str, "0", sale_order_id, "Merch - Carta Porte 99Minutos", CStr(tracking_number), customer_id, If(response Is Nothing, "", response.StatusCode.ToString))

        ' Any 2xx counts as accepted, so a 201 Created returns True.
        Return response IsNot Nothing AndAlso CInt(response.StatusCode) >= 200 AndAlso CInt(response.StatusCode) < 300
    End Function

End Module
