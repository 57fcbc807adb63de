' Quotes 99 Minutos shipping rates for a sale order and adds one grid row for each returned option
' whose delivery type is active locally. The single method reads the endpoint and API key from
' m_configuration and validates the destination and package fields from the passed tables. It then
' posts a JSON rate request and matches each returned option against 99Minutos_deliveryType. The
' request and response text, or the exception message, is logged through _addRequestTrack, except
' when a validation check exits early.
Imports MySqlConnector
Imports Newtonsoft.Json.Linq
Imports System.Net

Partial Public Class ShipmentWarranty
    Inherits Telerik.WinControls.UI.RadForm

#Region "99Min"
    ''' <summary>
    ''' Only row 0 of each table is read: info_to supplies the destination fields, info_from the
    ''' origin zipcode, and info_product the package measurements. Each quoted cost is multiplied by
    ''' numguias.
    ''' </summary>
    Private Sub _99Minutos_shipments(sale_order_id, info_to, info_from, info_product, numguias)
        Dim requestString As String
        Dim responseString As String = ""
        Dim cmd99 As New MySqlCommand
        cmd99.CommandText = "SELECT value FROM m_configuration WHERE name = " & "'ENDPOINT_99MINUTOS';"
        ' These configuration lookups run before the Try, so any exception they raise is not
        ' caught or logged by this method.
        Dim ep As String = _execScalar(cmd99)

        cmd99.CommandText = "SELECT value FROM m_configuration WHERE name = " & "'ENDPOINT_99MINUTOS_APIKEY';"
        Dim apikey As String = _execScalar(cmd99)

        ' Reset here so that a failure before the body is built is logged with an empty request.
        requestString = ""
        Try

            ' Required destination fields are checked in order, and the first DBNull one shows its
            ' message and returns without calling the service or logging. Empty strings pass these
            ' checks.
            If IsDBNull(info_to.Rows(0).Item("shipping_recipient")) = True Then
                MsgBox("Complete campo Destinatario")
                Exit Sub
            End If
            If IsDBNull(info_to.Rows(0).Item("shipping_address1")) = True Then
                MsgBox("Complete campo Calle")
                Exit Sub
            End If
            If IsDBNull(info_to.Rows(0).Item("shipping_address2")) = True Then
                MsgBox("Complete campo Numero Exterior")
                Exit Sub
            End If
            If IsDBNull(info_to.Rows(0).Item("shipping_zipcode")) = True Then
                MsgBox("Complete campo Codigo Postal")
                Exit Sub
            End If
            Dim cp As Object = info_to.Rows(0).Item("shipping_zipcode")

            If IsDBNull(info_to.Rows(0).Item("shipping_state")) = True Then
                MsgBox("Complete campo Estado")
                Exit Sub
            End If
            If IsDBNull(info_to.Rows(0).Item("shipping_city")) = True Then
                MsgBox("Complete campo Ciudad")
                Exit Sub
            End If
            If IsDBNull(info_to.Rows(0).Item("shipping_neighborhood")) = True Then
                MsgBox("Complete campo Colonia")
                Exit Sub
            End If
            ' The reference text is limited to 2000 characters.
            If Len(info_to.Rows(0).Item("comments")) > 2000 Then
                MsgBox("La referencia debe ser menor a 2000 caracteres")
                Exit Sub
            End If

            ' Each measurement gets a DBNull check before the comparison with zero, so the
            ' comparison only ever sees a stored value.
            If IsDBNull(info_product.Rows(0).Item("weight")) = True Then
                MsgBox("Complete campo Peso para el producto")
                Exit Sub
            End If
            If info_product.Rows(0).Item("weight") <= 0 Then
                MsgBox("Complete campo Peso para el producto")
                Exit Sub
            End If
            ' The weight is scaled before sending, so a stored 1.5 is sent as 1500.
            Dim weight As Double = info_product.Rows(0).Item("weight") * 1000
            If IsDBNull(info_product.Rows(0).Item("height")) = True Then
                MsgBox("Complete campo Altura para el producto")
                Exit Sub
            End If
            If info_product.Rows(0).Item("height") <= 0 Then
                MsgBox("Complete campo Altura para el producto")
                Exit Sub
            End If
            Dim height As Double = info_product.Rows(0).Item("height")
            If IsDBNull(info_product.Rows(0).Item("width")) = True Then
                MsgBox("Complete campo Ancho para el producto")
                Exit Sub
            End If
            If info_product.Rows(0).Item("width") <= 0 Then
                MsgBox("Complete campo Ancho para el producto")
                Exit Sub
            End If
            Dim width As Double = info_product.Rows(0).Item("width")
            If IsDBNull(info_product.Rows(0).Item("length")) = True Then
                MsgBox("Complete campo Largo para el producto")
                Exit Sub
            End If
            If info_product.Rows(0).Item("length") <= 0 Then
                MsgBox("Complete campo Largo para el producto")
                Exit Sub
            End If
            Dim depth As Double = info_product.Rows(0).Item("length")
            Dim volume As Double = (info_product.Rows(0).Item("length") * info_product.Rows(0).Item("width") * info_product.Rows(0).Item("height")) / 5000
            volume = Math.Ceiling(volume)

            ' The path is appended with no separator, so the configured endpoint must already end
            ' with a slash.
            ep = ep & "shipping/rates"

            Dim request As HttpWebRequest = WebRequest.Create(ep)
            ' Headers
            request.Headers("Authorization") = "Bearer " & apikey
            request.Headers("cache-control") = "no-cache"

            request.Method = "POST"
            ' Data 
            request.ContentType = "application/json"
            ' The body is built by string concatenation. The origin postal code comes from
            ' info_from and the destination from cp, and both countries are fixed to MEX.
            requestString = "{
                              ""weight"": " & weight & ",
                              ""width"": " & width & ",
                              ""depth"": " & depth & ",
                              ""height"": " & height & ",
                              ""origin"": {
                              ""codePostal"": """ & info_from.Rows(0).Item("zipcode") & """,
                              ""country"": ""MEX""},
                               ""destination"": {
                              ""codePostal"": """ & cp & """,
                              ""country"": ""MEX""}
                            }"


            ' The body must be fully written and the request stream closed before GetResponse
            ' sends the request.
            Dim Bytes() As Byte = System.Text.Encoding.UTF8.GetBytes(requestString)
            Using reqStream As IO.Stream = request.GetRequestStream()
                reqStream.Write(Bytes, 0, Bytes.Length)
            End Using
            ' Request data 
            Using response As HttpWebResponse = request.GetResponse()
                Using reader As New IO.StreamReader(response.GetResponseStream())
                    ' Response 
                    responseString = reader.ReadToEnd()
                End Using
            End Using

            ' An HTTP error status makes GetResponse throw, and a body that is not JSON makes
            ' Parse throw. Both cases end in the Catch below.
            Dim jsonResponse As JObject = JObject.Parse(responseString)

            ' Selects the elements of the message array that have a title property. Each one is a
            ' separate rate option.
            Dim types = jsonResponse.SelectTokens("$.message[?(@.title)]")

            For nc = 0 To types.Count() - 1
                Dim tipo = types.ElementAtOrDefault(nc).SelectToken("deliveryType.description").ToString()
                ' The command is reused, so its parameters are cleared on each pass to keep
                ' exactly one @tipo.
                cmd99.CommandText = "SELECT * FROM 99Minutos_deliveryType WHERE DeliveryType_code=@tipo and serviceType_status=1"
                cmd99.Parameters.Clear()
                cmd99.Parameters.AddWithValue("@tipo", tipo)
                Dim dt As DataTable = _GetDataTable(cmd99)
                If Not IsNothing(dt) Then
                    ' The cost covers all guides, so a cost of 85.5 with numguias 2 gives 171.
                    Dim price As Double = Double.Parse(types.ElementAtOrDefault(nc).SelectToken("cost").ToString()) * numguias
                    ' Format yields a string that is converted back to Double, which rounds the
                    ' price to two decimals: 42.456 becomes 42.46.
                    price = Format(price, "##0.00")
                    ' The grid columns are an unchecked flag, the carrier label, the option title,
                    ' a fixed 10, the total price and the delivery type description. Every value
                    ' is stored as a string.
                    Dim row_fr0() As String = {False, "99Min", types.ElementAtOrDefault(nc).SelectToken("title"), 10, price, types.ElementAtOrDefault(nc).SelectToken("deliveryType.description").ToString()}
                    DataGridViewSrEnvios.Rows.Add(row_fr0)
                End If
            Next
            ' A successful quote is logged with the full request and raw response.
            _addRequestTrack(requestString, responseString, "0", sale_order_id, "Merch 99Min")
        Catch ex As Exception
            ' The exception message replaces the response in the log. Any grid rows added before
            ' the failure stay in place.
            responseString = ex.Message
            _addRequestTrack(requestString, responseString, "0", sale_order_id, "Merch 99Min")
        End Try

    End Sub

#End Region

End Class
